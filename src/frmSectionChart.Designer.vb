<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSectionChart
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lblPosition = New System.Windows.Forms.Label()
        Me.picChart = New System.Windows.Forms.PictureBox()
        CType(Me.picChart, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblPosition
        '
        Me.lblPosition.AutoSize = True
        Me.lblPosition.Location = New System.Drawing.Point(8, 6)
        Me.lblPosition.Name = "lblPosition"
        Me.lblPosition.Size = New System.Drawing.Size(0, 15)
        Me.lblPosition.TabIndex = 0
        '
        'picChart
        '
        Me.picChart.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.picChart.BackColor = System.Drawing.Color.Black
        Me.picChart.Location = New System.Drawing.Point(8, 26)
        Me.picChart.Name = "picChart"
        Me.picChart.Size = New System.Drawing.Size(464, 226)
        Me.picChart.TabIndex = 1
        Me.picChart.TabStop = False
        '
        'frmSectionChart
        '
        Me.ClientSize = New System.Drawing.Size(480, 260)
        Me.Controls.Add(Me.lblPosition)
        Me.Controls.Add(Me.picChart)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmSectionChart"
        Me.ShowInTaskbar = False
        Me.Text = "断面"
        CType(Me.picChart, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents lblPosition As System.Windows.Forms.Label
    Friend WithEvents picChart As System.Windows.Forms.PictureBox
End Class
