Imports System.Text

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Byte-level checks of request framing, check bytes, parsing and answer matching, all without a
''' serial line.
''' </summary>
Public Class PacketTests
    ''' <summary>
    ''' Builds an answer frame as a device would: STX, the body, ETX, then the check byte computed
    ''' over all of these.
    ''' </summary>
    Private Shared Function frame(pBody As String) As List(Of Byte)
        Dim lBytes As New List(Of Byte)(Encoding.ASCII.GetBytes(ChrW(2) & pBody & ChrW(3)))
        lBytes.Add(PacketProtocolBase.getEnrafCRCCode(lBytes.ToArray()))
        Return lBytes
    End Function

    ''' <summary>
    ''' Drops the trailing check byte so frames compare as text.
    ''' </summary>
    Private Shared Function text(pBytes As Byte()) As String
        Return Encoding.ASCII.GetString(pBytes, 0, pBytes.Length - 1)
    End Function

    <Fact>
    Public Sub RequestFramesEndWithTheXorOfTheSevenBitBytesAfterStx()
        Dim lProtocol As New ProtocolEnraf(Guid.NewGuid) With {.mCIUAddress = 2}
        Dim lRecord = New PacketEnrafRequest(lProtocol, 7, AscW("B"c), True).createRequestBytes()
        ' CIU 2, gauge 7 and record B give "207BB": the CIU digit, a zero-padded two-digit gauge,
        ' B, then the record letter.
        Assert.Equal(ChrW(2) & "207BB" & ChrW(3), text(lRecord))
        Dim lExpected As Byte = 0
        For Each lByte In Encoding.ASCII.GetBytes("207BB" & ChrW(3))
            lExpected = lExpected Xor lByte
        Next
        Assert.Equal(lExpected, lRecord.Last())
        ' The Z command is upper-cased, and "3a" becomes Z3A after B.
        Assert.Equal(ChrW(2) & "212BZ3A" & ChrW(3), text(New PacketEnrafRequest(lProtocol, 12, "3a", True).createRequestBytes()))
        ' A CIU command carries no gauge digits.
        Assert.Equal(ChrW(2) & "2BX" & ChrW(3), text(New PacketEnrafRequest(2, "X"c, True).createRequestBytes()))
        ' STX is left out and the eighth bit dropped: 0x41 xor 0x42 gives 0x03. Including STX
        ' would give 0x01.
        Assert.Equal(&H3, PacketProtocolBase.getEnrafCRCCode(New Byte() {&H2, &H41, &HC2}))
    End Sub

    <Fact>
    Public Sub RequestStringsParseIntoTheirFields()
        Dim lRequest As New PacketEnrafRequest(0, False)
        ' A trailing byte after ETX, in the check byte's place, is accepted.
        Assert.True(lRequest.parseCommandString(ChrW(2) & "312BZ3A" & ChrW(3) & "x"))
        Assert.Equal(3, lRequest.mCIUAddress)
        Assert.Equal(12, lRequest.mGaugeAddress)
        Assert.Equal("3A", lRequest.mZCommand)
        Assert.True(lRequest.parseCommandString(ChrW(2) & "1X" & ChrW(3) & "x"))
        Assert.True(lRequest.mIsCIUCommand)
        ' A string without ETX, or an empty one, is refused.
        Assert.False(lRequest.parseCommandString(ChrW(2) & "1"))
        Assert.False(lRequest.parseCommandString(""))
    End Sub

    <Fact>
    Public Sub AnswersParseIntoTheirFields()
        Dim lGauge As New PacketEnrafResponse(0)
        Assert.True(lGauge.parse(frame("001BZ3A+04394.0")))
        Assert.Equal(1, lGauge.mGaugeAddress)
        Assert.Equal("Z"c, lGauge.mTypeOfRecord)
        Assert.Equal("3A", lGauge.mZCommand)
        ' mResultValue keeps the Z command together with the value.
        Assert.Equal("3A+04394.0", lGauge.mResultValue)
        Dim lRecord As New PacketEnrafResponse(0)
        Assert.True(lRecord.parse(frame("002BB+04540.0+019.5")))
        Assert.Equal(String.Empty, lRecord.mZCommand)
        Assert.Equal("+04540.0+019.5", lRecord.mResultValue)
        Dim lCIU As New PacketEnrafResponse(0)
        Assert.True(lCIU.parse(frame("0BX010203")))
        Assert.True(lCIU.mIsCIUCommand)
        Assert.Equal("B", lCIU.mCIUValue)
        Assert.False(New PacketEnrafResponse(0).parse(frame("")))
        Assert.Equal(12.5, ProtocolBase.parseNumberString("L=+12.5mm"))
        ' Only the leading number is read, so the exponent in 1.5E3 is ignored.
        Assert.Equal(1.5, ProtocolBase.parseNumberString("1.5E3"))
    End Sub

    <Fact>
    Public Sub AnswersMatchOnlyTheirRequest()
        Dim lProtocol As New ProtocolEnraf(Guid.NewGuid)
        Dim l3A As New PacketEnrafRequest(lProtocol, 1, "3A", True)
        Dim lAnswer As New PacketEnrafResponse(0)
        lAnswer.parse(frame("001BZ3A+04394.0"))
        ' The gauge address, Z command and record type must all match for an answer to be
        ' accepted.
        Assert.True(l3A.compareAnswer(lAnswer))
        Assert.False(New PacketEnrafRequest(lProtocol, 2, "3A", True).compareAnswer(lAnswer))
        Assert.False(New PacketEnrafRequest(lProtocol, 1, "CE", True).compareAnswer(lAnswer))
        Assert.False(New PacketEnrafRequest(lProtocol, 1, AscW("B"c), True).compareAnswer(lAnswer))
        Dim lCIUAnswer As New PacketEnrafResponse(0)
        lCIUAnswer.parse(frame("0BX010203"))
        Dim lBX As New PacketEnrafRequest(0, "X"c, True)
        Assert.True(lBX.compareAnswer(lCIUAnswer, True))
        Assert.False(l3A.compareAnswer(lCIUAnswer, True))
        Assert.True(lBX.isEqual(New PacketEnrafRequest(0, "X"c, True)))
        Assert.False(lBX.isEqual(l3A))
        ' isEqual ignores the last constructor argument.
        Assert.True(l3A.isEqual(New PacketEnrafRequest(lProtocol, 1, "3A", False)))
    End Sub
End Class
