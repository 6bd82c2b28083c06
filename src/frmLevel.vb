Public Class frmLevel
    ' レベル補正: levels are set on a reduced copy of SrcTiff through the Histogram's handles;
    ' MainForm copies them from Tiff and, when DDP, gamma or saturation is chosen, bakes those in
    ' with ApplyLevel.
    Private mSrcTiff As cTiff
    Private WithEvents mTiff As cTiff
    Private Initializing As Boolean = True

    Public Sub New()
        InitializeComponent()
        cboPlane.SelectedIndex = 3
        cboDDPMethod.SelectedIndex = Math.Max(0, Math.Min(3, My.Settings.DDPMethod))
        Initializing = False
    End Sub

    ''' <summary>
    ''' The image to adjust. The dialog works on a copy with its longer side at most 800 pixels,
    ''' starting from SrcTiff's current stretch.
    ''' </summary>
    Public Property SrcTiff As cTiff
        Get
            Return mSrcTiff
        End Get
        Set(value As cTiff)
            mSrcTiff = value
            mTiff = Nothing
            If value Is Nothing OrElse value.IsEmpty Then Return
            Dim r As Double = Math.Min(1.0, 800 / Math.Max(value.Width, value.Height))
            mTiff = value.CloneAsStretchHQ(New Size(Math.Max(1, CInt(value.Width * r)), Math.Max(1, CInt(value.Height * r))), False)
            value.CopyStretchParameter(mTiff)
            ' The DDP background level starts at the image's darker 1% point.
            Dim st As New cTiffStat(mTiff)
            st.Refresh()
            Dim bg As Double = 0
            For c As Integer = 0 To mTiff.SamplesPerPixel - 1
                bg += st.RangeMin(c) / mTiff.SamplesPerPixel
            Next
            nudDDPThreshold.Value = CDec(Math.Max(nudDDPThreshold.Minimum, Math.Min(nudDDPThreshold.Maximum, bg)))
            Histogram1.Tiff = mTiff
            RefreshPreview()
        End Set
    End Property

    ''' <summary>
    ''' The reduced copy holding the chosen levels (and the DDP, gamma and saturation values).
    ''' </summary>
    Public ReadOnly Property Tiff As cTiff
        Get
            Return mTiff
        End Get
    End Property

    Public ReadOnly Property DDPEnabled As Boolean
        Get
            Return chkDDP.Checked
        End Get
    End Property

    Public ReadOnly Property DDPMethod As eDDPMEthod
        Get
            Return CType(cboDDPMethod.SelectedIndex, eDDPMEthod)
        End Get
    End Property

    Public ReadOnly Property DDPTherashold As Single
        Get
            Return CSng(nudDDPThreshold.Value)
        End Get
    End Property

    Public ReadOnly Property DDPEnhance(c As eRGB) As Integer
        Get
            Select Case c
                Case eRGB.Red
                    Return CInt(nudEnhanceR.Value)
                Case eRGB.Green
                    Return CInt(nudEnhanceG.Value)
                Case Else
                    Return CInt(nudEnhanceB.Value)
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Percent; MainForm divides it by 100.
    ''' </summary>
    Public ReadOnly Property DDPLRatio As Single
        Get
            Return CSng(nudDDPLRatio.Value)
        End Get
    End Property

    Public ReadOnly Property DDPBlendRatio As Single
        Get
            Return CSng(nudDDPBlendRatio.Value)
        End Get
    End Property

    ''' <summary>
    ''' 1.0 means no gamma correction.
    ''' </summary>
    Public ReadOnly Property GammaValue As Double
        Get
            Return CDbl(nudGamma.Value)
        End Get
    End Property

    ''' <summary>
    ''' 1.0 means the saturation is unchanged.
    ''' </summary>
    Public ReadOnly Property SaturationValue As Double
        Get
            Return CDbl(nudSaturation.Value)
        End Get
    End Property

    ''' <summary>
    ''' Puts the dialog's DDP, gamma and saturation values onto the copy, so that the preview
    ''' shows them, and redraws.
    ''' </summary>
    Private Sub RefreshPreview()
        If mTiff Is Nothing Then Return
        mTiff.DDPEnabled = DDPEnabled
        mTiff.DDPMethod = DDPMethod
        mTiff.DDPThreshold = DDPTherashold
        For c As Integer = 0 To 2
            mTiff.DDPEnhance(c) = DDPEnhance(c)
        Next
        mTiff.DDPLRatio = DDPLRatio / 100
        mTiff.DDPBlendRatio = DDPBlendRatio
        mTiff.GammaCorrectEnabled = (GammaValue <> 1.0#)
        mTiff.GammaValue = GammaValue
        mTiff.SaturationValue = SaturationValue
        mTiff.ClearBitmap()
        mTiff.ClearBmpBuf()
        Histogram1.Redraw()
        PictureBox1.Invalidate()
    End Sub

    Private Sub Values_Changed(sender As Object, e As EventArgs) Handles chkDDP.CheckedChanged, cboDDPMethod.SelectedIndexChanged, nudDDPThreshold.ValueChanged,
            nudEnhanceR.ValueChanged, nudEnhanceG.ValueChanged, nudEnhanceB.ValueChanged, nudDDPLRatio.ValueChanged, nudDDPBlendRatio.ValueChanged,
            nudGamma.ValueChanged, nudSaturation.ValueChanged
        If Initializing Then Return
        RefreshPreview()
    End Sub

    Private Sub mTiff_LevelChanged(sender As Object, e As EventArgs) Handles mTiff.LevelChanged
        mTiff.ClearBitmap()
        mTiff.ClearBmpBuf()
        Histogram1.Redraw()
        PictureBox1.Invalidate()
    End Sub

    Private Sub cboPlane_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboPlane.SelectedIndexChanged
        Histogram1.TargetPlane = CType(cboPlane.SelectedIndex, eRGB)
        Histogram1.Redraw()
    End Sub

    ''' <summary>
    ''' Black and white points of each channel at cTiffStat's 1% and 5% clip points.
    ''' </summary>
    Private Sub btnAutoLevel_Click(sender As Object, e As EventArgs) Handles btnAutoLevel.Click
        If mTiff Is Nothing Then Return
        Dim st As New cTiffStat(mTiff)
        st.Refresh()
        For c As Integer = 0 To mTiff.SamplesPerPixel - 1
            If st.RangeMax(c) > st.RangeMin(c) Then
                mTiff.LevelMin(c) = CSng(st.RangeMin(c))
                mTiff.LevelMax(c) = CSng(st.RangeMax(c))
            End If
        Next
    End Sub

    Private Sub btnReset_Click(sender As Object, e As EventArgs) Handles btnReset.Click
        If mTiff Is Nothing Then Return
        mTiff.ResetDisplayLevel()
    End Sub

    Private Sub PictureBox1_Paint(sender As Object, e As PaintEventArgs) Handles PictureBox1.Paint
        If mTiff Is Nothing Then Return
        Dim r As Double = Math.Min(PictureBox1.Width / mTiff.Width, PictureBox1.Height / mTiff.Height)
        Dim w As Integer = CInt(mTiff.Width * r)
        Dim h As Integer = CInt(mTiff.Height * r)
        e.Graphics.DrawImage(mTiff.GetBitmap(False), (PictureBox1.Width - w) \ 2, (PictureBox1.Height - h) \ 2, w, h)
    End Sub

    Private Sub PictureBox1_SizeChanged(sender As Object, e As EventArgs) Handles PictureBox1.SizeChanged
        PictureBox1.Invalidate()
    End Sub

    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click
        Me.DialogResult = DialogResult.OK
    End Sub

    Private Sub frmLevel_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        If Me.WindowState = FormWindowState.Normal Then
            My.Settings.frmLevelWindowSize = Me.Size
            My.Settings.frmLevelWindowPos = Me.Location
            My.Settings.Save()
        End If
    End Sub

    Private Sub frmLevel_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        If My.Settings.frmLevelWindowSize.IsEmpty = False Then
            Me.Size = My.Settings.frmLevelWindowSize
            Me.Location = My.Settings.frmLevelWindowPos
        End If
    End Sub
End Class
