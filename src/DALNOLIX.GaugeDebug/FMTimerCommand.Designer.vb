<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FMTimerCommand
    Inherits DevComponents.DotNetBar.Office2007Form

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

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.xCommandList = New System.Windows.Forms.ListView()
        Me.xColumnGauge = New System.Windows.Forms.ColumnHeader()
        Me.xColumnCommand = New System.Windows.Forms.ColumnHeader()
        Me.xColumnSave = New System.Windows.Forms.ColumnHeader()
        Me.xColumnRemark = New System.Windows.Forms.ColumnHeader()
        Me.PanelEx1 = New DevComponents.DotNetBar.PanelEx()
        Me.xAdd = New DevComponents.DotNetBar.ButtonX()
        Me.xModify = New DevComponents.DotNetBar.ButtonX()
        Me.xParameter = New DevComponents.DotNetBar.ButtonX()
        Me.xClose = New DevComponents.DotNetBar.ButtonX()
        Me.PanelEx1.SuspendLayout()
        Me.SuspendLayout()
        '
        'xCommandList
        '
        Me.xCommandList.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.xColumnGauge, Me.xColumnCommand, Me.xColumnSave, Me.xColumnRemark})
        Me.xCommandList.Dock = System.Windows.Forms.DockStyle.Fill
        Me.xCommandList.FullRowSelect = True
        Me.xCommandList.HideSelection = False
        Me.xCommandList.MultiSelect = False
        Me.xCommandList.Name = "xCommandList"
        Me.xCommandList.TabIndex = 0
        Me.xCommandList.View = System.Windows.Forms.View.Details
        Me.xColumnGauge.Text = "仪表地址"
        Me.xColumnGauge.Width = 70
        Me.xColumnCommand.Text = "命令"
        Me.xColumnCommand.Width = 90
        Me.xColumnSave.Text = "是否保存"
        Me.xColumnSave.Width = 70
        Me.xColumnRemark.Text = "备注"
        Me.xColumnRemark.Width = 200
        '
        'PanelEx1
        '
        Me.PanelEx1.Controls.Add(Me.xClose)
        Me.PanelEx1.Controls.Add(Me.xParameter)
        Me.PanelEx1.Controls.Add(Me.xModify)
        Me.PanelEx1.Controls.Add(Me.xAdd)
        Me.PanelEx1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.PanelEx1.Name = "PanelEx1"
        Me.PanelEx1.Size = New System.Drawing.Size(460, 44)
        Me.PanelEx1.TabIndex = 1
        Me.xAdd.Location = New System.Drawing.Point(12, 10)
        Me.xAdd.Name = "xAdd"
        Me.xAdd.Size = New System.Drawing.Size(90, 24)
        Me.xAdd.TabIndex = 0
        Me.xAdd.Text = "添加"
        Me.xModify.Location = New System.Drawing.Point(118, 10)
        Me.xModify.Name = "xModify"
        Me.xModify.Size = New System.Drawing.Size(90, 24)
        Me.xModify.TabIndex = 1
        Me.xModify.Text = "修改"
        Me.xParameter.Location = New System.Drawing.Point(224, 10)
        Me.xParameter.Name = "xParameter"
        Me.xParameter.Size = New System.Drawing.Size(90, 24)
        Me.xParameter.TabIndex = 2
        Me.xParameter.Text = "参数"
        Me.xClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.xClose.Location = New System.Drawing.Point(358, 10)
        Me.xClose.Name = "xClose"
        Me.xClose.Size = New System.Drawing.Size(90, 24)
        Me.xClose.TabIndex = 3
        Me.xClose.Text = "关闭"
        '
        'FMTimerCommand
        '
        Me.CancelButton = Me.xClose
        Me.ClientSize = New System.Drawing.Size(460, 300)
        Me.Controls.Add(Me.xCommandList)
        Me.Controls.Add(Me.PanelEx1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FMTimerCommand"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "定时命令"
        Me.PanelEx1.ResumeLayout(False)
        Me.ResumeLayout(False)
    End Sub

    Friend WithEvents xCommandList As System.Windows.Forms.ListView
    Friend WithEvents xColumnGauge As System.Windows.Forms.ColumnHeader
    Friend WithEvents xColumnCommand As System.Windows.Forms.ColumnHeader
    Friend WithEvents xColumnSave As System.Windows.Forms.ColumnHeader
    Friend WithEvents xColumnRemark As System.Windows.Forms.ColumnHeader
    Friend WithEvents PanelEx1 As DevComponents.DotNetBar.PanelEx
    Friend WithEvents xAdd As DevComponents.DotNetBar.ButtonX
    Friend WithEvents xModify As DevComponents.DotNetBar.ButtonX
    Friend WithEvents xParameter As DevComponents.DotNetBar.ButtonX
    Friend WithEvents xClose As DevComponents.DotNetBar.ButtonX
End Class
