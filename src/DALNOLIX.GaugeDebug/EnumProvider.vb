' Builds text/value pairs for serial-port settings and process priority, and maps Parity, StopBits
' and Handshake values back to display text. Every get*List method appends to the same m_enumList
' and returns that same object, so calling two of them on one instance mixes their items and both
' callers hold one shared list; call clear between them or use a new instance. The Shared get*Text
' functions need no instance and return 未知类型 for values outside their cases.
Imports System.IO.Ports
Imports DevComponents.Editors
Public Class EnumProvider
    Protected m_enumList As New List(Of ValueObject)
    Sub New()

    End Sub
    Sub clear()
        m_enumList.Clear()
    End Sub
    Sub [add](ByVal text1 As String, ByVal value1 As Object)
        m_enumList.Add(New ValueObject(text1, value1))
    End Sub
    Function getCommPriorityList() As List(Of ValueObject)
        [add]("普通级", ProcessPriorityClass.Normal)
        [add]("优先级", ProcessPriorityClass.AboveNormal)
        [add]("高优先级", ProcessPriorityClass.High)
        [add]("实时级", ProcessPriorityClass.RealTime)
        Return m_enumList
    End Function
    ''' <summary>
    ''' 通讯优先级
    ''' </summary>
    ''' <param name="_cmb"></param>
    ''' <remarks></remarks>
    Sub bindCommPriority(ByVal _cmb As ComboBox)
        ' The binding matches these two strings against ValueObject member names; they are set
        ' before DataSource so they apply as soon as the items arrive.
        _cmb.DisplayMember = "text"
        _cmb.ValueMember = "theValue"
        ' This appends four more items on each call, so binding twice on one instance gives eight
        ' entries.
        _cmb.DataSource = getCommPriorityList()
    End Sub
    Public Function getBaudRateList() As List(Of ValueObject)
        ' The values are boxed Integers, so a bound combo yields an Integer such as 9600, not the
        ' text.
        [add]("300", 300)
        [add]("600", 600)
        [add]("1200", 1200)
        [add]("2400", 2400)
        [add]("4800", 4800)
        [add]("9600", 9600)
        [add]("19200", 19200)
        [add]("38400", 38400)
        [add]("56000", 56000)
        [add]("115200", 115200)
        Return m_enumList
    End Function
    Public Function getParityList() As List(Of ValueObject)

        ' The values are Parity members, so the selected value can be assigned directly to
        ' Config_CIU.parity.
        [add]("无校验", Parity.None)
        [add]("校验位为1 Mark", Parity.Mark)
        [add]("偶校验为0 Space", Parity.Space)
        [add]("偶校验 Even", Parity.Even)
        [add]("奇校验 Odd", Parity.Odd)
        Return m_enumList
    End Function
    Public Shared Function getParityText(ByVal parityValue As Parity) As String
        Select Case parityValue
            Case Parity.None
                Return "无校验"
            Case Parity.Mark
                ' These texts lack the Mark/Space/Even/Odd suffixes shown by getParityList, so
                ' they differ from the list entries.
                Return "校验位为1"
            Case Parity.Space
                Return "偶校验为0"
            Case Parity.Even
                Return "偶校验"
            Case Parity.Odd
                Return "奇校验"
            Case Else
                Return "未知类型"
        End Select

    End Function
    Public Function getDataBitsList() As List(Of ValueObject)
        [add]("7位数据位", 7)
        [add]("8位数据位", 8)
        Return m_enumList
    End Function
    Public Function getStopBitsList() As List(Of ValueObject)
        ' StopBits.None is not offered here, although getStopBitsText handles it.
        [add]("1位", StopBits.One)
        [add]("1.5位", StopBits.OnePointFive)
        [add]("2位", StopBits.Two)
        Return m_enumList
    End Function
    ''' <summary>
    ''' 获取停止位类型说明
    ''' </summary>
    ''' <param name="theValue"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function getStopBitsText(ByVal theValue As StopBits) As String
        Select Case theValue
            ' Only a value set from somewhere other than getStopBitsList can reach this case.
            Case StopBits.None
                Return "无停止位"
            Case StopBits.One
                Return "1位"
            Case StopBits.OnePointFive
                Return "1.5位"
            Case StopBits.Two
                Return "2位"
            Case Else
                Return "未知类型"
        End Select
    End Function

    ''' <summary>
    ''' 获取握手类型信息 
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function getHandShakeTypeList() As List(Of ValueObject)
        [add]("无", Handshake.None)
        [add]("Xon/Xoff", Handshake.XOnXOff)
        [add]("RTS", Handshake.RequestToSend)
        [add]("RTS And Xon/Xoff", Handshake.RequestToSendXOnXOff) '同时支持 Xon/Xoff 和 Request-To-Send.
        Return m_enumList
    End Function
    ''' <summary>
    ''' 获取文本说明
    ''' </summary>
    ''' <param name="theValue"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function getHandShakeTypeText(ByVal theValue As Handshake) As String
        Select Case theValue
            Case Handshake.None
                Return "无"
            Case Handshake.XOnXOff
                Return "Xon/Xoff"
            Case Handshake.RequestToSend
                Return "RTS"
            Case Handshake.RequestToSendXOnXOff
                Return "RTS And Xon/Xoff"
            Case Else
                Return "未知类型"
        End Select
    End Function

    ''' <summary>
    ''' 获取激活的串口
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function getActiveComList() As List(Of ValueObject)
        ' Only port names present when this runs are listed; with none, nothing is added.
        Dim ports As String() = SerialPort.GetPortNames()
        For Each p In ports
            ' The port name is both text and value, so the selection can be stored as
            ' Config_CIU.commPort.
            [add](p, p)
        Next
        Return m_enumList
    End Function
End Class
