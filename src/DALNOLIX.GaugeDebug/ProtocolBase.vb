' Base for a protocol that talks to gauges through one IO adapter and sends one command at a time.
' A 20 ms timer calls heartBeatBegin, which holds _MutexPatrol, checks whether the last sent
' command is still waiting, retries or abandons it on timeout, and calls the derived heartBeat at
' most once per cycleInterval. Outside callers use sendWaitCommand, which takes the same mutex and
' sends a requester's pending packet. init(Config_CIU) must run before polling, to set the config
' and build the gauge list; Dispose sets _Halt and stops the timer before releasing the adapter
' and event handlers.
Imports System.Threading


Public MustInherit Class ProtocolBase
    Implements ISoldier

    Implements IProtocolRequest

    Public Event eSendData As EventHandler(Of SendEventArgs)
    Public Event eMessage As EventHandler(Of MessageEventArgs)
    ''' <summary>
    ''' Stays Nothing unless run finds TimerCommandEnabled; closeTimer sets it back to Nothing.
    ''' </summary>
    Protected xCycleTimerCtrl As Timers.Timer
    Protected _ReceivedBuffer As New List(Of Byte)
    Public mCommConfig As Config_CIU
    Protected _GaugeEnumerator As IEnumerator
    Protected _GaugeCount As Integer = 1
    ''' <summary>
    ''' Keeps a timer heartbeat and a sendWaitCommand call from running together; a Mutex belongs to
    ''' a thread, so it must be released on the thread that took it.
    ''' </summary>
    Protected _MutexPatrol As New System.Threading.Mutex
    Public mCIUAddress As Integer = 0
    Protected _viaCIU As Boolean
    ''' <summary>
    ''' 自动检测和下载数据，暂时
    ''' </summary>
    ''' <remarks></remarks>
    Public mAutoPatrol As Boolean
    Protected _CIUWaitSecond As Integer = 60
    Protected _gaugeWaitSecond As Integer = 5
    ''' <summary>
    ''' Each timeout adds one to the sent packet's mTryCounter; the packet is resent while the
    ''' counter stays below this limit and abandoned once it reaches it.
    ''' </summary>
    Protected _tryCountMax As Integer = 3
    ''' <summary>
    ''' Gauge waiting for a reply; read and cleared under _lockWaitGauge in clearWaitGauge.
    ''' </summary>
    Private _WaitGauge As GaugeBase
    Protected _lockWaitGauge As New System.Threading.Mutex
    ''' <summary>
    ''' 优先级的waitting，由UI造成
    ''' </summary>
    ''' <remarks></remarks>
    Public mPriorityGauge As GaugeBase
    Protected _RWLockCommand As New ReaderWriterLock
    Public ReadOnly Property mRWLockWaitCommand As ReaderWriterLock Implements IProtocolRequest.mRWLockWaitCommand
        Get
            ' Created with the protocol, so threads that read this first at the same time share
            ' one lock.
            If _RWLockCommand Is Nothing Then
                _RWLockCommand = New ReaderWriterLock
            End If
            Return _RWLockCommand
        End Get
    End Property
    Protected _WaitCommand As PacketProtocolBase
    ''' <summary>
    ''' Holds one pending packet; patrolWaitCommand reads it while holding mRWLockWaitCommand's
    ''' writer lock.
    ''' </summary>
    Public Property mWaitCommandQueue As PacketProtocolBase Implements IProtocolRequest.mWaitCommandQueue
        Get
            Return _WaitCommand
        End Get
        Set(value As PacketProtocolBase)
            _WaitCommand = value
        End Set
    End Property
    Protected _connectCIUTryCount As Integer = 0
    Private _CIUFound As Boolean = True
    Public Property mCIUFound As Boolean
        Get
            Return _CIUFound
        End Get
        Set(value As Boolean)
            ' Resets the connect try count only when the flag goes from False to True; setting
            ' True again leaves the count as it is.
            If value = True AndAlso _CIUFound = False Then
                _connectCIUTryCount = 0
            End If
            _CIUFound = value
        End Set
    End Property
    ''' <summary>
    ''' Command awaiting a reply; Nothing means the line is free for the next send.
    ''' </summary>
    Protected _SentCommandData As PacketRequestBase
    Protected _lockSentCommandData As New System.Threading.Mutex
    Protected _LastTime As DateTime
    Public Sub clearWaitGauge()
        ' If the lock isn't obtained within one second, nothing is cleared and no error is raised.
        If _lockWaitGauge.WaitOne(1000, False) Then
            Try
                If mWaitGauge IsNot Nothing Then
                    ' Clears the gauge's own pending packet before dropping the reference, so the
                    ' gauge is not left holding a packet.
                    mWaitGauge.mWaitCommandQueue = Nothing
                End If
                mWaitGauge = Nothing
            Finally
                _lockWaitGauge.ReleaseMutex()
            End Try
        End If
    End Sub
    Protected Property mWaitGauge As GaugeBase
        Get
            Return _WaitGauge
        End Get
        Set(value As GaugeBase)
            _WaitGauge = value
            If _WaitGauge IsNot Nothing Then
                ' Assigning a gauge starts its wait; assigning Nothing starts nothing.
                _WaitGauge.beginWait()
            End If
        End Set
    End Property
    Public Overridable Sub raiseMessageEvent(pMessage As String)
        If eMessageEvent IsNot Nothing Then
            RaiseEvent eMessage(Me, New MessageEventArgs(pMessage))
        End If
    End Sub
    ''' <summary>
    ''' Returns True when a new command may be sent. No lock within 100 ms gives False. A command
    ''' younger than Math.Max(500, fDelayMSecond) ms gives False; for example, 300 waits 500 ms and
    ''' 2000 waits 2000 ms. An older command goes to clearSentCommand, which gives False after a
    ''' resend and True after giving up. Mutex is reentrant for its owner, so the nested WaitOne in
    ''' clearSentCommand succeeds.
    ''' </summary>
    Protected Function checkSentCommandIsNothing() As Boolean
        If _lockSentCommandData.WaitOne(100, False) Then
            Try
                If _SentCommandData IsNot Nothing Then
                    Dim xSpend As TimeSpan = Date.Now.Subtract(_SentCommandData.mRequestTime)
                    If xSpend.TotalMilliseconds < Math.Max(500, Me.mCommConfig.fDelayMSecond) Then
                        Return False
                    End If
                    If clearSentCommand() = False Then
                        Return False
                    End If
                End If
            Finally
                _lockSentCommandData.ReleaseMutex()
            End Try
            Return True
        Else
            Return False
        End If

    End Function
    Public Event eMessageNotReceived As InstrumentMessageNotReceiveEventHandler
    ''' <summary>
    ''' 收到指令答复信息
    ''' </summary>
    ''' <remarks></remarks>
    Public Event eMessageReceived As InstrumentMessageReceivedEventHandler
    ''' <summary>
    ''' Gauges keyed by fGaugeAddress; addGauge keeps one gauge per address.
    ''' </summary>
    Public mGaugeList As New Dictionary(Of Integer, GaugeBase)
    Protected Sub raiseCommandNotReceivedEvent(pPacket As ProtocolErrorDataEventArgs)
        ' The waiting gauge is released before handlers run, so they see no gauge still waiting.
        clearWaitGauge()
        RaiseEvent eMessageNotReceived(Me, pPacket)
    End Sub
    Protected Sub raiseCommandReceivedEvent(pPacket As PacketResponseBase)
        RaiseEvent eMessageReceived(Me, New ProtocolDataEventArgs(pPacket))
    End Sub
    ''' <summary>
    ''' Returns False when the packet was resent, so the caller keeps waiting. Returns True when
    ''' there is no command, or when the retry limit is reached; in that case eMessageNotReceived is
    ''' raised with a message saying the command timed out, and the slot is cleared. It also returns
    ''' False if the lock isn't obtained within 100 ms.
    ''' </summary>
    Protected Function clearSentCommand() As Boolean
        If _lockSentCommandData.WaitOne(100, False) Then
            Try
                If _SentCommandData IsNot Nothing Then
                    _SentCommandData.mTryCounter += 1
                    If _SentCommandData.mTryCounter < _tryCountMax Then
                        sendCommandBase(_SentCommandData)
                        Return False
                    Else
                        raiseCommandNotReceivedEvent(New ProtocolErrorDataEventArgs(_SentCommandData, "命令" & _SentCommandData.toRequestString & "已超时"))
                        _SentCommandData = Nothing
                    End If

                End If
            Finally
                _lockSentCommandData.ReleaseMutex()
            End Try
            Return True
        Else
            Return False
        End If

    End Function

    ''' <summary>
    ''' 添加探头到list
    ''' </summary>
    ''' <param name="pGauge">探头</param>
    ''' <remarks></remarks>
    Public Sub addGauge(pGauge As GaugeBase)
        ' A second gauge with an address already listed is ignored, and its mContextProtocol is
        ' not set.
        If Not mGaugeList.ContainsKey(pGauge.mData.fGaugeAddress) Then
            pGauge.mContextProtocol = Me
            mGaugeList.Add(pGauge.mData.fGaugeAddress, pGauge)
        End If
    End Sub


    Public MustOverride Sub heartBeat()
    Protected MustOverride Sub sendCommandBase(pSendData As PacketRequestBase)
    Public Overridable Function run(pThrowError As Boolean) As Boolean
        If My.MySettings.Default.TimerCommandEnabled Then
            ' Ticks every 20 ms on a thread-pool thread; heartBeatBegin's own checks keep the real
            ' work down to once per cycleInterval.
            xCycleTimerCtrl = New Timers.Timer(20)
            AddHandler xCycleTimerCtrl.Elapsed, AddressOf xCycleTimerCtrl_Elapsed
            xCycleTimerCtrl.Enabled = True
        End If
        Return True
    End Function


    Protected Sub xCycleTimerCtrl_Elapsed(sender As Object, e As System.Timers.ElapsedEventArgs)
        If _Halt Then
            closeTimer()
            Return
        End If
        If _pause Then
            Return
        End If
        ' Counts ticks since heartBeatBegin last ran; the Finally resets it, so only ticks skipped
        ' while busy add up.
        _heartBeatErrorCount += 1
        If _heartBeatBusy = False Then
            Try
                _heartBeatBusy = True
                heartBeatBegin()
            Catch ex As Exception
                ' Any exception from a heartbeat is shown in a message box, and the timer keeps
                ' running.
                MsgBox(ex.Message)
            Finally
                _heartBeatErrorCount = 0
                _heartBeatBusy = False
            End Try
        End If

        ' More than 1000 skipped ticks is about 20 s at 20 ms; the timer stops and a message says
        ' the serial port has stopped from a system or hardware fault and needs a restart.
        If _heartBeatErrorCount > 1000 Then
            closeTimer()
            MsgBox("串口" & mPortName & "因系统或硬件故障，已停止工作，要恢复请排除故障以后重启软件或电脑。")
        End If

    End Sub
    Private _heartBeatErrorCount As Integer
    Protected _heartBeatBusy As Boolean = False
    Protected _pause As Boolean = False
    Private _lastBeatTime As DateTime = DateTime.Now
    Public Sub heartBeatBegin()
        ' OrElse skips WaitOne when halted, and the return comes before the Try, so ReleaseMutex
        ' runs only after a successful wait.
        If _Halt OrElse Me._MutexPatrol.WaitOne(20, False) = False Then
            Return
        End If
        Try
            If Not checkSentCommandIsNothing() Then
                Return
            End If
            Dim xSpend As TimeSpan = Date.Now.Subtract(_lastBeatTime)
            ' For example, with a 200 ms interval and the last beat 150 ms ago, this tick does
            ' nothing.
            If xSpend.TotalMilliseconds < Me.cycleInterval Then
                Return
            End If
            ' Recorded before heartBeat runs, so the interval is measured from one beat's start to
            ' the next.
            _lastBeatTime = Date.Now
            heartBeat()
        Finally
            Me._MutexPatrol.ReleaseMutex()
        End Try

    End Sub
    Protected Sub closeTimer()
        If xCycleTimerCtrl IsNot Nothing Then
            ' The handler is removed before the timer is disabled, so this is also called from
            ' inside the Elapsed handler.
            RemoveHandler xCycleTimerCtrl.Elapsed, AddressOf xCycleTimerCtrl_Elapsed
            xCycleTimerCtrl.Enabled = False
            xCycleTimerCtrl = Nothing
        End If
    End Sub
    Public ReadOnly Property cycleInterval As Integer
        Get
            ' In milliseconds, as it is compared with TotalMilliseconds in heartBeatBegin.
            Return My.MySettings.Default.TimerCommandInterval
        End Get
    End Property
    ''' <summary>
    ''' 用来外部控制，不要走定时器
    ''' </summary>
    ''' <param name="pRequestObject"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function sendWaitCommand(pRequestObject As IProtocolRequest) As Boolean
        ' Gives False without sending when a heartbeat holds the mutex for more than 100 ms.
        If _MutexPatrol.WaitOne(100, False) Then
            Try
                Return patrolWaitCommand(pRequestObject)
            Finally
                _MutexPatrol.ReleaseMutex()
            End Try
        Else
            Return False
        End If
    End Function
    ''' <summary>
    ''' True means the call is done: halted, line busy, or packet sent. False means nothing pending
    ''' or the writer lock timed out. If _lockSentCommandData isn't obtained within 100 ms, control
    ''' reaches End Function and VB returns False.
    ''' </summary>
    Protected Function patrolWaitCommand(pObject As IProtocolRequest) As Boolean
        If _Halt Then
            Return True
        End If

        If _lockSentCommandData.WaitOne(100, False) Then
            Try
                If Not checkSentCommandIsNothing() Then
                    Return True
                End If
            Finally
                _lockSentCommandData.ReleaseMutex()
            End Try
            Try
                ' ReaderWriterLock throws ApplicationException on timeout; this happens before the
                ' inner Try, so no release is attempted for a lock that was never taken.
                pObject.mRWLockWaitCommand.AcquireWriterLock(100)
                Try
                    If pObject.mWaitCommandQueue IsNot Nothing Then
                        ' The pending packet must be a PacketEnrafRequest; any other type fails
                        ' this narrowing conversion, and that error is not caught here.
                        Dim xCommand As PacketEnrafRequest = pObject.mWaitCommandQueue
                        If TypeOf pObject Is GaugeBase Then
                            ' Only a gauge becomes mWaitGauge, which starts its wait; a
                            ' protocol-level requester sends without one.
                            Me.mWaitGauge = pObject
                        End If
                        sendCommandBase(xCommand)
                        Return True
                    Else
                        Return False
                    End If
                Finally
                    pObject.mRWLockWaitCommand.ReleaseWriterLock()
                End Try

            Catch eex As ApplicationException
                MsgBox(eex.Message)
                Return False
            End Try

        End If

    End Function
    Public ReadOnly Property mIsUseBackupComm As Boolean
        Get
            If mIOAdapter IsNot Nothing Then
                Return mIOAdapter.mIsBackup
            Else
                Return False
            End If
        End Get
    End Property
    ''' <summary>
    ''' 传输初始指令
    ''' </summary>
    ''' <param name="pComm"></param>
    ''' <remarks></remarks>
    Public Function init(pComm As Config_CIU) As Boolean
        mCommConfig = pComm
        mCIUAddress = pComm.fCIUAddress
        For Each xGaugeConfig As Config_Gauge In pComm.mGaugeList
            Dim xGauge As GaugeEnraf = New GaugeEnraf(xGaugeConfig)
            addGauge(xGauge)
        Next
        init()
        Return True
    End Function

    Public MustOverride Sub getInputMessage(ByVal pMessage() As Byte)
#Region "IoAdapter"
    Public MustOverride ReadOnly Property mIsRun As Boolean
    ''' <summary>
    ''' 这些属性保留主要为了向上兼容。
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property mPortName As String
        Get
            If mIOAdapter IsNot Nothing Then
                Return mIOAdapter.portName
            Else
                ' Without an adapter the name comes from mCommConfig, which is Nothing until
                ' init(Config_CIU) runs.
                Return mCommConfig.commPort
            End If
        End Get
    End Property
    ''' <summary>
    ''' 通信端口
    ''' </summary>
    ''' <remarks></remarks>
    Public MustOverride Property mIOAdapter As IOAdapterBase
#End Region
#Region "IDisposable Support"
    Private disposedValue As Boolean = False ' To detect redundant calls
    Protected Sub closeIOAdapter()
        If mIOAdapter IsNot Nothing Then
            ' The adapter is marked halted before Dispose, then the reference is cleared so
            ' mIOAdapter checks see Nothing.
            mIOAdapter.mHalt = True
            mIOAdapter.Dispose()
            mIOAdapter = Nothing
        End If
    End Sub
    ' IDisposable
    Protected Overridable Sub Dispose(disposing As Boolean)
        If Not Me.disposedValue Then
            If disposing Then
                ' The timer stops first so no tick starts a heartbeat against the adapter being
                ' closed.
                closeTimer()

                closeIOAdapter()
                _GaugeEnumerator = Nothing
                ' The pending command is cleared only if the lock comes within 100 ms; otherwise
                ' it is left as it is.
                If _lockSentCommandData.WaitOne(100, False) Then
                    Try
                        _SentCommandData = Nothing
                    Finally
                        _lockSentCommandData.ReleaseMutex()
                    End Try
                End If

                If eSendDataEvent IsNot Nothing Then
                    Array.ForEach(Of [Delegate])(eSendDataEvent.GetInvocationList, Sub(p As [Delegate]) RemoveHandler eSendData, DirectCast(p, EventHandler(Of SendEventArgs)))
                End If
                If eMessageNotReceivedEvent IsNot Nothing Then
                    Array.ForEach(Of [Delegate])(eMessageNotReceivedEvent.GetInvocationList, Sub(p As [Delegate]) RemoveHandler eMessageNotReceived, DirectCast(p, InstrumentMessageNotReceiveEventHandler))
                End If
                If eMessageReceivedEvent IsNot Nothing Then
                    Array.ForEach(Of [Delegate])(eMessageReceivedEvent.GetInvocationList, Sub(p As [Delegate]) RemoveHandler eMessageReceived, DirectCast(p, InstrumentMessageReceivedEventHandler))
                End If
                ' Taking and releasing the writer lock waits up to 10 s for a patrolWaitCommand
                ' still holding it; a timeout throws ApplicationException out of Dispose.
                Me.mRWLockWaitCommand.AcquireWriterLock(10000)
                Try
                Finally
                    Me.mRWLockWaitCommand.ReleaseWriterLock()
                End Try


                If mGaugeList IsNot Nothing AndAlso mGaugeList.Count > 0 Then
                    mGaugeList.Clear()
                End If


            End If
            ' Runs whether or not disposing is True; disposedValue turns later calls into no-ops.
            mGaugeList = Nothing
        End If
        Me.disposedValue = True
    End Sub

    Public Sub Dispose() Implements ISoldier.Dispose
        ' Set before cleanup so timer ticks and heartBeatBegin return at once.
        _Halt = True
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub
#End Region
    ''' <summary>
    ''' 每个CIU的id，启动的时间
    ''' </summary>
    ''' <remarks></remarks>
    Public Property mGID As System.Guid
    Public mProtocolType As EnumProtocolType
    Protected _CIUCommandResult As String
    Public Sub New(pGID As System.Guid)
        mGID = pGID
    End Sub

    Protected _Halt As Boolean
    Private _InitOK As Boolean = False
    Public Overridable Function init() As Boolean

        _Halt = False
        _InitOK = True
        Return True
    End Function

    ''' <summary>
    ''' 返回是否HEX数值，0--9,a-f,
    ''' </summary>
    ''' <param name="pChar"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Protected Function isHexNumberChar(pChar As Char) As Boolean
        ' Case-insensitive: 'f' becomes 'F' and gives True; 'g' gives False.
        Dim pCharUpper As Char = Char.ToUpper(pChar)
        If pCharUpper = "0"c OrElse pCharUpper = "1"c OrElse pCharUpper = "2"c OrElse pCharUpper = "3"c OrElse pCharUpper = "4"c OrElse pCharUpper = "5"c OrElse _
            pCharUpper = "6"c OrElse pCharUpper = "7"c OrElse pCharUpper = "8"c OrElse pCharUpper = "9"c OrElse pCharUpper = "A"c OrElse pCharUpper = "B"c OrElse _
           pCharUpper = "C"c OrElse pCharUpper = "D"c OrElse pCharUpper = "E"c OrElse pCharUpper = "F"c Then
            Return True
        Else
            Return False
        End If
    End Function
    ''' <summary>
    ''' 是否数字，0---9，+-.
    ''' </summary>
    ''' <param name="pChar"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function isDigitNumberChar(pChar As Char) As Boolean
        ' Signs and dots are accepted at any position; their placement is left to Val in
        ' parseNumberString.
        If pChar = "0"c OrElse pChar = "1"c OrElse pChar = "2"c OrElse pChar = "3"c OrElse pChar = "4"c OrElse pChar = "5"c OrElse _
             pChar = "6"c OrElse pChar = "7"c OrElse pChar = "8"c OrElse pChar = "9"c OrElse pChar = "+"c OrElse pChar = "-"c OrElse pChar = "."c Then
            Return True
        Else
            Return False
        End If
    End Function
    ''' <summary>
    ''' 分析是否有数字，用来测试返回结果是否Ctl+A—Float的形式
    ''' </summary>
    ''' <param name="pMessage"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function parseNumberString(pMessage As String) As Double
        ' Collects the first run of characters that isDigitNumberChar accepts and stops at the
        ' first other character after it; Val converts the run. For example, "L=-12.5mm 3" gives
        ' "-12.5", which returns -12.5. Text with no such characters returns 0, and a Nothing
        ' message throws when For Each runs.
        Dim xNumberString As String = String.Empty
        Dim xFoundNumber As Boolean = False
        For Each xCh As Char In pMessage
            If isDigitNumberChar(xCh) Then
                xNumberString &= xCh.ToString
                xFoundNumber = True
            Else
                If xFoundNumber Then
                    Exit For
                End If
            End If
        Next

        Return Val(xNumberString)
    End Function

    Protected _restartCounter As Integer = 0
    ''' <summary>
    ''' 是否初始化
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property mInitOK As Boolean
        Get
            Return _InitOK
        End Get
    End Property
    ''' <summary>
    ''' 创建IOAdapter，各种通信类型不同
    ''' </summary>
    ''' <remarks></remarks>
    Protected MustOverride Sub createIOAdapter()
    Protected Overridable Sub restartIOAdapter(pThrowError As Boolean)
        Do
            ' Polling is paused while the adapter is rebuilt. If every try fails, _pause stays
            ' True, so timer ticks keep returning early.
            Me._pause = True
            _restartCounter += 1
            Try
                closeIOAdapter()
                createIOAdapter()
                Me.mIOAdapter.run(pThrowError)
                Me._pause = False
            Catch ex As Exception
                ' After 31 failed tries, about 30 s of sleeps, the error is shown and retrying
                ' stops; so the 60 limit in the loop condition is never reached.
                If _restartCounter > 30 Then
                    MsgBox(ex.Message)
                    _restartCounter = 0
                    Exit Do
                End If
                Thread.Sleep(1000)
                Continue Do
            End Try
            Exit Do

        Loop While _restartCounter <= 60
        ' Reset here so the next restart starts counting from zero.
        _restartCounter = 0

    End Sub

    Protected Sub raiseSendDataEvents(pPacket As PacketRequestBase)

        RaiseEvent eSendData(Me, New SendEventArgs(pPacket))
    End Sub


#Region "ICA接口"
    ''' <summary>
    ''' 主要用于ICA接口，这些命令立刻执行，不进入队列
    ''' </summary>
    ''' <remarks></remarks>
    Public MustOverride Function runMainComm() As Boolean
    Public ReadOnly Property mAddress As Integer Implements IProtocolRequest.mAddress
        Get
            ' The protocol as requester answers with its CIU address.
            Return mCIUAddress
        End Get
    End Property

    Public Property mHalt As Boolean Implements IProtocolRequest.mHalt
        Get
            Return Me._Halt
        End Get
        Set(value As Boolean)
            Me._Halt = value
            ' Setting True stops the timer and halts the adapter. Setting False only clears the
            ' flag; polling resumes only after run makes a new timer.
            If _Halt Then
                closeTimer()
                If mIOAdapter IsNot Nothing Then
                    mIOAdapter.mHalt = True
                End If
            End If
        End Set
    End Property

#End Region

End Class
