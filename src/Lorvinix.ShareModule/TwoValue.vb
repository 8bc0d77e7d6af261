''' <summary>
''' Holds two values of one type. TwoQueueValue adds push, which shifts the values along like a
''' two-slot queue.
''' </summary>
Public Class TwoValue(Of T)
    Public Sub New(pFirstValue As T, pSecondValue As T)
        Me.mFirstValue = pFirstValue
        Me.mSecondValue = pSecondValue
    End Sub

    Public mFirstValue As T
    Public mSecondValue As T
End Class

Public Class TwoQueueValue(Of T)
    Inherits TwoValue(Of T)

    Public Sub New()
        MyBase.New(Nothing, Nothing)
    End Sub

    Public Sub New(pFirstValue As T, pSecondValue As T)
        MyBase.New(pFirstValue, pSecondValue)
    End Sub

    ''' <summary>
    ''' The second value moves into the first slot and the new one goes second, e.g. (1, 2) then
    ''' push 3 gives (2, 3).
    ''' </summary>
    Public Sub push(pValue As T)
        Me.mFirstValue = Me.mSecondValue
        Me.mSecondValue = pValue
    End Sub
End Class
