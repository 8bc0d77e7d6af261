''' <summary>
''' Static helpers that compare byte arrays and convert between bytes, hex text and ASCII text.
''' binary2HexString writes two uppercase digits per byte with no separator, so {&amp;H0A, &amp;HFF}
''' gives "0AFF". hexString2Binary reads two characters per byte, so "0AFF" gives {10, 255}; an odd
''' length throws InvalidCastException, and an empty string gives an empty array. The ASCII variants
''' chain these with Encoding.ASCII, which turns non-ASCII characters into '?'. isEqual checks
''' length first, then each byte.
''' </summary>
Public Class WSBinaryAccess
    Public Shared Function isEqual(ByVal bin1() As Byte, ByVal bin2() As Byte) As Boolean

        If bin1.Length <> bin2.Length Then Return False
        For n As Integer = 0 To bin1.Length - 1
            If bin1(n) <> bin2(n) Then Return False
        Next
        Return True
    End Function
    Public Shared Function binary2HexString(ByVal bin() As Byte) As String
        Dim tempStr As New System.Text.StringBuilder
        Dim byteHex As String
        Dim theByte As Byte
        For Each theByte In bin
            byteHex = String.Format("{0:X2}", theByte)
            tempStr.Append(byteHex)
        Next

        Return tempStr.ToString
    End Function

    Public Shared Function hexString2Binary(ByVal strFrame As String) As Byte()
        If strFrame.Length Mod 2 <> 0 Then Throw New InvalidCastException("错误的16进制格式")

        Dim tmpBytes As Byte() = New Byte(CInt(strFrame.Length / 2 - 1)) {}
        Dim readN As Integer = 0
        Dim byteN As Integer = 0
        Do While readN < strFrame.Length
            tmpBytes(byteN) = Byte.Parse(strFrame.Substring(readN, 2), System.Globalization.NumberStyles.HexNumber)
            readN += 2
            byteN += 1
        Loop
        Return tmpBytes
    End Function

    Public Shared Function hexString2ASCString(ByVal hexStr As String) As String
        Dim workAry() As Byte
        workAry = hexString2Binary(hexStr)
        Return System.Text.Encoding.ASCII.GetString(workAry)
    End Function

    Public Shared Function ascString2HexString(ByVal str As String) As String
        Return binary2HexString(System.Text.Encoding.ASCII.GetBytes(str))
    End Function
End Class
