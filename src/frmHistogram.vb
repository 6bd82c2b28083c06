''' <summary>
''' When loaded, passes the main form's Tiff1 to its Histogram1 control.
''' </summary>
Public Class frmHistogram
    Private Sub frmHistogram_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Histogram1.Tiff = MainForm.Tiff1
    End Sub
End Class
