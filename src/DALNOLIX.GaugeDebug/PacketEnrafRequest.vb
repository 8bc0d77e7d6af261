' Models one Enraf request: CIU address, optional gauge address, instrument type, record letter
' and Z command. The constructors choose between CIU-level packets and gauge-level record or Z
' packets, and setting mGaugeAddress also sets mIsCIUCommand, which is True only for a null
' address. createRequestBytes frames the fields between STX and ETX and appends an XOR checksum,
' while parseCommandString reads the same fields back from a string. isEqual and compareAnswer
' decide whether two requests, or a request and a reply, belong together.
Imports System.Text
Imports System.IO.Ports

Public Class PacketEnrafRequest
    Inherits PacketRequestBase


#Region "发送命令部分"
    ''' <summary>
    ''' CIU代码，暂时都是1，有些设备有多个CIU，或者管理SPI/SPU
    ''' </summary>
    ''' <remarks></remarks>
    Public mTypeOfInstrument As Char = "B"c '管理SPU、SPI时用到
    ''' <summary>
    ''' 仪表代码，Enraf的一类短代码，也有可能是2个或1个数字，要根据协议判断。
    ''' </summary>
    ''' <remarks></remarks>
    Public mTypeOfRecord As Char = "X"c

    ''' <summary>
    ''' Integer view of mTypeOfRecord: "A"c reads as 65, and setting 90 stores "Z"c.
    ''' </summary>
    Public Property mTypeOfRecordCode() As Integer
        Get
            Return AscW(Me.mTypeOfRecord)
        End Get
        Set(ByVal value As Integer)
            Me.mTypeOfRecord = ChrW(value)
        End Set
    End Property

    ''' <summary>
    ''' Empty for record-letter requests; set for Z requests, whose record letter is Z.
    ''' </summary>
    Public mZCommand As String = String.Empty
    ''' <summary>
    ''' 对于写入命令，包含值。   Z命令的时候，不包含值，所有的写命令都是Z命令
    ''' </summary>
    ''' <remarks></remarks>
    Public mResultValue As String
    ''' <summary>
    ''' CIU命令的时候，用分号分隔开。如BXP或者BX1
    ''' </summary>
    ''' <remarks></remarks>
    Public mCIUValue As String = String.Empty

    ''' <summary>
    ''' Keeps mIsCIUCommand in step with the address: Nothing marks a CIU command, and any value
    ''' marks a gauge command.
    ''' </summary>
    Public Overrides Property mGaugeAddress() As System.Nullable(Of Integer)
        Get
            Return Me._gaugeAddress
        End Get
        Set(ByVal value As System.Nullable(Of Integer))
            Me._gaugeAddress = value
            If Not Me._gaugeAddress.HasValue Then
                Me.mIsCIUCommand = True
            Else
                Me.mIsCIUCommand = False
            End If
        End Set
    End Property
    Public Function parseCommandString(ByVal pCommandString As String) As Boolean
        ' Null or empty text is rejected without touching any field.
        If String.IsNullOrEmpty(pCommandString) Then
            Return False
        End If
        Try
            ' Index 1 holds the CIU address digit. A non-numeric character there throws and is
            ' caught below, but any fields already set stay changed.
            Me.mCIUAddress = CInt(pCommandString.Substring(1, 1))
            ' A non-digit at index 2 marks a CIU command and is kept as mCIUValue; nothing after
            ' it is parsed.
            If Not Char.IsNumber(pCommandString.Chars(2)) Then
                ' CIU命令，26/12/99修改，增加CIU命令解析
                Me.mIsCIUCommand = True
                Me.mCIUValue = (pCommandString.Chars(2))
                Return True
            End If
            ' 首先一定含有仪表地址。

            Me.mGaugeAddress = CInt(pCommandString.Substring(2, 2))
            ' B 命令位置，纯粹为了区分CIU 和/06/12/99段的命令
            Me.mTypeOfInstrument = pCommandString.Chars(4)
            ' 数据点位置
            Me.mTypeOfRecord = pCommandString.Chars(5)
            ' Z命令位置
            If pCommandString.Length >= 10 Then
                ' 取得2个字符。  (除每次执行命令的时候可能有波动外，不能确定完全是最后一个命令) 
                Me.mZCommand = pCommandString.Substring(6, 2)
            Else
                Me.mZCommand = String.Empty
            End If
            ' The result value runs from index 6 up to, but not including, the last two
            ' characters. For a 10-character string with "3A" at indexes 6 and 7, both mZCommand
            ' and mResultValue are "3A". At length 9, mZCommand stays empty but mResultValue gets
            ' the single character at index 6.
            If pCommandString.Length > 8 Then
                Me.mResultValue = pCommandString.Substring(6, pCommandString.Length - 2 - 6)
            Else

                Me.mResultValue = String.Empty
            End If
            Return True
        Catch ex As Exception
            ' Any failure, such as a string shorter than the positions read, returns False.
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Compares CIU address, gauge address, instrument type, record letter and Z command;
    ''' mResultValue and mCIUValue are not compared.
    ''' </summary>
    Public Function isEqual(ByVal pData As PacketEnrafRequest) As Boolean
        ' Gauge addresses are Nullable: two CIU packets, which have none, are equal there, and a
        ' null address never equals a set one.
        Return Me.mCIUAddress = pData.mCIUAddress AndAlso Nullable.Equals(Me.mGaugeAddress, pData.mGaugeAddress) AndAlso _
                        Me.mTypeOfInstrument = pData.mTypeOfInstrument AndAlso Me.mTypeOfRecord = pData.mTypeOfRecord AndAlso _
                        Me.mZCommand = pData.mZCommand
    End Function
    Public Overrides Function ToString() As String
        Return Me.toRequestString()
    End Function
    Protected Function createRequestStringNoCRC() As String
        ' Frame layout: STX, the CIU address, then for a CIU command the instrument type and
        ' record letter. Otherwise it is a two-digit gauge address, instrument type, record letter
        ' and the upper-cased Z command, then ETX. CIU 1, gauge 5, B and A give STX "105BA" ETX.
        Dim vStringBuilder As New StringBuilder()
        vStringBuilder.Append(GeneralChars.STX)
        vStringBuilder.Append(Me.mCIUAddress.ToString("0"))
        If Me.mIsCIUCommand Then
            vStringBuilder.Append(Me.mTypeOfInstrument)
            vStringBuilder.Append(Me.mTypeOfRecord)
        Else
            ' A gauge command with no address is written as "00".
            vStringBuilder.Append(Me.mGaugeAddress.GetValueOrDefault(0).ToString("00"))
            vStringBuilder.Append(Me.mTypeOfInstrument)
            vStringBuilder.Append(Me.mTypeOfRecord)
            If Not String.IsNullOrEmpty(Me.mZCommand) Then
                vStringBuilder.Append(Me.mZCommand.ToUpper())
            End If
        End If
        vStringBuilder.Append(GeneralChars.ETX)
        Return vStringBuilder.ToString()
    End Function
    Public Overrides Function createRequestBytes() As Byte()
        ' ASCII encoding turns any non-ASCII character in the fields into "?".
        Dim vBuffer() As Byte = Encoding.ASCII.GetBytes(createRequestStringNoCRC())
        Me.mRequestBuffer = New List(Of Byte)
        Dim vCheckSum As Byte = 0
        ' The first byte, STX, is copied but left out of the checksum.
        Me.mRequestBuffer.Add(vBuffer(0))
        For vIndex = 1 To vBuffer.Length - 1
            Me.mRequestBuffer.Add(vBuffer(vIndex))
            ' Each later byte, ETX included, is masked to 7 bits and XORed in. After "1" (0x31)
            ' and "B" (0x42), the running value is 0x73.
            vCheckSum = CByte(vCheckSum Xor Convert.ToByte(vBuffer(vIndex) And &H7F))
        Next
        ' The checksum byte follows ETX, and mRequestBuffer is rebuilt on every call.
        Me.mRequestBuffer.Add(vCheckSum)
        Return Me.mRequestBuffer.ToArray
    End Function
    Public Overrides Function compareAnswer(ByVal pData As PacketResponseBase, Optional ByVal pStrictMode As Boolean = False) As Boolean
        ' Strict mode goes by this request's CIU flag and loose mode by the reply's; in either
        ' case a CIU match needs only equal CIU addresses.
        If pStrictMode Then
            If Me.mIsCIUCommand Then
                ' 比较CIU地址。

                Return pData.mCIUAddress = Me.mCIUAddress
            End If
        Else
            ' 如果当前请求对像非严格对比，而待回复命令表明是CIU命令，则只对比CIU地址
            If pData.mIsCIUCommand Then
                ' 比较CIU地址。
                Return pData.mCIUAddress = Me.mCIUAddress
            End If
        End If
        ' Past the CIU checks, the reply must be a PacketEnrafResponse, otherwise the cast throws.
        Dim vData As PacketEnrafResponse = CType(pData, PacketEnrafResponse)
        ' The gauge addresses compare as nullable values, so when either is Nothing the condition
        ' is not True and the method returns False, unlike isEqual.
        If Me.mCIUAddress = pData.mCIUAddress AndAlso Me.mGaugeAddress = pData.mGaugeAddress AndAlso _
                    Me.mTypeOfInstrument = vData.mTypeOfInstrument AndAlso Me.mTypeOfRecord = vData.mTypeOfRecord Then
            ' Z命令，只判断后面一位，22/12/99修改
            If String.IsNullOrEmpty(Me.mZCommand) OrElse Me.mZCommand.Length < 2 Then
                ' A missing Z command, or one shorter than two characters, accepts any reply whose
                ' addresses and letters match.
                Return True
            Else
                ' Only the first two characters must lead the reply's Z command, so a request "3A"
                ' matches a reply whose Z command is "3A1".
                Return vData.mZCommand.StartsWith(Me.mZCommand.Substring(0, 2))
            End If
        Else
            Return False
        End If
    End Function
    Public Sub New(ByVal pCIUAddress As Int32, ByVal pImportant As Boolean)
        MyBase.new()
        ' Only the CIU address is set here. Instrument B and record X keep their field defaults,
        ' and the CIU flag is not touched.
        Me.mCIUAddress = pCIUAddress
    End Sub
    Public Sub New(ByVal pCIUAddress As Int32, ByVal pTypeOfRecord As Char, ByVal pImportant As Boolean)
        MyBase.new()
        Me.mCIUAddress = pCIUAddress
        ' The flag is set directly because the gauge address is never assigned in this
        ' constructor.
        Me.mIsCIUCommand = True
        Me.mTypeOfInstrument = "B"c
        Me.mTypeOfRecord = pTypeOfRecord
    End Sub
    Public Sub New(ByVal pCIUAddress As Int32, ByVal pTypeOfRecordAsc As Int32, ByVal pImportant As Boolean)
        ' Converts the character code back to a character, so 88 becomes "X"c.
        Me.New(pCIUAddress, ChrW(pTypeOfRecordAsc), pImportant)
    End Sub
    Public Sub New(ByVal pProtocol As ProtocolBase, ByVal pGaugeAddress As Int32, ByVal pTypeOfRecordAsc As Int32, ByVal pImportant As Boolean)
        MyBase.new()
        Me.mCIUAddress = pProtocol.mCIUAddress
        ' Assigning the address through the property clears mIsCIUCommand.
        Me.mGaugeAddress = pGaugeAddress
        Me.mTypeOfRecord = ChrW(pTypeOfRecordAsc)
    End Sub
    Public Sub New(ByVal pProtocol As ProtocolBase, ByVal pGauge As GaugeBase, ByVal pTypeOfRecordAsc As Int32, ByVal pImportant As Boolean)
        MyBase.new()
        Me.mCIUAddress = pProtocol.mCIUAddress
        ' Same as the overload above, but the address is read from pGauge.mAddress.
        Me.mGaugeAddress = pGauge.mAddress
        Me.mTypeOfRecord = ChrW(pTypeOfRecordAsc)
    End Sub
    Public Sub New(ByVal pProtocol As ProtocolBase, ByVal pGauge As GaugeBase, ByVal pZCommand As String, ByVal pImportant As Boolean)
        MyBase.new()
        Me.mCIUAddress = pProtocol.mCIUAddress
        Me.mGaugeAddress = pGauge.mAddress
        ' Z requests always use record letter Z, and the command text is upper-cased only when
        ' framed.
        Me.mTypeOfRecord = "Z"c
        Me.mZCommand = pZCommand
    End Sub
    Public Sub New(ByVal pProtocol As ProtocolBase, ByVal pGaugeAddress As Int32, ByVal pZCommand As String, ByVal pImportant As Boolean)
        MyBase.new()
        Me.mCIUAddress = pProtocol.mCIUAddress
        ' Same as the overload above, but with a bare gauge address.
        Me.mGaugeAddress = pGaugeAddress
        Me.mTypeOfRecord = "Z"c
        Me.mZCommand = pZCommand
    End Sub
#End Region

End Class
