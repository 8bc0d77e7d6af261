' Base for outgoing requests: subclasses build bytes with createRequestBytes and judge replies
' with compareAnswer, while mRequestBuffer holds the bytes that the hex and ASCII helpers render.
Imports System.Text
Public MustInherit Class PacketRequestBase : Inherits PacketProtocolBase

    Public mResponse As PacketResponseBase

    Public mIsRemotingRequest As Boolean = False '(coord & mainboard)
    Public mRequestBuffer As New List(Of Byte)

    ''' <summary>
    ''' Set when the object is created; PacketResponseBase.mRequest subtracts it from the response
    ''' time to get the delay.
    ''' </summary>
    Public mRequestTime As Date = Date.Now

    Public MustOverride Function compareAnswer(pData As PacketResponseBase, Optional pStrictMode As Boolean = False) As Boolean

    Public MustOverride Function createRequestBytes() As Byte()

    Public Function toRequestHexString() As String
        Return WSBinaryAccess.binary2HexString(mRequestBufferBytes)
    End Function
    Public Function toRequestString() As String
        Return ASCIIEncoding.ASCII.GetString(mRequestBufferBytes)
    End Function

    Public ReadOnly Property mRequestBufferBytes As Byte()
        Get
            Return mRequestBuffer.ToArray
        End Get
    End Property


    Public Sub New()
    End Sub
End Class
