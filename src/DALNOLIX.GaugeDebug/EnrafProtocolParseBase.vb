''' <summary>
''' Defines the parse contract every Enraf parser class overrides, plus a comparer for (attribute,
''' parser) pairs. The comparer treats two pairs as equal when their attributes share instrument
''' type, record type and Z command, so a distinct pass keeps one parser per triple.
''' </summary>
Public MustInherit Class EnrafProtocolParseBase
    Inherits ProtocolParseBase
    ''' <summary>
    ''' 对返回值进行转换
    ''' </summary>
    ''' <remarks></remarks>
    Public MustOverride Sub parse(pGauge As GaugeEnraf, pPacket As PacketEnrafResponse)

End Class
''' <summary>
''' string equal function
''' </summary>
''' <remarks></remarks>
Public Class ParseEntityCompare
    Implements IEqualityComparer(Of KeyValuePair(Of EnrafProtocolParseAttribute, EnrafProtocolParseBase))

    ''' <summary>
    ''' Compares only the attribute key; the parser value and mTypeOfProtocol are ignored. VB string
    ''' "=" treats Nothing and "" as equal.
    ''' </summary>
    Public Overloads Function Equals(x As KeyValuePair(Of EnrafProtocolParseAttribute, EnrafProtocolParseBase), y As KeyValuePair(Of EnrafProtocolParseAttribute, EnrafProtocolParseBase)) As Boolean Implements IEqualityComparer(Of KeyValuePair(Of EnrafProtocolParseAttribute, EnrafProtocolParseBase)).Equals
        Dim xCompareX As EnrafProtocolParseAttribute = x.Key
        Dim xCompareY As EnrafProtocolParseAttribute = y.Key
        If xCompareX.mTypeOfInstrument = xCompareY.mTypeOfInstrument _
            AndAlso xCompareX.mTypeOfRecord = xCompareY.mTypeOfRecord AndAlso xCompareX.mZCommand = xCompareY.mZCommand Then
            Return True
        Else
            Return False
        End If

    End Function

    Public Overloads Function GetHashCode(obj As KeyValuePair(Of EnrafProtocolParseAttribute, EnrafProtocolParseBase)) As Integer Implements IEqualityComparer(Of KeyValuePair(Of EnrafProtocolParseAttribute, EnrafProtocolParseBase)).GetHashCode
        Dim xCompareX As EnrafProtocolParseAttribute = obj.Key
        ' Sums the hashes of the same three fields Equals compares, so equal keys hash alike; a
        ' Nothing mZCommand throws NullReferenceException here.
        Return xCompareX.mTypeOfInstrument.GetHashCode + xCompareX.mTypeOfRecord.GetHashCode + xCompareX.mZCommand.GetHashCode
    End Function

End Class
