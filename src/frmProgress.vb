''' <summary>
''' Shows a progress bar with a count label, a description and an abort button. Init must run first
''' to set the range, reset the value and show a wait cursor. Each value update is capped at the
''' maximum and shown as "value/max". Abort sends a cancel request to MainForm, and Aborted restores
''' the cursor and closes the form.
''' </summary>
Public Class frmProgress
    '進捗の最小値
    Property Minimum() As Integer
        Get
            Return ProgressBar1.Minimum
        End Get
        Set(ByVal Value As Integer)
            ProgressBar1.Minimum = Value
        End Set
    End Property

    '進捗の最大値
    Property Maximum() As Integer
        Get
            Return ProgressBar1.Maximum
        End Get
        Set(ByVal Value As Integer)
            ProgressBar1.Maximum = Value
        End Set
    End Property

    Property Description() As String
        Get
            Return lblDescription.Text
        End Get
        Set(ByVal Value As String)
            lblDescription.Text = Value
        End Set
    End Property

    '進捗状況
    Property ProgressValue() As Integer
        Get
            Return ProgressBar1.Value
        End Get
        Set(ByVal Value As Integer)
            ' Only the upper bound is capped: with Maximum 10, setting 15 stores 10 and the label
            ' reads "10/10".
            If Value > ProgressBar1.Maximum Then
                Value = ProgressBar1.Maximum
            End If

            ProgressBar1.Value = Value

            lblProgress.Text = CStr(Value) & "/" & CStr(Maximum)
        End Set
    End Property

    '初期化
    '   min: Minimumに対する値
    '   max: Maximumに対する値
    Sub Init(ByVal min As Integer, ByVal max As Integer)
        ' An error in any step is ignored and the remaining steps still run.
        On Error Resume Next
        Minimum = min
        Maximum = max
        ProgressValue = min
        Description = ""
        btnAbort.Enabled() = True
        Me.Cursor = Cursors.WaitCursor
    End Sub

    '中止されたとき、メインフォームから呼ばれる
    Sub Aborted()
        Me.Cursor = Cursors.Arrow
        Me.Close()
    End Sub

    Private Sub btnAbort_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAbort.Click
        '中止されたことをMainFormに伝える
        MainForm.RequestCancel()
        ' Stays disabled until the next Init, so each run sends one cancel request.
        btnAbort.Enabled() = False
    End Sub

End Class
