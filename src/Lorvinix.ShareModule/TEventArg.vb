''' <summary>
''' Event argument classes carrying one typed value, or two, in public fields; the shared empty
''' property builds a new instance on every read.
''' </summary>
Public Class TEventArg(Of T)
    Inherits EventArgs
    Public mArg As T
    Public Shared ReadOnly Property empty() As TEventArg(Of T)
        Get
            Return New TEventArg(Of T)
        End Get
    End Property

    Public Sub New()
    End Sub

    Public Sub New(pArg As T)
        mArg = pArg
    End Sub
End Class

Public Class TEventArg(Of T1, T2)
    Inherits EventArgs
    Public mArg1 As T1
    Public mArg2 As T2
    Public Sub New(pArg1 As T1, pArg2 As T2)
        mArg1 = pArg1
        mArg2 = pArg2
    End Sub
End Class
