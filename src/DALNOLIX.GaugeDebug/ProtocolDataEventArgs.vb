''' <summary>
''' Event-argument carriers: one wraps a received PacketEnrafResponse and leaves mException unset;
''' the other wraps a protocol packet and builds an Exception from a message string.
''' </summary>
Public Class ProtocolDataEventArgs
    Inherits EventArgs
    Public mCommandData As PacketEnrafResponse
    Public mException As Exception
    Public Sub New(ByVal pCommandData As PacketEnrafResponse)
        mCommandData = pCommandData
    End Sub
End Class

Public Class ProtocolErrorDataEventArgs
    Inherits EventArgs
    Public mCommandData As PacketProtocolBase
    Public mException As Exception
    Public Sub New(ByVal pCommandData As PacketProtocolBase, ByVal pMessage As String)
        mCommandData = pCommandData
        mException = New Exception(pMessage)
    End Sub
End Class
