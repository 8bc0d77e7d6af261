Public Class ValueObject
    Inherits ValueObject(Of Object)

    Public Sub New(text1 As String, value1 As Object)
        MyBase.New(text1, value1)

    End Sub

    Public Property text As String
        Get
            Return MyBase.mText
        End Get
        Set(value As String)
            mText = value
        End Set
    End Property

    Public Property theValue As Object
        Get
            Return MyBase.mValue
        End Get
        Set(value As Object)
            mValue = value
        End Set
    End Property
End Class

''' <summary>
''' Text-value item. Comparison and equality look at mValue only, never at mText.
''' </summary>
Public Class ValueObject(Of T)
    Implements IComparable(Of ValueObject(Of T))

    ''' <summary>
    ''' These strings must stay equal to the mText and mValue property names.
    ''' </summary>
    Public Const displayMemeber As String = "mText"
    Public Const valueMember As String = "mValue"

    Protected _text As String
    Protected _value As T
    Public mUDData As String

    Public Overridable Property mText As String
        Get
            Return _text
        End Get
        Set(value As String)
            _text = value
        End Set
    End Property

    Public Overridable Property mValue As T
        Get
            Return _value
        End Get
        Set(value As T)
            _value = value
        End Set
    End Property

    ''' <summary>
    ''' Goes through CompareTo, so numeric values that round to a zero difference count as equal.
    ''' </summary>
    Public Function Equals(pOther As ValueObject(Of T)) As Boolean
        Return CompareTo(pOther) = 0
    End Function

    Public Sub New()

    End Sub

    Public Sub New(pText As String, pValue As T)
        Me.mText = pText
        Me.mValue = pValue
    End Sub

    Public Overrides Function toString() As String
        Return Me.mText
    End Function

    ''' <summary>
    ''' A Nothing other gives -1, and two Nothing values give 0. A Nothing value sorts before a set
    ''' one, as a Nothing text does in compareByText. Numeric values compare by their
    ''' difference passed through CInt: 1.2 against 1.0 gives 0, and 2.7 against 1.2 gives 2. A
    ''' difference beyond the Integer range throws OverflowException. Any other values compare by
    ''' their ToString text.
    ''' </summary>
    Public Function CompareTo(pOther As ValueObject(Of T)) As Integer Implements IComparable(Of ValueObject(Of T)).CompareTo
        If pOther IsNot Nothing Then
            If mValue Is Nothing AndAlso pOther.mValue Is Nothing Then
                Return 0
            ElseIf mValue Is Nothing OrElse pOther.mValue Is Nothing Then
                Return If(mValue Is Nothing, -1, 1)
            ElseIf IsNumeric(Me.mValue) AndAlso IsNumeric(pOther.mValue) Then
                Return CInt(Val(Me.mValue) - Val(pOther.mValue))
            Else
                Return Me.mValue.ToString.CompareTo(pOther.mValue.ToString)
            End If
        Else
            Return -1
        End If
    End Function

    ''' <summary>
    ''' Culture-sensitive comparison of the texts. A Nothing text sorts first, but x and y
    ''' themselves must not be Nothing.
    ''' </summary>
    Public Shared Function compareByText(x As ValueObject(Of T), y As ValueObject(Of T)) As Integer
        Return String.Compare(x.mText, y.mText)
    End Function
End Class
