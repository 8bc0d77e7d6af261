Imports System.IO
Imports System.IO.Ports
Imports System.Windows.Forms

''' <summary>
''' Save and load go through the user's configuration file, which is kept aside meanwhile.
''' </summary>
Public Class ConfigTests
    Implements IDisposable

    Private ReadOnly mFile As String = My.Computer.FileSystem.SpecialDirectories.CurrentUserApplicationData & "\MAX_GaugeDebug.xml"
    Private ReadOnly mKept As String = mFile & ".kept"

    Public Sub New()
        If File.Exists(mFile) Then File.Move(mFile, mKept)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        File.Delete(mFile)
        If File.Exists(mKept) Then File.Move(mKept, mFile)
    End Sub

    <Fact>
    Public Sub WithoutASavedConfigurationTheDefaultsAreTaken()
        Using New DeviceStandIn()
            Dim lConfig As New MyConfig
            lConfig.loadData()
            With lConfig.mCurrentCommConfig
                Assert.Equal(My.Computer.Ports.SerialPortNames(0), .commPort)
                Assert.Equal(9600, .baudRate)
                Assert.Equal(7, .dataBits)
                Assert.Equal(Parity.Even, .parity)
                Assert.Equal(StopBits.One, .stopBits)
                Assert.Equal(0, .fCIUAddress)
                Assert.Equal({1, 2, 3}, .mGaugeList.Select(Function(p) p.mAddress))
            End With
        End Using
    End Sub

    <Fact>
    Public Sub TheMainFormUsesTheSavedLineAndTakesATypedGauge()
        Using lDevice As New DeviceStandIn(), lForm As New FrmMain
            Dim lSaved As New MyConfig With {.mConfigComm = DeviceStandIn.config(0, New Config_Gauge(1), New Config_Gauge(2))}
            lSaved.saveConfig()
            lForm.Show()
            Application.DoEvents()
            Assert.Equal(DeviceStandIn.mPort, lForm.xCurrentCOM.Text)
            Assert.Equal("0", lForm.xCurrenCIU.Text)
            Assert.Equal(1, lForm.xManualCommand.mGauge.mAddress)
            Assert.Same(MyHub.mProtocol, lForm.xManualCommand.mGauge.mContextProtocol)

            lForm.xGaugeAddress.SelectedIndex = -1
            lForm.xGaugeAddress.Text = "5"
            lForm.ValidateChildren()
            Assert.Equal(5, lForm.xManualCommand.mGauge.mAddress)
            Assert.True(MyHub.mProtocol.mGaugeList.ContainsKey(5))

            ' Reconfigured with the known parameters unchanged: the panel takes the first gauge of
            ' the new protocol, the one the box shows.
            Using lTimer As New Timer With {.Interval = 50}
                AddHandler lTimer.Tick, Sub()
                                            Dim lAdapter = Application.OpenForms.OfType(Of FMCommAdapter)().FirstOrDefault(Function(p) p.Visible)
                                            If lAdapter IsNot Nothing Then lAdapter.xConfigByKnow.PerformClick()
                                            Dim lModify = Application.OpenForms.OfType(Of FrmCommConfigModify)().FirstOrDefault(Function(p) p.Visible)
                                            If lModify IsNot Nothing Then lModify.btnOK.PerformClick()
                                        End Sub
                lTimer.Start()
                lForm.xConfig.performClick()
            End Using
            Assert.Equal(1, CType(lForm.xGaugeAddress.SelectedItem, Config_Gauge).mAddress)
            Assert.Equal(1, lForm.xManualCommand.mGauge.mAddress)
            Assert.Same(MyHub.mProtocol, lForm.xManualCommand.mGauge.mContextProtocol)
            MyHub.mProtocol.Dispose()
        End Using
    End Sub

    <Fact>
    Public Sub ASavedConfigurationLoadsBack()
        Dim lSaved As New MyConfig With {.mConfigComm = New Config_CIU With {.commPort = "/dev/ttyS3", .baudRate = 4800, .parity = Parity.Odd, .dataBits = 8, .stopBits = StopBits.Two, .fCIUAddress = 5}}
        Dim lGauge As New Config_Gauge(4)
        lGauge.mCommandList.Add(New Config_Command(lGauge) With {.mCommand = "BZ3A", .mNeedSave = True})
        lSaved.mConfigComm.mGaugeList.Add(lGauge)
        lSaved.saveConfig()

        Dim lLoaded As New MyConfig
        lLoaded.loadData()
        With lLoaded.mCurrentCommConfig
            Assert.Equal("/dev/ttyS3", .commPort)
            Assert.Equal(4800, .baudRate)
            Assert.Equal(Parity.Odd, .parity)
            Assert.Equal(StopBits.Two, .stopBits)
            Assert.Equal(5, .fCIUAddress)
            Assert.Equal(4, .mGaugeList.Single().mAddress)
            Assert.Equal("BZ3A", .mGaugeList.Single().mCommandList.Single().mCommand)
            Assert.Equal(4, .mGaugeList.Single().mCommandList.Single().mGaugeAddress)
        End With
    End Sub
End Class
