Public Class dlgMessageBox

    ''' <summary>
    ''' Shows the text and places the box at pos (screen coordinates, usually Cursor.Position),
    ''' moved inside the working area of the screen that holds pos.
    ''' </summary>
    Public Sub SetTextAndPos(text As String, pos As Point)
        lblMessage.Text = text
        Me.StartPosition = FormStartPosition.Manual
        Dim area As Rectangle = Screen.GetWorkingArea(pos)
        Dim x As Integer = Math.Max(area.Left, Math.Min(pos.X, area.Right - Me.Width))
        Dim y As Integer = Math.Max(area.Top, Math.Min(pos.Y, area.Bottom - Me.Height))
        Me.Location = New Point(x, y)
    End Sub

End Class
