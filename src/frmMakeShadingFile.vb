''' <summary>
''' Makes a shading file from a light frame (frmBatchCorrect.OpenMakeShadingFile): stars brighter
''' than the star level are replaced by the channel's median, then the image is smoothed with a
''' Gaussian blur. The file is written beside the light frame as name_shading.ext; its path is in
''' ShadingFilename after OK.
''' </summary>
Public Class frmMakeShadingFile

    Public Property TargetFilename As String
        Get
            Return txtFile.Text
        End Get
        Set(value As String)
            txtFile.Text = value
        End Set
    End Property

    Public ShadingFilename As String = ""

    ''' <summary>
    ''' Automatic fog (tilt) correction: the plane fitted to an 8x8 grid of samples per channel is
    ''' subtracted, keeping the level at the image centre. The image is changed in place.
    ''' </summary>
    Public Shared Sub 自動カブリ補正(ByVal tiff As cTiff)
        Dim ag As New AutoGradientClass(tiff)
        ag.GetGradientParameters()
        ag.DoGradientCorrect()
    End Sub

    Private Sub frmMakeShadingFile_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        If My.Settings.frmShadingWindowSize.IsEmpty = False Then
            Me.Size = My.Settings.frmShadingWindowSize
            Me.Location = My.Settings.frmShadingWindowPos
        End If
        ShadingFilename = ""
        nudStarLevel.Value = Math.Max(nudStarLevel.Minimum, Math.Min(nudStarLevel.Maximum, My.Settings.ShadingStarLevel))
        nudGaussRad.Value = Math.Max(nudGaussRad.Minimum, Math.Min(nudGaussRad.Maximum, My.Settings.ShadingGaussRad))
        lblStatus.Text = ""
    End Sub

    Private Sub frmMakeShadingFile_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        If Me.WindowState = FormWindowState.Normal Then
            My.Settings.frmShadingWindowSize = Me.Size
            My.Settings.frmShadingWindowPos = Me.Location
        End If
        My.Settings.ShadingStarLevel = CInt(nudStarLevel.Value)
        My.Settings.ShadingGaussRad = CInt(nudGaussRad.Value)
    End Sub

    ''' <summary>
    ''' Builds the shading image of a light frame. Star level is in percent of the channel's
    ''' standard deviation above its mean.
    ''' </summary>
    Public Shared Function CreateShadingTiff(ByVal src As cTiff, ByVal starLevel As Integer, ByVal gaussRadius As Integer) As cTiff
        Dim tiff As cTiff = src.Clone(False)
        Dim spp As Integer = tiff.SamplesPerPixel
        Dim n As Integer = tiff.Width * tiff.Height
        For j As Integer = 0 To spp - 1
            Dim values(n - 1) As Single
            For i As Integer = 0 To n - 1
                values(i) = tiff.ImgBuf(i * spp + j)
            Next
            Array.Sort(values)
            Dim median As Single = values(n \ 2)
            Dim limit As Double = tiff.Mean(j) + tiff.StDev(j) * starLevel / 100.0
            For i As Integer = 0 To n - 1
                If tiff.ImgBuf(i * spp + j) > limit Then tiff.ImgBuf(i * spp + j) = median
            Next
        Next
        If gaussRadius > 0 Then
            Dim g As New GaussBlurClass(tiff)
            g.GaussFilter(gaussRadius, False)
        End If
        Return tiff
    End Function

    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click
        Dim path As String = txtFile.Text
        If Not IO.File.Exists(path) Then
            MsgBox(path & "がありません。")
            Exit Sub
        End If
        Cursor = Cursors.WaitCursor
        Try
            lblStatus.Text = "作成中..."
            lblStatus.Refresh()
            Dim src As New cTiff(path, True, False)
            Dim shading As cTiff = CreateShadingTiff(src, CInt(nudStarLevel.Value), CInt(nudGaussRad.Value))
            Dim outfile As String = UniqFileName(IO.Path.Combine(IO.Path.GetDirectoryName(path),
                                    IO.Path.GetFileNameWithoutExtension(path) & "_shading" & IO.Path.GetExtension(path)))
            shading.FileName = outfile
            If shading.Save(outfile) Then
                lblStatus.Text = shading.ErrorDescription
                Exit Sub
            End If
            My.Settings.ShadingOriginalFilename = path
            ShadingFilename = outfile
            Me.DialogResult = DialogResult.OK
        Finally
            Cursor = Cursors.Default
        End Try
    End Sub

End Class
