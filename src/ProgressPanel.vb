''' <summary>
''' A progress strip for the main window: Description1, a bar with the progress figure on it,
''' Description2, and a cancel (中止) button while Abortable. As frmProgress does, Value is clamped to
''' the range, and a click on the cancel button is remembered until the next Reset (here in
''' CancelRequested, which the job's progress handler reads).
''' The properties may be set from worker threads: the values are stored at once and the repaint is
''' passed to the UI thread.
''' </summary>
Public Class ProgressPanel

    Private mMinimum As Integer = 0
    Private mMaximum As Integer = 100
    Private mValue As Integer = 0
    Private mPercent As Boolean = True
    Private mDescription1 As String = ""
    Private mDescription2 As String = ""
    Private mAbortable As Boolean = False
    Private mCancelRequested As Boolean = False

    Public Property Minimum As Integer
        Get
            Return mMinimum
        End Get
        Set(value As Integer)
            mMinimum = value
            RefreshPanel()
        End Set
    End Property

    Public Property Maximum As Integer
        Get
            Return mMaximum
        End Get
        Set(value As Integer)
            mMaximum = value
            RefreshPanel()
        End Set
    End Property

    Public Property Value As Integer
        Get
            Return mValue
        End Get
        Set(value As Integer)
            If value > mMaximum Then value = mMaximum
            If value < mMinimum Then value = mMinimum
            mValue = value
            RefreshPanel()
        End Set
    End Property

    ''' <summary>True shows "nn%"; False shows "value/Maximum" as frmProgress does.</summary>
    Public Property Percent As Boolean
        Get
            Return mPercent
        End Get
        Set(value As Boolean)
            mPercent = value
            RefreshPanel()
        End Set
    End Property

    Public Property Description1 As String
        Get
            Return mDescription1
        End Get
        Set(value As String)
            mDescription1 = If(value, "")
            RefreshPanel()
        End Set
    End Property

    Public Property Description2 As String
        Get
            Return mDescription2
        End Get
        Set(value As String)
            mDescription2 = If(value, "")
            RefreshPanel()
        End Set
    End Property

    Public Property Abortable As Boolean
        Get
            Return mAbortable
        End Get
        Set(value As Boolean)
            mAbortable = value
            RunOnUI(Sub() btnCancel.Visible = value)
        End Set
    End Property

    Public Property CancelRequested As Boolean
        Get
            Return mCancelRequested
        End Get
        Set(value As Boolean)
            mCancelRequested = value
        End Set
    End Property

    ''' <summary>Starts a new job: no cancel request, Value at Minimum, texts cleared.</summary>
    Public Sub Reset()
        mCancelRequested = False
        mValue = mMinimum
        mDescription1 = ""
        mDescription2 = ""
        RunOnUI(Sub() btnCancel.Enabled = True)
        RefreshPanel()
    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        mCancelRequested = True
        ' Stays disabled until the next Reset, so one job gets one request.
        btnCancel.Enabled = False
    End Sub

    ''' <summary>
    ''' Runs a change of a child control on the UI thread: at once when already there (or when no
    ''' window exists yet), else posted to it.
    ''' </summary>
    Private Sub RunOnUI(ByVal act As Action)
        If Me.InvokeRequired Then
            If Me.IsHandleCreated AndAlso Not Me.IsDisposed Then Me.BeginInvoke(act)
        Else
            act()
        End If
    End Sub

    ''' <summary>
    ''' Progress comes from long loops on the UI thread, so the panel repaints at once there; from
    ''' a worker thread the repaint is posted.
    ''' </summary>
    Private Sub RefreshPanel()
        If picBar Is Nothing Then Return
        RunOnUI(Sub()
                    picBar.Invalidate()
                    picBar.Update()
                End Sub)
    End Sub

    Private ReadOnly Property ProgressText As String
        Get
            If mPercent Then
                If mMaximum <= mMinimum Then Return "0%"
                Return CStr(CInt(Math.Floor((mValue - mMinimum) * 100.0 / (mMaximum - mMinimum)))) & "%"
            End If
            Return CStr(mValue) & "/" & CStr(mMaximum)
        End Get
    End Property

    ''' <summary>Description1 on the left third, the bar in the middle, Description2 after it.</summary>
    Private Sub picBar_Paint(sender As Object, e As PaintEventArgs) Handles picBar.Paint
        Dim g As Graphics = e.Graphics
        Dim w As Integer = picBar.ClientSize.Width
        Dim h As Integer = picBar.ClientSize.Height
        g.Clear(Me.BackColor)

        Dim d1 As New Rectangle(2, 0, w * 35 \ 100, h)
        Dim bar As New Rectangle(d1.Right + 4, 4, w * 40 \ 100, Math.Max(h - 8, 1))
        Dim d2 As New Rectangle(bar.Right + 4, 0, Math.Max(w - bar.Right - 6, 0), h)
        Dim flags As TextFormatFlags = TextFormatFlags.VerticalCenter Or TextFormatFlags.EndEllipsis Or TextFormatFlags.SingleLine

        TextRenderer.DrawText(g, mDescription1, Me.Font, d1, Me.ForeColor, flags)
        TextRenderer.DrawText(g, mDescription2, Me.Font, d2, Me.ForeColor, flags)

        Using back As New SolidBrush(Color.FromArgb(33, 33, 33)), fore As New SolidBrush(Color.FromArgb(0, 120, 215))
            g.FillRectangle(back, bar)
            If mMaximum > mMinimum Then
                Dim fw As Integer = CInt(bar.Width * CDbl(mValue - mMinimum) / (mMaximum - mMinimum))
                g.FillRectangle(fore, bar.X, bar.Y, fw, bar.Height)
            End If
        End Using
        TextRenderer.DrawText(g, ProgressText, Me.Font, bar, Me.ForeColor, flags Or TextFormatFlags.HorizontalCenter)
    End Sub

End Class
