' Holds two typed values in public JsonProperty fields, serialized in Json.NET opt-in mode; the
' parameterless constructor leaves both at defaults.
Imports Newtonsoft.Json
<Serializable(), JsonObject(MemberSerialization.OptIn)>
Public Class TwoParameter(Of T1, T2)
    <JsonProperty()> Public mValue1 As T1
    <JsonProperty()> Public mValue2 As T2

    Public Sub New()
        MyBase.New()
    End Sub

    Public Sub New(pValue1 As T1, pValue2 As T2)
        mValue1 = pValue1
        mValue2 = pValue2
    End Sub
End Class
