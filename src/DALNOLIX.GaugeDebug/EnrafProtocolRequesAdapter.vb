' Turns Enraf command text into request packets and sends them. The string overload of request
' maps two-letter codes to record-letter, CIU or Z packets. Every builder ends in
' request(PacketEnrafRequest), which takes the request object's writer lock, stores the packet as
' that object's pending command and asks the protocol to send it. Both the request object and the
' protocol must be supplied to the constructor.
Option Strict On
Public Class EnrafProtocolRequesAdapter
    Private _RequestObject As IProtocolRequest
    Public ReadOnly Property mRequestObject As IProtocolRequest
        Get
            Return Me._RequestObject
        End Get
    End Property

#Region "A命令"
    ''' <summary>
    ''' 
    ''' </summary>
    ''' <param name="pGauge"></param>
    ''' <param name="pRequestString"></param>
    ''' <returns></returns>
    ''' <remarks>命令返回，正常都是仪表地址 + 命令代码+[*] + 真实值。</remarks>
    Public Function request(ByVal pGauge As GaugeEnraf, ByVal pRequestString As String, ByVal pImportant As Boolean) As PacketEnrafRequest
        ' Matching ignores case, so "bl" and "BL" both build an L record request. "BX" goes to the
        ' CIU addressed by the gauge's protocol, with no gauge address. Any other text, including
        ' an empty string, is sent whole as a Z command, so "3A" becomes a Z request with
        ' mZCommand "3A". A Nothing string throws before any packet is built.
        Select Case pRequestString.ToUpper
            Case "BA"
                Return requestA(pGauge, pImportant)
            Case "BB"
                Return requestB(pGauge, pImportant)
            Case "BC"
                Return requestC(pGauge, pImportant)
            Case "BD"
                Return requestD(pGauge, pImportant)
            Case "BE"
                Return requestE(pGauge, pImportant)
            Case "BF"
                Return requestF(pGauge, pImportant)
            Case "BL"
                Return requestL(pGauge, pImportant)
            Case "BM"
                Return requestM(pGauge, pImportant)
            Case "BX"
                Return requestX(pGauge.mContextProtocol.mCIUAddress, pImportant)
            Case Else
                '看看是属于哪个类型的查询
                Return requestZ(pGauge, pRequestString, pImportant)
        End Select
    End Function
    Public Function request(ByVal pData As PacketEnrafRequest) As PacketEnrafRequest
        Try
            With Me.mRequestObject.mRWLockWaitCommand
                ' 仪表上一条命令是必须已经接收完成。不涉及是否会及时。
                .AcquireWriterLock(1000)
                ' The inner Try starts only after the lock is held, so ReleaseWriterLock runs only
                ' for a lock actually acquired.
                Try
                    ' The pending-command slot is filled before the send call, and both steps
                    ' happen while the lock is held.
                    Me.mRequestObject.mWaitCommandQueue = pData
                    _Protocol.sendWaitCommand(Me.mRequestObject)
                    Return pData
                Finally
                    .ReleaseWriterLock()
                End Try
            End With
        Catch exApp As ApplicationException
            ' Only ApplicationException is wrapped; other exceptions from sending pass through
            ' unchanged.
            Throw New Exception("请求设备命令时出错。", exApp)
        End Try
    End Function
    ''' <summary>
    ''' 检查是否是重复的请求命令。
    ''' </summary>
    ''' <param name="pData"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function checkRepeatCommand(ByVal pData As PacketEnrafRequest) As Boolean
        ' Returns True when pData matches the current pending command on every field isEqual
        ' compares, such as gauge address, record letter and Z command.
        If pData.isEqual(CType(Me.mRequestObject.mWaitCommandQueue, PacketEnrafRequest)) Then
            Return True
        Else
            Return False
        End If


    End Function
    Public Function requestA(ByVal pGauge As GaugeEnraf, ByVal pImportant As Boolean) As PacketEnrafRequest
        ' Each record-letter builder passes the letter's character code (AscW("A") is 65), which
        ' the packet constructor turns back into a character. The CIU address comes from the
        ' gauge's context protocol.
        Return request(New PacketEnrafRequest(pGauge.mContextProtocol, pGauge, AscW("A"c), pImportant))
    End Function
    Public Function requestB(ByVal pGauge As GaugeEnraf, ByVal pImportant As Boolean) As PacketEnrafRequest
        Return request(New PacketEnrafRequest(pGauge.mContextProtocol, pGauge, AscW("B"c), pImportant))
    End Function
    Public Function requestC(ByVal pGauge As GaugeEnraf, ByVal pImportant As Boolean) As PacketEnrafRequest
        Return request(New PacketEnrafRequest(pGauge.mContextProtocol, pGauge, AscW("C"c), pImportant))
    End Function
    Public Function requestD(ByVal pGauge As GaugeEnraf, ByVal pImportant As Boolean) As PacketEnrafRequest
        Return request(New PacketEnrafRequest(pGauge.mContextProtocol, pGauge, AscW("D"c), pImportant))
    End Function
    Public Function requestE(ByVal pGauge As GaugeEnraf, ByVal pImportant As Boolean) As PacketEnrafRequest
        Return request(New PacketEnrafRequest(pGauge.mContextProtocol, pGauge, AscW("E"c), pImportant))
    End Function
    Public Function requestF(ByVal pGauge As GaugeEnraf, ByVal pImportant As Boolean) As PacketEnrafRequest
        Return request(New PacketEnrafRequest(pGauge.mContextProtocol, pGauge, AscW("F"c), pImportant))
    End Function
    Public Function requestL(ByVal pGauge As GaugeEnraf, ByVal pImportant As Boolean) As PacketEnrafRequest
        Return request(New PacketEnrafRequest(pGauge.mContextProtocol, pGauge, AscW("L"c), pImportant))
    End Function
    Public Function requestM(ByVal pGauge As GaugeEnraf, ByVal pImportant As Boolean) As PacketEnrafRequest
        Return request(New PacketEnrafRequest(pGauge.mContextProtocol, pGauge, AscW("M"c), pImportant))
    End Function
    Public Overloads Function requestX(ByVal pCIUAddress As Int32, ByVal pImportant As Boolean) As PacketEnrafRequest
        ' Builds a CIU-level request. The constructor used marks the packet as a CIU command with
        ' instrument type B and never assigns a gauge address.
        Return request(New PacketEnrafRequest(pCIUAddress, AscW("X"c), pImportant))
    End Function
#End Region

#Region "Z命令"
    ''' <summary>
    ''' 请求 Z # 命令 
    ''' </summary>
    ''' <param name="pGauge"></param>
    ''' <param name="pZCommand"></param>
    ''' <param name="pImportant"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overloads Function requestZ(ByVal pGauge As GaugeEnraf, ByVal pZCommand As String, ByVal pImportant As Boolean) As PacketEnrafRequest
        ' The CIU address comes from the gauge's context protocol, while the address overload
        ' below uses this adapter's own protocol.
        Return request(New PacketEnrafRequest(pGauge.mContextProtocol, pGauge, pZCommand, pImportant))
    End Function
    Public Overloads Function requestZ(ByVal pGaugeAddress As Int32, ByVal pZCommand As String, ByVal pImportant As Boolean) As PacketEnrafRequest
        Return request(New PacketEnrafRequest(Me._Protocol, pGaugeAddress, pZCommand, pImportant))
    End Function
    Public Overloads Function requestZ3A(ByVal pGauge As GaugeEnraf, ByVal pImportant As Boolean) As PacketEnrafRequest
        ' Fixed Z command "3A", for either a gauge object or a bare address.
        Return requestZ(pGauge, "3A", pImportant)
    End Function
    Public Overloads Function requestZ3A(ByVal pGaugeAddress As Int32, ByVal pImportant As Boolean) As PacketEnrafRequest
        Return requestZ(pGaugeAddress, "3A", pImportant)
    End Function
#End Region

#Region "查询类型命令"
    ''' <summary>
    ''' 新建一个请求Enraf仪表协议命令编码的必须先指定是哪个仪表，哪个通讯协议。
    ''' </summary>
    ''' <param name="pRequestObject">要向哪个包请求协议数据。</param>
    ''' <param name="pProtocol">基于哪个协议进行操作。</param>
    ''' <remarks></remarks>
    Public Sub New(ByVal pRequestObject As IProtocolRequest, ByVal pProtocol As ProtocolBase)
        ' Both arguments are required because request uses the request object's lock and pending
        ' slot and the protocol's send.
        If pRequestObject Is Nothing OrElse pProtocol Is Nothing Then
            Throw New ArgumentNullException("EnrafReuestProtocol的New方法的参数为Null.")
        End If
        Me._RequestObject = pRequestObject
        Me._Protocol = pProtocol
    End Sub
    ''' <summary>
    ''' Protocol used for sending and for the CIU address of address-only Z requests.
    ''' </summary>
    Private _Protocol As ProtocolBase

#End Region

End Class
