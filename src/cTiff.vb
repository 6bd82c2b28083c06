Imports System.Drawing.Imaging
Imports System.Runtime.InteropServices
Imports System.Threading
Imports System.Text
Imports LT = BitMiracle.LibTiff.Classic

''' <summary>
''' 画像クラス。画素は ImgBuf にインターリーブ (y*Width+x)*SamplesPerPixel+c で、0..65535 の尺度で持つ。
''' </summary>
Public Class cTiff

#Region "型・イベント"
    Public Enum cImageType
        LightGray8
    End Enum

    Public Enum eBitmapCondition
        None
        LevelOff
        LevelOn
        LevelOnMask
        LevelOnWarning
    End Enum

    Public Event BeginLoadImage(ByVal sender As Object, ByVal e As EventArgs)
    Public Event EndLoadImage(ByVal sender As Object, ByVal e As EventArgs)
    Public Event LoadProgress(ByVal sender As Object, ByVal percent As Integer)
    Public Event BeginSaveImage(ByVal sender As Object, ByVal e As EventArgs)
    Public Event EndSaveImage(ByVal sender As Object, ByVal e As EventArgs)
    Public Event BeginProgress(ByVal sender As Object, ByVal description As String)
    Public Event Progress(ByVal sender As Object, ByVal percent As Integer)
    Public Event EndProgress(ByVal sender As Object)
    Public Event BeginRefreshImage(ByVal sender As Object, ByVal e As EventArgs)
    Public Event EndRefreshImage(ByVal sender As Object, ByVal e As EventArgs)
    Public Event LevelChanged(ByVal sender As Object, ByVal e As EventArgs)
    Public Event BeginApplyImage(ByVal sender As Object, ByVal e As EventArgs)
    Public Event EndApplyImage(ByVal sender As Object, ByVal e As EventArgs)
#End Region

#Region "フィールド"
    ''' <summary>FITS 読込み時に基礎レベルを自動補正しない</summary>
    Public Shared FitsNeverAutoBaseLevel As Boolean = False

    Public ImgBuf As Single()
    Public MaskBuffer As Byte()
    Public AlphaBuffer As Byte()
    Public ProtectMapBuffer As Byte() = Nothing
    Public BmpBuf As Byte()
    Public mBmp As Bitmap

    Public DDPEnhance As Integer() = {0, 0, 0}
    Public InitialBaseLevelStart As Double() = {0, 0, 0, 0}
    Public InitialBaseLevelRatio As Double() = {1, 1, 1, 1}

    Public BiasSubtracted As Boolean = False
    Public DarkSubtracted As Boolean = False
    Public FlatField As Boolean = False
    Public ShadingSubtracted As Boolean = False

    ''' <summary>
    ''' The four marks above as the letters B, D, F and S, kept in a saved file (FITS card CALSTAT,
    ''' TIFF ImageDescription "CALSTAT=...") and set again when it is loaded.
    ''' </summary>
    Private Property CalStat As String
        Get
            Return If(BiasSubtracted, "B", "") & If(DarkSubtracted, "D", "") & If(FlatField, "F", "") & If(ShadingSubtracted, "S", "")
        End Get
        Set(value As String)
            value = value.ToUpperInvariant
            BiasSubtracted = value.Contains("B") : DarkSubtracted = value.Contains("D") : FlatField = value.Contains("F") : ShadingSubtracted = value.Contains("S")
        End Set
    End Property

    Private mWidth As Integer = 0
    Private mHeight As Integer = 0
    Private mSamplesPerPixel As Integer = 1
    Private mBitsPerSample As Integer = 16
    Private mFileName As String = ""
    Private mIsSaved As Boolean = True
    Private mErrorDescription As String = ""
    Private mNoImageData As Boolean = False
    Private mInitialBaseLevelNormalized As Boolean = False
    Private mBayerPattern As eBayerPattern = eBayerPattern.RGGB

    Private mLevelMin As Single() = {0, 0, 0, 0}
    Private mLevelMax As Single() = {65535, 65535, 65535, 65535}
    Private mDDPEnabled As Boolean = False
    Private mDDPMethod As eDDPMEthod = eDDPMEthod.none
    Private mDDPThreshold As Single = 0
    Private mDDPLRatio As Single = 0
    Private mDDPBlendRatio As Single = 1
    Private mGammaCorrectEnabled As Boolean = False
    Private mGammaValue As Double = 1
    Private mSaturationValue As Double = 1
    Private mEnhanceRatio As Single = 1
    Private mBitmapCondition As eBitmapCondition = eBitmapCondition.None

    ''' <summary>FITS ヘッダ (キーワード, 値, コメント)。</summary>
    Private mHeader As New List(Of String())

    ' GetPixelR/FR が覚えるカーソル
    Private mCurX As Integer = 0
    Private mCurY As Integer = 0
#End Region

#Region "コンストラクタ"
    Public Sub New()
    End Sub

    Public Sub New(ByVal fileName As String, Optional ByVal raw As Boolean = False, Optional ByVal headerOnly As Boolean = False)
        mFileName = fileName
        LoadFile(fileName, raw, headerOnly)
    End Sub

    Public Sub New(ByVal width As Integer, ByVal height As Integer, ByVal bitsPerSample As Integer, ByVal samplesPerPixel As Integer, Optional ByVal flag As Boolean = False)
        Allocate(width, height, samplesPerPixel)
        mBitsPerSample = bitsPerSample
    End Sub

    Public Sub New(ByVal src As cTiff)
        src.CopyTo(Me, True)
    End Sub

    Public Sub New(ByVal src As cTiff, ByVal binning As Integer)
        Dim b As cTiff = src.BinningClone(binning, True, False)
        b.CopyTo(Me, True)
    End Sub

    Public Sub New(ByVal bmp As Bitmap, ByVal imageType As cImageType)
        FromBitmap(bmp, False)
    End Sub

    Private Sub Allocate(ByVal width As Integer, ByVal height As Integer, ByVal spp As Integer)
        mWidth = Math.Max(0, width)
        mHeight = Math.Max(0, height)
        mSamplesPerPixel = If(spp = 3, 3, 1)
        ReDim ImgBuf(mWidth * mHeight * mSamplesPerPixel - 1)
        ReDim MaskBuffer(mWidth * mHeight - 1)
        ReDim AlphaBuffer(mWidth * mHeight - 1)
        mNoImageData = False
        ClearBmpBuf()
    End Sub

    Private Sub FromBitmap(ByVal bmp As Bitmap, ByVal forceRGB As Boolean)
        Dim w As Integer = bmp.Width, h As Integer = bmp.Height
        Dim b32 As New Bitmap(w, h, PixelFormat.Format32bppRgb)
        Using g As Graphics = Graphics.FromImage(b32)
            g.DrawImage(bmp, 0, 0, w, h)
        End Using
        Dim sb As New cSuperBitmap(b32)
        sb.Open()
        Dim gray As Boolean = Not forceRGB
        If gray Then
            For y As Integer = 0 To h - 1
                For x As Integer = 0 To w - 1
                    Dim c As Color = sb.GetPixel(x, y)
                    If c.R <> c.G OrElse c.G <> c.B Then gray = False : Exit For
                Next
                If Not gray Then Exit For
            Next
        End If
        Allocate(w, h, If(gray, 1, 3))
        mBitsPerSample = 8
        For y As Integer = 0 To h - 1
            For x As Integer = 0 To w - 1
                Dim c As Color = sb.GetPixel(x, y)
                Dim i As Integer = (y * w + x) * mSamplesPerPixel
                If gray Then
                    ImgBuf(i) = c.R * 257.0F
                Else
                    ImgBuf(i) = c.R * 257.0F : ImgBuf(i + 1) = c.G * 257.0F : ImgBuf(i + 2) = c.B * 257.0F
                End If
            Next
        Next
        sb.Close()
        b32.Dispose()
    End Sub
#End Region

#Region "形状・識別"
    Public ReadOnly Property Width As Integer
        Get
            Return mWidth
        End Get
    End Property
    Public ReadOnly Property ImageWidth As Integer
        Get
            Return mWidth
        End Get
    End Property
    Public ReadOnly Property Height As Integer
        Get
            Return mHeight
        End Get
    End Property
    Public ReadOnly Property ImageLength As Integer
        Get
            Return mHeight
        End Get
    End Property
    Public ReadOnly Property SamplesPerPixel As Integer
        Get
            Return mSamplesPerPixel
        End Get
    End Property
    Public ReadOnly Property BitsPerSample As Integer
        Get
            Return mBitsPerSample
        End Get
    End Property
    Public ReadOnly Property Size As Size
        Get
            Return New Size(mWidth, mHeight)
        End Get
    End Property
    Public ReadOnly Property Rectangle As Rectangle
        Get
            Return New Rectangle(0, 0, mWidth, mHeight)
        End Get
    End Property
    Public ReadOnly Property IsEmpty As Boolean
        Get
            Return mWidth <= 0 OrElse mHeight <= 0
        End Get
    End Property
    Public ReadOnly Property IsNotEmpty As Boolean
        Get
            Return Not IsEmpty
        End Get
    End Property
    Public Property FileName As String
        Get
            Return mFileName
        End Get
        Set(value As String)
            mFileName = value
        End Set
    End Property
    Public Property IsSaved As Boolean
        Get
            Return mIsSaved
        End Get
        Set(value As Boolean)
            mIsSaved = value
        End Set
    End Property
    Public ReadOnly Property ErrorDescription As String
        Get
            Return mErrorDescription
        End Get
    End Property
    Public ReadOnly Property NoImageData As Boolean
        Get
            Return mNoImageData
        End Get
    End Property
    Public ReadOnly Property NotReadImageData As Boolean
        Get
            Return mNoImageData
        End Get
    End Property
    ''' <summary>距離テーブル (DistanceClass) の尺度。UINT16_MAX/2 で 1 画素 = 1。</summary>
    Public ReadOnly Property Dx As Double
        Get
            Return LCurv.UINT16_MAX / 2
        End Get
    End Property
#End Region

#Region "画素アクセス"
    ''' <summary>基礎レベル適用後の値</summary>
    Public Property Img(ByVal index As Integer) As Single
        Get
            Return ToImg(ImgBuf(index), index Mod mSamplesPerPixel)
        End Get
        Set(value As Single)
            ImgBuf(index) = ImgValue2ImgBufValue(value, CType(index Mod mSamplesPerPixel, eRGB))
        End Set
    End Property

    Public Property Img(ByVal x As Integer, ByVal y As Integer, Optional ByVal smpl As Integer = 0, Optional ByVal flag As Boolean = False) As Single
        Get
            Return ToImg(ImgBuf((y * mWidth + x) * mSamplesPerPixel + smpl), smpl)
        End Get
        Set(value As Single)
            ImgBuf((y * mWidth + x) * mSamplesPerPixel + smpl) = ImgValue2ImgBufValue(value, CType(smpl, eRGB))
        End Set
    End Property

    Public Property Img0(ByVal x As Integer, ByVal y As Integer, ByVal smpl As Integer) As Single
        Get
            Return ImgBuf((y * mWidth + x) * mSamplesPerPixel + smpl)
        End Get
        Set(value As Single)
            ImgBuf((y * mWidth + x) * mSamplesPerPixel + smpl) = value
        End Set
    End Property

    ''' <summary>基礎レベルを除いた（元ファイルの尺度の）値</summary>
    Public Property BaseImg(ByVal x As Integer, ByVal y As Integer, ByVal smpl As Integer) As Single
        Get
            Return NonBaseLevelImgBuf((y * mWidth + x) * mSamplesPerPixel + smpl)
        End Get
        Set(value As Single)
            Dim i As Integer = (y * mWidth + x) * mSamplesPerPixel + smpl
            If mInitialBaseLevelNormalized Then
                ImgBuf(i) = CSng((value - BLStart(smpl)) * BLRatio(smpl))
            Else
                ImgBuf(i) = value
            End If
        End Set
    End Property

    Public ReadOnly Property NonBaseLevelImgBuf(ByVal index As Integer) As Single
        Get
            Dim v As Single = ImgBuf(index)
            If Not mInitialBaseLevelNormalized Then Return v
            Dim c As Integer = index Mod mSamplesPerPixel
            Dim r As Double = BLRatio(c)
            If r = 0 Then Return v
            Return CSng(v / r + BLStart(c))
        End Get
    End Property

    Public Property Img3D(ByVal index As Integer) As PointF3D
        Get
            If mSamplesPerPixel = 3 Then
                Return New PointF3D(ImgBuf(index), ImgBuf(index + 1), ImgBuf(index + 2))
            Else
                Return New PointF3D(ImgBuf(index), ImgBuf(index), ImgBuf(index))
            End If
        End Get
        Set(value As PointF3D)
            ImgBuf(index) = CSng(value.X)
            If mSamplesPerPixel = 3 Then
                ImgBuf(index + 1) = CSng(value.Y)
                ImgBuf(index + 2) = CSng(value.Z)
            End If
        End Set
    End Property

    Private Function BLStart(ByVal c As Integer) As Double
        If InitialBaseLevelStart Is Nothing OrElse c >= InitialBaseLevelStart.Length Then Return 0
        Return InitialBaseLevelStart(c)
    End Function
    Private Function BLRatio(ByVal c As Integer) As Double
        If InitialBaseLevelRatio Is Nothing OrElse c >= InitialBaseLevelRatio.Length Then Return 1
        Return InitialBaseLevelRatio(c)
    End Function

    ''' <summary>ImgBuf の値 → Img の値</summary>
    Private Function ToImg(ByVal v As Single, ByVal c As Integer) As Single
        If mInitialBaseLevelNormalized Then Return v
        Dim s As Double = BLStart(c), r As Double = BLRatio(c)
        If s = 0 AndAlso r = 1 Then Return v
        Return CSng((v - s) * r)
    End Function

    ''' <summary>Img の値 → ImgBuf の値（Img の逆変換）</summary>
    Public Function ImgValue2ImgBufValue(ByVal value As Single, ByVal channel As eRGB) As Single
        If mInitialBaseLevelNormalized Then Return value
        Dim c As Integer = Math.Max(0, CInt(channel))
        Dim s As Double = BLStart(c), r As Double = BLRatio(c)
        If (s = 0 AndAlso r = 1) OrElse r = 0 Then Return value
        Return CSng(value / r + s)
    End Function

    Public Function GetImgBuf(ByVal x As Integer, ByVal y As Integer, ByVal smpl As Integer, ByVal applyDDPL As Boolean) As Double
        Dim v As Double = ImgBuf((y * mWidth + x) * mSamplesPerPixel + smpl)
        If applyDDPL Then v = DDPL(v)
        Return v
    End Function

    Public Sub SetImgBuf(ByVal x As Integer, ByVal y As Integer, ByVal r As Single, ByVal g As Single, ByVal b As Single)
        Dim i As Integer = (y * mWidth + x) * mSamplesPerPixel
        ImgBuf(i) = r
        If mSamplesPerPixel = 3 Then
            ImgBuf(i + 1) = g
            ImgBuf(i + 2) = b
        End If
    End Sub

    Public Function PixelIndex(ByVal x As Integer, ByVal y As Integer) As Integer
        Return (y * mWidth + x) * mSamplesPerPixel
    End Function

    Public Function IsInside(ByVal x As Integer, ByVal y As Integer) As Boolean
        Return x >= 0 AndAlso x < mWidth AndAlso y >= 0 AndAlso y < mHeight
    End Function

    Private Function Sample(ByVal x As Integer, ByVal y As Integer, ByVal c As Integer) As Single
        If mSamplesPerPixel = 1 Then c = 0
        Return ImgBuf((y * mWidth + x) * mSamplesPerPixel + c)
    End Function

    Public Function GetPixelR(ByVal x As Integer, ByVal y As Integer) As Integer
        mCurX = x : mCurY = y
        Return CInt(Math.Round(Sample(x, y, 0)))
    End Function
    Public Function GetPixelG() As Integer
        Return CInt(Math.Round(Sample(mCurX, mCurY, 1)))
    End Function
    Public Function GetPixelB() As Integer
        Return CInt(Math.Round(Sample(mCurX, mCurY, 2)))
    End Function
    Public Function GetPixelFR(ByVal x As Integer, ByVal y As Integer) As Single
        mCurX = x : mCurY = y
        Return Sample(x, y, 0)
    End Function
    Public Function GetPixelFG() As Single
        Return Sample(mCurX, mCurY, 1)
    End Function
    Public Function GetPixelFB() As Single
        Return Sample(mCurX, mCurY, 2)
    End Function

    Public Function GetPixelVal(ByVal x As Integer, ByVal y As Integer) As Integer
        Return CInt(Math.Round(GetPixelFVal(x, y)))
    End Function
    Public Function GetPixelFVal(ByVal x As Integer, ByVal y As Integer) As Single
        If mSamplesPerPixel = 1 Then Return ImgBuf(y * mWidth + x)
        Return CSng(GetPixelFGray(x, y))
    End Function
    Public Function GetPixelGray(ByVal x As Integer, ByVal y As Integer) As Integer
        Return CInt(Math.Round(GetPixelFGray(x, y)))
    End Function
    Public Function GetPixelFGray(ByVal x As Integer, ByVal y As Integer) As Double
        Dim i As Integer = (y * mWidth + x) * mSamplesPerPixel
        If mSamplesPerPixel = 1 Then Return ImgBuf(i)
        Return 0.299 * ImgBuf(i) + 0.587 * ImgBuf(i + 1) + 0.114 * ImgBuf(i + 2)
    End Function

    ''' <summary>(x,y) のまわり 5x5 のガウス加重平均した輝度</summary>
    Public Function GetPixelGaussGray(ByVal x As Integer, ByVal y As Integer) As Double
        Dim sum As Double = 0, wsum As Double = 0
        For dy As Integer = -2 To 2
            For dx As Integer = -2 To 2
                Dim xx As Integer = x + dx, yy As Integer = y + dy
                If Not IsInside(xx, yy) Then Continue For
                Dim w As Double = Math.Exp(-(dx * dx + dy * dy) / 2.0)
                sum += w * GetPixelFGray(xx, yy)
                wsum += w
            Next
        Next
        If wsum = 0 Then Return 0
        Return sum / wsum
    End Function

    Public Function GetPixel(ByVal x As Integer, ByVal y As Integer) As Color
        Return GetPixelColor(x, y, False)
    End Function
    Public Function GetPixel(ByVal x As Integer, ByVal y As Integer, ByVal smpl As Integer) As Single
        Return ImgBuf((y * mWidth + x) * mSamplesPerPixel + smpl)
    End Function

    Public Function GetPixelColor(ByVal x As Integer, ByVal y As Integer, Optional ByVal showMask As Boolean = False) As Color
        Dim r, g, b As Integer
        RenderPixel(x, y, mLastLevelEnabled, showMask, False, r, g, b)
        Return Color.FromArgb(r, g, b)
    End Function

    Public Sub SetPixel(ByVal x As Integer, ByVal y As Integer, ByVal r As Single, ByVal g As Single, ByVal b As Single)
        SetImgBuf(x, y, r, g, b)
    End Sub
    Public Sub SetPixel(ByVal x As Integer, ByVal y As Integer, ByVal value As Single, ByVal smpl As Integer)
        ImgBuf((y * mWidth + x) * mSamplesPerPixel + smpl) = value
    End Sub
    Public Sub SetPixel(ByVal x As Integer, ByVal y As Integer, ByVal c As Color)
        If mSamplesPerPixel = 1 Then
            ImgBuf(y * mWidth + x) = CSng((0.299 * c.R + 0.587 * c.G + 0.114 * c.B) * 257)
        Else
            SetImgBuf(x, y, c.R * 257.0F, c.G * 257.0F, c.B * 257.0F)
        End If
    End Sub
    Public Sub SetPixel(ByVal r As Single, ByVal g As Single, ByVal b As Single)
        SetImgBuf(mCurX, mCurY, r, g, b)
    End Sub

    Public Sub SetPixelBlend(ByVal x As Integer, ByVal y As Integer, ByVal r As Double, ByVal g As Double, ByVal b As Double, ByVal alpha As Double)
        Dim i As Integer = (y * mWidth + x) * mSamplesPerPixel
        ImgBuf(i) = CSng(alpha * r + (1 - alpha) * ImgBuf(i))
        If mSamplesPerPixel = 3 Then
            ImgBuf(i + 1) = CSng(alpha * g + (1 - alpha) * ImgBuf(i + 1))
            ImgBuf(i + 2) = CSng(alpha * b + (1 - alpha) * ImgBuf(i + 2))
        End If
    End Sub

    Public Sub AddAllPixels(ByVal value As Double)
        If ImgBuf Is Nothing Then Return
        Dim v As Single = CSng(value)
        For i As Integer = 0 To ImgBuf.Length - 1
            ImgBuf(i) += v
        Next
        ClearBmpBuf()
    End Sub
#End Region

#Region "統計"
    Public Function Mean(ByVal channel As Integer) As Double
        If IsEmpty OrElse ImgBuf Is Nothing Then Return 0
        Dim c As Integer = Math.Min(Math.Max(channel, 0), mSamplesPerPixel - 1)
        Dim sum As Double = 0
        For i As Integer = c To ImgBuf.Length - 1 Step mSamplesPerPixel
            sum += ImgBuf(i)
        Next
        Return sum / (mWidth * mHeight)
    End Function

    Public Function StDev(ByVal channel As Integer) As Double
        If IsEmpty OrElse ImgBuf Is Nothing Then Return 0
        Dim c As Integer = Math.Min(Math.Max(channel, 0), mSamplesPerPixel - 1)
        Dim m As Double = Mean(c)
        Dim sum As Double = 0
        For i As Integer = c To ImgBuf.Length - 1 Step mSamplesPerPixel
            Dim d As Double = ImgBuf(i) - m
            sum += d * d
        Next
        Return Math.Sqrt(sum / (mWidth * mHeight))
    End Function

    Public Function GetMinBlockAverage(ByVal blockW As Integer, ByVal blockH As Integer, ByVal smpl As Integer) As Double
        If IsEmpty Then Return 0
        blockW = Math.Max(1, Math.Min(blockW, mWidth))
        blockH = Math.Max(1, Math.Min(blockH, mHeight))
        Dim c As Integer = Math.Min(Math.Max(smpl, 0), mSamplesPerPixel - 1)
        Dim minAve As Double = Double.MaxValue
        For by As Integer = 0 To mHeight - blockH Step blockH
            For bx As Integer = 0 To mWidth - blockW Step blockW
                Dim sum As Double = 0
                For y As Integer = by To by + blockH - 1
                    For x As Integer = bx To bx + blockW - 1
                        sum += ImgBuf((y * mWidth + x) * mSamplesPerPixel + c)
                    Next
                Next
                minAve = Math.Min(minAve, sum / (blockW * blockH))
            Next
        Next
        Return minAve
    End Function

    Public Function MaxMaskedPixelValue() As Single
        If IsEmpty OrElse MaskBuffer Is Nothing Then Return 0
        Dim mx As Single = 0
        Dim found As Boolean = False
        For i As Integer = 0 To mWidth * mHeight - 1
            If MaskBuffer(i) = 0 Then Continue For
            Dim v As Single = CSng(GetPixelFGray(i Mod mWidth, i \ mWidth))
            If Not found OrElse v > mx Then mx = v
            found = True
        Next
        Return If(found, mx, 0)
    End Function
#End Region

#Region "表示パラメータ"
    Public Property LevelMin(ByVal plane As Integer) As Single
        Get
            Return mLevelMin(plane)
        End Get
        Set(value As Single)
            If mLevelMin(plane) = value Then Return
            mLevelMin(plane) = value
            OnLevelChanged()
        End Set
    End Property
    Public Property LevelMax(ByVal plane As Integer) As Single
        Get
            Return mLevelMax(plane)
        End Get
        Set(value As Single)
            If mLevelMax(plane) = value Then Return
            mLevelMax(plane) = value
            OnLevelChanged()
        End Set
    End Property

    Private Sub OnLevelChanged()
        ClearBmpBuf()
        RaiseEvent LevelChanged(Me, EventArgs.Empty)
    End Sub

    Public ReadOnly Property IsDefaultLevel As Boolean
        Get
            For i As Integer = 0 To 3
                If mLevelMin(i) <> 0 OrElse mLevelMax(i) <> 65535 Then Return False
            Next
            Return True
        End Get
    End Property

    Public Property DDPEnabled As Boolean
        Get
            Return mDDPEnabled
        End Get
        Set(value As Boolean)
            If mDDPEnabled <> value Then mDDPEnabled = value : OnLevelChanged()
        End Set
    End Property
    Public Property DDPMethod As eDDPMEthod
        Get
            Return mDDPMethod
        End Get
        Set(value As eDDPMEthod)
            If mDDPMethod <> value Then mDDPMethod = value : OnLevelChanged()
        End Set
    End Property
    Public Property DDPThreshold As Single
        Get
            Return mDDPThreshold
        End Get
        Set(value As Single)
            If mDDPThreshold <> value Then mDDPThreshold = value : OnLevelChanged()
        End Set
    End Property
    Public Property DDPLRatio As Single
        Get
            Return mDDPLRatio
        End Get
        Set(value As Single)
            If mDDPLRatio <> value Then mDDPLRatio = value : OnLevelChanged()
        End Set
    End Property
    Public Property DDPBlendRatio As Single
        Get
            Return mDDPBlendRatio
        End Get
        Set(value As Single)
            If mDDPBlendRatio <> value Then mDDPBlendRatio = value : OnLevelChanged()
        End Set
    End Property
    Public Property GammaCorrectEnabled As Boolean
        Get
            Return mGammaCorrectEnabled
        End Get
        Set(value As Boolean)
            If mGammaCorrectEnabled <> value Then mGammaCorrectEnabled = value : OnLevelChanged()
        End Set
    End Property
    Public Property GammaValue As Double
        Get
            Return mGammaValue
        End Get
        Set(value As Double)
            If mGammaValue <> value Then mGammaValue = value : OnLevelChanged()
        End Set
    End Property
    Public Property SaturationValue As Double
        Get
            Return mSaturationValue
        End Get
        Set(value As Double)
            If mSaturationValue <> value Then mSaturationValue = value : OnLevelChanged()
        End Set
    End Property
    Public Property EnhanceRatio As Single
        Get
            Return mEnhanceRatio
        End Get
        Set(value As Single)
            If mEnhanceRatio <> value Then mEnhanceRatio = value : OnLevelChanged()
        End Set
    End Property
    Public Property BitmapCondition As eBitmapCondition
        Get
            Return mBitmapCondition
        End Get
        Set(value As eBitmapCondition)
            mBitmapCondition = value
            If value = eBitmapCondition.None Then BmpBuf = Nothing
        End Set
    End Property

    Public Sub CopyStretchParameter(ByVal dst As cTiff)
        If dst Is Nothing OrElse dst Is Me Then Return
        For i As Integer = 0 To 3
            dst.mLevelMin(i) = mLevelMin(i)
            dst.mLevelMax(i) = mLevelMax(i)
        Next
        dst.mDDPEnabled = mDDPEnabled
        dst.mDDPMethod = mDDPMethod
        dst.mDDPThreshold = mDDPThreshold
        dst.DDPEnhance = CType(DDPEnhance.Clone, Integer())
        dst.mDDPLRatio = mDDPLRatio
        dst.mDDPBlendRatio = mDDPBlendRatio
        dst.mGammaCorrectEnabled = mGammaCorrectEnabled
        dst.mGammaValue = mGammaValue
        dst.mSaturationValue = mSaturationValue
        dst.mEnhanceRatio = mEnhanceRatio
        dst.ClearBmpBuf()
        dst.RaiseLevelChanged()
    End Sub

    Friend Sub RaiseLevelChanged()
        RaiseEvent LevelChanged(Me, EventArgs.Empty)
    End Sub

    Public Function IsSameStretchParameters(ByVal other As cTiff) As Boolean
        If other Is Nothing Then Return False
        For i As Integer = 0 To 3
            If other.mLevelMin(i) <> mLevelMin(i) OrElse other.mLevelMax(i) <> mLevelMax(i) Then Return False
        Next
        If other.mDDPEnabled <> mDDPEnabled OrElse other.mDDPMethod <> mDDPMethod OrElse other.mDDPThreshold <> mDDPThreshold Then Return False
        For i As Integer = 0 To 2
            If other.DDPEnhance(i) <> DDPEnhance(i) Then Return False
        Next
        If other.mDDPLRatio <> mDDPLRatio OrElse other.mDDPBlendRatio <> mDDPBlendRatio Then Return False
        If other.mGammaCorrectEnabled <> mGammaCorrectEnabled OrElse other.mGammaValue <> mGammaValue Then Return False
        If other.mSaturationValue <> mSaturationValue OrElse other.mEnhanceRatio <> mEnhanceRatio Then Return False
        Return True
    End Function

    Public Sub ResetDisplayLevel()
        Dim changed As Boolean = Not IsDefaultLevel
        For i As Integer = 0 To 3
            mLevelMin(i) = 0
            mLevelMax(i) = 65535
        Next
        ClearBmpBuf()
        If changed Then RaiseEvent LevelChanged(Me, EventArgs.Empty)
    End Sub
#End Region

#Region "表示変換（レベル・DDP・ガンマ・彩度）"
    ''' <summary>1 値の表示変換（レベル→マスターレベル→DDP→ガンマ→強調）。出力は 0..65535 の表示尺度。</summary>
    Public Sub ApplyColor(ByVal v As Double, ByRef out As Double)
        out = Clamp01(TransferMono(v)) * 65535
    End Sub

    ''' <summary>RGB の表示変換（レベル→マスターレベル→DDP→ガンマ→彩度→強調）。出力は 0..65535 の表示尺度。</summary>
    Public Sub ApplyColor(ByVal r As Double, ByVal g As Double, ByVal b As Double, ByRef outR As Double, ByRef outG As Double, ByRef outB As Double)
        Dim nr, ng, nb As Double
        TransferRGB(r, g, b, nr, ng, nb)
        outR = nr * 65535 : outG = ng * 65535 : outB = nb * 65535
    End Sub

    Private ReadOnly Property DDPActive As Boolean
        Get
            Return mDDPEnabled AndAlso mDDPMethod <> eDDPMEthod.none
        End Get
    End Property

    ' DDP の "a"（背景レベル）を 0..1 で。DDPThreshold は 0..65535 の尺度、DDPEnhance(c) は % で a を小さく（強く）する
    Private Function DDPa(ByVal c As Integer) As Double
        Dim a As Double = Math.Max(mDDPThreshold, 1.0F) / 65535
        Dim e As Double = 0
        If DDPEnhance IsNot Nothing AndAlso c >= 0 AndAlso c < DDPEnhance.Length Then e = DDPEnhance(c)
        a = a * 100 / Math.Max(1, 100 + e)
        Return Math.Max(a, 0.000001)
    End Function

    ' DDP 曲線 f(x) = x(1+a)/(x+a)：0→0, 1→1、単調増加。負側は原点の傾きで直線延長。
    Private Shared Function DDPCurve(ByVal x As Double, ByVal a As Double) As Double
        If x < 0 Then Return x * (1 + a) / a
        Return x * (1 + a) / (x + a)
    End Function

    Private Shared Function DDPCurveReverse(ByVal y As Double, ByVal a As Double) As Double
        If y < 0 Then Return y * a / (1 + a)
        Dim lim As Double = (1 + a) * (1 - 0.000000000001)
        If y > lim Then y = lim
        Return a * y / (1 + a - y)
    End Function

    Private ReadOnly Property BlendRatio As Double
        Get
            Dim b As Double = mDDPBlendRatio
            If b > 1 Then b /= 100
            If b < 0 Then b = 0
            Return b
        End Get
    End Property

    ''' <summary>DDP 曲線（ImgBuf の尺度、DDP 無効なら恒等）</summary>
    Public Function DDPL(ByVal v As Double) As Double
        If Not DDPActive Then Return v
        Return DDPCurve(v / 65535, DDPa(0)) * 65535
    End Function

    ''' <summary>DDPL の逆関数</summary>
    Public Function DDPL_reverce(ByVal v As Double) As Double
        If Not DDPActive Then Return v
        Return DDPCurveReverse(v / 65535, DDPa(0)) * 65535
    End Function

    Private Function LevelNormalize(ByVal v As Double, ByVal c As Integer) As Double
        Dim lo As Double = mLevelMin(c), hi As Double = mLevelMax(c)
        Dim n As Double = If(hi <> lo, (v - lo) / (hi - lo), If(v >= hi, 1, 0))
        ' マスター（輝度）レベル
        Dim lo3 As Double = mLevelMin(eRGB.Luminance), hi3 As Double = mLevelMax(eRGB.Luminance)
        If lo3 <> 0 OrElse hi3 <> 65535 Then
            n = If(hi3 <> lo3, (n * 65535 - lo3) / (hi3 - lo3), If(n * 65535 >= hi3, 1, 0))
        End If
        Return n
    End Function

    Private Function GammaEnhance(ByVal n As Double) As Double
        If mGammaCorrectEnabled AndAlso mGammaValue > 0 AndAlso mGammaValue <> 1 AndAlso n > 0 Then
            n = Math.Pow(n, 1 / mGammaValue)
        End If
        Return n
    End Function

    Private Function Enhance(ByVal n As Double) As Double
        If mEnhanceRatio <> 1 AndAlso mEnhanceRatio > 0 Then n = (n - 0.5) * mEnhanceRatio + 0.5
        Return n
    End Function

    Private Shared Function Clamp01(ByVal n As Double) As Double
        If Double.IsNaN(n) OrElse n < 0 Then Return 0
        If n > 1 Then Return 1
        Return n
    End Function

    ' 単チャンネル（モノクロ）の表示変換、0..1（クランプ前）
    Private Function TransferMono(ByVal v As Double) As Double
        Dim n As Double = LevelNormalize(v, 0)
        If DDPActive Then
            Dim d As Double = DDPCurve(n, DDPa(0))
            Dim br As Double = BlendRatio
            n = br * d + (1 - br) * n
        End If
        Return Enhance(GammaEnhance(n))
    End Function

    ' RGB の表示変換、結果は 0..1 にクランプ済み
    Private Sub TransferRGB(ByVal r As Double, ByVal g As Double, ByVal b As Double, ByRef nr As Double, ByRef ng As Double, ByRef nb As Double)
        nr = LevelNormalize(r, 0)
        ng = LevelNormalize(g, 1)
        nb = LevelNormalize(b, 2)
        If DDPActive Then
            ' 各色ごとの DDP
            Dim cr As Double = DDPCurve(nr, DDPa(0)), cg As Double = DDPCurve(ng, DDPa(1)), cb As Double = DDPCurve(nb, DDPa(2))
            ' 輝度に DDP をかけて色比を保つ DDPL
            Dim lr As Double = cr, lg As Double = cg, lb As Double = cb
            If mDDPMethod <> eDDPMEthod.DDP Then
                Dim l As Double = 0.299 * nr + 0.587 * ng + 0.114 * nb
                If l > 0 Then
                    Dim k As Double = DDPCurve(l, DDPa(0)) / l
                    lr = nr * k : lg = ng * k : lb = nb * k
                End If
            End If
            Dim dr, dg, db As Double
            Select Case mDDPMethod
                Case eDDPMEthod.DDP
                    dr = cr : dg = cg : db = cb
                Case eDDPMEthod.DDPL
                    dr = lr : dg = lg : db = lb
                Case Else
                    Dim lrt As Double = Math.Min(1, Math.Max(0, mDDPLRatio))
                    dr = lrt * lr + (1 - lrt) * cr
                    dg = lrt * lg + (1 - lrt) * cg
                    db = lrt * lb + (1 - lrt) * cb
            End Select
            Dim br As Double = BlendRatio
            nr = br * dr + (1 - br) * nr
            ng = br * dg + (1 - br) * ng
            nb = br * db + (1 - br) * nb
        End If
        nr = GammaEnhance(nr) : ng = GammaEnhance(ng) : nb = GammaEnhance(nb)
        If mSaturationValue <> 1 Then
            Dim sr As Single = CSng(Clamp01(nr) * 65535), sg As Single = CSng(Clamp01(ng) * 65535), sb As Single = CSng(Clamp01(nb) * 65535)
            HLS_SaturationChange(sr, sg, sb, CSng(mSaturationValue))
            nr = sr / 65535 : ng = sg / 65535 : nb = sb / 65535
        End If
        nr = Clamp01(Enhance(nr)) : ng = Clamp01(Enhance(ng)) : nb = Clamp01(Enhance(nb))
    End Sub

    ''' <summary>現在の表示変換（レベル・DDP・ガンマ・彩度）を ImgBuf に焼き込み、レベルを既定に戻す。</summary>
    Public Sub ApplyLevel()
        If IsEmpty OrElse ImgBuf Is Nothing OrElse mNoImageData Then Return
        RaiseEvent BeginApplyImage(Me, EventArgs.Empty)
        RaiseEvent BeginProgress(Me, "レベル適用中")
        Try
            Dim spp As Integer = mSamplesPerPixel
            Dim w As Integer = mWidth
            ForRows(mHeight, Sub(y As Integer)
                                 For x As Integer = 0 To w - 1
                                     Dim i As Integer = (y * w + x) * spp
                                     If spp = 3 Then
                                         Dim r, g, b As Double
                                         ApplyColor(ImgBuf(i), ImgBuf(i + 1), ImgBuf(i + 2), r, g, b)
                                         ImgBuf(i) = CSng(r) : ImgBuf(i + 1) = CSng(g) : ImgBuf(i + 2) = CSng(b)
                                     Else
                                         Dim v As Double
                                         ApplyColor(ImgBuf(i), v)
                                         ImgBuf(i) = CSng(v)
                                     End If
                                 Next
                             End Sub, True)
            For i As Integer = 0 To 3
                mLevelMin(i) = 0
                mLevelMax(i) = 65535
            Next
            mIsSaved = False
            ClearBmpBuf()
        Finally
            RaiseEvent EndProgress(Me)
            RaiseEvent EndApplyImage(Me, EventArgs.Empty)
        End Try
        RaiseEvent LevelChanged(Me, EventArgs.Empty)
    End Sub

    ''' <summary>統計（cTiffStat の RangeMin/RangeMax）から各チャンネルの表示レベルを自動設定する。</summary>
    Public Sub NormalizeLevel()
        If IsEmpty OrElse ImgBuf Is Nothing OrElse mNoImageData Then Return
        Dim st As New cTiffStat(Me)
        For c As Integer = 0 To mSamplesPerPixel - 1
            If st.RangeMax(c) > st.RangeMin(c) Then
                mLevelMin(c) = CSng(st.RangeMin(c))
                mLevelMax(c) = CSng(st.RangeMax(c))
            End If
        Next
        mLevelMin(eRGB.Luminance) = 0
        mLevelMax(eRGB.Luminance) = 65535
        ClearBmpBuf()
        RaiseEvent LevelChanged(Me, EventArgs.Empty)
    End Sub

    ' 行ごとの処理を Parallel.For で行う。進捗は呼び出しスレッドから 10% ごとに出す。
    Private Sub ForRows(ByVal rows As Integer, ByVal body As Action(Of Integer), Optional ByVal report As Boolean = False)
        Const CHUNKS As Integer = 10
        For k As Integer = 0 To CHUNKS - 1
            Dim y0 As Integer = CInt(CLng(rows) * k \ CHUNKS)
            Dim y1 As Integer = CInt(CLng(rows) * (k + 1) \ CHUNKS)
            If y1 > y0 Then Parallel.For(y0, y1, body)
            If report Then RaiseEvent Progress(Me, (k + 1) * 100 \ CHUNKS)
        Next
    End Sub
#End Region

#Region "基礎レベル"
    Public ReadOnly Property InitialBaseLevelNormalized As Boolean
        Get
            Return mInitialBaseLevelNormalized
        End Get
    End Property
    Public ReadOnly Property BaseLevelStretched As Boolean
        Get
            Return mInitialBaseLevelNormalized
        End Get
    End Property

    Public Function BaseLevelOnOff() As Boolean
        If IsEmpty OrElse ImgBuf Is Nothing Then Return False
        If mInitialBaseLevelNormalized Then
            For i As Integer = 0 To ImgBuf.Length - 1
                Dim c As Integer = i Mod mSamplesPerPixel
                Dim r As Double = BLRatio(c)
                If r <> 0 Then ImgBuf(i) = CSng(ImgBuf(i) / r + BLStart(c))
            Next
            mInitialBaseLevelNormalized = False
        Else
            NormarizeInitialBaseLevel()
        End If
        ClearBmpBuf()
        Return True
    End Function

    Public Sub SetInitialBaseLevel(ByVal start() As Double, ByVal ratio() As Double)
        For i As Integer = 0 To Math.Min(start.Length, InitialBaseLevelStart.Length) - 1
            InitialBaseLevelStart(i) = start(i)
        Next
        For i As Integer = 0 To Math.Min(ratio.Length, InitialBaseLevelRatio.Length) - 1
            InitialBaseLevelRatio(i) = ratio(i)
        Next
    End Sub

    Public Sub NormarizeInitialBaseLevel()
        If IsEmpty OrElse ImgBuf Is Nothing OrElse mInitialBaseLevelNormalized Then Return
        For i As Integer = 0 To ImgBuf.Length - 1
            Dim c As Integer = i Mod mSamplesPerPixel
            ImgBuf(i) = CSng((ImgBuf(i) - BLStart(c)) * BLRatio(c))
        Next
        mInitialBaseLevelNormalized = True
        ClearBmpBuf()
    End Sub
#End Region

#Region "マスク"
    Public Property Mask(ByVal x As Integer, ByVal y As Integer) As eMask
        Get
            Return CType(MaskBuffer(y * mWidth + x), eMask)
        End Get
        Set(value As eMask)
            MaskBuffer(y * mWidth + x) = CByte(value)
        End Set
    End Property

    Public Function GetMask(ByVal x As Integer, ByVal y As Integer) As Integer
        Return MaskBuffer(y * mWidth + x)
    End Function
    Public Function GetMask(ByVal index As Integer) As Integer
        Return MaskBuffer(index)
    End Function

    Public Sub SetMask(ByVal x As Integer, ByVal y As Integer, ByVal value As Integer, Optional ByVal alpha As Integer = -1)
        Dim i As Integer = y * mWidth + x
        MaskBuffer(i) = CByte(value And 255)
        If alpha >= 0 Then AlphaBuffer(i) = CByte(Math.Min(255, alpha))
    End Sub
    Public Sub SetMaskOr(ByVal x As Integer, ByVal y As Integer, ByVal bits As Integer)
        Dim i As Integer = y * mWidth + x
        MaskBuffer(i) = CByte((MaskBuffer(i) Or bits) And 255)
    End Sub
    Public Sub SetMaskAnd(ByVal x As Integer, ByVal y As Integer, ByVal bits As Integer)
        Dim i As Integer = y * mWidth + x
        MaskBuffer(i) = CByte(MaskBuffer(i) And bits And 255)
    End Sub

    Public Sub ClearMask()
        If MaskBuffer IsNot Nothing Then Array.Clear(MaskBuffer, 0, MaskBuffer.Length)
        If AlphaBuffer IsNot Nothing Then Array.Clear(AlphaBuffer, 0, AlphaBuffer.Length)
        ClearBmpBuf()
    End Sub

    Public Function GetAlphaBlend(ByVal x As Integer, ByVal y As Integer) As Integer
        Return AlphaBuffer(y * mWidth + x)
    End Function
#End Region

#Region "描画"
    Private ReadOnly mRenderLock As New Object
    Private mLastLevelEnabled As Boolean = True

    Public ReadOnly Property Bmp As Bitmap
        Get
            Return mBmp
        End Get
    End Property

    ''' <summary>
    ''' 表示用ビットマップ。BmpBuf が無い（または BitmapCondition=None）ときだけ描画し直し、
    ''' mBmp が無いときは BmpBuf から作り直す。それ以外はキャッシュをそのまま返す。
    ''' </summary>
    Public Function GetBitmap(Optional ByVal showMask As Boolean = False, Optional ByVal hilightWarning As Boolean = False) As Bitmap
        If IsEmpty OrElse mNoImageData Then Return mBmp
        SyncLock mRenderLock
            If BmpBuf Is Nothing OrElse mBitmapCondition = eBitmapCondition.None Then
                RaiseEvent BeginRefreshImage(Me, EventArgs.Empty)
                RenderBmpBuf(mLastLevelEnabled, showMask, hilightWarning, Me.Rectangle)
                BuildBitmap()
                RaiseEvent EndRefreshImage(Me, EventArgs.Empty)
            ElseIf mBmp Is Nothing Then
                BuildBitmap()
            End If
            Return mBmp
        End SyncLock
    End Function

    ''' <summary>ImgBuf から BmpBuf と mBmp を描画し直す。levelEnabled=False は 0..65535→0..255 の直線表示。</summary>
    Public Sub RefreshBitmap(Optional ByVal levelEnabled As Boolean = True, Optional ByVal showMask As Boolean = False)
        If IsEmpty OrElse mNoImageData Then Return
        SyncLock mRenderLock
            RaiseEvent BeginRefreshImage(Me, EventArgs.Empty)
            mLastLevelEnabled = levelEnabled
            RenderBmpBuf(levelEnabled, showMask, False, Me.Rectangle)
            BuildBitmap()
            RaiseEvent EndRefreshImage(Me, EventArgs.Empty)
        End SyncLock
    End Sub

    ''' <summary>rect の部分だけ描画し直す（BmpBuf が無ければ全体）。</summary>
    Public Sub RefreshBitmap(ByVal levelEnabled As Boolean, ByVal rect As Rectangle, ByVal showMask As Boolean, ByVal hilightWarning As Boolean)
        If IsEmpty OrElse mNoImageData Then Return
        SyncLock mRenderLock
            RaiseEvent BeginRefreshImage(Me, EventArgs.Empty)
            mLastLevelEnabled = levelEnabled
            If BmpBuf Is Nothing OrElse BmpBuf.Length <> mWidth * mHeight * 4 Then rect = Me.Rectangle
            RenderBmpBuf(levelEnabled, showMask, hilightWarning, rect)
            BuildBitmap()
            RaiseEvent EndRefreshImage(Me, EventArgs.Empty)
        End SyncLock
    End Sub

    ''' <summary>ImgBuf から BmpBuf だけを描画し直す（mBmp は次の GetBitmap で作り直す）。</summary>
    Public Sub RefreshBmpBuf()
        If IsEmpty OrElse mNoImageData Then Return
        SyncLock mRenderLock
            RenderBmpBuf(mLastLevelEnabled, False, False, Me.Rectangle)
            ClearBitmap()
        End SyncLock
    End Sub

    Public Sub ClearBmpBuf()
        BmpBuf = Nothing
        mBitmapCondition = eBitmapCondition.None
    End Sub

    Public Sub ClearBitmap()
        Dim b As Bitmap = mBmp
        mBmp = Nothing
        If b IsNot Nothing Then b.Dispose()
    End Sub

    ' BmpBuf (B,G,R,X) の rect 部分を描画する
    Private Sub RenderBmpBuf(ByVal levelEnabled As Boolean, ByVal showMask As Boolean, ByVal hilightWarning As Boolean, ByVal rect As Rectangle)
        Dim buf As Byte() = BmpBuf
        If buf Is Nothing OrElse buf.Length <> mWidth * mHeight * 4 Then
            ReDim buf(mWidth * mHeight * 4 - 1)
            rect = Me.Rectangle
        End If
        RenderInto(buf, levelEnabled, showMask, hilightWarning, rect)
        BmpBuf = buf
        If Not levelEnabled Then
            mBitmapCondition = eBitmapCondition.LevelOff
        ElseIf showMask Then
            mBitmapCondition = eBitmapCondition.LevelOnMask
        ElseIf hilightWarning Then
            mBitmapCondition = eBitmapCondition.LevelOnWarning
        Else
            mBitmapCondition = eBitmapCondition.LevelOn
        End If
    End Sub

    ' buf (B,G,R,X, W*H*4) の rect 部分を描画する
    Private Sub RenderInto(ByVal buf As Byte(), ByVal levelEnabled As Boolean, ByVal showMask As Boolean, ByVal hilightWarning As Boolean, ByVal rect As Rectangle)
        rect.Intersect(Me.Rectangle)
        Dim x0 As Integer = rect.Left, x1 As Integer = rect.Right - 1
        Dim w As Integer = mWidth
        Parallel.For(rect.Top, rect.Bottom, Sub(y As Integer)
                                                For x As Integer = x0 To x1
                                                    Dim r, g, b As Integer
                                                    RenderPixel(x, y, levelEnabled, showMask, hilightWarning, r, g, b)
                                                    Dim o As Integer = (y * w + x) * 4
                                                    buf(o) = CByte(b)
                                                    buf(o + 1) = CByte(g)
                                                    buf(o + 2) = CByte(r)
                                                    buf(o + 3) = 255
                                                Next
                                            End Sub)
    End Sub

    ' BmpBuf を mBmp (32bpp) に写す
    Private Sub BuildBitmap()
        If BmpBuf Is Nothing Then Return
        If mBmp IsNot Nothing AndAlso (mBmp.Width <> mWidth OrElse mBmp.Height <> mHeight) Then ClearBitmap()
        mBmp = MakeBitmap(BmpBuf, mBmp)
    End Sub

    ' buf を 32bpp のビットマップに写す（bmp が Nothing なら作る）
    Private Function MakeBitmap(ByVal buf As Byte(), ByVal bmp As Bitmap) As Bitmap
        If bmp Is Nothing Then bmp = New Bitmap(mWidth, mHeight, PixelFormat.Format32bppRgb)
        Dim data As BitmapData = bmp.LockBits(New Rectangle(0, 0, mWidth, mHeight), ImageLockMode.WriteOnly, PixelFormat.Format32bppRgb)
        Try
            If data.Stride = mWidth * 4 Then
                Marshal.Copy(buf, 0, data.Scan0, mWidth * mHeight * 4)
            Else
                For y As Integer = 0 To mHeight - 1
                    Marshal.Copy(buf, y * mWidth * 4, IntPtr.Add(data.Scan0, y * data.Stride), mWidth * 4)
                Next
            End If
        Finally
            bmp.UnlockBits(data)
        End Try
        Return bmp
    End Function

    ' 1 画素を 8 ビットに描画する
    Private Sub RenderPixel(ByVal x As Integer, ByVal y As Integer, ByVal levelEnabled As Boolean, ByVal showMask As Boolean, ByVal hilightWarning As Boolean,
                            ByRef r As Integer, ByRef g As Integer, ByRef b As Integer)
        Dim i As Integer = (y * mWidth + x) * mSamplesPerPixel
        Dim vr As Double = ImgBuf(i)
        Dim vg As Double = If(mSamplesPerPixel = 3, ImgBuf(i + 1), vr)
        Dim vb As Double = If(mSamplesPerPixel = 3, ImgBuf(i + 2), vr)
        If Not levelEnabled Then
            r = To8(vr / 256) : g = To8(vg / 256) : b = To8(vb / 256)
        ElseIf mSamplesPerPixel = 3 Then
            Dim nr, ng, nb As Double
            TransferRGB(vr, vg, vb, nr, ng, nb)
            r = To8(nr * 255 + 0.5) : g = To8(ng * 255 + 0.5) : b = To8(nb * 255 + 0.5)
        Else
            r = To8(Clamp01(TransferMono(vr)) * 255 + 0.5) : g = r : b = r
        End If
        If hilightWarning Then
            ' 白レベル以上（飽和）の画素を赤で示す
            If vr >= mLevelMax(0) OrElse (mSamplesPerPixel = 3 AndAlso (vg >= mLevelMax(1) OrElse vb >= mLevelMax(2))) Then
                r = 255 : g = 0 : b = 0
            End If
        End If
        If showMask Then
            Dim p As Integer = y * mWidth + x
            If ProtectMapBuffer IsNot Nothing AndAlso p < ProtectMapBuffer.Length AndAlso ProtectMapBuffer(p) > 0 Then
                r += (255 - r) \ 2 : g += (255 - g) \ 2
            End If
            If MaskBuffer IsNot Nothing AndAlso p < MaskBuffer.Length AndAlso MaskBuffer(p) <> 0 Then
                If (MaskBuffer(p) And 7) = eMask.ProtectMask Then
                    r += (255 - r) \ 2 : g += (255 - g) \ 2
                Else
                    r = 255 : b = 255
                End If
            End If
        End If
    End Sub

    Private Shared Function To8(ByVal v As Double) As Integer
        If Double.IsNaN(v) OrElse v <= 0 Then Return 0
        If v >= 255 Then Return 255
        Return CInt(Math.Floor(v))
    End Function
#End Region

#Region "幾何変換・複製"
    ' 画素以外も含めて dst へ複製する
    Private Sub CopyTo(ByVal dst As cTiff, ByVal withPixels As Boolean)
        dst.mWidth = mWidth
        dst.mHeight = mHeight
        dst.mSamplesPerPixel = mSamplesPerPixel
        dst.mBitsPerSample = mBitsPerSample
        dst.mFileName = mFileName
        dst.mIsSaved = mIsSaved
        dst.mErrorDescription = mErrorDescription
        dst.mNoImageData = mNoImageData
        dst.mInitialBaseLevelNormalized = mInitialBaseLevelNormalized
        dst.mBayerPattern = mBayerPattern
        dst.InitialBaseLevelStart = CType(InitialBaseLevelStart.Clone, Double())
        dst.InitialBaseLevelRatio = CType(InitialBaseLevelRatio.Clone, Double())
        dst.BiasSubtracted = BiasSubtracted
        dst.DarkSubtracted = DarkSubtracted
        dst.FlatField = FlatField
        dst.ShadingSubtracted = ShadingSubtracted
        dst.mHeader = New List(Of String())
        For Each card As String() In mHeader
            dst.mHeader.Add(CType(card.Clone, String()))
        Next
        dst.mLevelMin = CType(mLevelMin.Clone, Single())
        dst.mLevelMax = CType(mLevelMax.Clone, Single())
        dst.mDDPEnabled = mDDPEnabled
        dst.mDDPMethod = mDDPMethod
        dst.mDDPThreshold = mDDPThreshold
        dst.DDPEnhance = CType(DDPEnhance.Clone, Integer())
        dst.mDDPLRatio = mDDPLRatio
        dst.mDDPBlendRatio = mDDPBlendRatio
        dst.mGammaCorrectEnabled = mGammaCorrectEnabled
        dst.mGammaValue = mGammaValue
        dst.mSaturationValue = mSaturationValue
        dst.mEnhanceRatio = mEnhanceRatio
        dst.mLastLevelEnabled = mLastLevelEnabled
        If withPixels Then
            dst.ImgBuf = If(ImgBuf Is Nothing, Nothing, CType(ImgBuf.Clone, Single()))
            dst.MaskBuffer = If(MaskBuffer Is Nothing, Nothing, CType(MaskBuffer.Clone, Byte()))
            dst.AlphaBuffer = If(AlphaBuffer Is Nothing, Nothing, CType(AlphaBuffer.Clone, Byte()))
            dst.ProtectMapBuffer = If(ProtectMapBuffer Is Nothing, Nothing, CType(ProtectMapBuffer.Clone, Byte()))
        End If
        dst.BmpBuf = Nothing
        dst.mBmp = Nothing
        dst.mBitmapCondition = eBitmapCondition.None
    End Sub

    ' 属性（ヘッダ・表示パラメータ・フラグ）を写した w×h×spp の新しい画像
    Private Function NewLike(ByVal w As Integer, ByVal h As Integer, ByVal spp As Integer) As cTiff
        Dim t As New cTiff()
        CopyTo(t, False)
        t.Allocate(w, h, spp)
        Return t
    End Function

    ''' <summary>画素・マスク・ヘッダ・表示パラメータ・基礎レベルを含む複製</summary>
    Public Function Clone(Optional ByVal flag As Boolean = False) As cTiff
        Dim t As New cTiff()
        CopyTo(t, True)
        Return t
    End Function

    ''' <summary>rect の部分画像（画像内に切り詰める）。ヘッダだけの画像は先に画素を読み込む。</summary>
    Public Function Crop(ByVal rect As Rectangle, Optional ByVal noRefresh As Boolean = False) As cTiff
        If mNoImageData Then Reload("", True)
        rect.Intersect(Me.Rectangle)
        Dim t As cTiff = NewLike(rect.Width, rect.Height, mSamplesPerPixel)
        Dim spp As Integer = mSamplesPerPixel
        For y As Integer = 0 To rect.Height - 1
            Array.Copy(ImgBuf, ((rect.Y + y) * mWidth + rect.X) * spp, t.ImgBuf, y * rect.Width * spp, rect.Width * spp)
            If MaskBuffer IsNot Nothing AndAlso MaskBuffer.Length = mWidth * mHeight Then Array.Copy(MaskBuffer, (rect.Y + y) * mWidth + rect.X, t.MaskBuffer, y * rect.Width, rect.Width)
            If AlphaBuffer IsNot Nothing AndAlso AlphaBuffer.Length = mWidth * mHeight Then Array.Copy(AlphaBuffer, (rect.Y + y) * mWidth + rect.X, t.AlphaBuffer, y * rect.Width, rect.Width)
        Next
        If ProtectMapBuffer IsNot Nothing AndAlso ProtectMapBuffer.Length = mWidth * mHeight Then
            ReDim t.ProtectMapBuffer(rect.Width * rect.Height - 1)
            For y As Integer = 0 To rect.Height - 1
                Array.Copy(ProtectMapBuffer, (rect.Y + y) * mWidth + rect.X, t.ProtectMapBuffer, y * rect.Width, rect.Width)
            Next
        End If
        Return t
    End Function

    ' 1 次元の再標本化の重み。hq=False: 線形、hq=True: 縮小は面積平均、拡大は Catmull-Rom
    Private Shared Function ResampleWeights(ByVal srcLen As Integer, ByVal dstLen As Integer, ByVal hq As Boolean) As List(Of KeyValuePair(Of Integer, Double))()
        Dim res(dstLen - 1) As List(Of KeyValuePair(Of Integer, Double))
        Dim scale As Double = srcLen / dstLen
        For d As Integer = 0 To dstLen - 1
            Dim lst As New List(Of KeyValuePair(Of Integer, Double))
            If hq AndAlso scale > 1 Then
                Dim s0 As Double = d * scale, s1 As Double = (d + 1) * scale
                For s As Integer = CInt(Math.Floor(s0)) To Math.Min(srcLen - 1, CInt(Math.Ceiling(s1)) - 1)
                    Dim wgt As Double = Math.Min(s1, s + 1) - Math.Max(s0, s)
                    If wgt > 0 Then lst.Add(New KeyValuePair(Of Integer, Double)(s, wgt / scale))
                Next
            Else
                Dim c As Double = (d + 0.5) * scale - 0.5
                Dim i0 As Integer = CInt(Math.Floor(c))
                Dim f As Double = c - i0
                If hq Then
                    Dim wts() As Double = {((-0.5 * f + 1) * f - 0.5) * f, (1.5 * f - 2.5) * f * f + 1, ((-1.5 * f + 2) * f + 0.5) * f, (0.5 * f - 0.5) * f * f}
                    For k As Integer = 0 To 3
                        lst.Add(New KeyValuePair(Of Integer, Double)(Math.Min(srcLen - 1, Math.Max(0, i0 - 1 + k)), wts(k)))
                    Next
                Else
                    lst.Add(New KeyValuePair(Of Integer, Double)(Math.Min(srcLen - 1, Math.Max(0, i0)), 1 - f))
                    lst.Add(New KeyValuePair(Of Integer, Double)(Math.Min(srcLen - 1, Math.Max(0, i0 + 1)), f))
                End If
            End If
            res(d) = lst
        Next
        Return res
    End Function

    Private Function Resample(ByVal newSize As Size, ByVal hq As Boolean) As cTiff
        If mNoImageData Then Reload("", True)
        Dim nw As Integer = Math.Max(1, newSize.Width), nh As Integer = Math.Max(1, newSize.Height)
        Dim t As cTiff = NewLike(nw, nh, mSamplesPerPixel)
        If IsEmpty Then Return t
        RaiseEvent BeginProgress(Me, "画像サイズ変更中")
        Try
            Dim spp As Integer = mSamplesPerPixel
            Dim wx = ResampleWeights(mWidth, nw, hq)
            Dim wy = ResampleWeights(mHeight, nh, hq)
            ' 横方向
            Dim tmp(nw * mHeight * spp - 1) As Single
            Dim w As Integer = mWidth
            ForRows(mHeight, Sub(y As Integer)
                                 For x As Integer = 0 To nw - 1
                                     For c As Integer = 0 To spp - 1
                                         Dim s As Double = 0
                                         For Each kv In wx(x)
                                             s += ImgBuf((y * w + kv.Key) * spp + c) * kv.Value
                                         Next
                                         tmp((y * nw + x) * spp + c) = CSng(s)
                                     Next
                                 Next
                             End Sub)
            ' 縦方向
            Dim dst As Single() = t.ImgBuf
            ForRows(nh, Sub(y As Integer)
                            For x As Integer = 0 To nw - 1
                                For c As Integer = 0 To spp - 1
                                    Dim s As Double = 0
                                    For Each kv In wy(y)
                                        s += tmp((kv.Key * nw + x) * spp + c) * kv.Value
                                    Next
                                    dst((y * nw + x) * spp + c) = CSng(s)
                                Next
                            Next
                        End Sub, True)
            ' マスクは最近傍
            If MaskBuffer IsNot Nothing AndAlso MaskBuffer.Length = mWidth * mHeight Then
                For y As Integer = 0 To nh - 1
                    Dim sy As Integer = Math.Min(mHeight - 1, CInt(Math.Floor((y + 0.5) * mHeight / nh)))
                    For x As Integer = 0 To nw - 1
                        Dim sx As Integer = Math.Min(mWidth - 1, CInt(Math.Floor((x + 0.5) * mWidth / nw)))
                        t.MaskBuffer(y * nw + x) = MaskBuffer(sy * mWidth + sx)
                        If AlphaBuffer IsNot Nothing AndAlso AlphaBuffer.Length = MaskBuffer.Length Then t.AlphaBuffer(y * nw + x) = AlphaBuffer(sy * mWidth + sx)
                    Next
                Next
            End If
        Finally
            RaiseEvent EndProgress(Me)
        End Try
        Return t
    End Function

    ''' <summary>newSize に拡大縮小した複製（線形補間）</summary>
    Public Function CloneAsStretch(ByVal newSize As Size, Optional ByVal flag As Boolean = False) As cTiff
        Return Resample(newSize, False)
    End Function

    ''' <summary>newSize に拡大縮小した複製（縮小は面積平均、拡大は 3 次補間）</summary>
    Public Function CloneAsStretchHQ(ByVal newSize As Size, Optional ByVal flag As Boolean = False) As cTiff
        Return Resample(newSize, True)
    End Function

    ''' <summary>n×n ビニングした複製（W\n × H\n）。average=True で平均、False で合計。</summary>
    Public Function BinningClone(ByVal binning As Integer, ByVal average As Boolean, ByVal flag As Boolean) As cTiff
        If mNoImageData Then Reload("", True)
        Dim n As Integer = Math.Max(1, binning)
        Dim nw As Integer = mWidth \ n, nh As Integer = mHeight \ n
        Dim t As cTiff = NewLike(nw, nh, mSamplesPerPixel)
        Dim spp As Integer = mSamplesPerPixel
        Dim w As Integer = mWidth
        Dim dst As Single() = t.ImgBuf
        Parallel.For(0, nh, Sub(y As Integer)
                                For x As Integer = 0 To nw - 1
                                    For c As Integer = 0 To spp - 1
                                        Dim s As Double = 0
                                        For dy As Integer = 0 To n - 1
                                            For dx As Integer = 0 To n - 1
                                                s += ImgBuf(((y * n + dy) * w + x * n + dx) * spp + c)
                                            Next
                                        Next
                                        dst((y * nw + x) * spp + c) = CSng(If(average, s / (n * n), s))
                                    Next
                                Next
                            End Sub)
        Return t
    End Function

    ''' <summary>1 サンプルの複製。Red/Green/Blue はそのチャンネル、Luminance は輝度。モノクロはそのまま。</summary>
    Public Function CloneAsMono(ByVal channel As eRGB) As cTiff
        If mNoImageData Then Reload("", True)
        If mSamplesPerPixel = 1 Then Return Clone()
        Dim t As cTiff = NewLike(mWidth, mHeight, 1)
        t.MaskBuffer = CType(MaskBuffer.Clone, Byte())
        t.AlphaBuffer = CType(AlphaBuffer.Clone, Byte())
        Dim ch As Integer = CInt(channel)
        For i As Integer = 0 To mWidth * mHeight - 1
            If ch >= 0 AndAlso ch <= 2 Then
                t.ImgBuf(i) = ImgBuf(i * 3 + ch)
            Else
                t.ImgBuf(i) = CSng(0.299 * ImgBuf(i * 3) + 0.587 * ImgBuf(i * 3 + 1) + 0.114 * ImgBuf(i * 3 + 2))
            End If
        Next
        Dim src As Integer = If(ch >= 0 AndAlso ch <= 2, ch, 1)
        t.mLevelMin(0) = mLevelMin(src) : t.mLevelMax(0) = mLevelMax(src)
        t.InitialBaseLevelStart(0) = InitialBaseLevelStart(src) : t.InitialBaseLevelRatio(0) = InitialBaseLevelRatio(src)
        Return t
    End Function

    ''' <summary>3 サンプルの複製（モノクロは 3 チャンネルに複写）</summary>
    Public Function CloneAsRGB() As cTiff
        Dim t As cTiff = Clone()
        t.ChangeToRGBColor()
        Return t
    End Function

    ' (x,y) の CFA 色 (0=R,1=G,2=B)
    ' 2×2 の位置 (0:左上 1:右上 2:左下 3:右下) ごとの色。eBayerPattern の値 0..3 の順
    Private Shared ReadOnly CFATable As Integer()() = {New Integer() {0, 1, 1, 2}, New Integer() {2, 1, 1, 0}, New Integer() {1, 0, 2, 1}, New Integer() {1, 2, 0, 1}}

    Private Function CFAColor(ByVal x As Integer, ByVal y As Integer) As Integer
        Return CFATable(CInt(mBayerPattern) And 3)((x And 1) + (y And 1) * 2)
    End Function

    ''' <summary>1 サンプルの CFA（ベイヤー）画像を BayerPattern に従って同じ大きさの RGB に展開する（双線形）。</summary>
    Public Function CloneFromCFA(ByVal flag As Boolean) As cTiff
        If mNoImageData Then Reload("", True)
        If mSamplesPerPixel = 3 Then Return Clone()
        Dim t As cTiff = NewLike(mWidth, mHeight, 3)
        t.MaskBuffer = CType(MaskBuffer.Clone, Byte())
        t.AlphaBuffer = CType(AlphaBuffer.Clone, Byte())
        For c As Integer = 1 To 2
            t.mLevelMin(c) = mLevelMin(0) : t.mLevelMax(c) = mLevelMax(0)
            t.InitialBaseLevelStart(c) = InitialBaseLevelStart(0) : t.InitialBaseLevelRatio(c) = InitialBaseLevelRatio(0)
        Next
        Dim w As Integer = mWidth, h As Integer = mHeight
        Dim dst As Single() = t.ImgBuf
        RaiseEvent BeginProgress(Me, "ベイヤー展開中")
        Try
            ForRows(h, Sub(y As Integer)
                           Dim sum(2) As Double
                           Dim cnt(2) As Integer
                           For x As Integer = 0 To w - 1
                               Dim own As Integer = CFAColor(x, y)
                               For c As Integer = 0 To 2
                                   sum(c) = 0 : cnt(c) = 0
                               Next
                               For dy As Integer = -1 To 1
                                   Dim yy As Integer = y + dy
                                   If yy < 0 OrElse yy >= h Then Continue For
                                   For dx As Integer = -1 To 1
                                       Dim xx As Integer = x + dx
                                       If xx < 0 OrElse xx >= w Then Continue For
                                       Dim c As Integer = CFAColor(xx, yy)
                                       ' 緑は上下左右だけを使う（斜めの緑は同じ列・行の緑ではない）
                                       If c = 1 AndAlso own <> 1 AndAlso dx <> 0 AndAlso dy <> 0 Then Continue For
                                       sum(c) += ImgBuf(yy * w + xx) : cnt(c) += 1
                                   Next
                               Next
                               For c As Integer = 0 To 2
                                   Dim v As Double
                                   If c = own Then
                                       v = ImgBuf(y * w + x)
                                   ElseIf cnt(c) > 0 Then
                                       v = sum(c) / cnt(c)
                                   Else
                                       v = ImgBuf(y * w + x)
                                   End If
                                   dst((y * w + x) * 3 + c) = CSng(v)
                               Next
                           Next
                       End Sub, True)
        Finally
            RaiseEvent EndProgress(Me)
        End Try
        Return t
    End Function

    ''' <summary>CFA 画像を展開して輝度にした、同じ大きさの 1 サンプル画像</summary>
    Public Function CloneFromCFAtoMono(ByVal flag As Boolean) As cTiff
        If mSamplesPerPixel = 3 Then Return CloneAsMono(eRGB.Luminance)
        Dim rgb As cTiff = CloneFromCFA(flag)
        Dim t As cTiff = rgb.CloneAsMono(eRGB.Luminance)
        t.mLevelMin(0) = mLevelMin(0) : t.mLevelMax(0) = mLevelMax(0)
        t.InitialBaseLevelStart(0) = InitialBaseLevelStart(0) : t.InitialBaseLevelRatio(0) = InitialBaseLevelRatio(0)
        Return t
    End Function

    ''' <summary>RGB を BayerPattern の CFA（1 サンプル）に戻す。1 サンプルの画像はそのまま各位置の値とする。</summary>
    Public Function CloneToCFA(ByVal flag As Boolean) As cTiff
        If mSamplesPerPixel = 1 Then Return Clone()
        Dim t As cTiff = NewLike(mWidth, mHeight, 1)
        t.MaskBuffer = CType(MaskBuffer.Clone, Byte())
        t.AlphaBuffer = CType(AlphaBuffer.Clone, Byte())
        For y As Integer = 0 To mHeight - 1
            For x As Integer = 0 To mWidth - 1
                t.ImgBuf(y * mWidth + x) = ImgBuf((y * mWidth + x) * 3 + CFAColor(x, y))
            Next
        Next
        Return t
    End Function

    ''' <summary>モノクロを 3 サンプルに（レベル・基礎レベルも全チャンネルへ）</summary>
    Public Sub ChangeToRGBColor()
        If mSamplesPerPixel = 3 Then Return
        If mNoImageData Then
            mSamplesPerPixel = 3
        Else
            Dim n As Integer = mWidth * mHeight
            Dim buf(n * 3 - 1) As Single
            For i As Integer = 0 To n - 1
                buf(i * 3) = ImgBuf(i) : buf(i * 3 + 1) = ImgBuf(i) : buf(i * 3 + 2) = ImgBuf(i)
            Next
            ImgBuf = buf
            mSamplesPerPixel = 3
        End If
        For c As Integer = 1 To 2
            mLevelMin(c) = mLevelMin(0) : mLevelMax(c) = mLevelMax(0)
            InitialBaseLevelStart(c) = InitialBaseLevelStart(0) : InitialBaseLevelRatio(c) = InitialBaseLevelRatio(0)
        Next
        ClearBmpBuf()
    End Sub

    ''' <summary>RGB を輝度の 1 サンプルに</summary>
    Public Sub ChangeToGrayScale()
        If mSamplesPerPixel = 1 Then Return
        If Not mNoImageData Then
            Dim n As Integer = mWidth * mHeight
            Dim buf(n - 1) As Single
            For i As Integer = 0 To n - 1
                buf(i) = CSng(0.299 * ImgBuf(i * 3) + 0.587 * ImgBuf(i * 3 + 1) + 0.114 * ImgBuf(i * 3 + 2))
            Next
            ImgBuf = buf
        End If
        mSamplesPerPixel = 1
        ClearBmpBuf()
    End Sub

    ' 画素・マスク・アルファ・保護マップを並べ替える。map(nx, ny) が元の (x, y) を返す
    Private Sub Remap(ByVal nw As Integer, ByVal nh As Integer, ByVal map As Func(Of Integer, Integer, Point), ByVal description As String)
        If IsEmpty OrElse mNoImageData Then Return
        RaiseEvent BeginProgress(Me, description)
        Try
            Dim spp As Integer = mSamplesPerPixel
            Dim w As Integer = mWidth
            Dim src As Single() = ImgBuf
            Dim buf(nw * nh * spp - 1) As Single
            Dim srcM As Byte() = MaskBuffer, srcA As Byte() = AlphaBuffer, srcP As Byte() = ProtectMapBuffer
            Dim okM As Boolean = srcM IsNot Nothing AndAlso srcM.Length = nw * nh
            Dim okA As Boolean = srcA IsNot Nothing AndAlso srcA.Length = nw * nh
            Dim okP As Boolean = srcP IsNot Nothing AndAlso srcP.Length = nw * nh
            Dim m(nw * nh - 1) As Byte, a(nw * nh - 1) As Byte
            Dim p As Byte() = If(okP, New Byte(nw * nh - 1) {}, Nothing)
            ForRows(nh, Sub(ny As Integer)
                            For nx As Integer = 0 To nw - 1
                                Dim s As Point = map(nx, ny)
                                Dim si As Integer = s.Y * w + s.X
                                Dim di As Integer = ny * nw + nx
                                For c As Integer = 0 To spp - 1
                                    buf(di * spp + c) = src(si * spp + c)
                                Next
                                If okM Then m(di) = srcM(si)
                                If okA Then a(di) = srcA(si)
                                If okP Then p(di) = srcP(si)
                            Next
                        End Sub, True)
            ImgBuf = buf
            MaskBuffer = m
            AlphaBuffer = a
            ProtectMapBuffer = p
            mWidth = nw
            mHeight = nh
            mIsSaved = False
            ClearBmpBuf()
            ClearBitmap()
        Finally
            RaiseEvent EndProgress(Me)
        End Try
    End Sub

    ''' <summary>時計回りに 90°回転</summary>
    Public Sub Rotate90()
        Dim h As Integer = mHeight
        Remap(mHeight, mWidth, Function(nx, ny) New Point(ny, h - 1 - nx), "回転中")
    End Sub

    Public Sub Rotate180()
        Dim w As Integer = mWidth, h As Integer = mHeight
        Remap(mWidth, mHeight, Function(nx, ny) New Point(w - 1 - nx, h - 1 - ny), "回転中")
    End Sub

    ''' <summary>反時計回りに 90°回転</summary>
    Public Sub Rotate270()
        Dim w As Integer = mWidth
        Remap(mHeight, mWidth, Function(nx, ny) New Point(w - 1 - ny, nx), "回転中")
    End Sub

    ''' <summary>左右反転</summary>
    Public Sub ReverseEW()
        Dim w As Integer = mWidth
        Remap(mWidth, mHeight, Function(nx, ny) New Point(w - 1 - nx, ny), "左右反転中")
    End Sub

    ''' <summary>上下反転</summary>
    Public Sub ReverseNS()
        Dim h As Integer = mHeight
        Remap(mWidth, mHeight, Function(nx, ny) New Point(nx, h - 1 - ny), "上下反転中")
    End Sub

    ''' <summary>r を各辺 margin 広げて画像内に切り詰める（limit は負なら無制限）</summary>
    Public Function ExpandRectangle(ByVal r As Rectangle, ByVal margin As Integer, ByVal limit As Integer) As Rectangle
        Dim x0 As Integer = Math.Max(0, r.Left - margin)
        Dim y0 As Integer = Math.Max(0, r.Top - margin)
        Dim x1 As Integer = Math.Min(mWidth, r.Right + margin)
        Dim y1 As Integer = Math.Min(mHeight, r.Bottom + margin)
        If limit > 0 Then
            x1 = Math.Min(x1, x0 + limit)
            y1 = Math.Min(y1, y0 + limit)
        End If
        Return New Rectangle(x0, y0, Math.Max(0, x1 - x0), Math.Max(0, y1 - y0))
    End Function
#End Region

#Region "ファイル・ヘッダ"
    ' LibTiff のエラー・警告をコンソールに出さずに最後のメッセージを覚える
    Private Class SilentTiffErrorHandler
        Inherits LT.TiffErrorHandler
        Public LastMessage As String = ""
        Public Overrides Sub ErrorHandler(ByVal tif As LT.Tiff, ByVal method As String, ByVal format As String, ByVal ParamArray args() As Object)
            Try
                LastMessage = String.Format(format, args)
            Catch ex As Exception
                LastMessage = format
            End Try
        End Sub
        Public Overrides Sub WarningHandler(ByVal tif As LT.Tiff, ByVal method As String, ByVal format As String, ByVal ParamArray args() As Object)
        End Sub
    End Class
    Private Shared ReadOnly TiffErrors As New SilentTiffErrorHandler
    Private Shared TiffHandlerSet As Boolean = False

    Private Shared Sub SetTiffHandler()
        If TiffHandlerSet Then Return
        LT.Tiff.SetErrorHandler(TiffErrors)
        TiffHandlerSet = True
    End Sub

    ' 空の状態にする（読込み失敗時）
    Private Sub SetEmpty()
        mWidth = 0
        mHeight = 0
        mSamplesPerPixel = 1
        ImgBuf = New Single() {}
        MaskBuffer = New Byte() {}
        AlphaBuffer = New Byte() {}
        mNoImageData = False
        ClearBmpBuf()
        ClearBitmap()
    End Sub

    Private Shared Function IsFitsExt(ByVal ext As String) As Boolean
        Return ext = ".fit" OrElse ext = ".fits" OrElse ext = ".fts"
    End Function

    ''' <summary>ファイルを読み込む。失敗しても例外は出さず、空のまま ErrorDescription を設定する。</summary>
    Private Function LoadFile(ByVal fileName As String, ByVal raw As Boolean, ByVal headerOnly As Boolean) As Boolean
        mErrorDescription = ""
        RaiseEvent BeginLoadImage(Me, EventArgs.Empty)
        Try
            If String.IsNullOrEmpty(fileName) OrElse Not File.Exists(fileName) Then
                Throw New FileNotFoundException("ファイルが見つかりません: " & fileName)
            End If
            Dim head(3) As Byte
            Using fs As New FileStream(fileName, FileMode.Open, FileAccess.Read, FileShare.Read)
                fs.Read(head, 0, 4)
            End Using
            Dim ext As String = Path.GetExtension(fileName).ToLowerInvariant
            mHeader = New List(Of String())
            mInitialBaseLevelNormalized = False
            InitialBaseLevelStart = New Double() {0, 0, 0, 0}
            InitialBaseLevelRatio = New Double() {1, 1, 1, 1}
            BiasSubtracted = False : DarkSubtracted = False : FlatField = False : ShadingSubtracted = False
            If Encoding.ASCII.GetString(head) = "SIMP" OrElse (IsFitsExt(ext) AndAlso head(0) = 83) Then
                ReadFits(fileName, headerOnly)
                If Not mNoImageData Then
                    SetBaseLevelFromStatistics()
                    If Not raw AndAlso Not FitsNeverAutoBaseLevel Then NormarizeInitialBaseLevel()
                End If
            ElseIf (head(0) = 73 AndAlso head(1) = 73) OrElse (head(0) = 77 AndAlso head(1) = 77) Then
                ReadTiff(fileName)
            Else
                Using img As Image = Image.FromFile(fileName)
                    Using b As New Bitmap(img)
                        FromBitmap(b, True)
                    End Using
                End Using
            End If
            CalStat = HeaderValue("CALSTAT")
            mIsSaved = True
            ClearBmpBuf()
            ClearBitmap()
            Return True
        Catch ex As Exception
            mErrorDescription = ex.Message
            SetEmpty()
            Return False
        Finally
            RaiseEvent EndLoadImage(Me, EventArgs.Empty)
        End Try
    End Function

    ' 読み込んだ画像の基礎レベル補正パラメータを求める（適用はしない）
    Private Sub SetBaseLevelFromStatistics()
        If IsEmpty Then Return
        Dim st As New cTiffStat(Me)
        st.GetNormarizeParameters()
        For c As Integer = 0 To mSamplesPerPixel - 1
            InitialBaseLevelStart(c) = st.NormarizeStart(c)
            InitialBaseLevelRatio(c) = st.NormarizeRatio(c)
        Next
    End Sub

    Private Sub ReadTiff(ByVal fileName As String)
        SetTiffHandler()
        TiffErrors.LastMessage = ""
        Using t As LT.Tiff = LT.Tiff.Open(fileName, "r")
            If t Is Nothing Then Throw New InvalidDataException("TIFF を開けません " & TiffErrors.LastMessage)
            Dim w As Integer = t.GetField(LT.TiffTag.IMAGEWIDTH)(0).ToInt
            Dim h As Integer = t.GetField(LT.TiffTag.IMAGELENGTH)(0).ToInt
            Dim spp As Integer = t.GetFieldDefaulted(LT.TiffTag.SAMPLESPERPIXEL)(0).ToInt
            Dim bps As Integer = t.GetFieldDefaulted(LT.TiffTag.BITSPERSAMPLE)(0).ToInt
            Dim fmt As Integer = t.GetFieldDefaulted(LT.TiffTag.SAMPLEFORMAT)(0).ToInt
            Dim planar As Integer = t.GetFieldDefaulted(LT.TiffTag.PLANARCONFIG)(0).ToInt
            Dim photoField As LT.FieldValue() = t.GetField(LT.TiffTag.PHOTOMETRIC)
            Dim photo As Integer = If(photoField Is Nothing, If(spp >= 3, 2, 1), photoField(0).ToInt)
            Dim desc As LT.FieldValue() = t.GetField(LT.TiffTag.IMAGEDESCRIPTION)
            If desc IsNot Nothing AndAlso desc(0).ToString.StartsWith("CALSTAT=") Then SetHeaderValue("CALSTAT", desc(0).ToString.Substring(8))
            Dim outSpp As Integer = If(spp >= 3, 3, 1)
            Dim simple As Boolean = Not t.IsTiled AndAlso (bps = 8 OrElse bps = 16 OrElse bps = 32) AndAlso
                                    (photo = LT.Photometric.MINISBLACK OrElse photo = LT.Photometric.RGB OrElse photo = LT.Photometric.MINISWHITE)
            If Not simple Then
                ' パレット・タイル・YCbCr などは 8 ビット RGBA で読む
                Dim raster(w * h - 1) As Integer
                If Not t.ReadRGBAImageOriented(w, h, raster, LT.Orientation.TOPLEFT) Then Throw New InvalidDataException("TIFF を読めません " & TiffErrors.LastMessage)
                Allocate(w, h, outSpp)
                mBitsPerSample = 8
                For i As Integer = 0 To w * h - 1
                    Dim p As Integer = raster(i)
                    If outSpp = 3 Then
                        ImgBuf(i * 3) = (p And 255) * 257.0F
                        ImgBuf(i * 3 + 1) = ((p >> 8) And 255) * 257.0F
                        ImgBuf(i * 3 + 2) = ((p >> 16) And 255) * 257.0F
                    Else
                        ImgBuf(i) = (p And 255) * 257.0F
                    End If
                Next
                Return
            End If
            Allocate(w, h, outSpp)
            mBitsPerSample = bps
            Dim buf(t.ScanlineSize - 1) As Byte
            Dim bytesPer As Integer = bps \ 8
            Dim invert As Boolean = (photo = LT.Photometric.MINISWHITE)
            Dim planes As Integer = If(planar = LT.PlanarConfig.SEPARATE, outSpp, 1)
            Dim progressStep As Integer = Math.Max(1, h \ 20)
            For pl As Integer = 0 To planes - 1
                For y As Integer = 0 To h - 1
                    If planes > 1 Then
                        If Not t.ReadScanline(buf, y, CShort(pl)) Then Throw New InvalidDataException("TIFF の読込みに失敗しました " & TiffErrors.LastMessage)
                    Else
                        If Not t.ReadScanline(buf, y) Then Throw New InvalidDataException("TIFF の読込みに失敗しました " & TiffErrors.LastMessage)
                    End If
                    For x As Integer = 0 To w - 1
                        For c As Integer = 0 To If(planes > 1, 0, outSpp - 1)
                            Dim ch As Integer = If(planes > 1, pl, c)
                            Dim o As Integer = If(planes > 1, x, x * spp + c) * bytesPer
                            Dim v As Single
                            Select Case bps
                                Case 8
                                    v = buf(o) * 257.0F
                                Case 16
                                    If fmt = LT.SampleFormat.INT Then
                                        v = BitConverter.ToInt16(buf, o)
                                    Else
                                        v = BitConverter.ToUInt16(buf, o)
                                    End If
                                Case Else
                                    If fmt = LT.SampleFormat.IEEEFP Then
                                        v = BitConverter.ToSingle(buf, o) * 65535.0F
                                    ElseIf fmt = LT.SampleFormat.INT Then
                                        v = CSng(BitConverter.ToInt32(buf, o) / 65536.0)
                                    Else
                                        v = CSng(BitConverter.ToUInt32(buf, o) / 65537.0)
                                    End If
                            End Select
                            If invert Then v = 65535 - v
                            ImgBuf((y * w + x) * outSpp + ch) = v
                        Next
                    Next
                    If y Mod progressStep = 0 Then RaiseEvent LoadProgress(Me, (pl * h + y) * 100 \ (planes * h))
                Next
            Next
            RaiseEvent LoadProgress(Me, 100)
        End Using
    End Sub

    Private Sub WriteTiff(ByVal fileName As String)
        SetTiffHandler()
        TiffErrors.LastMessage = ""
        Dim bits As Integer = If(mBitsPerSample = 8, 8, If(mBitsPerSample = 32, 32, 16))
        Using t As LT.Tiff = LT.Tiff.Open(fileName, "w")
            If t Is Nothing Then Throw New IOException("TIFF を作成できません " & TiffErrors.LastMessage)
            Dim spp As Integer = mSamplesPerPixel
            t.SetField(LT.TiffTag.IMAGEWIDTH, mWidth)
            t.SetField(LT.TiffTag.IMAGELENGTH, mHeight)
            t.SetField(LT.TiffTag.SAMPLESPERPIXEL, spp)
            t.SetField(LT.TiffTag.BITSPERSAMPLE, bits)
            t.SetField(LT.TiffTag.SAMPLEFORMAT, If(bits = 32, LT.SampleFormat.IEEEFP, LT.SampleFormat.UINT))
            t.SetField(LT.TiffTag.ORIENTATION, LT.Orientation.TOPLEFT)
            t.SetField(LT.TiffTag.PLANARCONFIG, LT.PlanarConfig.CONTIG)
            t.SetField(LT.TiffTag.PHOTOMETRIC, If(spp = 3, LT.Photometric.RGB, LT.Photometric.MINISBLACK))
            t.SetField(LT.TiffTag.COMPRESSION, LT.Compression.NONE)
            If CalStat <> "" Then t.SetField(LT.TiffTag.IMAGEDESCRIPTION, "CALSTAT=" & CalStat)
            t.SetField(LT.TiffTag.ROWSPERSTRIP, Math.Max(1, Math.Min(mHeight, 65536 \ Math.Max(1, mWidth * spp * bits \ 8))))
            Dim bytesPer As Integer = bits \ 8
            Dim buf(mWidth * spp * bytesPer - 1) As Byte
            For y As Integer = 0 To mHeight - 1
                For i As Integer = 0 To mWidth * spp - 1
                    Dim v As Single = ImgBuf(y * mWidth * spp + i)
                    Select Case bits
                        Case 8
                            buf(i) = CByte(Math.Max(0, Math.Min(255, Math.Round(v / 257))))
                        Case 16
                            Dim u As UShort = CUShort(Math.Max(0, Math.Min(65535, Math.Round(v))))
                            buf(i * 2) = CByte(u And 255)
                            buf(i * 2 + 1) = CByte(u >> 8)
                        Case Else
                            Dim bb As Byte() = BitConverter.GetBytes(v / 65535.0F)
                            Array.Copy(bb, 0, buf, i * 4, 4)
                    End Select
                Next
                If Not t.WriteScanline(buf, y) Then Throw New IOException("TIFF の書込みに失敗しました " & TiffErrors.LastMessage)
            Next
        End Using
    End Sub

    ' FITS のカード 1 枚を解釈する。{キーワード, 値, コメント, 種別("S"=文字列, "C"=注記, ""=その他)}
    Private Shared Function ParseCard(ByVal card As String) As String()
        Dim key As String = card.Substring(0, 8).Trim.ToUpperInvariant
        If card.Length < 10 OrElse card.Substring(8, 2) <> "= " Then
            Return New String() {key, "", card.Substring(8).TrimEnd, "C"}
        End If
        Dim rest As String = card.Substring(10)
        Dim t As String = rest.TrimStart
        If t.StartsWith("'") Then
            Dim sb As New Text.StringBuilder
            Dim p As Integer = 1
            Do While p < t.Length
                If t(p) = "'"c Then
                    If p + 1 < t.Length AndAlso t(p + 1) = "'"c Then
                        sb.Append("'"c) : p += 2 : Continue Do
                    End If
                    Exit Do
                End If
                sb.Append(t(p)) : p += 1
            Loop
            Dim cm As String = ""
            Dim slash As Integer = t.IndexOf("/"c, Math.Min(p + 1, t.Length))
            If slash >= 0 Then cm = t.Substring(slash + 1).Trim
            Return New String() {key, sb.ToString.TrimEnd, cm, "S"}
        Else
            Dim slash As Integer = t.IndexOf("/"c)
            If slash >= 0 Then Return New String() {key, t.Substring(0, slash).Trim, t.Substring(slash + 1).Trim, ""}
            Return New String() {key, t.Trim, "", ""}
        End If
    End Function

    Private Shared Function CardInt(ByVal cards As List(Of String()), ByVal key As String, ByVal def As Integer) As Integer
        For Each c As String() In cards
            If c(0) = key Then
                Dim d As Double
                If Double.TryParse(c(1), Globalization.NumberStyles.Float, Globalization.CultureInfo.InvariantCulture, d) Then Return CInt(d)
            End If
        Next
        Return def
    End Function

    Private Shared Function CardDouble(ByVal cards As List(Of String()), ByVal key As String, ByVal def As Double) As Double
        For Each c As String() In cards
            If c(0) = key Then
                Dim d As Double
                If Double.TryParse(c(1).Replace("D", "E"), Globalization.NumberStyles.Float, Globalization.CultureInfo.InvariantCulture, d) Then Return d
            End If
        Next
        Return def
    End Function

    Private Sub ReadFits(ByVal fileName As String, ByVal headerOnly As Boolean)
        Using fs As New FileStream(fileName, FileMode.Open, FileAccess.Read, FileShare.Read)
            Dim cards As New List(Of String())
            Dim block(2879) As Byte
            Dim ended As Boolean = False
            Dim first As Boolean = True
            Do Until ended
                If fs.Read(block, 0, 2880) <> 2880 Then Throw New InvalidDataException("FITS ヘッダが不完全です")
                For k As Integer = 0 To 35
                    Dim card As String = Encoding.ASCII.GetString(block, k * 80, 80)
                    If first Then
                        If Not card.StartsWith("SIMPLE  =") Then Throw New InvalidDataException("FITS ファイルではありません")
                        first = False
                    End If
                    If card.Substring(0, 8).TrimEnd = "END" Then ended = True : Exit For
                    cards.Add(ParseCard(card))
                Next
            Loop
            Dim bitpix As Integer = CardInt(cards, "BITPIX", 0)
            Dim naxis As Integer = CardInt(cards, "NAXIS", 0)
            Dim w As Integer = CardInt(cards, "NAXIS1", 0)
            Dim h As Integer = CardInt(cards, "NAXIS2", 0)
            Dim n3 As Integer = If(naxis >= 3, CardInt(cards, "NAXIS3", 1), 1)
            If naxis < 2 OrElse w <= 0 OrElse h <= 0 Then Throw New InvalidDataException("FITS に画像がありません (NAXIS=" & naxis & ")")
            If bitpix <> 8 AndAlso bitpix <> 16 AndAlso bitpix <> 32 AndAlso bitpix <> -32 AndAlso bitpix <> -64 Then Throw New InvalidDataException("未対応の BITPIX " & bitpix)
            Dim spp As Integer = If(n3 = 3, 3, 1)
            mHeader = cards
            If headerOnly Then
                mWidth = w : mHeight = h : mSamplesPerPixel = spp
                mBitsPerSample = If(bitpix = 8, 8, If(bitpix = 16, 16, 32))
                ImgBuf = New Single() {}
                MaskBuffer = New Byte() {}
                AlphaBuffer = New Byte() {}
                mNoImageData = True
                Return
            End If
            Dim bzero As Double = CardDouble(cards, "BZERO", 0)
            Dim bscale As Double = CardDouble(cards, "BSCALE", 1)
            Dim bytesPer As Integer = Math.Abs(bitpix) \ 8
            Dim planeBytes As Long = CLng(w) * h * bytesPer
            Allocate(w, h, spp)
            mBitsPerSample = If(bitpix = 8, 8, If(bitpix = 16, 16, 32))
            Dim bottomUp As Boolean = HeaderValue("ROWORDER").ToUpperInvariant = "BOTTOM-UP"
            Dim row(w * bytesPer - 1) As Byte
            Dim maxv As Double = Double.MinValue
            For pl As Integer = 0 To spp - 1
                For fy As Integer = 0 To h - 1
                    Dim got As Integer = 0
                    Do While got < row.Length
                        Dim n As Integer = fs.Read(row, got, row.Length - got)
                        If n <= 0 Then Throw New InvalidDataException("FITS のデータが不足しています")
                        got += n
                    Loop
                    Dim y As Integer = If(bottomUp, h - 1 - fy, fy)
                    For x As Integer = 0 To w - 1
                        Dim o As Integer = x * bytesPer
                        Dim rawv As Double
                        Select Case bitpix
                            Case 8
                                rawv = row(o)
                            Case 16
                                rawv = CShort((CInt(row(o)) << 8 Or row(o + 1)) - If(row(o) >= 128, 65536, 0))
                            Case 32
                                rawv = (CInt(row(o)) << 24) Or (CInt(row(o + 1)) << 16) Or (CInt(row(o + 2)) << 8) Or row(o + 3)
                            Case -32
                                rawv = BitConverter.ToSingle(New Byte() {row(o + 3), row(o + 2), row(o + 1), row(o)}, 0)
                            Case Else
                                rawv = BitConverter.ToDouble(New Byte() {row(o + 7), row(o + 6), row(o + 5), row(o + 4), row(o + 3), row(o + 2), row(o + 1), row(o)}, 0)
                        End Select
                        If Double.IsNaN(rawv) OrElse Double.IsInfinity(rawv) Then rawv = 0
                        Dim v As Double = bzero + bscale * rawv
                        If v > maxv Then maxv = v
                        ImgBuf((y * w + x) * spp + pl) = CSng(v)
                    Next
                    If fy Mod Math.Max(1, h \ 20) = 0 Then RaiseEvent LoadProgress(Me, (pl * h + fy) * 100 \ (spp * h))
                Next
            Next
            ' 8 ビットは 16 ビット尺度へ、0..1 の浮動小数点は 0..65535 へ、32 ビット全域の整数は 16 ビットへ
            Dim scale As Double = 1
            If bitpix = 8 Then
                scale = 257
            ElseIf bitpix < 0 AndAlso maxv <= 1.0 AndAlso maxv > 0 Then
                scale = 65535
            ElseIf bitpix = 32 AndAlso maxv > 65535.0 * 4 Then
                scale = 1 / 65536.0
            End If
            If scale <> 1 Then
                For i As Integer = 0 To ImgBuf.Length - 1
                    ImgBuf(i) = CSng(ImgBuf(i) * scale)
                Next
            End If
            BayerCheck()
            RaiseEvent LoadProgress(Me, 100)
        End Using
    End Sub

    Private Shared ReadOnly StructuralKeys As String() = {"SIMPLE", "BITPIX", "NAXIS", "NAXIS1", "NAXIS2", "NAXIS3", "EXTEND", "BZERO", "BSCALE", "END"}

    Private Shared Function FormatCard(ByVal key As String, ByVal value As String, ByVal comment As String, ByVal kind As String) As String
        Dim s As String
        If kind = "C" Then
            s = key.PadRight(8) & comment
        Else
            Dim isString As Boolean = (kind = "S")
            If kind <> "S" AndAlso kind <> "N" Then
                Dim d As Double
                isString = Not (value = "T" OrElse value = "F" OrElse Double.TryParse(value, Globalization.NumberStyles.Float, Globalization.CultureInfo.InvariantCulture, d))
            End If
            Dim v As String
            If isString Then
                v = ("'" & value.Replace("'", "''").PadRight(8) & "'").PadRight(20)
            Else
                v = value.PadLeft(20)
            End If
            s = key.PadRight(8) & "= " & v
            If comment <> "" Then s &= " / " & comment
        End If
        If s.Length > 80 Then s = s.Substring(0, 80)
        Return s.PadRight(80)
    End Function

    Private Sub WriteFits(ByVal fileName As String)
        Dim isFloat As Boolean = (mBitsPerSample = 32)
        Dim cards As New List(Of String)
        cards.Add(FormatCard("SIMPLE", "T", "", "N"))
        cards.Add(FormatCard("BITPIX", If(isFloat, "-32", "16"), "", "N"))
        cards.Add(FormatCard("NAXIS", If(mSamplesPerPixel = 3, "3", "2"), "", "N"))
        cards.Add(FormatCard("NAXIS1", mWidth.ToString, "", "N"))
        cards.Add(FormatCard("NAXIS2", mHeight.ToString, "", "N"))
        If mSamplesPerPixel = 3 Then cards.Add(FormatCard("NAXIS3", "3", "", "N"))
        If Not isFloat Then
            cards.Add(FormatCard("BZERO", "32768", "", "N"))
            cards.Add(FormatCard("BSCALE", "1", "", "N"))
        End If
        For Each c As String() In mHeader
            If Array.IndexOf(StructuralKeys, c(0)) >= 0 OrElse c(0) = "CALSTAT" Then Continue For
            cards.Add(FormatCard(c(0), c(1), c(2), c(3)))
        Next
        If CalStat <> "" Then cards.Add(FormatCard("CALSTAT", CalStat, "calibrated: B bias, D dark, F flat, S shading", "S"))
        cards.Add("END".PadRight(80))
        Dim bottomUp As Boolean = HeaderValue("ROWORDER").ToUpperInvariant = "BOTTOM-UP"
        Using fs As New FileStream(fileName, FileMode.Create, FileAccess.Write)
            Dim hdr As Byte() = Encoding.ASCII.GetBytes(String.Join("", cards))
            fs.Write(hdr, 0, hdr.Length)
            Dim pad As Integer = (2880 - hdr.Length Mod 2880) Mod 2880
            Dim spaces(pad - 1) As Byte
            For i As Integer = 0 To pad - 1
                spaces(i) = 32
            Next
            fs.Write(spaces, 0, pad)
            Dim bytesPer As Integer = If(isFloat, 4, 2)
            Dim row(mWidth * bytesPer - 1) As Byte
            Dim total As Long = 0
            For pl As Integer = 0 To mSamplesPerPixel - 1
                For fy As Integer = 0 To mHeight - 1
                    Dim y As Integer = If(bottomUp, mHeight - 1 - fy, fy)
                    For x As Integer = 0 To mWidth - 1
                        Dim v As Single = ImgBuf((y * mWidth + x) * mSamplesPerPixel + pl)
                        If isFloat Then
                            Dim bb As Byte() = BitConverter.GetBytes(v)
                            row(x * 4) = bb(3) : row(x * 4 + 1) = bb(2) : row(x * 4 + 2) = bb(1) : row(x * 4 + 3) = bb(0)
                        Else
                            Dim s As Integer = CInt(Math.Max(0, Math.Min(65535, Math.Round(v)))) - 32768
                            row(x * 2) = CByte((s >> 8) And 255)
                            row(x * 2 + 1) = CByte(s And 255)
                        End If
                    Next
                    fs.Write(row, 0, row.Length)
                    total += row.Length
                Next
            Next
            Dim dpad As Integer = CInt((2880 - total Mod 2880) Mod 2880)
            If dpad > 0 Then fs.Write(New Byte(dpad - 1) {}, 0, dpad)
        End Using
    End Sub

    ''' <summary>拡張子で形式を選んで保存する。失敗したら True を返し ErrorDescription に理由を入れる。</summary>
    Public Function Save(Optional ByVal fileName As String = "") As Boolean
        If fileName = "" Then fileName = mFileName
        mErrorDescription = ""
        RaiseEvent BeginSaveImage(Me, EventArgs.Empty)
        Try
            If IsEmpty OrElse mNoImageData OrElse ImgBuf Is Nothing Then Throw New InvalidOperationException("保存する画像がありません")
            If String.IsNullOrEmpty(fileName) Then Throw New ArgumentException("ファイル名がありません")
            Dim ext As String = Path.GetExtension(fileName).ToLowerInvariant
            Select Case ext
                Case ".fit", ".fits", ".fts"
                    WriteFits(fileName)
                Case ".jpg", ".jpeg", ".png", ".bmp"
                    ' 表示と同じ変換で描画する（マスク表示なし、表示用キャッシュには触れない）
                    Dim buf(mWidth * mHeight * 4 - 1) As Byte
                    RenderInto(buf, mLastLevelEnabled, False, False, Me.Rectangle)
                    Using c As Bitmap = MakeBitmap(buf, Nothing)
                        Dim f As ImageFormat = If(ext = ".png", ImageFormat.Png, If(ext = ".bmp", ImageFormat.Bmp, ImageFormat.Jpeg))
                        c.Save(fileName, f)
                    End Using
                Case Else
                    WriteTiff(fileName)
            End Select
            mFileName = fileName
            mIsSaved = True
            Return False
        Catch ex As Exception
            mErrorDescription = ex.Message
            Return True
        Finally
            RaiseEvent EndSaveImage(Me, EventArgs.Empty)
        End Try
    End Function

    ''' <summary>画素を読み込み直す（"" は FileName）。ヘッダだけ読んだ画像もこれで画素が入る。</summary>
    Public Sub Reload(Optional ByVal fileName As String = "", Optional ByVal raw As Boolean = True)
        If fileName <> "" Then mFileName = fileName
        Dim bayer As eBayerPattern = mBayerPattern
        LoadFile(mFileName, raw, False)
        If HeaderValue("BAYERPAT") = "" Then mBayerPattern = bayer
    End Sub

    ''' <summary>FITS のヘッダだけを読み、形状とヘッダを設定する。</summary>
    Public Function ReadFitsHeaderOnly(ByVal fileName As String) As Boolean
        mFileName = fileName
        Return LoadFile(fileName, True, True)
    End Function

    ''' <summary>FITS キーワードの値（引用符なし）。無ければ ""</summary>
    Default Public ReadOnly Property Item(ByVal keyword As String) As String
        Get
            Return HeaderValue(keyword)
        End Get
    End Property

    Private Function FindCard(ByVal keyword As String) As String()
        If keyword Is Nothing Then Return Nothing
        Dim k As String = keyword.Trim.ToUpperInvariant
        If k = "" Then Return Nothing
        For Each card As String() In mHeader
            If card(0) = k AndAlso card(3) <> "C" Then Return card
        Next
        Return Nothing
    End Function

    Private Function HeaderValue(ByVal keyword As String) As String
        Dim card As String() = FindCard(keyword)
        If card Is Nothing Then Return ""
        Return card(1).Trim
    End Function

    Private Sub SetHeaderValue(ByVal keyword As String, ByVal value As String)
        If value Is Nothing Then value = ""
        Dim card As String() = FindCard(keyword)
        If card Is Nothing Then
            mHeader.Add(New String() {keyword.Trim.ToUpperInvariant, value, "", ""})
        Else
            card(1) = value
        End If
    End Sub

    Public ReadOnly Property Filter As String
        Get
            Return HeaderValue("FILTER")
        End Get
    End Property

    Public Property ImageType As String
        Get
            Return HeaderValue("IMAGETYP")
        End Get
        Set(value As String)
            Dim card As String() = FindCard("IMAGETYP")
            SetHeaderValue("IMAGETYP", value)
            If card Is Nothing Then FindCard("IMAGETYP")(3) = "S"
        End Set
    End Property

    Public Property ExposureSeconds As String
        Get
            Dim s As String = HeaderValue("EXPTIME")
            If s = "" Then s = HeaderValue("EXPOSURE")
            Return s
        End Get
        Set(value As String)
            If FindCard("EXPTIME") Is Nothing AndAlso FindCard("EXPOSURE") IsNot Nothing Then
                SetHeaderValue("EXPOSURE", value)
            Else
                SetHeaderValue("EXPTIME", value)
            End If
        End Set
    End Property

    Public ReadOnly Property ExposureValue As Double
        Get
            Dim d As Double
            If Double.TryParse(ExposureSeconds, Globalization.NumberStyles.Float, Globalization.CultureInfo.InvariantCulture, d) Then Return d
            Return 0
        End Get
    End Property

    Public Property SensorTemp As String
        Get
            Return HeaderValue("CCD-TEMP")
        End Get
        Set(value As String)
            SetHeaderValue("CCD-TEMP", value)
        End Set
    End Property

    Public ReadOnly Property BinningStr As String
        Get
            Dim x As String = HeaderValue("XBINNING"), y As String = HeaderValue("YBINNING")
            If x = "" Then x = "1"
            If y = "" Then y = x
            Return x & "x" & y
        End Get
    End Property

    Public Property BayerPattern As eBayerPattern
        Get
            Return mBayerPattern
        End Get
        Set(value As eBayerPattern)
            mBayerPattern = value
        End Set
    End Property

    ''' <summary>ヘッダの BAYERPAT があれば BayerPattern に取り込む</summary>
    Public Sub BayerCheck()
        Dim s As String = HeaderValue("BAYERPAT").ToUpperInvariant
        Select Case s
            Case "RGGB" : mBayerPattern = eBayerPattern.RGGB
            Case "BGGR" : mBayerPattern = eBayerPattern.BGGR
            Case "GRBG" : mBayerPattern = eBayerPattern.GRBG
            Case "GBRG" : mBayerPattern = eBayerPattern.GBRG
        End Select
    End Sub

    ''' <summary>
    ''' チャンネル（フィルター）の種類。FLAT_CH、無ければ FILTER から。oneLetter=True で R/G/B/S/H/O/L の 1 文字
    ''' （FLAT_CH の 1 文字はそのまま、"A" も Hα として通す）。不明なら ""、カラー画像は "RGB"。
    ''' </summary>
    Public Function RGBType(Optional ByVal oneLetter As Boolean = False) As String
        Dim s As String = HeaderValue("FLAT_CH")
        If s = "" Then s = HeaderValue("FILTER")
        Dim u As String = s.ToUpperInvariant.Replace("-", "").Replace(" ", "").Replace("_", "")
        Dim letter As String = ""
        If u.Length = 1 AndAlso "RGBSHAOL".Contains(u) Then
            letter = u
        ElseIf u.Contains("SII") OrElse u.Contains("S2") Then
            letter = "S"
        ElseIf u.Contains("OIII") OrElse u.Contains("O3") Then
            letter = "O"
        ElseIf u.Contains("HA") OrElse u.Contains("HALPHA") OrElse u.Contains("H-ALPHA") Then
            letter = "H"
        ElseIf u = "RED" OrElse u = "R" Then
            letter = "R"
        ElseIf u = "GREEN" OrElse u = "G" Then
            letter = "G"
        ElseIf u = "BLUE" OrElse u = "B" Then
            letter = "B"
        ElseIf u = "LUM" OrElse u = "LUMINANCE" OrElse u = "L" OrElse u = "CLEAR" Then
            letter = "L"
        End If
        If oneLetter Then Return letter
        Select Case letter
            Case "R" : Return "Red"
            Case "G" : Return "Green"
            Case "B" : Return "Blue"
            Case "S" : Return "SII"
            Case "H", "A" : Return "Ha"
            Case "O" : Return "OIII"
            Case "L" : Return "Luminance"
        End Select
        Return If(mSamplesPerPixel = 3, "RGB", "")
    End Function

    ''' <summary>FileName の拡張子を .tif にする（FITS の元ファイルを上書きしないため）</summary>
    Public Sub SetFileNameTiff()
        If mFileName = "" Then Return
        mFileName = Path.ChangeExtension(mFileName, ".tif")
    End Sub
#End Region

End Class

''' <summary>曲線処理の定数</summary>
Public Module LCurv
    Public Const UINT16_MAX As Integer = 65535
End Module
