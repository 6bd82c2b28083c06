''' <summary>
''' A MyButton whose face is the (Col, Row) cell of the 4×4 icon sheets in My.Resources, one sheet
''' per state: Icons_UnChecked, Icons_UnCheckedHover, Icons_Checked, Icons_CheckedHover and
''' Icons_Disabled. Push, toggle and radio modes, the tooltip and Enabled come from MyButton; the
''' radio group here is the FlatAideButton siblings, since MyButton clears only MyButton ones.
''' </summary>
Public Class FlatAideButton

    Private mCol As Integer = 0
    Private mRow As Integer = 0
    Private mHover As Boolean = False

    Public Property Col As Integer
        Get
            Return mCol
        End Get
        Set(value As Integer)
            mCol = value
            picButton.Invalidate()
        End Set
    End Property

    Public Property Row As Integer
        Get
            Return mRow
        End Get
        Set(value As Integer)
            mRow = value
            picButton.Invalidate()
        End Set
    End Property

    ''' <summary>The cell as a point (Col, Row); the spelling is the designer's.</summary>
    Public Property Posision As Point
        Get
            Return New Point(mCol, mRow)
        End Get
        Set(value As Point)
            mCol = value.X
            mRow = value.Y
            picButton.Invalidate()
        End Set
    End Property

    ''' <summary>
    ''' Checking a radio-mode button clears the other checked radio-mode FlatAideButtons of the same
    ''' parent. The designer may set Checked before RadioButtonMode; then nothing is raised and no
    ''' sibling is touched.
    ''' </summary>
    Private Sub FlatAideButton_CheckedChanged(Sender As Object, e As EventArgs) Handles Me.CheckedChanged
        If Not (RadioButtonMode AndAlso Checked) OrElse Me.Parent Is Nothing Then Return
        For Each c As Control In Me.Parent.Controls
            Dim btn As FlatAideButton = TryCast(c, FlatAideButton)
            If btn IsNot Nothing AndAlso btn IsNot Me AndAlso btn.RadioButtonMode AndAlso btn.Checked Then
                btn.Checked = False
            End If
        Next
    End Sub

    Private Sub picButton_MouseEnter2(sender As Object, e As EventArgs) Handles picButton.MouseEnter
        mHover = True
        picButton.Invalidate()
    End Sub

    Private Sub picButton_MouseLeave2(sender As Object, e As EventArgs) Handles picButton.MouseLeave
        mHover = False
        picButton.Invalidate()
    End Sub

    Private Function StateSheet() As Bitmap
        If Not Me.Enabled Then Return My.Resources.Icons_Disabled
        If Checked Then
            Return IIf(mHover, My.Resources.Icons_CheckedHover, My.Resources.Icons_Checked)
        End If
        Return IIf(mHover, My.Resources.Icons_UnCheckedHover, My.Resources.Icons_UnChecked)
    End Function

    ''' <summary>
    ''' Runs after MyButton's own paint, which draws only its plain face here (no Bmp is set), and
    ''' covers it with the cell. The cell size is the sheet's quarter in each direction.
    ''' </summary>
    Private Sub picButton_Paint2(sender As Object, e As PaintEventArgs) Handles picButton.Paint
        Dim sheet As Bitmap = StateSheet()
        Dim cw As Integer = sheet.Width \ 4
        Dim ch As Integer = sheet.Height \ 4
        e.Graphics.DrawImage(sheet, picButton.ClientRectangle, New Rectangle(mCol * cw, mRow * ch, cw, ch), GraphicsUnit.Pixel)
    End Sub

End Class
