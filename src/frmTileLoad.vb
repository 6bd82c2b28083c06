Imports System.IO

''' <summary>
''' Arranges files in a mosX × mosY grid for the mosaic load. Used as the default instance, so
''' the grid stays between uses. The caller loads, rotates and joins the tiles.
''' </summary>
Public Class frmTileLoad

    Public ReadOnly Property mosX As Integer
        Get
            Return CInt(nudMosX.Value)
        End Get
    End Property

    Public ReadOnly Property mosY As Integer
        Get
            Return CInt(nudMosY.Value)
        End Get
    End Property

    ''' <summary>The file of tile (x, y) as a full path, or "" for an empty cell.</summary>
    Public Property Item(x As Integer, y As Integer) As String
        Get
            If x < 0 OrElse y < 0 OrElse x >= dgvFiles.ColumnCount OrElse y >= dgvFiles.RowCount Then Return ""
            Dim v As Object = dgvFiles.Rows(y).Cells(x).Value
            If v Is Nothing Then Return ""
            Return CStr(v).Trim
        End Get
        Set(value As String)
            dgvFiles.Rows(y).Cells(x).Value = value
        End Set
    End Property

    ''' <summary>Rotation applied to every tile: 0, 90, 180 or 270.</summary>
    Public ReadOnly Property Rotation As Integer
        Get
            Return CInt(Val(cboRotation.Text))
        End Get
    End Property

    ''' <summary>
    ''' 0 = no automatic FITS base level, 1 = automatic base level per tile, 2 = none, then the
    ''' tiles' initial base levels averaged and applied alike.
    ''' </summary>
    Public ReadOnly Property FitsNormalize As Integer
        Get
            Return cboFitsNormalize.SelectedIndex
        End Get
    End Property

    ''' <summary>
    ''' The panel name of the mosaic: the typed name (in the first tile's folder when it has no
    ''' folder of its own), or the first tile's name with "_mosaic".
    ''' </summary>
    Public ReadOnly Property MosaicFileName As String
        Get
            Dim first As String = ""
            For y As Integer = 0 To mosY - 1
                For x As Integer = 0 To mosX - 1
                    If first = "" Then first = Item(x, y)
                Next
            Next
            Dim dir As String = ""
            If first <> "" Then dir = Path.GetDirectoryName(first)
            Dim name As String = txtMosaicFileName.Text.Trim
            If name = "" Then
                If first = "" Then Return "mosaic.tif"
                Return Path.Combine(dir, Path.GetFileNameWithoutExtension(first) & "_mosaic.tif")
            End If
            If Path.IsPathRooted(name) Then Return name
            Return Path.Combine(dir, name)
        End Get
    End Property

    Public Sub New()
        InitializeComponent()
        cboRotation.SelectedIndex = 0
        cboFitsNormalize.SelectedIndex = 0
        RebuildGrid()
    End Sub

    ''' <summary>Resizes the grid to mosX × mosY, keeping the names of cells that remain.</summary>
    Private Sub RebuildGrid()
        ' The up-downs pass through 0 while InitializeComponent sets their range.
        If mosX < 1 OrElse mosY < 1 Then Exit Sub
        Dim old(dgvFiles.ColumnCount - 1, dgvFiles.RowCount - 1) As String
        For y As Integer = 0 To dgvFiles.RowCount - 1
            For x As Integer = 0 To dgvFiles.ColumnCount - 1
                old(x, y) = Item(x, y)
            Next
        Next
        Dim oldX As Integer = dgvFiles.ColumnCount
        Dim oldY As Integer = dgvFiles.RowCount

        dgvFiles.Rows.Clear()
        dgvFiles.Columns.Clear()
        For x As Integer = 0 To mosX - 1
            Dim col As New DataGridViewTextBoxColumn
            col.HeaderText = (x + 1).ToString
            col.SortMode = DataGridViewColumnSortMode.NotSortable
            col.Width = Math.Max(80, (dgvFiles.ClientSize.Width - dgvFiles.RowHeadersWidth - 4) \ mosX)
            dgvFiles.Columns.Add(col)
        Next
        dgvFiles.RowCount = mosY
        For y As Integer = 0 To mosY - 1
            dgvFiles.Rows(y).HeaderCell.Value = (y + 1).ToString
            For x As Integer = 0 To mosX - 1
                If x < oldX AndAlso y < oldY Then Item(x, y) = old(x, y)
            Next
        Next
    End Sub

    Private Sub nudMos_ValueChanged(sender As Object, e As EventArgs) Handles nudMosX.ValueChanged, nudMosY.ValueChanged
        RebuildGrid()
    End Sub

    Private Sub dgvFiles_DragEnter(sender As Object, e As DragEventArgs) Handles dgvFiles.DragEnter
        If e.Data.GetDataPresent(DataFormats.FileDrop) Then e.Effect = DragDropEffects.Copy
    End Sub

    ''' <summary>
    ''' Dropped files fill the cells from the one under the mouse (or the first cell), row by row.
    ''' </summary>
    Private Sub dgvFiles_DragDrop(sender As Object, e As DragEventArgs) Handles dgvFiles.DragDrop
        Dim files() As String = e.Data.GetData(DataFormats.FileDrop)
        If files Is Nothing Then Exit Sub
        Dim pt As Point = dgvFiles.PointToClient(New Point(e.X, e.Y))
        Dim hit As DataGridView.HitTestInfo = dgvFiles.HitTest(pt.X, pt.Y)
        Dim idx As Integer = 0
        If hit.ColumnIndex >= 0 AndAlso hit.RowIndex >= 0 Then idx = hit.RowIndex * mosX + hit.ColumnIndex
        For Each f As String In files
            If idx >= mosX * mosY Then Exit For
            Item(idx Mod mosX, idx \ mosX) = f
            idx += 1
        Next
    End Sub

    Private Sub dgvFiles_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgvFiles.CellDoubleClick
        If e.ColumnIndex < 0 OrElse e.RowIndex < 0 Then Exit Sub
        Using dlg As New OpenFileDialog
            dlg.Filter = "画像ファイル|*.tif;*.tiff;*.fit;*.fits;*.fts;*.jpg;*.jpeg|すべてのファイル|*.*"
            Dim cur As String = Item(e.ColumnIndex, e.RowIndex)
            If cur <> "" Then dlg.FileName = cur
            If dlg.ShowDialog(Me) = DialogResult.OK Then Item(e.ColumnIndex, e.RowIndex) = dlg.FileName
        End Using
    End Sub

    Private Sub dgvFiles_KeyDown(sender As Object, e As KeyEventArgs) Handles dgvFiles.KeyDown
        If e.KeyCode = Keys.Delete Then
            For Each c As DataGridViewCell In dgvFiles.SelectedCells
                c.Value = ""
            Next
            e.Handled = True
        End If
    End Sub

    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click
        ' The caller reads every cell; at least one must name an existing file.
        dgvFiles.EndEdit()
        For y As Integer = 0 To mosY - 1
            For x As Integer = 0 To mosX - 1
                If Item(x, y) <> "" AndAlso File.Exists(Item(x, y)) Then Exit Sub
            Next
        Next
        MsgBox("画像ファイルを指定してください。", MsgBoxStyle.Exclamation)
        Me.DialogResult = DialogResult.None
    End Sub
End Class
