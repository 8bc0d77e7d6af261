Imports System.Threading

''' <summary>
''' An object that holds one waiting request for the protocol to send: the protocol itself for CIU
''' commands, or a gauge.
''' </summary>
Public Interface IProtocolRequest
    ReadOnly Property mRWLockWaitCommand As ReaderWriterLock
    Property mWaitCommandQueue As PacketProtocolBase
    ReadOnly Property mAddress As Integer
    Property mHalt As Boolean
End Interface

''' <summary>
''' A worker that is released with Using or Dispose.
''' </summary>
Public Interface ISoldier
    Inherits IDisposable
End Interface

''' <summary>
''' A worker on its own thread, stopped through mHalt.
''' </summary>
Public Interface IThreadSoldier
    Inherits IDisposable
    ReadOnly Property mGID As Guid
    Property mHalt As Boolean
End Interface

''' <summary>
''' A task run beside the patrol, reporting through its callers.
''' </summary>
Public Interface IExtraSoldier
    Function init() As Boolean
    Function run(pProgressCaller As MissionProgressCaller, pCompleteCaller As MissionCompleteCaller) As Boolean
    Sub halt()
End Interface

''' <summary>
''' A communication adapter that can be run, suspended, brought back and restarted.
''' </summary>
Public Interface ICaptain
    Inherits IDisposable
    ReadOnly Property disConnected As Boolean
    ReadOnly Property mInitOK As Boolean
    Property mHalt As Boolean
    Function init() As Boolean
    Function run(pThrowError As Boolean) As Boolean
    Sub restart()
    Function suspend() As Boolean
    Function comeback() As Boolean
End Interface

''' <summary>
''' A part of a form that loads, checks and saves its own data.
''' </summary>
Public Interface IFormPart
    Event eChanged As EventHandler
    Property mLoaded As Boolean
    Sub loadData()
    Sub saveData(pSaveToStorage As Boolean)
    Function checkReady(pThrowException As Boolean) As Boolean
    Sub checkControl(sender As Object, pIsChange As Boolean)
End Interface

''' <summary>
''' A form that holds form parts.
''' </summary>
Public Interface IFormPartContainer
    Property mLoaded As Boolean
    Sub saveData(pSaveToStorage As Boolean)
End Interface
