''' <summary>
''' The timed-command dialog as FrmMain opens it, its command editor answered by a timer.
''' </summary>
Public Class TimedCommandDialogTests
    <Fact>
    Public Sub AnAddedTimedCommandGoesToItsGaugeAndIsListed()
        Dim lGauges = {New Config_Gauge(1), New Config_Gauge(2)}
        MyHub.mConfig.mConfigComm = DeviceStandIn.config(0, lGauges)
        ' mGaugeAddress 2 is the gauge the dialog adds commands to.
        MyHub.mMainForm = New FrmMain With {.mGaugeAddress = 2}
        Using lDialog As New FMTimerCommand, lTimer As New Timer With {.Interval = 50}
            lDialog.Show()
            Assert.False(lDialog.mChanged)
            ' The timer fills in the command editor once it is visible, then stops so it answers
            ' only once.
            AddHandler lTimer.Tick, Sub()
                                        Dim lEditor = Application.OpenForms.OfType(Of FMTimerCommandModify)().FirstOrDefault()
                                        If lEditor Is Nothing OrElse Not lEditor.Visible Then Return
                                        lTimer.Stop()
                                        lEditor.xCommand.Text = "BZ3A"
                                        lEditor.xOK.performClick()
                                    End Sub
            lTimer.Start()
            ' The asserts rely on the click returning after the editor has closed.
            lDialog.xAdd.PerformClick()
            Assert.True(lDialog.mChanged)
            ' The command goes only to gauge 2, not gauge 1.
            Assert.Empty(lGauges(0).mCommandList)
            Assert.Equal("BZ3A", lGauges(1).mCommandList.Single().mCommand)
            Assert.Equal("BZ3A", lDialog.xCommandList.Items(0).SubItems(1).Text)
        End Using
    End Sub
End Class
