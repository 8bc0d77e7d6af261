' Base for parsed replies: setting mResponseBuffer also caches its ASCII text in mResponseString,
' which parse overrides and ToString read. Assigning mRequest links the reply to its request and
' records the delay in milliseconds between the two timestamps.
Imports System.Text
Public MustInherit Class PacketResponseBase : Inherits PacketProtocolBase


    Protected _Request As PacketRequestBase

    Public Property mRequest As PacketRequestBase
        Get
            Return _Request
        End Get
        Set(ByVal value As PacketRequestBase)
            _Request = value
            ' The delay is computed once at assignment, so mResponseTime must already hold its
            ' final value; a reply stamped 250 ms after its request gives 250.
            If _Request IsNot Nothing Then _DelayMSecond = Convert.ToInt32(mResponseTime.Subtract(_Request.mRequestTime).TotalMilliseconds)
        End Set
    End Property

    Dim _DelayMSecond As Integer
    ReadOnly Property mDelayMSecond As Integer
        Get
            Return _DelayMSecond
        End Get
    End Property

    Public mResponseTime As Date = Date.Now

    Public Property mResponseBuffer() As List(Of Byte)
        Get
            Return _responseBuffer
        End Get
        Set(ByVal value As List(Of Byte))
            _responseBuffer = value
            ' An empty list caches String.Empty, and the text is only refreshed through this
            ' setter, so changing the list in place leaves it stale.
            If _responseBuffer.Count > 0 Then
                _ResponseString = ASCIIEncoding.ASCII.GetString(_responseBuffer.ToArray)
            Else
                _ResponseString = String.Empty
            End If

        End Set
    End Property
    Dim _responseBuffer As List(Of Byte)

    ReadOnly Property mResponseBufferBytes As Byte()
        Get
            Return mResponseBuffer.ToArray
        End Get
    End Property
    Dim _ResponseString As String

    ReadOnly Property mResponseString As String
        Get
            Return _ResponseString
        End Get
    End Property

    Public Overrides Function ToString() As String
        Return _ResponseString
    End Function

    Public Function toResponseHexString() As String
        Return WSBinaryAccess.binary2HexString(mResponseBuffer.ToArray)
    End Function


    Public MustOverride Function parse(pBytes As List(Of Byte)) As Boolean

    Public Sub New()
    End Sub

End Class
