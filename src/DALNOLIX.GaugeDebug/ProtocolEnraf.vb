' Polls tank gauges through the CIU and turns their replies into gauge updates. run builds the
' parser table by reflection and starts the IO adapter; heartBeat then walks mGaugeList
' round-robin, sending one patrol command at a time and marking that gauge as the one awaited.
' Only one request is outstanding at a time: sendCommandBase stores it in _SentCommandData, and
' replies arriving through getInputMessage are framed, BCC-checked, matched against it, and then
' it is cleared. A matched gauge reply goes to the parser whose attribute matches its instrument
' type, record type and Z command, or else to a shared EnrafCommon fallback.
Imports System.Reflection
Imports System.Threading
Imports Lorvinix.ShareModule

Public Class ProtocolEnraf
    Inherits ProtocolBase
    ''' <summary>
    ''' STX, ETX and ACK carry the standard ASCII control-code values used for framing: frames start
    ''' at STX, end after ETX, and leading ACK bytes are stripped from each received chunk.
    ''' </summary>
    Public Const STX As Integer = 2
    Public Const ETX As Integer = 3
    Public Const ACK As Integer = 6
    Public Const TOI_B As Integer = &H42
    ''' <summary>
    ''' Each TOR_x constant is the ASCII code of its letter, written in hex or decimal: &amp;H41 is
    ''' 'A', 69 is 'E', &amp;H5A is 'Z'.
    ''' </summary>
    Public Const TOR_A As Integer = &H41
    Public Const TOR_B As Integer = &H42
    Public Const TOR_C As Integer = &H43
    Public Const TOR_D As Integer = &H44
    Public Const TOR_E As Integer = 69
    Public Const TOR_F As Integer = 70
    Public Const TOR_L As Integer = 76
    Public Const TOR_M As Integer = 77
    Public Const TOR_N As Integer = 78
    Public Const TOR_O As Integer = 79
    Public Const TOR_Q As Integer = &H51
    Public Const TOR_S As Integer = 83
    Public Const TOR_T As Integer = &H54
    Public Const TOR_U As Integer = &H55
    Public Const TOR_W As Integer = &H57
    Public Const TOR_X As Integer = &H58
    Public Const TOR_Z As Integer = &H5A

    ''' <summary>
    ''' Counts consecutive BCC failures; a good frame resets it to 0, and it also wraps back to 0
    ''' once it passes 5.
    ''' </summary>
    Private _BCCCheckErrorCount As Integer = 0

    Protected _checkCIU As Boolean = False

    Private _CommunicationAdapter As IOAdapterBase
    ''' <summary>
    ''' Serializes getInputMessage, so appending a chunk to _ReceivedBuffer and extracting frames
    ''' from it never interleave between adapter callbacks.
    ''' </summary>
    Private _messageLock As New Object

    Private _EnrafCommonHandler As EnrafCommon

    ''' <summary>
    ''' Maps each parse attribute to one parser instance; searchParseEntity rebuilds it on every
    ''' run, and callParse reads it when a gauge reply arrives.
    ''' </summary>
    Protected _ProtocolParseEntitys As Dictionary(Of EnrafProtocolParseAttribute, EnrafProtocolParseBase)

    Public ReadOnly Property mCurrentGauge As GaugeBase
        Get
            ' Returns Nothing both when patrol has not started yet (no enumerator) and when the
            ' enumerator has no current gauge.
            If _GaugeEnumerator Is Nothing OrElse _GaugeEnumerator.Current Is Nothing Then
                Return Nothing
            Else
                Return _GaugeEnumerator.Current
            End If
        End Get
    End Property

    Public Overrides ReadOnly Property mIsRun As Boolean
        Get
            ' Requires an adapter that is still connected and a CIU that has actually answered;
            ' mCIUFound is set by the first getInputMessage call.
            If mIOAdapter IsNot Nothing AndAlso Not mIOAdapter.disConnected AndAlso mCIUFound Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property

    Public Overrides Property mIOAdapter As IOAdapterBase
        Get
            Return _CommunicationAdapter
        End Get
        Set(value As IOAdapterBase)
            _CommunicationAdapter = value
        End Set
    End Property

    Protected Overrides Sub createIOAdapter()
        ' Any previous adapter is disposed first so two adapters never share the port; the caller
        ' must still call run on the new one.
        If mIOAdapter IsNot Nothing Then
            mIOAdapter.Dispose()
            mIOAdapter = Nothing
        End If
        ' The adapter delivers every received byte chunk to getInputMessage, which is where all
        ' reply handling starts.
        mIOAdapter = New TankCommunicationAdapter(mCommConfig, AddressOf getInputMessage)
        mIOAdapter.init()
    End Sub

    Public Overrides Function run(ByVal pThrowError As Boolean) As Boolean
        '查找并创建所有指令解析实体
        searchParseEntity()

        ' The enumerator is kept across runs, so patrol resumes with the gauge after the last one
        ' polled rather than starting from the first.
        If _GaugeEnumerator Is Nothing Then
            _GaugeEnumerator = mGaugeList.Values.GetEnumerator()
        End If

        mAutoPatrol = True
        _GaugeCount = mGaugeList.Count
        ' Clearing the awaited gauge and the outstanding request means stale state from a previous
        ' session cannot block or mismatch the first new command.
        clearWaitGauge()
        clearSentCommand()
        _LastTime = DateTime.Now
        If mIOAdapter IsNot Nothing Then
            restartIOAdapter(pThrowError)
        Else
            createIOAdapter()
            mIOAdapter.run(pThrowError)
        End If
        ' Returns True whether or not the adapter started; adapter errors surface only through
        ' pThrowError.
        MyBase.run(pThrowError)
        Return True
    End Function

    Public Overrides Sub heartBeat()
        ' Nothing is sent until the CIU has sent at least one message; a pending waited command
        ' takes precedence over the regular patrol.
        If mCIUFound Then
            If patrolWaitCommand(Me) Then
                Exit Sub
            End If
            If mGaugeList IsNot Nothing AndAlso mGaugeList.Count > 0 Then
                patrolGauge()
            End If
        End If
    End Sub

    ''' <summary>
    ''' 巡询仪表
    ''' </summary>
    ''' <remarks>
    ''' True 表示已发出一个命令
    ''' False 表示没有发出命令
    ''' </remarks>
    Private Function patrolGauge() As Boolean
        ' Walks the shared enumerator from where the last call stopped, so each heartbeat moves on
        ' to the next gauge. On reaching the end it resets once; a second end within the same call
        ' means no gauge had a command to send.
        If _Halt Then
            Return False
        End If
        If mGaugeList.Count = 0 Then
            Return False
        End If
        Dim hWasReset As Boolean = False
        Do While _GaugeEnumerator IsNot Nothing
            If _GaugeEnumerator.MoveNext Then
                If _Halt Then
                    Exit Do
                End If
                Dim hGauge As GaugeEnraf = _GaugeEnumerator.Current
                If hGauge Is Nothing Then
                    MyHub.mLogHelper.writeDebug("pGauge is nothing")
                    Exit Do
                End If
                ' When a priority gauge is set, every other gauge is skipped until the enumerator
                ' reaches it; that gauge then clears the priority and is polled normally.
                If mPriorityGauge IsNot Nothing Then
                    If hGauge.Equals(mPriorityGauge) Then
                        mPriorityGauge = Nothing
                    Else
                        Continue Do
                    End If
                End If
                ' A queued wait command for this gauge is sent in preference to its timed patrol
                ' commands.
                If sendWaitCommand(hGauge) Then
                    Return True
                Else
                    If hGauge.checkPriority() Then
                        If hGauge.mStopAutoPatrol Then
                            Continue Do
                        Else
                            If hGauge.mPatrolCommands.Count > 0 Then
                                Return sendGaugeCommand(hGauge)
                            Else
                                Continue Do
                            End If
                        End If
                    Else
                        Continue Do
                    End If
                End If
            Else
                If hWasReset = True Then
                    MyHub.mProtocol.raiseMessageEvent("所有的仪表都没有配置定时命令,请为每个仪表配置定时命令!")
                    Exit Do
                Else
                    hWasReset = True
                    _GaugeEnumerator.Reset()
                End If
            End If
        Loop
        Return False
    End Function

    Private Function sendGaugeCommand(ByVal pGauge As GaugeEnraf) As Boolean
        ' Tries up to mPatrolCommandsCount commands, but at least one because the condition is
        ' tested after the body. For example, with a count of 3 and the first command being an
        ' unsupported string, the second command is tried next.
        Dim hCount As Integer = pGauge.mPatrolCommandsCount
        Do
            hCount -= 1
            Dim hCommand As Config_Command = pGauge.getNextPatrolCommand
            If hCommand Is Nothing Then
                Exit Do
            End If
            ' The wait-gauge mutex is held while sending, so mWaitGauge is set atomically with the
            ' send; if the mutex isn't free within 100 ms, this command is skipped and the next
            ' one is tried.
            If _lockWaitGauge.WaitOne(100, False) Then
                Try
                    If sendGaugePatrolCommand(pGauge, hCommand.mCommand.ToUpper()) Then
                        ' Marks this gauge as the one whose reply is awaited; handleGaugeResponse
                        ' or a CIU '@' reply clears it.
                        mWaitGauge = pGauge
                        Return True
                    End If
                Finally
                    _lockWaitGauge.ReleaseMutex()
                End Try
            End If
        Loop While hCount > 0
        Return False
    End Function

    ''' <summary>
    ''' 发送巡询指令
    ''' </summary>
    Private Function sendGaugePatrolCommand(ByVal pGauge As GaugeEnraf, ByVal pMessage As String) As Boolean
        ' The caller upper-cases pMessage first, so "ba" also maps to TOR_A.
        Select Case pMessage
            Case "BA"
                sendCommand(pGauge, TOR_A)
                Return True
            Case "BB"
                sendCommand(pGauge, TOR_B)
                Return True
            Case "BC"
                sendCommand(pGauge, TOR_C)
                Return True
            Case "BD"
                sendCommand(pGauge, TOR_D)
                Return True
            Case "BE"
                sendCommand(pGauge, TOR_E)
                Return True
            Case "BF"
                sendCommand(pGauge, TOR_F)
                Return True
            Case "BL"
                sendCommand(pGauge, TOR_L)
                Return True
            Case "BM"
                sendCommand(pGauge, TOR_M)
                Return True
            Case Else
                ' Any other four-character command sends its last two characters as a Z command,
                ' e.g. "BZ01" sends "01". Other lengths return False, so sendGaugeCommand moves on
                ' to the next command.
                If pMessage.Length = 4 Then
                    sendZCommand(pGauge, pMessage.Substring(2, 2))
                    Return True
                Else
                    Return False
                End If
        End Select
    End Function

    Protected Sub sendZCommand(ByVal pGauge As GaugeBase, ByVal pZCommand As String)
        ' The Z command string takes the place of a record-type code in the request packet.
        Dim hPacket As New PacketEnrafRequest(Me, pGauge, pZCommand, True)
        sendCommandBase(hPacket)
    End Sub

    Protected Sub sendCommand(ByVal pGauge As GaugeBase, ByVal pTypeOfRecordAsc As Integer)
        Dim hPacket As New PacketEnrafRequest(Me, pGauge, pTypeOfRecordAsc, True)
        sendCommandBase(hPacket)
    End Sub

    Protected Sub sendCommand2CIU(ByVal pTypeOfRecord As Char)
        ' Addresses the CIU itself rather than a gauge; the CIU's reply is routed to
        ' handleCIUResponse.
        Dim hPacket As New PacketEnrafRequest(mCIUAddress, pTypeOfRecord, True)
        sendCommandBase(hPacket)
    End Sub

    Public Sub New(ByVal pGID As Guid)
        MyBase.New(pGID)
    End Sub

    Protected Overrides Sub Dispose(disposing As Boolean)
        ' Drops the lazily created fallback parser before base disposal; callParse recreates it if
        ' it is needed again.
        _EnrafCommonHandler = Nothing
        MyBase.Dispose(disposing)
    End Sub

    Protected Overrides Sub sendCommandBase(ByVal pSendData As PacketRequestBase)
        If pSendData Is Nothing Then
            Exit Sub
        End If
        Dim hPacket As PacketEnrafRequest = pSendData
        ' The request is recorded as the single outstanding command, with its send time, before
        ' the bytes go out, so a fast reply can already be matched by checkAndCreateResponse. Each
        ' send replaces any previous outstanding request; if the lock isn't obtained within 500
        ' ms, nothing is sent.
        If _lockSentCommandData.WaitOne(500, False) Then
            Try
                _SentCommandData = pSendData
                _SentCommandData.mRequestTime = DateTime.Now
            Finally
                _lockSentCommandData.ReleaseMutex()
            End Try
            Try
                mIOAdapter.sendData(hPacket.createRequestBytes)
                raiseSendDataEvents(hPacket)
            Catch ex As IOAdapterException
            Catch ex As Exception
                MsgBox(ex.Message)
            End Try
        End If
    End Sub

    Public Overrides Function runMainComm() As Boolean
        ' Waits up to 5 seconds for the patrol mutex; if it is not obtained, the adapter is
        ' left as it is. Errors are shown, not thrown. True when the new adapter's port opened.
        If _MutexPatrol.WaitOne(5000, False) Then
            Try
                closeIOAdapter()
                mIOAdapter = New TankCommunicationAdapter(mCommConfig, AddressOf getInputMessage)
                mIOAdapter.init()
                Return mIOAdapter.run(False)
            Catch ex As Exception
                MsgBox(ex.Message)
            Finally
                _MutexPatrol.ReleaseMutex()
            End Try
        End If
    End Function

    Protected Overrides Sub restartIOAdapter(ByVal pThrowError As Boolean)
        Do
            ' _pause stays True while restarting. Each failed attempt waits 1 s and retries; on
            ' the 31st failure the counter exceeds 30, so the protocol halts and gives up, leaving
            ' _pause set.
            _pause = True
            _restartCounter += 1
            Try
                closeIOAdapter()
                createIOAdapter()
                mIOAdapter.run(pThrowError)
                _pause = False
            Catch ex As Exception
                If _restartCounter > 30 Then
                    _restartCounter = 0
                    mHalt = True
                    Exit Do
                End If
                Thread.Sleep(1000)
                Continue Do
            End Try
            Exit Do
        Loop While _restartCounter <= 60
        ' The counter is reset on every exit path, so the next restart again gets the full 30
        ' retries.
        _restartCounter = 0
    End Sub

    Public Overrides Sub getInputMessage(pMessage() As Byte)
        ' Any callback, even an empty one, proves the CIU link is alive and refreshes _LastTime.
        mCIUFound = True
        _LastTime = DateTime.Now

        If pMessage Is Nothing OrElse pMessage.Length = 0 Then
            Exit Sub
        End If

        SyncLock _messageLock
            ' SkipWhile removes only the ACK bytes at the start of each chunk; ACK values later in
            ' the chunk are kept.
            _ReceivedBuffer.AddRange(pMessage.SkipWhile(Function(p As Byte) p = ACK))

            '判断缓冲剩余数据长度是否已到最大限制
            If _ReceivedBuffer.Count >= Short.MaxValue Then
                '清除所有接收缓冲
                _ReceivedBuffer.Clear()
                Exit Sub
            End If
            '协议格式:STX=2,ETX=3，包头：STX占1字节,RTP占2字节,ITY占1字节，ADDR占4字节,DATA_TAG占1字节，DATA根据ITY与DATA_TAG而定，EOM=3占1字节，ETX=3占1字节
            Dim hIndex As Integer = -1
            If _ReceivedBuffer.Count = 0 Then
                Exit Sub
            End If

            If Not _ReceivedBuffer.Contains(STX) Then
                _ReceivedBuffer.Clear()
                Exit Sub
            End If
            Do
                ' Each pass searches from the next STX after hIndex. Example: for buffer
                ' [2,a,2,b,3,c], the STX at 0 has another STX before the ETX at 4, so it is
                ' abandoned and the frame is taken from index 2 through 5.
                hIndex = _ReceivedBuffer.IndexOf(STX, hIndex + 1)
                If hIndex = -1 Then
                    _ReceivedBuffer.Clear()
                    Exit Sub
                End If
                Dim hETXIndex As Integer = _ReceivedBuffer.IndexOf(ETX, hIndex)
                If hETXIndex >= 0 Then
                    '如果发现ETX标记，则表示收到一个完整的帧。
                    If _ReceivedBuffer.IndexOf(STX, hIndex + 1, hETXIndex - hIndex) <> -1 Then
                        Continue Do
                    End If
                    ' The frame extends one byte past the first ETX-valued byte. If that byte
                    ' hasn't arrived yet, the method returns with the buffer untouched and waits
                    ' for the next chunk.
                    hETXIndex += 1
                    If hETXIndex >= _ReceivedBuffer.Count Then
                        Exit Sub
                    End If
                    If hETXIndex - hIndex + 1 > _ReceivedBuffer.Count Then
                        Exit Sub
                    End If
                    Dim hFrame As List(Of Byte) = _ReceivedBuffer.GetRange(hIndex, hETXIndex - hIndex + 1)
                    ' Everything up to the frame's end is removed, including any junk before the
                    ' STX, so the next search starts fresh at index 0.
                    _ReceivedBuffer.RemoveRange(0, hETXIndex + 1)
                    Try
                        ' Handling errors are swallowed, so one bad frame cannot stop extraction
                        ' of the frames queued behind it.
                        handleReceivedMessage(hFrame)
                    Catch ex As Exception

                    End Try
                    hIndex = -1
                    Continue Do
                Else
                    ' If no ETX follows this STX, the partial frame is kept when it is the last
                    ' start marker. If a later STX exists, the bytes up to and including this STX
                    ' are dropped and the search restarts.
                    If _ReceivedBuffer.IndexOf(STX, hIndex + 1) = -1 Then
                        Exit Do
                    Else
                        _ReceivedBuffer.RemoveRange(0, hIndex + 1)
                        hIndex = -1
                        Continue Do
                    End If
                End If
            Loop While _ReceivedBuffer.Contains(STX)
            ' A leftover buffer with no STX cannot begin a frame, so it is cleared.
            If Not _ReceivedBuffer.Contains(STX) Then
                _ReceivedBuffer.Clear()
            End If

        End SyncLock
    End Sub

    Private Function handleReceivedMessage(ByVal pFrame As List(Of Byte)) As SuccessFailResult
        ' The order is BCC check, then match against the outstanding request, then event and
        ' routing; a frame failing the first two steps raises no event.
        Dim hBCC As SuccessFailResult = bccCheck(pFrame)
        If hBCC.mResult = EMSuccessFail.resultFail Then
            Return hBCC
        End If
        Dim hResponse As SuccessFailResult(Of PacketEnrafResponse) = checkAndCreateResponse(pFrame)
        If hResponse.mResult <> EMSuccessFail.resultSuccess Then
            Return hResponse.toSuccessFailResult()
        End If
        Dim hRes As PacketEnrafResponse = hResponse.mValue
        raiseCommandReceivedEvent(hRes)
        If hRes.mIsCIUCommand Then
            Return handleCIUResponse(hRes)
        Else
            Return handleGaugeResponse(hRes)
        End If
    End Function

    Private Function bccCheck(ByVal pFrame As List(Of Byte)) As SuccessFailResult
        Dim hBCC As Byte = 0
        ' XORs the 7-bit value of every byte except the leading STX, and a valid frame gives 0.
        ' For example, trailing bytes 0x41, 0x03, 0x42 give 0x41 xor 0x03 = 0x42, then xor 0x42 =
        ' 0.
        For i As Integer = 1 To pFrame.Count - 1
            hBCC = CType(hBCC Xor Convert.ToByte(pFrame(i) And 127), Byte)
        Next
        If hBCC <> 0 Then
            _BCCCheckErrorCount += 1
            If _BCCCheckErrorCount > 5 Then
                _BCCCheckErrorCount = 0
            End If
            Return SuccessFailResult.createFail("通讯帧校验错误,请检查通讯设置")
        Else
            _BCCCheckErrorCount = 0
            Return SuccessFailResult.mSuccess
        End If
    End Function

    Private Function checkAndCreateResponse(ByVal pFrame As List(Of Byte)) As SuccessFailResult(Of PacketEnrafResponse)
        Dim hRequest As PacketEnrafRequest = Nothing
        Dim hResponse As New PacketEnrafResponse(mCIUAddress)
        ' A frame is accepted only if it parses and compareAnswer pairs it with the outstanding
        ' request. Unmatched or unsolicited frames return DoNothing and leave the request waiting.
        If _lockSentCommandData.WaitOne(500, False) Then
            Try
                If _SentCommandData Is Nothing Then
                    '没有发送命令
                    Return SuccessFailResult(Of PacketEnrafResponse).mDoNothing
                End If
                hRequest = _SentCommandData
                If hRequest Is Nothing Then
                    Return SuccessFailResult(Of PacketEnrafResponse).mDoNothing
                End If
                If hResponse.parse(pFrame) = False Then
                    Return SuccessFailResult(Of PacketEnrafResponse).mDoNothing
                End If
                If hRequest.compareAnswer(hResponse, False) = False Then
                    Return SuccessFailResult(Of PacketEnrafResponse).mDoNothing
                End If
                hRequest.mResponse = hResponse
                hResponse.mRequest = hRequest
                ' Clearing the outstanding request means a duplicate reply to the same request is
                ' ignored.
                _SentCommandData = Nothing
                Return SuccessFailResult(Of PacketEnrafResponse).createSuccess(hResponse)
            Finally
                _lockSentCommandData.ReleaseMutex()
            End Try
        Else
            Return SuccessFailResult(Of PacketEnrafResponse).createDoNothing("锁超时")
        End If
    End Function

    Private Function handleCIUResponse(ByVal pResponse As PacketEnrafResponse) As SuccessFailResult
        If pResponse Is Nothing Then
            Return SuccessFailResult.mDoNothing
        End If

        ' An '@' reply from the CIU releases the awaited gauge so patrol can move on; every CIU
        ' value returns success.
        Select Case pResponse.mCIUValue
            Case "@"
                If _lockWaitGauge.WaitOne(1000, False) Then
                    Try
                        If mWaitGauge IsNot Nothing Then
                            clearWaitGauge()
                        End If
                    Finally
                        _lockWaitGauge.ReleaseMutex()
                    End Try
                End If
                Return SuccessFailResult.mSuccess
            Case Else
                Return SuccessFailResult.mSuccess
        End Select
    End Function

    Private Function handleGaugeResponse(ByVal pResponse As PacketEnrafResponse) As SuccessFailResult
        Dim hCIUAddress As Integer = pResponse.mCIUAddress
        Dim hGaugeAddress As Integer = pResponse.mGaugeAddress.Value
        ' The awaited gauge is cleared before the address lookup, so even a reply from an unknown
        ' address lets patrol continue.
        clearWaitGauge()

        '清除仪表等待
        If mGaugeList.ContainsKey(hGaugeAddress) = False Then
            Return SuccessFailResult.mDoNothing
        End If

        Dim hGauge As GaugeEnraf = mGaugeList(hGaugeAddress)
        If hGauge Is Nothing Then
            Return SuccessFailResult.mDoNothing
        End If
        Return callParse(hGauge, pResponse)
    End Function

    ''' <summary>
    ''' 实例化解析实体
    ''' </summary>
    Private Sub searchParseEntity()
        ' Scans this assembly for classes derived from EnrafProtocolParseBase that carry
        ' EnrafProtocolParseAttribute, creating one instance per attribute. ParseEntityCompare
        ' filters out duplicate pairs, and a type that fails to instantiate is logged and skipped.
        Dim hAssembly As Assembly = Assembly.GetExecutingAssembly
        _ProtocolParseEntitys = New Dictionary(Of EnrafProtocolParseAttribute, EnrafProtocolParseBase)
        Dim hComparer As New ParseEntityCompare
        For Each ct As Type In hAssembly.GetTypes()
            If ct.IsClass AndAlso ct.IsSubclassOf(GetType(EnrafProtocolParseBase)) AndAlso ct.IsDefined(GetType(EnrafProtocolParseAttribute), True) Then
                Try
                    Dim hAttributes() As Attribute = Attribute.GetCustomAttributes(ct, GetType(EnrafProtocolParseAttribute), True)
                    If hAttributes Is Nothing OrElse hAttributes.Count <= 0 Then
                        Exit For
                    End If
                    For Each hAttribute As EnrafProtocolParseAttribute In hAttributes
                        Dim hParseEntity As EnrafProtocolParseBase = TryCast(Activator.CreateInstance(ct), EnrafProtocolParseBase)
                        Dim hKeyValue As New KeyValuePair(Of EnrafProtocolParseAttribute, EnrafProtocolParseBase)(hAttribute, hParseEntity)
                        If _ProtocolParseEntitys.Contains(hKeyValue, hComparer) = False Then
                            _ProtocolParseEntitys.Add(hAttribute, hParseEntity)
                        End If
                    Next
                Catch ex As Exception
                    MyHub.mLogHelper.writeError(ex)
                End Try
            End If
        Next
    End Sub

    Private Function callParse(ByVal pGauge As GaugeEnraf, ByVal pPacket As PacketEnrafResponse) As SuccessFailResult
        If _ProtocolParseEntitys IsNot Nothing AndAlso _ProtocolParseEntitys.Count > 0 Then
            ' A parser is selected only when instrument type, record type and Z command all match
            ' the reply.
            Dim hParseEntitys As List(Of KeyValuePair(Of EnrafProtocolParseAttribute, EnrafProtocolParseBase)) = _ProtocolParseEntitys.Where(Function(p As KeyValuePair(Of EnrafProtocolParseAttribute, EnrafProtocolParseBase))
                                                                                                                                              '返回由该类型支持的解析协议
                                                                                                                                              Return p.Key.mTypeOfInstrument = pPacket.mTypeOfInstrument AndAlso p.Key.mTypeOfRecord = pPacket.mTypeOfRecord AndAlso p.Key.mZCommand = pPacket.mZCommand
                                                                                                                                          End Function).ToList
            If hParseEntitys.Count > 0 Then
                ' Only the first matching parser runs, because both success and failure return
                ' from inside the loop; its exception is logged and returned as a failure.
                For Each pKeyValue As KeyValuePair(Of EnrafProtocolParseAttribute, EnrafProtocolParseBase) In hParseEntitys
                    Dim hParseEntity As EnrafProtocolParseBase = pKeyValue.Value
                    Try
                        hParseEntity.parse(pGauge, pPacket)
                        Return SuccessFailResult.mSuccess
                    Catch ex As Exception
                        MyHub.mLogHelper.writeError(ex)
                        Return SuccessFailResult.createExceptionFail(String.Format("处理命令({0})异常", pPacket.mResponseString), ex)
                    End Try
                Next
            Else
                ' When no attribute matches, the shared EnrafCommon handler parses the reply; it
                ' is created on first use.
                If _EnrafCommonHandler Is Nothing Then
                    _EnrafCommonHandler = New EnrafCommon
                End If
                Try
                    _EnrafCommonHandler.parse(pGauge, pPacket)
                    Return SuccessFailResult.mSuccess
                Catch ex As Exception
                    MyHub.mLogHelper.writeError(ex)
                    Return SuccessFailResult.createExceptionFail(String.Format("处理命令({0})异常", pPacket.mResponseString), ex)
                End Try
            End If
        End If
        ' Reached only when the parser table is Nothing or empty, in which case the reply is not
        ' parsed at all.
        Return SuccessFailResult.mDoNothing
    End Function
End Class
