' Represents one Enraf gauge. It cycles through configured patrol commands, translates SPU error
' codes into text and runs at most one manual command at a time. startManualMeasuring checks that
' the gauge is idle and has an Enraf protocol, then creates an EnrafMeasureManual bound to this
' gauge and protocol, with measureProgress and manualMeasureComplete as its callbacks.
' manualMeasureComplete disposes and clears that task before raising the end event, which frees
' the gauge; stopMeasure and Dispose go through the same path.
Option Strict On

Public Class GaugeEnraf : Inherits GaugeBase
    ''' <summary>
    ''' 巡检观测的命令队列。
    ''' </summary>
    ''' <remarks></remarks>
    Public mPatrolCommands As Queue(Of Config_Command)
    ''' <summary>
    ''' 停止自动巡检 
    ''' </summary>
    ''' <remarks></remarks>
    Public mStopAutoPatrol As Boolean = False
    Private _LastSaveTime As DateTime = DateTime.Now
    ''' <summary>
    ''' 取得下一个巡检命令；
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function getNextPatrolCommand() As Config_Command
        ' Returns Nothing when the queue is empty. The queue is created by initInternal, so a
        ' gauge built from an address alone has none.
        If Me.mPatrolCommands.Count = 0 Then
            Return Nothing
        End If
        ' Round robin: the command is moved to the tail. With [A, B, C] this returns A and leaves
        ' [B, C, A], and the next call returns B.
        Dim vCommand As Config_Command = Me.mPatrolCommands.Dequeue()
        Me.mPatrolCommands.Enqueue(vCommand)
        Return vCommand
    End Function
    ''' <summary>
    ''' 批量查询命令的个数，方便跟踪进度
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property mPatrolCommandsCount() As Int32
        Get
            Return Me.mPatrolCommands.Count
        End Get
    End Property
    ''' <summary>
    ''' 是否含有此命令。
    ''' </summary>
    ''' <param name="pCommand"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function haveCommand(ByVal pCommand As String) As Boolean
        ' Linear scan over the command text, returning True on the first match.
        For Each aCommand As Config_Command In mPatrolCommands
            If aCommand.mCommand = pCommand Then
                Return True
            End If
        Next
        Return False
    End Function
    ''' <summary>
    ''' Enraf 设备的上下文仪表协议
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property mContextEnrafProtocol() As ProtocolEnraf
        Get
            ' Returns Nothing when no protocol is set. A context protocol of another type makes
            ' the cast throw.
            Return CType(Me.mContextProtocol, ProtocolEnraf)
        End Get
        Set(ByVal Value As ProtocolEnraf)
            Me.mContextProtocol = Value
        End Set
    End Property
    Public Overrides Function init() As Boolean
        MyBase.init()
        Return True
    End Function
    Protected Sub initInternal(ByVal pGaugeConfig As Config_Gauge)
        ' The queue copies the configured list at construction, so later changes to that list do
        ' not reach the patrol order.
        Me.mPatrolCommands = New Queue(Of Config_Command)(pGaugeConfig.mCommandList)
    End Sub
    Public Overrides Function run(ByVal pThrowError As Boolean) As Boolean

    End Function
    Public Overrides Sub runThread()

    End Sub
    Public Sub New(ByVal pGaugeAddress As Integer)
        MyBase.new(pGaugeAddress)
    End Sub
    Public Sub New(ByVal pGaugeConfig As Config_Gauge)
        ' The address goes to the base first, and the patrol queue is built afterwards from the
        ' same configuration.
        Me.New(pGaugeConfig.mAddress)
        Me.initInternal(pGaugeConfig)
    End Sub
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            ' A running manual task is halted and its end event raised before the queue is cleared
            ' and the base disposed.
            Me.stopMeasure()
            If Not Me.mPatrolCommands Is Nothing Then
                Me.mPatrolCommands.Clear() : Me.mPatrolCommands = Nothing
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub
    ''' <summary>
    ''' 返回错误代码场景
    ''' </summary>
    ''' <param name="pErrorCode"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function getSPUErrorInfo(ByVal pErrorCode As Int32) As String
        ' Known codes map to fixed texts, and code 611 returns a multi-line text joined with
        ' vbCrLf.
        Select Case pErrorCode
            Case 0 : Return "无错误"
            Case 2 : Return "RAM芯片出错"
            Case 3 : Return "EPROM校验错-须更换"
            Case 4 : Return "非法参数数目，检查XPU&SPU软件是否兼容"
            Case 24 : Return "CC范围错"
            Case 34 : Return "DA范围错"
            Case 44 : Return "DC范围错"
            Case 64 : Return "[DW]范围错"
            Case 74 : Return "[DV]范围错"
            Case 80 : Return "[EQ]马达位置语法错，用[AR]解决"
            Case 81 : Return "[EQ]语法错，用[AR]解决"
            Case 82 : Return "[EQ]马达场位置错，用[AR]解决"
            Case 407 : Return "马达被锁 或 压力传感器拉线断裂 或 压力传感器必须更换"
            Case 556 : Return "无法校准，检查马达限位开关设置"
            Case 601 : Return "压力传感器错误1，压力传感频率太低"
            Case 602 : Return "压力传感器错误2，压力传感频率太高"
            Case 605 : Return "无线张力，检查钢丝以及压力传感器与马达之间的拉线，确认马达未锁住，可试用RS指令重新初始化"
            Case 606 : Return "马达/参考编码器同步错，检查[WT]=EDE并同步编码器"
            Case 611 : Return "线张力太大，试试下面指令：W2=ENRAF2<enter>" & vbCrLf & _
                                                        "SM<enter>" & vbCrLf & _
                                                        "GD<enter>" & vbCrLf & _
                                                        "FR<enter>" & vbCrLf & _
                                                        "SO<enter>" & vbCrLf & _
                                                        "EX<enter>"
            Case 851 : Return "继电器1坏，没安装或无法工作"
            Case 852 : Return "继电器2坏，没安装或无法工作"
            ' Unknown codes fall back to the number followed by a hint, so 999 gives "999" and
            ' then the hint text.
            Case Else : Return pErrorCode & "错误码，请查相关手册"
        End Select
    End Function
    ''' <summary>
    ''' 返回是否可以进行读分组/罐值的测量操作。
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function checkMeasure() As String
        ' An empty result means the measurement may start; otherwise the result holds the reason.
        ' The checks run in order: a manual task already present, then a missing or non-Enraf
        ' protocol, then tankIsActive, which as written always returns an empty string.
        Dim vMessage As String = String.Empty
        If Me.mIsCommDirectly Then
            '已在测量中
            vMessage = "已在测量中,不能进行此操作！"
            Return vMessage
        End If
        If Me.mContextProtocol Is Nothing OrElse Not TypeOf Me.mContextProtocol Is ProtocolEnraf Then
            vMessage = "当前仪表未配置通讯端口或端口未配置为Enraf液位计通讯协议，不能进行此操作！"
            Return vMessage
        End If
        vMessage = tankIsActive()
        If Not String.IsNullOrEmpty(vMessage) Then
            vMessage &= "不能进行此操作！"
            Return vMessage
        End If
        Return vMessage
    End Function
    Public Sub measureProgress(ByVal pMessage As String, ByVal pBackground As Boolean)
        ' Progress from the task is raised as a measureProgress event with success status.
        raiseEventMissionHandler(EnumGaugeMission.measureProgress, pMessage, EnumMessageStatus.success)
    End Sub
    Private Sub measureBusy(ByVal pMessage As String, ByVal pBackground As Boolean)
        ' Refusals from checkMeasure are raised as a measureHalt event with fail status.
        raiseEventMissionHandler(EnumGaugeMission.measureHalt, pMessage, EnumMessageStatus.fail)
    End Sub
    ''' <summary>
    ''' The one current manual task. While it is not Nothing, mIsCommDirectly is True and
    ''' checkMeasure refuses new work.
    ''' </summary>
    Private _MeasureManual As EnrafMeasureManual
    ''' <summary>
    ''' 手工开始一个遥测命令，是为了返回格式化信息方便，所以可能会需要操作指定的遥测分组。
    ''' </summary>
    ''' <param name="pManualCommand"></param>
    ''' <param name="pBackground">是否后台操作。</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function startManualMeasuring(ByVal pManualCommand As String, ByVal pBackground As Boolean) As Boolean
        ' The cast in mContextEnrafProtocol runs first, and a message box is shown only for
        ' foreground requests.
        If Me.mContextEnrafProtocol Is Nothing Then
            Dim vMessage As String = "当前串口或协议类不存在，无法进行手工命令任务"
            If Not pBackground Then
                MsgBox(vMessage)
            End If
            Return False
        End If
        Dim vCheckMessage As String = checkMeasure()
        If String.IsNullOrEmpty(vCheckMessage) Then
            ' The field is set before run so the gauge already counts as busy, and a failure
            ' reported from inside run finds the task to dispose.
            _MeasureManual = New EnrafMeasureManual()
            _MeasureManual.mGauge = Me
            _MeasureManual.mProtocol = Me.mContextEnrafProtocol
            _MeasureManual.mBackground = pBackground
            If Not pBackground Then
                ' Foreground tasks make this gauge the protocol's priority gauge; background tasks
                ' leave it unchanged.
                mContextProtocol.mPriorityGauge = Me
            End If
            raiseEventMissionHandler(EnumGaugeMission.manualCommandMeasureBegin, "开始执行手工命令" & pManualCommand, EnumMessageStatus.common)
            ' mCommand must be set before run, which reads it to build the request.
            _MeasureManual.mCommand = pManualCommand
            _MeasureManual.run(New MissionProgressCaller(AddressOf Me.measureProgress), New MissionCompleteCaller(AddressOf manualMeasureComplete))
            ' True means the task was started, not that it succeeded. Failures inside run and the
            ' final result both arrive through manualMeasureComplete.
            Return True
        Else
            measureBusy(vCheckMessage, pBackground)
            Return False
        End If
    End Function
    Public Sub manualMeasureComplete(ByVal pMessage As String, ByVal pValue As Object, ByVal pResultStatus As EnumMessageStatus)
        ' Disposing and clearing the task first frees the gauge before listeners of the end event
        ' react, so they can start another manual command.
        If Not Me._MeasureManual Is Nothing Then
            Dim vBackground As Boolean
            vBackground = Me._MeasureManual.mBackground
            Me._MeasureManual.Dispose() : Me._MeasureManual = Nothing
        End If
        ' An empty message is replaced by a default success or failure text chosen from
        ' pResultStatus.
        If String.IsNullOrEmpty(pMessage) Then
            pMessage = CStr(IIf(pResultStatus = EnumMessageStatus.success, "手工命令执行成功", "手工命令执行失败"))
        End If
        Me.raiseEventMissionHandler(EnumGaugeMission.manualCommandMeasureEnd, pMessage, pResultStatus, pValue)
    End Sub
    Public Function tankIsActive() As String
        Return String.Empty
    End Function
    Public Overrides Function getMeasureInfo() As String
        ' Reports a text only while a manual task exists.
        If Me._MeasureManual Is Nothing Then
            Return ""
        End If
        Return "执行手工命令"
    End Function
    Public Sub stopMeasure()
        If Not Me._MeasureManual Is Nothing Then
            ' Halts first so the task's timer stops acting, then completes as failed, which
            ' disposes the task.
            Me._MeasureManual.halt()
            manualMeasureComplete("用户停止手工命令任务", "", EnumMessageStatus.fail)
        End If
    End Sub
    Public Overrides ReadOnly Property mIsCommDirectly As Boolean
        Get
            ' Direct communication is True exactly while a manual task object is held.
            If Not Me._MeasureManual Is Nothing Then
                Return True
            End If
            Return False
        End Get
    End Property
End Class
