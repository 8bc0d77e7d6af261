<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class UCCommPortConfig
    Inherits System.Windows.Forms.UserControl

    'UserControl 重写 Dispose，以清理组件列表。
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

    'Windows 窗体设计器所必需的
    Private components As System.ComponentModel.IContainer

    '注意: 以下过程是 Windows 窗体设计器所必需的
    '可以使用 Windows 窗体设计器修改它。  
    '不要使用代码编辑器修改它。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.boxParity = New System.Windows.Forms.ComboBox
        Me.xTextBoxRemark = New System.Windows.Forms.TextBox
        Me.Label11 = New System.Windows.Forms.Label
        Me.boxCom = New System.Windows.Forms.ComboBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.boxFlowCtrl = New System.Windows.Forms.ComboBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.cmbBaudrate = New System.Windows.Forms.ComboBox
        Me.boxStopBits = New System.Windows.Forms.ComboBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.boxDatabits = New System.Windows.Forms.ComboBox
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.boxParity)
        Me.GroupBox1.Controls.Add(Me.xTextBoxRemark)
        Me.GroupBox1.Controls.Add(Me.Label11)
        Me.GroupBox1.Controls.Add(Me.boxCom)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.boxFlowCtrl)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.Label6)
        Me.GroupBox1.Controls.Add(Me.cmbBaudrate)
        Me.GroupBox1.Controls.Add(Me.boxStopBits)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.Label5)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.boxDatabits)
        Me.GroupBox1.Location = New System.Drawing.Point(3, 3)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(429, 155)
        Me.GroupBox1.TabIndex = 15
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "串口设置"
        '
        'boxParity
        '
        Me.boxParity.DisplayMember = "text"
        Me.boxParity.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.boxParity.FormattingEnabled = True
        Me.boxParity.Location = New System.Drawing.Point(73, 55)
        Me.boxParity.Name = "boxParity"
        Me.boxParity.Size = New System.Drawing.Size(121, 20)
        Me.boxParity.TabIndex = 5
        Me.boxParity.ValueMember = "theValue"
        '
        'xTextBoxRemark
        '
        Me.xTextBoxRemark.Location = New System.Drawing.Point(72, 125)
        Me.xTextBoxRemark.MaxLength = 100
        Me.xTextBoxRemark.Name = "xTextBoxRemark"
        Me.xTextBoxRemark.Size = New System.Drawing.Size(349, 21)
        Me.xTextBoxRemark.TabIndex = 21
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(10, 129)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(41, 12)
        Me.Label11.TabIndex = 20
        Me.Label11.Text = "备注："
        '
        'boxCom
        '
        Me.boxCom.DisplayMember = "text"
        Me.boxCom.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.boxCom.FormattingEnabled = True
        Me.boxCom.Location = New System.Drawing.Point(73, 18)
        Me.boxCom.Name = "boxCom"
        Me.boxCom.Size = New System.Drawing.Size(121, 20)
        Me.boxCom.TabIndex = 0
        Me.boxCom.ValueMember = "theValue"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(8, 25)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(35, 12)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "串口:"
        '
        'boxFlowCtrl
        '
        Me.boxFlowCtrl.DisplayMember = "text"
        Me.boxFlowCtrl.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.boxFlowCtrl.FormattingEnabled = True
        Me.boxFlowCtrl.Location = New System.Drawing.Point(301, 55)
        Me.boxFlowCtrl.Name = "boxFlowCtrl"
        Me.boxFlowCtrl.Size = New System.Drawing.Size(121, 20)
        Me.boxFlowCtrl.TabIndex = 11
        Me.boxFlowCtrl.ValueMember = "theValue"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(234, 18)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(47, 12)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "波特率:"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(236, 55)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(47, 12)
        Me.Label6.TabIndex = 10
        Me.Label6.Text = "流控制:"
        '
        'cmbBaudrate
        '
        Me.cmbBaudrate.DisplayMember = "text"
        Me.cmbBaudrate.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbBaudrate.FormattingEnabled = True
        Me.cmbBaudrate.Location = New System.Drawing.Point(301, 18)
        Me.cmbBaudrate.Name = "cmbBaudrate"
        Me.cmbBaudrate.Size = New System.Drawing.Size(121, 20)
        Me.cmbBaudrate.TabIndex = 3
        Me.cmbBaudrate.ValueMember = "theValue"
        '
        'boxStopBits
        '
        Me.boxStopBits.DisplayMember = "text"
        Me.boxStopBits.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.boxStopBits.FormattingEnabled = True
        Me.boxStopBits.Location = New System.Drawing.Point(301, 93)
        Me.boxStopBits.Name = "boxStopBits"
        Me.boxStopBits.Size = New System.Drawing.Size(121, 20)
        Me.boxStopBits.TabIndex = 9
        Me.boxStopBits.ValueMember = "theValue"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(8, 55)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(35, 12)
        Me.Label3.TabIndex = 4
        Me.Label3.Text = "校验:"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(236, 93)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(47, 12)
        Me.Label5.TabIndex = 8
        Me.Label5.Text = "停止位:"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(8, 93)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(47, 12)
        Me.Label4.TabIndex = 6
        Me.Label4.Text = "数据位:"
        '
        'boxDatabits
        '
        Me.boxDatabits.DisplayMember = "text"
        Me.boxDatabits.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.boxDatabits.FormattingEnabled = True
        Me.boxDatabits.Location = New System.Drawing.Point(73, 93)
        Me.boxDatabits.Name = "boxDatabits"
        Me.boxDatabits.Size = New System.Drawing.Size(121, 20)
        Me.boxDatabits.TabIndex = 7
        Me.boxDatabits.ValueMember = "theValue"
        '
        'UCCommPortConfig
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.GroupBox1)
        Me.Name = "UCCommPortConfig"
        Me.Size = New System.Drawing.Size(437, 162)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Public WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Public WithEvents boxParity As System.Windows.Forms.ComboBox
    Public WithEvents xTextBoxRemark As System.Windows.Forms.TextBox
    Public WithEvents Label11 As System.Windows.Forms.Label
    Public WithEvents boxCom As System.Windows.Forms.ComboBox
    Public WithEvents Label1 As System.Windows.Forms.Label
    Public WithEvents boxFlowCtrl As System.Windows.Forms.ComboBox
    Public WithEvents Label2 As System.Windows.Forms.Label
    Public WithEvents Label6 As System.Windows.Forms.Label
    Public WithEvents cmbBaudrate As System.Windows.Forms.ComboBox
    Public WithEvents boxStopBits As System.Windows.Forms.ComboBox
    Public WithEvents Label3 As System.Windows.Forms.Label
    Public WithEvents Label5 As System.Windows.Forms.Label
    Public WithEvents Label4 As System.Windows.Forms.Label
    Public WithEvents boxDatabits As System.Windows.Forms.ComboBox

End Class
