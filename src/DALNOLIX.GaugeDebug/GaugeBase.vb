' Defines the abstract base for a tank gauge that runs on a worker thread and talks through a
' protocol. It also holds the data record the gauge fills, the event-argument types it raises, a
' helper that parses numbers out of protocol response text, and a serial-port adapter. Each
' GaugeBase builds its own GaugeData in its constructor, and its identity (mGID) and address
' (mAddress) are read through that record rather than stored on the gauge. Subclasses supply
' runThread and usually run, and they publish readings and state through the raise… helpers, which
' fire the matching events. Dispose sets the halt flag and init clears it, so init must be called
' again before a disposed gauge can run.
Imports System.Threading
Public MustInherit Class GaugeBase
    Implements IThreadSoldier
    Implements IProtocolRequest

    ''' <summary>
    ''' Visual Basic allows RaiseEvent only in the declaring class, so derived gauges must fire
    ''' these events through the raise… helpers below rather than directly.
    ''' </summary>
    Public Event eStatusChanged As GaugeStatusChangedEventHandler
    Public Event eValueStatusChanged As GaugeValueStatusChangedEventHandler
    Public Event eValueReceived As GaugeValueReceivedEventHandler
    Public Event eMissionExecute As GaugeMissionEventHandler

    ''' <summary>
    ''' The field is protected so subclasses can use it directly; the property is a plain
    ''' pass-through with no locking.
    ''' </summary>
    Protected _contextProtocol As ProtocolBase
    Public Property mContextProtocol As ProtocolBase
        Get
            Return _contextProtocol
        End Get
        Set(value As ProtocolBase)
            _contextProtocol = value
        End Set
    End Property

    ''' <summary>
    ''' beginWait stamps this with the local clock (Now, not UTC); nothing in this class reads it
    ''' back.
    ''' </summary>
    Public mWaitTime As DateTime
    Public Sub beginWait()
        mWaitTime = Now
    End Sub

    ''' <summary>
    ''' Defaults to True, so a gauge counts as main unless a caller clears it.
    ''' </summary>
    Public mIsMainGauge As Boolean = True
    Protected _LevelStatus As String
    Protected _IsCommDirectly As Boolean
    Public Overridable ReadOnly Property mIsCommDirectly() As Boolean
        Get
            Return _IsCommDirectly
        End Get
    End Property

    ''' <summary>
    ''' A per-gauge lock, separate from _RWLockCommand; this class never acquires it itself.
    ''' </summary>
    Public mRWLock As New ReaderWriterLock

    '当前命令锁定
    Protected _RWLockCommand As New ReaderWriterLock
    ''' <summary>
    ''' The lock is created with the gauge, so threads that read this first at the same time share
    ''' one lock.
    ''' </summary>
    Public ReadOnly Property mRWLockWaitCommand As ReaderWriterLock Implements IProtocolRequest.mRWLockWaitCommand
        Get
            ' The field initializer already creates the lock, so this branch only runs if a
            ' subclass has set the protected field to Nothing.
            If (_RWLockCommand Is Nothing) Then
                _RWLockCommand = New ReaderWriterLock()
            End If
            Return _RWLockCommand
        End Get
    End Property
    '当前命令
    Protected _waitCommand As PacketProtocolBase
    ''' <summary>
    ''' Holds a single PacketProtocolBase that each set replaces; it has no locking of its own, and
    ''' mRWLockWaitCommand is the lock exposed next to it through IProtocolRequest.
    ''' </summary>
    Public Property mWaitCommandQueue As PacketProtocolBase Implements IProtocolRequest.mWaitCommandQueue
        Get
            Return _waitCommand
        End Get
        Set(value As PacketProtocolBase)
            _waitCommand = value
        End Set
    End Property

    Private _GaugePriorityNormalWait As Integer
    Private _GaugePriorityHandWait As Integer

    Public MustOverride Sub runThread()

    ''' <summary>
    ''' Returns an empty string unless a subclass overrides it.
    ''' </summary>
    Public Overridable Function getMeasureInfo() As String

        Return ""
    End Function

    Public mDensityMeasureType As EnumDensityMeasureType
    Public mPressMeasureType As EnumPressMeasureType
    Public mCommunicationName As String
    ''' <summary>
    ''' Bit test on a flags value: true whenever the HIMS bit is set, whatever other bits are
    ''' present, so HIMS and HTG can both report on at the same time.
    ''' </summary>
    Public ReadOnly Property fHIMSDensityOn() As Boolean
        Get
            Return (mDensityMeasureType And EnumDensityMeasureType.HIMS) > 0
        End Get
    End Property
    Public ReadOnly Property fHTGDensityOn As Boolean
        Get
            Return (mDensityMeasureType And EnumDensityMeasureType.HTG) > 0
        End Get

    End Property

    ''' <summary>
    ''' RaiseEvent runs each handler synchronously on the calling thread, usually the gauge's
    ''' worker, and does nothing if no handler is attached.
    ''' </summary>
    Public Overridable Sub raiseEventValueReceivedHandler(ByVal pValueType As EnumGaugeValueType, ByVal pValue As Object)
        'gauge
        'raise valueupdate event
        RaiseEvent eValueReceived(Me, New GaugeValueReceivedEventArgs(pValueType, pValue))
    End Sub

    ''' <summary>
    ''' This overload carries extra user data in the event arguments; the overload below leaves
    ''' muserData as Nothing.
    ''' </summary>
    Public Overridable Sub raiseEventMissionHandler(pstatus As EnumGaugeMission, pmessage As String, pmessageStatus As EnumMessageStatus, puserData As Object)
        RaiseEvent eMissionExecute(Me, New GaugeMissionEventArgs(pstatus, pmessage, pmessageStatus, puserData))
    End Sub
    Public Overridable Sub raiseEventMissionHandler(pstatus As EnumGaugeMission, pmessage As String, pmessageStatus As EnumMessageStatus)
        RaiseEvent eMissionExecute(Me, New GaugeMissionEventArgs(pstatus, pmessage, pmessageStatus))
    End Sub

    Public Overridable Sub raiseEventStatusChanged(ByVal pStatus As EMGaugeStatus, ByVal pMessage As String)
        'gauge
        'raise connected event
        RaiseEvent eStatusChanged(Me, New GaugeStatusChangedEventArgs(pStatus, pMessage))
    End Sub

    Public Overridable Sub raiseEventValueStatusChanged(pValueType As EnumGaugeValueType, pValueStatus As String)
        RaiseEvent eValueStatusChanged(Me, New GaugeValueStatusChangedEventArgs(pValueType, pValueStatus))
    End Sub

    ''' <summary>
    ''' Not Overridable and always returns True, so every gauge passes this check.
    ''' </summary>
    Public Function checkPriority() As Boolean
        ''gauge
        ''check gauge active status

        Return True
    End Function

    ''' <summary>
    ''' GaugeData's own constructor fills its meter arrays. Each gauge then gets a new GUID, so two
    ''' gauges with the same address still have different mGID values.
    ''' </summary>
    Public Sub New(pGaugeAddress As Integer)
        mData = New GaugeData()
        mData.fGaugeAddress = pGaugeAddress
        mData.mGID = Guid.NewGuid
    End Sub

    ''' <summary>
    ''' _Halt is private, so an override must call MyBase.init() or set mHalt to False, or a
    ''' disposed gauge stays halted.
    ''' </summary>
    Public Overridable Function init() As Boolean
        'gauge
        'initialization gauge
        ' This clears any earlier halt so that a gauge stopped by Dispose or mHalt can run again
        ' after init.
        _Halt = False

        Return True
    End Function
    '运行一个任务队列
    Public Overridable Function run(ByVal pThrowError As Boolean) As Boolean
        'Usually do main job in this method
    End Function

#Region "IDisposable Support"
    ''' <summary>
    ''' Makes Dispose idempotent: only the first call can set the halt flag.
    ''' </summary>
    Private disposedValue As Boolean = False        ' 检测冗余的调用

    ' IDisposable
    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
        ' If disposing is False, _Halt is left untouched; in either case disposedValue is set, so
        ' later calls do nothing.
        If Not Me.disposedValue Then
            If disposing Then
                _Halt = True
            End If
        End If
        Me.disposedValue = True
    End Sub

    ''' <summary>
    ''' Public entry point: it halts the gauge and tells the GC to skip finalization for this
    ''' instance.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub
#End Region
    ''' <summary>
    ''' Read through mData, so replacing mData with the setter also changes the gauge's GUID and
    ''' address.
    ''' </summary>
    Public ReadOnly Property mGID As Guid Implements IThreadSoldier.mGID
        Get
            Return mData.mGID
        End Get
    End Property
    Public ReadOnly Property mAddress As Integer Implements IProtocolRequest.mAddress
        Get
            Return mData.fGaugeAddress
        End Get
    End Property
    ''' <summary>
    ''' If this is set to Nothing, mGID, mAddress and mCommConnection throw NullReferenceException.
    ''' </summary>
    Private _Data As GaugeData
    Public Property mData As GaugeData
        Get
            Return _Data
        End Get
        Set(value As GaugeData)
            _Data = value
        End Set
    End Property

    Private _InitOK As Boolean = False
    Public ReadOnly Property mInitOK As Boolean
        Get
            Return _InitOK
        End Get
    End Property
    'thread execute flag, true if thread execute stop signal will sent and thread job will stop
    Private _Halt As Boolean = False

    ''' <summary>
    ''' Both interface members share one backing field, so a halt set through either interface stops
    ''' the same gauge.
    ''' </summary>
    Public Property mHalt As Boolean Implements IThreadSoldier.mHalt, IProtocolRequest.mHalt
        Get
            Return _Halt
        End Get
        Set(value As Boolean)
            _Halt = value
        End Set
    End Property
    ''' <summary>
    ''' Stored in mData.mConnect, so the connection state goes with the data record if mData is
    ''' replaced.
    ''' </summary>
    Public Property mCommConnection() As Boolean
        Get
            Return mData.mConnect
        End Get
        Set(ByVal value As Boolean)
            mData.mConnect = value
        End Set
    End Property
End Class

'@class GaugeValueReceivedEventArgs 
Public Class GaugeValueReceivedEventArgs
    Inherits System.EventArgs
    Public mGaugeValueType As EnumGaugeValueType
    ''' <summary>
    ''' Boxed as Object; its runtime type is whatever the caller passed along with mGaugeValueType.
    ''' </summary>
    Public mValue As Object
    Public Sub New(ByVal pGaugeValueType As EnumGaugeValueType, ByVal pGaugeValue As Object)
        mGaugeValueType = pGaugeValueType
        mValue = pGaugeValue
    End Sub
End Class

Public Class GaugeValueStatusChangedEventArgs
    Inherits System.EventArgs
    Public mGaugeValueType As EnumGaugeValueType
    Public mValueStatus As String
    Public Sub New(ByVal pGaugeValueType As EnumGaugeValueType, pValueStatus As String)
        mGaugeValueType = pGaugeValueType
        mValueStatus = pValueStatus
    End Sub
End Class

''' <summary>
''' Fills the inherited MMSMessageArgs fields mInfo and minfoStatus; muserData stays Nothing unless
''' the four-argument constructor is used.
''' </summary>
Public Class GaugeMissionEventArgs
    Inherits MMSMessageArgs
    Public mGaugeMission As EnumGaugeMission
    Public Sub New(ByVal pGaugeStatus As EnumGaugeMission, ByVal pMessage As String, ByVal pMessageStatus As EnumMessageStatus)
        mGaugeMission = pGaugeStatus
        mInfo = pMessage
        Me.minfoStatus = pMessageStatus
    End Sub

    ''' <summary>
    ''' Chains to the three-argument constructor first, then adds the user data.
    ''' </summary>
    Public Sub New(ByVal pGaugeStatus As EnumGaugeMission, ByVal pmessage As String, ByVal pmessageStatus As EnumMessageStatus, ByVal puserData As Object)
        Me.New(pGaugeStatus, pmessage, pmessageStatus)
        muserData = puserData

    End Sub
End Class

Public Class MMSMessageArgs
    Inherits EventArgs
    Public mInfo As String

    Public minfoStatus As EnumMessageStatus
    Public muserData As Object
End Class

'@class GaugeStatusChangedEventArgs 
Public Class GaugeStatusChangedEventArgs
    Inherits System.EventArgs
    Public mGaugeStatus As EMGaugeStatus
    Public mMessage As String
    Public Sub New(ByVal pGaugeStatus As EMGaugeStatus, ByVal pMessage As String)
        mGaugeStatus = pGaugeStatus
        mMessage = pMessage
    End Sub
End Class


''' <summary>
''' Snapshot of one gauge's readings. Properties tagged with GaugeDataAttribute pair a display label
''' with an EnumGaugeValueType, and several of them write straight into the meter arrays.
''' </summary>
Public Class GaugeData
#Region "生成GUID"
    Private _mGID As Guid
    Public Property mGID As Guid
        Get
            Return _mGID
        End Get
        Set(value As Guid)
            _mGID = value
        End Set
    End Property
#End Region
#Region "液位"
    ''' <summary>
    ''' The public field and fLevel share one value, so writing either one changes both.
    ''' </summary>
    Public _Level As Single
    <GaugeDataAttribute("液位(mm)", EnumGaugeValueType.level)>
    Public Property fLevel As Single
        Get
            Return _Level
        End Get
        Set(value As Single)
            _Level = value
        End Set
    End Property
#End Region
#Region "通讯状态"
    Private _connect As Boolean = False
    Public Property mConnect As Boolean
        Get
            Return _connect
        End Get
        Set(value As Boolean)
            _connect = value
        End Set
    End Property
#End Region
    ''' <summary>
    ''' VB array bounds give the upper index, so this has 10 slots (0 to 9); they start as Nothing
    ''' until the constructor fills them.
    ''' </summary>
    Public mDensityMeter As DensityMeter() = New DensityMeter(9) {}
    Public mAvgTemperature As TemperatureMeter = New TemperatureMeter()
    Public mServoDensity As DensityMeter = New DensityMeter()
    Public fGaugeAddress As Integer
    Public fTankName As String
    Public fMasterGauge As Boolean
    Public fLocalTime As DateTime
    ''' <summary>
    ''' Status characters default to "-" until a reading sets them.
    ''' </summary>
    Public mGaugeStatusChar As Char = "-"c
    Public mLevelStatusChar As Char = "-"c
    Public mDobberLevel As Single
    Public _WaterLevel As Single
    <GaugeDataAttribute("水位(mm)", EnumGaugeValueType.waterLevel)>
    Public Property fWaterLevel As Single
        Get
            Return _WaterLevel
        End Get
        Set(value As Single)
            _WaterLevel = value
        End Set
    End Property
    Public mWaterMeterStatusChar As Char = "-"c
    ''' <summary>
    ''' Unlike the other status characters this one has no initializer, so it starts as the default
    ''' Char (U+0000).
    ''' </summary>
    Public mWaterLevelStatusChar As Char

    Private _Temperature As Single
    <GaugeDataAttribute("温度(c)", EnumGaugeValueType.temperature)>
    Public Property fTemperature As Single
        Get
            Return _Temperature
        End Get
        Set(value As Single)
            _Temperature = value
        End Set
    End Property
    Public mTemStatusChar As Char = "-"c
    Public fGasAvgTem As Single
    Public fProductAvgTem As Single
    Public fAmbientTem As Single
    Public fCTSh As Single
    Public fShellTem As Single
    Public fVapourTemp As Single
    Public fVapourTempStatus As String
    Private _MeasureDensity As Single
    <GaugeDataAttribute("测量密度(kg/m3)", EnumGaugeValueType.measureDensity)>
    Public Property fMeasureDensity As Single
        Get
            Return _MeasureDensity
        End Get
        Set(value As Single)
            _MeasureDensity = value
        End Set
    End Property
    Public fMeasureDensityStatus As String
    Public fSPUError As String
    Public fXPUError As String
    ''' <summary>
    ''' 16 slots, 0 to 15, one for each multi-point temperature property below.
    ''' </summary>
    Public mTemMeter As TemperatureMeter() = New TemperatureMeter(15) {}

    ''' <summary>
    ''' 3 slots; the constructor passes each PressMeter its own index.
    ''' </summary>
    Public mPressMeter As PressMeter() = New PressMeter(2) {} '三个压力值

    ''' <summary>
    ''' Filling every slot here means the property accessors below never index a Nothing element
    ''' unless a caller replaces an array entry.
    ''' </summary>
    Public Sub New()
        For di As Integer = 0 To 9
            mDensityMeter(di) = New DensityMeter()
        Next
        For tm As Integer = 0 To 15
            mTemMeter(tm) = New TemperatureMeter()
        Next
        For pm As Integer = 0 To 2
            mPressMeter(pm) = New PressMeter(pm)
        Next
    End Sub
#Region "多点温度"
    ''' <summary>
    ''' Value types V0 to V9 and VA to VF map to array indices 0 to 15 in order; for example,
    ''' mTemBValue (VB) reads and writes mTemMeter(11).
    ''' </summary>
    <GaugeDataAttribute("多点温度1(c)", EnumGaugeValueType.V0)>
    Public Property mTem0Value As Double
        Get
            Return mTemMeter(0).mValue
        End Get
        Set(ByVal value As Double)
            mTemMeter(0).mValue = value
        End Set
    End Property
    <GaugeDataAttribute("多点温度2(c)", EnumGaugeValueType.V1)>
    Public Property mTem1Value As Double
        Get
            Return mTemMeter(1).mValue
        End Get
        Set(ByVal value As Double)
            mTemMeter(1).mValue = value
        End Set
    End Property
    <GaugeDataAttribute("多点温度3(c)", EnumGaugeValueType.V2)>
    Public Property mTem2Value As Double
        Get
            Return mTemMeter(2).mValue
        End Get
        Set(ByVal value As Double)
            mTemMeter(2).mValue = value
        End Set
    End Property
    <GaugeDataAttribute("多点温度4(c)", EnumGaugeValueType.V3)>
    Public Property mTem3Value As Double
        Get
            Return mTemMeter(3).mValue
        End Get
        Set(ByVal value As Double)
            mTemMeter(3).mValue = value
        End Set
    End Property
    <GaugeDataAttribute("多点温度5(c)", EnumGaugeValueType.V4)>
    Public Property mTem4Value As Double
        Get
            Return mTemMeter(4).mValue
        End Get
        Set(ByVal value As Double)
            mTemMeter(4).mValue = value
        End Set
    End Property
    <GaugeDataAttribute("多点温度6(c)", EnumGaugeValueType.V5)>
    Public Property mTem5Value As Double
        Get
            Return mTemMeter(5).mValue
        End Get
        Set(ByVal value As Double)
            mTemMeter(5).mValue = value
        End Set
    End Property

    <GaugeDataAttribute("多点温度7(c)", EnumGaugeValueType.V6)>
    Public Property mTem6Value As Double
        Get
            Return mTemMeter(6).mValue
        End Get
        Set(ByVal value As Double)
            mTemMeter(6).mValue = value
        End Set
    End Property
    <GaugeDataAttribute("多点温度8(c)", EnumGaugeValueType.V7)>
    Public Property mTem7Value As Double
        Get
            Return mTemMeter(7).mValue
        End Get
        Set(ByVal value As Double)
            mTemMeter(7).mValue = value
        End Set
    End Property
    <GaugeDataAttribute("多点温度9(c)", EnumGaugeValueType.V8)>
    Public Property mTem8Value As Double
        Get
            Return mTemMeter(8).mValue
        End Get
        Set(ByVal value As Double)
            mTemMeter(8).mValue = value
        End Set
    End Property

    <GaugeDataAttribute("多点温度10(c)", EnumGaugeValueType.V9)>
    Public Property mTem9Value As Double
        Get
            Return mTemMeter(9).mValue
        End Get
        Set(ByVal value As Double)
            mTemMeter(9).mValue = value
        End Set
    End Property
    <GaugeDataAttribute("多点温度11(c)", EnumGaugeValueType.VA)>
    Public Property mTemAValue As Double
        Get
            Return mTemMeter(10).mValue
        End Get
        Set(ByVal value As Double)
            mTemMeter(10).mValue = value
        End Set
    End Property
    <GaugeDataAttribute("多点温度12(c)", EnumGaugeValueType.VB)>
    Public Property mTemBValue As Double
        Get
            Return mTemMeter(11).mValue
        End Get
        Set(ByVal value As Double)
            mTemMeter(11).mValue = value
        End Set
    End Property
    <GaugeDataAttribute("多点温度13(c)", EnumGaugeValueType.VC)>
    Public Property mTemCValue As Double
        Get
            Return mTemMeter(12).mValue
        End Get
        Set(ByVal value As Double)
            mTemMeter(12).mValue = value
        End Set
    End Property
    <GaugeDataAttribute("多点温度14(c)", EnumGaugeValueType.VD)>
    Public Property mTemDValue As Double
        Get
            Return mTemMeter(13).mValue
        End Get
        Set(ByVal value As Double)
            mTemMeter(13).mValue = value
        End Set
    End Property
    <GaugeDataAttribute("多点温度15(c)", EnumGaugeValueType.VE)>
    Public Property mTemEValue As Double
        Get
            Return mTemMeter(14).mValue
        End Get
        Set(ByVal value As Double)
            mTemMeter(14).mValue = value
        End Set
    End Property
    <GaugeDataAttribute("多点温度16(c)", EnumGaugeValueType.VF)>
    Public Property mTemFValue As Double
        Get
            Return mTemMeter(15).mValue
        End Get
        Set(ByVal value As Double)
            mTemMeter(15).mValue = value
        End Set
    End Property
#End Region
#Region "压力值"
    ''' <summary>
    ''' Only pressure meter 0 has a property; meters 1 and 2 are reached only through mPressMeter.
    ''' </summary>
    <GaugeDataAttribute("压力(kpa)", EnumGaugeValueType.P1)>
    Public Property mPress0Value As Double
        Get
            Return mPressMeter(0).mPressValue
        End Get
        Set(ByVal value As Double)
            mPressMeter(0).mPressValue = value
        End Set
    End Property
#End Region
End Class

Public Class ProtocolEventArgs

    Public Sub New()

    End Sub

End Class

Public Class MessageEventArgs
    Inherits System.EventArgs
    Private _mMessage As String

    Public Property mMessage() As String
        Get
            Return _mMessage
        End Get
        Set(ByVal value As String)
            _mMessage = value
        End Set
    End Property
    Public Sub New(ByVal pMessage As String)
        mMessage = pMessage
    End Sub
End Class

Public Class SendEventArgs
    Inherits System.EventArgs
    Private _mPacketRequest As PacketRequestBase
    Private _mRequestString As String
    Public Property mPacketRequest() As PacketRequestBase
        Get
            Return _mPacketRequest
        End Get
        Set(ByVal value As PacketRequestBase)
            _mPacketRequest = value
        End Set
    End Property

    Public Property mRequestString() As String
        Get
            Return _mRequestString
        End Get
        Set(ByVal value As String)
            _mRequestString = value
        End Set
    End Property
    ''' <summary>
    ''' The request string is computed once here, so later changes to the packet do not appear in
    ''' mRequestString; a Nothing packet throws NullReferenceException.
    ''' </summary>
    Public Sub New(ByVal pPacket As PacketRequestBase)
        mPacketRequest = pPacket
        mRequestString = pPacket.toRequestString()
    End Sub
End Class

Public MustInherit Class ProtocolParseBase
    ''' <summary>
    ''' One FileInfo is cached per parser instance and reused while the target filename stays the
    ''' same.
    ''' </summary>
    Protected _File As IO.FileInfo
    ''' <summary>
    ''' Collects the first run of characters accepted by isDigitNumberChar, stops at the first
    ''' rejected character after that run, normalizes repeated signs and dots, then converts with
    ''' Val. Example: "L=--12.5mm" skips "L=", collects "--12.5", stops at "m", collapses it to
    ''' "-12.5" and returns -12.5.
    ''' </summary>
    Protected Shared Function parseNumberString(ByVal pMessage As String) As Double
        Dim rString As String = String.Empty
        Dim rhasSeed As Boolean = False
        For Each eChar As Char In pMessage
            If ProtocolParseBase.isDigitNumberChar(eChar) Then
                rString &= eChar.ToString
                rhasSeed = True
            Else
                If rhasSeed Then
                    Exit For
                End If
            End If
        Next
        'THIS IS RE-ASSINGMENT FOR "tNEGATIVE" SCENARIO
        'DON't MOVE IT OUT OF FUNCTION
        While rString.Contains("--")
            rString = rString.Replace("--", "-")
        End While

        ' Each pattern is replaced in a loop because a single Replace pass can leave a pair
        ' behind: "---" becomes "--" after one pass and "-" after the next.
        While rString.Contains("++")
            rString = rString.Replace("++", "+")
        End While

        ' Only doubled dots are merged: "1..5" becomes "1.5", but "1.2.3" is left as is, and Val
        ' stops at the second dot, giving 1.2.
        While rString.Contains("..")
            rString = rString.Replace("..", ".")
        End While

        ' A mixed sign pair keeps its second sign: "-+5" gives 5 and "+-5" gives -5. Because "++"
        ' is collapsed first, "-++5" becomes "-+5" and then "+5".
        While rString.Contains("-+")
            rString = rString.Replace("-+", "+")
        End While

        While rString.Contains("+-")
            rString = rString.Replace("+-", "-")
        End While

        ' Val reads only the leading numeric part and always uses "." as the decimal point
        ' whatever the culture; an empty string, meaning nothing was collected, returns 0.
        Return Val(rString)
    End Function
    ''' <summary>
    ''' Each combination of instrument type, record type and Z command gets its own CSV file under
    ''' the configured save path.
    ''' </summary>
    Protected Sub exportToFile(ByVal pPacketResponse As PacketEnrafResponse, ByVal pParsedValue As String)
        Dim filename As String = My.MySettings.Default.TimerCommandSavePath & "\" & pPacketResponse.mTypeOfInstrument & pPacketResponse.mTypeOfRecord & pPacketResponse.mZCommand & ".csv"
        If _File Is Nothing OrElse (_File.FullName <> filename) Then
            _File = New IO.FileInfo(filename)
        End If

        Try
            ' OpenWrite opens or creates the file without truncating it, and seeking to Length
            ' makes each call append one "value,time" line.
            Using fs = _File.OpenWrite
                Dim contents As String = pParsedValue & "," & pPacketResponse.mResponseTime.ToLongTimeString & vbCrLf
                ' ASCII encoding turns any non-ASCII character in the value into "?".
                Dim dat As Byte() = System.Text.Encoding.ASCII.GetBytes(contents)
                fs.Seek(fs.Length, IO.SeekOrigin.Begin)
                fs.Write(dat, 0, dat.Length)
            End Using

        Catch ex As System.IO.IOException
            ' Every failure is reported as a message through MyHub.mProtocol and is not rethrown,
            ' so callers never see an export exception.
            MyHub.mProtocol.raiseMessageEvent(ex.Message)
        Catch ex As Exception
            MyHub.mProtocol.raiseMessageEvent(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Accepts digits, both signs, uppercase E and the dot. Lowercase e is rejected, so "1.5e3"
    ''' stops at "e" and parses as 1.5.
    ''' </summary>
    Protected Shared Function isDigitNumberChar(ByVal pChar As Char) As Boolean
        Return pChar = "0"c OrElse pChar = "1"c OrElse pChar = "2"c OrElse pChar = "3"c OrElse pChar = "4"c OrElse pChar = "5"c OrElse pChar = "6"c OrElse pChar = "7"c OrElse pChar = "8"c OrElse pChar = "9"c OrElse pChar = "+"c OrElse pChar = "-"c OrElse pChar = "E"c OrElse pChar = "."c
    End Function

End Class

''' <summary>
''' A serial adapter that only changes how the port is opened; init and Dispose forward to
''' ComAdapterBase.
''' </summary>
Public Class TankCommunicationAdapter
    Inherits ComAdapterBase

    Public Sub New(pComConfig As Config_CIU, pReceiveDataCaller As DGReceiveData)
        MyBase.New(pComConfig, pReceiveDataCaller)
    End Sub

    Public Overrides Function init() As Boolean
        Return MyBase.init()
    End Function

    Protected Overrides Sub openCom(pThrowError As Boolean)
        Try
            ' The lock is taken before the inner Try, so Finally releases it only when it was
            ' actually acquired. A 10 s timeout throws ApplicationException, which the outer Catch
            ' handles like any other open failure.
            mRWLockIOAdapter.AcquireWriterLock(10000)
            Try
                ' Read and write calls on the port give up after 1000 ms instead of blocking
                ' indefinitely.
                xComCtrl.WriteTimeout = 1000
                xComCtrl.ReadTimeout = 1000
                xComCtrl.Open()
                ' Drops any bytes buffered before the open so stale data is not read as a
                ' response.
                xComCtrl.DiscardInBuffer()
                xComCtrl.DiscardOutBuffer()
            Finally
                mRWLockIOAdapter.ReleaseWriterLock()
            End Try
            ' Reached only after a successful open: the restart timer is stopped and the restart
            ' count reset. A failed open skips both.
            If xRestartTimer IsNot Nothing Then
                xRestartTimer.Stop()
            End If
            _RestartCount = 0
        Catch ex As Exception
            Dim errorInfo As String
            ' The formatted message is used only on the non-throwing path.
            errorInfo = String.Format("串口:{0}无法打开，原因:{1}", portName, ex.Message)

            ' With pThrowError the exception goes to the caller; otherwise MsgBox shows a modal
            ' dialog that blocks the calling thread until it is dismissed.
            If pThrowError Then
                Throw ex
            Else
                MsgBox(errorInfo)
            End If
        End Try
    End Sub
#Region " IDisposable Support"

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        MyBase.Dispose(disposing)
    End Sub
#End Region

End Class
