Imports System.Drawing.Imaging
Imports System.Runtime.InteropServices
Imports System.Threading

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
        FromBitmap(bmp)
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

    Private Sub FromBitmap(ByVal bmp As Bitmap)
        Dim w As Integer = bmp.Width, h As Integer = bmp.Height
        Dim b32 As New Bitmap(w, h, PixelFormat.Format32bppRgb)
        Using g As Graphics = Graphics.FromImage(b32)
            g.DrawImage(bmp, 0, 0, w, h)
        End Using
        Dim sb As New cSuperBitmap(b32)
        sb.Open()
        Dim gray As Boolean = True
        For y As Integer = 0 To h - 1
            For x As Integer = 0 To w - 1
                Dim c As Color = sb.GetPixel(x, y)
                If c.R <> c.G OrElse c.G <> c.B Then gray = False : Exit For
            Next
            If Not gray Then Exit For
        Next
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
        RenderPixel(x, y, True, showMask, False, r, g, b)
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
            If mDDPEnabled <> value Then mDDPEnabled = value : ClearBmpBuf()
        End Set
    End Property
    Public Property DDPMethod As eDDPMEthod
        Get
            Return mDDPMethod
        End Get
        Set(value As eDDPMEthod)
            If mDDPMethod <> value Then mDDPMethod = value : ClearBmpBuf()
        End Set
    End Property
    Public Property DDPThreshold As Single
        Get
            Return mDDPThreshold
        End Get
        Set(value As Single)
            If mDDPThreshold <> value Then mDDPThreshold = value : ClearBmpBuf()
        End Set
    End Property
    Public Property DDPLRatio As Single
        Get
            Return mDDPLRatio
        End Get
        Set(value As Single)
            If mDDPLRatio <> value Then mDDPLRatio = value : ClearBmpBuf()
        End Set
    End Property
    Public Property DDPBlendRatio As Single
        Get
            Return mDDPBlendRatio
        End Get
        Set(value As Single)
            If mDDPBlendRatio <> value Then mDDPBlendRatio = value : ClearBmpBuf()
        End Set
    End Property
    Public Property GammaCorrectEnabled As Boolean
        Get
            Return mGammaCorrectEnabled
        End Get
        Set(value As Boolean)
            If mGammaCorrectEnabled <> value Then mGammaCorrectEnabled = value : ClearBmpBuf()
        End Set
    End Property
    Public Property GammaValue As Double
        Get
            Return mGammaValue
        End Get
        Set(value As Double)
            If mGammaValue <> value Then mGammaValue = value : ClearBmpBuf()
        End Set
    End Property
    Public Property SaturationValue As Double
        Get
            Return mSaturationValue
        End Get
        Set(value As Double)
            If mSaturationValue <> value Then mSaturationValue = value : ClearBmpBuf()
        End Set
    End Property
    Public Property EnhanceRatio As Single
        Get
            Return mEnhanceRatio
        End Get
        Set(value As Single)
            If mEnhanceRatio <> value Then mEnhanceRatio = value : ClearBmpBuf()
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
    ''' <summary>1 値の表示変換。出力は 0..65535 の表示尺度。</summary>
    Public Sub ApplyColor(ByVal v As Double, ByRef out As Double)
        out = TransferChannel(v, 0) * 65535
    End Sub

    Public Sub ApplyColor(ByVal r As Double, ByVal g As Double, ByVal b As Double, ByRef outR As Double, ByRef outG As Double, ByRef outB As Double)
        Dim nr, ng, nb As Double
        TransferRGB(r, g, b, nr, ng, nb)
        outR = nr * 65535 : outG = ng * 65535 : outB = nb * 65535
    End Sub

    ''' <summary>DDP 曲線（無効なら恒等）</summary>
    Public Function DDPL(ByVal v As Double) As Double
        Return v
    End Function

    ''' <summary>DDPL の逆関数</summary>
    Public Function DDPL_reverce(ByVal v As Double) As Double
        Return v
    End Function

    ' 0..1 に正規化した単チャンネルの表示変換（クランプ前）
    Private Function TransferChannel(ByVal v As Double, ByVal c As Integer) As Double
        Dim lo As Double = mLevelMin(c), hi As Double = mLevelMax(c)
        Dim n As Double = If(hi <> lo, (v - lo) / (hi - lo), 0)
        Return n
    End Function

    Private Sub TransferRGB(ByVal r As Double, ByVal g As Double, ByVal b As Double, ByRef nr As Double, ByRef ng As Double, ByRef nb As Double)
        nr = TransferChannel(r, 0)
        ng = TransferChannel(g, 1)
        nb = TransferChannel(b, 2)
    End Sub

    Public Sub ApplyLevel()
    End Sub

    Public Sub NormalizeLevel()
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
    Public ReadOnly Property Bmp As Bitmap
        Get
            Return mBmp
        End Get
    End Property

    Public Function GetBitmap(Optional ByVal showMask As Boolean = False, Optional ByVal hilightWarning As Boolean = False) As Bitmap
        Return mBmp
    End Function

    Public Sub RefreshBitmap(Optional ByVal levelEnabled As Boolean = True, Optional ByVal showMask As Boolean = False)
    End Sub

    Public Sub RefreshBitmap(ByVal levelEnabled As Boolean, ByVal rect As Rectangle, ByVal showMask As Boolean, ByVal hilightWarning As Boolean)
    End Sub

    Public Sub RefreshBmpBuf()
    End Sub

    Public Sub ClearBmpBuf()
        BmpBuf = Nothing
        mBitmapCondition = eBitmapCondition.None
    End Sub

    Public Sub ClearBitmap()
        If mBmp IsNot Nothing Then mBmp.Dispose()
        mBmp = Nothing
    End Sub

    ' 1 画素を 8 ビットに描画する
    Private Sub RenderPixel(ByVal x As Integer, ByVal y As Integer, ByVal levelEnabled As Boolean, ByVal showMask As Boolean, ByVal hilightWarning As Boolean,
                            ByRef r As Integer, ByRef g As Integer, ByRef b As Integer)
        Dim i As Integer = (y * mWidth + x) * mSamplesPerPixel
        Dim vr As Double = ImgBuf(i)
        Dim vg As Double = If(mSamplesPerPixel = 3, ImgBuf(i + 1), vr)
        Dim vb As Double = If(mSamplesPerPixel = 3, ImgBuf(i + 2), vr)
        r = To8(vr / 256) : g = To8(vg / 256) : b = To8(vb / 256)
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

    Public Function Clone(Optional ByVal flag As Boolean = False) As cTiff
        Dim t As New cTiff()
        CopyTo(t, True)
        Return t
    End Function

    Public Function Crop(ByVal rect As Rectangle, Optional ByVal noRefresh As Boolean = False) As cTiff
        Dim t As New cTiff()
        CopyTo(t, False)
        Return t
    End Function

    Public Function CloneAsStretch(ByVal newSize As Size, Optional ByVal flag As Boolean = False) As cTiff
        Return Clone()
    End Function

    Public Function CloneAsStretchHQ(ByVal newSize As Size, Optional ByVal flag As Boolean = False) As cTiff
        Return Clone()
    End Function

    Public Function BinningClone(ByVal binning As Integer, ByVal average As Boolean, ByVal flag As Boolean) As cTiff
        Return Clone()
    End Function

    Public Function CloneAsMono(ByVal channel As eRGB) As cTiff
        Return Clone()
    End Function

    Public Function CloneAsRGB() As cTiff
        Return Clone()
    End Function

    Public Function CloneFromCFA(ByVal flag As Boolean) As cTiff
        Return Clone()
    End Function

    Public Function CloneFromCFAtoMono(ByVal flag As Boolean) As cTiff
        Return Clone()
    End Function

    Public Function CloneToCFA(ByVal flag As Boolean) As cTiff
        Return Clone()
    End Function

    Public Sub ChangeToRGBColor()
    End Sub

    Public Sub ChangeToGrayScale()
    End Sub

    Public Sub Rotate90()
    End Sub

    Public Sub Rotate180()
    End Sub

    Public Sub Rotate270()
    End Sub

    Public Sub ReverseEW()
    End Sub

    Public Sub ReverseNS()
    End Sub

    Public Function ExpandRectangle(ByVal r As Rectangle, ByVal margin As Integer, ByVal limit As Integer) As Rectangle
        Dim x0 As Integer = Math.Max(0, r.Left - margin)
        Dim y0 As Integer = Math.Max(0, r.Top - margin)
        Dim x1 As Integer = Math.Min(mWidth, r.Right + margin)
        Dim y1 As Integer = Math.Min(mHeight, r.Bottom + margin)
        Return New Rectangle(x0, y0, Math.Max(0, x1 - x0), Math.Max(0, y1 - y0))
    End Function
#End Region

#Region "ファイル・ヘッダ"
    Private Sub LoadFile(ByVal fileName As String, ByVal raw As Boolean, ByVal headerOnly As Boolean)
        mErrorDescription = "Not implemented"
    End Sub

    Public Function Save(Optional ByVal fileName As String = "") As Boolean
        mErrorDescription = "Not implemented"
        Return True
    End Function

    Public Sub Reload(Optional ByVal fileName As String = "", Optional ByVal raw As Boolean = True)
        If fileName <> "" Then mFileName = fileName
        LoadFile(mFileName, raw, False)
    End Sub

    Public Function ReadFitsHeaderOnly(ByVal fileName As String) As Boolean
        mFileName = fileName
        LoadFile(fileName, True, True)
        Return Not IsEmpty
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
        For Each card As String() In mHeader
            If card(0) = k Then Return card
        Next
        Return Nothing
    End Function

    Private Function HeaderValue(ByVal keyword As String) As String
        Dim card As String() = FindCard(keyword)
        If card Is Nothing Then Return ""
        Return card(1)
    End Function

    Private Sub SetHeaderValue(ByVal keyword As String, ByVal value As String)
        Dim card As String() = FindCard(keyword)
        If card Is Nothing Then
            mHeader.Add(New String() {keyword.Trim.ToUpperInvariant, value, ""})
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
            SetHeaderValue("IMAGETYP", value)
        End Set
    End Property

    Public Property ExposureSeconds As String
        Get
            Dim s As String = HeaderValue("EXPTIME")
            If s = "" Then s = HeaderValue("EXPOSURE")
            Return s
        End Get
        Set(value As String)
            SetHeaderValue("EXPTIME", value)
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

    Public Sub BayerCheck()
        Dim s As String = HeaderValue("BAYERPAT").ToUpperInvariant
        Select Case s
            Case "RGGB" : mBayerPattern = eBayerPattern.RGGB
            Case "BGGR" : mBayerPattern = eBayerPattern.BGGR
            Case "GRBG" : mBayerPattern = eBayerPattern.GRBG
            Case "GBRG" : mBayerPattern = eBayerPattern.GBRG
        End Select
    End Sub

    Public Function RGBType(Optional ByVal oneLetter As Boolean = False) As String
        Return ""
    End Function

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
