''' <summary>
''' 标示当前属性是 那个 嵌入项
''' </summary>
<AttributeUsage(AttributeTargets.Property Or AttributeTargets.Field)>
Public Class GaugeDataAttribute

    Inherits Attribute

    Public mName As String
    Public mValueType As EnumGaugeValueType
    ''' <summary>
    ''' Stores the item name and value type given where the attribute marks a property or field.
    ''' </summary>
    Public Sub New(ByVal pName As String, ByVal pValueType As EnumGaugeValueType)
        mName = pName
        mValueType = pValueType
    End Sub
End Class
