''' <summary>
''' Dialog form that exposes a Bayer pattern chosen in a combo box and an output tab number from 0
''' to 2 chosen by three radio buttons.
''' </summary>
Public Class frmSelectBayerPattern

    Public Property BayerPattern As eBayerPattern
        Get
            ' Enum values are used as combo item positions, so item order must match the enum.
            Return cboBayerPattern.SelectedIndex
        End Get
        Set(value As eBayerPattern)
            cboBayerPattern.SelectedIndex = value
        End Set
    End Property

    Public Property OutputTabIndex As Integer
        Get
            If RadioButtonTab1.Checked Then Return 1
            If RadioButtonTab2.Checked Then Return 2
            ' Returns 0 when neither tab 1 nor tab 2 is checked.
            Return 0
        End Get
        Set(value As Integer)
            ' Values outside 0–2 leave the current radio selection unchanged.
            Select Case value
                Case 0
                    RadioButtonTab0.Checked = True
                Case 1
                    RadioButtonTab1.Checked = True
                Case 2
                    RadioButtonTab2.Checked = True
            End Select
        End Set
    End Property

End Class
