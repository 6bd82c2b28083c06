' Holds form-wide state for the panel pictures, emphasis, correction mode, cancellation and a
' watched file name, and defines the form's construction and disposal.
Imports System.ComponentModel

Partial Public Class MainForm
    Inherits System.Windows.Forms.Form

    ' Member variables for multi-panels
	'------------------------------------------------
	Private PanelPictures As PanelPicture() = New PanelPicture(2) {}
	Private Emphasize As Double = 1.0	' Emphasize Value

	' Member variables for cosmetic correction
    '------------------------------------------------
	Public SpoitMode As Boolean = False
	Public RepairMode As eRepairMode = eRepairMode.Auto ' repair mode
	Private request_cancel As Boolean = False	' request cancel the processing

	' Other member variables
	'------------------------------------------------
    Private OldCursor As System.Windows.Forms.Cursor = Cursors.Default
	Private WaitStarNetPP As Boolean = False
    Private WatchStarNetPPFileName As String = ""

    ''' <summary>
    ''' InitializeComponent must run first so the designer-built controls exist before other code
    ''' uses them.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            ' Managed components are released only on an explicit Dispose, not during
            ' finalization, and only if the container was created.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' In Finally so the base form still releases its resources if disposing components
            ' throws.
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
