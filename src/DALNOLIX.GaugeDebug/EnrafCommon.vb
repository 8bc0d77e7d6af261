''' <summary>
''' Turns a gauge response's result text into a number with parseNumberString and passes that
''' number, as text, to exportToFile.
''' </summary>
Public Class EnrafCommon
    Inherits EnrafProtocolParseBase
    Public Overrides Sub parse(pGauge As GaugeEnraf, pPacket As PacketEnrafResponse)
        Dim xValue As Double = parseNumberString(pPacket.mResultValue)
        exportToFile(pPacket, xValue.ToString)
    End Sub

End Class
