' Declares part of a Windows Forms form: designer-managed controls held as WithEvents fields, plus
' a per-instance list of presets.
Imports FlatAide.CSharpImageLibrary
Imports System.Threading
Imports Microsoft.VisualBasic.ApplicationServices

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class frmBatchCorrect
    Inherits System.Windows.Forms.Form

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents fields rebind any Handles-clause handlers whenever a field is reassigned.
    ''' </summary>
    Friend WithEvents Label17 As Label
    Friend WithEvents nudShadingPower As NumericUpDown
    Friend WithEvents chkReverceFlat As CheckBox
    Friend WithEvents chkWatchFolder As CheckBox
    Friend WithEvents txtWatchFolder As TextBox
    Friend WithEvents btnRefWatchFolder As Button
    ''' <summary>
    ''' A Windows Forms timer raises Tick on the UI thread, so its handlers can touch these controls
    ''' directly.
    ''' </summary>
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents btnFlatPowerSetting As Button
    Friend WithEvents txtFlatPowerStr As TextBox
    Friend WithEvents tsmMakeMasterFlatGradient As ToolStripMenuItem
    Friend WithEvents chkReduceHorizontalStripe As CheckBox

    ''' <summary>
    ''' Not initialized here; it stays Nothing until assigned, so member access before then throws
    ''' NullReferenceException.
    ''' </summary>
    Private presets As List(Of BatchCalibrationPresetClass)

End Class
