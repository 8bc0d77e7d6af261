Imports System.IO

''' <summary>
''' Runs the device stand-in (stubs/EnrafDevice) on a pseudo-terminal for one test: CIU 0 with
''' gauges 1, 2 and 3.
''' </summary>
Public Class DeviceStandIn
    Implements IDisposable

    Public Const mPort As String = "/dev/ttyUSB97"
    Private ReadOnly mProcess As Process

    Public Sub New()
        Dim lFolder = New DirectoryInfo(AppDomain.CurrentDomain.BaseDirectory)
        Do Until Directory.Exists(Path.Combine(lFolder.FullName, "stubs"))
            lFolder = lFolder.Parent
        Loop
        Dim lScript = Path.Combine(lFolder.FullName, "stubs", "EnrafDevice", "enraf_device.py")
        mProcess = Process.Start(New ProcessStartInfo("python3", String.Format("""{0}"" --link {1} --delay 0.01", lScript, mPort)) With {.UseShellExecute = False, .RedirectStandardOutput = True})
        mProcess.StandardOutput.ReadLine()
    End Sub

    ''' <summary>
    ''' The configuration of the stand-in's line, with the given gauges.
    ''' </summary>
    Public Shared Function config(pCIUAddress As Integer, ParamArray pGauges() As Config_Gauge) As Config_CIU
        Dim lConfig As New Config_CIU With {.commPort = mPort, .baudRate = 9600, .dataBits = 7, .parity = IO.Ports.Parity.Even, .stopBits = IO.Ports.StopBits.One, .fCIUAddress = pCIUAddress}
        lConfig.mGaugeList.AddRange(pGauges)
        Return lConfig
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        mProcess.Kill()
        mProcess.WaitForExit()
        File.Delete(mPort)
    End Sub
End Class
