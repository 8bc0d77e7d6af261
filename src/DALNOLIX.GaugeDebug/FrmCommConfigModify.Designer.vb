<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmCommConfigModify
    Inherits DevComponents.DotNetBar.Office2007Form

    'Form overrides dispose to clean up the component list.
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.btnOK = New System.Windows.Forms.Button
        Me.btnCancel = New System.Windows.Forms.Button
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip
        Me.labHelp1 = New System.Windows.Forms.ToolStripStatusLabel
        Me.labHelp = New System.Windows.Forms.ToolStripStatusLabel
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.xCIUAddress = New System.Windows.Forms.NumericUpDown
        Me.xDelayMSecond = New System.Windows.Forms.NumericUpDown
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.xCommPortConfig1 = New DALNOLIX.GaugeDebug.UCCommPortConfig
        Me.StatusStrip1.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        CType(Me.xCIUAddress, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.xDelayMSecond, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btnOK
        '
        Me.btnOK.Location = New System.Drawing.Point(149, 234)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(75, 25)
        Me.btnOK.TabIndex = 16
        Me.btnOK.Text = "确定"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(231, 234)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(75, 25)
        Me.btnCancel.TabIndex = 17
        Me.btnCancel.Text = "取消"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.labHelp1, Me.labHelp})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 265)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(453, 22)
        Me.StatusStrip1.TabIndex = 18
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'labHelp1
        '
        Me.labHelp1.Name = "labHelp1"
        Me.labHelp1.Size = New System.Drawing.Size(59, 17)
        Me.labHelp1.Text = "帮助信息:"
        '
        'labHelp
        '
        Me.labHelp.Name = "labHelp"
        Me.labHelp.Size = New System.Drawing.Size(23, 17)
        Me.labHelp.Text = "---"
        Me.labHelp.Visible = False
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.xCIUAddress)
        Me.GroupBox1.Controls.Add(Me.xDelayMSecond)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 170)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(429, 58)
        Me.GroupBox1.TabIndex = 21
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "CIU设置"
        '
        'xCIUAddress
        '
        Me.xCIUAddress.Increment = New Decimal(New Integer() {1, 0, 0, 0})
        Me.xCIUAddress.Location = New System.Drawing.Point(77, 22)
        Me.xCIUAddress.Maximum = New Decimal(New Integer() {99, 0, 0, 0})
        Me.xCIUAddress.Name = "xCIUAddress"
        Me.xCIUAddress.Size = New System.Drawing.Size(56, 21)
        Me.xCIUAddress.TabIndex = 4
        '
        'xDelayMSecond
        '
        Me.xDelayMSecond.Increment = New Decimal(New Integer() {100, 0, 0, 0})
        Me.xDelayMSecond.Location = New System.Drawing.Point(265, 22)
        Me.xDelayMSecond.Maximum = New Decimal(New Integer() {99999, 0, 0, 0})
        Me.xDelayMSecond.Name = "xDelayMSecond"
        Me.xDelayMSecond.Size = New System.Drawing.Size(72, 21)
        Me.xDelayMSecond.TabIndex = 3
        Me.xDelayMSecond.Value = New Decimal(New Integer() {3000, 0, 0, 0})
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(192, 24)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(65, 12)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "延迟毫秒数"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(14, 24)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(47, 12)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "CIU地址"
        '
        'xCommPortConfig1
        '
        Me.xCommPortConfig1.Location = New System.Drawing.Point(9, 3)
        Me.xCommPortConfig1.mComRow = Nothing
        Me.xCommPortConfig1.mLoaded = False
        Me.xCommPortConfig1.Name = "xCommPortConfig1"
        Me.xCommPortConfig1.Size = New System.Drawing.Size(437, 162)
        Me.xCommPortConfig1.TabIndex = 20
        '
        'FrmCommConfigModify
        '
        Me.AcceptButton = Me.btnOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(453, 287)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.xCommPortConfig1)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOK)
        Me.DoubleBuffered = True
        Me.EnableGlass = False
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrmCommConfigModify"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "通讯参数配置"
        Me.TopMost = True
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.xCIUAddress, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.xDelayMSecond, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents labHelp1 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents labHelp As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents xCommPortConfig1 As DALNOLIX.GaugeDebug.UCCommPortConfig
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents xDelayMSecond As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents xCIUAddress As System.Windows.Forms.NumericUpDown
End Class
