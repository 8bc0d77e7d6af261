<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FMCommAdapter
    Inherits DevComponents.DotNetBar.Office2007Form

    'Form 重写 Dispose，以清理组件列表。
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FMCommAdapter))
        Me.xConfigByKnow = New DevComponents.DotNetBar.ButtonX()
        Me.xConfigByScan = New DevComponents.DotNetBar.ButtonX()
        Me.SuspendLayout()
        '
        'xConfigByKnow
        '
        Me.xConfigByKnow.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.xConfigByKnow.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.xConfigByKnow.Location = New System.Drawing.Point(50, 31)
        Me.xConfigByKnow.Name = "xConfigByKnow"
        Me.xConfigByKnow.Size = New System.Drawing.Size(220, 48)
        Me.xConfigByKnow.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.xConfigByKnow.TabIndex = 0
        Me.xConfigByKnow.Text = "知道具体的通讯参数"
        '
        'xConfigByScan
        '
        Me.xConfigByScan.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.xConfigByScan.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.xConfigByScan.Location = New System.Drawing.Point(50, 108)
        Me.xConfigByScan.Name = "xConfigByScan"
        Me.xConfigByScan.Size = New System.Drawing.Size(220, 48)
        Me.xConfigByScan.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.xConfigByScan.TabIndex = 1
        Me.xConfigByScan.Text = "不知道具体的通讯参数"
        '
        'FMCommAdapter
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(319, 186)
        Me.Controls.Add(Me.xConfigByScan)
        Me.Controls.Add(Me.xConfigByKnow)
        Me.DoubleBuffered = True
        Me.EnableGlass = False
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FMCommAdapter"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "通讯配置向导"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents xConfigByKnow As DevComponents.DotNetBar.ButtonX
    Friend WithEvents xConfigByScan As DevComponents.DotNetBar.ButtonX
End Class
