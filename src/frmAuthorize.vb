''' <summary>
''' Asks for a serial number (Help ▸ シリアル入力...). The caller checks it with SerealClass.
''' </summary>
Public Class frmAuthorize

    ''' <summary>
    ''' The number in the text box, without surrounding spaces.
    ''' </summary>
    Public Property SerealNumber As String
        Get
            Return Me.txtSereal.Text.Trim
        End Get
        Set(value As String)
            Me.txtSereal.Text = value
        End Set
    End Property

    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click
        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub
End Class
