' Result objects that tell a multi-step process whether to continue, end or retry. Each carries a
' success or fail status, info text, an optional value and a bounded progress counter. The
' non-generic class fixes the value type to Integer, adds shared ready-made results and builds
' one-line results through factory methods. The generic class holds the progress counter, its
' arrival event and methods that edit the info text. Results convert to SuccessFailResult by
' copying status and info, so the continue, end or retry decision is left behind.
Imports Lorvinix.Contracts.ShareV1

<Serializable> <Newtonsoft.Json.JsonObject(Newtonsoft.Json.MemberSerialization.OptIn)> Public Class NextStepResult
    Inherits NextStepResult(Of Integer)

    ''' <summary>
    ''' Shared instances handed out by the read-only properties below, so common results need no new
    ''' allocation each time.
    ''' </summary>
    Private Shared _ContinueResult As New NextStepResult(EMEndContinue.resultContinue, EMSuccessFail.resultSuccess)

    Private Shared _EndResult As New NextStepResult(EMEndContinue.resultEnd, EMSuccessFail.resultSuccess)

    Private Shared _RetryResult As New NextStepResult(EMEndContinue.resultRetry, EMSuccessFail.resultSuccess)

    Private Shared _EndDoNothingResult As New NextStepResult(EMEndContinue.resultEnd, EMSuccessFail.resultDoNothing)

    Public Sub New()
    End Sub

    ''' <summary>
    ''' Chains to the empty constructor first, then sets only the decision; status and info keep
    ''' their defaults.
    ''' </summary>
    Public Sub New(ByVal pResult As EMEndContinue)
        Me.New()
        Me.mResult = pResult
    End Sub

    Public Sub New(ByVal pResult As EMEndContinue, ByVal pStatus As EMSuccessFail)
        Me.New(pResult)
        Me.mStatus = pStatus
    End Sub

    Public Sub New(ByVal pResult As EMEndContinue, ByVal pInfo As String)
        Me.New(pResult)
        Me.mInfo = pInfo
    End Sub

    ''' <summary>
    ''' Chains through the info constructor, so the decision and info are set before the status is
    ''' written.
    ''' </summary>
    Public Sub New(ByVal pResult As EMEndContinue, ByVal pStatus As EMSuccessFail, ByVal pInfo As String)
        Me.New(pResult, pInfo)
        Me.mStatus = pStatus
    End Sub

    ''' <summary>
    ''' The counter starts at pMin. For example, pMin 2 and pMax 10 give mStep 2, and addStep then
    ''' moves it toward 10.
    ''' </summary>
    Public Sub New(ByVal pResult As EMEndContinue, ByVal pInfo As String, ByVal pMax As Integer, ByVal pMin As Integer)
        Me.New(pResult, pInfo)
        Me.mMax = pMax
        Me.mMin = pMin
        Me.mStep = pMin
    End Sub

    ''' <summary>
    ''' Shadows the inherited getSelf so callers get the reference typed as NextStepResult rather
    ''' than the generic base type.
    ''' </summary>
    Public Shadows Function getSelf() As NextStepResult
        Return Me
    End Function

    ''' <summary>
    ''' Alias for mContinue, so both names go through the same rebuild check.
    ''' </summary>
    Public Shared ReadOnly Property mContinueResult As NextStepResult
        Get
            Return mContinue
        End Get
    End Property

    ''' <summary>
    ''' A caller may write info onto the shared instance it was given. When mInfo is no longer
    ''' empty, a fresh instance replaces the cached one so later callers never see that text. Only
    ''' mInfo is checked; other fields are returned as they stand.
    ''' </summary>
    Public Shared ReadOnly Property mContinue As NextStepResult
        Get
            If Not String.IsNullOrEmpty(NextStepResult._ContinueResult.mInfo) Then
                NextStepResult._ContinueResult = New NextStepResult(EMEndContinue.resultContinue, EMSuccessFail.resultSuccess)
            End If
            Return NextStepResult._ContinueResult
        End Get
    End Property

    Public Shared ReadOnly Property mEndResult As NextStepResult
        Get
            Return mEnd
        End Get
    End Property

    Public Shared ReadOnly Property mEnd As NextStepResult
        Get
            If Not String.IsNullOrEmpty(NextStepResult._EndResult.mInfo) Then NextStepResult._EndResult = New NextStepResult(EMEndContinue.resultEnd, EMSuccessFail.resultSuccess)
            Return NextStepResult._EndResult
        End Get
    End Property

    Public Shared ReadOnly Property mRetryResult As NextStepResult
        Get
            If Not String.IsNullOrEmpty(NextStepResult._RetryResult.mInfo) Then NextStepResult._RetryResult = New NextStepResult(EMEndContinue.resultRetry, EMSuccessFail.resultSuccess)
            Return NextStepResult._RetryResult
        End Get
    End Property

    Public Shared ReadOnly Property mEndDoNothingResult As NextStepResult
        Get
            If Not String.IsNullOrEmpty(NextStepResult._EndDoNothingResult.mInfo) Then NextStepResult._EndDoNothingResult = New NextStepResult(EMEndContinue.resultEnd, EMSuccessFail.resultDoNothing)
            Return NextStepResult._EndDoNothingResult
        End Get
    End Property

    Public Shared Function createEndResult(ByVal pStatus As EMSuccessFail) As NextStepResult
        Return New NextStepResult(EMEndContinue.resultEnd, pStatus)
    End Function

    Public Shared Function createEndResult(ByVal pStatus As EMSuccessFail, ByVal pInfo As String) As NextStepResult
        Return New NextStepResult(EMEndContinue.resultEnd, pStatus, pInfo)
    End Function

    ''' <summary>
    ''' The exception's Message becomes the info text and the exception is kept in mException. A
    ''' Nothing exception throws NullReferenceException here.
    ''' </summary>
    Public Shared Function createEndResult(ByVal pStatus As EMSuccessFail, ByVal pException As Exception) As NextStepResult
        Return New NextStepResult(EMEndContinue.resultEnd, pStatus, pException.Message) With {.mException = pException}
    End Function

    Public Shared Function createContinueResult(ByVal pInfo As String) As NextStepResult
        Return New NextStepResult(EMEndContinue.resultContinue, pInfo)
    End Function

    Public Shared Function createContinueResult(ByVal pStatus As EMSuccessFail, ByVal pInfo As String) As NextStepResult
        ' The object initializer runs after the constructor, so status and info overwrite whatever
        ' the one-argument constructor left.
        Return New NextStepResult(EMEndContinue.resultContinue) With {.mStatus = pStatus, .mInfo = pInfo}
    End Function

    Public Shared Function createRetryResult(ByVal pInfo As String) As NextStepResult
        Return New NextStepResult(EMEndContinue.resultRetry, pInfo)
    End Function

    Public Shared Function createRetryResult(ByVal pStatus As EMSuccessFail, ByVal pInfo As String) As NextStepResult
        Return New NextStepResult(EMEndContinue.resultRetry) With {.mStatus = pStatus, .mInfo = pInfo}
    End Function

    ''' <summary>
    ''' Copies only status and info; the decision, value and progress fields are not carried over.
    ''' </summary>
    Public Function toSuccessFailResult() As SuccessFailResult
        Return New SuccessFailResult(mStatus, mInfo)
    End Function

    Public Function toSuccessFailResult(Of TValue)(ByVal pValue As TValue) As SuccessFailResult(Of TValue)
        Return New SuccessFailResult(Of TValue)(mStatus, mInfo, pValue)
    End Function
End Class

''' <summary>
''' Generic base of the result: adds the progress counter and its event to FunctionResultBase, which
''' supplies mResult, mStatus, mInfo and mValue.
''' </summary>
<Serializable> <Newtonsoft.Json.JsonObject(Newtonsoft.Json.MemberSerialization.OptIn)> Public Class NextStepResult(Of TValue)
    Inherits FunctionResultBase(Of EMEndContinue, EMSuccessFail, TValue)

    ''' <summary>
    ''' Progress bounds and current position, written to JSON along with the base fields. They stay
    ''' 0 unless the max/min constructor or addStep sets them.
    ''' </summary>
    <Newtonsoft.Json.JsonProperty> Public mMax As Integer
    <Newtonsoft.Json.JsonProperty> Public mMin As Integer
    <Newtonsoft.Json.JsonProperty> Public mStep As Integer

    Public Sub New()

    End Sub

    Public Sub New(ByVal pResult As EMEndContinue)
        Me.mResult = pResult
    End Sub

    Public Sub New(ByVal pResult As EMEndContinue, ByVal pStatus As EMSuccessFail)
        Me.New(pResult)
        Me.mStatus = pStatus
    End Sub

    Public Sub New(ByVal pResult As EMEndContinue, ByVal pValue As TValue)
        Me.New(pResult)
        Me.mValue = pValue
    End Sub

    Public Sub New(ByVal pResult As EMEndContinue, ByVal pStatus As EMSuccessFail, ByVal pInfo As String)
        Me.New(pResult)
        Me.mStatus = pStatus
        Me.mInfo = pInfo
    End Sub

    Public Sub New(ByVal pResult As EMEndContinue, ByVal pStatus As EMSuccessFail, ByVal pValue As TValue)
        Me.New(pResult, pValue)
        Me.mStatus = pStatus
    End Sub

    Public Sub New(ByVal pResult As EMEndContinue, ByVal pStatus As EMSuccessFail, ByVal pValue As TValue, ByVal pInfo As String)
        Me.New(pResult, pValue)
        Me.mStatus = pStatus
        Me.mInfo = pInfo
    End Sub

    ''' <summary>
    ''' Same start rule as the non-generic overload: mStep begins at pMin.
    ''' </summary>
    Public Sub New(ByVal pResult As EMEndContinue, ByVal pInfo As String, ByVal pMax As Integer, ByVal pMin As Integer)
        Me.New(pResult)
        Me.mInfo = pInfo
        Me.mMax = pMax
        Me.mMin = pMin
        Me.mStep = pMin
    End Sub

    ''' <summary>
    ''' Raised by addStep whenever the counter sits at mMax after a step.
    ''' </summary>
    Public Event eArrive As EventHandler

    ''' <summary>
    ''' Adds pProgress, clamps the counter at mMax and raises eArrive when it equals mMax. For
    ''' example, with mMax 10 and mStep 8, addStep(5) gives 13, which is clamped to 10, and the
    ''' event fires. Any later call that lands at 10 fires it again. No lower clamp is applied:
    ''' mStep 0 with addStep(-3) gives -3. With the default mMax of 0, a first positive step clamps
    ''' to 0 and fires.
    ''' </summary>
    Public Sub addStep(ByVal pProgress As Integer)
        Me.mStep += pProgress
        If Me.mStep > Me.mMax Then Me.mStep = Me.mMax
        If Me.mStep = Me.mMax AndAlso eArriveEvent IsNot Nothing Then RaiseEvent eArrive(Me, EventArgs.Empty)
    End Sub

    ''' <summary>
    ''' Shared fields of a generic class exist once per closed type, so each TValue gets its own
    ''' cached pair.
    ''' </summary>
    Private Shared _ContinueResult As New NextStepResult(Of TValue)(EMEndContinue.resultContinue, EMSuccessFail.resultSuccess)

    Private Shared _EndResult As New NextStepResult(Of TValue)(EMEndContinue.resultEnd, EMSuccessFail.resultSuccess)

    ''' <summary>
    ''' The same rebuild rule as the non-generic properties: the cached instance is replaced once
    ''' its mInfo is non-empty.
    ''' </summary>
    Public Shared ReadOnly Property mContinueResult As NextStepResult(Of TValue)
        Get
            If Not String.IsNullOrEmpty(NextStepResult(Of TValue)._ContinueResult.mInfo) Then NextStepResult(Of TValue)._ContinueResult = New NextStepResult(Of TValue)(EMEndContinue.resultContinue, EMSuccessFail.resultSuccess)
            Return NextStepResult(Of TValue)._ContinueResult
        End Get
    End Property

    Public Shared ReadOnly Property mEndResult As NextStepResult(Of TValue)
        Get
            If Not String.IsNullOrEmpty(NextStepResult(Of TValue)._EndResult.mInfo) Then NextStepResult(Of TValue)._EndResult = New NextStepResult(Of TValue)(EMEndContinue.resultEnd, EMSuccessFail.resultSuccess)
            Return NextStepResult(Of TValue)._EndResult
        End Get
    End Property

    Public Shared Function createEndResult(ByVal pStatus As EMSuccessFail) As NextStepResult(Of TValue)
        Return New NextStepResult(Of TValue)(EMEndContinue.resultEnd, pStatus)
    End Function

    Public Shared Function createEndResult(ByVal pValue As TValue) As NextStepResult(Of TValue)
        ' Shorthand for a successful end that carries a value and no info.
        Return New NextStepResult(Of TValue)(EMEndContinue.resultEnd) With {.mStatus = EMSuccessFail.resultSuccess, .mValue = pValue}
    End Function

    Public Shared Function createEndResult(ByVal pStatus As EMSuccessFail, ByVal pValue As TValue) As NextStepResult(Of TValue)
        Return New NextStepResult(Of TValue)(EMEndContinue.resultEnd, pStatus, pValue)
    End Function

    Public Shared Function createEndResult(ByVal pStatus As EMSuccessFail, ByVal pInfo As String) As NextStepResult(Of TValue)
        Return New NextStepResult(Of TValue)(EMEndContinue.resultEnd, pStatus, pInfo)
    End Function

    Public Shared Function createContinueResult(ByVal pInfo As String) As NextStepResult(Of TValue)
        Return New NextStepResult(Of TValue)(EMEndContinue.resultContinue) With {.mStatus = EMSuccessFail.resultSuccess, .mInfo = pInfo}
    End Function

    Public Shared Function createContinueResult(ByVal pValue As TValue) As NextStepResult(Of TValue)
        Return New NextStepResult(Of TValue)(EMEndContinue.resultContinue) With {.mStatus = EMSuccessFail.resultSuccess, .mValue = pValue}
    End Function

    Public Shared Function createContinueResult(ByVal pStatus As EMSuccessFail, ByVal pValue As TValue) As NextStepResult(Of TValue)
        Return New NextStepResult(Of TValue)(EMEndContinue.resultContinue, pStatus, pValue)
    End Function

    Public Shared Function createContinueResult(ByVal pStatus As EMSuccessFail, ByVal pInfo As String) As NextStepResult(Of TValue)
        Return New NextStepResult(Of TValue)(EMEndContinue.resultContinue, pStatus, pInfo)
    End Function

    ''' <summary>
    ''' Keeps the decision, status and info. The value and the progress fields are dropped.
    ''' </summary>
    Public Function toProcessResult() As NextStepResult
        Return New NextStepResult(mResult, mStatus, mInfo)
    End Function

    Public Function toSuccessFailResult() As SuccessFailResult(Of TValue)
        Return New SuccessFailResult(Of TValue)(mStatus, mInfo, mValue)
    End Function

    ''' <summary>
    ''' With a Nothing mInfo the result is just pInfo.
    ''' </summary>
    Public Overridable Sub appendInfo(ByVal pInfo As String)
        Me.mInfo += pInfo
    End Sub

    Public Overridable Sub appendInfoLine(ByVal pInfo As String)
        ' Puts a CRLF between the old and new text, e.g. "a" then "b" gives "a", CRLF, "b". An
        ' empty mInfo leaves the text starting with a CRLF.
        Me.mInfo &= vbCrLf & pInfo
    End Sub

    Public Overridable Sub insertInfo(ByVal pInfo As String)
        Me.mInfo = pInfo & Me.mInfo
    End Sub

    Public Overridable Sub insertInfoLine(ByVal pInfo As String)
        ' The mirror of appendInfoLine, e.g. "a" with "b" inserted gives "b", CRLF, "a".
        Me.mInfo = pInfo & vbCrLf & Me.mInfo
    End Sub

End Class
