''' <summary>
''' An Exception subtype that carries nothing but its message text.
''' </summary>
Public Class FormPartException
    Inherits Exception
    Public Sub New(ByVal pMessage As String)
        MyBase.New(pMessage)
    End Sub
End Class
