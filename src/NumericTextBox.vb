''' <summary>
''' A box for a whole number kept within Min..Max. Typing a valid number changes Value at once;
''' empty or invalid text keeps the last valid Value. The Up/Down keys and the mouse wheel step it
''' by IncrementStep. ValueChanged is raised only when Value actually changes.
''' </summary>
Public Class NumericTextBox

    Public Event ValueChanged(ByVal sender As Object, ByVal e As EventArgs)

    Private mValue As Integer = 0
    Private mMin As Integer = 0
    Private mMax As Integer = 100
    Private mIncrementStep As Integer = 1
    ' Set while Value writes the text, so TextChanged does not read it back.
    Private mSettingText As Boolean = False

    Public Property Min As Integer
        Get
            Return mMin
        End Get
        Set(value As Integer)
            mMin = value
            Me.Value = mValue
        End Set
    End Property

    Public Property Max As Integer
        Get
            Return mMax
        End Get
        Set(value As Integer)
            mMax = value
            Me.Value = mValue
        End Set
    End Property

    Public Property IncrementStep As Integer
        Get
            Return mIncrementStep
        End Get
        Set(value As Integer)
            mIncrementStep = value
        End Set
    End Property

    Public Property Value As Integer
        Get
            Return mValue
        End Get
        Set(value As Integer)
            Dim nv As Integer = Clamp(value)
            ShowText(nv)
            If nv <> mValue Then
                mValue = nv
                RaiseEvent ValueChanged(Me, New EventArgs)
            End If
        End Set
    End Property

    Private Function Clamp(ByVal v As Integer) As Integer
        If v > mMax Then v = mMax
        If v < mMin Then v = mMin
        Return v
    End Function

    Private Sub ShowText(ByVal v As Integer)
        If TextBox1.Text = CStr(v) Then Return
        mSettingText = True
        TextBox1.Text = CStr(v)
        mSettingText = False
    End Sub

    Private Sub TextBox1_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox1.KeyPress
        ' Digits only; control keys (backspace, paste shortcuts) pass.
        If Not Char.IsDigit(e.KeyChar) AndAlso Not Char.IsControl(e.KeyChar) Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' A valid number becomes Value (clamped) while the typed text stays as typed until the box is
    ''' left; anything else is ignored.
    ''' </summary>
    Private Sub TextBox1_TextChanged(sender As Object, e As EventArgs) Handles TextBox1.TextChanged
        If mSettingText Then Return
        Dim v As Integer
        If Not Integer.TryParse(TextBox1.Text.Trim, v) Then Return
        v = Clamp(v)
        If v <> mValue Then
            mValue = v
            RaiseEvent ValueChanged(Me, New EventArgs)
        End If
    End Sub

    Private Sub TextBox1_Leave(sender As Object, e As EventArgs) Handles TextBox1.Leave
        ShowText(mValue)
    End Sub

    Private Sub TextBox1_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBox1.KeyDown
        If e.KeyCode = Keys.Up Then
            Me.Value = mValue + mIncrementStep
            e.Handled = True
        ElseIf e.KeyCode = Keys.Down Then
            Me.Value = mValue - mIncrementStep
            e.Handled = True
        ElseIf e.KeyCode = Keys.Enter Then
            ShowText(mValue)
            e.SuppressKeyPress = True
        End If
    End Sub

    Private Sub TextBox1_MouseWheel(sender As Object, e As MouseEventArgs) Handles TextBox1.MouseWheel
        Me.Value = mValue + Math.Sign(e.Delta) * mIncrementStep
    End Sub

End Class
