' Owner-draws a TabControl on Windows 6.2 and later by switching on user painting. Each paint
' fills the client area with TabBackGround and frames the selected page with the visual-style
' renderer. It then gives every tab a Normal, Selected or Disabled state and calls DrawTab to
' paint a rounded gray tab with its caption. For each tab it also renders a themed tab item into
' an off-screen bitmap sized to the tab and rotated to match Alignment, writing the caption
' upright into that bitmap for bottom tabs. CornerRectangle and Gray are helpers of DrawTab.
Option Explicit On
Option Strict On
Public Class VisualTabControl
    Inherits TabControl


    ' Create backing store for TabBackGround.
    Private mTabBGColor As Color = Color.DimGray

    ' The tab corner radius.
    Private Const corner_radius As Integer = 4

    ' Add custom property.
    Public Property TabBackGround() As Color
        Get
            Return mTabBGColor
        End Get
        Set(ByVal value As Color)
            mTabBGColor = value
        End Set
    End Property

    Public Sub New()

        InitializeComponent()

        ' Make .NET draw the TabControl.
        Dim ver As OperatingSystem = Environment.OSVersion

        ' On Windows, Major*100+Minor turns the version into one number: 6.1 gives 601 and keeps system
        ' drawing, while 6.2 gives 602. OnPaint of a TabControl only runs when UserPaint is set.
        If ver.Platform = PlatformID.Win32NT AndAlso ((ver.Version.Major * 100) + ver.Version.Minor) >= 602 Then
            Me.SetStyle(ControlStyles.UserPaint, True)
        End If

        ' Double buffering and a full redraw on resize keep the custom painting from flickering
        ' when the control changes size.
        Me.DoubleBuffered = True
        Me.ResizeRedraw = True

        ' Set standard values.
        Me.SizeMode = TabSizeMode.Fixed
        ' Fixed size mode makes every tab 140 by 20 whatever its text length, and GetTabRect
        ' reports that size in OnPaint.
        Me.ItemSize = New Size(140, 20)
        Me.Appearance = TabAppearance.Normal
        Me.Multiline = True

    End Sub
    Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)

        ' Base painting runs first, so the background fill and the tabs below draw over it.
        MyBase.OnPaint(e)

        ' Draw the background.
        Dim back_brush As Brush = New SolidBrush(TabBackGround)
        e.Graphics.FillRectangle(back_brush, Me.ClientRectangle)

        ' With no pages there is no selected page to frame, so only the background is painted.
        If TabPages.Count = 0 Then
            back_brush.Dispose()
            Exit Sub
        End If
        '=============================================================================================================================
        '   正しいタブのページの背景を通常の色の背景となるようにする
        '=============================================================================================================================
        Dim tab_page As TabPage = Me.TabPages.Item(SelectedIndex)
        Dim r As Rectangle


        '=============================================================================================================================
        '   オートスクロールの場合に、スクロールによってタブが表示領域からみ出してしまうのを防ぐ。
        '   余計なタブを表示しない。
        '=============================================================================================================================
        r = New Rectangle(tab_page.Bounds.X - 2, tab_page.Bounds.Y - 2, _
                        tab_page.Bounds.Width + 5, tab_page.Bounds.Height + 5)
        ' The themed frame uses the selected page bounds grown by 2 px on the left and top and 3
        ' px on the right and bottom; bounds of 4,24,200,100 become 2,22,205,105.
        TabRenderer.DrawTabPage(e.Graphics, r)

        '=============================================================================================================================
        '   各タブと、各タブの文字を描く
        '=============================================================================================================================
        For i As Integer = 0 To Me.TabPages.Count - 1
            tab_page = Me.TabPages.Item(i)
            r = Me.GetTabRect(i)

            Dim tab_state As TabItemState
            ' When the control is disabled, every tab is drawn as disabled, including the selected
            ' one.
            If Not Enabled Then
                tab_state = TabItemState.Disabled
            ElseIf SelectedIndex = i Then
                tab_state = TabItemState.Selected
            Else
                tab_state = TabItemState.Normal
            End If

            ' DrawTab receives r before the adjustments below, so those adjustments only size the
            ' text bitmap.
            DrawTab(e.Graphics, tab_page.Text, r, tab_state)

            '=============================================================================================================================
            '   選択されているタブなら、ページを隠している境界の上にかかっている部分をけずる。
            '=============================================================================================================================
            If SelectedIndex = i Then
                ' Top and Left extend the far edge by 1 px, while Bottom and Right move the near
                ' edge back by 2 px and grow by 2 px, so the opposite edge stays in place.
                If Alignment = TabAlignment.Top Then
                    r.Height += 1
                ElseIf Alignment = TabAlignment.Bottom Then
                    r.Y -= 2
                    r.Height += 2
                ElseIf Alignment = TabAlignment.Left Then
                    r.Width += 1
                ElseIf Alignment = TabAlignment.Right Then
                    r.X -= 2
                    r.Width += 2
                End If
            End If

            Dim text_size As Size
            ' 縦書きの場合は、高さと幅を交換する
            If Alignment = TabAlignment.Left Or Alignment = TabAlignment.Right Then
                ' Side tabs are tall and narrow, so the bitmap is laid out wide and turned 90 or
                ' 270 degrees later; a 20 by 140 rectangle gives a 140 by 20 bitmap.
                text_size = New Size(r.Height, r.Width)
            Else
                text_size = r.Size
            End If
            Dim sTabText As String = tab_page.Text
            ' Bottom tabs render without text here because their bitmap is turned 180 degrees; the
            ' caption is written afterwards so it stays upright.
            If Alignment = TabAlignment.Bottom Then sTabText = ""
            Dim TextBMP As New Bitmap(text_size.Width, text_size.Height)

            Dim tabg As Graphics
            tabg = Graphics.FromImage(TextBMP)
            ' The extra pixel of height places the themed tab's last row just outside the bitmap,
            ' so that row is clipped.
            TabRenderer.DrawTabItem(tabg, New Rectangle(0, 0, TextBMP.Width, TextBMP.Height + 1), sTabText, tab_page.Font, False, tab_state)
            tabg.Dispose()

            '回転する
            If Alignment = TabAlignment.Bottom Then
                TextBMP.RotateFlip(RotateFlipType.Rotate180FlipNone)
            ElseIf Alignment = TabAlignment.Left Then
                TextBMP.RotateFlip(RotateFlipType.Rotate270FlipNone)
            ElseIf Alignment = TabAlignment.Right Then
                TextBMP.RotateFlip(RotateFlipType.Rotate90FlipNone)
            End If

            '文字を書き込む
            If Alignment = TabAlignment.Bottom Then
                Dim sFormat As New StringFormat
                sFormat.Alignment = StringAlignment.Center
                sFormat.LineAlignment = StringAlignment.Center
                Dim textRectangle As New RectangleF(0, 0, TextBMP.Width, TextBMP.Height)   '描画する範囲

                tabg = Graphics.FromImage(TextBMP)

                tabg.DrawString(tab_page.Text, tab_page.Font, SystemBrushes.ControlText, textRectangle, sFormat)
                tabg.Dispose()

                sFormat.Dispose()
            End If

            back_brush.Dispose()
            TextBMP.Dispose()

        Next i
    End Sub

    ''' <summary>
    ''' Returns an opaque gray with the same value in all three channels. Color.FromArgb throws for
    ''' any value outside 0 to 255.
    ''' </summary>
    Private Function Gray(ByVal Brightness As Integer) As Color
        Return Color.FromArgb(Brightness, Brightness, Brightness)
    End Function
    ''' <summary>
    ''' Draws one tab with rounded top corners and a square bottom. The outline is light on the top
    ''' and left and darker on the right, and the caption is centred, in bold when the tab is
    ''' selected.
    ''' </summary>
    Private Sub DrawTab(ByVal g As Graphics, ByVal Text As String, ByVal rect As Rectangle, ByVal state As TabItemState)
        Dim fill_color As Color
        Dim outline_color As Color
        Dim inline_color As Color
        Dim shadow_color As Color
        Dim fnt As Font
        Select Case state
            Case TabItemState.Selected
                ' Make a bigger rectangle to cover the tab's bottom border.
                rect.Height += 1

                fill_color = Gray(240)
                outline_color = Gray(255)
                inline_color = Gray(128)
                fnt = New Font(Font, FontStyle.Bold)
            Case Else
                ' Unselected tabs are darker and start 3 px lower, so a 0,0,140,20 rectangle
                ' becomes 0,3,140,17 and the selected tab stands taller.
                fill_color = Gray(190)
                outline_color = Gray(240)
                inline_color = Gray(64)
                fnt = New Font(Font, FontStyle.Regular)
                ' Make a smaller rectangle to leave space for the tab's border.
                rect = New Rectangle(rect.X, rect.Y + 3, rect.Width, rect.Height - 3)
        End Select

        ' Draw the tab.
        Dim interior_brush As New SolidBrush(fill_color)
        Dim outline_pen As New Pen(outline_color)
        Dim inline_pen As New Pen(inline_color)
        ' Two 8 px circles round the top corners. A rectangle inset by the radius on each side
        ' then spans the full height, and a full-width rectangle starts radius pixels down; for a
        ' width of 140 the inset rectangle is 132 px wide.
        g.FillEllipse(interior_brush, CornerRectangle(rect, 0))
        g.FillEllipse(interior_brush, CornerRectangle(rect, 1))
        g.FillRectangle(interior_brush, _
            New Rectangle(rect.X + corner_radius, rect.Y, _
            rect.Width - 2 * corner_radius, rect.Height))
        g.FillRectangle(interior_brush, _
            New Rectangle(rect.X, rect.Y + corner_radius, _
            rect.Width, rect.Height - corner_radius))
        ' The light pen traces the top-left quarter arc from 180 to 270 degrees, then the top edge
        ' and the left edge; the top line stops 2 px before the right corner box.
        g.DrawArc(outline_pen, CornerRectangle(rect, 0), 180, 90)
        g.DrawLine(outline_pen, _
            rect.X + corner_radius, rect.Y, _
            rect.X + rect.Width - 1 - corner_radius - 2, rect.Y)
        g.DrawLine(outline_pen, rect.X, rect.Y + corner_radius, _
            rect.X, rect.Y + rect.Height - 1 - corner_radius)
        ' The darker pen draws the top-right arc from 270 to 360 degrees and the right edge along
        ' the last pixel column.
        g.DrawArc(inline_pen, CornerRectangle(rect, 1), 270, 90)
        g.DrawLine(inline_pen, _
            rect.X + rect.Width - 1, rect.Y + corner_radius, _
            rect.X + rect.Width - 1, rect.Y + rect.Height - 2)
        ' Only unselected tabs get a bottom line, so the selected tab stays open toward its page.
        If state <> TabItemState.Selected Then
            g.DrawLine(inline_pen, rect.X, rect.Y + rect.Height - 1, _
                rect.X + rect.Width, rect.Y + rect.Height - 1)
        End If

        ' Draw the text.
        Dim string_format As New StringFormat()
        string_format.Alignment = StringAlignment.Center
        string_format.LineAlignment = StringAlignment.Center
        g.DrawString(Text, fnt, SystemBrushes.ControlText, _
            New RectangleF(rect.X, rect.Y, rect.Width, rect.Height), _
            string_format)

        ' Release resources.
        string_format.Dispose()

        interior_brush.Dispose()
        outline_pen.Dispose()
        inline_pen.Dispose()
        fnt.Dispose()
    End Sub
    ''' <summary>
    ''' Returns the square of side 2*radius for corner 0 (top-left) or corner 1 (top-right) inside
    ''' rect. For X 0 and width 140, the top-right box starts at 131. Any other corner number yields
    ''' an all-zero rectangle.
    ''' </summary>
    Private Function CornerRectangle(ByVal rect As Rectangle, ByVal corner_number As Integer) As rectangle
        Select Case corner_number
            Case 0
                Return New Rectangle(rect.X, rect.Y, corner_radius * 2, corner_radius * 2)
            Case 1
                Return New Rectangle(rect.X + rect.Width - 1 - corner_radius * 2, rect.Y, corner_radius * 2, corner_radius * 2)
        End Select
        Return Nothing
    End Function
End Class
