Public Class frmMakeShadingImage
    ' シェーディング画像生成: a smooth background model of SrcTiff, fitted by FlatFrameGenerator
    ' through the medians of a grid of sample windows, so that stars do not enter it.
    Public Event ProgressStart(Description As String, total As Integer)
    Public Event Progress(Description As String, progressValue As Integer)
    Public Event ProgressEnd()

    Private mSrcTiff As cTiff
    Private PreviewSrc As cTiff
    Private PreviewTiff As cTiff
    Private Initializing As Boolean = True

    ''' <summary>
    ''' When True, CreateShadingTiff raises the progress events.
    ''' </summary>
    Public Property ProgressEnabled As Boolean = False

    Public Sub New()
        InitializeComponent()
        nudDivNum.Value = Math.Max(nudDivNum.Minimum, Math.Min(nudDivNum.Maximum, My.Settings.GenerateFlatDivNum))
        cboMethod.SelectedIndex = 0
        Initializing = False
    End Sub

    Public Property SrcTiff As cTiff
        Get
            Return mSrcTiff
        End Get
        Set(value As cTiff)
            mSrcTiff = value
            PreviewSrc = Nothing
            PreviewTiff = Nothing
            If value Is Nothing OrElse value.IsEmpty Then Return
            Dim r As Double = Math.Min(1.0, 300 / Math.Max(value.Width, value.Height))
            PreviewSrc = value.CloneAsStretchHQ(New Size(Math.Max(1, CInt(value.Width * r)), Math.Max(1, CInt(value.Height * r))), False)
            value.CopyStretchParameter(PreviewSrc)
            RefreshPreview()
        End Set
    End Property

    ''' <summary>
    ''' True: only the shading image is made; False: MainForm goes on to correct with it.
    ''' </summary>
    Public ReadOnly Property MakeShadingImageOnly As Boolean
        Get
            Return radShadingOnly.Checked
        End Get
    End Property

    Private ReadOnly Property CorrectType As eCorrectType
        Get
            Select Case cboMethod.SelectedIndex
                Case 1
                    Return eCorrectType.Polynomial3
                Case 2
                    Return eCorrectType.Spline
                Case Else
                    Return eCorrectType.Polynomial2
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The full-size shading image of SrcTiff: same size and samples, SrcTiff unchanged.
    ''' </summary>
    Public Function CreateShadingTiff() As cTiff
        My.Settings.GenerateFlatDivNum = CInt(nudDivNum.Value)
        Return MakeShading(mSrcTiff, ProgressEnabled)
    End Function

    ''' <summary>
    ''' Samples the centre of each cell of a DivNum x DivNum grid; a window that is mostly star
    ''' mask is left out when chkExcludeStars is on. The window's median per plane is the
    ''' background there, and FlatFrameGenerator fits the chosen surface through those medians.
    ''' </summary>
    Private Function MakeShading(src As cTiff, withProgress As Boolean) As cTiff
        Const Title As String = "シェーディング画像生成"
        If withProgress Then RaiseEvent ProgressStart(Title, 2)
        Dim n As Integer = CInt(nudDivNum.Value)
        Dim cellW As Double = src.Width / n
        Dim cellH As Double = src.Height / n
        Dim regionSize As Integer = Math.Max(1, CInt(Math.Min(cellW, cellH)))
        Dim all As New List(Of Point)
        Dim points As New List(Of Point)
        For j As Integer = 0 To n - 1
            For i As Integer = 0 To n - 1
                Dim p As New Point(CInt((i + 0.5) * cellW), CInt((j + 0.5) * cellH))
                all.Add(p)
                If Not (chkExcludeStars.Checked AndAlso MaskedRatio(src, p, regionSize) > 0.5) Then points.Add(p)
            Next
        Next
        ' A cubic surface needs 10 points; with fewer left the whole grid is used.
        If points.Count < 10 Then points = all
        If withProgress Then RaiseEvent Progress(Title, 1)

        Dim gen As New FlatFrameGenerator
        gen.CorrentType = CorrectType
        Dim dst As cTiff = gen.CreatePseudoFlatFrameUnnormalized(src, points, regionSize)
        dst.ClearMask()
        dst.ClearBitmap()
        dst.ClearBmpBuf()
        If withProgress Then
            RaiseEvent Progress(Title, 2)
            RaiseEvent ProgressEnd()
        End If
        Return dst
    End Function

    Private Shared Function MaskedRatio(src As cTiff, p As Point, regionSize As Integer) As Double
        Dim h As Integer = regionSize \ 2
        Dim total As Integer = 0
        Dim masked As Integer = 0
        For y As Integer = Math.Max(0, p.Y - h) To Math.Min(src.Height - 1, p.Y + h)
            For x As Integer = Math.Max(0, p.X - h) To Math.Min(src.Width - 1, p.X + h)
                total += 1
                If src.GetMask(x, y) <> 0 Then masked += 1
            Next
        Next
        Return If(total = 0, 0, masked / total)
    End Function

    Private Sub RefreshPreview()
        If Initializing OrElse PreviewSrc Is Nothing Then Return
        PreviewTiff = MakeShading(PreviewSrc, False)
        PictureBox1.Invalidate()
    End Sub

    Private Sub Values_Changed(sender As Object, e As EventArgs) Handles nudDivNum.ValueChanged, cboMethod.SelectedIndexChanged, chkExcludeStars.CheckedChanged
        RefreshPreview()
    End Sub

    Private Sub PictureBox1_Paint(sender As Object, e As PaintEventArgs) Handles PictureBox1.Paint
        If PreviewTiff Is Nothing Then Return
        Dim r As Double = Math.Min(PictureBox1.Width / PreviewTiff.Width, PictureBox1.Height / PreviewTiff.Height)
        Dim w As Integer = CInt(PreviewTiff.Width * r)
        Dim h As Integer = CInt(PreviewTiff.Height * r)
        e.Graphics.DrawImage(PreviewTiff.GetBitmap(False), (PictureBox1.Width - w) \ 2, (PictureBox1.Height - h) \ 2, w, h)
    End Sub

    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click
        Me.DialogResult = DialogResult.OK
    End Sub

    Private Sub frmMakeShadingImage_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        If Me.WindowState = FormWindowState.Normal Then
            My.Settings.frmShadingWindowSize = Me.Size
            My.Settings.frmShadingWindowPos = Me.Location
            My.Settings.Save()
        End If
    End Sub

    Private Sub frmMakeShadingImage_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        If My.Settings.frmShadingWindowSize.IsEmpty = False Then
            Me.Size = My.Settings.frmShadingWindowSize
            Me.Location = My.Settings.frmShadingWindowPos
        End If
    End Sub
End Class
