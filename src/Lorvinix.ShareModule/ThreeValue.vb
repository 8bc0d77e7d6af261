''' <summary>
''' Plain holders for four or three values of one type in public fields. The parameterless
''' constructors leave every field at T's default.
''' </summary>
Public Class FourValue(Of T)
    Public Sub New(pFirstValue As T, pSecondValue As T, pThreeValue As T, pFourValue As T)
        Me.mFirstValue = pFirstValue
        Me.mSecondValue = pSecondValue
        Me.mThreeValue = pThreeValue
        Me.mFourValue = pFourValue
    End Sub

    Public Sub New()

    End Sub

    Public mFirstValue As T
    Public mSecondValue As T
    Public mThreeValue As T
    Public mFourValue As T
End Class

''' <summary>
''' Same shape as FourValue without the fourth field; the two classes are not linked by inheritance.
''' </summary>
Public Class ThreeValue(Of T)
    Public Sub New(pFirstValue As T, pSecondValue As T, pThreeValue As T)
        Me.mFirstValue = pFirstValue
        Me.mSecondValue = pSecondValue
        Me.mThreeValue = pThreeValue
    End Sub

    Public Sub New()

    End Sub


    Public mFirstValue As T
    Public mSecondValue As T
    Public mThreeValue As T
End Class
