' Measures the mean pixel value over a grid of image regions and shows the results as
' tab-separated text. Measure clears and refills the per-region and per-plane totals, then calls
' ShowText, which turns those totals into averages. Setting Tiff, loading the form and the measure
' button all run Measure with a step of 4. Changing the decimal places or the normalize option
' only reformats the stored totals. The grid size and the number of decimal places are kept in
' application settings.
Option Explicit On

Public Class frmLuminanceMeasurement
    Public mTiff As cTiff = Nothing
    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub
    Public Property Tiff As cTiff
        Get
            Return mTiff
        End Get
        Set(value As cTiff)
            mTiff = value
            ' Setting the image remeasures at once, sampling every fourth pixel in each direction.
            Measure(4)
        End Set
    End Property

    Public Function FormatDecimal(value As Double, decimalPlaces As Integer) As String
        If decimalPlaces < 0 Then
            Throw New ArgumentException("小数点以下桁数は0以上である必要があります", "decimalPlaces")
        End If

        ' The "F" format gives a fixed number of decimals, e.g. 3.14159 with 2 becomes "3.14".
        Dim format As String = "F" & decimalPlaces.ToString()
        Return value.ToString(format)
    End Function
    Public Function FormatDecimal(value As Decimal, decimalPlaces As Integer) As String
        If decimalPlaces < 0 Then
            Throw New ArgumentException("小数点以下桁数は0以上である必要があります", "decimalPlaces")
        End If

        Dim format As String = "F" & decimalPlaces.ToString()
        Return value.ToString(format)
    End Function
    Public Function FormatDecimal(value As Single, decimalPlaces As Integer) As String
        If decimalPlaces < 0 Then
            Throw New ArgumentException("小数点以下桁数は0以上である必要があります", "decimalPlaces")
        End If

        Dim format As String = "F" & decimalPlaces.ToString()
        Return value.ToString(format)
    End Function

    Public Sub ShowText()
        If Tiff Is Nothing Then
            txtResult.Text = "画像がありません"
            Exit Sub
        End If
        Dim normalize As Boolean = chkNormarize.Checked
        Dim text As String = String.Format("{0}{1}", Tiff.FileName, vbCrLf)
        Dim ColorPlaneName() As String = {"R", "G", "B"}
        Dim i As Decimal
        For jj As Integer = 0 To Tiff.SamplesPerPixel - 1
            ' Planes are labelled only for three-sample images.
            If Tiff.SamplesPerPixel = 3 Then
                text &= String.Format("{0}プレーン ", ColorPlaneName(jj))
            End If
            For j As Decimal = 0 To mMeasuredY - 1
                For i = 0 To mMeasuredX - 1
                    If normalize Then
                        ' The normalized value is the region mean as a percentage of the plane's
                        ' overall mean, e.g. 120 over 100 prints 120. A region with no samples
                        ' gives a Double 0/0, which formats as NaN.
                        text &= String.Format("{0}", FormatDecimal(100 * (sum(i, j, jj) / cnt(i, j, jj)) / (allsum(jj) / allcnt(jj)), CInt(nudDecimalPlace.Value)))
                    Else
                        text &= String.Format("{0}", FormatDecimal(sum(i, j, jj) / cnt(i, j, jj), CInt(nudDecimalPlace.Value)))
                    End If
                    If i < mMeasuredX - 1 Then
                        text &= vbTab
                    End If
                Next
                text &= vbCrLf
            Next
            If normalize Then
                text &= String.Format("平均輝度{0}{1}{2}", vbTab, FormatDecimal(100, CInt(nudDecimalPlace.Value)), vbCrLf)
            Else
                text &= String.Format("平均輝度{0}{1}{2}", vbTab, FormatDecimal(allsum(jj) / allcnt(jj), CInt(nudDecimalPlace.Value)), vbCrLf)
            End If
            text &= vbCrLf
        Next
        txtResult.Text = text
        ' The button is enabled only when the spinners differ from the grid behind the shown
        ' totals.
        btnMeasure.Enabled = (mMeasuredX <> nudXdivision.Value OrElse mMeasuredY <> nudYDivision.Value)
    End Sub
    ''' <summary>
    ''' These bounds allow at most 16 by 16 regions and 3 samples per pixel, indexed by column, row
    ''' and plane.
    ''' </summary>
    Private sum(15, 15, 2) As Double ' 各領域の画素値合計
    Private cnt(15, 15, 2) As Double ' 各領域の画素値加算数
    Private allsum(2) As Double
    Private allcnt(2) As Double
    Private mMeasuredX As Decimal = 0 ' 測定時の横分割数
    Private mMeasuredY As Decimal = 0 ' 測定時の縦分割数
    Public Sub Measure(binning As Integer)
        If Tiff Is Nothing Then
            txtResult.Text = "画像がありません"
            Exit Sub
        End If

        ' The grid is recorded so that ShowText walks the same regions even if the spinners change
        ' later.
        mMeasuredX = nudXdivision.Value
        mMeasuredY = nudYDivision.Value
        For jj As Integer = 0 To Tiff.SamplesPerPixel - 1
            For j As Decimal = 0 To nudYDivision.Value - 1
                For i As Decimal = 0 To nudXdivision.Value - 1
                    sum(i, j, jj) = 0
                    cnt(i, j, jj) = 0
                Next
            Next
            allsum(jj) = 0
            allcnt(jj) = 0
        Next

        For j As Decimal = 0 To nudYDivision.Value - 1 '縦
            For i As Decimal = 0 To nudXdivision.Value - 1 '横
                ' The region size is an integer quotient, so leftover edge pixels are skipped. For
                ' example, width 1000 with 3 columns gives 0-332, 333-665 and 666-998, and column
                ' 999 is never read.
                Dim sx As Integer = i * (Tiff.Width \ nudXdivision.Value)
                Dim ex As Integer = (i + 1) * (Tiff.Width \ nudXdivision.Value) - 1
                Dim sy As Integer = j * (Tiff.Height \ nudYDivision.Value)
                Dim ey As Integer = (j + 1) * (Tiff.Height \ nudYDivision.Value) - 1
                For jj As Integer = 0 To Tiff.SamplesPerPixel - 1
                    ' The binning value steps both axes, so with 4 a 333-pixel span samples 84
                    ' positions.
                    For y As Integer = sy To ey Step binning
                        For x As Integer = sx To ex Step binning
                            ' Samples are interleaved: pixel (x, y) starts at (y*Width +
                            ' x)*SamplesPerPixel, and jj selects the plane.
                            sum(i, j, jj) += Tiff.NonBaseLevelImgBuf((y * Tiff.Width + x) * Tiff.SamplesPerPixel + jj)
                            cnt(i, j, jj) += 1
                        Next
                    Next
                    ' The plane totals add up the region sums, so the overall mean covers only the
                    ' sampled pixels.
                    allsum(jj) += sum(i, j, jj)
                    allcnt(jj) += cnt(i, j, jj)
                Next
            Next
        Next
        ShowText()
    End Sub

    Private Sub btnMeasure_Click(sender As Object, e As EventArgs) Handles btnMeasure.Click
        Measure(4)
    End Sub

    ''' <summary>
    ''' This stays True from Load until Shown, so the ValueChanged events raised while restoring the
    ''' spinners do not write back to the settings.
    ''' </summary>
    Private OnLoading As Boolean = True
    Private Sub nudXdivision_ValueChanged(sender As Object, e As EventArgs) Handles nudYDivision.ValueChanged, nudXdivision.ValueChanged
        btnMeasure.Enabled = True
        If Not OnLoading Then
            My.Settings.MeasureDIvision = New Point(nudXdivision.Value, nudYDivision.Value)
        End If
        My.Settings.Save()
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Close()
    End Sub

    Private Sub frmLuminanceMeasurement_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        OnLoading = True
        nudXdivision.Value = My.Settings.MeasureDIvision.X
        nudYDivision.Value = My.Settings.MeasureDIvision.Y
        nudDecimalPlace.Value = My.Settings.MeasureDecimalSpace
        ' Measure runs after the spinners are restored, so the first result uses the saved grid.
        Measure(4)

    End Sub

    Private Sub nudDecimalPlace_ValueChanged(sender As Object, e As EventArgs) Handles nudDecimalPlace.ValueChanged
        ' While the form is loading, the Measure call in Load already shows the text.
        If Not OnLoading Then
            My.Settings.MeasureDecimalSpace = nudDecimalPlace.Value
            ShowText()
        End If
    End Sub

    Private Sub frmLuminanceMeasurement_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown
        OnLoading = False
    End Sub

    Private Sub chkNormarize_CheckedChanged(sender As Object, e As EventArgs) Handles chkNormarize.CheckedChanged
        ' Only the stored totals are reformatted; nothing is remeasured.
        ShowText()
    End Sub
End Class
