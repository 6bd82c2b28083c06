' A dialog that opens two TIFF files, shows each one's filter and colour mode, and presets
' percentage controls for how each source channel of each file feeds the output red, green and
' blue. The caller must call Init before showing the form or reading results, because every later
' member reads Tiff1 and Tiff2. GetBlendParameter turns the controls into a 2×3×3 factor array,
' which both Blend and FinalFileName rebuild on each use. A mono file uses only its first row of
' controls. The two buttons set OK or Cancel and hide the form, so the caller can still read its
' values afterwards.
Option Explicit On
Imports System.IO
Public Class frm2FileModeSelect
    ''' <summary>
    ''' Set by Init. It is Nothing when the file proved empty.
    ''' </summary>
    Public Tiff1 As cTiff
    Public Tiff2 As cTiff
    Public Result As Integer = 0
    ''' <summary>
    ''' Returns -1 if either file is missing or empty. Otherwise nothing is assigned, so the Integer
    ''' default 0 is returned. The first file is loaded before the second is checked, so a failed
    ''' second file still leaves Tiff1 set.
    ''' </summary>
    Public Function Init(ByVal fn1 As String, ByVal fn2 As String) As Integer
        If IO.File.Exists(fn1) Then
            Tiff1 = New cTiff(fn1, True, True)
            ' An unreadable file is handed back as Nothing, which the caller tests.
            If Tiff1.IsEmpty Then Tiff1 = Nothing : Init = -1 : Exit Function
        Else
            Init = -1
            Exit Function
        End If
        If IO.File.Exists(fn2) Then
            Tiff2 = New cTiff(fn2, True, True)
            If Tiff2.IsEmpty Then Tiff2 = Nothing : Init = -1 : Exit Function
        Else
            Init = -1
            Exit Function
        End If
        ' The label shows the base name, the filter or dashes when it is blank, and "Color" for 3
        ' samples per pixel, otherwise "Monochrome".
        If Tiff1.FileName <> "" Then
            Me.lblFilename1.Text = String.Format("{0}{1}        Filter:{2}         <{3}>", Path.GetFileName(Tiff1.FileName), vbCrLf, _
            IIf(Tiff1.Filter = "", "-----", Tiff1.Filter), _
            IIf(Tiff1.SamplesPerPixel = 3, "Color", "Monochrome"))
        End If
        If Tiff2.FileName <> "" Then
            Me.lblFilename2.Text = String.Format("{0}{1}        Filter:{2}        <{3}>", Path.GetFileName(Tiff2.FileName), vbCrLf, _
            IIf(Tiff2.Filter = "", "-----", Tiff2.Filter), _
            IIf(Tiff2.SamplesPerPixel = 3, "Color", "Monochrome"))
        End If
        '
        'ブレンド面の設定
        '
        If Tiff1.SamplesPerPixel = 1 Then
            ' For a mono file only the R row applies. The arrow replaces its source label and the
            ' G and B rows are hidden. GetBlendParameter also leaves those rows zero.
            Me.lblSrcR1.Text = "→"
            Me.lblSrcG1.Visible = False
            Me.nudGR1.Visible = False
            Me.lblGR1.Visible = False
            Me.nudGG1.Visible = False
            Me.lblGG1.Visible = False
            Me.nudGB1.Visible = False
            Me.lblGB1.Visible = False
            Me.lblSrcB1.Visible = False
            Me.nudBR1.Visible = False
            Me.lblBR1.Visible = False
            Me.nudBG1.Visible = False
            Me.lblBG1.Visible = False
            Me.nudBB1.Visible = False
            Me.lblBB1.Visible = False
        End If
        If Tiff2.SamplesPerPixel = 1 Then
            Me.lblSrcR2.Text = "→"
            Me.lblSrcG2.Visible = False
            Me.nudGR2.Visible = False
            Me.lblGR2.Visible = False
            Me.nudGG2.Visible = False
            Me.lblGG2.Visible = False
            Me.nudGB2.Visible = False
            Me.lblGB2.Visible = False
            Me.lblSrcB2.Visible = False
            Me.nudBR2.Visible = False
            Me.lblBR2.Visible = False
            Me.nudBG2.Visible = False
            Me.lblBG2.Visible = False
            Me.nudBB2.Visible = False
            Me.lblBB2.Visible = False
        End If
        '
        If Tiff1.SamplesPerPixel = 1 And Tiff1.Filter.ToUpper.StartsWith("H") Then
            ' The filter test is case-insensitive through ToUpper. When file 1 qualifies as mono
            ' "H…", file 2 is only checked for "O…" and never for "H…". In that case the O file's
            ' single row goes to output green and blue.
            nudRR1.Value = 100
            If Tiff2.SamplesPerPixel = 1 And Tiff2.Filter.ToUpper.StartsWith("O") Then
                nudRG2.Value = 100  '側光を混ぜる
                nudRB2.Value = 100
            End If
        ElseIf Tiff2.SamplesPerPixel = 1 And Tiff2.Filter.ToUpper.StartsWith("H") Then
            nudRR2.Value = 100
            If Tiff1.SamplesPerPixel = 1 And Tiff1.Filter.ToUpper.StartsWith("O") Then
                nudRG1.Value = 100  '側光を混ぜる
                nudRB1.Value = 100
            End If
        End If
        '
        If Tiff1.SamplesPerPixel = 3 And Tiff2.SamplesPerPixel = 3 Then
            ' With two colour files, the digits in the filter text decide the mapping. For
            ' example, with "…1" for file 1 and "…2" for file 2, file 1's red goes 100% to output
            ' green and file 2's red 100% to output red. Each file's G and B go 50% into output
            ' blue. If neither order matches, the controls keep their current values.
            If Tiff1.Filter.Contains("1") And Tiff2.Filter.Contains("2") Then   'ナローバンドどおし
                'R1チャンネルがG2チャンネルになる
                '
                nudRR1.Value = 0
                nudRG1.Value = 100
                nudRB1.Value = 0

                nudGR1.Value = 0
                nudGG1.Value = 0
                nudGB1.Value = 50

                nudBR1.Value = 0
                nudBG1.Value = 0
                nudBB1.Value = 50

                nudRR2.Value = 100
                nudRG2.Value = 0
                nudRB2.Value = 0

                nudGR2.Value = 0
                nudGG2.Value = 0
                nudGB2.Value = 50

                nudBR2.Value = 0
                nudBG2.Value = 0
                nudBB2.Value = 50
            ElseIf Tiff2.Filter.Contains("1") And Tiff1.Filter.Contains("2") Then
                ' This is the mirrored case, where file 2 carries the "1" filter, so file 1's red
                ' goes to output red and file 2's red goes to output green.
                nudRR1.Value = 100
                nudRG1.Value = 0
                nudRB1.Value = 0

                nudGR1.Value = 0
                nudGG1.Value = 0
                nudGB1.Value = 50

                nudBR1.Value = 0
                nudBG1.Value = 0
                nudBB1.Value = 50

                nudRR2.Value = 0
                nudRG2.Value = 100
                nudRB2.Value = 0

                nudGR2.Value = 0
                nudGG2.Value = 0
                nudGB2.Value = 50

                nudBR2.Value = 0
                nudBG2.Value = 0
                nudBB2.Value = 50
            End If
        End If
        ' A product of 3 means one file has 1 sample and the other has 3 (1×3). The colour file's
        ' red goes to green and its G and B go half each to blue, while the mono file's row goes
        ' to red. This runs after the mono presets above and overrides the rows it sets.
        If Tiff1.SamplesPerPixel * Tiff2.SamplesPerPixel = 3 Then
            If Tiff1.SamplesPerPixel = 3 Then
                nudRR1.Value = 0
                nudRG1.Value = 100
                nudRB1.Value = 0

                nudGR1.Value = 0
                nudGG1.Value = 0
                nudGB1.Value = 50

                nudBR1.Value = 0
                nudBG1.Value = 0
                nudBB1.Value = 50

                nudRR2.Value = 100
                nudRG2.Value = 0
                nudRB2.Value = 0
            Else
                ' Here Tiff1 is the mono file, so its single row goes to output red.
                nudRR1.Value = 100
                nudRG1.Value = 0
                nudRB1.Value = 0

                nudRR2.Value = 0
                nudRG2.Value = 100
                nudRB2.Value = 0

                nudGR2.Value = 0
                nudGG2.Value = 0
                nudGB2.Value = 50

                nudBR2.Value = 0
                nudBG2.Value = 0
                nudBB2.Value = 50
            End If
        End If
    End Function
    ''' <summary>
    ''' Indices are (file, source channel, output channel), and each control percentage is divided
    ''' by 100, so 50 becomes 0.5. A new array is built on every call. For a mono file the G and B
    ''' source rows stay 0 even if hidden controls hold values.
    ''' </summary>
    Public Function GetBlendParameter() As Double(,,)
        Dim r(1, 2, 2) As Double
        '
        r(0, 0, 0) = nudRR1.Value / 100
        r(0, 0, 1) = nudRG1.Value / 100
        r(0, 0, 2) = nudRB1.Value / 100
        If Tiff1.SamplesPerPixel > 1 Then
            r(0, 1, 0) = nudGR1.Value / 100
            r(0, 1, 1) = nudGG1.Value / 100
            r(0, 1, 2) = nudGB1.Value / 100
            r(0, 2, 0) = nudBR1.Value / 100
            r(0, 2, 1) = nudBG1.Value / 100
            r(0, 2, 2) = nudBB1.Value / 100
        End If
        '
        r(1, 0, 0) = nudRR2.Value / 100
        r(1, 0, 1) = nudRG2.Value / 100
        r(1, 0, 2) = nudRB2.Value / 100
        If Tiff2.SamplesPerPixel > 1 Then
            r(1, 1, 0) = nudGR2.Value / 100
            r(1, 1, 1) = nudGG2.Value / 100
            r(1, 1, 2) = nudGB2.Value / 100
            r(1, 2, 0) = nudBR2.Value / 100
            r(1, 2, 1) = nudBG2.Value / 100
            r(1, 2, 2) = nudBB2.Value / 100
        End If
        Return r
    End Function

    ''' <summary>The blend factor of (file 0..1, source channel 0..2, output channel 0..2).</summary>
    Public ReadOnly Property Blend(file As Integer, srcCh As Integer, dstCh As Integer) As Double
        Get
            ' The whole array is rebuilt for each access.
            Return GetBlendParameter()(file, srcCh, dstCh)
        End Get
    End Property

    ''' <summary>
    ''' The name of the composite: both base names in the first file's folder, followed by the
    ''' tone (one filter letter per output channel, from the file that gives it most) when both
    ''' filters are chosen.
    ''' </summary>
    Public ReadOnly Property FinalFileName As String
        Get
            Dim name As String = Path.GetFileNameWithoutExtension(Tiff1.FileName) & "_" & Path.GetFileNameWithoutExtension(Tiff2.FileName)
            Dim filters() As String = {cboFIlter1.Text, cboFIlter2.Text}
            ' The tone part is added only when both filter combos have text. For each output
            ' channel, each file's contributions are summed. If both sums are zero the channel
            ' gets "x"; otherwise it gets the first letter of the filter of the larger
            ' contributor. Example: file 1 "OIII" with row {0,1,1} and file 2 "Ha" with row
            ' {1,0,0} give "HOO", so "a.tif" and "b.tif" become "a_b_HOO.tif".
            If filters(0) <> "" And filters(1) <> "" Then
                Dim b(,,) As Double = GetBlendParameter()
                Dim tone As String = ""
                For dst As Integer = 0 To 2
                    Dim sum(1) As Double
                    For f As Integer = 0 To 1
                        For src As Integer = 0 To 2
                            sum(f) += b(f, src, dst)
                        Next
                    Next
                    If sum(0) = 0 And sum(1) = 0 Then
                        tone &= "x"
                    Else
                        ' On equal sums, file 1's filter letter is used.
                        tone &= filters(IIf(sum(1) > sum(0), 1, 0)).Substring(0, 1)
                    End If
                Next
                name &= "_" & tone
            End If
            ' The result lies in the folder of the first file.
            Return Path.Combine(Path.GetDirectoryName(Tiff1.FileName), name & ".tif")
        End Get
    End Property

    ''' <summary>
    ''' Choosing the filter of a mono file sets its row: Hα and SII go to R, OIII to G and B.
    ''' </summary>
    Private Sub cboFIlter_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboFIlter1.SelectedIndexChanged, cboFIlter2.SelectedIndexChanged
        ' The sender picks the file and its R row. Colour files and unloaded files are left
        ' untouched.
        Dim t As cTiff = IIf(sender Is cboFIlter1, Tiff1, Tiff2)
        If t Is Nothing OrElse t.SamplesPerPixel <> 1 Then Exit Sub
        Dim row() As NumericUpDown = IIf(sender Is cboFIlter1, New NumericUpDown() {nudRR1, nudRG1, nudRB1}, New NumericUpDown() {nudRR2, nudRG2, nudRB2})
        Dim v() As Integer
        ' Only the exact texts "Ha", "SII" and "OIII" change the row. Any other text exits and
        ' keeps the current values.
        Select Case CType(sender, ComboBox).Text
            Case "Ha", "SII"
                v = {100, 0, 0}
            Case "OIII"
                v = {0, 100, 100}
            Case Else
                Exit Sub
        End Select
        For i As Integer = 0 To 2
            row(i).Value = v(i)
        Next
    End Sub

    Private Sub frm2FileModeSelect_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Off Windows (Mono) a right-aligned NumericUpDown shows only its first digit, so the
        ' percentages are left-aligned there.
        If Environment.OSVersion.Platform <> PlatformID.Win32NT Then
            For Each nud As NumericUpDown In Controls.OfType(Of NumericUpDown)()
                nud.TextAlign = HorizontalAlignment.Left
            Next
        End If
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        ' Hide keeps the form and its fields alive, so the caller can still read Blend and
        ' FinalFileName.
        Me.DialogResult = DialogResult.OK
        Me.Hide()
    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        ' The values stay readable after Cancel too; the caller tells the two apart by
        ' DialogResult.
        Me.DialogResult = DialogResult.Cancel
        Me.Hide()
    End Sub
End Class
