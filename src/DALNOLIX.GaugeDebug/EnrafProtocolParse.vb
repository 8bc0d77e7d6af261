''' <summary>
''' Maps each (instrument, record, Z command) triple to a parser class through EnrafProtocolParse
''' attributes; all except EnrafBZ3A inherit EnrafCommon's numeric parse unchanged.
''' </summary>
<EnrafProtocolParse("B"c, "B"c, "")> _
Public Class EnrafBB
    Inherits EnrafCommon
End Class
<EnrafProtocolParse("B"c, "Z"c, "3A")> _
Public Class EnrafBZ3A
    Inherits EnrafCommon

    Public Overrides Sub parse(pGauge As GaugeEnraf, pPacket As PacketEnrafResponse)
        ' Drops the first two characters of the result and raises it as a _3A value, skipping
        ' numeric parsing; a result shorter than two characters throws
        ' ArgumentOutOfRangeException.
        pGauge.raiseEventValueReceivedHandler(EnumGaugeValueType._3A, pPacket.mResultValue.Substring(2))

    End Sub
End Class

<EnrafProtocolParse("B"c, "Z"c, "CE")> _
Public Class EnrafBZCE
    Inherits EnrafCommon
End Class
<EnrafProtocolParse("B"c, "Z"c, "MY")> _
Public Class EnrafBZMY
    Inherits EnrafCommon
End Class
<EnrafProtocolParse("B"c, "Z"c, "P1")> _
Public Class EnrafBZP1
    Inherits EnrafCommon
End Class
<EnrafProtocolParse("B"c, "Z"c, "P2")> _
Public Class EnrafBZP2
    Inherits EnrafCommon
End Class
<EnrafProtocolParse("B"c, "Z"c, "P3")> _
Public Class EnrafBZP3
    Inherits EnrafCommon
End Class
<EnrafProtocolParse("B"c, "Z"c, "P7")> _
Public Class EnrafBZP7
    Inherits EnrafCommon
End Class
