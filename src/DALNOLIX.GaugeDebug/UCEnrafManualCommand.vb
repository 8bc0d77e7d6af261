''' <summary>
''' A user control that sends operator-typed commands to an Enraf gauge, logs each one as a list row
''' with its reply and round-trip time, and between commands runs a timed "3A" request whose result
''' is shown in x3A. setGauge attaches the mission handler. doManualCommand opens a row, stops the
''' timer and starts manual measuring. The gauge's manualCommandMeasureEnd mission is passed to the
''' UI thread by Gauge_eMissionExecute, and manualMeasuringComplete then fills the row and restarts
''' the timer. _currentItem is the single open row that the send and completion paths share, and
''' clearGauge undoes every subscription that setGauge or the timer made.
''' </summary>
Public Class UCEnrafManualCommand
    Implements IFormPart

#Region "gauge顺序不能换，必须在最先"
    Public Property mGauge As GaugeEnraf
    Public Sub setGauge(pGauge As GaugeBase)
        ' Detaches the previous gauge first, so its events no longer reach this control and any
        ' open row is dropped before the new gauge is wired.
        clearGauge()
        mGauge = pGauge
        AddHandler mGauge.eMissionExecute, AddressOf Gauge_eMissionExecute
        ' Only after Load has set mLoaded; otherwise the poll timer is not started here.
        If mLoaded Then
            loadData()
        End If
        checkControl(Me, True)
    End Sub
    Private Sub clearGauge()
        If mGauge IsNot Nothing Then
            '取消自动巡测
            If _RequestAdapter IsNot Nothing Then
                _RequestAdapter = Nothing
                RemoveHandler mGauge.eValueReceived, AddressOf mGauge_valueReceived
            End If
            ' Gives automatic patrol back to the gauge, undoing the pause set by the timer.
            mGauge.mStopAutoPatrol = False
            RemoveHandler mGauge.eMissionExecute, AddressOf Gauge_eMissionExecute
        End If
        If xTimer IsNot Nothing Then
            xTimer.Stop()
        End If
        ' addReceive ignores replies while no row is open, so a late reply from the old gauge
        ' cannot overwrite a row.
        _currentItem = Nothing
    End Sub
#End Region
    Private Sub Gauge_eMissionExecute(sender As Object, e As GaugeMissionEventArgs)
        ' Mission events may arrive on a worker thread; BeginInvoke queues this same method on the
        ' UI thread without blocking the caller.
        If Me.InvokeRequired Then
            Dim d As New _gauge_eMissionExecuteCaller(AddressOf Gauge_eMissionExecute)
            Me.BeginInvoke(d, New Object() {sender, e})
        Else
            If e.mGaugeMission = EnumGaugeMission.manualCommandMeasureEnd Then
                manualMeasuringComplete(e.mInfo, e.muserData, e.minfoStatus)
            End If
            checkControl(sender, True)
        End If
    End Sub

    Private Delegate Sub _gauge_eMissionExecuteCaller(sender As Object, e As GaugeMissionEventArgs)

    Private Sub xButtonManualCommand_Click(sender As Object, e As EventArgs) Handles xButtonManualCommand.Click
        doManualCommand()
    End Sub
    Private Sub doManualCommand()
        If xHandCommandInput1.mInputCommand.Length = 0 Then
            MsgBox("请输入正确的手工命令。", MsgBoxStyle.OkOnly, "")
            Exit Sub
        End If
        ' Refuses to send while the gauge is already communicating, and tells the user which task
        ' is running.
        If mGauge.mIsCommDirectly Then
            Dim pMessage As String = mGauge.getMeasureInfo()
            pMessage = "正在执行" & pMessage & ",请停止任务或稍后再进行此操作"
            MsgBox(pMessage, MsgBoxStyle.OkOnly, "")
            Exit Sub
        End If
        ' Input stays locked until a reply arrives; addReceive clears the input and checkControl
        ' turns it back on.
        xHandCommandInput1.Enabled = False
        xButtonManualCommand.Enabled = False
        Try
            ' Polling is paused so that no 3A request interleaves with the manual command;
            ' manualMeasuringComplete restarts it.
            xTimer.Stop()
            ' The row must exist before sending, because the completion writes its result into
            ' _currentItem.
            addSend(xHandCommandInput1.getInputCommand)
            mGauge.startManualMeasuring(xHandCommandInput1.mInputCommand, False)
        Catch ex As Exception
            ' Ends the command as a failure, which completes the row and gives the input back.
            mGauge.manualMeasureComplete("执行手工命令出现错误：" & ex.Message, Nothing, EnumMessageStatus.fail)
            MsgBox("执行手工命令出现错误：" & ex.Message, MsgBoxStyle.OkOnly, "")
        End Try
    End Sub

    Private _currentItem As ListViewItem
    ''' <summary>
    ''' When the count is above 100 the oldest row is removed before adding, so the list peaks at
    ''' 101 rows.
    ''' </summary>
    Public Sub addSend(pMessage As String)
        If xListMessage.Items.Count > 100 Then
            xListMessage.Items.RemoveAt(0)
        End If
        _currentItem = xListMessage.Items.Add(pMessage)
        _currentItem.SubItems.Add("已发送")
        _currentItem.SubItems.Add("")
        xListMessage.TopItem = _currentItem
        _currentItem.BackColor = Color.Black
        _currentItem.ForeColor = Color.LightGreen
        ' The send time is kept in Tag so that addReceive can compute the elapsed milliseconds.
        _currentItem.Tag = Date.Now
    End Sub
    ''' <summary>
    ''' Completes the open row only once: the status column gets the reply text, and _currentItem is
    ''' cleared so that later replies are ignored.
    ''' </summary>
    Public Sub addReceive(pMessage As String, pStatus As EnumMessageStatus)
        If _currentItem IsNot Nothing Then
            _currentItem.SubItems(1).Text = pMessage
            If pStatus = EnumMessageStatus.success OrElse pStatus = EnumMessageStatus.common Then
                _currentItem.BackColor = Color.White
                _currentItem.ForeColor = Color.Black
                If _currentItem.Tag IsNot Nothing Then
                    Dim pStart As Date = _currentItem.Tag
                    Dim pSpan As TimeSpan = Date.Now.Subtract(pStart)
                    ' Sent at 10:00:00.000 and answered at 10:00:00.250 gives "250"; CInt rounds
                    ' fractional milliseconds.
                    _currentItem.SubItems(2).Text = CInt(pSpan.TotalMilliseconds).ToString
                Else
                    _currentItem.SubItems(2).Text = "-"
                End If
            Else
                ' Failure statuses are shown in red with no timing.
                _currentItem.BackColor = Color.White
                _currentItem.ForeColor = Color.Red
                _currentItem.SubItems(2).Text = "-"
            End If
            _currentItem = Nothing
            xHandCommandInput1.setFocusAndClear()
        End If
    End Sub
    Private Delegate Sub manualMeasuringCompleteCaller(ByVal pMessage As String, ByVal pValue As Object, ByVal pResultStatus As EnumMessageStatus)
    Private Sub manualMeasuringComplete(ByVal pMessage As String, ByVal pValue As Object, ByVal pResultStatus As EnumMessageStatus)
        If Me.InvokeRequired Then
            '1.将整个控件定位到容器一线程调用，然后执行本函数，重新从第三行执行
            Dim d As New manualMeasuringCompleteCaller(AddressOf manualMeasuringComplete)
            Me.BeginInvoke(d, New Object() {pMessage, pValue, pResultStatus})
        Else
            If pResultStatus = EnumMessageStatus.success Then
                ' For a successful reply the value text loses its first character and its last
                ' two; "ABCDEFGH" (length 8) becomes Substring(1, 5) = "BCDEF".
                Dim pstring As String = pValue.ToString
                addReceive(pstring.Substring(1, pstring.Length - 3), pResultStatus)
            Else
                addReceive(pMessage, pResultStatus)
            End If
            ' Resumes 3A polling once the manual command is finished.
            xTimer.Start()

        End If
    End Sub

    Private Event eChanged As EventHandler Implements IFormPart.eChanged

    Public Sub checkControl(sender As Object, pIsChange As Boolean) Implements IFormPart.checkControl
        ' Off the UI thread the control states are left unchanged.
        If Me.InvokeRequired Then
            Return
        End If

        ' Disabled by default, so the button stays off when there is no gauge or when pIsChange is
        ' False, as in saveData.
        xButtonManualCommand.Enabled = False
        If mGauge IsNot Nothing Then

            If pIsChange Then
                ' While the gauge is busy, both input and button are locked.
                If mGauge.mIsCommDirectly Then
                    xButtonManualCommand.Enabled = False
                    xHandCommandInput1.Enabled = False
                    Return
                Else
                    xHandCommandInput1.Enabled = True
                End If

                ' The button needs non-empty input.
                If String.IsNullOrEmpty(xHandCommandInput1.mInputCommand) Then
                    xButtonManualCommand.Enabled = False
                Else
                    xButtonManualCommand.Enabled = True
                End If
            End If

        End If

    End Sub

    Public Function checkReady(pThrowException As Boolean) As Boolean Implements IFormPart.checkReady
        Try

            ' Nothing in the Try can throw, so this always reports ready.
            checkReady = True
        Catch ex As Exception
            If pThrowException Then
                Throw ex
            Else
                checkReady = False
            End If
        End Try
    End Function

    Public Sub loadData() Implements IFormPart.loadData
        ' Polling starts only when the gauge has a protocol context, which the tick handler needs
        ' in order to build its adapter.
        If mGauge IsNot Nothing AndAlso mGauge.mContextProtocol IsNot Nothing Then
            '启动自动“3A”巡测
            xTimer.Start()
        End If
    End Sub

    Public Property mLoaded As Boolean Implements IFormPart.mLoaded

    Public Sub saveData(pSaveToStorage As Boolean) Implements IFormPart.saveData
        checkControl(Me, False)
    End Sub


    Private Sub xHandCommandInput1_eChanged(sender As Object, e As System.EventArgs) Handles xHandCommandInput1.eChanged
        checkControl(sender, True)
    End Sub
    Private Sub xTextCommand_KeyUp(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles xHandCommandInput1.ekeyUp
        ' Return runs the command only where the button would.
        If e.KeyCode = Keys.Return AndAlso xButtonManualCommand.Enabled Then
            doManualCommand()
        Else
            checkControl(sender, True)
        End If
    End Sub

    Private Sub UCEnrafManualCommand_Disposed(sender As Object, e As EventArgs) Handles Me.Disposed
        clearGauge()
    End Sub

    Private Sub UCEnrafManualCommand_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' At design time mLoaded stays False, so setGauge does not start loading.
        If Not Me.DesignMode Then
            mLoaded = True
        End If
    End Sub

    Private _RequestAdapter As EnrafProtocolRequesAdapter
    Private Sub xTimer_Tick(sender As Object, e As EventArgs) Handles xTimer.Tick
        ' Polling runs only while the control is visible, the auto3A setting is on and
        ' TimerCommandEnabled is off; in any other case automatic patrol is handed back to the
        ' gauge.
        If Me.Visible AndAlso My.MySettings.Default.auto3A AndAlso Not My.MySettings.Default.TimerCommandEnabled Then
            If mGauge IsNot Nothing AndAlso mGauge.mContextProtocol IsNot Nothing Then
                ' Pauses the gauge's own patrol while this control is polling.
                mGauge.mStopAutoPatrol = True
                ' The handler is attached only when the adapter is created, so repeated ticks do
                ' not add duplicate subscriptions.
                If _RequestAdapter Is Nothing Then
                    _RequestAdapter = New EnrafProtocolRequesAdapter(mGauge, mGauge.mContextProtocol)
                    AddHandler mGauge.eValueReceived, AddressOf mGauge_valueReceived
                End If
                ' The enabled button, which doManualCommand turns off while a command is pending,
                ' together with the not-busy flag, keeps 3A requests away from a manual command.
                If xButtonManualCommand.Enabled AndAlso Not mGauge.mIsCommDirectly Then
                    _RequestAdapter.requestZ3A(mGauge, False)
                End If
            End If
        Else
            mGauge.mStopAutoPatrol = False
        End If

    End Sub

    Private Delegate Sub DG_Gauge_valueReceived(sender As Object, e As GaugeValueReceivedEventArgs)
    Private Sub mGauge_valueReceived(sender As Object, e As GaugeValueReceivedEventArgs)
        ' Value events are passed to the thread that owns x3A before it is touched.
        If x3A.InvokeRequired Then
            Dim d As New DG_Gauge_valueReceived(AddressOf mGauge_valueReceived)
            x3A.BeginInvoke(d, New Object() {sender, e})
            Return
        End If

        '只有自动3A测量，显示到3A
        If e.mGaugeValueType = EnumGaugeValueType._3A Then
            x3A.Text = e.mValue.ToString
        End If
    End Sub

End Class
