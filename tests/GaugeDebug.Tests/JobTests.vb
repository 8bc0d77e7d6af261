Imports System.Collections.Concurrent
Imports System.IO
Imports System.Threading

''' <summary>
''' The program's jobs against the device stand-in, through the protocol, gauges and request
''' adapter as the forms join them.
''' </summary>
Public Class JobTests
    Implements IDisposable

    ''' <summary>
    ''' Created with each test instance, so every test gets its own device process. Dispose kills
    ''' it.
    ''' </summary>
    Private ReadOnly mDevice As New DeviceStandIn()
    Private ReadOnly mSettings As DALNOLIX.GaugeDebug.My.MySettings = DALNOLIX.GaugeDebug.My.MySettings.Default
    ''' <summary>
    ''' Only the latest protocol is kept here, and Dispose closes only that one. A test that starts
    ''' several must dispose the earlier ones itself, as the scanning test does.
    ''' </summary>
    Private mProtocol As ProtocolEnraf

    ''' <summary>
    ''' init must come before run. The returned protocol is also kept in mProtocol for Dispose and
    ''' the helpers.
    ''' </summary>
    Private Function start(pConfig As Config_CIU) As ProtocolEnraf
        mProtocol = New ProtocolEnraf(Guid.NewGuid)
        mProtocol.init(pConfig)
        mProtocol.run(True)
        Return mProtocol
    End Function

    ''' <summary>
    ''' The protocol is closed before the device process is killed. Settings changed by the
    ''' timed-mode tests are then reloaded.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        If mProtocol IsNot Nothing Then mProtocol.Dispose()
        mDevice.Dispose()
        mSettings.Reload()
    End Sub

    ''' <summary>
    ''' Runs a manual command as the manual panel does and returns the gauge's end event.
    ''' </summary>
    Private Shared Function manual(pGauge As GaugeEnraf, pCommand As String) As GaugeMissionEventArgs
        ' The handler is attached before the command starts, so a quick end is not missed. It
        ' reacts only to manualCommandMeasureEnd and is removed afterwards. If the end never comes
        ' within 10 s, the assert fails with the command named.
        Dim lEnd As GaugeMissionEventArgs = Nothing
        Dim lDone As New ManualResetEventSlim()
        Dim lHandler As GaugeMissionEventHandler = Sub(s, e)
                                                      If e.mGaugeMission = EnumGaugeMission.manualCommandMeasureEnd Then
                                                          lEnd = e
                                                          lDone.Set()
                                                      End If
                                                  End Sub
        AddHandler pGauge.eMissionExecute, lHandler
        Assert.True(pGauge.startManualMeasuring(pCommand, False))
        Assert.True(lDone.Wait(10000), pCommand & " never ended")
        RemoveHandler pGauge.eMissionExecute, lHandler
        Return lEnd
    End Function

    <Fact>
    Public Sub ManualCommandsShowTheirAnswers()
        Dim lGauge As GaugeEnraf = start(DeviceStandIn.config(0, New Config_Gauge(1))).mGaugeList(1)
        ' Each pair is a command and a substring its answer must contain. For "3A" to gauge 1 on
        ' CIU 0 that is 001BZ3A+: the CIU digit, the two-digit gauge address, then B and Z3A, as
        ' in a request frame. BX is answered by the CIU, so its answer has no gauge address.
        For Each lCommand In {({"3A", "001BZ3A+"}), ({"BB", "001BB+"}), ({"BX", "0BX010203"})}
            Dim lEnd = manual(lGauge, lCommand(0))
            Assert.Equal(EnumMessageStatus.success, lEnd.minfoStatus)
            Assert.Contains(lCommand(1), CType(lEnd.muserData, PacketEnrafResponse).mResponseString)
        Next
    End Sub

    <Fact>
    Public Sub ACommandToAMissingGaugeTimesOut()
        ' The line has no gauges, and the device serves only gauges 1, 2 and 3, so gauge 7 is
        ' never answered.
        start(DeviceStandIn.config(0))
        ' A typed address becomes a gauge of the protocol, as FrmMain.setGauge makes it.
        Dim lGauge As New GaugeEnraf(7) With {.mContextProtocol = mProtocol}
        mProtocol.mGaugeList.Add(7, lGauge)
        ' manual blocks for up to 10 s, so it runs on another thread while this one tries a second
        ' command.
        Dim lRunning = Task.Run(Function() manual(lGauge, "BB"))
        ' mIsCommDirectly turning true shows the first command is under way. Only then is the
        ' refusal of BA meaningful.
        Assert.True(SpinWait.SpinUntil(Function() lGauge.mIsCommDirectly, 5000))
        ' A second command while the first still runs is refused.
        Assert.False(lGauge.startManualMeasuring("BA", False))
        Dim lEnd = lRunning.Result
        Assert.Equal(EnumMessageStatus.fail, lEnd.minfoStatus)
        Assert.Contains("超时", lEnd.mInfo)
    End Sub

    <Fact>
    Public Sub AnAdapterTellsWhetherItsLineOpened()
        ' The OK answer closes any message box the failing run calls open, so they cannot block
        ' the test.
        Using ConfigTests.answering(DialogResult.OK)
            ' No port named, as on a machine without any: no port is opened with its defaults.
            Dim lConfig = DeviceStandIn.config(0)
            lConfig.commPort = Nothing
            Dim lAdapter As New TankCommunicationAdapter(lConfig, Nothing)
            Assert.False(lAdapter.run(False))
            Assert.Null(lAdapter.comPort)
            ' A named port that no device serves must fail as well.
            lConfig.commPort = "/dev/ttyUSB96"
            Assert.False(lAdapter.run(False))

            ' A buffer size set before run is the opened port's.
            lAdapter = New TankCommunicationAdapter(DeviceStandIn.config(0), Nothing)
            ' The size is set before run, and the assert checks the port that run opens.
            lAdapter.readBufferSize = 8192
            Assert.True(lAdapter.run(False))
            Assert.Equal(8192, lAdapter.comPort.ReadBufferSize)
            lAdapter.Dispose()
        End Using
    End Sub

    <Fact>
    Public Sub Auto3AReportsTheGaugesValue()
        Dim lGauge As GaugeEnraf = start(DeviceStandIn.config(0, New Config_Gauge(2))).mGaugeList(2)
        Dim lValues As New BlockingCollection(Of GaugeValueReceivedEventArgs)
        AddHandler lGauge.eValueReceived, Sub(s, e) lValues.Add(e)
        ' The request adapter is built from the gauge and the protocol. The value is expected as a
        ' sign, five digits, a point and one digit, for example +04394.0.
        Call New EnrafProtocolRequesAdapter(lGauge, mProtocol).requestZ3A(lGauge, False)
        Dim lValue As GaugeValueReceivedEventArgs = Nothing
        Assert.True(lValues.TryTake(lValue, 5000))
        Assert.Equal(EnumGaugeValueType._3A, lValue.mGaugeValueType)
        Assert.Matches("^\+\d{5}\.\d$", CStr(lValue.mValue))
    End Sub

    ''' <summary>
    ''' Sends one request as the scan dialog does and tells whether its answer came.
    ''' </summary>
    Private Shared Function answered(pProtocol As ProtocolEnraf, pRequest As Func(Of EnrafProtocolRequesAdapter, PacketEnrafRequest), pStrict As Boolean) As Boolean
        ' lRequest is assigned only after the handler is attached, so the handler checks for
        ' Nothing. A message arriving before the assignment is ignored.
        Dim lRequest As PacketEnrafRequest = Nothing
        Dim lFound As New ManualResetEventSlim()
        Dim lHandler As InstrumentMessageReceivedEventHandler = Sub(s, e)
                                                                    ' In strict mode a reply counts only when
                                                                    ' compareAnswer also accepts it; otherwise an equal
                                                                    ' request is enough.
                                                                    If lRequest IsNot Nothing AndAlso lRequest.isEqual(e.mCommandData.mRequest) AndAlso (Not pStrict OrElse lRequest.compareAnswer(e.mCommandData, True)) Then lFound.Set()
                                                                End Sub
        AddHandler pProtocol.eMessageReceived, lHandler
        lRequest = pRequest(New EnrafProtocolRequesAdapter(pProtocol, pProtocol))
        Dim lResult = lFound.Wait(1500)
        RemoveHandler pProtocol.eMessageReceived, lHandler
        Return lResult
    End Function

    <Fact>
    Public Sub ScanningFindsTheCIUAndItsGauges()
        Dim lFound As New List(Of Integer)
        ' Each address needs a fresh protocol because the CIU address comes from the
        ' configuration. The device answers only CIU 0, so only 0 is expected.
        For Each lAddress In {1, 0}
            start(DeviceStandIn.config(lAddress))
            If answered(mProtocol, Function(p) p.requestX(lAddress, True), False) Then lFound.Add(lAddress)
            mProtocol.Dispose()
        Next
        Assert.Equal({0}, lFound)

        start(DeviceStandIn.config(0))
        ' Addresses 1 to 4 are tried in strict mode. Address 4 is absent from the device and must
        ' not answer.
        Dim lGauges = Enumerable.Range(1, 4).Where(Function(i) answered(mProtocol, Function(p) p.requestZ3A(i, True), True)).ToList()
        Assert.Equal({1, 2, 3}, lGauges)
    End Sub

    <Fact>
    Public Sub TimedModeSendsEachGaugesCommandsAndSavesTheAnswers()
        ' A folder unique to this run, so BB.csv holds only this test's rows.
        Dim lFolder = Path.Combine(Path.GetTempPath(), "timed-" & Guid.NewGuid.ToString("N"))
        Directory.CreateDirectory(lFolder)
        mSettings.TimerCommandEnabled = True
        mSettings.TimerCommandInterval = 50
        mSettings.TimerCommandSavePath = lFolder
        Dim lGauges = {New Config_Gauge(1), New Config_Gauge(3)}
        For Each lGauge In lGauges
            lGauge.mCommandList.Add(New Config_Command(lGauge) With {.mCommand = "BB"})
        Next
        Dim lAnswered As New ConcurrentDictionary(Of Integer, Integer)
        mProtocol = New ProtocolEnraf(Guid.NewGuid)
        ' The handler is attached before init and run so the first answers are counted. It keeps
        ' one count per gauge address.
        AddHandler mProtocol.eMessageReceived, Sub(s, e) lAnswered.AddOrUpdate(e.mCommandData.mGaugeAddress.Value, 1, Function(k, n) n + 1)
        mProtocol.init(DeviceStandIn.config(0, lGauges))
        mProtocol.run(True)

        Dim lFile = Path.Combine(lFolder, "BB.csv")
        Dim lWatch = Stopwatch.StartNew()
        ' AndAlso binds tighter than OrElse. The loop therefore ends once both gauges have at
        ' least two answers, or after 10 s. Min is reached only when two keys exist, so it never
        ' runs on an empty collection.
        Do Until lAnswered.Count = 2 AndAlso lAnswered.Values.Min() >= 2 OrElse lWatch.ElapsedMilliseconds > 10000
            Thread.Sleep(100)
        Loop
        mProtocol.Dispose()
        Assert.Equal({1, 3}, lAnswered.Keys.OrderBy(Function(k) k))
        Dim lRows = File.ReadAllLines(lFile)
        ' Two gauges answering at least twice each give at least 4 rows.
        Assert.True(lRows.Length >= 4)
        Assert.Matches("^\d+(\.\d+)?,\d", lRows(0))
    End Sub

    <Fact>
    Public Sub TimedModeWithoutCommandsSaysSo()
        mSettings.TimerCommandEnabled = True
        mSettings.TimerCommandInterval = 50
        Dim lMessages As New BlockingCollection(Of String)
        mProtocol = New ProtocolEnraf(Guid.NewGuid)
        ' The protocol is also made the hub's before init.
        MyHub.mProtocol = mProtocol
        AddHandler mProtocol.eMessage, Sub(s, e) lMessages.Add(e.mMessage)
        mProtocol.init(DeviceStandIn.config(0, New Config_Gauge(1)))
        mProtocol.run(True)
        Dim lMessage As String = Nothing
        Assert.True(lMessages.TryTake(lMessage, 5000))
        Assert.Contains("没有配置定时命令", lMessage)
    End Sub
End Class
