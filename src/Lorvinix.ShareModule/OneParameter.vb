' Wraps a single value of any type; only mValue is written to JSON.
Imports Newtonsoft.Json

<Serializable>
<JsonObject(MemberSerialization.OptIn)>
Public Class OneParameter(Of T)
    <JsonProperty> Public mValue As T

    Public Sub New()

    End Sub

    Public Sub New(pValue As T)
        Me.mValue = pValue
    End Sub
End Class
