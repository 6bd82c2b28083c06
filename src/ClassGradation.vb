' Removes a smooth background from a cTiff image, either by subtracting a fitted tilt plane or by
' correcting against a pseudo flat frame from FlatFrameGenerator. Setting Tiff fixes Binning and
' builds the reduced RefTiff. The preview methods work on RefTiff and produce GradTiff (the
' background model) and PreviewTiff (the corrected image), while the Apply methods rewrite the
' full-size image in place. Both paths sample at ControlPoints, given in full-size coordinates,
' and CorrectType chooses the path: MakePreviewTiff and MakePreviewWithGenerateFlat each pass
' control to the other when the type is not theirs. Progress from the full-size work, including
' the generator's own, is raised through the Progress events.
Imports System.IO

Public Class ClassGradation

    Private mTiff As cTiff
    Private mGradTiff As cTiff
    Private mPreviewTiff As cTiff
    Private mRefTiff As cTiff
    ''' <summary>
    ''' Longest side allowed for RefTiff and the previews; the Tiff setter derives Binning from it.
    ''' </summary>
    Private mPreviewMaxSize As Integer = 800

    ''' <summary>
    ''' Integer reduction factor from full-size to RefTiff coordinates. MakePreviewTiff multiplies
    ''' preview pixel positions by it so it can evaluate planes that were fitted in full-size
    ''' coordinates.
    ''' </summary>
    Public Binning As Integer = 1
    Public ControlPoints As List(Of Point)
    ''' <summary>
    ''' One tilt fit per sample plane, refilled from ControlPoints on every LinearTilt preview or
    ''' apply; index c matches the sample index passed to Img.
    ''' </summary>
    Public Planes() As cPlane = {New cPlane(), New cPlane(), New cPlane()}
    Public Event ProgressStart(sender As Object)
    Public Event ProgressEnd(sender As Object)
    Public Event Progress(sender As Object, value As Integer, description As String)
    Public CorrectType As eCorrectType = eCorrectType.LinearTilt
    Public FlatFieldCorrectionMethod As eCorrentionMethod = eCorrentionMethod.Division
    ''' <summary>
    ''' Declared WithEvents, so each assignment of a new instance moves the Generator_Progress
    ''' handler to that instance.
    ''' </summary>
    Public WithEvents Generator As New FlatFrameGenerator
    Public mEnhanceRatio As Single = 1.0!

    ''' <summary>
    ''' ControlPoints must exist before MakePreviewTiff reads it, and the Tiff setter must run first
    ''' so that mRefTiff exists; the first preview is built while the point list is still empty.
    ''' </summary>
    Public Sub New(SourceTiff As cTiff, Optional PreviewMaxSize As Integer = 800)
        ControlPoints = New List(Of Point)
        mPreviewMaxSize = PreviewMaxSize
        Tiff = SourceTiff
        MakePreviewTiff()
    End Sub

    Public Property EnhanceRatio As Single
        Get
            Return mEnhanceRatio
        End Get
        Set
            ' Stores the ratio and pushes it to whichever of the three derived images already
            ' exist.
            mEnhanceRatio = Value
            If mGradTiff IsNot Nothing Then
                mGradTiff.EnhanceRatio = Value
            End If
            If mPreviewTiff IsNot Nothing Then
                mPreviewTiff.EnhanceRatio = Value
            End If
            If mRefTiff IsNot Nothing Then
                mRefTiff.EnhanceRatio = Value
            End If
        End Set
    End Property

    Public Property Tiff As cTiff
        Get
            Return mTiff
        End Get
        Set
            mTiff = Value
            Dim w As Integer = mTiff.Width
            If w < mTiff.Height Then w = mTiff.Height
            ' Binning comes from the longer side. A 4000×3000 image with the default 800 gives
            ' 4000 \ 800 = 5 and an 800×600 RefTiff; an image no longer than 800 gives 0, which is
            ' raised to 1.
            Binning = w \ mPreviewMaxSize
            If Binning = 0 Then Binning = 1
            mRefTiff = mTiff.CloneAsStretch(New Size(mTiff.Width \ Binning, mTiff.Height \ Binning), False)
        End Set
    End Property

    Public Property GradTiff As cTiff
        Get
            Return mGradTiff
        End Get
        Set
            mGradTiff = Value
        End Set
    End Property

    Public ReadOnly Property RefTiff As cTiff
        Get
            Return mRefTiff
        End Get
    End Property

    Public Property PreviewTiff As cTiff
        Get
            Return mPreviewTiff
        End Get
        Set
            mPreviewTiff = Value
        End Set
    End Property

    ''' <summary>
    ''' Replaces ControlPoints with a grid of cell centres: the longer side gets 8 cells, and the
    ''' shorter side gets as many cells of the same size as fit. For 4000×3000, Width \ 8 = 500, so
    ''' dy = 3000 \ 500 = 6, giving 48 points at x = ix*500+250 and y = iy*500+250. The preview is
    ''' then rebuilt.
    ''' </summary>
    Public Sub SetAutoPoint()

        Dim divCount = 8

        ControlPoints.Clear()
        Dim dx As Integer, dy As Integer
        If mTiff.Width > mTiff.Height Then
            dx = divCount
            dy = mTiff.Height \ (mTiff.Width \ divCount)
        Else
            dy = divCount
            dx = mTiff.Width \ (mTiff.Height \ divCount)
        End If

        For ix = 0 To dx - 1
            For iy = 0 To dy - 1
                ' Because * binds tighter than \, ix * Width is divided by dx, and adding half a
                ' cell width centres the point in its cell.
                Dim pt As New Point(ix * mTiff.Width \ dx + mTiff.Width \ (dx * 2), iy * mTiff.Height \ dy + mTiff.Height \ (dy * 2))
                ControlPoints.Add(pt)
            Next
        Next

        MakePreviewTiff()
    End Sub

    ''' <summary>
    ''' Median of a 16×16 window in sample plane c covering px-8..px+7 and py-8..py+7, skipping
    ''' pixels outside the image. Returns 0 when no image is set, the image is empty, or the window
    ''' lies wholly outside it.
    ''' </summary>
    Private Function GetNearPixelMedianValue(px As Integer, py As Integer, c As Integer) As Double
        Dim tiff = mTiff
        If tiff Is Nothing OrElse tiff.IsEmpty Then Return 0

        Dim dim1 = 16
        Dim x1 = px - dim1 \ 2
        Dim y1 = py - dim1 \ 2
        Dim x2 = px + dim1 \ 2 - 1
        Dim y2 = py + dim1 \ 2 - 1

        Dim v() As Double = New Double(dim1 * dim1 - 1) {}
        Dim vc = 0
        For iy = y1 To y2
            If iy >= 0 And iy < tiff.ImageLength Then
                For ix = x1 To x2
                    If ix >= 0 And ix < tiff.ImageWidth Then
                        v(vc) = tiff.Img(ix, iy, c)
                        vc += 1
                    End If
                Next
            End If
        Next
        If vc > 0 Then
            ' Trims the buffer to the pixels actually read, so the unfilled zeros of a clipped
            ' window stay out of the sort.
            ReDim Preserve v(vc - 1)
            Array.Sort(v)
            ' For an even count this is the upper of the two middle values, e.g. index 128 of a
            ' full 256-pixel window.
            Return v(vc \ 2)
        End If
        Return 0

    End Function

    ''' <summary>
    ''' Non-linear preview: builds FlatFrameGenerator's pseudo flat frame on the reduced RefTiff and
    ''' applies the selected correction to RefTiff to produce PreviewTiff.
    ''' </summary>
    Public Sub MakePreviewWithGenerateFlat()
        If CorrectType = eCorrectType.LinearTilt Then
            MakePreviewTiff()
            Return
        End If
        Generator = New FlatFrameGenerator
        ' Control points are in full-size coordinates, so they and the 50 used by the full-size
        ' path are scaled to RefTiff. At 4000 to 800 pixels wide, ratio is 0.2, so (2250, 1750)
        ' becomes (450, 350) and 50 becomes 10.
        Dim ratio = RefTiff.Width / Tiff.Width
        Dim pp As New List(Of Point)
        For Each p In ControlPoints
            pp.Add(New Point(CInt(p.X * ratio), CInt(p.Y * ratio)))
        Next
        Generator.CorrentType = CorrectType
        GradTiff = Generator.CreatePseudoFlatFrameUnnormalized(RefTiff, pp, CInt(50 * ratio))
        Select Case FlatFieldCorrectionMethod
            Case eCorrentionMethod.Division
                PreviewTiff = Generator.ApplyFlatFieldCorrectionDivision(RefTiff, GradTiff)
            Case eCorrentionMethod.Substruction
                PreviewTiff = Generator.ApplyFlatFieldCorrectionSubtraction(RefTiff, GradTiff)
            Case eCorrentionMethod.SubstructionOffset
                PreviewTiff = Generator.ApplyFlatFieldCorrectionSubtractionWithOffset(RefTiff, GradTiff, 0.1F)
        End Select
        mGradTiff.RefreshBitmap(True, False)
        mPreviewTiff.RefreshBitmap(True, False)
    End Sub

    ''' <summary>
    ''' LinearTilt preview: fits a plane per sample plane to the control-point medians of the
    ''' full-size image. It writes each plane's value at every reduced pixel into GradTiff, and
    ''' subtracts that value's deviation from the centre level from a copy of RefTiff to form
    ''' PreviewTiff.
    ''' </summary>
    Public Sub MakePreviewTiff()
        If CorrectType <> eCorrectType.LinearTilt Then
            MakePreviewWithGenerateFlat()
            Return
        End If

        For plneCount = 0 To mTiff.SamplesPerPixel - 1
            Planes(plneCount).Clear()
            For Each p In ControlPoints
                Dim v As Double = GetNearPixelMedianValue(p.X, p.Y, plneCount)
                Planes(plneCount).AddPoint(New PointF3D(p.X, p.Y, v))
            Next
        Next
        ' Set before cloning, so the ratio is in place on the source of both previews.
        mRefTiff.EnhanceRatio = EnhanceRatio
        mGradTiff = mRefTiff.Clone(False)
        mPreviewTiff = mRefTiff.Clone(False)

        'Set Medianvalue to preview tiff
        Dim zx As Double, zy As Double
        ' Slot 3 holds the reference level: the single plane's value at the image centre for one
        ' sample, or the mean of the three planes' centre values for colour.
        Dim offset(3) As Double

        If mTiff.SamplesPerPixel = 1 Then
            offset(3) = Planes(0).GetZ(mTiff.Width \ 2, mTiff.Height \ 2)
        Else
            For i = 0 To 2
                offset(i) = Planes(i).GetZ(mTiff.Width \ 2, mTiff.Height \ 2)
            Next
            ' Because every channel uses the shared mean, each channel at the centre has offset(c)
            ' - offset(3) subtracted. Centre values of 1000, 1100 and 1300 give a mean of about
            ' 1133.3, so the first channel gains about 133, the second about 33 and the third
            ' loses about 167, bringing all three to the mean.
            offset(3) = (offset(0) + offset(1) + offset(2)) / 3
        End If
        For y = 0 To mGradTiff.Height - 1
            ' Preview pixels map back to full-size coordinates through Binning, since the planes
            ' were fitted there.
            zy = y * Binning
            For x = 0 To mGradTiff.Width - 1
                zx = x * Binning
                For c = 0 To mTiff.SamplesPerPixel - 1
                    Dim vv As Double = Planes(c).GetZ(zx, zy)
                    mGradTiff.Img(x, y, c) = CSng(vv)
                    ' Subtracting vv - offset(3) instead of vv removes the tilt while keeping the
                    ' background near the centre level rather than near zero.
                    mPreviewTiff.Img(x, y, c) = mPreviewTiff.Img(x, y, c) - CSng(vv - offset(3))
                Next
            Next
        Next
        mGradTiff.RefreshBitmap(True, False)
        mPreviewTiff.RefreshBitmap(True, False)

    End Sub

    ''' <summary>
    ''' Full-size non-linear correction: builds the pseudo flat frame from mTiff at the unscaled
    ''' control points, applies the selected correction, then copies the result back into mTiff.
    ''' </summary>
    Public Sub ApplySourceTifSpline()
        RaiseEvent ProgressStart(Me)
        Generator = New FlatFrameGenerator
        Generator.CorrentType = CorrectType
        Dim pp As New List(Of Point)
        For Each p In ControlPoints
            pp.Add(New Point(p.X, p.Y))
        Next
        RaiseEvent Progress(Me, 0, "疑似フラットフレーム作成中...")
        Dim grad As cTiff
        Dim sg As cTiff = mTiff.Clone(False)
        grad = Generator.CreatePseudoFlatFrameUnnormalized(mTiff, pp, 50)
        RaiseEvent Progress(Me, 0, "疑似フラット補正適用中...")
        Select Case FlatFieldCorrectionMethod
            Case eCorrentionMethod.Division
                sg = Generator.ApplyFlatFieldCorrectionDivision(mTiff, grad)
            Case eCorrentionMethod.Substruction
                sg = Generator.ApplyFlatFieldCorrectionSubtraction(mTiff, grad)
            Case eCorrentionMethod.SubstructionOffset
                sg = Generator.ApplyFlatFieldCorrectionSubtractionWithOffset(mTiff, grad, 0.1F)
        End Select

        ' Rows are copied in chunks from CreatePartList. Between chunks, progress is reported as a
        ' percentage of rows started and DoEvents lets the UI process messages; rows inside a
        ' chunk run in parallel, and each writes only its own pixels.
        For Each pa In CreatePartList(mTiff.Height, 20)
            RaiseEvent Progress(Me, pa.Start * 100 \ mTiff.Height, "ビットマップ更新中...")
            Application.DoEvents()
            Parallel.For(pa.Start, pa.Start + pa.Length,
                         Sub(y)

                             For x = 0 To mTiff.Width - 1
                                 For c = 0 To mTiff.SamplesPerPixel - 1
                                     mTiff.Img(x, y, c, True) = sg.Img(x, y, c)
                                 Next
                             Next
                         End Sub)
        Next

        RaiseEvent ProgressEnd(Me)
    End Sub

    ''' <summary>
    ''' Inserts add before the extension and keeps the folder, so "C:\data\img.tif" with "_flat"
    ''' gives "C:\data\img_flat.tif".
    ''' </summary>
    Private Function FilenameAdd(filename As String, add As String) As String
        Return $"{IO.Path.GetDirectoryName(filename)}\{IO.Path.GetFileNameWithoutExtension(filename)}{add}{IO.Path.GetExtension(filename)}"
    End Function

    ''' <summary>
    ''' Full-size LinearTilt correction: refits the planes from ControlPoints, then subtracts each
    ''' pixel's plane deviation from the centre level directly in mTiff. The arithmetic is the same
    ''' as in MakePreviewTiff, but at full resolution.
    ''' </summary>
    Public Sub ApplysourceTif()
        If CorrectType <> eCorrectType.LinearTilt Then
            ApplySourceTifSpline()
            Return
        End If

        RaiseEvent ProgressStart(Me)
        For plneCount = 0 To mTiff.SamplesPerPixel - 1
            Planes(plneCount).Clear()
            For Each p In ControlPoints
                Dim v As Double = GetNearPixelMedianValue(p.X, p.Y, plneCount)
                Planes(plneCount).AddPoint(New PointF3D(p.X, p.Y, v))
            Next
        Next

        'Set Medianvalue to preview tiff
        Dim offset(3) As Double

        If mTiff.SamplesPerPixel = 1 Then
            offset(3) = Planes(0).GetZ(mTiff.Width \ 2, mTiff.Height \ 2)
        Else
            For i = 0 To 2
                offset(i) = Planes(i).GetZ(mTiff.Width \ 2, mTiff.Height \ 2)
            Next
            offset(3) = (offset(0) + offset(1) + offset(2)) / 3
        End If

        For Each pa In CreatePartList(mTiff.Height, 20)
            RaiseEvent Progress(Me, pa.Start * 100 \ mTiff.Height, "傾斜カブリ補正中...")
            Application.DoEvents()
            Parallel.For(pa.Start, pa.Start + pa.Length,
                         Sub(y)
                             For x = 0 To mTiff.Width - 1
                                 For c = 0 To mTiff.SamplesPerPixel - 1
                                     ' Each pixel is read and written at the same position, so
                                     ' parallel rows do not touch each other's data.
                                     Dim vv As Double = Planes(c).GetZ(x, y)
                                     mTiff.Img(x, y, c, True) = mTiff.Img(x, y, c, True) - CSng(vv - offset(3))
                                 Next
                             Next
                         End Sub)
        Next
        RaiseEvent ProgressEnd(Me)
    End Sub

    ''' <summary>
    ''' Forwards generator progress to this class's listeners, keeping the generator as sender.
    ''' </summary>
    Private Sub Generator_Progress(sender As Object, pc As Integer, description As String) Handles Generator.Progress
        RaiseEvent Progress(sender, pc, description)
    End Sub
End Class
