''' <summary>
''' Asks for the camera and telescope names that go into a master frame's file name
''' (frmBatchCorrect.CreateBiasDarkFlatFileName). Bias and dark masters need no telescope.
''' </summary>
Public Class dlgCameraAndTelescope

    ''' <summary>
    ''' False for bias and dark masters: the telescope box is disabled and Telescope stays "".
    ''' </summary>
    Public WriteOnly Property TelescopeEnabled As Boolean
        Set(value As Boolean)
            txtTelescope.Enabled = value
            lblTelescope.Enabled = value
        End Set
    End Property

    Public ReadOnly Property CameraModel As String
        Get
            Return FileNamePart(txtCamera.Text)
        End Get
    End Property

    Public ReadOnly Property Telescope As String
        Get
            If Not txtTelescope.Enabled Then Return ""
            Return FileNamePart(txtTelescope.Text)
        End Get
    End Property

    ''' <summary>
    ''' The names become part of a file name: characters a path cannot hold (and the folder
    ''' separators of either system) are replaced by "_".
    ''' </summary>
    Private Shared Function FileNamePart(ByVal s As String) As String
        Dim t As String = s.Trim
        For Each c As Char In IO.Path.GetInvalidFileNameChars()
            t = t.Replace(c, "_"c)
        Next
        For Each c As Char In "\/:*?""<>|"
            t = t.Replace(c, "_"c)
        Next
        Return t
    End Function

End Class
