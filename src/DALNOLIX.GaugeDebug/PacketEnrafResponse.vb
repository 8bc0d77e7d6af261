''' <summary>
''' Decodes an ASCII reply into CIU address, gauge address, instrument and record type, Z command
''' and result text. parse hands the bytes to the base class, which builds mResponseString, and
''' parseCommandString then reads that text at offsets shifted by the CIU address width fixed in the
''' constructor.
''' </summary>
Public Class PacketEnrafResponse : Inherits PacketResponseBase

    Public mTypeOfInstrument As Char = "B"
    Public mTypeOfRecord As Char = "X"
    Public mZCommand As String = String.Empty
    Public mResultValue As String
    Private _ciuAddressLength As Integer = 1

    Public mCIUValue As String = String.Empty

    Public Overrides Function parse(pBytes As List(Of Byte)) As Boolean
        mResponseBuffer = pBytes
        Return parseCommandString(mResponseString)
    End Function


    ''' <summary>
    ''' not a DLT, But just ABC
    ''' create response Instrument status message for Changing response Message
    ''' </summary>
    Sub New(ByVal pCIUAddress As Integer)

        mCIUAddress = pCIUAddress
        ' Parsing reads this many address digits, so address 7 expects one and 12 expects two.
        _ciuAddressLength = mCIUAddress.ToString.Length

    End Sub

    Private Function parseCommandString(ByVal pCommandString As String) As Boolean

        If String.IsNullOrEmpty(pCommandString) Then Return False
        Try
            mCIUAddress = CInt(pCommandString.Substring(1, _ciuAddressLength))

            ' A non-digit right after the address marks a CIU reply, and only that character is
            ' kept.
            If Char.IsNumber(pCommandString(_ciuAddressLength + 1)) = False Then

                mIsCIUCommand = True
                mCIUValue = pCommandString(_ciuAddressLength + 1)
                Return True
            End If

            mGaugeAddress = CInt(pCommandString.Substring(_ciuAddressLength + 1, 2))

            mTypeOfInstrument = pCommandString(_ciuAddressLength + 3)

            mTypeOfRecord = pCommandString(_ciuAddressLength + 4)

            If mTypeOfInstrument = "B" AndAlso mTypeOfRecord = "Z" AndAlso pCommandString.Length >= 9 + _ciuAddressLength Then
                mZCommand = pCommandString.Substring(5 + _ciuAddressLength, 2)
            Else
                mZCommand = String.Empty
            End If

            If pCommandString.Length > 7 + _ciuAddressLength Then
                ' Drops the last two characters: with width 1 and a 12-character string this is
                ' Substring(6, 4).
                mResultValue = pCommandString.Substring(5 + _ciuAddressLength, pCommandString.Length - 2 - 5 - _ciuAddressLength)
            Else
                mResultValue = String.Empty
            End If
            Return True
        Catch ex As Exception
            ' Too-short strings or non-digit addresses end here, and fields set before the failure
            ' keep their new values.
            Return False
        End Try
    End Function
End Class
