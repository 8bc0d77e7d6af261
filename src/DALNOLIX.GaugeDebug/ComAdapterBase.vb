' Serial-port version of IOAdapterBase. run builds a SerialPort from the Config_CIU settings,
' attaches its receive and error handlers, and opens it through openCom. Received bytes are read
' under mCommReceiveLock and passed to receiveData. They come either from DataReceived or, on
' Mono, from a 20 ms one-shot poll timer that rearms itself. Setup, open, send, buffer clearing
' and close take mRWLockIOAdapter as writer. closeCom also takes the receive lock, so a read in
' progress finishes before the port is disposed. beginRestartTimer arms a 100 ms timer that calls
' restart once.
Imports System.IO
Imports System.IO.Ports
Imports System.Timers
Public MustInherit Class ComAdapterBase
    Inherits IOAdapterBase
    Protected xComCtrl As SerialPort '串口控件

    Protected mCommReceiveLock As New Object 'IO操作锁，对输入/输出缓冲区的操作都要加锁
    Protected mRWLockIOAdapter As New System.Threading.ReaderWriterLock 'readerwriter锁用于lock
    ''' <summary>
    ''' 用于防止com口过热如果重复的关闭重新打开
    ''' </summary>
    ''' <value>Integer based variable.</value>
    ''' <returns>Integer based variable.</returns>        
    Public m_waitCount As Integer '用于防止com口过热如果重复的关闭重新打开

    ''' <summary>
    ''' Created by beginRestartTimer on first use, and disabled by a successful openCom, by Dispose
    ''' and by disposeForRestart.
    ''' </summary>
    Protected WithEvents xRestartTimer As Timer


    Public ReadOnly Property cycleInterval() As Integer
        Get
            Return 500
        End Get
    End Property
    ''' <summary>
    ''' Comes from the stored settings, so it has a value even before run creates the port.
    ''' </summary>
    Public Overrides ReadOnly Property portName() As String
        Get
            Return mCommConfig.commPort
        End Get
    End Property

    Public Overrides ReadOnly Property mIsBackup() As Boolean
        Get
            Return False
        End Get
    End Property

    Private Sub clearBuffer()
        ' If the lock is not obtained within 10 s, AcquireWriterLock throws before the Try, so no
        ' release is attempted.
        mRWLockIOAdapter.AcquireWriterLock(10000)
        Try
            xComCtrl.DiscardInBuffer()
            xComCtrl.DiscardOutBuffer()
        Catch ex As Exception
            Throw New Exception("ComAdapterBase.clearBuffer", ex)
        Finally
            mRWLockIOAdapter.ReleaseWriterLock()
        End Try

    End Sub

    ''' <summary>
    ''' Data is dropped while halted. A missing or closed port raises IOAdapterException to the
    ''' caller, while an IOException during the write is only shown in a message box.
    ''' </summary>
    Public Overrides Sub sendData(ByVal theData() As Byte)
        If _Halt Then
            Exit Sub
        End If
        If (xComCtrl Is Nothing) Then
            Throw New IOAdapterException("串口未初始化,无法发送数据")
        End If
        If Not (xComCtrl.IsOpen) Then
            Throw New IOAdapterException("串口未打开,无法发送数据")
        End If
        Try
            mRWLockIOAdapter.AcquireWriterLock(1000)
            Try
                ' Checked again under the lock because closeCom, which holds the same writer lock,
                ' may have disposed the port after the checks above.
                If xComCtrl IsNot Nothing AndAlso xComCtrl.IsOpen Then
                    xComCtrl.Write(theData, 0, theData.Length)
                End If
            Finally
                mRWLockIOAdapter.ReleaseWriterLock()
            End Try
        Catch ex As System.IO.IOException
            MsgBox(ex.Message)
        End Try

    End Sub

    Public Sub New(ByVal pComConfig As Config_CIU, ByVal pReceiveDataCaller As DGReceiveData)
        ' setComConfig is overridable, so a derived override runs before the derived constructor's
        ' own body; closeCom finds no port at this point.
        MyBase.New(pReceiveDataCaller)
        setComConfig(pComConfig)
    End Sub

    ''' <summary> 
    ''' 设置通讯设备 
    ''' </summary> 
    ''' <param name="pComm"></param> 
    ''' <remarks></remarks> 
    Protected Overridable Sub setComConfig(ByVal pComm As Config_CIU)
        ' Any port opened with the previous settings is closed before the new ones are stored;
        ' they take effect at the next run.
        closeCom()
        Me.mCommConfig = pComm
    End Sub

    ''' <summary> 
    ''' 根据需要初始化通讯设备参数 
    ''' </summary> 
    ''' <remarks></remarks> 
    Public Overrides Function run(ByVal pThrowError As Boolean) As Boolean

        Dim err As String

        ' Returns True only when the port was created and is open afterwards; configuration
        ' failures are shown in a message box, or thrown when pThrowError is True.
        Try

            mRWLockIOAdapter.AcquireWriterLock(10000)
            Try
                ' Each run puts a fresh SerialPort, configured from mCommConfig, in place of the
                ' current reference.
                xComCtrl = New SerialPort '串口控件
                With xComCtrl
                    .PortName = mCommConfig.commPort
                    .BaudRate = mCommConfig.baudRate
                    ' The port rejects a value that is not a Parity member, and the outer Catch
                    ' reports it.
                    .Parity = mCommConfig.parity
                    .DataBits = mCommConfig.dataBits
                    .ReadBufferSize = _readBufferSize
                    .WriteBufferSize = _writeBufferSize
                    ' SerialPort rejects StopBits.None, so None and any unknown value fall back to
                    ' One.
                    Select Case mCommConfig.stopBits
                        Case StopBits.None
                            .StopBits = StopBits.One
                        Case StopBits.One
                            .StopBits = StopBits.One
                        Case StopBits.Two
                            .StopBits = StopBits.Two
                        Case StopBits.OnePointFive
                            .StopBits = StopBits.OnePointFive
                        Case Else
                            .StopBits = StopBits.One
                    End Select

                    ' The default threshold of 1 raises DataReceived for the first byte, and the
                    ' handler reads everything buffered by then, so one event can carry several
                    ' bytes. It is left at its default, which Mono cannot set.
                End With
                ' These exact handlers are removed again in closeCom.
                AddHandler xComCtrl.DataReceived, AddressOf myComCtrl_DataReceived '指定数据接收处理函数
                AddHandler xComCtrl.ErrorReceived, AddressOf myComCtrl_ErrorReceived
            Finally
                mRWLockIOAdapter.ReleaseWriterLock()
            End Try

        Catch ex As Exception
            ' A port whose settings failed is dropped, so it is never opened with defaults.
            xComCtrl = Nothing
            If pThrowError Then
                Throw ex
            Else
                MsgBox(ex.Message)
            End If
        End Try

        ' The port reference is Nothing here if the SerialPort object could not be created with
        ' the configured settings.
        If xComCtrl Is Nothing Then
            err = "串口没有正确初始化,不能开始通讯"
            If pThrowError Then
                Throw New Exception(err)
            Else
                MsgBox(err)
            End If
            Return False
        Else
            openCom(pThrowError)
            ' Created after openCom, so polling starts only after the open attempt; if the port
            ' did not open, each poll sees it closed and just rearms.
            If Type.GetType("Mono.Runtime") IsNot Nothing Then xReceivePollTimer = New Timer(20) With {.AutoReset = False, .Enabled = True}
            ' openCom shows and swallows an open failure when pThrowError is False.
            Return xComCtrl.IsOpen
        End If

    End Function

    Protected Overridable Sub openCom(ByVal pThrowError As Boolean)
        Try
            mRWLockIOAdapter.AcquireWriterLock(10000)
            Try
                xComCtrl.Open()
                ' Stale bytes from before the open are discarded, so the first read sees only new
                ' traffic.
                xComCtrl.DiscardInBuffer()
                xComCtrl.DiscardOutBuffer()
            Finally
                mRWLockIOAdapter.ReleaseWriterLock()
            End Try
            If xRestartTimer IsNot Nothing Then
                xRestartTimer.Enabled = False
            End If
            '只有串口工作起来了,才能复位重试次数
            _RestartCount = 0
        Catch ex As IOException
            ' Only IOException is handled here; other open failures, such as access denied, reach
            ' the caller whatever pThrowError is.
            Dim err As String
            err = String.Format("串口:{0}无法打开，原因:{1}", portName, ex.Message)
            ' With pThrowError set, the original exception is rethrown, not the formatted message.
            If pThrowError Then
                Throw ex
            Else
                MsgBox(err)
            End If
        End Try
    End Sub


    ''' <summary>
    ''' 串口接收处理函数.读取接收到的数据并交给receiveData处理
    ''' </summary>
    ''' <param name="sender">接收到数据的串口控件对象</param>
    ''' <param name="e">接收的的数据信息</param>
    ''' <remarks></remarks>
    Protected Sub myComCtrl_DataReceived(ByVal sender As Object, ByVal e As SerialDataReceivedEventArgs)

        If _Halt Then
            Exit Sub
        End If
        Try
            SyncLock mCommReceiveLock
                ' closeCom takes this lock too, so the port is either still open here or gone.
                If xComCtrl Is Nothing Then Exit Sub
                ' Any received data resets the base class's no-answer counter.
                mNoAnswerCount = 0

                Dim bytesLen As Integer

                ' With 5 bytes buffered, a 5-byte array is filled and passed on; with 0 bytes,
                ' data(-1) is an empty array and receiveData gets zero bytes.
                bytesLen = xComCtrl.BytesToRead
                Dim data(bytesLen - 1) As Byte
                xComCtrl.Read(data, 0, bytesLen)
                receiveData(data)
            End SyncLock
        Catch ex As Exception
            ' Failures in the read or in receiveData are only shown; SyncLock has already released
            ' the lock.
            MsgBox(ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Mono never raises DataReceived, so there the received bytes are polled for and handed to the
    ''' same handler, one poll at a time.
    ''' </summary>
    Private WithEvents xReceivePollTimer As Timer

    Private Sub xReceivePollTimer_Elapsed(ByVal sender As Object, ByVal e As ElapsedEventArgs) Handles xReceivePollTimer.Elapsed
        Try
            ' The receive handler is called directly with e as Nothing, which it does not use.
            If xComCtrl IsNot Nothing AndAlso xComCtrl.IsOpen AndAlso xComCtrl.BytesToRead > 0 Then myComCtrl_DataReceived(xComCtrl, Nothing)
        Catch ex As Exception
        Finally
            ' Rearms only if this timer is still the current one, so a timer that closeCom has set
            ' to Nothing stops after its last poll.
            If sender Is xReceivePollTimer Then xReceivePollTimer.Start()
        End Try
    End Sub

    Private Sub myComCtrl_ErrorReceived(ByVal sender As System.Object, ByVal e As SerialErrorReceivedEventArgs)
        If _Halt Then
            Exit Sub
        End If
        Dim exp As New IOException
        ' Event types not listed keep the IOException created above, which has no custom message.
        Select Case e.EventType
            Case SerialError.Frame
                exp = New IOException("硬件监测到一个组帧错误")
            Case SerialError.Overrun
                exp = New IOException("字符缓冲区溢出")
            Case SerialError.RXOver
                exp = New IOException("输入缓冲区溢出")
            Case SerialError.RXParity
                exp = New IOException("校验错误")
            Case SerialError.TXFull
                exp = New IOException("输出缓冲区已满")
        End Select

        ' Errors are only reported, and only when _showIOError is set; the port is left as it is.
        If _showIOError Then
            MsgBox(exp.Message)
        End If
    End Sub

    Private disposedValue As Boolean = False        ' To detect redundant calls

    ' IDisposable
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The restart timer is stopped only when disposing, but the port is closed on both paths.
        If Not Me.disposedValue Then
            If disposing Then
                If Me.xRestartTimer IsNot Nothing Then
                    xRestartTimer.Enabled = False
                    xRestartTimer = Nothing
                End If
            End If

            closeCom()
        End If
        Me.disposedValue = True
    End Sub

    ''' <summary>
    ''' Releases the timer and the port as Dispose does, but leaves disposedValue unchanged, so run
    ''' can be called again.
    ''' </summary>
    Public Overrides Sub disposeForRestart()
        If Me.xRestartTimer IsNot Nothing Then
            xRestartTimer.Enabled = False
            xRestartTimer = Nothing
        End If
        closeCom()
    End Sub

    Public ReadOnly Property comPort() As SerialPort
        Get
            Return xComCtrl
        End Get
    End Property

    Public Overrides ReadOnly Property disConnected() As Boolean
        Get
            ' True before run, after closeCom, and whenever the port is closed.
            If (xComCtrl Is Nothing) OrElse Not (xComCtrl.IsOpen) Then Return True Else Return False
        End Get
    End Property

    ''' <summary>
    ''' Kept here and given to the port when run creates it, because SerialPort rejects a
    ''' buffer-size change while open; a change after run takes effect at the next run.
    ''' </summary>
    Private _readBufferSize As Integer = 4096
    Private _writeBufferSize As Integer = 2048
    Public Overrides Property readBufferSize() As Integer
        Get
            Return _readBufferSize
        End Get
        Set(ByVal value As Integer)
            _readBufferSize = value
        End Set
    End Property
    Public Overrides Property writeBufferSize() As Integer
        Get
            Return _writeBufferSize
        End Get
        Set(ByVal value As Integer)
            _writeBufferSize = value
        End Set
    End Property

    Protected Sub closeCom()
        ' Polling stops first, so no new poll starts while the port is being torn down.
        If xReceivePollTimer IsNot Nothing Then
            xReceivePollTimer.Enabled = False
            xReceivePollTimer = Nothing
        End If
        ' A port object that exists but is not open is left in place with its handlers still
        ' attached.
        If xComCtrl IsNot Nothing AndAlso xComCtrl.IsOpen Then
            Try
                mRWLockIOAdapter.AcquireWriterLock(1000)
                Try
                    ' Waits for a receive handler that is reading the port.
                    SyncLock mCommReceiveLock
                        RemoveHandler xComCtrl.DataReceived, AddressOf myComCtrl_DataReceived '指定数据接收处理函数
                        RemoveHandler xComCtrl.ErrorReceived, AddressOf myComCtrl_ErrorReceived
                        xComCtrl.DiscardOutBuffer()
                        xComCtrl.DiscardInBuffer()
                        xComCtrl.Dispose()
                        xComCtrl = Nothing
                    End SyncLock
                Finally
                    mRWLockIOAdapter.ReleaseWriterLock()
                End Try
            Catch ex As Exception
                ' Failures, including a writer-lock timeout after 1 s, are shown and leave the
                ' port reference unchanged.
                MsgBox(ex.Message)
            End Try
        End If
    End Sub

    Protected Sub beginRestartTimer()
        ' One 100 ms timer is reused across restart requests.
        If xRestartTimer Is Nothing Then
            xRestartTimer = New Timer(100)
        End If
        xRestartTimer.Enabled = True
    End Sub

    Private Sub xRestartTimer_Elapsed(ByVal sender As Object, ByVal e As System.Timers.ElapsedEventArgs) Handles xRestartTimer.Elapsed
        If _Halt Then
            Exit Sub
        End If
        If xRestartTimer IsNot Nothing Then
            ' Disabled before restart runs, so each armed interval produces a single restart call.
            xRestartTimer.Enabled = False
        End If

        restart()
    End Sub

    Public Overrides Sub restart()
        ' Adds nothing to the base implementation.
        MyBase.restart()

    End Sub
End Class
