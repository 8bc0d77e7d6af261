Option Strict On
Option Explicit On

Namespace My
    ''' <summary>
    ''' The settings of Settings.settings. User settings are saved when the program exits.
    ''' </summary>
    Partial Friend NotInheritable Class MySettings
        Inherits Global.System.Configuration.ApplicationSettingsBase

        Private Shared defaultInstance As MySettings = CType(Global.System.Configuration.ApplicationSettingsBase.Synchronized(New MySettings()), MySettings)
        Private Shared addedHandler As Boolean
        Private Shared addedHandlerLockObject As New Object

        Private Shared Sub AutoSaveSettings(sender As Global.System.Object, e As Global.System.EventArgs)
            If My.Application.SaveMySettingsOnExit Then
                My.Settings.Save()
            End If
        End Sub

        Public Shared ReadOnly Property [Default]() As MySettings
            Get
                If Not addedHandler Then
                    SyncLock addedHandlerLockObject
                        If Not addedHandler Then
                            AddHandler My.Application.Shutdown, AddressOf AutoSaveSettings
                            addedHandler = True
                        End If
                    End SyncLock
                End If
                Return defaultInstance
            End Get
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("False")>
        Public Property TimerCommandEnabled() As Boolean
            Get
                Return CType(Me("TimerCommandEnabled"), Boolean)
            End Get
            Set(value As Boolean)
                Me("TimerCommandEnabled") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("False")>
        Public Property auto3A() As Boolean
            Get
                Return CType(Me("auto3A"), Boolean)
            End Get
            Set(value As Boolean)
                Me("auto3A") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("500")>
        Public Property TimerCommandInterval() As Integer
            Get
                Return CType(Me("TimerCommandInterval"), Integer)
            End Get
            Set(value As Integer)
                Me("TimerCommandInterval") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("")>
        Public Property TimerCommandSavePath() As String
            Get
                Return CType(Me("TimerCommandSavePath"), String)
            End Get
            Set(value As String)
                Me("TimerCommandSavePath") = value
            End Set
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("<?xml version=""1.0"" encoding=""utf-16""?>" & vbCrLf & "<ArrayOfString xmlns:xsi=""http://www.w3.org/2001/XMLSchema-instance"" xmlns:xsd=""http://www.w3.org/2001/XMLSchema"">" & vbCrLf & "  <string>1</string>" & vbCrLf & "  <string>2</string>" & vbCrLf & "  <string>3</string>" & vbCrLf & "</ArrayOfString>")>
        Public ReadOnly Property gaugeDefaultList() As Global.System.Collections.Specialized.StringCollection
            Get
                Return CType(Me("gaugeDefaultList"), Global.System.Collections.Specialized.StringCollection)
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("MAX液位计调试工具")>
        Public ReadOnly Property projectName() As String
            Get
                Return CType(Me("projectName"), String)
            End Get
        End Property
    End Class

    <Global.Microsoft.VisualBasic.HideModuleNameAttribute()>
    Friend Module MySettingsProperty
        Friend ReadOnly Property Settings() As Global.DALNOLIX.GaugeDebug.My.MySettings
            Get
                Return Global.DALNOLIX.GaugeDebug.My.MySettings.Default
            End Get
        End Property
    End Module
End Namespace
