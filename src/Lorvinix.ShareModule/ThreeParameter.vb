Imports Newtonsoft.Json
''' <summary>
''' Opt-in serialization writes only the three fields marked with JsonProperty.
''' </summary>
<Serializable(), JsonObject(MemberSerialization.OptIn)>
Public Class ThreeParameter(Of T1, T2, T3)
    <JsonProperty()> Public mValue1 As T1
    <JsonProperty()> Public mValue2 As T2
    <JsonProperty()> Public mValue3 As T3

    ''' <summary>
    ''' The parameterless constructor lets Json.NET create the object before it fills the marked
    ''' fields.
    ''' </summary>
    Public Sub New()
        MyBase.New()
    End Sub

    Public Sub New(pValue1 As T1, pValue2 As T2, pValue3 As T3)
        mValue1 = pValue1
        mValue2 = pValue2
        mValue3 = pValue3
    End Sub
End Class
