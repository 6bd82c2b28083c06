Imports System.Threading.Tasks

''' <summary>The controls placed by the designers: Slider, NumericTextBox, Histogram, ProgressPanel, PanelPicture.</summary>
Public Class ControlsTests

    ''' <summary>Gives the test the mouse path of the Histogram, as a real drag reaches it.</summary>
    Private Class DraggableHistogram
        Inherits Histogram
        Public Sub Drag(ByVal x0 As Integer, ByVal x1 As Integer)
            OnMouseDown(New MouseEventArgs(MouseButtons.Left, 1, x0, 50, 0))
            OnMouseMove(New MouseEventArgs(MouseButtons.Left, 0, x1, 50, 0))
            OnMouseUp(New MouseEventArgs(MouseButtons.Left, 1, x1, 50, 0))
        End Sub
    End Class

    <Fact>
    Public Sub Slider_ValueChangedOnlyOnActualChange()
        Dim s As New Slider
        Dim count = 0
        AddHandler s.ValueChanged, Sub(o, e) count += 1
        ' frmFlat's designer order: Maximum, Minimum, then Value = 0, the starting value: no event.
        s.Maximum = 50 : s.Minimum = -50 : s.Value = 0
        Assert.Equal(0, count)
        s.Value = 20
        Assert.Equal(1, count)
        s.Value = 20
        Assert.Equal(1, count)
        s.Value = 999
        Assert.Equal(50, s.Value)
        Assert.Equal(2, count)
    End Sub

    <Fact>
    Public Sub Slider_ValueListString_KeepsDesignerValueAndSnaps()
        Dim s As New Slider
        Dim count = 0
        AddHandler s.ValueChanged, Sub(o, e) count += 1
        ' MainForm's designer order: Value (a list entry) comes before the list.
        s.Maximum = 35 : s.Minimum = 0 : s.Value = 35
        count = 0
        s.ValueListString = "1,2,3,4,5,10,35,60,70,1000"
        Assert.Equal(35, s.Value)
        Assert.Equal(0, count)
        Assert.Equal(9, s.Maximum)
        s.Value = 64
        Assert.Equal(60, s.Value)
        Assert.Equal(1, count)
        s.Value = 5000
        Assert.Equal(1000, s.Value)
        s.ValueListString = ""
        s.Maximum = 100
        s.Value = 64
        Assert.Equal(64, s.Value)
    End Sub

    <Fact>
    Public Sub NumericTextBox_StaysWithinMinMax()
        Dim n As New NumericTextBox
        n.Max = 10000 : n.Min = 0
        Dim count = 0
        AddHandler n.ValueChanged, Sub(o, e) count += 1
        n.Value = 20000
        Assert.Equal(10000, n.Value)
        n.Value = -5
        Assert.Equal(0, n.Value)
        Assert.Equal(2, count)
        n.TextBox1.Text = "123"
        Assert.Equal(123, n.Value)
        Assert.Equal(3, count)
        n.TextBox1.Text = "99999"
        Assert.Equal(10000, n.Value)
        n.TextBox1.Text = ""
        Assert.Equal(10000, n.Value)
        Assert.Equal(4, count)
    End Sub

    <Fact>
    Public Sub Histogram_DraggingAHandleWritesTheLevelAndRaisesLevelChanged()
        Dim tiff As New cTiff(16, 8, 16, 1)
        For i = 0 To tiff.ImgBuf.Length - 1
            tiff.ImgBuf(i) = i * 500
        Next
        Dim h As New DraggableHistogram With {.Size = New Size(238, 122), .Img0Pos = 48, .Img65535Pos = 190, .TargetPlane = eRGB.Luminance}
        h.Tiff = tiff
        Dim events = 0
        AddHandler h.LevelChanged, Sub(o, e) events += 1
        ' As frmFlat does: the image's LevelChanged calls Redraw, which must not write or raise.
        AddHandler tiff.LevelChanged, Sub(o, e) h.Redraw()

        h.Drag(70, 119)                 ' the black point, from near 0 to the middle
        Assert.Equal(32768, CInt(tiff.LevelMin(eRGB.Luminance)))
        Assert.Equal(32768, h.Min)
        Assert.Equal(2, events)
        h.Drag(185, 300)                ' the white point, past the right end of the range
        Assert.Equal(CInt((300 - 48) * 65535.0 / 142), CInt(tiff.LevelMax(eRGB.Luminance)))
        h.Drag(119, 20)                 ' into the left margin: a black point below 0
        Assert.True(tiff.LevelMin(eRGB.Luminance) < 0)
        Assert.Equal(0, CInt(tiff.LevelMin(eRGB.Red)))
        ' Min never passes Max.
        h.Min = 900000
        Assert.Equal(h.Max, h.Min)
    End Sub

    <Fact>
    Public Sub ProgressPanel_CancelIsRequestedAndResetClearsIt()
        Using f As New Form With {.Size = New Size(500, 100)}
            Dim p As New ProgressPanel With {.Size = New Size(433, 28)}
            f.Controls.Add(p)
            f.Show()
            p.Reset()
            p.Abortable = True
            Application.DoEvents()
            p.btnCancel.PerformClick()
            Assert.True(p.CancelRequested)
            Assert.False(p.btnCancel.Enabled)
            ' A worker thread may report progress; the value is clamped to the range.
            Task.Run(Sub() p.Value = 150).Wait()
            Assert.Equal(100, p.Value)
            Application.DoEvents()
            p.Reset()
            Assert.False(p.CancelRequested)
            Assert.True(p.btnCancel.Enabled)
            Assert.Equal(0, p.Value)
        End Using
    End Sub

    <Fact>
    Public Sub PanelPicture_ShowsAnImageAndZoomsThroughItsDefaultProperty()
        Dim tiff As New cTiff(64, 48, 16, 1)
        For y = 0 To 47
            For x = 0 To 31
                tiff.ImgBuf(y * 64 + x) = 65535
            Next
        Next
        Using f As New Form With {.Size = New Size(400, 300)}
            Dim pp As New PanelPicture With {.Dock = DockStyle.Fill}
            f.Controls.Add(pp)
            f.Show()
            pp.Tiff = tiff
            Dim zoomEvents = 0
            AddHandler pp.ZoomRatioChanged, Sub(o, e) zoomEvents += 1
            pp(-1, -1) = 2.0
            Assert.Equal(2.0, pp.ZoomRatio)
            Assert.Equal(2.0, pp(-1, -1))
            Assert.Equal(1, zoomEvents)
            Application.DoEvents()

            Using bmp As New Bitmap(pp.Pb1.Width, pp.Pb1.Height)
                pp.Pb1.DrawToBitmap(bmp, New Rectangle(0, 0, bmp.Width, bmp.Height))
                ' The image is drawn with a 16-pixel margin on each side (PanelPicture.ImageRect).
                Dim r As New Rectangle(16, 16, bmp.Width - 32, bmp.Height - 32)
                Assert.True(128 = r.Width, pp.ZoomRatio & " " & pp.Pb1.Size.ToString)
                Dim white = bmp.GetPixel(r.X + r.Width \ 4, r.Y + r.Height \ 2)
                Dim black = bmp.GetPixel(r.X + r.Width * 3 \ 4, r.Y + r.Height \ 2)
                Assert.True(white.R > 200 AndAlso white.G > 200, "left half white: " & white.ToString)
                Assert.True(black.R < 50, "right half black: " & black.ToString)
            End Using

            ' The display level goes over to another panel as a copy.
            tiff.LevelMax(eRGB.Luminance) = 30000
            Dim other As New PanelPicture
            other.Tiff = New cTiff(8, 8, 16, 1)
            other.Level = pp.Level
            Assert.Equal(30000.0F, other.Tiff.LevelMax(eRGB.Luminance))
            tiff.LevelMax(eRGB.Luminance) = 40000
            Assert.Equal(30000.0F, other.Tiff.LevelMax(eRGB.Luminance))
        End Using
    End Sub

    <Fact>
    Public Sub PanelPicture_ZoomKeepsTheImagePointUnderTheCentreAndTheWheelCursor()
        Using f As New Form With {.Size = New Size(400, 300)}
            Dim pp As New PanelPicture With {.Dock = DockStyle.Fill}
            f.Controls.Add(pp)
            f.Show()
            pp.Tiff = New cTiff(800, 600, 16, 1)
            pp.ZoomRatio = 1
            Application.DoEvents()
            ' The image point under a panel point: the picture's offset and its 16-pixel margin off, over the zoom.
            Dim imageAt = Function(p As Point) New PointF(CSng((p.X - pp.Pb1.Left - 16) / pp.ZoomRatio), CSng((p.Y - pp.Pb1.Top - 16) / pp.ZoomRatio))
            Dim centre As New Point(pp.Panel1.ClientSize.Width \ 2, pp.Panel1.ClientSize.Height \ 2)
            Dim before As PointF = imageAt(centre)
            pp.ZoomUp()
            Assert.Equal(1.25, pp.ZoomRatio, 3)
            Dim after As PointF = imageAt(centre)
            Assert.True(Math.Abs(after.X - before.X) <= 1 AndAlso Math.Abs(after.Y - before.Y) <= 1, before.ToString & " " & after.ToString)

            Dim cursor As New Point(100, 80)
            before = imageAt(cursor)
            Dim wheel As New HandledMouseEventArgs(MouseButtons.None, 0, cursor.X - pp.Pb1.Left, cursor.Y - pp.Pb1.Top, -120)
            GetType(PanelPicture).GetMethod("Pb2_MouseWheel", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(pp, {pp.Pb2, wheel})
            Assert.Equal(1.0, pp.ZoomRatio, 3)
            after = imageAt(cursor)
            Assert.True(Math.Abs(after.X - before.X) <= 1 AndAlso Math.Abs(after.Y - before.Y) <= 1, before.ToString & " " & after.ToString)

            ' The cursor leaving the picture reaches the panel's MouseLeave listeners.
            Dim left As Integer = 0
            AddHandler pp.MouseLeave, Sub(o, e) left += 1
            GetType(Control).GetMethod("OnMouseLeave", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(pp.Pb2, {EventArgs.Empty})
            Assert.Equal(1, left)
        End Using
    End Sub

End Class
