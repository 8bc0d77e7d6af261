' Runs one manual command against a single Enraf gauge as a short-lived task. The owner sets
' mGauge, mProtocol, mCommand and mBackground, then calls run, which subscribes to the protocol's
' reply events, sends the command through EnrafProtocolRequesAdapter and starts a one-second
' timer. Results reach the owner through the completion caller given to run: a matching reply, a
' protocol error, a failed send, or the timer counting past mManualCommandWaitSecond. halt and
' Dispose set _Halt so later timer ticks do nothing.
Imports System
Imports System.Timers

Public Class EnrafMeasureManual
    Implements IExtraSoldier
    Private _Protocol As ProtocolEnraf
    Private _Gauge As GaugeEnraf
    Private _RequestAdapter As EnrafProtocolRequesAdapter
    ''' <summary>
    ''' The packet actually sent. Replies are matched against it with isEqual, and it stays Nothing
    ''' until run has sent.
    ''' </summary>
    Private _RequestData As PacketEnrafRequest
    Private _Step As Int32
    Private _SoldierComplete As MissionCompleteCaller
    Private _SoldierProgress As MissionProgressCaller
    Public mCommand As String = String.Empty
    ''' <summary>
    ''' Ticks of the one-second timer since sending, compared with mManualCommandWaitSecond to
    ''' detect the timeout.
    ''' </summary>
    Private _WaitCount As Int32 = 0
    Private WithEvents _Timer As System.Timers.Timer
    ''' <summary>
    ''' 此任务是否是后台任务
    ''' </summary>
    ''' <remarks></remarks>
    Public mBackground As Boolean
    Private disposedValue As Boolean = False
    Public Property mProtocol() As ProtocolEnraf
        Get
            Return Me._Protocol
        End Get
        Set(ByVal Value As ProtocolEnraf)
            Me._Protocol = Value
        End Set
    End Property
    Public Property mGauge() As GaugeEnraf
        Get
            Return Me._Gauge
        End Get
        Set(ByVal Value As GaugeEnraf)
            Me._Gauge = Value
        End Set
    End Property
    ''' <summary>
    ''' 接收到正确回复的时候
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub _Protocol_messageReceived(ByVal sender As Object, ByVal e As ProtocolDataEventArgs)
        ' The gauge's pending command is cleared on any reply, matching or not, before the outcome
        ' is judged.
        mGauge.mWaitCommandQueue = Nothing
        ' A reply that carries an exception is a failure, and the raw response text is passed as
        ' the value.
        If Not e.mException Is Nothing Then
            _SoldierComplete.Invoke(e.mException.Message, e.mCommandData.mResponseString, EnumMessageStatus.fail)
        Else
            ' A reply that arrives before anything was sent is treated as an error and routed
            ' through eMessageNotReceived.
            If _RequestData Is Nothing Then
                eMessageNotReceived(CType(sender, ProtocolBase), New ProtocolErrorDataEventArgs(e.mCommandData.mRequest, "异常数据"))
            Else
                ' Replies to other requests on the same protocol are ignored here, so the timer
                ' keeps counting toward the timeout.
                If _RequestData.isEqual(CType(e.mCommandData.mRequest, PacketEnrafRequest)) Then
                    _SoldierComplete.Invoke("执行手工命令" & mCommand & " -->返回:" & e.mCommandData.mResponseString, e.mCommandData, EnumMessageStatus.success)
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' 接收到错误回复或者未接收到回复，就会出发此事件
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub eMessageNotReceived(ByVal sender As ProtocolBase, ByVal e As ProtocolErrorDataEventArgs)
        ' Any protocol-level failure is reported as a failed task with an empty value.
        _SoldierComplete.Invoke(e.mException.Message, "", EnumMessageStatus.fail)
    End Sub
    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
        If Me.disposedValue = False Then
            ' Setting _Halt before anything is released makes timer ticks that start from now on
            ' return at once instead of using the cleared callers.
            Me._Halt = True
            If disposing Then
                If Not _Protocol Is Nothing Then
                    ' The handlers are removed so the protocol no longer calls into this disposed
                    ' task.
                    RemoveHandler _Protocol.eMessageReceived, AddressOf Me._Protocol_messageReceived
                    RemoveHandler _Protocol.eMessageNotReceived, AddressOf Me.eMessageNotReceived
                End If
                Me._Step = Nothing : Me._RequestAdapter = Nothing : Me._RequestData = Nothing
                If Not Me._Gauge Is Nothing Then
                    Me._Gauge = Nothing
                End If
                If Not Me._Protocol Is Nothing Then
                    Me._Protocol = Nothing
                End If
                Me._SoldierProgress = Nothing
                Me._SoldierComplete = Nothing
                ' Stops the ticks, which would otherwise go on and keep this object alive.
                If Not Me._Timer Is Nothing Then Me._Timer.Dispose()
            End If
        End If
        ' This is set even when disposing is False, so a second call does nothing.
        Me.disposedValue = True
    End Sub

#Region "IDisposable Support"
    Public Sub Dispose()
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub
#End Region

    Public Overloads Function init() As Boolean Implements IExtraSoldier.init
        ' Clears the halt flag so timer ticks are counted again; run does not reset it.
        Me._Halt = False
        Return True
    End Function
    ''' <summary>
    ''' The timeout is counted in timer ticks, which are one second each because run creates the
    ''' timer with a 1000 ms interval.
    ''' </summary>
    Private _mManualCommandWaitSecond As Int32 = 5 ' 默认等待5秒钟
    Public Property mManualCommandWaitSecond() As Int32
        Get
            Return Me._mManualCommandWaitSecond
        End Get
        Set(ByVal Value As Int32)
            Me._mManualCommandWaitSecond = Value
        End Set
    End Property
    Private _Halt As Boolean = False
    ''' <summary>
    ''' 主要是回复是否接收到了足够的数据。
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub _Timer_Elapsed(ByVal sender As Object, ByVal e As System.Timers.ElapsedEventArgs) Handles _Timer.Elapsed
        If _Halt Then
            Exit Sub
        End If
        If Not Me._Timer Is Nothing Then '`设置回复超时事件
            ' The timer is stopped during the tick and restarted only while still waiting. Ticks
            ' therefore never overlap, and the timer stays stopped after a timeout.
            Me._Timer.Stop()
            Me._WaitCount += 1
            _SoldierProgress.Invoke("正在执行手工命令", mBackground)
            ' With the default of 5, ticks 1 to 5 restart the timer and tick 6 makes _WaitCount 6.
            ' The timeout is therefore reported about six seconds after run.
            If Me._WaitCount > mManualCommandWaitSecond Then
                ' BeginInvoke runs the completion callback asynchronously, so the tick returns
                ' before the owner disposes this task.
                _SoldierComplete.BeginInvoke("执行手工命令" & mCommand & " -->超时", Nothing, EnumMessageStatus.fail, Nothing, Nothing)
            Else
                If Not Me._Timer Is Nothing Then
                    Me._Timer.Start()
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' 取得定时器
    ''' 完成任务
    ''' 
    ''' </summary>
    ''' <param name="pProgressCaller"></param>
    ''' <param name="pCompleteCaller"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function run(ByVal pProgressCaller As MissionProgressCaller, ByVal pCompleteCaller As MissionCompleteCaller) As Boolean Implements IExtraSoldier.run
        ' The callers are stored before the null check so that even this error can be reported
        ' through the completion caller.
        _SoldierProgress = pProgressCaller
        _SoldierComplete = pCompleteCaller
        If _Gauge Is Nothing OrElse _Protocol Is Nothing Then
            _SoldierComplete.Invoke("未传递要操作的仪表和串口协议对像，无法启动此操作。", Nothing, EnumMessageStatus.hasError)
            Return False
        End If
        Dim vMessage As String = "执行手工命令,串口" & _Protocol.mIOAdapter.portName & ",仪表" & _Gauge.mAddress
        _SoldierProgress.Invoke(vMessage, Me.mBackground)
        ' The protocol serves both as the request object, whose lock and pending-command slot are
        ' used, and as the sender.
        _RequestAdapter = New EnrafProtocolRequesAdapter(_Protocol, _Protocol)
        ' The handlers are attached before the request is sent so a quick reply cannot be missed.
        AddHandler _Protocol.eMessageReceived, AddressOf Me._Protocol_messageReceived
        AddHandler _Protocol.eMessageNotReceived, AddressOf Me.eMessageNotReceived
        Try
            ' Unknown command text is not rejected, because the adapter sends it as a Z command.
            _RequestData = _RequestAdapter.request(_Gauge, mCommand, True)
            If _RequestData Is Nothing Then
                _SoldierComplete.BeginInvoke("执行手工命令出错,未生成正常发送命令", Nothing, EnumMessageStatus.fail, Nothing, Nothing)
                Return False
            End If
        Catch ex As Exception
            ' A failed send, including a lock timeout wrapped by the adapter, is reported
            ' asynchronously, and no timer is started.
            _SoldierComplete.BeginInvoke("执行手工命令出错," & ex.Message, Nothing, EnumMessageStatus.fail, Nothing, Nothing)
            Return False
        End Try
        _Step = 1
        ' Each tick stands for one second of waiting; _Timer_Elapsed does the timeout count.
        _Timer = New System.Timers.Timer(1000)
        _Timer.Start()
        Return True
    End Function
    Public Overloads Sub halt() Implements IExtraSoldier.halt
        ' Only sets the flag. The timer keeps firing until Dispose, but each tick returns without
        ' counting or reporting.
        Me._Halt = True
    End Sub

End Class
