' Holds program-wide state and loads and saves the serial communication settings. The MyHub module
' shares one MyConfig, the protocol object, a log helper and the main form across the program.
' loadData must run before mConfigComm is read, because the field is Nothing until then. The
' settings are stored as an XML-serialized Config_CIU in the user's application-data folder, and a
' missing or unreadable file falls back to built-in defaults. LogHelper writes through the log4net
' logger named after FrmMain.
Option Strict On
Option Explicit On
Imports System.Threading
Imports System.Xml
Imports System.Xml.Serialization
Imports System.IO.Ports
Public Class LogHelper
    Public Sub New()
    End Sub
    Public Sub writeError(ex As Exception)
        log4net.LogManager.GetLogger(GetType(FrmMain)).[Error]("Error", ex)
    End Sub
    Public Sub writeDebug(msg As String)
        log4net.LogManager.GetLogger(GetType(FrmMain)).[Error](msg)
    End Sub
End Class
Module MyHub
    Public mConfig As New MyConfig
    Public mProtocol As ProtocolEnraf
    Public mLogHelper As New LogHelper
    Public mMainForm As FrmMain
End Module
Public Class MyConfig
    Public mConfigComm As Config_CIU
    Public mLockDSGauge As ReaderWriterLock

    Public ReadOnly Property mCurrentCommConfig() As Config_CIU
        Get
            Return Me.mConfigComm
        End Get
    End Property
    Public Sub loadData()
        Me.loadConfigComm()
    End Sub

    Private Sub loadConfigComm()
        ' saveConfig builds the same path, so both must change together.
        Dim myConfigFilename As String = My.Computer.FileSystem.SpecialDirectories.CurrentUserApplicationData + "\MAX_GaugeDebug.xml"

        If System.IO.File.Exists(myConfigFilename) Then

            Dim x As New System.Xml.Serialization.XmlSerializer(GetType(Config_CIU))
            Try
                Using f As New IO.FileStream(myConfigFilename, IO.FileMode.Open, IO.FileAccess.Read, IO.FileShare.Read)

                    Dim tmpConfig As Config_CIU = CType(x.Deserialize(f), Config_CIU)

                    ' If deserialization yields Nothing, the field stays Nothing and the defaults
                    ' below are applied.
                    If Not tmpConfig Is Nothing Then
                        Me.mConfigComm = tmpConfig
                    End If


                End Using
            Catch ex As System.Exception
                ' Any open or parse error shows this notice and falls through to the defaults; the
                ' damaged file is left in place until saveConfig overwrites it.
                MsgBox("当前配置文件已损坏，将自动使用默认设置。", MsgBoxStyle.OkOnly, My.Settings.projectName)

            End Try

        End If
        ' Reached both when no file exists and when loading failed, so mConfigComm is set after
        ' loadData, though commPort can still be Nothing.
        If Me.mConfigComm Is Nothing Then
            Me.mConfigComm = New Config_CIU(True)
            With Me.mConfigComm
                .baudRate = 9600
                ' Takes the first serial port listed. With no ports present, none is set.
                .commPort = My.Computer.Ports.SerialPortNames.FirstOrDefault()
                .dataBits = 7
                .fCIUAddress = 0
                .fDelayMSecond = 3000
                .flowCtrl = Handshake.None
                .fRemark = String.Empty
                .parity = Parity.Even
                .protocolType = 0
                .stopBits = StopBits.One
            End With
        End If
    End Sub

    Public Sub saveConfig()
        If Me.mConfigComm IsNot Nothing Then
            Dim filename As String = My.Computer.FileSystem.SpecialDirectories.CurrentUserApplicationData + "\MAX_GaugeDebug.xml"
            ' The permission is demanded first; when it is denied the method shows a message and
            ' returns without touching the file.
            Dim permission As New System.Security.Permissions.FileIOPermission(System.Security.Permissions.FileIOPermissionAccess.Write, filename)

            Try
                permission.Demand()
            Catch ex As System.Security.SecurityException
                MsgBox("没有得到写入配置信息的权限,无法保存配置", , My.Application.Info.ProductName)
                Exit Sub
            End Try

            Dim x As New XmlSerializer(GetType(Config_CIU))
            ' FileMode.Create truncates an existing file, and I/O or serialization errors here are
            ' not caught and propagate to the caller.
            Using f As New IO.FileStream(filename, IO.FileMode.Create, IO.FileAccess.Write, IO.FileShare.None)
                x.Serialize(f, Me.mConfigComm)
            End Using
        End If

    End Sub
End Class
