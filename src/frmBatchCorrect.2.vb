Partial Public Class frmBatchCorrect
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer

    Public Calibration As New cCalibration
    Private AbortRequest As Boolean = False
    Private LastTargetFilename As String = ""        ' file name of the last file processed

    ''' <summary>
    ''' WithEvents lets Handles clauses in this form receive the helper window's events.
    ''' </summary>
    Private WithEvents MakeShadingFile As New frmMakeShadingFile


    Private InitialDirectory As String = ""

    Private PresetList As New List(Of BatchCalibrationPresetClass)


    Private logTextColor As Color = Color.White
    ''' <summary>
    ''' Starts at -1, before any preset in PresetList is chosen.
    ''' </summary>
    Private SelectedPresetIndex As Integer = -1

    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' In Finally so the base form is still disposed even if disposing the components
            ' throws.
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
