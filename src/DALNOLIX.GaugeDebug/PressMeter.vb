''' <summary>
''' Holds one pressure value and its status text; the constructor's index is kept privately.
''' </summary>
Public Class PressMeter
    Public Property mPressValue As Double
    Sub New(ByVal pIndex As Integer)
        _PressIndex = pIndex
    End Sub
    Public Property mStatus As String

#Region "设备属性 只读，不保存"
    Private _PressIndex As Integer
#End Region
End Class
