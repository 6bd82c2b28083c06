''' <summary>
''' Exposes the Tiff field publicly so code outside the form can assign it.
''' </summary>
Public Class frmImagePanel

    'フラットファイル編集ファイル
    Public Tiff As cTiff
End Class
