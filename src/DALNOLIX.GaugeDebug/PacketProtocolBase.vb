Public MustInherit Class PacketProtocolBase
    Implements IDisposable

    Public Property mImportant As Boolean = False

    Public mCIUAddress As Integer = 0 ' determine data
    Public mIsCIUCommand As Boolean = False

    Public mTryCounter As Integer = 0

    ' determine which gauge that response is belong to And frist gauge require Is from 0 (for protocol model with One byte)
    Public Overridable Property mGaugeAddress As Integer?
        Get
            Return _gaugeAddress
        End Get
        Set(ByVal value As Integer?)
            _gaugeAddress = value
        End Set
    End Property

    ''' <summary>
    ''' Nothing means no gauge address has been set yet.
    ''' </summary>
    Protected _gaugeAddress As Integer? ' determine which gauge that response is belong to And frist gauge require Is from 0 (for protocol model with One byte)


#Region "Shared methods"

    ''' <summary>
    ''' The first byte is skipped and the rest are XORed with bit 7 cleared, so the result is
    ''' below 0x80.
    ''' </summary>
    Public Shared Function getEnrafCRCCode(pCommandBytes() As Byte) As Byte

        Dim crcCode As Byte = 0
        ' Arrays of zero or one byte give 0. E.g. {x, 0x41, 0xC2} gives 0x41 Xor 0x42 = 0x03.
        For i As Integer = 1 To pCommandBytes.Length - 1
            crcCode = crcCode Xor Convert.ToByte(pCommandBytes(i) And &H7F)
        Next
        Return crcCode

    End Function
#End Region

#Region "IDisposable Support "
    Private disposedValue As Boolean ' To detect redundant calls

    ' IDisposable
    Protected Overridable Sub Dispose(disposing As Boolean)
        ' Nothing is held to release, so the flag is the only state changed.
        If Not Me.disposedValue Then
            If disposing Then
            End If
        End If
        Me.disposedValue = True
    End Sub

#End Region

#Region " IDisposable Support "
    ' This code added by Visual Basic to correctly implement the disposable pattern.
    Public Sub Dispose() Implements IDisposable.Dispose
        ' Do not change this code.  Put cleanup code in Dispose(disposing As Boolean) above.
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub
#End Region

End Class
