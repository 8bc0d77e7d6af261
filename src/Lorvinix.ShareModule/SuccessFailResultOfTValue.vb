' Wraps an operation's outcome (resultSuccess, resultFail or resultDoNothing) with an EMNextStep
' status, info text, exception and typed value held by InfoResultBase. Three shared default
' instances are handed out to save allocations, and each getter rebuilds its instance once
' isChanged sees that a caller has altered it. Shared chaining helpers run delegates in order,
' passing on or ignoring the previous result, and stop at the first fail or first non-success
' depending on the variant. Fail handlers or a message box then react to the final outcome, and
' conversion methods copy the fields into sibling result types.
Imports Newtonsoft.Json
Imports Lorvinix.Contracts.ShareV1

''' <summary>
''' In opt-in mode Json.NET writes only members marked JsonProperty; this class declares no fields
''' of its own, so anything serialized here comes from the base class.
''' </summary>
<Serializable(), JsonObject(MemberSerialization.OptIn)>
Public Class SuccessFailResult(Of TValue)
    Inherits InfoResultBase(Of EMSuccessFail, EMNextStep, TValue)

#Region "SuccessFailResult的常用对象，减少新建对象过频"
    ''' <summary>
    ''' resultSuccess, String.Empty, Nothing
    ''' </summary>
    ''' <remarks>可以用此方式减少，对象新建频率</remarks>
    Private Shared _SuccessResult As New SuccessFailResult(Of TValue)(EMSuccessFail.resultSuccess, String.Empty)
    ''' <summary>
    ''' resultSuccess, String.Empty, Nothing
    ''' </summary>
    ''' <remarks>可以用此方式减少，对象新建频率</remarks>
    Public Shared ReadOnly Property mSuccessResult As SuccessFailResult(Of TValue)
        Get
            ' The same cached instance is handed to every caller. It is replaced with a fresh one
            ' once a caller has changed its result, status, value or info.
            If isChanged(_SuccessResult, EMSuccessFail.resultSuccess) Then
                ' The changed instance is not reset but dropped: callers still holding it keep
                ' their altered object, and later readers get a new resultSuccess with empty info,
                ' zero status and default value.
                _SuccessResult = New SuccessFailResult(Of TValue)(EMSuccessFail.resultSuccess, String.Empty)
            End If
            Return _SuccessResult
        End Get
    End Property

    ''' <summary>
    ''' resultFail, String.Empty, Nothing
    ''' </summary>
    ''' <remarks>可以用此方式减少，对象新建频率</remarks>
    Private Shared _FailResult As New SuccessFailResult(Of TValue)(EMSuccessFail.resultFail, String.Empty)
    ''' <summary>
    ''' resultFail, String.Empty, Nothing
    ''' </summary>
    ''' <remarks>可以用此方式减少，对象新建频率</remarks>
    Public Shared ReadOnly Property mFailResult As SuccessFailResult(Of TValue)
        Get
            ' Same rule as the success cache.
            If isChanged(_FailResult, EMSuccessFail.resultFail) Then
                ' Example: after a caller runs setSuccess("ok") on the shared fail instance, its
                ' result no longer equals resultFail and its info is non-empty, so the next read
                ' builds a new instance.
                _FailResult = New SuccessFailResult(Of TValue)(EMSuccessFail.resultFail, String.Empty)
            End If
            Return _FailResult
        End Get
    End Property

    ''' <summary>
    ''' resultDoNothing, String.Empty, Nothing
    ''' </summary>
    ''' <remarks>可以用此方式减少，对象新建频率</remarks>
    Private Shared _DoNothingResult As New SuccessFailResult(Of TValue)(EMSuccessFail.resultDoNothing, String.Empty)
    ''' <summary>
    ''' resultDoNothing, String.Empty, Nothing
    ''' </summary>
    ''' <remarks>可以用此方式减少，对象新建频率</remarks>
    Public Shared ReadOnly Property mDoNothingResult As SuccessFailResult(Of TValue)
        Get
            ' mDoNothingResult and mDoNothing both read and replace the same _DoNothingResult
            ' field, so between changes they hand out one and the same instance.
            If isChanged(_DoNothingResult, EMSuccessFail.resultDoNothing) Then
                _DoNothingResult = New SuccessFailResult(Of TValue)(EMSuccessFail.resultDoNothing, String.Empty)
            End If
            Return _DoNothingResult
        End Get
    End Property

    ''' <summary>
    ''' resultDoNothing, String.Empty, Nothing
    ''' </summary>
    ''' <remarks>可以用此方式减少，对象新建频率</remarks>
    Public Shared ReadOnly Property mDoNothing As SuccessFailResult(Of TValue)
        Get
            If isChanged(_DoNothingResult, EMSuccessFail.resultDoNothing) Then
                _DoNothingResult = New SuccessFailResult(Of TValue)(EMSuccessFail.resultDoNothing, String.Empty)
            End If
            Return _DoNothingResult
        End Get
    End Property

    ''' <summary>
    ''' True once a caller has changed a shared instance: its result, status, value or info.
    ''' </summary>
    Protected Shared Function isChanged(pShared As SuccessFailResult(Of TValue), pResult As EMSuccessFail) As Boolean
        ' Only info, result, status and value are compared. Info counts as changed when neither
        ' Nothing nor empty, status when not the enum's zero value, and value when it differs from
        ' TValue's default under EqualityComparer(Of TValue).Default. So for TValue = Integer a
        ' value of 0 still counts as unchanged, while a value of 5 does not.
        Return Not String.IsNullOrEmpty(pShared.mInfo) OrElse pShared.mResult <> pResult OrElse pShared.mStatus <> 0 OrElse
            Not EqualityComparer(Of TValue).Default.Equals(pShared.mValue, Nothing)
    End Function

#End Region

#Region "==== 构造方法 ===="
    ''' <summary>
    ''' The constructors differ only in which of result, info, status and value they pass on;
    ''' anything not given keeps the base class default, which is what isChanged expects of a fresh
    ''' shared instance.
    ''' </summary>
    Public Sub New()
        MyBase.New()
    End Sub

    Public Sub New(pResult As EMSuccessFail)
        MyBase.New(pResult)
    End Sub

    Public Sub New(pResult As EMSuccessFail, pInfo As String)
        MyBase.New(pResult, pInfo)
    End Sub

    Public Sub New(pResult As EMSuccessFail, pValue As TValue)
        MyBase.New(pResult, pValue)
    End Sub

    ''' <summary>
    ''' The value is assigned after the base constructor has set result and info.
    ''' </summary>
    Public Sub New(pResult As EMSuccessFail, pInfo As String, pValue As TValue)
        MyBase.New(pResult, pInfo)
        mValue = pValue
    End Sub

    ''' <summary>
    ''' Info is not set here, so it keeps whatever default the base constructor gives it.
    ''' </summary>
    Public Sub New(pResult As EMSuccessFail, pStatus As EMNextStep, pValue As TValue)
        MyBase.New(pResult)
        mStatus = pStatus
        mValue = pValue
    End Sub

#End Region

#Region "==== 这两个方法，只在继承结构中用到 ===="
    ''' <summary>
    ''' Returns this same instance typed as SuccessFailResult(Of TValue), not a copy.
    ''' </summary>
    Public Overloads Function getSelf() As SuccessFailResult(Of TValue)
        Return Me
    End Function


#End Region

#Region "==== Setter ===="
    ''' <summary>
    ''' 设置结果为Success
    ''' </summary>
    ''' <param name="pInfo">操作结果信息</param>
    Public Overloads Sub setSuccess(Optional pInfo As String = Nothing)
        ' Only a non-empty pInfo replaces the info, so calling with no argument keeps any earlier
        ' message; status and value are untouched.
        mResult = EMSuccessFail.resultSuccess
        If Not String.IsNullOrEmpty(pInfo) Then mInfo = pInfo
    End Sub

    ''' <summary>
    ''' 设置结果为Fail
    ''' </summary>
    ''' <param name="pInfo">操作结果信息</param>
    Public Overloads Sub setFail(Optional pInfo As String = Nothing)
        mResult = EMSuccessFail.resultFail
        If Not String.IsNullOrEmpty(pInfo) Then mInfo = pInfo
    End Sub

    ''' <summary>
    ''' 设置结果为Do nothing
    ''' </summary>
    ''' <param name="pInfo">操作结果信息</param>
    Public Overloads Sub setNothing(Optional pInfo As String = Nothing)
        mResult = EMSuccessFail.resultDoNothing
        If Not String.IsNullOrEmpty(pInfo) Then mInfo = pInfo
    End Sub
    ''' <summary>
    ''' 继续
    ''' </summary>
    ''' <param name="pInfo"></param>
    Public Overloads Sub setContinue(Optional pInfo As String = Nothing)
        ' The continue, end and retry setters change only the status, through setStatus, and leave
        ' the success, fail or do-nothing result as it was; info follows the same non-empty rule
        ' as above.
        Me.setStatus(EMNextStep.nextContinue)
        If Not String.IsNullOrEmpty(pInfo) Then mInfo = pInfo
    End Sub
    ''' <summary>
    ''' 结束
    ''' </summary>
    ''' <param name="pInfo"></param>
    Public Overloads Sub setEnd(Optional pInfo As String = Nothing)
        Me.setStatus(EMNextStep.nextEnd)
        If Not String.IsNullOrEmpty(pInfo) Then mInfo = pInfo
    End Sub
    ''' <summary>
    ''' 重试
    ''' </summary>
    ''' <param name="pInfo"></param>
    Public Overloads Sub setRetry(Optional pInfo As String = Nothing)
        Me.setStatus(EMNextStep.nextRetry)
        If Not String.IsNullOrEmpty(pInfo) Then mInfo = pInfo
    End Sub
#End Region

#Region "==== doFuncList* ===="
    ''' <summary>
    ''' 集合中所有方法的返回值只有一个Result，并且所有结果成功才会继续执行下一个方法
    ''' </summary>
    ''' <param name="pNextHandler">方法无参数列表</param>
    ''' <returns></returns>
    Public Shared Function doFuncListSimpleWhenSuccess(ParamArray pNextHandler() As System.Func(Of SuccessFailResult(Of TValue))) As SuccessFailResult(Of TValue)
        ' A Nothing or empty handler array returns the shared do-nothing instance without running
        ' anything.
        If Not (pNextHandler IsNot Nothing AndAlso pNextHandler.Length > 0) Then
            Return mDoNothingResult
        End If

        ' Starting from the shared do-nothing instance means that if every entry is Nothing, that
        ' instance is what comes back.
        Dim pNextResult As SuccessFailResult(Of TValue) = mDoNothingResult
        For I As Integer = 0 To pNextHandler.Length - 1
            Dim pCurrentHandler = pNextHandler(I)
            If pCurrentHandler IsNot Nothing Then
                ' Handlers take no input; a handler that returns Nothing makes the next line throw
                ' a NullReferenceException.
                pNextResult = pCurrentHandler.Invoke
                ' Any outcome other than success ends the chain, do-nothing included. Example:
                ' handlers returning success, do-nothing, fail stop after the second, whose
                ' do-nothing result is returned, and the third never runs.
                If pNextResult.mResult <> EMSuccessFail.resultSuccess Then
                    Return pNextResult
                End If
            End If
        Next
        Return pNextResult
    End Function

    ''' <summary>
    ''' 集合中所有方法的返回值只有一个Result，并且所有结果成功才会继续执行下一个方法
    ''' </summary>
    ''' <param name="pNextHandler">方法只有一个参数列表，参数值为前一个方法的返回值</param>
    ''' <returns></returns>
    Public Shared Function doFuncListSimpleWhenSuccess(ParamArray pNextHandler() As System.Func(Of SuccessFailResult(Of TValue), SuccessFailResult(Of TValue))) As SuccessFailResult(Of TValue)
        If Not (pNextHandler IsNot Nothing AndAlso pNextHandler.Length > 0) Then
            Return mDoNothingResult
        End If

        Dim pNextResult As SuccessFailResult(Of TValue) = mDoNothingResult
        For I As Integer = 0 To pNextHandler.Length - 1
            Dim pCurrentHandler = pNextHandler(I)
            If pCurrentHandler IsNot Nothing Then
                ' Each handler receives the previous result; the first receives the shared
                ' do-nothing instance, so if it mutates that input, isChanged makes the next
                ' reader of mDoNothingResult get a fresh object.
                pNextResult = pCurrentHandler.Invoke(pNextResult)
                If pNextResult.mResult <> EMSuccessFail.resultSuccess Then
                    Return pNextResult
                End If
            End If
        Next
        ' With every handler succeeding, the last handler's success result is returned.
        Return pNextResult
    End Function

    ''' <summary>
    ''' 集合中所有方法的返回值只有一个Result，并且所有结果不是失败才会继续执行下一个方法
    ''' </summary>
    ''' <param name="pNextHandler">方法无参数列表</param>
    ''' <returns></returns>
    Public Shared Function doFuncListSimpleWhenNotFailed(ParamArray pNextHandler() As System.Func(Of SuccessFailResult(Of TValue))) As SuccessFailResult(Of TValue)
        If Not (pNextHandler IsNot Nothing AndAlso pNextHandler.Length > 0) Then
            Return mDoNothingResult
        End If

        Dim pNextResult As SuccessFailResult(Of TValue) = mDoNothingResult
        For I As Integer = 0 To pNextHandler.Length - 1
            Dim pCurrentHandler = pNextHandler(I)
            If pCurrentHandler IsNot Nothing Then
                pNextResult = pCurrentHandler.Invoke
                ' Only resultFail stops this variant. Example: success, do-nothing, success runs
                ' all three and returns the last; success, fail, success returns the fail and
                ' skips the third.
                If pNextResult.mResult = EMSuccessFail.resultFail Then
                    Return pNextResult
                End If
            End If
        Next
        Return pNextResult
    End Function
    ''' <summary>
    ''' 集合中所有方法的返回值只有一个Result，并且所有结果不是失败才会继续执行下一个方法
    ''' </summary>
    ''' <param name="pHandlerList">方法只有一个参数列表，参数值为前一个方法的返回值</param>
    ''' <returns></returns>
    Public Shared Function doFuncListSimpleWhenNotFailed(ParamArray pHandlerList() As System.Func(Of SuccessFailResult(Of TValue), SuccessFailResult(Of TValue))) As SuccessFailResult(Of TValue)
        If Not (pHandlerList IsNot Nothing AndAlso pHandlerList.Length > 0) Then
            Return mDoNothingResult
        End If

        Dim pNextResult As SuccessFailResult(Of TValue) = mDoNothingResult
        For I As Integer = 0 To pHandlerList.Length - 1
            Dim pCurrentHandler = pHandlerList(I)
            If pCurrentHandler IsNot Nothing Then
                ' As in the success-only variant, the first handler receives the shared do-nothing
                ' instance as its input.
                pNextResult = pCurrentHandler.Invoke(pNextResult)
                If pNextResult.mResult = EMSuccessFail.resultFail Then
                    Return pNextResult
                End If
            End If
        Next
        ' When the loop finishes, the last handler's result is returned even if it is do-nothing.
        Return pNextResult
    End Function

    ''' <summary>
    ''' ParamArray pNextHandler() As System.Func(Of SuccessFailResult(Of TValue), SuccessFailResult(Of TValue)) 方法集合中所有方法的返回值只有一个Result，并且所有评论成功才会继续
    ''' </summary>
    ''' <param name="pPrevResult">前面的执行结果，当结果resultSuccess时才会继续执行pNextHandler集合中所有方法</param>
    ''' <param name="pNextHandler">ParamArray pNextHandler() As System.Func(Of SuccessFailResult(Of TValue), SuccessFailResult(Of TValue))</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function doFuncListBasic(pPrevResult As SuccessFailResult(Of TValue), ParamArray pNextHandler() As System.Func(Of SuccessFailResult(Of TValue), SuccessFailResult(Of TValue))) As SuccessFailResult(Of TValue)
        ' A Nothing previous result yields the shared do-nothing instance, so this path never
        ' returns Nothing.
        If pPrevResult Is Nothing Then
            Return mDoNothingResult
        End If
        ' The previous result gates the chain: anything but success, or a Nothing or empty handler
        ' list, returns pPrevResult itself untouched.
        If pPrevResult.mResult <> EMSuccessFail.resultSuccess OrElse (pNextHandler Is Nothing OrElse pNextHandler.Length <= 0) Then
            ' 前面结果是不成功，或者没有下一步
            Return pPrevResult
        End If

        ' 接下来的步骤的结果如果是失败，则不会接着执行，而是返回失败；
        ' 如果返回的不是失败，即使是Nothing，则继续执行下一个方法
        Dim pNextResult As SuccessFailResult(Of TValue) = pPrevResult
        For I As Integer = 0 To pNextHandler.Length - 1
            Dim pCurrentHandler As System.Func(Of SuccessFailResult(Of TValue), SuccessFailResult(Of TValue)) = pNextHandler(I)
            If pCurrentHandler IsNot Nothing Then
                ' The first handler receives pPrevResult itself, not a copy, so changes it makes
                ' are visible to whoever passed that object in.
                pNextResult = pCurrentHandler.Invoke(pNextResult)
                ' Unlike the gate above, only fail stops the loop here; a do-nothing returned by a
                ' handler still lets the next handler run.
                If pNextResult.mResult = EMSuccessFail.resultFail Then Return pNextResult
            End If
        Next
        ' If every handler entry is Nothing, pPrevResult, which is a success at this point, is
        ' returned.
        Return pNextResult
    End Function

    ''' <summary>
    ''' ParamArray pNextHandler() As System.Func(Of SuccessFailResult(Of TValue), SuccessFailResult(Of TValue)) 方法集合中所有方法的返回值只有一个Result，并且所有评论成功才会继续
    ''' </summary>
    ''' <param name="pPrevResult">前面的执行结果，当结果resultSuccess时才会继续执行pNextHandler集合中所有方法</param>
    ''' <param name="pFailHandler">执行结果不是resultSuccess时才会执行，执行时的参数为最后的执行结果</param>
    ''' <param name="pNextHandler">ParamArray pNextHandler() As System.Func(Of SuccessFailResult(Of TValue), SuccessFailResult(Of TValue))</param>
    ''' <returns></returns>
    Public Shared Function doFuncListWithFailHandler(pPrevResult As SuccessFailResult(Of TValue), _
                                                     pFailHandler As System.Func(Of SuccessFailResult(Of TValue), SuccessFailResult(Of TValue)),
                                                     ParamArray pNextHandler() As System.Func(Of SuccessFailResult(Of TValue), SuccessFailResult(Of TValue))) As SuccessFailResult(Of TValue)
        ' The fail handler runs whenever the chain result is anything but success, so a do-nothing
        ' previous or handler result triggers it too. Its return value is discarded and the chain
        ' result is returned. Example: a resultFail previous result skips all handlers and goes
        ' straight to the fail handler.
        Dim pPrevPartResult As SuccessFailResult(Of TValue) = doFuncListBasic(pPrevResult, pNextHandler)

        ' 前面执行结果失败，执行处理失败的委托方法
        If pPrevPartResult.mResult <> EMSuccessFail.resultSuccess AndAlso pFailHandler IsNot Nothing Then
            pFailHandler.Invoke(pPrevPartResult)
        End If
        Return pPrevPartResult
    End Function

    ''' <summary>
    ''' ParamArray pNextHandler() As System.Func(Of SuccessFailResult(Of TValue), SuccessFailResult(Of TValue)) 方法集合中所有方法的返回值只有一个Result，并且所有评论成功才会继续
    ''' </summary>
    ''' <param name="pPrevResult">前面的执行结果，当结果resultSuccess时才会继续执行pNextHandler集合中所有方法</param>
    ''' <param name="pFailHandler">执行结果不是resultSuccess时才会执行，执行时的参数为最后的执行结果</param>
    ''' <param name="pNextHandler">ParamArray pNextHandler() As System.Func(Of SuccessFailResult(Of TValue), SuccessFailResult(Of TValue))</param>
    ''' <returns></returns>
    Public Shared Function doFuncListWithFailHandler(pPrevResult As SuccessFailResult(Of TValue), _
                                                     pFailHandler As System.Action(Of SuccessFailResult(Of TValue)),
                                                     ParamArray pNextHandler() As System.Func(Of SuccessFailResult(Of TValue), SuccessFailResult(Of TValue))) As SuccessFailResult(Of TValue)
        ' A Nothing pPrevResult becomes the shared do-nothing instance inside doFuncListBasic, and
        ' that shared object is what the fail handler then receives.
        Dim pPrevPartResult As SuccessFailResult(Of TValue) = doFuncListBasic(pPrevResult, pNextHandler)

        ' 前面执行结果失败，执行处理失败的委托方法
        If pPrevPartResult.mResult <> EMSuccessFail.resultSuccess AndAlso pFailHandler IsNot Nothing Then
            pFailHandler.Invoke(pPrevPartResult)
        End If
        Return pPrevPartResult
    End Function

    ''' <summary>
    ''' Same gating as the overload taking the previous result, but each handler takes no input;
    ''' pPrevResult only decides whether the handlers run, and is returned if every entry is
    ''' Nothing.
    ''' </summary>
    Public Shared Function doFuncListBasic(pPrevResult As SuccessFailResult(Of TValue), ParamArray pNextHandler() As System.Func(Of SuccessFailResult(Of TValue))) As SuccessFailResult(Of TValue)
        If pPrevResult Is Nothing Then
            Return mDoNothingResult
        End If
        If pPrevResult.mResult <> EMSuccessFail.resultSuccess OrElse (pNextHandler Is Nothing OrElse pNextHandler.Length <= 0) Then
            ' 前面结果是不成功，或者没有下一步
            Return pPrevResult
        End If

        Dim pNextResult As SuccessFailResult(Of TValue) = pPrevResult
        For I As Integer = 0 To pNextHandler.Length - 1
            Dim pCurrentHandler As System.Func(Of SuccessFailResult(Of TValue)) = pNextHandler(I)
            If pCurrentHandler IsNot Nothing Then
                ' The handler ignores the previous result, so when nothing fails the outcome is
                ' that of the last non-Nothing handler.
                pNextResult = pCurrentHandler.Invoke
                If pNextResult.mResult = EMSuccessFail.resultFail Then
                    Return pNextResult
                End If
            End If
        Next
        Return pNextResult
    End Function

    ''' <summary>
    ''' ParamArray pNextHandler() As System.Func(Of SuccessFailResult(Of TValue)) 方法集合中所有方法的返回值只有一个Result，并且所有评论成功才会继续
    ''' </summary>
    ''' <param name="pPrevResult">前面的执行结果，当结果resultSuccess时才会继续执行pNextHandler集合中所有方法</param>
    ''' <param name="pFailHandler">执行结果不是resultSuccess时才会执行，执行时的参数为最后的执行结果</param>
    ''' <param name="pNextHandler">ParamArray pNextHandler() As System.Func(Of SuccessFailResult(Of TValue))</param>
    ''' <returns></returns>
    Public Shared Function doFuncListWithFailHandler(pPrevResult As SuccessFailResult(Of TValue), _
                                                     pFailHandler As System.Func(Of SuccessFailResult(Of TValue), SuccessFailResult(Of TValue)),
                                                     ParamArray pNextHandler() As System.Func(Of SuccessFailResult(Of TValue))) As SuccessFailResult(Of TValue)
        ' Same as the overloads above but with parameterless handlers; the fail handler's own
        ' return value is discarded.
        Dim pPrevPartResult As SuccessFailResult(Of TValue) = doFuncListBasic(pPrevResult, pNextHandler)

        ' 前面执行结果失败，执行处理失败的委托方法
        If pPrevPartResult.mResult <> EMSuccessFail.resultSuccess AndAlso pFailHandler IsNot Nothing Then
            pFailHandler.Invoke(pPrevPartResult)
        End If
        Return pPrevPartResult
    End Function

    ''' <summary>
    ''' ParamArray pNextHandler() As System.Func(Of SuccessFailResult(Of TValue)) 方法集合中所有方法的返回值只有一个Result，并且所有评论成功才会继续
    ''' </summary>
    ''' <param name="pPrevResult">前面的执行结果，当结果resultSuccess时才会继续执行pNextHandler集合中所有方法</param>
    ''' <param name="pFailHandler">执行结果不是resultSuccess时才会执行，执行时的参数为最后的执行结果</param>
    ''' <param name="pNextHandler">ParamArray pNextHandler() As System.Func(Of SuccessFailResult(Of TValue))</param>
    ''' <returns></returns>
    Public Shared Function doFuncListWithFailHandler(pPrevResult As SuccessFailResult(Of TValue), _
                                                     pFailHandler As System.Action(Of SuccessFailResult(Of TValue)),
                                                     ParamArray pNextHandler() As System.Func(Of SuccessFailResult(Of TValue))) As SuccessFailResult(Of TValue)
        Dim pPrevPartResult As SuccessFailResult(Of TValue) = doFuncListBasic(pPrevResult, pNextHandler)

        ' 前面执行结果失败，执行处理失败的委托方法
        If pPrevPartResult.mResult <> EMSuccessFail.resultSuccess AndAlso pFailHandler IsNot Nothing Then
            pFailHandler.Invoke(pPrevPartResult)
        End If
        Return pPrevPartResult
    End Function
#End Region

#Region "==== XXXThenXX ===="
    ''' <summary>
    ''' 当前面的执行结果失败的时候，不再往下执行
    ''' </summary>
    ''' <param name="pPrevResult">前面的执行结果，当结果resultSuccess时才会执行pSuccessHandler</param>
    ''' <param name="pSuccessHandler">前面的执行结果，当结果resultSuccess时才会执行</param>
    ''' <param name="pFailHandler">前面的执行结果，当结果resultFail时才会执行，目前公共框架不使用msgbox，该参数可以为Nothing</param>
    ''' <returns></returns>
    <Obsolete("使用doFunList*代替")>
    Public Shared Function FuncThenFunc(pPrevResult As SuccessFailResult(Of TValue), pSuccessHandler As System.Func(Of SuccessFailResult(Of TValue)), pFailHandler As System.Func(Of SuccessFailResult(Of TValue))) As SuccessFailResult(Of TValue)
        ' pPrevResult must not be Nothing or reading mResult throws. Success runs the success
        ' handler and returns its result; fail runs the fail handler and returns its result; every
        ' other case, including success with no success handler, returns pPrevResult.
        If pPrevResult.mResult = EMSuccessFail.resultSuccess Then
            If pSuccessHandler IsNot Nothing Then Return pSuccessHandler.Invoke
        ElseIf pPrevResult.mResult = EMSuccessFail.resultFail AndAlso pFailHandler IsNot Nothing Then
            Return pFailHandler.Invoke
        End If

        Return pPrevResult
    End Function

    ''' <summary>
    ''' 当前面的执行结果失败的时候，不再往下执行
    ''' </summary>
    ''' <param name="pPrevResult">前面的执行结果，当结果resultSuccess时才会执行pSuccessHandler</param>
    ''' <param name="pSuccessHandler">前面的执行结果，当结果resultSuccess时才会执行</param>
    ''' <returns></returns>
    <Obsolete("使用doFunList*代替")>
    Public Shared Function FuncThenSuccessFunc(pPrevResult As SuccessFailResult(Of TValue), pSuccessHandler As System.Func(Of SuccessFailResult(Of TValue))) As SuccessFailResult(Of TValue)
        ' Passing Nothing as the fail handler means a fail result comes back unchanged.
        Return FuncThenFunc(pPrevResult, pSuccessHandler, Nothing)
    End Function

    ''' <summary>
    ''' 1. 当前面的执行结果失败的时候，会弹出对话框；2. 会往下执行
    ''' </summary>
    ''' <param name="pPrevResult">前面的执行结果，当结果resultSuccess时才会执行pSuccessHandler</param>
    ''' <param name="pSuccessHandler">前面的执行结果，当结果resultSuccess时才会执行</param>
    ''' <param name="pFailHandler">前面的执行结果，当结果resultFail时才会执行</param>
    ''' <returns></returns>
    <Obsolete("使用doFunList*代替")>
    Public Shared Function FuncThenFuncWithMsgBox(pPrevResult As SuccessFailResult(Of TValue), pSuccessHandler As System.Func(Of SuccessFailResult(Of TValue)), pFailHandler As System.Func(Of SuccessFailResult(Of TValue))) As SuccessFailResult(Of TValue)
        ' Same branching as FuncThenFunc, except that a fail with no fail handler shows the info
        ' in a message box titled with the application title.
        If pPrevResult.mResult = EMSuccessFail.resultSuccess Then
            If pSuccessHandler IsNot Nothing Then Return pSuccessHandler.Invoke
        ElseIf pPrevResult.mResult = EMSuccessFail.resultFail Then
            If pFailHandler IsNot Nothing Then
                Return pFailHandler.Invoke
            ElseIf Not pPrevResult.mMsgShowed Then
                MsgBox(pPrevResult.mInfo, MsgBoxStyle.OkOnly, My.Application.Info.Title)
                ' Setting mMsgShowed means passing the same fail result through again shows no
                ' second message box.
                pPrevResult.mMsgShowed = True
            End If
        End If

        Return pPrevResult
    End Function

    ''' <summary>
    ''' 当前面的执行结果失败的时候，不再往下执行
    ''' </summary>
    ''' <param name="pPrevResult">前面的执行结果，当结果resultSuccess时才会执行pSuccessHandler</param>
    ''' <param name="pSuccessHandler">前面的执行结果，当结果resultSuccess时才会执行</param>
    ''' <returns></returns>
    Public Shared Function FuncThenAct(pPrevResult As SuccessFailResult(Of TValue), pSuccessHandler As System.Action) As SuccessFailResult(Of TValue)
        ' With Nothing as the third argument, overload resolution picks the Action, Action form
        ' because pSuccessHandler is a plain Action.
        Return SuccessFailResult(Of TValue).FuncThenAct(pPrevResult, pSuccessHandler, Nothing)
    End Function

    ''' <summary>
    ''' 当前面的执行结果失败的时候，不再往下执行
    ''' </summary>
    ''' <param name="pPrevResult">前面的执行结果，当结果resultSuccess时才会执行pSuccessHandler</param>
    ''' <param name="pSuccessHandler">前面的执行结果，当结果resultSuccess时才会执行</param>
    ''' <returns></returns>
    Public Shared Function FuncThenAct(pPrevResult As SuccessFailResult(Of TValue), pSuccessHandler As System.Action(Of SuccessFailResult(Of TValue))) As SuccessFailResult(Of TValue)
        ' Nothing for the fail handler selects the overload taking two Action(Of
        ' SuccessFailResult(Of TValue)), so a fail result is returned with no handler run.
        Return FuncThenAct(pPrevResult, pSuccessHandler, Nothing)
    End Function

    ''' <summary>
    ''' 当前面的执行结果失败的时候，不再往下执行
    ''' </summary>
    ''' <param name="pPrevResult">前面的执行结果，当结果resultSuccess时才会执行pSuccessHandler</param>
    ''' <param name="pSuccessHandler">前面的执行结果，当结果resultSuccess时才会执行</param>
    ''' <param name="pFailHandler">前面的执行结果，当结果resultFail时才会执行</param>
    ''' <returns></returns>
    Public Shared Function FuncThenAct(pPrevResult As SuccessFailResult(Of TValue), pSuccessHandler As System.Action, pFailHandler As System.Action) As SuccessFailResult(Of TValue)
        ' pPrevResult is returned in every case, whatever the handlers do, and do-nothing runs
        ' neither handler.
        If pPrevResult.mResult = EMSuccessFail.resultSuccess Then
            If pSuccessHandler IsNot Nothing Then pSuccessHandler.Invoke()
        ElseIf pPrevResult.mResult = EMSuccessFail.resultFail AndAlso pFailHandler IsNot Nothing Then
            pFailHandler.Invoke()
        End If

        Return pPrevResult
    End Function

    ''' <summary>
    ''' 当前面的执行结果失败的时候，不再往下执行
    ''' </summary>
    ''' <param name="pPrevResult">前面的执行结果，当结果resultSuccess时才会执行pSuccessHandler</param>
    ''' <param name="pSuccessHandler">前面的执行结果，当结果resultSuccess时才会执行</param>
    ''' <param name="pFailHandler">前面的执行结果，当结果resultFail时才会执行</param>
    ''' <returns></returns>
    Public Shared Function FuncThenAct(pPrevResult As SuccessFailResult(Of TValue), pSuccessHandler As System.Action(Of SuccessFailResult(Of TValue)), pFailHandler As System.Action(Of SuccessFailResult(Of TValue))) As SuccessFailResult(Of TValue)
        If pPrevResult.mResult = EMSuccessFail.resultSuccess Then
            ' Both handlers receive pPrevResult itself, so they can inspect or modify it before it
            ' is returned.
            If pSuccessHandler IsNot Nothing Then pSuccessHandler.Invoke(pPrevResult)
        ElseIf pPrevResult.mResult = EMSuccessFail.resultFail AndAlso pFailHandler IsNot Nothing Then
            pFailHandler.Invoke(pPrevResult)
        End If

        Return pPrevResult
    End Function



    ''' <summary>
    ''' 当前面的执行结果失败的时候，不再往下执行
    ''' </summary>
    ''' <param name="pPrevResult">前面的执行结果，当结果resultSuccess时才会执行pSuccessHandler</param>
    ''' <param name="pSuccessHandler">前面的执行结果，当结果resultSuccess时才会执行</param>
    ''' <param name="pFailHandler">前面的执行结果，当结果resultFail时才会执行</param>
    ''' <returns></returns>
    Public Shared Function FuncThenFunc(Of T1)(pPrevResult As SuccessFailResult(Of TValue), pSuccessHandler As System.Func(Of T1, SuccessFailResult(Of TValue)), pFailHandler As System.Func(Of SuccessFailResult(Of TValue)), pValue1 As T1) As SuccessFailResult(Of TValue)
        ' pValue1 is passed only to the success handler; the fail handler takes no arguments.
        If pPrevResult.mResult = EMSuccessFail.resultSuccess Then
            If pSuccessHandler IsNot Nothing Then Return pSuccessHandler.Invoke(pValue1)
        ElseIf pPrevResult.mResult = EMSuccessFail.resultFail AndAlso pFailHandler IsNot Nothing Then
            Return pFailHandler.Invoke
        End If

        Return pPrevResult
    End Function

    ''' <summary>
    ''' 当前面的执行结果失败的时候，不再往下执行
    ''' </summary>
    ''' <param name="pPrevResult">前面的执行结果，当结果resultSuccess时才会执行pSuccessHandler</param>
    ''' <param name="pSuccessHandler">前面的执行结果，当结果resultSuccess时才会执行</param>
    ''' <param name="pValue1"></param>
    ''' <returns></returns>
    Public Shared Function FuncThenFunc(Of T1)(pPrevResult As SuccessFailResult(Of TValue), pSuccessHandler As System.Func(Of T1, SuccessFailResult(Of TValue)), pValue1 As T1) As SuccessFailResult(Of TValue)
        Return FuncThenFunc(Of T1)(pPrevResult, pSuccessHandler, Nothing, pValue1)
    End Function

    ''' <summary>
    ''' 1. 当前面的执行结果失败的时候，会弹出对话框；2. 会往下执行
    ''' </summary>
    ''' <param name="pPrevResult">前面的执行结果，当结果resultSuccess时才会执行pSuccessHandler</param>
    ''' <param name="pSuccessHandler">前面的执行结果，当结果resultSuccess时才会执行</param>
    ''' <param name="pFailHandler">前面的执行结果，当结果resultFail时才会执行</param>
    ''' <returns></returns>
    Public Shared Function FuncThenFuncWithValueAndMsgBox(Of T1)(pPrevResult As SuccessFailResult(Of TValue), pSuccessHandler As System.Func(Of T1, SuccessFailResult(Of TValue)), pFailHandler As System.Func(Of SuccessFailResult(Of TValue)), pValue1 As T1) As SuccessFailResult(Of TValue)
        ' Combines the value-passing success handler with the once-only message box of
        ' FuncThenFuncWithMsgBox.
        If pPrevResult.mResult = EMSuccessFail.resultSuccess Then
            If pSuccessHandler IsNot Nothing Then Return pSuccessHandler.Invoke(pValue1)
        ElseIf pPrevResult.mResult = EMSuccessFail.resultFail Then
            If pFailHandler IsNot Nothing Then
                Return pFailHandler.Invoke
            ElseIf Not pPrevResult.mMsgShowed Then
                MsgBox(pPrevResult.mInfo, MsgBoxStyle.OkOnly, My.Application.Info.Title)
                pPrevResult.mMsgShowed = True
            End If
        End If

        Return pPrevResult
    End Function


    ''' <summary>
    ''' 当前面的执行结果失败的时候，不再往下执行
    ''' </summary>
    ''' <param name="pPrevResult">前面的执行结果，当结果resultSuccess时才会执行pSuccessHandler</param>
    ''' <param name="pSuccessHandler">前面的执行结果，当结果resultSuccess时才会执行</param>
    ''' <param name="pFailHandler">前面的执行结果，当结果resultFail时才会执行</param>
    ''' <returns></returns>
    Public Shared Function FuncThenActWithValue(Of T1)(pPrevResult As SuccessFailResult(Of TValue), pSuccessHandler As System.Action(Of T1), pFailHandler As System.Action, pValue1 As T1) As SuccessFailResult(Of TValue)
        ' Action form of the value-passing variant; pPrevResult is returned whatever the handlers
        ' do.
        If pPrevResult.mResult = EMSuccessFail.resultSuccess Then
            If pSuccessHandler IsNot Nothing Then pSuccessHandler.Invoke(pValue1)
        ElseIf pPrevResult.mResult = EMSuccessFail.resultFail AndAlso pFailHandler IsNot Nothing Then
            pFailHandler.Invoke()
        End If

        Return pPrevResult
    End Function

    ''' <summary>
    ''' 返回第一个失败的结果
    ''' </summary>
    ''' <param name="pResultArray"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function filtrateFailResult(ParamArray pResultArray() As SuccessFailResult(Of TValue)) As SuccessFailResult(Of TValue)
        ' A Nothing or empty argument list returns the shared do-nothing instance.
        If pResultArray Is Nothing OrElse pResultArray.Length <= 0 Then
            Return mDoNothingResult
        End If

        For Each iResult In pResultArray
            ' Returns the first fail in argument order; a Nothing element throws when its mResult
            ' is read.
            If iResult.mResult = EMSuccessFail.resultFail Then Return iResult
        Next
        ' With no fail found, the shared success instance is returned even when every element was
        ' do-nothing. Example: (success, do-nothing) gives mSuccessResult, not either argument.
        Return mSuccessResult
    End Function
#End Region

#Region "==== SuccessFailResult 常用方法 ===="
    ''' <summary>
    ''' 可以显式转换为SuccessFailResult(Of TValue)
    ''' </summary>
    ''' <param name="v"></param>
    ''' <returns></returns>
    Public Overloads Shared Narrowing Operator CType(v As SuccessFailResult) As SuccessFailResult(Of TValue)
        ' Narrowing, so code under Option Strict needs an explicit CType. The non-generic result's
        ' toSuccessFailResult(Of TValue) is called with Nothing as the value; a Nothing v throws.
        Return v.toSuccessFailResult(Of TValue)(Nothing)
    End Operator

    ''' <summary>
    ''' Widening, so it converts implicitly; it goes through toSuccessFailResult, which does not
    ''' carry the typed value.
    ''' </summary>
    Public Overloads Shared Widening Operator CType(v As SuccessFailResult(Of TValue)) As SuccessFailResult
        Return v.toSuccessFailResult
    End Operator

    ''' <summary>
    ''' 产生一个操作结果，结果类型为DoNothing并且提供操作结果信息
    ''' </summary>
    ''' <param name="pInfo">操作结果信息</param>
    ''' <returns>SuccessFailResult对象</returns>
    Public Shared Function createDoNothingResult(pInfo As String) As SuccessFailResult(Of TValue)
        ' createDoNothingResult and createDoNothing build identical new instances; unlike
        ' mDoNothingResult they never hand out a shared object.
        Return New SuccessFailResult(Of TValue)(EMSuccessFail.resultDoNothing, pInfo)
    End Function

    Public Shared Function createDoNothing(pInfo As String) As SuccessFailResult(Of TValue)
        Return New SuccessFailResult(Of TValue)(EMSuccessFail.resultDoNothing, pInfo)
    End Function

    Public Shared Function createDoNothing(pValue As TValue, pInfo As String) As SuccessFailResult(Of TValue)
        Return New SuccessFailResult(Of TValue)(EMSuccessFail.resultDoNothing, pInfo, pValue)
    End Function

    ''' <summary>
    ''' 产生一个操作结果，结果类型为Failed并且提供操作结果信息
    ''' </summary>
    ''' <param name="pInfo">操作结果信息：出错原因等</param>
    ''' <returns>SuccessFailResult对象</returns>
    Public Shared Function createFailResult(pInfo As String) As SuccessFailResult(Of TValue)
        Return New SuccessFailResult(Of TValue)(EMSuccessFail.resultFail, pInfo)
    End Function

    Public Shared Function createFail(pInfo As String) As SuccessFailResult(Of TValue)
        Return New SuccessFailResult(Of TValue)(EMSuccessFail.resultFail, pInfo)
    End Function

    ''' <summary>
    ''' 根据传入的pException产生一个相应的SuccessFailResult对象
    ''' </summary>
    ''' <param name="pException">系统异常</param>
    ''' <returns>SuccessFailResult对象</returns>
    Public Shared Function createFailResult(pException As System.Exception) As SuccessFailResult(Of TValue)
        ' A Nothing exception yields the shared fail instance rather than a new object, so its
        ' info is empty.
        If pException Is Nothing Then Return mFailResult
        ' The exception's Message becomes the info and the exception object itself is kept on the
        ' result.
        Return New SuccessFailResult(Of TValue)(EMSuccessFail.resultFail, pException.Message) With {.mException = pException}
    End Function

    Public Shared Function createFail(pException As System.Exception) As SuccessFailResult(Of TValue)
        If pException Is Nothing Then Return mFailResult
        Return New SuccessFailResult(Of TValue)(EMSuccessFail.resultFail, pException.Message) With {.mException = pException}
    End Function

    ''' <summary>
    ''' 将pInfo与pException.Message连成一个字符串作为失败结果信息
    ''' </summary>
    ''' <param name="pInfo"></param>
    ''' <param name="pException"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function createFailResult(pInfo As String, pException As System.Exception) As SuccessFailResult(Of TValue)
        ' Delegates to createFailResultAutoConcat; createFail below does the same.
        Return createFailResultAutoConcat(pInfo, pException)
    End Function

    Public Shared Function createFail(pInfo As String, pException As System.Exception) As SuccessFailResult(Of TValue)
        Return createFailResultAutoConcat(pInfo, pException)
    End Function


    ''' <summary>
    ''' 更加友好的方式，将pException.Message自动连成一个字符串
    ''' </summary>
    ''' <param name="pInfo"></param>
    ''' <param name="pException"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function createFailResultAutoConcat(pInfo As String, pException As System.Exception) As SuccessFailResult(Of TValue)
        If pException IsNot Nothing Then
            ' Example: pInfo "Save" with a message "Disk full" gives "Save:Disk full"; a Nothing
            ' pInfo gives ":Disk full", since & treats Nothing as an empty string.
            Return New SuccessFailResult(Of TValue)(EMSuccessFail.resultFail, pInfo & ":" & pException.Message) With {.mException = pException}
        End If
        ' Without an exception the info is pInfo alone, with no colon added.
        Return createFailResult(pInfo)
    End Function


    Public Shared Function createSuccessResult(pValue As TValue) As SuccessFailResult(Of TValue)
        ' The result is success carrying pValue; info is not set here.
        Return New SuccessFailResult(Of TValue)(EMSuccessFail.resultSuccess, pValue)
    End Function

    Public Shared Function createSuccess(pValue As TValue) As SuccessFailResult(Of TValue)
        Return New SuccessFailResult(Of TValue)(EMSuccessFail.resultSuccess, pValue)
    End Function
    Public Shared Function createSuccessResult(pValue As TValue, pNext As EMNextStep) As SuccessFailResult(Of TValue)
        ' The status is applied through the With block after the success constructor has set the
        ' value.
        Return New SuccessFailResult(Of TValue)(EMSuccessFail.resultSuccess, pValue) With {.mStatus = pNext}
    End Function

    Public Shared Function createSuccess(pValue As TValue, pNext As EMNextStep) As SuccessFailResult(Of TValue)
        Return New SuccessFailResult(Of TValue)(EMSuccessFail.resultSuccess, pValue) With {.mStatus = pNext}
    End Function


    ''' <summary>
    ''' Copies result, info, status and exception into a new non-generic result; the typed value and
    ''' the shown-message flag are not carried over.
    ''' </summary>
    Public Function toSuccessFailResult() As SuccessFailResult
        Return New SuccessFailResult(mResult, mInfo) With {.mStatus = mStatus, .mException = mException}
    End Function

    Public Function toSuccessFailResult(Of TValue2)(pValue As TValue2) As SuccessFailResult(Of TValue2)
        ' Builds a result for another value type: outcome, info, status and exception are copied
        ' and pValue replaces the value, so this can change TValue.
        Return New SuccessFailResult(Of TValue2)(mResult, mInfo, pValue) With {.mStatus = Me.mStatus, .mException = Me.mException}
    End Function


    Public Function toYesNoResult() As YesNoResult
        Dim pResult = New YesNoResult With {.mInfo = mInfo, .mStatus = mStatus, .mException = Me.mException}
        ' resultFail maps to resultNo, resultSuccess to resultYes, and anything else, such as
        ' resultDoNothing, to resultUnknown.
        Select Case mResult
            Case EMSuccessFail.resultFail
                pResult.mResult = EMYesNo.resultNo
            Case EMSuccessFail.resultSuccess
                pResult.mResult = EMYesNo.resultYes
            Case Else
                pResult.mResult = EMYesNo.resultUnknown
        End Select
        Return pResult.getSelf
    End Function

    Public Function toYesNoResultWithValue() As YesNoResult(Of TValue)
        ' Same mapping as toYesNoResult, with the typed value copied as well.
        Dim pResult = New YesNoResult(Of TValue) With {.mInfo = mInfo, .mStatus = mStatus, .mValue = mValue, .mException = Me.mException}
        Select Case mResult
            Case EMSuccessFail.resultFail
                pResult.mResult = EMYesNo.resultNo
            Case EMSuccessFail.resultSuccess
                pResult.mResult = EMYesNo.resultYes
            Case Else
                pResult.mResult = EMYesNo.resultUnknown
        End Select
        Return pResult.getSelf
    End Function

    Public Function toOKCancelResult() As OKCancelResult
        Dim pResult = New OKCancelResult With {.mInfo = mInfo, .mStatus = mStatus, .mException = Me.mException}
        ' resultFail maps to resultCancel, resultSuccess to resultOK, and anything else, such as
        ' resultDoNothing, to resultLater.
        Select Case mResult
            Case EMSuccessFail.resultFail
                pResult.mResult = EMOKCancel.resultCancel
            Case EMSuccessFail.resultSuccess
                pResult.mResult = EMOKCancel.resultOK
            Case Else
                pResult.mResult = EMOKCancel.resultLater
        End Select
        Return pResult.getSelf
    End Function

    Public Function toOKCancelResultWithValue() As OKCancelResult(Of TValue)
        ' Same mapping as toOKCancelResult, with the typed value copied as well.
        Dim pResult = New OKCancelResult(Of TValue) With {.mInfo = mInfo, .mStatus = mStatus, .mValue = mValue, .mException = Me.mException}
        Select Case mResult
            Case EMSuccessFail.resultFail
                pResult.mResult = EMOKCancel.resultCancel
            Case EMSuccessFail.resultSuccess
                pResult.mResult = EMOKCancel.resultOK
            Case Else
                pResult.mResult = EMOKCancel.resultLater
        End Select
        Return pResult.getSelf
    End Function

    Public Function toNextStepEndResult() As NextStepResult
        ' Outcome and info go through the NextStepResult factory; the exception is copied
        ' afterwards, while status and value are not passed on.
        Dim pResult = NextStepResult.createEndResult(Me.mResult, Me.mInfo)
        pResult.mException = Me.mException
        Return pResult.getSelf
    End Function

    Public Function toNextStepContinueResult() As NextStepResult
        Dim pResult = NextStepResult.createContinueResult(Me.mResult, Me.mInfo)
        pResult.mException = Me.mException
        Return pResult.getSelf
    End Function

    Public Function toProcessEndValueResult() As NextStepResult(Of TValue)
        ' Marks the process as ended through EMEndContinue.resultEnd while carrying outcome, value
        ' and info; status is not passed to this constructor.
        Return New NextStepResult(Of TValue)(EMEndContinue.resultEnd, mResult, mValue, mInfo) With {.mException = Me.mException}
    End Function

    Public Function toProcessContinueValueResult() As NextStepResult(Of TValue)
        ' Same as the end variant but with EMEndContinue.resultContinue.
        Return New NextStepResult(Of TValue)(EMEndContinue.resultContinue, mResult, mValue, mInfo) With {.mException = Me.mException}
    End Function

    Public Function toHandleResult() As HandleResult
        Dim pResult = New HandleResult With {.mException = mException, .mStatus = mStatus, .mInfo = mInfo}
        ' resultFail maps to handleFail, resultSuccess to handleOK, and anything else, such as
        ' resultDoNothing, to handleCancel.
        Select Case mResult
            Case EMSuccessFail.resultFail
                pResult.mResult = EMHandleResult.handleFail
            Case EMSuccessFail.resultSuccess
                pResult.mResult = EMHandleResult.handleOK
            Case Else
                pResult.mResult = EMHandleResult.handleCancel
        End Select
        Return pResult.getSelf
    End Function
#End Region
End Class
