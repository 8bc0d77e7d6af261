<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class UCEnrafManualCommand
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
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
        Me.components = New System.ComponentModel.Container()
        Me.xButtonManualCommand = New System.Windows.Forms.Button()
        Me.xTimer = New System.Windows.Forms.Timer(Me.components)
        Me.x3A = New System.Windows.Forms.TextBox()
        Me.xListMessage = New System.Windows.Forms.ListView()
        Me.xColumnSend = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.xColumnReceive = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.xColumnTimeSpan = New System.Windows.Forms.ColumnHeader()
        Me.xHandCommandInput1 = New DALNOLIX.GaugeDebug.UCHandCommandInput()
        Me.SuspendLayout()
        '
        'xButtonManualCommand
        '
        Me.xButtonManualCommand.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.xButtonManualCommand.Enabled = False
        Me.xButtonManualCommand.Location = New System.Drawing.Point(8, 191)
        Me.xButtonManualCommand.Name = "xButtonManualCommand"
        Me.xButtonManualCommand.Size = New System.Drawing.Size(97, 32)
        Me.xButtonManualCommand.TabIndex = 13
        Me.xButtonManualCommand.Text = "执行"
        Me.xButtonManualCommand.UseVisualStyleBackColor = True
        '
        'xTimer
        '
        Me.xTimer.Interval = 5000
        '
        'x3A
        '
        Me.x3A.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.x3A.BackColor = System.Drawing.Color.Black
        Me.x3A.Font = New System.Drawing.Font("宋体", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.x3A.ForeColor = System.Drawing.Color.Lime
        Me.x3A.Location = New System.Drawing.Point(142, 194)
        Me.x3A.Name = "x3A"
        Me.x3A.ReadOnly = True
        Me.x3A.Size = New System.Drawing.Size(341, 26)
        Me.x3A.TabIndex = 16
        '
        'xListMessage
        '
        Me.xListMessage.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.xListMessage.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.xColumnSend, Me.xColumnReceive, Me.xColumnTimeSpan})
        Me.xListMessage.HideSelection = False
        Me.xListMessage.Location = New System.Drawing.Point(8, 41)
        Me.xListMessage.Name = "xListMessage"
        Me.xListMessage.Size = New System.Drawing.Size(485, 145)
        Me.xListMessage.TabIndex = 18
        Me.xListMessage.UseCompatibleStateImageBehavior = False
        Me.xListMessage.View = System.Windows.Forms.View.Details
        '
        'xColumnSend
        '
        Me.xColumnSend.Text = "发送"
        Me.xColumnSend.Width = 160
        '
        'xColumnReceive
        '
        Me.xColumnReceive.Text = "接收"
        Me.xColumnReceive.Width = 240
        '
        'xColumnTimeSpan
        '
        Me.xColumnTimeSpan.Text = "延迟毫秒"
        Me.xColumnTimeSpan.Width = 80
        '
        'xHandCommandInput1
        '
        Me.xHandCommandInput1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.xHandCommandInput1.Location = New System.Drawing.Point(8, 4)
        Me.xHandCommandInput1.mInputCommand = ""
        Me.xHandCommandInput1.mLoaded = False
        Me.xHandCommandInput1.Name = "xHandCommandInput1"
        Me.xHandCommandInput1.Size = New System.Drawing.Size(474, 26)
        Me.xHandCommandInput1.TabIndex = 17
        '
        'UCEnrafManualCommand
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.xListMessage)
        Me.Controls.Add(Me.xHandCommandInput1)
        Me.Controls.Add(Me.x3A)
        Me.Controls.Add(Me.xButtonManualCommand)
        Me.Name = "UCEnrafManualCommand"
        Me.Size = New System.Drawing.Size(496, 227)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents xButtonManualCommand As System.Windows.Forms.Button
    Friend WithEvents xTimer As System.Windows.Forms.Timer
    Friend WithEvents x3A As System.Windows.Forms.TextBox
    Friend WithEvents xHandCommandInput1 As DALNOLIX.GaugeDebug.UCHandCommandInput
    Friend WithEvents xListMessage As System.Windows.Forms.ListView
    Friend WithEvents xColumnSend As System.Windows.Forms.ColumnHeader
    Friend WithEvents xColumnReceive As System.Windows.Forms.ColumnHeader
    Friend WithEvents xColumnTimeSpan As System.Windows.Forms.ColumnHeader

End Class
