<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FMCommScan
    Inherits System.Windows.Forms.Form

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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FMCommScan))
        Me.PanelEx2 = New DevComponents.DotNetBar.PanelEx()
        Me.xCancel = New DevComponents.DotNetBar.ButtonX()
        Me.xOK = New DevComponents.DotNetBar.ButtonX()
        Me.PanelEx1 = New DevComponents.DotNetBar.PanelEx()
        Me.PanelEx3 = New DevComponents.DotNetBar.PanelEx()
        Me.GroupPanel5 = New DevComponents.DotNetBar.Controls.GroupPanel()
        Me.xGaugeItems = New DevComponents.DotNetBar.ItemPanel()
        Me.xPanelGauge = New DevComponents.DotNetBar.ItemPanel()
        Me.xGaugeScanProgress = New DevComponents.DotNetBar.ProgressBarItem()
        Me.GroupPanel4 = New DevComponents.DotNetBar.Controls.GroupPanel()
        Me.xCIUItems = New DevComponents.DotNetBar.ItemPanel()
        Me.xItemPanelCIU = New DevComponents.DotNetBar.ItemPanel()
        Me.xCIUScanProgress = New DevComponents.DotNetBar.ProgressBarItem()
        Me.GroupPanel3 = New DevComponents.DotNetBar.Controls.GroupPanel()
        Me.xItemPanelCIUAddress = New DevComponents.DotNetBar.ItemPanel()
        Me.xCIUAddress0 = New DevComponents.DotNetBar.CheckBoxItem()
        Me.xCIUAddress1 = New DevComponents.DotNetBar.CheckBoxItem()
        Me.xCIUAddress2 = New DevComponents.DotNetBar.CheckBoxItem()
        Me.xCIUAddress3 = New DevComponents.DotNetBar.CheckBoxItem()
        Me.xCIUAddress4 = New DevComponents.DotNetBar.CheckBoxItem()
        Me.xCIUAddress5 = New DevComponents.DotNetBar.CheckBoxItem()
        Me.xCIUAddress6 = New DevComponents.DotNetBar.CheckBoxItem()
        Me.xCIUAddress7 = New DevComponents.DotNetBar.CheckBoxItem()
        Me.xCIUAddress8 = New DevComponents.DotNetBar.CheckBoxItem()
        Me.xCIUAddress9 = New DevComponents.DotNetBar.CheckBoxItem()
        Me.xSearchAllAddress = New DevComponents.DotNetBar.Controls.CheckBoxX()
        Me.GroupPanel6 = New DevComponents.DotNetBar.Controls.GroupPanel()
        Me.xItemPanelParity = New DevComponents.DotNetBar.ItemPanel()
        Me.CheckBoxItem3 = New DevComponents.DotNetBar.CheckBoxItem()
        Me.CheckBoxItem4 = New DevComponents.DotNetBar.CheckBoxItem()
        Me.xSearchAllParity = New DevComponents.DotNetBar.Controls.CheckBoxX()
        Me.GroupPanel1 = New DevComponents.DotNetBar.Controls.GroupPanel()
        Me.xItemPanelBaudRate = New DevComponents.DotNetBar.ItemPanel()
        Me.CheckBoxItem1 = New DevComponents.DotNetBar.CheckBoxItem()
        Me.CheckBoxItem2 = New DevComponents.DotNetBar.CheckBoxItem()
        Me.xSearchAllBaudrate = New DevComponents.DotNetBar.Controls.CheckBoxX()
        Me.GroupPanel2 = New DevComponents.DotNetBar.Controls.GroupPanel()
        Me.xItemPanelCOM = New DevComponents.DotNetBar.ItemPanel()
        Me.CheckBoxItem7 = New DevComponents.DotNetBar.CheckBoxItem()
        Me.CheckBoxItem8 = New DevComponents.DotNetBar.CheckBoxItem()
        Me.xSearchAllCOM = New DevComponents.DotNetBar.Controls.CheckBoxX()
        Me.xBackScanCIU = New System.ComponentModel.BackgroundWorker()
        Me.xBackScanGauge = New System.ComponentModel.BackgroundWorker()
        Me.xScanGauge = New DevComponents.DotNetBar.ButtonItem()
        Me.xStopScanGauge = New DevComponents.DotNetBar.ButtonItem()
        Me.xScanCIU = New DevComponents.DotNetBar.ButtonItem()
        Me.xStopScanCIU = New DevComponents.DotNetBar.ButtonItem()
        Me.PanelEx2.SuspendLayout()
        Me.PanelEx1.SuspendLayout()
        Me.PanelEx3.SuspendLayout()
        Me.GroupPanel5.SuspendLayout()
        Me.GroupPanel4.SuspendLayout()
        Me.GroupPanel3.SuspendLayout()
        Me.GroupPanel6.SuspendLayout()
        Me.GroupPanel1.SuspendLayout()
        Me.GroupPanel2.SuspendLayout()
        Me.SuspendLayout()
        '
        'PanelEx2
        '
        Me.PanelEx2.CanvasColor = System.Drawing.SystemColors.Control
        Me.PanelEx2.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.Office2010
        Me.PanelEx2.Controls.Add(Me.xCancel)
        Me.PanelEx2.Controls.Add(Me.xOK)
        Me.PanelEx2.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.PanelEx2.Location = New System.Drawing.Point(0, 281)
        Me.PanelEx2.Name = "PanelEx2"
        Me.PanelEx2.Size = New System.Drawing.Size(792, 47)
        Me.PanelEx2.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.PanelEx2.Style.BackColor1.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.BarBackground
        Me.PanelEx2.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.BarDockedBorder
        Me.PanelEx2.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.ItemText
        Me.PanelEx2.Style.GradientAngle = 90
        Me.PanelEx2.TabIndex = 1
        '
        'xCancel
        '
        Me.xCancel.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.xCancel.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.xCancel.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.xCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.xCancel.Location = New System.Drawing.Point(403, 6)
        Me.xCancel.Name = "xCancel"
        Me.xCancel.Size = New System.Drawing.Size(112, 38)
        Me.xCancel.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2010
        Me.xCancel.TabIndex = 1
        Me.xCancel.Text = "取消"
        '
        'xOK
        '
        Me.xOK.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.xOK.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.xOK.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.xOK.Location = New System.Drawing.Point(278, 6)
        Me.xOK.Name = "xOK"
        Me.xOK.Size = New System.Drawing.Size(112, 38)
        Me.xOK.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2010
        Me.xOK.TabIndex = 0
        Me.xOK.Text = "确定"
        '
        'PanelEx1
        '
        Me.PanelEx1.CanvasColor = System.Drawing.SystemColors.Control
        Me.PanelEx1.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.Office2010
        Me.PanelEx1.Controls.Add(Me.PanelEx3)
        Me.PanelEx1.Controls.Add(Me.GroupPanel3)
        Me.PanelEx1.Controls.Add(Me.GroupPanel6)
        Me.PanelEx1.Controls.Add(Me.GroupPanel1)
        Me.PanelEx1.Controls.Add(Me.GroupPanel2)
        Me.PanelEx1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelEx1.Location = New System.Drawing.Point(0, 0)
        Me.PanelEx1.Name = "PanelEx1"
        Me.PanelEx1.Size = New System.Drawing.Size(792, 281)
        Me.PanelEx1.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.PanelEx1.Style.BackColor1.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        Me.PanelEx1.Style.BackColor2.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground2
        Me.PanelEx1.Style.Border = DevComponents.DotNetBar.eBorderType.SingleLine
        Me.PanelEx1.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.PanelEx1.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.PanelEx1.Style.GradientAngle = 90
        Me.PanelEx1.TabIndex = 2
        '
        'PanelEx3
        '
        Me.PanelEx3.CanvasColor = System.Drawing.SystemColors.Control
        Me.PanelEx3.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.Office2010
        Me.PanelEx3.Controls.Add(Me.GroupPanel5)
        Me.PanelEx3.Controls.Add(Me.xPanelGauge)
        Me.PanelEx3.Controls.Add(Me.GroupPanel4)
        Me.PanelEx3.Controls.Add(Me.xItemPanelCIU)
        Me.PanelEx3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelEx3.Location = New System.Drawing.Point(443, 0)
        Me.PanelEx3.Name = "PanelEx3"
        Me.PanelEx3.Size = New System.Drawing.Size(349, 281)
        Me.PanelEx3.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.PanelEx3.Style.BackColor1.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        Me.PanelEx3.Style.BackColor2.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground2
        Me.PanelEx3.Style.Border = DevComponents.DotNetBar.eBorderType.SingleLine
        Me.PanelEx3.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.PanelEx3.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.PanelEx3.Style.GradientAngle = 90
        Me.PanelEx3.TabIndex = 8
        Me.PanelEx3.Text = "PanelEx3"
        '
        'GroupPanel5
        '
        Me.GroupPanel5.CanvasColor = System.Drawing.SystemColors.Control
        Me.GroupPanel5.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.Office2010
        Me.GroupPanel5.Controls.Add(Me.xGaugeItems)
        Me.GroupPanel5.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupPanel5.DrawTitleBox = False
        Me.GroupPanel5.Location = New System.Drawing.Point(0, 147)
        Me.GroupPanel5.Name = "GroupPanel5"
        Me.GroupPanel5.Size = New System.Drawing.Size(349, 134)
        '
        '
        '
        Me.GroupPanel5.Style.BackColor2SchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground2
        Me.GroupPanel5.Style.BackColorGradientAngle = 90
        Me.GroupPanel5.Style.BackColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        Me.GroupPanel5.Style.BorderBottom = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.GroupPanel5.Style.BorderBottomWidth = 1
        Me.GroupPanel5.Style.BorderColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.GroupPanel5.Style.BorderLeft = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.GroupPanel5.Style.BorderLeftWidth = 1
        Me.GroupPanel5.Style.BorderRight = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.GroupPanel5.Style.BorderRightWidth = 1
        Me.GroupPanel5.Style.BorderTop = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.GroupPanel5.Style.BorderTopWidth = 1
        Me.GroupPanel5.Style.CornerDiameter = 4
        Me.GroupPanel5.Style.CornerType = DevComponents.DotNetBar.eCornerType.Rounded
        Me.GroupPanel5.Style.TextAlignment = DevComponents.DotNetBar.eStyleTextAlignment.Center
        Me.GroupPanel5.Style.TextColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.GroupPanel5.Style.TextLineAlignment = DevComponents.DotNetBar.eStyleTextAlignment.Near
        '
        '
        '
        Me.GroupPanel5.StyleMouseDown.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        '
        '
        Me.GroupPanel5.StyleMouseOver.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.GroupPanel5.TabIndex = 12
        Me.GroupPanel5.Text = "扫描到的液位计"
        '
        'xGaugeItems
        '
        Me.xGaugeItems.AutoScroll = True
        Me.xGaugeItems.BackgroundStyle.Class = "ItemPanel"
        Me.xGaugeItems.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.xGaugeItems.ContainerControlProcessDialogKey = True
        Me.xGaugeItems.Dock = System.Windows.Forms.DockStyle.Fill
        Me.xGaugeItems.LayoutOrientation = DevComponents.DotNetBar.eOrientation.Vertical
        Me.xGaugeItems.Location = New System.Drawing.Point(0, 0)
        Me.xGaugeItems.MultiLine = True
        Me.xGaugeItems.Name = "xGaugeItems"
        Me.xGaugeItems.Size = New System.Drawing.Size(343, 110)
        Me.xGaugeItems.TabIndex = 0
        Me.xGaugeItems.Text = "ItemPanel7"
        '
        'xPanelGauge
        '
        Me.xPanelGauge.BackgroundStyle.Class = "ItemPanel"
        Me.xPanelGauge.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.xPanelGauge.ContainerControlProcessDialogKey = True
        Me.xPanelGauge.Dock = System.Windows.Forms.DockStyle.Top
        Me.xPanelGauge.Items.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.xScanGauge, Me.xStopScanGauge, Me.xGaugeScanProgress})
        Me.xPanelGauge.Location = New System.Drawing.Point(0, 116)
        Me.xPanelGauge.Name = "xPanelGauge"
        Me.xPanelGauge.Size = New System.Drawing.Size(349, 31)
        Me.xPanelGauge.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2010
        Me.xPanelGauge.TabIndex = 8
        Me.xPanelGauge.Text = "ItemPanel6"
        '
        'xGaugeScanProgress
        '
        Me.xGaugeScanProgress.BackStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.xGaugeScanProgress.ChunkGradientAngle = 0.0!
        Me.xGaugeScanProgress.MenuVisibility = DevComponents.DotNetBar.eMenuVisibility.VisibleAlways
        Me.xGaugeScanProgress.Name = "xGaugeScanProgress"
        Me.xGaugeScanProgress.RecentlyUsed = False
        Me.xGaugeScanProgress.Stretch = True
        Me.xGaugeScanProgress.TextVisible = True
        Me.xGaugeScanProgress.Visible = False
        Me.xGaugeScanProgress.Width = 150
        '
        'GroupPanel4
        '
        Me.GroupPanel4.CanvasColor = System.Drawing.SystemColors.Control
        Me.GroupPanel4.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.Office2010
        Me.GroupPanel4.Controls.Add(Me.xCIUItems)
        Me.GroupPanel4.Dock = System.Windows.Forms.DockStyle.Top
        Me.GroupPanel4.DrawTitleBox = False
        Me.GroupPanel4.Location = New System.Drawing.Point(0, 31)
        Me.GroupPanel4.Name = "GroupPanel4"
        Me.GroupPanel4.Size = New System.Drawing.Size(349, 85)
        '
        '
        '
        Me.GroupPanel4.Style.BackColor2SchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground2
        Me.GroupPanel4.Style.BackColorGradientAngle = 90
        Me.GroupPanel4.Style.BackColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        Me.GroupPanel4.Style.BorderBottom = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.GroupPanel4.Style.BorderBottomWidth = 1
        Me.GroupPanel4.Style.BorderColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.GroupPanel4.Style.BorderLeft = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.GroupPanel4.Style.BorderLeftWidth = 1
        Me.GroupPanel4.Style.BorderRight = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.GroupPanel4.Style.BorderRightWidth = 1
        Me.GroupPanel4.Style.BorderTop = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.GroupPanel4.Style.BorderTopWidth = 1
        Me.GroupPanel4.Style.CornerDiameter = 4
        Me.GroupPanel4.Style.CornerType = DevComponents.DotNetBar.eCornerType.Rounded
        Me.GroupPanel4.Style.TextAlignment = DevComponents.DotNetBar.eStyleTextAlignment.Center
        Me.GroupPanel4.Style.TextColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.GroupPanel4.Style.TextLineAlignment = DevComponents.DotNetBar.eStyleTextAlignment.Near
        '
        '
        '
        Me.GroupPanel4.StyleMouseDown.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        '
        '
        Me.GroupPanel4.StyleMouseOver.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.GroupPanel4.TabIndex = 7
        Me.GroupPanel4.Text = "扫描到的CIU"
        '
        'xCIUItems
        '
        Me.xCIUItems.AutoScroll = True
        Me.xCIUItems.BackgroundStyle.Class = "ItemPanel"
        Me.xCIUItems.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.xCIUItems.ContainerControlProcessDialogKey = True
        Me.xCIUItems.Dock = System.Windows.Forms.DockStyle.Fill
        Me.xCIUItems.LayoutOrientation = DevComponents.DotNetBar.eOrientation.Vertical
        Me.xCIUItems.Location = New System.Drawing.Point(0, 0)
        Me.xCIUItems.Name = "xCIUItems"
        Me.xCIUItems.Size = New System.Drawing.Size(343, 61)
        Me.xCIUItems.TabIndex = 0
        '
        'xItemPanelCIU
        '
        Me.xItemPanelCIU.BackgroundStyle.Class = "ItemPanel"
        Me.xItemPanelCIU.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.xItemPanelCIU.ContainerControlProcessDialogKey = True
        Me.xItemPanelCIU.Dock = System.Windows.Forms.DockStyle.Top
        Me.xItemPanelCIU.Items.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.xScanCIU, Me.xStopScanCIU, Me.xCIUScanProgress})
        Me.xItemPanelCIU.Location = New System.Drawing.Point(0, 0)
        Me.xItemPanelCIU.Name = "xItemPanelCIU"
        Me.xItemPanelCIU.Size = New System.Drawing.Size(349, 31)
        Me.xItemPanelCIU.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2010
        Me.xItemPanelCIU.TabIndex = 2
        Me.xItemPanelCIU.Text = "ItemPanel4"
        '
        'xCIUScanProgress
        '
        Me.xCIUScanProgress.BackStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.xCIUScanProgress.ChunkGradientAngle = 0.0!
        Me.xCIUScanProgress.MenuVisibility = DevComponents.DotNetBar.eMenuVisibility.VisibleAlways
        Me.xCIUScanProgress.Name = "xCIUScanProgress"
        Me.xCIUScanProgress.RecentlyUsed = False
        Me.xCIUScanProgress.Stretch = True
        Me.xCIUScanProgress.TextVisible = True
        Me.xCIUScanProgress.Visible = False
        Me.xCIUScanProgress.Width = 170
        '
        'GroupPanel3
        '
        Me.GroupPanel3.CanvasColor = System.Drawing.SystemColors.Control
        Me.GroupPanel3.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.Office2010
        Me.GroupPanel3.Controls.Add(Me.xItemPanelCIUAddress)
        Me.GroupPanel3.Controls.Add(Me.xSearchAllAddress)
        Me.GroupPanel3.Dock = System.Windows.Forms.DockStyle.Left
        Me.GroupPanel3.DrawTitleBox = False
        Me.GroupPanel3.Location = New System.Drawing.Point(341, 0)
        Me.GroupPanel3.Name = "GroupPanel3"
        Me.GroupPanel3.Size = New System.Drawing.Size(102, 281)
        '
        '
        '
        Me.GroupPanel3.Style.BackColor2SchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground2
        Me.GroupPanel3.Style.BackColorGradientAngle = 90
        Me.GroupPanel3.Style.BackColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        Me.GroupPanel3.Style.BorderBottom = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.GroupPanel3.Style.BorderBottomWidth = 1
        Me.GroupPanel3.Style.BorderColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.GroupPanel3.Style.BorderLeft = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.GroupPanel3.Style.BorderLeftWidth = 1
        Me.GroupPanel3.Style.BorderRight = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.GroupPanel3.Style.BorderRightWidth = 1
        Me.GroupPanel3.Style.BorderTop = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.GroupPanel3.Style.BorderTopWidth = 1
        Me.GroupPanel3.Style.CornerDiameter = 4
        Me.GroupPanel3.Style.CornerType = DevComponents.DotNetBar.eCornerType.Rounded
        Me.GroupPanel3.Style.TextAlignment = DevComponents.DotNetBar.eStyleTextAlignment.Center
        Me.GroupPanel3.Style.TextColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.GroupPanel3.Style.TextLineAlignment = DevComponents.DotNetBar.eStyleTextAlignment.Near
        '
        '
        '
        Me.GroupPanel3.StyleMouseDown.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        '
        '
        Me.GroupPanel3.StyleMouseOver.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.GroupPanel3.TabIndex = 4
        Me.GroupPanel3.Text = "CIU地址"
        '
        'xItemPanelCIUAddress
        '
        Me.xItemPanelCIUAddress.AutoScroll = True
        Me.xItemPanelCIUAddress.BackgroundStyle.Class = "ItemPanel"
        Me.xItemPanelCIUAddress.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.xItemPanelCIUAddress.ContainerControlProcessDialogKey = True
        Me.xItemPanelCIUAddress.Dock = System.Windows.Forms.DockStyle.Fill
        Me.xItemPanelCIUAddress.Items.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.xCIUAddress0, Me.xCIUAddress1, Me.xCIUAddress2, Me.xCIUAddress3, Me.xCIUAddress4, Me.xCIUAddress5, Me.xCIUAddress6, Me.xCIUAddress7, Me.xCIUAddress8, Me.xCIUAddress9})
        Me.xItemPanelCIUAddress.LayoutOrientation = DevComponents.DotNetBar.eOrientation.Vertical
        Me.xItemPanelCIUAddress.Location = New System.Drawing.Point(0, 24)
        Me.xItemPanelCIUAddress.Name = "xItemPanelCIUAddress"
        Me.xItemPanelCIUAddress.Size = New System.Drawing.Size(96, 233)
        Me.xItemPanelCIUAddress.TabIndex = 2
        Me.xItemPanelCIUAddress.Text = "ItemPanel3"
        '
        'xCIUAddress0
        '
        Me.xCIUAddress0.Checked = True
        Me.xCIUAddress0.CheckState = System.Windows.Forms.CheckState.Checked
        Me.xCIUAddress0.Name = "xCIUAddress0"
        Me.xCIUAddress0.Text = "0"
        '
        'xCIUAddress1
        '
        Me.xCIUAddress1.Name = "xCIUAddress1"
        Me.xCIUAddress1.Text = "1"
        '
        'xCIUAddress2
        '
        Me.xCIUAddress2.Name = "xCIUAddress2"
        Me.xCIUAddress2.Text = "2"
        '
        'xCIUAddress3
        '
        Me.xCIUAddress3.Name = "xCIUAddress3"
        Me.xCIUAddress3.Text = "3"
        '
        'xCIUAddress4
        '
        Me.xCIUAddress4.Name = "xCIUAddress4"
        Me.xCIUAddress4.Text = "4"
        '
        'xCIUAddress5
        '
        Me.xCIUAddress5.Name = "xCIUAddress5"
        Me.xCIUAddress5.Text = "5"
        '
        'xCIUAddress6
        '
        Me.xCIUAddress6.Name = "xCIUAddress6"
        Me.xCIUAddress6.Text = "6"
        '
        'xCIUAddress7
        '
        Me.xCIUAddress7.Name = "xCIUAddress7"
        Me.xCIUAddress7.Text = "7"
        '
        'xCIUAddress8
        '
        Me.xCIUAddress8.Name = "xCIUAddress8"
        Me.xCIUAddress8.Text = "8"
        '
        'xCIUAddress9
        '
        Me.xCIUAddress9.Name = "xCIUAddress9"
        Me.xCIUAddress9.Text = "9"
        '
        'xSearchAllAddress
        '
        '
        '
        '
        Me.xSearchAllAddress.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.xSearchAllAddress.Dock = System.Windows.Forms.DockStyle.Top
        Me.xSearchAllAddress.Location = New System.Drawing.Point(0, 0)
        Me.xSearchAllAddress.Name = "xSearchAllAddress"
        Me.xSearchAllAddress.Size = New System.Drawing.Size(96, 24)
        Me.xSearchAllAddress.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2010
        Me.xSearchAllAddress.TabIndex = 1
        Me.xSearchAllAddress.Text = "扫描全部"
        '
        'GroupPanel6
        '
        Me.GroupPanel6.CanvasColor = System.Drawing.SystemColors.Control
        Me.GroupPanel6.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.Office2010
        Me.GroupPanel6.Controls.Add(Me.xItemPanelParity)
        Me.GroupPanel6.Controls.Add(Me.xSearchAllParity)
        Me.GroupPanel6.Dock = System.Windows.Forms.DockStyle.Left
        Me.GroupPanel6.DrawTitleBox = False
        Me.GroupPanel6.Location = New System.Drawing.Point(224, 0)
        Me.GroupPanel6.Name = "GroupPanel6"
        Me.GroupPanel6.Size = New System.Drawing.Size(117, 281)
        '
        '
        '
        Me.GroupPanel6.Style.BackColor2SchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground2
        Me.GroupPanel6.Style.BackColorGradientAngle = 90
        Me.GroupPanel6.Style.BackColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        Me.GroupPanel6.Style.BorderBottom = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.GroupPanel6.Style.BorderBottomWidth = 1
        Me.GroupPanel6.Style.BorderColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.GroupPanel6.Style.BorderLeft = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.GroupPanel6.Style.BorderLeftWidth = 1
        Me.GroupPanel6.Style.BorderRight = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.GroupPanel6.Style.BorderRightWidth = 1
        Me.GroupPanel6.Style.BorderTop = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.GroupPanel6.Style.BorderTopWidth = 1
        Me.GroupPanel6.Style.CornerDiameter = 4
        Me.GroupPanel6.Style.CornerType = DevComponents.DotNetBar.eCornerType.Rounded
        Me.GroupPanel6.Style.TextAlignment = DevComponents.DotNetBar.eStyleTextAlignment.Center
        Me.GroupPanel6.Style.TextColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.GroupPanel6.Style.TextLineAlignment = DevComponents.DotNetBar.eStyleTextAlignment.Near
        '
        '
        '
        Me.GroupPanel6.StyleMouseDown.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        '
        '
        Me.GroupPanel6.StyleMouseOver.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.GroupPanel6.TabIndex = 6
        Me.GroupPanel6.Text = "校验位"
        '
        'xItemPanelParity
        '
        Me.xItemPanelParity.AutoScroll = True
        Me.xItemPanelParity.BackgroundStyle.Class = "ItemPanel"
        Me.xItemPanelParity.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.xItemPanelParity.ContainerControlProcessDialogKey = True
        Me.xItemPanelParity.Dock = System.Windows.Forms.DockStyle.Fill
        Me.xItemPanelParity.Items.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.CheckBoxItem3, Me.CheckBoxItem4})
        Me.xItemPanelParity.LayoutOrientation = DevComponents.DotNetBar.eOrientation.Vertical
        Me.xItemPanelParity.Location = New System.Drawing.Point(0, 24)
        Me.xItemPanelParity.Name = "xItemPanelParity"
        Me.xItemPanelParity.Size = New System.Drawing.Size(111, 233)
        Me.xItemPanelParity.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2010
        Me.xItemPanelParity.TabIndex = 2
        '
        'CheckBoxItem3
        '
        Me.CheckBoxItem3.Name = "CheckBoxItem3"
        Me.CheckBoxItem3.Text = "150"
        '
        'CheckBoxItem4
        '
        Me.CheckBoxItem4.Name = "CheckBoxItem4"
        Me.CheckBoxItem4.Text = "300"
        '
        'xSearchAllParity
        '
        '
        '
        '
        Me.xSearchAllParity.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.xSearchAllParity.Dock = System.Windows.Forms.DockStyle.Top
        Me.xSearchAllParity.Location = New System.Drawing.Point(0, 0)
        Me.xSearchAllParity.Name = "xSearchAllParity"
        Me.xSearchAllParity.Size = New System.Drawing.Size(111, 24)
        Me.xSearchAllParity.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2010
        Me.xSearchAllParity.TabIndex = 1
        Me.xSearchAllParity.Text = "扫描全部"
        '
        'GroupPanel1
        '
        Me.GroupPanel1.CanvasColor = System.Drawing.SystemColors.Control
        Me.GroupPanel1.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.Office2010
        Me.GroupPanel1.Controls.Add(Me.xItemPanelBaudRate)
        Me.GroupPanel1.Controls.Add(Me.xSearchAllBaudrate)
        Me.GroupPanel1.Dock = System.Windows.Forms.DockStyle.Left
        Me.GroupPanel1.DrawTitleBox = False
        Me.GroupPanel1.Location = New System.Drawing.Point(107, 0)
        Me.GroupPanel1.Name = "GroupPanel1"
        Me.GroupPanel1.Size = New System.Drawing.Size(117, 281)
        '
        '
        '
        Me.GroupPanel1.Style.BackColor2SchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground2
        Me.GroupPanel1.Style.BackColorGradientAngle = 90
        Me.GroupPanel1.Style.BackColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        Me.GroupPanel1.Style.BorderBottom = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.GroupPanel1.Style.BorderBottomWidth = 1
        Me.GroupPanel1.Style.BorderColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.GroupPanel1.Style.BorderLeft = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.GroupPanel1.Style.BorderLeftWidth = 1
        Me.GroupPanel1.Style.BorderRight = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.GroupPanel1.Style.BorderRightWidth = 1
        Me.GroupPanel1.Style.BorderTop = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.GroupPanel1.Style.BorderTopWidth = 1
        Me.GroupPanel1.Style.CornerDiameter = 4
        Me.GroupPanel1.Style.CornerType = DevComponents.DotNetBar.eCornerType.Rounded
        Me.GroupPanel1.Style.TextAlignment = DevComponents.DotNetBar.eStyleTextAlignment.Center
        Me.GroupPanel1.Style.TextColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.GroupPanel1.Style.TextLineAlignment = DevComponents.DotNetBar.eStyleTextAlignment.Near
        '
        '
        '
        Me.GroupPanel1.StyleMouseDown.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        '
        '
        Me.GroupPanel1.StyleMouseOver.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.GroupPanel1.TabIndex = 2
        Me.GroupPanel1.Text = "波特率"
        '
        'xItemPanelBaudRate
        '
        Me.xItemPanelBaudRate.AutoScroll = True
        Me.xItemPanelBaudRate.BackgroundStyle.Class = "ItemPanel"
        Me.xItemPanelBaudRate.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.xItemPanelBaudRate.ContainerControlProcessDialogKey = True
        Me.xItemPanelBaudRate.Dock = System.Windows.Forms.DockStyle.Fill
        Me.xItemPanelBaudRate.Items.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.CheckBoxItem1, Me.CheckBoxItem2})
        Me.xItemPanelBaudRate.LayoutOrientation = DevComponents.DotNetBar.eOrientation.Vertical
        Me.xItemPanelBaudRate.Location = New System.Drawing.Point(0, 24)
        Me.xItemPanelBaudRate.Name = "xItemPanelBaudRate"
        Me.xItemPanelBaudRate.Size = New System.Drawing.Size(111, 233)
        Me.xItemPanelBaudRate.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2010
        Me.xItemPanelBaudRate.TabIndex = 2
        '
        'CheckBoxItem1
        '
        Me.CheckBoxItem1.Name = "CheckBoxItem1"
        Me.CheckBoxItem1.Text = "150"
        '
        'CheckBoxItem2
        '
        Me.CheckBoxItem2.Name = "CheckBoxItem2"
        Me.CheckBoxItem2.Text = "300"
        '
        'xSearchAllBaudrate
        '
        '
        '
        '
        Me.xSearchAllBaudrate.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.xSearchAllBaudrate.Dock = System.Windows.Forms.DockStyle.Top
        Me.xSearchAllBaudrate.Location = New System.Drawing.Point(0, 0)
        Me.xSearchAllBaudrate.Name = "xSearchAllBaudrate"
        Me.xSearchAllBaudrate.Size = New System.Drawing.Size(111, 24)
        Me.xSearchAllBaudrate.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2010
        Me.xSearchAllBaudrate.TabIndex = 1
        Me.xSearchAllBaudrate.Text = "扫描全部"
        '
        'GroupPanel2
        '
        Me.GroupPanel2.CanvasColor = System.Drawing.SystemColors.Control
        Me.GroupPanel2.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.Office2010
        Me.GroupPanel2.Controls.Add(Me.xItemPanelCOM)
        Me.GroupPanel2.Controls.Add(Me.xSearchAllCOM)
        Me.GroupPanel2.Dock = System.Windows.Forms.DockStyle.Left
        Me.GroupPanel2.DrawTitleBox = False
        Me.GroupPanel2.Location = New System.Drawing.Point(0, 0)
        Me.GroupPanel2.Name = "GroupPanel2"
        Me.GroupPanel2.Size = New System.Drawing.Size(107, 281)
        '
        '
        '
        Me.GroupPanel2.Style.BackColor2SchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground2
        Me.GroupPanel2.Style.BackColorGradientAngle = 90
        Me.GroupPanel2.Style.BackColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        Me.GroupPanel2.Style.BorderBottom = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.GroupPanel2.Style.BorderBottomWidth = 1
        Me.GroupPanel2.Style.BorderColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.GroupPanel2.Style.BorderLeft = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.GroupPanel2.Style.BorderLeftWidth = 1
        Me.GroupPanel2.Style.BorderRight = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.GroupPanel2.Style.BorderRightWidth = 1
        Me.GroupPanel2.Style.BorderTop = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.GroupPanel2.Style.BorderTopWidth = 1
        Me.GroupPanel2.Style.CornerDiameter = 4
        Me.GroupPanel2.Style.CornerType = DevComponents.DotNetBar.eCornerType.Rounded
        Me.GroupPanel2.Style.TextAlignment = DevComponents.DotNetBar.eStyleTextAlignment.Center
        Me.GroupPanel2.Style.TextColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.GroupPanel2.Style.TextLineAlignment = DevComponents.DotNetBar.eStyleTextAlignment.Near
        '
        '
        '
        Me.GroupPanel2.StyleMouseDown.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        '
        '
        Me.GroupPanel2.StyleMouseOver.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.GroupPanel2.TabIndex = 3
        Me.GroupPanel2.Text = "串口"
        '
        'xItemPanelCOM
        '
        Me.xItemPanelCOM.AutoScroll = True
        Me.xItemPanelCOM.BackgroundStyle.Class = "ItemPanel"
        Me.xItemPanelCOM.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.xItemPanelCOM.ContainerControlProcessDialogKey = True
        Me.xItemPanelCOM.Dock = System.Windows.Forms.DockStyle.Fill
        Me.xItemPanelCOM.Items.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.CheckBoxItem7, Me.CheckBoxItem8})
        Me.xItemPanelCOM.LayoutOrientation = DevComponents.DotNetBar.eOrientation.Vertical
        Me.xItemPanelCOM.Location = New System.Drawing.Point(0, 24)
        Me.xItemPanelCOM.Name = "xItemPanelCOM"
        Me.xItemPanelCOM.Size = New System.Drawing.Size(101, 233)
        Me.xItemPanelCOM.TabIndex = 2
        Me.xItemPanelCOM.Text = "ItemPanel2"
        '
        'CheckBoxItem7
        '
        Me.CheckBoxItem7.Name = "CheckBoxItem7"
        Me.CheckBoxItem7.Text = "COM1"
        '
        'CheckBoxItem8
        '
        Me.CheckBoxItem8.Name = "CheckBoxItem8"
        Me.CheckBoxItem8.Text = "COM2"
        '
        'xSearchAllCOM
        '
        '
        '
        '
        Me.xSearchAllCOM.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.xSearchAllCOM.Dock = System.Windows.Forms.DockStyle.Top
        Me.xSearchAllCOM.Location = New System.Drawing.Point(0, 0)
        Me.xSearchAllCOM.Name = "xSearchAllCOM"
        Me.xSearchAllCOM.Size = New System.Drawing.Size(101, 24)
        Me.xSearchAllCOM.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2010
        Me.xSearchAllCOM.TabIndex = 1
        Me.xSearchAllCOM.Text = "扫描全部"
        '
        'xBackScanCIU
        '
        Me.xBackScanCIU.WorkerReportsProgress = True
        Me.xBackScanCIU.WorkerSupportsCancellation = True
        '
        'xBackScanGauge
        '
        Me.xBackScanGauge.WorkerReportsProgress = True
        Me.xBackScanGauge.WorkerSupportsCancellation = True
        '
        'xScanGauge
        '
        Me.xScanGauge.ButtonStyle = DevComponents.DotNetBar.eButtonStyle.ImageAndText
        Me.xScanGauge.Image = Global.DALNOLIX.GaugeDebug.My.Resources.Resources.rSearch
        Me.xScanGauge.Name = "xScanGauge"
        Me.xScanGauge.Text = "扫描液位计"
        Me.xScanGauge.Visible = False
        '
        'xStopScanGauge
        '
        Me.xStopScanGauge.ButtonStyle = DevComponents.DotNetBar.eButtonStyle.ImageAndText
        Me.xStopScanGauge.Image = Global.DALNOLIX.GaugeDebug.My.Resources.Resources.rStop_24
        Me.xStopScanGauge.Name = "xStopScanGauge"
        Me.xStopScanGauge.Text = "停止扫描"
        Me.xStopScanGauge.Visible = False
        '
        'xScanCIU
        '
        Me.xScanCIU.ButtonStyle = DevComponents.DotNetBar.eButtonStyle.ImageAndText
        Me.xScanCIU.Image = Global.DALNOLIX.GaugeDebug.My.Resources.Resources.rSearch
        Me.xScanCIU.Name = "xScanCIU"
        Me.xScanCIU.Text = "扫描CIU"
        '
        'xStopScanCIU
        '
        Me.xStopScanCIU.ButtonStyle = DevComponents.DotNetBar.eButtonStyle.ImageAndText
        Me.xStopScanCIU.Image = Global.DALNOLIX.GaugeDebug.My.Resources.Resources.rStop_24
        Me.xStopScanCIU.Name = "xStopScanCIU"
        Me.xStopScanCIU.Text = "停止扫描"
        Me.xStopScanCIU.Visible = False
        '
        'FMCommScan
        '
        Me.AcceptButton = Me.xOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.xCancel
        Me.ClientSize = New System.Drawing.Size(792, 328)
        Me.Controls.Add(Me.PanelEx1)
        Me.Controls.Add(Me.PanelEx2)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FMCommScan"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "自动扫描"
        Me.PanelEx2.ResumeLayout(False)
        Me.PanelEx1.ResumeLayout(False)
        Me.PanelEx3.ResumeLayout(False)
        Me.GroupPanel5.ResumeLayout(False)
        Me.GroupPanel4.ResumeLayout(False)
        Me.GroupPanel3.ResumeLayout(False)
        Me.GroupPanel6.ResumeLayout(False)
        Me.GroupPanel1.ResumeLayout(False)
        Me.GroupPanel2.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents PanelEx2 As DevComponents.DotNetBar.PanelEx
    Friend WithEvents xCancel As DevComponents.DotNetBar.ButtonX
    Friend WithEvents xOK As DevComponents.DotNetBar.ButtonX
    Friend WithEvents PanelEx1 As DevComponents.DotNetBar.PanelEx
    Friend WithEvents GroupPanel3 As DevComponents.DotNetBar.Controls.GroupPanel
    Friend WithEvents xItemPanelCIUAddress As DevComponents.DotNetBar.ItemPanel
    Friend WithEvents xCIUAddress0 As DevComponents.DotNetBar.CheckBoxItem
    Friend WithEvents xCIUAddress1 As DevComponents.DotNetBar.CheckBoxItem
    Friend WithEvents xCIUAddress2 As DevComponents.DotNetBar.CheckBoxItem
    Friend WithEvents xCIUAddress3 As DevComponents.DotNetBar.CheckBoxItem
    Friend WithEvents xCIUAddress4 As DevComponents.DotNetBar.CheckBoxItem
    Friend WithEvents xCIUAddress5 As DevComponents.DotNetBar.CheckBoxItem
    Friend WithEvents xSearchAllAddress As DevComponents.DotNetBar.Controls.CheckBoxX
    Friend WithEvents GroupPanel2 As DevComponents.DotNetBar.Controls.GroupPanel
    Friend WithEvents xItemPanelCOM As DevComponents.DotNetBar.ItemPanel
    Friend WithEvents CheckBoxItem7 As DevComponents.DotNetBar.CheckBoxItem
    Friend WithEvents CheckBoxItem8 As DevComponents.DotNetBar.CheckBoxItem
    Friend WithEvents xSearchAllCOM As DevComponents.DotNetBar.Controls.CheckBoxX
    Friend WithEvents GroupPanel1 As DevComponents.DotNetBar.Controls.GroupPanel
    Friend WithEvents xItemPanelBaudRate As DevComponents.DotNetBar.ItemPanel
    Friend WithEvents CheckBoxItem1 As DevComponents.DotNetBar.CheckBoxItem
    Friend WithEvents CheckBoxItem2 As DevComponents.DotNetBar.CheckBoxItem
    Friend WithEvents xSearchAllBaudrate As DevComponents.DotNetBar.Controls.CheckBoxX
    Friend WithEvents xCIUAddress6 As DevComponents.DotNetBar.CheckBoxItem
    Friend WithEvents xCIUAddress7 As DevComponents.DotNetBar.CheckBoxItem
    Friend WithEvents xCIUAddress8 As DevComponents.DotNetBar.CheckBoxItem
    Friend WithEvents xCIUAddress9 As DevComponents.DotNetBar.CheckBoxItem
    Friend WithEvents xBackScanCIU As System.ComponentModel.BackgroundWorker
    Friend WithEvents xBackScanGauge As System.ComponentModel.BackgroundWorker
    Friend WithEvents GroupPanel6 As DevComponents.DotNetBar.Controls.GroupPanel
    Friend WithEvents xItemPanelParity As DevComponents.DotNetBar.ItemPanel
    Friend WithEvents CheckBoxItem3 As DevComponents.DotNetBar.CheckBoxItem
    Friend WithEvents CheckBoxItem4 As DevComponents.DotNetBar.CheckBoxItem
    Friend WithEvents xSearchAllParity As DevComponents.DotNetBar.Controls.CheckBoxX
    Friend WithEvents PanelEx3 As DevComponents.DotNetBar.PanelEx
    Friend WithEvents GroupPanel5 As DevComponents.DotNetBar.Controls.GroupPanel
    Friend WithEvents xGaugeItems As DevComponents.DotNetBar.ItemPanel
    Friend WithEvents xPanelGauge As DevComponents.DotNetBar.ItemPanel
    Friend WithEvents xScanGauge As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents xStopScanGauge As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents xGaugeScanProgress As DevComponents.DotNetBar.ProgressBarItem
    Friend WithEvents GroupPanel4 As DevComponents.DotNetBar.Controls.GroupPanel
    Friend WithEvents xCIUItems As DevComponents.DotNetBar.ItemPanel
    Friend WithEvents xItemPanelCIU As DevComponents.DotNetBar.ItemPanel
    Friend WithEvents xScanCIU As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents xStopScanCIU As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents xCIUScanProgress As DevComponents.DotNetBar.ProgressBarItem
End Class
