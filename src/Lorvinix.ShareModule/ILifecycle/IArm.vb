' Two disposable contracts exposing a single init step, one returning SuccessFailResult, the other
' HandleResult.
Namespace ILifecycle
Public Interface IArm2
    Inherits IDisposable
    Function init() As SuccessFailResult

End Interface
Public Interface IArm
    Inherits IDisposable
    Function init() As HandleResult

End Interface


End Namespace
