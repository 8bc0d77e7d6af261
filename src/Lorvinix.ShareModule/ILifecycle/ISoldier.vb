' Disposable lifecycle contracts whose implementers report each step as a result object and expose
' a read-only mHalt flag. ISoldier2 pairs init with start through SuccessFailResult, while
' ISoldier pairs init with run through HandleResult. ICaptain builds on ISoldier with restart,
' suspend and comeback steps plus halt and a separate dispose variant.
Namespace ILifecycle
Public Interface ISoldier2
    Inherits IDisposable
    Function init() As SuccessFailResult
    Function start() As SuccessFailResult
    ReadOnly Property mHalt As Boolean
End Interface
Public Interface ISoldier
    Inherits IDisposable
    Function init() As HandleResult
    Function run() As HandleResult
    ReadOnly Property mHalt As Boolean

End Interface
''' <summary>
''' Members added here report through SuccessFailResult, whereas the inherited init and run use
''' HandleResult.
''' </summary>
Public Interface ICaptain
    Inherits ISoldier
    Function restart() As SuccessFailResult
    Function suspend() As SuccessFailResult
    Function comeback() As SuccessFailResult
    Sub disposeForRestart()
    Sub halt()
End Interface
End Namespace
