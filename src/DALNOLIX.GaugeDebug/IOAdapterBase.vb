' Defines the abstract base for I/O adapters behind the ICaptain interface. Subclasses supply
' connection state, sending, buffer sizes, run and disposeForRestart. The base keeps the halt,
' suspend and init flags and drives the restart sequence. Received bytes go to the delegate given
' at construction, which is invoked asynchronously, so that handler may run on a pool thread.
' IOAdapterException only carries a message and an optional inner exception.
Option Strict On
Imports System.IO.Ports
Imports Lorvinix.ShareModule
Imports System.Xml.Serialization

Public Delegate Sub DGReceiveData(ByVal pBytes() As Byte)
Public MustInherit Class IOAdapterBase
    Implements ICaptain


#Region " IDisposable Support "
    Private disposedValue As Boolean = False        ' To detect redundant calls

    ''' <summary>
    ''' Raised by one on each restart call.
    ''' </summary>
    Protected _RestartCount As Integer = 0
    Public mNoAnswerCount As Integer   '无返回数据计数器
    Public mNoAnswerCountLimited As Integer = 20 '最大无返回数据次数

    Protected _showIOError As Boolean = False


    Public mCommConfig As Config_CIU

    Protected _Suspend As Boolean = False
    ''' <summary>
    ''' Set by Dispose and the mHalt setter, and cleared by init, so a restart after Dispose resumes
    ''' work.
    ''' </summary>
    Protected _Halt As Boolean = False
    Private _InitOK As Boolean = False

    Protected dReceiveData As DGReceiveData

    Public MustOverride ReadOnly Property disConnected() As Boolean Implements ICaptain.disConnected
    Public MustOverride Sub sendData(ByVal theData() As Byte)
    Public MustOverride Property readBufferSize() As Integer
    Public MustOverride Property writeBufferSize() As Integer
    Public MustOverride ReadOnly Property mIsBackup() As Boolean
    Public MustOverride Function run(ByVal pThrowError As Boolean) As Boolean Implements ICaptain.run
    Public MustOverride Sub disposeForRestart()



    ''' <summary>
    ''' Gives an empty string rather than Nothing when no configuration is attached.
    ''' </summary>
    Public Overridable ReadOnly Property portName() As String
        Get
            If Not Me.mCommConfig Is Nothing Then
                Return mCommConfig.commPort
            Else
                Return String.Empty
            End If
        End Get
    End Property


    ' IDisposable
    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
        If Not Me.disposedValue Then
        End If
        Me.disposedValue = True
    End Sub

#Region " IDisposable Support "
    ' Put cleanup code in Dispose(ByVal disposing As Boolean).
    Public Overridable Sub Dispose() Implements ICaptain.Dispose
        ' Halt is raised before Dispose(True), so an override of Dispose(Boolean) already sees
        ' mHalt as True.
        Me._Halt = True
        Dispose(True)

        GC.SuppressFinalize(Me)
    End Sub
#End Region

#End Region

    Public Overridable ReadOnly Property mIsVirtual() As Boolean
        Get
            Return False
        End Get
    End Property

    Public Overridable Function init() As Boolean Implements ICaptain.init
        Me._Halt = False
        Me._InitOK = True
    End Function

    Public Overridable Sub restart() Implements ICaptain.restart

        Me._RestartCount += 1

        ' Order matters: the subclass releases its resources first, init then clears _Halt and
        ' sets mInitOK, and run(False) reopens without throwing on failure.
        Me.disposeForRestart()
        Me.init()
        Me.run(False)
    End Sub

    Public Function comeback() As Boolean Implements ICaptain.comeback
        Me._Suspend = False
    End Function

    Public Function suspend() As Boolean Implements ICaptain.suspend
        Me._Suspend = True
    End Function

    Public ReadOnly Property mInitOK() As Boolean Implements ICaptain.mInitOK
        Get
            Return Me._InitOK
        End Get
    End Property

    Public Property mHalt() As Boolean Implements ICaptain.mHalt
        Get
            Return Me._Halt
        End Get
        Set(ByVal value As Boolean)
            Me._Halt = value
        End Set
    End Property

    Public Overridable Sub receiveData(ByVal pData() As Byte)
        If Me.dReceiveData IsNot Nothing Then
            ' BeginInvoke queues the handler on a thread-pool thread and returns at once, so the
            ' caller is not held up by processing, and handlers for successive buffers may
            ' overlap.
            Me.dReceiveData.BeginInvoke(pData, Nothing, Nothing)
        End If
    End Sub

    ''' <summary>
    ''' With Nothing here, receiveData discards every buffer.
    ''' </summary>
    Sub New(ByVal pReceiveDataCaller As DGReceiveData)
        Me.dReceiveData = pReceiveDataCaller

    End Sub
End Class
Public Class IOAdapterException
    Inherits Exception


    Public Sub New(ByVal pMessage As String)
        MyBase.New(pMessage)
    End Sub
    Public Sub New(ByVal pMessage As String, ByVal pInnerException As Exception)
        MyBase.New(pMessage, pInnerException)
    End Sub
End Class
