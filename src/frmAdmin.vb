''' <summary>
''' The window of Help ▸ 管理用. It shows the serial number and the licence state.
''' </summary>
Public Class frmAdmin

    Private Sub frmAdmin_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.lblLicense.Text = "シリアル番号: " & SerealClass.Sereal & vbCrLf &
                             "認証: " & SerealClass.Authorized.ToString & vbCrLf &
                             "管理者: " & IIf(SerealClass.IsAdmin(), "はい", "いいえ")
    End Sub

    Private Sub btnClose_Click(sender As Object, e As EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub
End Class
