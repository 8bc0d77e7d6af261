''' <summary>
''' Defines linked status enums and three-way Yes/No/Unknown result objects. The enums share
''' numbers: EMNextStep supplies 1, 2 and 4, EMHandleResult builds 8 and 16 from them, and the other
''' enums reuse those values, so Yes, OK and Success are all 8. YesNoResult(Of TValue) carries an
''' EMYesNo outcome plus the info text, value and exception members it inherits. It offers cached
''' shared instances, factories, chaining helpers, and conversions that map states by Select Case
''' rather than by number. The non-generic YesNoResult fixes the value type to Integer and shadows
''' the shared members so they return its own type.
''' </summary>
<Serializable()> <Newtonsoft.Json.JsonObject(Newtonsoft.Json.MemberSerialization.OptIn)> Public Enum EMOKCancel
    resultLater = EMNextStep.nextContinue
    resultOK = EMHandleResult.handleOK
    resultCancel = EMHandleResult.handleCancel
End Enum
''' <summary>
''' Fail is 4, the same as handleFail and nextRetry, while DoNothing is 16, the same number as
''' handleCancel and resultNo.
''' </summary>
<Serializable()> <Newtonsoft.Json.JsonObject(Newtonsoft.Json.MemberSerialization.OptIn)> Public Enum EMSuccessFail
    resultFail = EMHandleResult.handleFail
    resultSuccess = EMHandleResult.handleOK
    resultDoNothing = EMHandleResult.handleCancel
End Enum
''' <summary>
''' The type arguments given to InfoResultBase tie the mResult outcome to EMYesNo, which is what the
''' conversion methods below switch on.
''' </summary>
<Serializable()> <Newtonsoft.Json.JsonObject(Newtonsoft.Json.MemberSerialization.OptIn)> Public Class YesNoResult(Of TValue)
    Inherits InfoResultBase(Of EMYesNo, EMNextStep, TValue)
    Public Sub New()
        MyBase.New()
    End Sub
    Public Sub New(ByVal pResult As EMYesNo)
        MyBase.New(pResult)
    End Sub
    Public Sub New(ByVal pResult As EMYesNo, ByVal pValue As TValue)
        MyBase.New(pResult, pValue)
    End Sub
    Public Sub New(ByVal pResult As EMYesNo, ByVal pInfo As String)
        MyBase.New(pResult, pInfo)
    End Sub

    ''' <summary>
    ''' Shadows the base version so chained factory calls get the derived type back without a cast.
    ''' </summary>
    Public Shadows Function getSelf() As YesNoResult(Of TValue)
        Return Me
    End Function

    ''' <summary>
    ''' mYesResult and mYes both return this one shared instance. Callers should treat it as
    ''' read-only, because every caller of either property sees the same object.
    ''' </summary>
    Private Shared _YesResult As YesNoResult(Of TValue) = New YesNoResult(Of TValue)(EMYesNo.resultYes)
    Public Shared ReadOnly Property mYesResult() As YesNoResult(Of TValue)
        Get
            ' Only mInfo is checked before the shared instance is reused: if someone wrote info
            ' into it, a fresh Yes instance replaces the field.
            If Not String.IsNullOrEmpty(_YesResult.mInfo) Then
                _YesResult = New YesNoResult(Of TValue)(EMYesNo.resultYes)
            End If
            Return _YesResult
        End Get
    End Property
    Public Shared ReadOnly Property mYes() As YesNoResult(Of TValue)
        Get
            If Not String.IsNullOrEmpty(_YesResult.mInfo) Then
                _YesResult = New YesNoResult(Of TValue)(EMYesNo.resultYes)
            End If
            Return _YesResult
        End Get
    End Property

    Private Shared _NoResult As YesNoResult(Of TValue) = New YesNoResult(Of TValue)(EMYesNo.resultNo)
    Public Shared ReadOnly Property mNoResult() As YesNoResult(Of TValue)
        Get
            If Not String.IsNullOrEmpty(_NoResult.mInfo) Then
                _NoResult = New YesNoResult(Of TValue)(EMYesNo.resultNo)
            End If
            Return _NoResult
        End Get
    End Property
    Public Shared ReadOnly Property mNo() As YesNoResult(Of TValue)
        Get
            If Not String.IsNullOrEmpty(_NoResult.mInfo) Then
                _NoResult = New YesNoResult(Of TValue)(EMYesNo.resultNo)
            End If
            Return _NoResult
        End Get
    End Property

    ''' <summary>
    ''' Besides backing mUnknownResult and mUnknown, this instance is the starting value of
    ''' doFuncListSimple.
    ''' </summary>
    Private Shared _UnknownResult As YesNoResult(Of TValue) = New YesNoResult(Of TValue)(EMYesNo.resultUnknown)
    Public Shared ReadOnly Property mUnknownResult() As YesNoResult(Of TValue)
        Get
            If Not String.IsNullOrEmpty(_UnknownResult.mInfo) Then
                _UnknownResult = New YesNoResult(Of TValue)(EMYesNo.resultUnknown)
            End If
            Return _UnknownResult
        End Get
    End Property
    Public Shared ReadOnly Property mUnknown() As YesNoResult(Of TValue)
        Get
            If Not String.IsNullOrEmpty(_UnknownResult.mInfo) Then
                _UnknownResult = New YesNoResult(Of TValue)(EMYesNo.resultUnknown)
            End If
            Return _UnknownResult
        End Get
    End Property

    Public Shared Function createNoResult(ByVal pInfo As String) As YesNoResult(Of TValue)
        Return New YesNoResult(Of TValue)(EMYesNo.resultNo, pInfo)
    End Function
    Public Shared Function createNoResult(ByVal pValue As TValue) As YesNoResult(Of TValue)
        Return New YesNoResult(Of TValue)(EMYesNo.resultNo, pValue)
    End Function
    ''' <summary>
    ''' The info constructor is used and the value is assigned afterwards, since no constructor
    ''' takes both info and value.
    ''' </summary>
    Public Shared Function createNoResult(ByVal pInfo As String, ByVal pValue As TValue) As YesNoResult(Of TValue)
        Dim result = New YesNoResult(Of TValue)(EMYesNo.resultNo, pInfo)
        result.mValue = pValue
        Return result.getSelf
    End Function
    Public Shared Function createYesResult(ByVal pValue As TValue) As YesNoResult(Of TValue)
        Return New YesNoResult(Of TValue)(EMYesNo.resultYes, pValue)
    End Function
    Public Shared Function createYesResult(ByVal pInfo As String, ByVal pValue As TValue) As YesNoResult(Of TValue)
        Dim result = New YesNoResult(Of TValue)(EMYesNo.resultYes, pInfo)
        result.mValue = pValue
        Return result.getSelf
    End Function
    Public Shared Function createUnknownResult(ByVal pInfo As String) As YesNoResult(Of TValue)
        Return New YesNoResult(Of TValue)(EMYesNo.resultUnknown, pInfo)
    End Function
    ''' <summary>
    ''' Copies only mResult and mInfo; mValue is not carried into the Integer-valued result.
    ''' </summary>
    Public Shadows Function toYesNoResult() As YesNoResult
        Return New YesNoResult(Me.mResult, Me.mInfo)
    End Function
    ''' <summary>
    ''' Yes becomes Success and No becomes Fail; any other state, including Unknown, becomes
    ''' DoNothing. Info and value are copied.
    ''' </summary>
    Public Function toSuccessFailResult() As SuccessFailResult(Of TValue)
        Dim result = New SuccessFailResult(Of TValue)
        Select Case Me.mResult
            Case EMYesNo.resultYes
                result.mResult = EMSuccessFail.resultSuccess
            Case EMYesNo.resultNo
                result.mResult = EMSuccessFail.resultFail
            Case Else
                result.mResult = EMSuccessFail.resultDoNothing
        End Select
        result.mInfo = Me.mInfo
        result.mValue = Me.mValue
        Return result
    End Function
    ''' <summary>
    ''' Runs the handlers in order and skips Nothing entries. The first result that is not Yes is
    ''' returned at once, so later handlers never run. For example, with handlers giving Yes, No and
    ''' Yes, the No is returned and the third handler is not called. If every handler gives Yes, the
    ''' last result is returned. With no handlers, or only Nothing entries, the shared Unknown
    ''' instance is returned.
    ''' </summary>
    Public Shared Function doFuncListSimple(ParamArray pNextHandler() As Func(Of YesNoResult(Of TValue))) As YesNoResult(Of TValue)
        Dim result = YesNoResult(Of TValue).mUnknownResult
        If (Not pNextHandler Is Nothing AndAlso pNextHandler.Length > 0) Then
            Dim lNextHandlerLength As Integer = pNextHandler.Length
            For index As Integer = 0 To lNextHandlerLength - 1 Step 1
                Dim handler = pNextHandler(index)
                If handler IsNot Nothing Then
                    result = handler()
                    If result.mResult <> EMYesNo.resultYes Then
                        Return result
                    End If
                End If
            Next
        End If
        Return result
    End Function
End Class
''' <summary>
''' The shared fields below are separate from those of YesNoResult(Of Integer), so YesNoResult.mYes
''' and YesNoResult(Of Integer).mYes are different objects.
''' </summary>
<Serializable()> <Newtonsoft.Json.JsonObject(Newtonsoft.Json.MemberSerialization.OptIn)> Public Class YesNoResult
    Inherits YesNoResult(Of Integer)
    Public Sub New()
        MyBase.New()
    End Sub
    Public Sub New(ByVal pResult As EMYesNo)
        MyBase.New(pResult)
    End Sub
    Public Sub New(ByVal pResult As EMYesNo, ByVal pInfo As String)
        MyBase.New(pResult, pInfo)
    End Sub

    Public Shadows Function getSelf() As YesNoResult
        Return Me
    End Function

    Private Shared _YesResult As YesNoResult = New YesNoResult(EMYesNo.resultYes)
    Public Shared Shadows ReadOnly Property mYesResult() As YesNoResult
        Get
            If Not String.IsNullOrEmpty(_YesResult.mInfo) Then
                _YesResult = New YesNoResult(EMYesNo.resultYes)
            End If
            Return _YesResult
        End Get
    End Property
    Public Shared Shadows ReadOnly Property mYes() As YesNoResult
        Get
            If Not String.IsNullOrEmpty(_YesResult.mInfo) Then
                _YesResult = New YesNoResult(EMYesNo.resultYes)
            End If
            Return _YesResult
        End Get
    End Property
    Private Shared _NoResult As YesNoResult = New YesNoResult(EMYesNo.resultNo)
    Public Shared Shadows ReadOnly Property mNoResult() As YesNoResult
        Get
            If Not String.IsNullOrEmpty(_NoResult.mInfo) Then
                _NoResult = New YesNoResult(EMYesNo.resultNo)
            End If
            Return _NoResult
        End Get
    End Property
    Public Shared Shadows ReadOnly Property mNo() As YesNoResult
        Get
            If Not String.IsNullOrEmpty(_NoResult.mInfo) Then
                _NoResult = New YesNoResult(EMYesNo.resultNo)
            End If
            Return _NoResult
        End Get
    End Property
    Private Shared _UnknownResult As YesNoResult = New YesNoResult(EMYesNo.resultUnknown)
    Public Shared Shadows ReadOnly Property mUnknownResult() As YesNoResult
        Get
            If Not String.IsNullOrEmpty(_UnknownResult.mInfo) Then
                _UnknownResult = New YesNoResult(EMYesNo.resultUnknown)
            End If
            Return _UnknownResult
        End Get
    End Property
    Public Shared Shadows ReadOnly Property mUnknown() As YesNoResult
        Get
            If Not String.IsNullOrEmpty(_UnknownResult.mInfo) Then
                _UnknownResult = New YesNoResult(EMYesNo.resultUnknown)
            End If
            Return _UnknownResult
        End Get
    End Property

    Public Shared Shadows Function createYesResult(ByVal pInfo As String) As YesNoResult
        Return New YesNoResult(EMYesNo.resultYes, pInfo)
    End Function
    Public Shared Shadows Function createNoResult(ByVal pInfo As String) As YesNoResult
        Return New YesNoResult(EMYesNo.resultNo, pInfo)
    End Function
    ''' <summary>
    ''' When no exception is given, the shared No instance is returned. Otherwise a new result is
    ''' built whose info is the exception message and which keeps the exception itself.
    ''' </summary>
    Public Shared Shadows Function createNoResult(ByVal pException As Exception) As YesNoResult
        If pException Is Nothing Then
            Return mNoResult
        Else
            Dim result As New YesNoResult(EMYesNo.resultNo, pException.Message)
            result.mException = pException
            Return result
        End If
    End Function
    Public Shared Shadows Function createUnknownResult(ByVal pInfo As String) As YesNoResult
        Return New YesNoResult(EMYesNo.resultUnknown, pInfo)
    End Function
    ''' <summary>
    ''' The exception message is appended after a colon: info "load" with message "denied" gives
    ''' "load:denied".
    ''' </summary>
    Public Shared Shadows Function createUnknownResult(ByVal pInfo As String, ByVal pException As Exception) As YesNoResult
        If pException Is Nothing Then
            Return createUnknownResult(pInfo)
        Else
            Dim result As New YesNoResult(EMYesNo.resultUnknown, pInfo & ":" & pException.Message)
            result.mException = pException
            Return result
        End If
    End Function
    ''' <summary>
    ''' Unlike the generic version, only the info is copied, because SuccessFailResult here has no
    ''' value to fill.
    ''' </summary>
    Public Shadows Function toSuccessFailResult() As SuccessFailResult
        Dim result = New SuccessFailResult
        Select Case Me.mResult
            Case EMYesNo.resultYes
                result.mResult = EMSuccessFail.resultSuccess
            Case EMYesNo.resultNo
                result.mResult = EMSuccessFail.resultFail
            Case Else
                result.mResult = EMSuccessFail.resultDoNothing
        End Select
        result.mInfo = Me.mInfo
        Return result
    End Function
    ''' <summary>
    ''' Mapping is explicit: No becomes handleFail (4), even though resultNo's number, 16, equals
    ''' handleCancel. A plain numeric cast would therefore give a different answer.
    ''' </summary>
    Public Function toHandleResult() As HandleResult
        Dim result = New HandleResult
        Select Case Me.mResult
            Case EMYesNo.resultYes
                result.mResult = EMHandleResult.handleOK
            Case EMYesNo.resultNo
                result.mResult = EMHandleResult.handleFail
            Case Else
                result.mResult = EMHandleResult.handleCancel
        End Select
        result.mInfo = Me.mInfo
        Return result
    End Function
    ''' <summary>
    ''' TValue here is the method's own type parameter. No value is copied, so the result's mValue
    ''' keeps its default.
    ''' </summary>
    Public Function toHandleResult(Of TValue)() As HandleResult(Of TValue)
        Dim result = New HandleResult(Of TValue)
        Select Case Me.mResult
            Case EMYesNo.resultYes
                result.mResult = EMHandleResult.handleOK
            Case EMYesNo.resultNo
                result.mResult = EMHandleResult.handleFail
            Case Else
                result.mResult = EMHandleResult.handleCancel
        End Select
        result.mInfo = Me.mInfo
        Return result
    End Function
    Public Shared Shadows Function doFuncListSimple(ParamArray pNextHandler() As Func(Of YesNoResult)) As YesNoResult
        ' The handler array is passed to the generic version through array and delegate
        ' covariance. If that version returns its own Integer-typed Unknown instance, TryCast
        ' yields Nothing, and this class's mUnknownResult is substituted.
        Return If(TryCast(YesNoResult(Of Integer).doFuncListSimple(pNextHandler), YesNoResult), mUnknownResult)
    End Function
    ''' <summary>
    ''' Each handler receives the previous result, and the first receives the shared Unknown
    ''' instance. The chain stops at the first result that is not Yes.
    ''' </summary>
    Public Shared Shadows Function doFuncListSimple(ParamArray pNextHandler() As Func(Of YesNoResult, YesNoResult)) As YesNoResult
        Dim result = mUnknownResult
        If (Not pNextHandler Is Nothing AndAlso pNextHandler.Length > 0) Then
            Dim lNextHandlerLength As Integer = pNextHandler.Length
            For index As Integer = 0 To lNextHandlerLength - 1 Step 1
                Dim handler = pNextHandler(index)
                If handler IsNot Nothing Then
                    result = handler(result)
                    If result.mResult <> EMYesNo.resultYes Then
                        Return result
                    End If
                End If
            Next
        End If
        Return result
    End Function
    ''' <summary>
    ''' Returns the first No in the array. Unknown entries are passed over like Yes, so (Yes,
    ''' Unknown, No) returns that No instance and (Unknown, Unknown) returns the shared Yes. A
    ''' Nothing or empty array also gives Yes.
    ''' </summary>
    Public Shared Function filtrateNoResult(ParamArray pResultArray() As YesNoResult) As YesNoResult
        If (pResultArray Is Nothing) OrElse (pResultArray.Length <= 0) Then
            Return YesNoResult.mYesResult
        Else
            For Each lResult As YesNoResult In pResultArray
                If lResult.mResult = EMYesNo.resultNo Then
                    Return (lResult)
                End If
            Next
            Return YesNoResult.mYesResult
        End If
    End Function
End Class
''' <summary>
''' The five values work out to 1, 2, 4, 8 and 16, one distinct power of two each; handleOK is 4 × 2
''' and handleCancel is 4 × 4.
''' </summary>
Public Enum EMHandleResult
    handleEnd = EMNextStep.nextEnd
    handleContinue = EMNextStep.nextContinue
    handleFail = EMNextStep.nextRetry
    handleOK = EMNextStep.nextRetry * 2
    handleCancel = EMNextStep.nextRetry * 4
End Enum
Public Enum EMNextStep
    nextEnd = 1
    nextContinue = 2
    nextRetry = 4
End Enum

<Serializable()> <Newtonsoft.Json.JsonObject(Newtonsoft.Json.MemberSerialization.OptIn)> Public Enum EMYesNo
    ''' <summary>
    ''' Unknown, Yes and No equal handleContinue, handleOK and handleCancel numerically, which
    ''' matters for any code that casts between these enums instead of converting.
    ''' </summary>
    resultUnknown = 2
    resultYes = 8
    resultNo = 16
End Enum
