''' <summary>
''' Edits the restore-saturated-pixels settings: Load copies My.Settings into the controls, OK
''' clamps the low threshold and writes every control back, and Cancel leaves the settings
''' untouched. Both buttons hide rather than close the form, so the caller reads DialogResult and
''' the instance persists.
''' </summary>
Public Class frmRestoreSaturatedPixels
    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Me.DialogResult = DialogResult.Cancel
        Me.Hide()
    End Sub

    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click

        Me.DialogResult = DialogResult.OK

        ' Keeps the low bound at least 5 points under the high one, but not below its minimum of 0;
        ' for example, high 95 and low 93 becomes low 90.
        If (nudRSPThresholdLow.Value > nudRSPThresholdHigh.Value - 5) Then nudRSPThresholdLow.Value = Math.Max(nudRSPThresholdLow.Minimum, nudRSPThresholdHigh.Value - 5)

        My.Settings.RSP_ThresholdLow = CInt(nudRSPThresholdLow.Value)
        My.Settings.RSP_ThresholdHigh = CInt(nudRSPThresholdHigh.Value)
        My.Settings.RSP_DIV = CInt(nudDIV.Value)
        ' The output mode is stored as 0, 1 or 2 for the checked radio button; if none is checked,
        ' the previous value stays.
        If RadioButton1.Checked Then My.Settings.RSP_Output = 0
        If RadioButton2.Checked Then My.Settings.RSP_Output = 1
        If RadioButton3.Checked Then My.Settings.RSP_Output = 2
        My.Settings.RSP_OnlyMaskArea = chkOnlyMaskArea.Checked

        Me.Hide()
    End Sub

    Private Sub frmRestoreSaturatedPixels_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' A stored value outside the control's Minimum–Maximum range makes this assignment throw.
        nudRSPThresholdLow.Value = My.Settings.RSP_ThresholdLow
        nudRSPThresholdHigh.Value = My.Settings.RSP_ThresholdHigh
        nudDIV.Value = My.Settings.RSP_DIV
        ' A stored output outside 0–2 leaves all three buttons unchecked.
        RadioButton1.Checked = My.Settings.RSP_Output = 0
        RadioButton2.Checked = My.Settings.RSP_Output = 1
        RadioButton3.Checked = My.Settings.RSP_Output = 2
        chkOnlyMaskArea.Checked = My.Settings.RSP_OnlyMaskArea
    End Sub

End Class
