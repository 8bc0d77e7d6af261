''' <summary>
''' Outcome of a handler over EMHandleResult, with the next step as its status.
''' </summary>
<Serializable(), Newtonsoft.Json.JsonObject(Newtonsoft.Json.MemberSerialization.OptIn)>
Public Class HandleResult(Of TValue)
    Inherits InfoResultBase(Of EMHandleResult, EMNextStep, TValue)
End Class

<Serializable(), Newtonsoft.Json.JsonObject(Newtonsoft.Json.MemberSerialization.OptIn)>
Public Class HandleResult
    Inherits HandleResult(Of Integer)

    Public Shadows Function getSelf() As HandleResult
        Return Me
    End Function
End Class
