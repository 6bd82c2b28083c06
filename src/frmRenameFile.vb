''' <summary>
''' Renames the files of a folder to a name with a sequence number (その他 ▸ ファイル名連番一括変更).
''' The files are taken in name order; each keeps its extension. The folder is kept in
''' My.Settings.FileRename.
''' </summary>
Public Class frmRenameFile

    Private Sub frmRenameFile_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.txtFolder.Text = My.Settings.FileRename
        RefreshList()
    End Sub

    Private Sub frmRenameFile_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        My.Settings.FileRename = Me.txtFolder.Text
        My.Settings.Save()
    End Sub

    ''' <summary>
    ''' The files to rename, in name order, each with its new full path.
    ''' </summary>
    Friend Function MakeRenameList() As List(Of KeyValuePair(Of String, String))
        Dim list As New List(Of KeyValuePair(Of String, String))
        Dim folder = Me.txtFolder.Text
        If folder = "" OrElse Not IO.Directory.Exists(folder) Then Return list

        Dim pattern = IIf(Me.txtPattern.Text.Trim = "", "*.*", Me.txtPattern.Text.Trim)
        Dim files = IO.Directory.GetFiles(folder, pattern)
        Array.Sort(files, StringComparer.OrdinalIgnoreCase)

        Dim number = CInt(Me.nudStart.Value)
        Dim format = New String("0"c, CInt(Me.nudDigits.Value))
        For Each f In files
            Dim newName = IO.Path.Combine(folder, Me.txtBaseName.Text & number.ToString(format) & IO.Path.GetExtension(f))
            list.Add(New KeyValuePair(Of String, String)(f, newName))
            number += 1
        Next
        Return list
    End Function

    Private Sub RefreshList()
        Me.lvFiles.BeginUpdate()
        Me.lvFiles.Items.Clear()
        For Each pair In MakeRenameList()
            Me.lvFiles.Items.Add(New ListViewItem({IO.Path.GetFileName(pair.Key), IO.Path.GetFileName(pair.Value)}))
        Next
        Me.lvFiles.EndUpdate()
    End Sub

    ''' <summary>
    ''' Renames the listed files and returns how many were renamed. Nothing is renamed when a new
    ''' name belongs to a file outside the list; the message is returned in errorMessage.
    ''' </summary>
    Friend Function RenameFiles(ByRef errorMessage As String) As Integer
        errorMessage = ""
        Dim list = MakeRenameList()
        Dim sources As New HashSet(Of String)(list.Select(Function(p) p.Key), StringComparer.OrdinalIgnoreCase)
        For Each pair In list
            If IO.File.Exists(pair.Value) AndAlso Not sources.Contains(pair.Value) Then
                errorMessage = IO.Path.GetFileName(pair.Value) & " が既に存在します。"
                Return 0
            End If
        Next

        ' Every file first gets a temporary name, so a new name may be the old name of another
        ' file in the list.
        Dim temps As New List(Of String)
        For Each pair In list
            Dim tmp = pair.Key & "." & Guid.NewGuid.ToString("N") & ".tmp"
            IO.File.Move(pair.Key, tmp)
            temps.Add(tmp)
        Next
        For i As Integer = 0 To list.Count - 1
            IO.File.Move(temps(i), list(i).Value)
        Next
        Return list.Count
    End Function

    Private Sub btnRename_Click(sender As Object, e As EventArgs) Handles btnRename.Click
        Dim msg As String = ""
        Try
            Dim n = RenameFiles(msg)
            If msg = "" Then
                My.Settings.FileRename = Me.txtFolder.Text
                MsgBox(n & "個のファイル名を変更しました。")
            Else
                MsgBox(msg & vbCrLf & "ファイル名は変更されませんでした。")
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
        RefreshList()
    End Sub

    Private Sub btnRefFolder_Click(sender As Object, e As EventArgs) Handles btnRefFolder.Click
        Me.FolderBrowserDialog1.SelectedPath = Me.txtFolder.Text
        If Me.FolderBrowserDialog1.ShowDialog() = DialogResult.OK Then
            Me.txtFolder.Text = Me.FolderBrowserDialog1.SelectedPath
        End If
    End Sub

    Private Sub Inputs_Changed(sender As Object, e As EventArgs) Handles txtFolder.TextChanged, txtPattern.TextChanged, txtBaseName.TextChanged, nudStart.ValueChanged, nudDigits.ValueChanged
        RefreshList()
    End Sub

    Private Sub btnClose_Click(sender As Object, e As EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub
End Class
