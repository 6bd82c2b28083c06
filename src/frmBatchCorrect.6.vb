Partial Public Class frmBatchCorrect
    Inherits System.Windows.Forms.Form

#Region "ログ"
    ''' <summary>
    ''' Appends text to rtxLog in the current log colour. A colour given here stays the log colour
    ''' for later calls that give none (as frmDebug.Write).
    ''' </summary>
    Private Sub Log(ByVal text As String)
        Log(text, logTextColor)
    End Sub

    Private Sub Log(ByVal text As String, ByVal col As Color)
        logTextColor = col
        rtxLog.SelectionStart = rtxLog.TextLength
        rtxLog.SelectionLength = 0
        rtxLog.SelectionColor = col
        rtxLog.SelectedText = text
        ' The batch runs on the UI thread: show the progress at once.
        rtxLog.ScrollToCaret()
        rtxLog.Update()
    End Sub

    Private Sub LogLn(ByVal text As String)
        Log(text & vbCrLf)
    End Sub

    Private Sub LogLn(ByVal text As String, ByVal col As Color)
        Log(text & vbCrLf, col)
    End Sub
#End Region

#Region "ファイルリスト"
    ''' <summary>
    ''' Adds the files to a list with the eight columns: name, full path, filter, size,
    ''' temperature, exposure, type and correction. The values come from a header-only read; a
    ''' file that cannot be read is still listed (btnExecute reports it). Nothing adds nothing, and
    ''' a path already in the list is not added again.
    ''' </summary>
    Friend Sub ListView_AddFiles(ByVal files() As String, ByVal target As Object)
        If files Is Nothing Or target Is Nothing Then Exit Sub
        Dim lv As ListView = CType(target, ListView)
        For Each f As String In files
            If f Is Nothing OrElse f = "" Then Continue For
            Dim listed As Boolean = False
            For Each lvi As ListViewItem In lv.Items
                If lvi.SubItems(1).Text = f Then
                    listed = True
                    Exit For
                End If
            Next
            If listed Then Continue For

            Dim filter As String = ""
            Dim imageSize As String = ""
            Dim temp As String = ""
            Dim exposure As String = ""
            Dim imageType As String = ""
            Try
                Dim t As New cTiff(f, False, True)
                If Not t.IsEmpty Then
                    filter = t.Filter
                    imageSize = t.Width.ToString & "×" & t.Height.ToString
                    temp = t.SensorTemp
                    exposure = t.ExposureSeconds
                    imageType = t.ImageType
                End If
            Catch ex As Exception
            End Try
            Dim item As New ListViewItem(IO.Path.GetFileName(f.Replace("\", "/")))
            item.SubItems.Add(f)
            item.SubItems.Add(filter)
            item.SubItems.Add(imageSize)
            item.SubItems.Add(temp)
            item.SubItems.Add(exposure)
            item.SubItems.Add(imageType)
            item.SubItems.Add("")
            lv.Items.Add(item)
        Next
    End Sub

    Private Function GetFileList(ByVal lv As ListView) As List(Of String)
        Dim list As New List(Of String)
        For Each lvi As ListViewItem In lv.Items
            list.Add(lvi.SubItems(1).Text)
        Next
        Return list
    End Function

    ''' <summary>
    ''' Hands every list's paths to Calibration, which keeps the frames still listed and reads the
    ''' headers of new ones. The checkboxes decide later which kinds are applied.
    ''' </summary>
    Private Sub RefreshCalibrationFiles()
        Calibration.RefreshBiasList(GetFileList(lvBias))
        Calibration.RefreshDarkList(GetFileList(lvDark))
        Calibration.RefreshFlatList(GetFileList(lvFlat))
        Calibration.RefreshShadingList(GetFileList(lvShading))
        Calibration.RefreshLightList(GetFileList(lvLight))
    End Sub

    ''' <summary>
    ''' The list's full paths joined by tabs, as LoadAllSettings splits them; "" for an empty list.
    ''' </summary>
    Private Function GetSerializeFileList(ByVal lv As ListView) As String
        Return String.Join(vbTab, GetFileList(lv).ToArray)
    End Function

    ''' <summary>
    ''' The list that a button named ...0 to ...4 stands beside: bias, dark, flat, shading, light.
    ''' </summary>
    Private Function ListOfButton(ByVal sender As Object) As ListView
        Select Case CType(sender, Control).Name.Substring(CType(sender, Control).Name.Length - 1)
            Case "0"
                Return lvBias
            Case "1"
                Return lvDark
            Case "2"
                Return lvFlat
            Case "3"
                Return lvShading
            Case Else
                Return lvLight
        End Select
    End Function

    Private Sub btnAdd_Click(sender As Object, e As EventArgs) Handles btnAdd0.Click, btnAdd1.Click, btnAdd2.Click, btnAdd3.Click, btnAdd4.Click
        Dim lv As ListView = ListOfButton(sender)
        OpenFileDialog1.FileName = ""
        OpenFileDialog1.Filter =
            "画像ファイル|*.tif;*.tiff;*.fts;*.fit;*.fits;*.jpg" &
            "|TIFF画像ファイル(*.tif)|*.tif;*.tiff" &
            "|FITS画像ファイル(*.fts)|*.fts;*.fit;*.fits" &
            "|すべてのファイル(*.*)|*.*"
        OpenFileDialog1.FilterIndex = 1
        OpenFileDialog1.Multiselect = True
        If InitialDirectory <> "" Then OpenFileDialog1.InitialDirectory = InitialDirectory
        If OpenFileDialog1.ShowDialog() = DialogResult.OK Then
            InitialDirectory = IO.Path.GetDirectoryName(OpenFileDialog1.FileNames(0))
            ListView_AddFiles(OpenFileDialog1.FileNames, lv)
            RefreshCalibrationFiles()
        End If
    End Sub

    Private Sub btnSelectAll_Click(sender As Object, e As EventArgs) Handles btnSelectAll0.Click, btnSelectAll1.Click, btnSelectAll2.Click, btnSelectAll3.Click, btnSelectAll4.Click
        Dim lv As ListView = ListOfButton(sender)
        For Each lvi As ListViewItem In lv.Items
            lvi.Selected = True
        Next
        lv.Focus()
        RefreshCalibrationFiles()
    End Sub

    Private Sub btnClear_Click(sender As Object, e As EventArgs) Handles btnClear0.Click, btnClear1.Click, btnClear2.Click, btnClear3.Click, btnClear4.Click
        ListOfButton(sender).Items.Clear()
        RefreshCalibrationFiles()
    End Sub

    Private Sub lv_DragEnter(sender As Object, e As DragEventArgs) Handles lvBias.DragEnter, lvDark.DragEnter, lvFlat.DragEnter, lvShading.DragEnter, lvLight.DragEnter
        If e.Data.GetDataPresent(DataFormats.FileDrop) Then
            Dim ary() As String = CType(e.Data.GetData(DataFormats.FileDrop), String())
            ' Only existing files are accepted; a folder among them refuses the drop.
            For Each f In ary
                If Not IO.File.Exists(f) Then Exit Sub
            Next
            e.Effect = DragDropEffects.Copy
        End If
    End Sub

    ''' <summary>
    ''' Dropped files go through ContextMenuStripDrop (clear and add, add, make a shading file),
    ''' whose handlers read the DragDropInfo in its Tag.
    ''' </summary>
    Private Sub lv_DragDrop(sender As Object, e As DragEventArgs) Handles lvBias.DragDrop, lvDark.DragDrop, lvFlat.DragDrop, lvShading.DragDrop, lvLight.DragDrop
        If Not e.Data.GetDataPresent(DataFormats.FileDrop) Then Exit Sub
        Dim files() As String = CType(e.Data.GetData(DataFormats.FileDrop), String())
        ContextMenuStripDrop.Tag = New DragDropInfo(sender, files)
        tsmMakeShading.Visible = (sender Is lvShading)
        ContextMenuStripDrop.Show(Cursor.Position)
    End Sub

    Private Sub txtOutputFolder_DragEnter(sender As Object, e As DragEventArgs) Handles txtOutputFolder.DragEnter
        If e.Data.GetDataPresent(DataFormats.FileDrop) Then
            Dim ary() As String = CType(e.Data.GetData(DataFormats.FileDrop), String())
            If ary.Length = 1 AndAlso IO.Directory.Exists(ary(0)) Then e.Effect = DragDropEffects.Copy
        End If
    End Sub

    Private Sub txtOutputFolder_DragDrop(sender As Object, e As DragEventArgs) Handles txtOutputFolder.DragDrop
        Dim ary() As String = CType(e.Data.GetData(DataFormats.FileDrop), String())
        If ary IsNot Nothing AndAlso ary.Length > 0 Then txtOutputFolder.Text = ary(0)
    End Sub
#End Region

#Region "シェーディングファイル作成"
    ''' <summary>
    ''' Opens the shading maker for this light frame. A shading file written there is added to the
    ''' shading list.
    ''' </summary>
    Private Sub OpenMakeShadingFile(ByVal path As String)
        LastTargetFilename = path
        If MakeShadingFile Is Nothing OrElse MakeShadingFile.IsDisposed Then MakeShadingFile = New frmMakeShadingFile
        MakeShadingFile.TargetFilename = path
        If MakeShadingFile.ShowDialog(Me) = DialogResult.OK AndAlso MakeShadingFile.ShadingFilename <> "" Then
            ListView_AddFiles({MakeShadingFile.ShadingFilename}, lvShading)
            RefreshCalibrationFiles()
        End If
    End Sub

    Private Sub btnMakeShading_Click(sender As Object, e As EventArgs) Handles btnMakeShading.Click
        Dim path As String = ""
        If lvLight.SelectedItems.Count > 0 Then
            path = lvLight.SelectedItems(0).SubItems(1).Text
        ElseIf lvLight.Items.Count > 0 Then
            path = lvLight.Items(0).SubItems(1).Text
        Else
            OpenFileDialog1.FileName = ""
            OpenFileDialog1.Filter = "画像ファイル|*.tif;*.tiff;*.fts;*.fit;*.fits|すべてのファイル(*.*)|*.*"
            OpenFileDialog1.Multiselect = False
            If LastTargetFilename <> "" Then OpenFileDialog1.InitialDirectory = IO.Path.GetDirectoryName(LastTargetFilename)
            If OpenFileDialog1.ShowDialog() <> DialogResult.OK Then Exit Sub
            path = OpenFileDialog1.FileName
        End If
        OpenMakeShadingFile(path)
    End Sub
#End Region

#Region "フォルダ参照"
    Private Sub btnRefOutputFolder_Click(sender As Object, e As EventArgs) Handles btnRefOutputFolder.Click
        FolderBrowserDialog1.SelectedPath = txtOutputFolder.Text
        If FolderBrowserDialog1.ShowDialog() = DialogResult.OK Then
            txtOutputFolder.Text = FolderBrowserDialog1.SelectedPath
        End If
    End Sub

    Private Sub btnRefWatchFolder_Click(sender As Object, e As EventArgs) Handles btnRefWatchFolder.Click
        FolderBrowserDialog1.SelectedPath = txtWatchFolder.Text
        If FolderBrowserDialog1.ShowDialog() = DialogResult.OK Then
            txtWatchFolder.Text = FolderBrowserDialog1.SelectedPath
        End If
    End Sub
#End Region

#Region "フォームのロードとクローズ"
    ''' <summary>
    ''' Restores the last settings and lists, then fills the preset box from the preset files. The
    ''' saved preset is re-selected without applying it, so the restored lists stay.
    ''' </summary>
    Private Sub frmBatchCorrect_Load(sender As Object, e As EventArgs) Handles Me.Load
        AbortButton.Visible = False
        ProgressBar1.Visible = False
        LoadAllSettings()
        EnableAllControls()

        PresetList.Clear()
        cboPreset.Items.Clear()
        Try
            Dim files() As String = IO.Directory.GetFiles(BatchCalibrationPresetClass.PresetDataFolder, "*.xml")
            Array.Sort(files)
            For Each f In files
                Dim p As New BatchCalibrationPresetClass
                p.LoadFromFile(f)
                PresetList.Add(p)
                cboPreset.Items.Add(p.PresetName)
            Next
        Catch ex As Exception
            LogLn("プリセットを読み込めません: " & ex.Message, Color.Red)
        End Try
        Dim index As Integer = cboPreset.Items.IndexOf(My.Settings.BatchCalibrationPresetName)
        If index >= 0 Then
            RemoveHandler cboPreset.SelectedIndexChanged, AddressOf cboPreset_SelectedIndexChanged
            cboPreset.SelectedIndex = index
            SelectedPresetIndex = index
            AddHandler cboPreset.SelectedIndexChanged, AddressOf cboPreset_SelectedIndexChanged
        End If
    End Sub

    Private Sub frmBatchCorrect_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ' A running batch is asked to stop instead of closing under it.
        If AbortButton.Visible Then
            AbortRequest = True
            e.Cancel = True
            Exit Sub
        End If
        Timer1.Enabled = False
        SaveAllSettings()
        SaveAllPreset()
    End Sub
#End Region

End Class
