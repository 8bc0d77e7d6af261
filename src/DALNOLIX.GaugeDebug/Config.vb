' Serializable settings for a serial-connected unit: port parameters, delay, protocol type,
' address and a list of gauges, where each gauge owns a list of commands. Config_Command keeps
' both a gauge address and a cached gauge reference that XML serialization skips, so only the
' address survives an XML round trip. Clone copies the scalar settings and builds a new gauge list
' holding the same gauge objects.
Imports System.IO.Ports
<Serializable()> Public Class Config_CIU
    Implements ICloneable
    Public Property commPort As String
    Public Property baudRate As Integer
    Public Property parity As Parity
    Public Property dataBits As Integer
    Public Property stopBits As StopBits
    Public Property flowCtrl As Handshake

    Public Property fDelayMSecond As Integer
    Public Property protocolType As Integer
    Public Property fRemark As String
    Public Property fCIUAddress As Integer

    Public Property mGaugeList As List(Of Config_Gauge) = New List(Of Config_Gauge)
    Public Sub New()
        ' 3000 is set only by this constructor; Clone starts from it and then overwrites the value
        ' with the source's.
        fDelayMSecond = 3000
    End Sub

    ''' <summary>
    ''' This does not chain to New(), so fDelayMSecond stays 0 here; with False the empty list from
    ''' the field initializer is kept.
    ''' </summary>
    Public Sub New(ByVal pCreateDefaultGauge As Boolean)
        If pCreateDefaultGauge Then
            mGaugeList = New List(Of Config_Gauge)
            For Each ss As String In My.Settings.gaugeDefaultList
                ' Non-numeric entries are skipped; CInt rounds, so "2.6" becomes address 3.
                If IsNumeric(ss) Then
                    mGaugeList.Add(New Config_Gauge(CInt(ss)))
                End If

            Next
        End If
    End Sub
    Public Function Clone() As Object Implements ICloneable.Clone
        Dim _copy As Config_CIU = New Config_CIU With {
           .commPort = Me.commPort,
           .baudRate = Me.baudRate,
           .parity = Me.parity,
           .dataBits = Me.dataBits,
           .stopBits = Me.stopBits,
           .flowCtrl = Me.flowCtrl,
            .fDelayMSecond = Me.fDelayMSecond,
            .protocolType = Me.protocolType,
            .fRemark = fRemark,
            .fCIUAddress = fCIUAddress
       }
        '浅拷贝
        If mGaugeList IsNot Nothing AndAlso mGaugeList.Count > 0 Then
            ' The list is new but its Config_Gauge items are shared, so editing a gauge's commands
            ' through the copy also changes the original.
            _copy.mGaugeList = New List(Of Config_Gauge)(mGaugeList)
        Else
            ' A Nothing or empty source both give an empty list, so the copy never holds Nothing.
            _copy.mGaugeList = New List(Of Config_Gauge)()
        End If
        Return _copy
    End Function
End Class
''<summary>
'' 命令
''</summary>
<Serializable()>
Public Class Config_Command
    Public Property mCommand As String
    Public Property mPeriodInterval As Integer
    Public Property mNeedSave As Boolean
    ''' <summary>
    ''' 是否解析 返回值
    ''' </summary>
    Public Property mNeedParse As Boolean
    Public Property mRemark As String
    Public Property mUpdateTime As DateTime
    Public Property mValue As String
    Public Property mGaugeAddress As Integer
    ''' <summary>
    ''' mGaugeConfig 只是作为缓存，不保存到XML
    ''' </summary>
    ''' <returns></returns>
    <Xml.Serialization.XmlIgnore>
    Public Property mGaugeConfig As Config_Gauge

    Public Sub New()
    End Sub
    Public Sub New(ByVal pGaugeConfig As Config_Gauge)
        mGaugeConfig = pGaugeConfig
        ' With Nothing the cache stays empty and mGaugeAddress keeps 0.
        If pGaugeConfig IsNot Nothing Then
            mGaugeAddress = pGaugeConfig.mAddress
        End If
    End Sub

End Class
<Serializable()>
Public Class Config_Gauge
    Public Property mAddress As Integer
    Public Property mCommandList As List(Of Config_Command)
    Public Sub New()
        ' Every construction path goes through here, so mCommandList starts non-null.
        mCommandList = New List(Of Config_Command)
    End Sub
    Public Sub New(ByVal pAddress As Integer)
        Me.New()
        mAddress = pAddress
    End Sub
    ''' <summary>
    ''' A gauge displays as its bare address, for example 5 gives "5".
    ''' </summary>
    Public Overrides Function ToString() As String
        Return mAddress.ToString()
    End Function
End Class
