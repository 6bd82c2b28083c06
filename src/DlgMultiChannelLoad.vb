Imports System.IO

''' <summary>
''' Up to six files and, for each output channel R/G/B, the percentage each file gives to it and
''' the file whose level settings the channel takes. The caller composes the image. It also serves
''' as a plain holder of three names (FileName1..3) without ever being shown.
''' </summary>
Public Class DlgMultiChannelLoad

    Private txtFiles() As TextBox
    Private nudWeights(,) As NumericUpDown
    Private cboPriority() As ComboBox

    ''' <summary>Set by the caller ("RGB", "SHO", "HOO" or a tone string) before it reads FileName.</summary>
    Public Property RGBType As String = "RGB"

    Public Sub New()
        InitializeComponent()
        txtFiles = {txtFile1, txtFile2, txtFile3, txtFile4, txtFile5, txtFile6}
        nudWeights = New NumericUpDown(,) {
            {nudR1, nudR2, nudR3, nudR4, nudR5, nudR6},
            {nudG1, nudG2, nudG3, nudG4, nudG5, nudG6},
            {nudB1, nudB2, nudB3, nudB4, nudB5, nudB6}}
        cboPriority = {cboPriorityR, cboPriorityG, cboPriorityB}
        For Each c As ComboBox In cboPriority
            c.SelectedIndex = 0
        Next
    End Sub

    Public Property FileName1 As String
        Get
            Return FileName(0)
        End Get
        Set(value As String)
            txtFiles(0).Text = value
        End Set
    End Property

    Public Property FileName2 As String
        Get
            Return FileName(1)
        End Get
        Set(value As String)
            txtFiles(1).Text = value
        End Set
    End Property

    Public Property FileName3 As String
        Get
            Return FileName(2)
        End Get
        Set(value As String)
            txtFiles(2).Text = value
        End Set
    End Property

    ''' <summary>The file of slot 0..5, or "" for an empty or unknown slot.</summary>
    Public ReadOnly Property FileName(index As Integer) As String
        Get
            If index < 0 OrElse index >= txtFiles.Length Then Return ""
            Return txtFiles(index).Text.Trim
        End Get
    End Property

    ''' <summary>
    ''' The name of the composite: the first file's folder and base name with "_" and RGBType.
    ''' </summary>
    Public ReadOnly Property FileName() As String
        Get
            Dim tag As String = IIf(RGBType = "", "composite", RGBType)
            For Each i As Integer In UsedSlots()
                Dim f As String = FileName(i)
                Return Path.Combine(Path.GetDirectoryName(f), Path.GetFileNameWithoutExtension(f) & "_" & tag & ".tif")
            Next
            Return tag & ".tif"
        End Get
    End Property

    ''' <summary>The slots that hold a file name, in order: the caller loads exactly these.</summary>
    Private Function UsedSlots() As List(Of Integer)
        Dim lst As New List(Of Integer)
        For i As Integer = 0 To txtFiles.Length - 1
            If FileName(i) <> "" Then lst.Add(i)
        Next
        Return lst
    End Function

    ''' <summary>
    ''' The weights of output channel ch, one per file the caller loads (empty slots skipped, so
    ''' index k is the k-th named file), summing to 1. A channel whose weights are all 0 gives 0s.
    ''' </summary>
    Public Function NormalizedBlend(ch As Integer) As Double()
        Dim r(txtFiles.Length - 1) As Double
        Dim used As List(Of Integer) = UsedSlots()
        Dim sum As Double = 0
        For Each i As Integer In used
            sum += nudWeights(ch, i).Value
        Next
        If sum > 0 Then
            For k As Integer = 0 To used.Count - 1
                r(k) = nudWeights(ch, used(k)).Value / sum
            Next
        End If
        Return r
    End Function

    ''' <summary>
    ''' The file (in the same order as NormalizedBlend) whose levels output channel ch takes: the
    ''' chosen one when it is named and used by the channel, else the one with the largest weight.
    ''' </summary>
    Public Function PriorityBlendFileNum(ch As Integer) As Integer
        Dim used As List(Of Integer) = UsedSlots()
        Dim chosen As Integer = cboPriority(ch).SelectedIndex - 1
        Dim k As Integer = used.IndexOf(chosen)
        If k >= 0 AndAlso nudWeights(ch, chosen).Value > 0 Then Return k
        Dim best As Integer = 0
        For k = 1 To used.Count - 1
            If nudWeights(ch, used(k)).Value > nudWeights(ch, used(best)).Value Then best = k
        Next
        Return best
    End Function

    Private Sub txtFile_DragEnter(sender As Object, e As DragEventArgs) Handles txtFile1.DragEnter, txtFile2.DragEnter, txtFile3.DragEnter, txtFile4.DragEnter, txtFile5.DragEnter, txtFile6.DragEnter
        If e.Data.GetDataPresent(DataFormats.FileDrop) Then e.Effect = DragDropEffects.Copy
    End Sub

    ''' <summary>Several dropped files fill the slots from the one dropped on.</summary>
    Private Sub txtFile_DragDrop(sender As Object, e As DragEventArgs) Handles txtFile1.DragDrop, txtFile2.DragDrop, txtFile3.DragDrop, txtFile4.DragDrop, txtFile5.DragDrop, txtFile6.DragDrop
        Dim files() As String = e.Data.GetData(DataFormats.FileDrop)
        If files Is Nothing Then Exit Sub
        Dim idx As Integer = Array.IndexOf(txtFiles, sender)
        For Each f As String In files
            If idx >= txtFiles.Length Then Exit For
            txtFiles(idx).Text = f
            idx += 1
        Next
    End Sub

    Private Sub btnFile_Click(sender As Object, e As EventArgs) Handles btnFile1.Click, btnFile2.Click, btnFile3.Click, btnFile4.Click, btnFile5.Click, btnFile6.Click
        Dim idx As Integer = Array.IndexOf({btnFile1, btnFile2, btnFile3, btnFile4, btnFile5, btnFile6}, sender)
        Using dlg As New OpenFileDialog
            dlg.Filter = "画像ファイル|*.tif;*.tiff;*.fit;*.fits;*.fts;*.jpg;*.jpeg|すべてのファイル|*.*"
            If FileName(idx) <> "" Then dlg.FileName = FileName(idx)
            If dlg.ShowDialog(Me) = DialogResult.OK Then txtFiles(idx).Text = dlg.FileName
        End Using
    End Sub

    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click
        Dim used As List(Of Integer) = UsedSlots()
        Dim msg As String = ""
        If used.Count = 0 Then msg = "ファイルを指定してください。"
        For Each i As Integer In used
            If Not File.Exists(FileName(i)) Then msg &= FileName(i) & "が見つかりません。" & vbCrLf
        Next
        If msg <> "" Then
            MsgBox(msg, MsgBoxStyle.Exclamation)
            Me.DialogResult = DialogResult.None
        End If
    End Sub
End Class
