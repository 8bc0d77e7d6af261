''' <summary>
''' Attribute that tags a parser class with the instrument type, record type and Z command it
''' handles; it can repeat on one class and may target anything.
''' </summary>
<AttributeUsage(CType(-1, AttributeTargets), Inherited:=True, AllowMultiple:=True)> _
Public Class EnrafProtocolParseAttribute
    Inherits Attribute

    Public mTypeOfProtocol As Char
    Public mTypeOfInstrument As Char
    Public mTypeOfRecord As Char
    ''' <summary>
    ''' The constructor always overwrites this default, so it stays empty only if the caller passes
    ''' an empty string.
    ''' </summary>
    Public mZCommand As String = String.Empty
    Public Sub New(pTypeOfInstrument As Char, pTypeOfRecord As Char, pZCommand As String)
        mTypeOfInstrument = pTypeOfInstrument
        mTypeOfRecord = pTypeOfRecord
        mZCommand = pZCommand
    End Sub
End Class
