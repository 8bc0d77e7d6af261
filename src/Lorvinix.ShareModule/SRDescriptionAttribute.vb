' Attributes whose text is read once, when they are constructed, from the resource set named after
' the given type, using SupportResource.
Imports System.ComponentModel

<AttributeUsage(AttributeTargets.Field)>
Public Class SRDescriptionAttribute
    Inherits DescriptionAttribute

    Public Sub New(pType As Type, pNameRes As String)
        MyBase.New(SupportResource.getStringFromResByType(pType, pNameRes))
    End Sub
End Class

Public Class SRDisplayNameAttribute
    Inherits DisplayNameAttribute

    Dim _NameRes As String

    Public Sub New(pType As Type, pNameRes As String)
        MyBase.New(SupportResource.getStringFromResByType(pType, pNameRes))
    End Sub


End Class
