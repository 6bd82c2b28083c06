Imports System.IO

''' <summary>
''' Names the files of a split save. Mode 0 (RGB split) gives one name per channel through
''' Item(channel), Mode 1 (tile split) gives DivX × DivY names through Item(x, y). Every name is
''' the folder + base name + suffix + extension chosen here; the caller does the saving.
''' </summary>
Public Class frmMultiSave

    Private mMode As Integer = 0

    ''' <summary>0 = RGB channel split, 1 = tile split. Set before ShowDialog.</summary>
    Public Property Mode As Integer
        Get
            Return mMode
        End Get
        Set(value As Integer)
            mMode = value
            grpRGB.Visible = (mMode = 0)
            grpDivide.Visible = (mMode <> 0)
            Me.Text = IIf(mMode = 0, "RGBチャンネルに分解して一括保存", "領域を分割して一括保存")
            RefreshNames()
        End Set
    End Property

    ''' <summary>
    ''' The full path of the current image; folder and base name of the outputs come from it. An
    ''' empty name starts in the Pictures folder.
    ''' </summary>
    Public Property BaseFileName As String
        Get
            Return Path.Combine(txtFolder.Text, txtBaseName.Text & cboFormat.Text)
        End Get
        Set(value As String)
            If value Is Nothing OrElse value = "" Then
                txtFolder.Text = Environment.GetFolderPath(Environment.SpecialFolder.MyPictures)
                txtBaseName.Text = "image"
                cboFormat.SelectedIndex = 0
            Else
                txtFolder.Text = Path.GetDirectoryName(value)
                txtBaseName.Text = Path.GetFileNameWithoutExtension(value)
                ' FITS sources are split into FITS files, anything else into 16-bit TIFF.
                Select Case Path.GetExtension(value).ToLower
                    Case ".fit", ".fits", ".fts"
                        cboFormat.SelectedIndex = 1
                    Case Else
                        cboFormat.SelectedIndex = 0
                End Select
            End If
            RefreshNames()
        End Set
    End Property

    Public ReadOnly Property DivX As Integer
        Get
            Return CInt(nudDivX.Value)
        End Get
    End Property

    Public ReadOnly Property DivY As Integer
        Get
            Return CInt(nudDivY.Value)
        End Get
    End Property

    ''' <summary>The output name for channel 0 (R), 1 (G) or 2 (B).</summary>
    Default Public ReadOnly Property Item(channel As Integer) As String
        Get
            Dim suffix() As String = {txtSuffixR.Text, txtSuffixG.Text, txtSuffixB.Text}
            Return Path.Combine(txtFolder.Text, txtBaseName.Text & suffix(channel) & cboFormat.Text)
        End Get
    End Property

    ''' <summary>The output name of tile (x, y), numbered from 1: base_x-y.ext.</summary>
    Default Public ReadOnly Property Item(x As Integer, y As Integer) As String
        Get
            Return Path.Combine(txtFolder.Text, String.Format("{0}_{1}-{2}{3}", txtBaseName.Text, x + 1, y + 1, cboFormat.Text))
        End Get
    End Property

    Public Sub New()
        InitializeComponent()
        cboFormat.SelectedIndex = 0
        Mode = 0
    End Sub

    Private Sub RefreshNames()
        lstNames.Items.Clear()
        If mMode = 0 Then
            For i As Integer = 0 To 2
                lstNames.Items.Add(Item(i))
            Next
        Else
            For y As Integer = 0 To DivY - 1
                For x As Integer = 0 To DivX - 1
                    lstNames.Items.Add(Item(x, y))
                Next
            Next
        End If
    End Sub

    Private Sub Names_Changed(sender As Object, e As EventArgs) Handles txtFolder.TextChanged, txtBaseName.TextChanged, cboFormat.SelectedIndexChanged,
        txtSuffixR.TextChanged, txtSuffixG.TextChanged, txtSuffixB.TextChanged, nudDivX.ValueChanged, nudDivY.ValueChanged
        RefreshNames()
    End Sub

    Private Sub btnFolder_Click(sender As Object, e As EventArgs) Handles btnFolder.Click
        Using dlg As New FolderBrowserDialog
            If Directory.Exists(txtFolder.Text) Then dlg.SelectedPath = txtFolder.Text
            If dlg.ShowDialog(Me) = DialogResult.OK Then txtFolder.Text = dlg.SelectedPath
        End Using
    End Sub

    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click
        ' The caller writes straight into the folder, so it must exist and a name must be given.
        If Not Directory.Exists(txtFolder.Text) Then
            MsgBox("保存フォルダが見つかりません。", MsgBoxStyle.Exclamation)
            Me.DialogResult = DialogResult.None
        ElseIf txtBaseName.Text.Trim = "" OrElse txtBaseName.Text.IndexOfAny(Path.GetInvalidFileNameChars) >= 0 Then
            MsgBox("ファイル名が正しくありません。", MsgBoxStyle.Exclamation)
            Me.DialogResult = DialogResult.None
        End If
    End Sub
End Class
