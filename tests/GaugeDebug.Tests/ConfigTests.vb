Imports System.IO
Imports System.IO.Ports
Imports System.Windows.Forms

''' <summary>
''' Save and load go through the user's configuration file, which is kept aside meanwhile.
''' </summary>
Public Class ConfigTests
    Implements IDisposable

    ''' <summary>
    ''' The settings file that save and load go through, in the current user's application data
    ''' folder. The constructor moves any existing copy aside to mKept, and Dispose puts it back, so
    ''' each test starts with no saved configuration.
    ''' </summary>
    Private ReadOnly mFile As String = My.Computer.FileSystem.SpecialDirectories.CurrentUserApplicationData & "\MAX_GaugeDebug.xml"
    Private ReadOnly mKept As String = mFile & ".kept"
    ''' <summary>
    ''' The shared default settings object. Tests change properties on it, such as auto3A. Dispose
    ''' calls Reload so later tests see the stored values again and not those changes.
    ''' </summary>
    Private ReadOnly mSettings As DALNOLIX.GaugeDebug.My.MySettings = DALNOLIX.GaugeDebug.My.MySettings.Default

    ''' <summary>
    ''' xUnit builds a new instance for every test and disposes it afterwards. This move therefore
    ''' runs before each test. It is what lets the defaults test find no saved file.
    ''' </summary>
    Public Sub New()
        If File.Exists(mFile) Then File.Move(mFile, mKept)
    End Sub

    ''' <summary>
    ''' The order matters. The test's own file is deleted first, because File.Move into an existing
    ''' path would fail. Only then is the kept file moved back and the settings reloaded.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        File.Delete(mFile)
        If File.Exists(mKept) Then File.Move(mKept, mFile)
        mSettings.Reload()
    End Sub

    ''' <summary>
    ''' Answers every message box that opens with pAnswer, as a user would, until disposed.
    ''' </summary>
    Friend Shared Function answering(pAnswer As DialogResult) As Timer
        ' This is a Windows Forms timer, so it ticks on the UI thread whenever a message loop
        ' pumps. That includes the loop a modal message box runs while it waits. The caller's
        ' Using disposes the timer, and disposing stops it.
        Dim lTimer As New Timer With {.Interval = 50}
        AddHandler lTimer.Tick, Sub()
                                    ' Boxes are matched by the form type name MessageBoxForm. Only
                                    ' boxes the runtime builds as a Form of that name are
                                    ' answered. Setting DialogResult on a modal form closes it
                                    ' with that result.
                                    Dim lBox = Application.OpenForms.OfType(Of Form)().FirstOrDefault(Function(p) p.GetType().Name = "MessageBoxForm")
                                    If lBox IsNot Nothing Then lBox.DialogResult = pAnswer
                                End Sub
        lTimer.Start()
        Return lTimer
    End Function

    ''' <summary>
    ''' Lets the forms run until pDone holds, at most 15 s.
    ''' </summary>
    Private Shared Sub waitFor(pDone As Func(Of Boolean))
        ' Application.DoEvents lets timer ticks, background-worker completions and control updates
        ' run on this thread while polling. The final Assert re-checks pDone, so running out of
        ' the 15 s fails the test instead of letting it continue.
        Dim lWatch = Stopwatch.StartNew()
        Do Until pDone() OrElse lWatch.ElapsedMilliseconds > 15000
            Application.DoEvents()
            Threading.Thread.Sleep(20)
        Loop
        Assert.True(pDone())
    End Sub

    <Fact>
    Public Sub WithoutASavedConfigurationTheDefaultsAreTaken()
        ' The device process runs for the whole test. The expected port is simply the first name
        ' the system lists, and the expected gauges are 1, 2 and 3.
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
            ' The configuration is saved before Show, so the form's loading reads a line with
            ' gauges 1 and 2 on CIU 0.
            Dim lSaved As New MyConfig With {.mConfigComm = DeviceStandIn.config(0, New Config_Gauge(1), New Config_Gauge(2))}
            lSaved.saveConfig()
            lForm.Show()
            ' One pass of the message loop lets the form's load handlers fill the boxes before the
            ' asserts read them.
            Application.DoEvents()
            Assert.Equal(DeviceStandIn.mPort, lForm.xCurrentCOM.Text)
            Assert.Equal("0", lForm.xCurrenCIU.Text)
            Assert.Equal(1, lForm.xManualCommand.mGauge.mAddress)
            Assert.Same(MyHub.mProtocol, lForm.xManualCommand.mGauge.mContextProtocol)

            ' Clearing the selection first makes the typed "5" plain text rather than a list item.
            ' ValidateChildren then runs the form's validation, which turns it into a new gauge in
            ' the protocol's gauge list.
            lForm.xGaugeAddress.SelectedIndex = -1
            lForm.xGaugeAddress.Text = "5"
            lForm.ValidateChildren()
            Assert.Equal(5, lForm.xManualCommand.mGauge.mAddress)
            Assert.True(MyHub.mProtocol.mGaugeList.ContainsKey(5))
            ' A decimal address is refused, not taken.
            Using answering(DialogResult.OK)
                lForm.xGaugeAddress.Text = "2.5"
                lForm.ValidateChildren()
            End Using
            ' The box is set back to "5" so the later validations do not meet "2.5" again.
            lForm.xGaugeAddress.Text = "5"
            ' Switching the mode there and back restarts the line, and the typed gauge goes along.
            lForm.xSwitchTimerCommand.Value = True
            lForm.xSwitchTimerCommand.Value = False
            Assert.Equal(5, lForm.xManualCommand.mGauge.mAddress)
            Assert.Same(MyHub.mProtocol, lForm.xManualCommand.mGauge.mContextProtocol)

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
            ' The protocol is disposed here, before the Using disposes the form and then the
            ' device.
            MyHub.mProtocol.Dispose()
        End Using
    End Sub

    <Fact>
    Public Sub TheManualPanelServesOnlyTheGaugeItShows()
        ' Set before the form is built so the manual panel starts its 3A poll. Dispose's Reload
        ' restores the stored value.
        mSettings.auto3A = True
        Using lDevice As New DeviceStandIn(), lForm As New FrmMain
            Dim lSaved As New MyConfig With {.mConfigComm = DeviceStandIn.config(0)}
            lSaved.saveConfig()
            lForm.Show()
            Application.DoEvents()
            Dim lPanel = lForm.xManualCommand
            ' Return in a typed command does nothing while no gauge is set.
            lPanel.xHandCommandInput1.mInputCommand = "BB"
            ' OnKeyUp is a protected member of Control, so reflection calls it to deliver a Return
            ' key release to the command box without real keyboard input.
            GetType(Control).GetMethod("OnKeyUp", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(lPanel.xHandCommandInput1.xCommand, {New KeyEventArgs(Keys.Return)})
            Assert.Empty(lPanel.xListMessage.Items)

            ' The 3A poll's values of a gauge left behind no longer reach the panel.
            lPanel.xTimer.Interval = 50
            lForm.xGaugeAddress.Text = "1"
            lForm.ValidateChildren()
            waitFor(Function() lPanel.x3A.Text <> "")
            ' The gauge being left is kept so a value can be raised on it after the switch. The
            ' assert checks that the panel has stopped listening to it.
            Dim lLeft = lPanel.mGauge
            lForm.xGaugeAddress.Text = "2"
            lForm.ValidateChildren()
            lLeft.raiseEventValueReceivedHandler(EnumGaugeValueType._3A, "left")
            Assert.NotEqual("left", lPanel.x3A.Text)

            ' A command that cannot start ends as failed and gives the input back.
            mSettings.auto3A = False
            ' Disposing the hub's protocol is what makes the next command unable to start. The OK
            ' answer dismisses the error box.
            MyHub.mProtocol.Dispose()
            Using answering(DialogResult.OK)
                lPanel.xButtonManualCommand.PerformClick()
            End Using
            ' The error text is read from the second column of the message list's first row.
            Assert.Contains("执行手工命令出现错误", lPanel.xListMessage.Items(0).SubItems(1).Text)
            Assert.True(lPanel.xHandCommandInput1.Enabled)
        End Using
    End Sub

    <Fact>
    Public Sub TheScanDialogHandsOnTheCIUAndTheGaugesItFound()
        Using lDevice As New DeviceStandIn(), lDialog As New FMCommScan
            ' The hub's line must be set before Show, since the dialog is opened as the program
            ' would open it.
            MyHub.mConfig.mConfigComm = DeviceStandIn.config(0)
            lDialog.Show()
            ' Only the port, 9600 and Even boxes stay checked, so the CIU scan tries that one
            ' combination and ends quickly.
            For Each lPanel In {lDialog.xItemPanelCOM, lDialog.xItemPanelBaudRate, lDialog.xItemPanelParity}
                For Each lItem As DevComponents.DotNetBar.CheckBoxItem In lPanel.Items
                    lItem.Checked = {DeviceStandIn.mPort, "9600", "Even"}.Contains(lItem.Name)
                Next
            Next
            ' A second click while a scan runs is ignored.
            lDialog.xScanCIU.performClick()
            lDialog.xScanCIU.performClick()
            waitFor(Function() Not lDialog.xBackScanCIU.IsBusy)
            ' Choosing the first CIU found is what enables OK.
            lDialog.xCIUItems.Items(0).performClick()
            Assert.True(lDialog.xOK.Enabled)

            ' The second gauge scan, with the list cleared, finds the same gauges again.
            Using answering(DialogResult.Yes)
                For lRound = 1 To 2
                    lDialog.xScanGauge.performClick()
                    lDialog.xScanGauge.performClick()
                    ' The scan is stopped by hand once three gauges are listed, and the next round
                    ' starts only after the worker is idle.
                    waitFor(Function() lDialog.xGaugeItems.Items.Count = 3)
                    lDialog.xStopScanGauge.performClick()
                    waitFor(Function() Not lDialog.xBackScanGauge.IsBusy)
                Next
            End Using
            lDialog.xOK.PerformClick()
            ' OK hands the found gauges to the hub's configuration.
            Assert.Equal({1, 2, 3}, MyHub.mConfig.mConfigComm.mGaugeList.Select(Function(p) p.mAddress))
        End Using
    End Sub

    <Fact>
    Public Sub ASavedConfigurationLoadsBack()
        Dim lSaved As New MyConfig With {.mConfigComm = New Config_CIU With {.commPort = "/dev/ttyS3", .baudRate = 4800, .parity = Parity.Odd, .dataBits = 8, .stopBits = StopBits.Two, .fCIUAddress = 5}}
        Dim lGauge As New Config_Gauge(4)
        ' The command is marked mNeedSave so it is part of what the save writes.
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
            ' The loaded command's mGaugeAddress is 4, the gauge it was created for. Loading must
            ' therefore link each command back to its gauge.
            Assert.Equal(4, .mGaugeList.Single().mCommandList.Single().mGaugeAddress)
        End With
    End Sub
End Class
