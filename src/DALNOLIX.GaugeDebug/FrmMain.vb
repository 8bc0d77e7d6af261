' Runs the main window of a gauge debugging tool. It loads the stored communication configuration,
' fills the gauge address box from it, and keeps one ProtocolEnraf instance that is rebuilt
' whenever settings change. Load, the configuration dialogs and the timer-mode switch all end in
' startCommunication, which disposes the previous protocol, creates a new one under a fresh GUID
' and wires up its events. Protocol and gauge events may arrive off the UI thread, so each handler
' re-posts itself through BeginInvoke before it touches any control. The chosen gauge reaches the
' manual command panel through setGauge, which also moves the mission-execute handler onto that
' gauge.
Imports System.ComponentModel

Public Class FrmMain
    Implements IFormPartContainer

    ''' <summary>
    ''' Replaced with a new GUID on every startCommunication call and handed to the protocol
    ''' constructor, so each rebuilt protocol gets its own identifier.
    ''' </summary>
    Public mProtocolGID As Guid


    ''' <summary>
    ''' Holds the last address passed to setGauge, even when no protocol existed to bind it.
    ''' startCommunication falls back to it when nothing is selected in the list.
    ''' </summary>
    Public mGaugeAddress As Integer = 1

    Private _loaded As Boolean = False


    ''' <summary>
    ''' The adapter dialog picks either a port scan or manual editing. On an OK from either path the
    ''' configuration is saved, the gauge list is rebound and the protocol is restarted. If the
    ''' adapter dialog itself is cancelled, the running protocol is left untouched.
    ''' </summary>
    Private Sub xConfig_Click(sender As Object, e As EventArgs) Handles xConfig.Click
        Try
            Dim dlg As FMCommAdapter = FMCommAdapter
            If (dlg.ShowDialog() = Windows.Forms.DialogResult.OK) Then
                If (dlg.mConfigByScan) Then
                    Dim dlg1 As FMCommScan = FMCommScan

                    ' The protocol is released before the scan dialog opens, so the scan can use the
                    ' port. If the scan is cancelled, it is started again on the unchanged settings.
                    If (mProtocol IsNot Nothing) Then
                        mProtocol.Dispose()
                        mProtocol = Nothing
                    End If

                    If dlg1.ShowDialog = Windows.Forms.DialogResult.OK Then
                        mConfig.saveConfig()
                        bindGauge()
                        Me.startCommunication()
                    Else
                        Me.startCommunication()
                    End If
                    dlg1.Close()
                Else
                    Dim dlg2 As Form = FrmCommConfigModify
                    If (dlg2.ShowDialog = Windows.Forms.DialogResult.OK) Then
                        mConfig.saveConfig()
                        bindGauge()
                        Me.startCommunication()
                    End If
                    dlg2.Close()
                End If
            End If
            dlg = Nothing
        Catch ex As Exception
            mLogHelper.writeError(ex)
            MsgBox(ex.Message, MsgBoxStyle.OkOnly, My.Application.Info.Title)
        End Try
    End Sub


    Private Sub FrmMain_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.Office2007ColorTable = DevComponents.DotNetBar.Rendering.eOffice2007ColorScheme.Black

        ' This is assigned before the Try, so the form is published even if loading the
        ' configuration throws.
        mMainForm = Me
        Try
            log4net.Config.XmlConfigurator.Configure()
            '**************************读取配置文件***************************

            mConfig.loadData()
            loadData()
            bindGauge()
            startCommunication()

        Catch ex As Exception
            mLogHelper.writeError(ex)
            MsgBox(ex.Message, MsgBoxStyle.OkOnly, My.Application.Info.Title)
        End Try
    End Sub

    ''' <summary>
    ''' Tears down any existing protocol and builds a new one from mConfig.mCurrentCommConfig. Every
    ''' settings change goes through here, so event wiring and the bound gauge always match the
    ''' current mode.
    ''' </summary>
    Private Sub startCommunication()
        If (mProtocol IsNot Nothing) Then
            mProtocol.Dispose()
            mProtocol = Nothing
        End If

        mProtocolGID = Guid.NewGuid()

        mProtocol = New ProtocolEnraf(mProtocolGID)
        mProtocol.init(mConfig.mCurrentCommConfig)

        ' The send and receive events are subscribed only in timer mode. In manual mode only
        ' eMessage, which feeds the help label, is wired.
        If (My.Settings.TimerCommandEnabled = True) Then
            AddHandler mProtocol.eMessageNotReceived, AddressOf Me.MessageNotReceived
            AddHandler mProtocol.eMessageReceived, AddressOf Me.MessageReceived
            AddHandler mProtocol.eSendData, AddressOf Me.MessageSend
            xLabHelp.Text = "进入定时命令执行模式"
        Else
            xLabHelp.Text = "进入手工命令执行模式"
        End If

        AddHandler mProtocol.eMessage, AddressOf Me.protocolMessage

        mProtocol.run(False)


        showConfigInfo()

        ' Binds the current selection to the new protocol's gauge list; without this the new
        ' protocol would have no gauge for the manual command panel.
        ' A typed address that the panel already shows is taken into the new protocol too.
        If (xGaugeAddress.SelectedItem IsNot Nothing) Then
            setGauge(CType(xGaugeAddress.SelectedItem, Config_Gauge))
        ElseIf (xManualCommand.mGauge IsNot Nothing) Then
            setGauge(mGaugeAddress)
        End If

    End Sub

    ''' <summary>
    ''' Selecting index 0 gives startCommunication a list item to bind. With an empty list nothing
    ''' is selected, and the typed-address path is used instead.
    ''' </summary>
    Private Sub bindGauge()

        xGaugeAddress.DataSource = mConfig.mConfigComm.mGaugeList

        If (mConfig.mConfigComm.mGaugeList.Count > 0) Then
            xGaugeAddress.SelectedIndex = 0
        End If

    End Sub

    ''' <summary>
    ''' A list item wins over typed text. Validating has already rejected text that does not parse
    ''' as an Integer, so the conversion here sees a whole number.
    ''' </summary>
    Private Sub xGaugeAddress_Validated(sender As Object, e As EventArgs) Handles xGaugeAddress.Validated

        If (xGaugeAddress.SelectedItem IsNot Nothing) Then
            Me.setGauge(CType(xGaugeAddress.SelectedItem, Config_Gauge))
        ElseIf (Not String.IsNullOrEmpty(xGaugeAddress.Text.Trim)) Then

            setGauge(Convert.ToInt32(xGaugeAddress.Text))
        End If

    End Sub


    ''' <summary>
    ''' Looks up the gauge by address in the protocol's dictionary, or creates a GaugeEnraf and
    ''' registers it, so repeated calls reuse one object. For example, the first call with 3 adds
    ''' key 3, and a later call with 3 finds it. A negative address is stored but never bound.
    ''' </summary>
    Private Sub setGauge(pGaugeAddress As Integer)

        mGaugeAddress = pGaugeAddress

        ' Before the first protocol exists, only the address is kept; startCommunication applies
        ' it later.
        If (mProtocol Is Nothing OrElse mProtocol.mGaugeList Is Nothing) Then
            Return
        End If

        If (pGaugeAddress >= 0) Then

            Dim vGauge As GaugeBase
            If (mProtocol.mGaugeList.ContainsKey(pGaugeAddress)) Then
                vGauge = mProtocol.mGaugeList(pGaugeAddress)
            Else
                vGauge = New GaugeEnraf(pGaugeAddress)
                vGauge.mContextProtocol = mProtocol
                mProtocol.mGaugeList.Add(pGaugeAddress, vGauge)
            End If

            ' The handler is taken off the gauge shown before, which may be this one, so it is
            ' attached once.
            If (xManualCommand.mGauge IsNot Nothing) Then RemoveHandler xManualCommand.mGauge.eMissionExecute, AddressOf Me.Gauge_eMissionExecute
            xManualCommand.setGauge(vGauge)
            If (xManualCommand.mGauge IsNot Nothing) Then
                AddHandler xManualCommand.mGauge.eMissionExecute, AddressOf Me.Gauge_eMissionExecute
            End If

        End If

        checkControl(Me, True)

    End Sub
    ''' <summary>
    ''' Forwards the address of a configured list entry to the integer overload.
    ''' </summary>
    Private Sub setGauge(pGaugeConfig As Config_Gauge)

        Me.setGauge(pGaugeConfig.mAddress)

    End Sub


    ''' <summary>
    ''' Lets Gauge_eMissionExecute post itself back onto the UI thread with its original arguments.
    ''' </summary>
    Private Delegate Sub _gauge_eMissionExecuteCaller(sender As Object, e As GaugeMissionEventArgs)

    ''' <summary>
    ''' At the start of a manual measurement, the progress bar is shown and the address box is
    ''' locked, so the gauge cannot be swapped mid-measurement. The end of the measurement reverses
    ''' both. Other mission values only refresh the form.
    ''' </summary>
    Private Sub Gauge_eMissionExecute(sender As Object, e As GaugeMissionEventArgs)

        If (Me.InvokeRequired) Then
            Dim e1 As New _gauge_eMissionExecuteCaller(AddressOf Me.Gauge_eMissionExecute)
            Me.BeginInvoke(e1, sender, e)
        Else
            If (e.mGaugeMission = EnumGaugeMission.manualCommandMeasureBegin) Then
                xProgressBar.Visible = True
                xProgressBar.IsRunning = True
                xGaugeAddress.Enabled = False
            ElseIf (e.mGaugeMission = EnumGaugeMission.manualCommandMeasureEnd) Then
                xProgressBar.Visible = False
                xProgressBar.IsRunning = False
                xGaugeAddress.Enabled = True
            End If

            Me.Refresh()
            checkControl(sender, True)
        End If
    End Sub

    ''' <summary>
    ''' Cancelling keeps focus in the box. Validated then only converts typed text that is a whole
    ''' number.
    ''' </summary>
    Private Sub xGaugeAddress_Validating(sender As Object, e As CancelEventArgs) Handles xGaugeAddress.Validating

        ' The check applies only to free text. When a list item is selected, any text is accepted
        ' because Validated uses the item.
        If (xGaugeAddress.SelectedItem Is Nothing) Then
            If Not Integer.TryParse(xGaugeAddress.Text, 0) Then
                MsgBox("请输入正确的仪表地址", MsgBoxStyle.OkOnly, "")
                e.Cancel = True
            End If
        End If
    End Sub

    Sub checkControl(sender As Object, pIsChange As Boolean)

    End Sub
    Function checkReady(pThrowException As Boolean) As Boolean
        Return True
    End Function

    ''' <summary>
    ''' The manual command panel is usable only when timer mode is off, which is the same rule
    ''' xSwitchTimerCommand_ValueChanged applies.
    ''' </summary>
    Sub loadData()
        If (My.Settings.TimerCommandEnabled) Then
            xManualCommand.Enabled = False
        Else
            xManualCommand.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Mirrors the persisted settings and the active port and CIU address into the status controls
    ''' after each restart.
    ''' </summary>
    Private Sub showConfigInfo()
        xSwitchTimerCommand.Value = My.Settings.TimerCommandEnabled
        xAuto3A.Value = My.Settings.auto3A
        xCurrentCOM.Text = mConfig.mCurrentCommConfig.commPort
        xCurrenCIU.Text = mConfig.mCurrentCommConfig.fCIUAddress
    End Sub

    Property mLoaded As Boolean Implements IFormPartContainer.mLoaded
        Get
            Return _loaded
        End Get
        Set(value As Boolean)
            _loaded = value
        End Set
    End Property

    ''' <summary>
    ''' The flag is not read; every call writes the whole configuration.
    ''' </summary>
    Sub saveData(pSaveToStorage As Boolean) Implements IFormPartContainer.saveData
        mConfig.saveConfig()
    End Sub

    Private Sub xAbout_Click(sender As Object, e As EventArgs) Handles xAbout.Click
        Dim dlg As Form = AboutBox
        dlg.ShowDialog()
        dlg.Close()
    End Sub

    ''' <summary>
    ''' Only flips the switch; its ValueChanged handler persists the setting and restarts
    ''' communication.
    ''' </summary>
    Private Sub xTimerCommand_Click(sender As Object, e As EventArgs) Handles xTimerCommand.Click
        xSwitchTimerCommand.Value = (Not xSwitchTimerCommand.Value)

    End Sub

    ''' <summary>
    ''' The protocol is restarted because event subscriptions depend on timer mode and are made only
    ''' in startCommunication.
    ''' </summary>
    Private Sub xSwitchTimerCommand_ValueChanged(sender As Object, e As EventArgs) Handles xSwitchTimerCommand.ValueChanged
        My.Settings.TimerCommandEnabled = xSwitchTimerCommand.Value
        If (My.Settings.TimerCommandEnabled) Then
            xManualCommand.Enabled = False
        Else
            xManualCommand.Enabled = True
        End If
        Try
            startCommunication()
        Catch ex As Exception
            mLogHelper.writeError(ex)
            MsgBox(ex.Message, MsgBoxStyle.OkOnly, My.Application.Info.Title)

        End Try
    End Sub
    ''' <summary>
    ''' The protocol is restarted only when the dialog reports a change, so closing it without edits
    ''' keeps the current connection.
    ''' </summary>
    Private Sub xConfigTimerCommand_Click(sender As Object, e As EventArgs) Handles xConfigTimerCommand.Click
        Try
            Dim dlg2 As FMTimerCommand = FMTimerCommand
            dlg2.ShowDialog()
            If (dlg2.mChanged) Then
                saveData(True)

                startCommunication()
            End If
            dlg2.Close()
        Catch ex As Exception
            mLogHelper.writeError(ex)
            MsgBox(ex.Message, MsgBoxStyle.OkOnly, My.Application.Info.Title)

        End Try
    End Sub

    ''' <summary>
    ''' Shows the exception text of a failed exchange as a failed entry in the manual command panel.
    ''' </summary>
    Private Sub MessageNotReceived(sender As ProtocolBase, e As ProtocolErrorDataEventArgs)
        If (Me.InvokeRequired) Then
            Me.BeginInvoke(New InstrumentMessageNotReceiveEventHandler(AddressOf Me.MessageNotReceived), sender, e)
        Else
            xManualCommand.addReceive(e.mException.Message, EnumMessageStatus.fail)
        End If
    End Sub

    ''' <summary>
    ''' Shows the response string of a successful exchange as a successful entry in the panel.
    ''' </summary>
    Private Sub MessageReceived(sender As Object, e As ProtocolDataEventArgs)
        If (Me.InvokeRequired) Then
            Me.BeginInvoke(New InstrumentMessageReceivedEventHandler(AddressOf Me.MessageReceived), sender, e)
        Else
            xManualCommand.addReceive(e.mCommandData.mResponseString, EnumMessageStatus.success)
        End If
    End Sub

    ''' <summary>
    ''' Echoes each outgoing request string into the panel's send log.
    ''' </summary>
    Private Sub MessageSend(sender As Object, e As SendEventArgs)
        If (Me.InvokeRequired) Then
            Me.BeginInvoke(New EventHandler(Of SendEventArgs)(AddressOf Me.MessageSend), sender, e)
        Else
            xManualCommand.addSend(e.mRequestString)
        End If
    End Sub

    ''' <summary>
    ''' Protocol status messages replace the help label text, the same label startCommunication uses
    ''' to announce the mode.
    ''' </summary>
    Private Sub protocolMessage(sender As Object, e As MessageEventArgs)
        If (Me.InvokeRequired) Then
            Me.BeginInvoke(New EventHandler(Of MessageEventArgs)(AddressOf Me.protocolMessage), sender, e)
        Else
            xLabHelp.Text = e.mMessage
        End If
    End Sub



    ''' <summary>
    ''' Only the setting is written here; nothing in this form passes it on to the protocol.
    ''' </summary>
    Private Sub xAuto3A_ValueChanged(sender As Object, e As EventArgs) Handles xAuto3A.ValueChanged
        My.Settings.auto3A = xAuto3A.Value
    End Sub
End Class
