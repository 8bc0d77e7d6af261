''' <summary>
''' Delegate signatures for protocol, gauge and mission events, plus the two callbacks a manual
''' measuring task is run with: MissionProgressCaller for progress text and MissionCompleteCaller
''' for the final message, value and status. GeneralChars holds the control characters with codes 2
''' and 3 that frame Enraf requests.
''' </summary>
Public Delegate Sub InstrumentMessageReceivedEventHandler(sender As Object, e As ProtocolDataEventArgs)
Public Delegate Sub InstrumentMessageNotReceiveEventHandler(sender As ProtocolBase, e As ProtocolErrorDataEventArgs)
Public Delegate Sub GaugeStatusChangedEventHandler(sender As Object, e As GaugeStatusChangedEventArgs)
Public Delegate Sub GaugeValueStatusChangedEventHandler(sender As Object, e As GaugeValueStatusChangedEventArgs)
Public Delegate Sub GaugeValueReceivedEventHandler(sender As Object, e As GaugeValueReceivedEventArgs)
Public Delegate Sub GaugeMissionEventHandler(sender As Object, e As GaugeMissionEventArgs)
Public Delegate Sub MissionProgressCaller(pMessage As String, pBackground As Boolean)
Public Delegate Sub MissionCompleteCaller(pMessage As String, pValue As Object, pResultStatus As EnumMessageStatus)

''' <summary>
''' Frame characters of the Enraf requests.
''' </summary>
Public Class GeneralChars
    Public Const STX As Char = ChrW(2)
    Public Const ETX As Char = ChrW(3)
End Class
