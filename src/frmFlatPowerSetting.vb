''' <summary>
''' Edits the flat-power text of the batch window: one line per filter, "name,percent" or
''' "name,R%,G%,B%" (read by cCalibration.SetFlatPower). The caller copies TextBox1 in and reads it
''' back after OK; the OK and Cancel buttons set DialogResult.
''' </summary>
Public Class frmFlatPowerSetting

End Class
