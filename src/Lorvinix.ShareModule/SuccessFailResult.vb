' Provides the Int32-valued success, fail or do-nothing result type, plus static helpers that run
' chains of result-returning delegates and stop at the first unwanted outcome. The doFuncList*
' variants either gate on a previous result or start from the shared do-nothing result. Their
' handlers take a fixed value, no argument, or the result of the handler before. WhenNotFailed
' chains stop only on resultFail; the other chains stop on anything but resultSuccess, with
' optional success or fail callbacks run afterwards. FuncThenFunc and FuncThenAct branch once on
' an existing result, and the filtrate* functions collapse many results into one.
Imports Lorvinix.Contracts.ShareV1
''' <summary>
''' 成功或失败的结果，供逐步返回
''' </summary>
<Serializable()>
<Newtonsoft.Json.JsonObjectAttribute(Newtonsoft.Json.MemberSerialization.OptIn)>
Public Class SuccessFailResult
    Inherits SuccessFailResult(Of Int32)
    ''' <summary>
    ''' Shared success instance handed out by mSuccess and rebuilt there when it is found changed,
    ''' so it is not read directly.
    ''' </summary>
    Private Shared _SuccessResult As New SuccessFailResult(EMSuccessFail.resultSuccess, String.Empty)
    ''' <summary>
    ''' Shared fail instance behind mFail and mFailResult; it is replaced on read in the same way as
    ''' the success instance.
    ''' </summary>
    Private Shared _FailResult As New SuccessFailResult(EMSuccessFail.resultFail, String.Empty)
    ''' <summary>
    ''' Shared do-nothing instance behind mDoNothing; the chain helpers return it for a Nothing
    ''' previous result or an empty handler list.
    ''' </summary>
    Private Shared _DoNothingResult As New SuccessFailResult(EMSuccessFail.resultDoNothing, String.Empty)

    Public Sub New()
        MyBase.New()
    End Sub
    Public Sub New(pResult As EMSuccessFail)
        MyBase.New(pResult)
    End Sub
    Public Sub New(pResult As EMSuccessFail, pInfo As String)
        MyBase.New(pResult, pInfo)
    End Sub
    Public Function getSelf() As SuccessFailResult
        Return Me
    End Function
    ''' <summary>
    ''' Runs the handlers in order with the same pValue, but only when pPrevResult is a success. A
    ''' previous result that is not a success is returned untouched and no handler runs. Nothing
    ''' handlers are skipped, so if all are Nothing, pPrevResult comes back. Example: previous
    ''' Success and handlers returning Success, Fail, Success give the Fail, and the third handler
    ''' never runs.
    ''' </summary>
    Public Shared Function doFuncListWithValue(Of T)(pPrevResult As SuccessFailResult, pValue As T, ParamArray pNextHandler() As Func(Of T, SuccessFailResult)) As SuccessFailResult
        ' A missing previous result yields the shared do-nothing instance rather than an
        ' exception.
        If (pPrevResult Is Nothing) Then
            Return SuccessFailResult.mDoNothingResult()
        End If
        If (pPrevResult.mResult = EMSuccessFail.resultSuccess) Then
            If (pNextHandler IsNot Nothing AndAlso pNextHandler.Length > 0) Then
                ' Seeding with pPrevResult means a list of only Nothing entries returns the
                ' previous success itself.
                Dim lRet = pPrevResult
                For i = 0 To pNextHandler.Length - 1
                    Dim lFunc As Func(Of T, SuccessFailResult) = pNextHandler(i)
                    If (lFunc IsNot Nothing) Then
                        ' Each handler must return a non-Nothing result, because its mResult is
                        ' read on the next line.
                        lRet = lFunc(pValue)
                        ' DoNothing counts as a stop here, as Fail does, because the test is for
                        ' anything other than success.
                        If (lRet.mResult <> EMSuccessFail.resultSuccess) Then
                            Return lRet
                        End If
                    End If
                Next
                Return lRet
            End If
        End If
        Return pPrevResult
    End Function
    Public Shared Function doFuncListWithFailHandler(Of T)(pPrevResult As SuccessFailResult, pValue As T, pFailHandler As Func(Of SuccessFailResult, SuccessFailResult), ParamArray pNextHandler() As Func(Of T, SuccessFailResult)) As SuccessFailResult
        ' The fail handler runs only after the whole chain has finished and on its final result.
        ' Whatever the handler returns is not used; the chain's result is what goes back to the
        ' caller.
        Dim lRet As SuccessFailResult = SuccessFailResult.doFuncListWithValue(Of T)(pPrevResult, pValue, pNextHandler)
        If (lRet.mResult <> EMSuccessFail.resultSuccess AndAlso pFailHandler IsNot Nothing) Then
            pFailHandler(lRet)
        End If
        Return lRet
    End Function

    ''' <summary>
    ''' Same flow as the Func overload, but the fail callback is an Action that only observes the
    ''' result.
    ''' </summary>
    Public Shared Function doFuncListWithFailHandler(Of T)(pPrevResult As SuccessFailResult, pValue As T, pFailHandler As Action(Of SuccessFailResult), ParamArray pNextHandler() As Func(Of T, SuccessFailResult)) As SuccessFailResult
        Dim lRet As SuccessFailResult = SuccessFailResult.doFuncListWithValue(Of T)(pPrevResult, pValue, pNextHandler)
        If (lRet.mResult <> EMSuccessFail.resultSuccess AndAlso pFailHandler IsNot Nothing) Then
            pFailHandler(lRet)
        End If
        Return lRet
    End Function

    ''' <summary>
    ''' Exactly one of the two callbacks runs, chosen by whether the chain's final result is a
    ''' success. A previous result that was not a success also reaches the fail callback, because
    ''' the chain returns it unchanged.
    ''' </summary>
    Public Shared Function doFuncListWithSuccessFailHandler(Of T)(pPrevResult As SuccessFailResult, pValue As T, pSuccessHandler As Action(Of SuccessFailResult), pFailHandler As Action(Of SuccessFailResult), ParamArray pNextHandler() As Func(Of T, SuccessFailResult)) As SuccessFailResult
        Dim lRet As SuccessFailResult = SuccessFailResult.doFuncListWithValue(Of T)(pPrevResult, pValue, pNextHandler)
        If (lRet.mResult = EMSuccessFail.resultSuccess) Then
            If (pSuccessHandler IsNot Nothing) Then
                pSuccessHandler(lRet)
            End If
        Else
            If (pFailHandler IsNot Nothing) Then
                pFailHandler(lRet)
            End If
        End If
        Return lRet
    End Function

    ''' <summary>
    ''' Same gating as doFuncListWithValue, but handlers take no argument. With a Nothing previous
    ''' result it returns the shared do-nothing result, and with a non-success one it returns that
    ''' result without running anything.
    ''' </summary>
    Public Shared Function doFuncListBasic(pPrevResult As SuccessFailResult, ParamArray pNextHandler() As Func(Of SuccessFailResult)) As SuccessFailResult
        If pPrevResult Is Nothing Then
            Return SuccessFailResult.mDoNothingResult()
        End If
        If (pPrevResult.mResult = EMSuccessFail.resultSuccess) Then
            If (pNextHandler IsNot Nothing AndAlso pNextHandler.Length > 0) Then
                Dim lRet = pPrevResult
                For i = 0 To pNextHandler.Length - 1
                    Dim lFunc As Func(Of SuccessFailResult) = pNextHandler(i)
                    If (lFunc IsNot Nothing) Then
                        lRet = lFunc()
                        If (lRet.mResult <> EMSuccessFail.resultSuccess) Then
                            Return lRet
                        End If
                    End If
                Next
                Return lRet
            End If
        End If
        Return pPrevResult
    End Function
    ''' <summary>
    ''' Runs the argument-less chain and then passes any non-success outcome, including DoNothing,
    ''' to the fail action.
    ''' </summary>
    Public Shared Function doFuncListWithFailHandler(pPrevResult As SuccessFailResult, pFailHandler As Action(Of SuccessFailResult), ParamArray pNextHandler() As Func(Of SuccessFailResult)) As SuccessFailResult
        Dim lRet As SuccessFailResult = doFuncListBasic(pPrevResult, pNextHandler)
        If (lRet.mResult <> EMSuccessFail.resultSuccess AndAlso pFailHandler IsNot Nothing) Then
            pFailHandler(lRet)
        End If
        Return lRet
    End Function
    ''' <summary>
    ''' Runs the argument-less chain, then calls the success or fail action with the final result.
    ''' </summary>
    Public Shared Function doFuncListWithSuccessFailHandler(pPrevResult As SuccessFailResult, pSuccessHandler As Action(Of SuccessFailResult), pFailHandler As Action(Of SuccessFailResult), ParamArray pNextHandler() As Func(Of SuccessFailResult)) As SuccessFailResult
        Dim lRet As SuccessFailResult = doFuncListBasic(pPrevResult, pNextHandler)
        If (lRet.mResult = EMSuccessFail.resultSuccess) Then
            If (pSuccessHandler IsNot Nothing) Then
                pSuccessHandler(lRet)
            End If
        Else
            If (pFailHandler IsNot Nothing) Then
                pFailHandler(lRet)
            End If
        End If
        Return lRet
    End Function

    ''' <summary>
    ''' Threads results through the handlers: the first receives pPrevResult, and each later one
    ''' receives the result of the last handler that ran. Nothing entries are skipped without
    ''' breaking the thread. The chain stops at the first non-success.
    ''' </summary>
    Public Shared Function doFuncListBasic(pPrevResult As SuccessFailResult, ParamArray pNextHandler() As Func(Of SuccessFailResult, SuccessFailResult)) As SuccessFailResult
        If (pPrevResult Is Nothing) Then
            Return SuccessFailResult.mDoNothingResult()
        End If
        If (pPrevResult.mResult = EMSuccessFail.resultSuccess) Then
            If (pNextHandler IsNot Nothing AndAlso pNextHandler.Length > 0) Then
                Dim lRet = pPrevResult
                For i = 0 To pNextHandler.Length - 1
                    Dim lFunc As Func(Of SuccessFailResult, SuccessFailResult) = pNextHandler(i)
                    If (lFunc IsNot Nothing) Then
                        ' Feeding lRet back in lets a handler read the previous step's info,
                        ' status or value.
                        lRet = lFunc(lRet)
                        If (lRet.mResult <> EMSuccessFail.resultSuccess) Then
                            Return lRet
                        End If
                    End If
                Next
                Return lRet
            End If
        End If
        Return pPrevResult
    End Function
    ''' <summary>
    ''' The fail function's return value is ignored; the result of the threaded chain is returned
    ''' either way.
    ''' </summary>
    Public Shared Function doFuncListWithFailHandler(pPrevResult As SuccessFailResult, pFailHandler As Func(Of SuccessFailResult, SuccessFailResult), ParamArray pNextHandler() As Func(Of SuccessFailResult, SuccessFailResult)) As SuccessFailResult
        Dim lRet As SuccessFailResult = doFuncListBasic(pPrevResult, pNextHandler)
        If (lRet.mResult <> EMSuccessFail.resultSuccess AndAlso pFailHandler IsNot Nothing) Then
            pFailHandler(lRet)
        End If
        Return lRet
    End Function
    ''' <summary>
    ''' Unlike the gated variants there is no previous result; the chain starts from the shared
    ''' do-nothing instance. Only resultFail stops it, so a DoNothing from one handler lets the next
    ''' run. Example: handlers returning Success then DoNothing end with DoNothing, and that
    ''' DoNothing is what the success callback receives.
    ''' </summary>
    Public Shared Function doFuncListWhenNotFailed(pSuccessHandler As Action(Of SuccessFailResult), pFailHandler As Action(Of SuccessFailResult), ParamArray pHandlerList() As Func(Of SuccessFailResult)) As SuccessFailResult

        ' An empty or Nothing list returns do-nothing without calling either callback.
        If pHandlerList Is Nothing OrElse pHandlerList.Count <= 0 Then
            Return SuccessFailResult.mDoNothingResult()
        End If
        ' If every entry is Nothing, this shared do-nothing instance is what reaches the success
        ' callback and the caller.
        Dim lResult As SuccessFailResult = SuccessFailResult.mDoNothing()
        For i = 0 To pHandlerList.Length - 1
            Dim lHandler = pHandlerList(i)
            If lHandler IsNot Nothing Then
                lResult = lHandler()
                If (lResult.mResult = EMSuccessFail.resultFail) Then
                    If pFailHandler IsNot Nothing Then
                        pFailHandler(lResult)
                    End If
                    Return lResult
                End If
            End If
        Next
        ' Reached whenever no handler failed, so the success callback may receive a DoNothing
        ' result.
        If pSuccessHandler IsNot Nothing Then
            pSuccessHandler(lResult)
        End If
        Return lResult
    End Function

    ''' <summary>
    ''' Same as doFuncListWhenNotFailed, except any non-success result, including DoNothing, stops
    ''' the chain and goes to the fail callback.
    ''' </summary>
    Public Shared Function doFuncListWhenSuccess(pSuccessHandler As Action(Of SuccessFailResult), pFailHandler As Action(Of SuccessFailResult), ParamArray pHandlerList() As Func(Of SuccessFailResult)) As SuccessFailResult

        If pHandlerList Is Nothing OrElse pHandlerList.Count <= 0 Then
            Return SuccessFailResult.mDoNothingResult()
        End If
        Dim lResult As SuccessFailResult = SuccessFailResult.mDoNothing()
        For i = 0 To pHandlerList.Length - 1
            Dim lHandler = pHandlerList(i)
            If lHandler IsNot Nothing Then
                lResult = lHandler()
                If (lResult.mResult <> EMSuccessFail.resultSuccess) Then
                    If pFailHandler IsNot Nothing Then
                        pFailHandler(lResult)
                    End If
                    Return lResult
                End If
            End If
        Next
        If pSuccessHandler IsNot Nothing Then
            pSuccessHandler(lResult)
        End If
        Return lResult
    End Function

    ''' <summary>
    ''' Threaded form of doFuncListWhenNotFailed: the first handler receives the shared do-nothing
    ''' instance, and each later one receives the previous result. Only resultFail stops the chain.
    ''' </summary>
    Public Shared Function doFuncListWhenNotFailed(pSuccessHandler As Action(Of SuccessFailResult), pFailHandler As Action(Of SuccessFailResult), ParamArray pHandlerList() As Func(Of SuccessFailResult, SuccessFailResult)) As SuccessFailResult

        If pHandlerList Is Nothing OrElse pHandlerList.Count <= 0 Then
            Return SuccessFailResult.mDoNothingResult()
        End If
        Dim lResult As SuccessFailResult = SuccessFailResult.mDoNothing()
        For i = 0 To pHandlerList.Length - 1
            Dim lHandler = pHandlerList(i)
            If lHandler IsNot Nothing Then
                ' Handlers receive the shared instance on the first call, so anything they write
                ' to it is seen by later users of mDoNothing.
                lResult = lHandler(lResult)
                If (lResult.mResult = EMSuccessFail.resultFail) Then
                    If pFailHandler IsNot Nothing Then
                        pFailHandler(lResult)
                    End If
                    Return lResult
                End If
            End If
        Next
        If pSuccessHandler IsNot Nothing Then
            pSuccessHandler(lResult)
        End If
        Return lResult
    End Function

    ''' <summary>
    ''' Threaded form that stops on the first non-success; the first handler is given the shared
    ''' do-nothing instance as its input.
    ''' </summary>
    Public Shared Function doFuncListWhenSuccess(pSuccessHandler As Action(Of SuccessFailResult), pFailHandler As Action(Of SuccessFailResult), ParamArray pHandlerList() As Func(Of SuccessFailResult, SuccessFailResult)) As SuccessFailResult

        If pHandlerList Is Nothing OrElse pHandlerList.Count <= 0 Then
            Return SuccessFailResult.mDoNothingResult()
        End If
        Dim lResult As SuccessFailResult = SuccessFailResult.mDoNothing()
        For i = 0 To pHandlerList.Length - 1
            Dim lHandler = pHandlerList(i)
            If lHandler IsNot Nothing Then
                lResult = lHandler(lResult)
                If (lResult.mResult <> EMSuccessFail.resultSuccess) Then
                    If pFailHandler IsNot Nothing Then
                        pFailHandler(lResult)
                    End If
                    Return lResult
                End If
            End If
        Next
        If pSuccessHandler IsNot Nothing Then
            pSuccessHandler(lResult)
        End If
        Return lResult
    End Function
    ''' <summary>
    ''' 执行返回SuccessFailResult的函数，遇到第一个返回失败的函数后，后续函数不再执行
    ''' </summary>
    Public Shared Function doFuncListSimpleWhenNotFailed(ParamArray pNextHandler() As Func(Of SuccessFailResult)) As SuccessFailResult
        ' With no usable handlers the result is the shared do-nothing instance.
        If pNextHandler IsNot Nothing AndAlso pNextHandler.Length > 0 Then
            Dim lRet As SuccessFailResult = SuccessFailResult.mDoNothingResult()
            For i = 0 To pNextHandler.Length - 1
                Dim lFunc As Func(Of SuccessFailResult) = pNextHandler(i)
                If (lFunc IsNot Nothing) Then
                    lRet = lFunc()
                    ' Only resultFail stops the loop, so the returned value is whatever the last
                    ' non-Nothing handler produced. Example: Success then DoNothing returns
                    ' DoNothing.
                    If (lRet.mResult = EMSuccessFail.resultFail) Then
                        Return lRet
                    End If
                End If
            Next
            Return lRet
        End If
        Return SuccessFailResult.mDoNothingResult()

    End Function
    ''' <summary>
    ''' 执行返回SuccessFailResult的函数，遇到第一个返回失败的函数后，后续函数不再执行
    ''' </summary>
    Public Shared Function doFuncListSimpleWhenNotFailed(ParamArray pNextHandler() As Func(Of SuccessFailResult, SuccessFailResult)) As SuccessFailResult
        If pNextHandler IsNot Nothing AndAlso pNextHandler.Length > 0 Then
            ' Seeds the thread with do-nothing, so the first handler's input is never Nothing.
            Dim lRet As SuccessFailResult = SuccessFailResult.mDoNothingResult()
            For i = 0 To pNextHandler.Length - 1
                Dim lFunc As Func(Of SuccessFailResult, SuccessFailResult) = pNextHandler(i)
                If (lFunc IsNot Nothing) Then
                    lRet = lFunc(lRet)
                    If (lRet.mResult = EMSuccessFail.resultFail) Then
                        Return lRet
                    End If
                End If
            Next
            Return lRet
        End If
        Return SuccessFailResult.mDoNothingResult()

    End Function
    ''' <summary>
    ''' 执行返回SuccessFailResult的函数，遇到第一个返回非成功结果的函数后，后续函数不再执行
    ''' </summary>
    Public Shared Function doFuncListSimpleWhenSuccess(ParamArray pNextHandler() As Func(Of SuccessFailResult)) As SuccessFailResult
        ' Returns the first non-success result. If every handler succeeds, it returns the last
        ' success.
        If pNextHandler IsNot Nothing AndAlso pNextHandler.Length > 0 Then
            Dim lRet As SuccessFailResult = SuccessFailResult.mDoNothingResult()
            For i = 0 To pNextHandler.Length - 1
                Dim lFunc As Func(Of SuccessFailResult) = pNextHandler(i)
                If (lFunc IsNot Nothing) Then
                    lRet = lFunc()
                    If (lRet.mResult <> EMSuccessFail.resultSuccess) Then
                        Return lRet
                    End If
                End If
            Next
            Return lRet
        End If
        Return SuccessFailResult.mDoNothingResult()

    End Function
    ''' <summary>
    ''' 执行返回SuccessFailResult的函数，遇到第一个返回非成功结果的函数后，后续函数不再执行
    ''' </summary>
    Public Shared Function doFuncListSimpleWhenSuccess(ParamArray pNextHandler() As Func(Of SuccessFailResult, SuccessFailResult)) As SuccessFailResult
        ' Threaded variant: each handler gets the result of the previous one, and the first gets
        ' the shared do-nothing instance.
        If pNextHandler IsNot Nothing AndAlso pNextHandler.Length > 0 Then
            Dim lRet As SuccessFailResult = SuccessFailResult.mDoNothingResult()
            For i = 0 To pNextHandler.Length - 1
                Dim lFunc As Func(Of SuccessFailResult, SuccessFailResult) = pNextHandler(i)
                If (lFunc IsNot Nothing) Then
                    lRet = lFunc(lRet)
                    If (lRet.mResult <> EMSuccessFail.resultSuccess) Then
                        Return lRet
                    End If
                End If
            Next
            Return lRet
        End If
        Return SuccessFailResult.mDoNothingResult()

    End Function
    ''' <summary>
    ''' pPrevResult must not be Nothing, because mResult is read at once. On success, the success
    ''' handler's result is returned, unless it is not a success and a fail handler exists; then the
    ''' fail handler's result replaces it. On non-success, the fail handler's result is returned
    ''' when one is given, otherwise pPrevResult is returned.
    ''' </summary>
    Public Shared Function FuncThenFunc(pPrevResult As SuccessFailResult, pSuccessHandler As Func(Of SuccessFailResult), pFailHandler As Func(Of SuccessFailResult)) As SuccessFailResult
        If (pPrevResult.mResult = EMSuccessFail.resultSuccess) Then
            If pSuccessHandler IsNot Nothing Then
                Dim tSuccessFailResult As SuccessFailResult = pSuccessHandler()
                If (tSuccessFailResult.mResult <> EMSuccessFail.resultSuccess) Then
                    If (pFailHandler IsNot Nothing) Then
                        Return pFailHandler()
                    End If
                End If
                ' Returned even when it is not a success, as long as no fail handler was supplied.
                Return tSuccessFailResult
            End If
        ElseIf (pPrevResult.mResult <> EMSuccessFail.resultSuccess) Then
            If pFailHandler IsNot Nothing Then
                Return pFailHandler()
            End If
        End If
        ' Reached when the needed handler is Nothing, so the caller gets the unchanged previous
        ' result.
        Return pPrevResult
    End Function
    ''' <summary>
    ''' Passes no fail handler, so a non-success previous result comes back unchanged.
    ''' </summary>
    Public Shared Function FuncThenFunc(pPrevResult As SuccessFailResult, pSuccessHandler As Func(Of SuccessFailResult)) As SuccessFailResult
        Return FuncThenFunc(pPrevResult, pSuccessHandler, Nothing)
    End Function
    <Obsolete("使用doFunList*代替")>
    Public Shared Function FuncThenFuncWithValue(Of T1)(pPrevResult As SuccessFailResult, pSuccessHandler As Func(Of T1, SuccessFailResult), pFailHandler As Func(Of SuccessFailResult), pValue1 As T1) As SuccessFailResult
        If (pPrevResult.mResult = EMSuccessFail.resultSuccess) Then
            If pSuccessHandler IsNot Nothing Then
                Dim tSuccessFailResult As SuccessFailResult = pSuccessHandler(pValue1)
                If (tSuccessFailResult.mResult <> EMSuccessFail.resultSuccess) Then
                    If (pFailHandler IsNot Nothing) Then
                        Return pFailHandler()
                    End If
                End If
                Return tSuccessFailResult
            End If
        ElseIf (pPrevResult.mResult <> EMSuccessFail.resultSuccess) Then
            If pFailHandler IsNot Nothing Then
                Return pFailHandler()
            End If
        End If
        Return pPrevResult
    End Function
    <Obsolete("使用doFunList*代替")>
    Public Shared Function FuncThenFuncWithValue2(Of T1)(pPrevResult As SuccessFailResult, pSuccessHandler As Func(Of T1, SuccessFailResult), pFailHandler As Func(Of SuccessFailResult, SuccessFailResult), pValue1 As T1) As SuccessFailResult
        If (pPrevResult.mResult = EMSuccessFail.resultSuccess) Then
            If pSuccessHandler IsNot Nothing Then
                Dim tSuccessFailResult As SuccessFailResult = pSuccessHandler(pValue1)
                If (tSuccessFailResult.mResult <> EMSuccessFail.resultSuccess) Then
                    If (pFailHandler IsNot Nothing) Then
                        Return pFailHandler(tSuccessFailResult)
                    End If
                End If
                Return tSuccessFailResult
            End If
        ElseIf (pPrevResult.mResult <> EMSuccessFail.resultSuccess) Then
            If pFailHandler IsNot Nothing Then
                Return pFailHandler(pPrevResult)
            End If
        End If
        Return pPrevResult
    End Function
    <Obsolete("使用doFunList*代替")>
    Public Shared Function FuncThenFuncWithValue(Of T1)(pPrevResult As SuccessFailResult, pSuccessHandler As Func(Of T1, SuccessFailResult), pValue1 As T1) As SuccessFailResult
        ' Supplies no fail handler, so a failure from the success handler, or a failed previous
        ' result, is returned as is.
        Return SuccessFailResult.FuncThenFuncWithValue2(Of T1)(pPrevResult, pSuccessHandler, Nothing, pValue1)
    End Function
    <Obsolete("使用doFunList*代替")>
    Public Shared Function FuncThenFuncWithMsgBox(pPrevResult As SuccessFailResult, pSuccessHandler As Func(Of SuccessFailResult), pFailHandler As Func(Of SuccessFailResult)) As SuccessFailResult
        If (pPrevResult.mResult = EMSuccessFail.resultSuccess) Then
            If pSuccessHandler IsNot Nothing Then
                Dim tSuccessFailResult As SuccessFailResult = pSuccessHandler()
                If (tSuccessFailResult.mResult <> EMSuccessFail.resultSuccess) Then
                    If (pFailHandler IsNot Nothing) Then
                        Return pFailHandler()
                    End If
                End If
                Return tSuccessFailResult
            End If
        ElseIf (pPrevResult.mResult <> EMSuccessFail.resultSuccess) Then
            If pFailHandler IsNot Nothing Then
                Return pFailHandler()
            Else
                ' mMsgShowed lets each result object show its box only once, even if it is passed
                ' through several of these calls. On a shared instance the flag stays set for
                ' every later caller.
                If (pPrevResult.mMsgShowed = False) Then
                    ' Uses the application's title as the caption, with an OK button only.
                    MsgBox(pPrevResult.mInfo, MsgBoxStyle.OkOnly, My.Application.Info.Title)
                    pPrevResult.mMsgShowed = True
                End If

            End If
        End If
        Return pPrevResult
    End Function
    <Obsolete("使用doFunList*代替")>
    Public Shared Function FuncThenFuncWithValueAndMsgBox(Of T1)(pPrevResult As SuccessFailResult, pSuccessHandler As Func(Of T1, SuccessFailResult), pFailHandler As Func(Of SuccessFailResult), pValue1 As T1) As SuccessFailResult
        If (pPrevResult.mResult = EMSuccessFail.resultSuccess) Then
            If pSuccessHandler IsNot Nothing Then
                Return pSuccessHandler(pValue1)
            End If
        ElseIf (pPrevResult.mResult <> EMSuccessFail.resultSuccess) Then
            If pFailHandler IsNot Nothing Then
                Return pFailHandler()
            Else
                If (pPrevResult.mMsgShowed = False) Then
                    MsgBox(pPrevResult.mInfo, MsgBoxStyle.OkOnly, My.Application.Info.Title)
                    pPrevResult.mMsgShowed = True
                End If
            End If
        End If
        Return pPrevResult
    End Function
    ''' <summary>
    ''' Calls the three-argument Action overload with no fail action.
    ''' </summary>
    Public Shared Function FuncThenAct(pPrevResult As SuccessFailResult, pSuccessHandler As Action) As SuccessFailResult
        Return FuncThenAct(pPrevResult, pSuccessHandler, Nothing)
    End Function
    ''' <summary>
    ''' Calls the SuccessFailResult-typed overload, so the success action receives pPrevResult.
    ''' </summary>
    Public Shared Function FuncThenAct(pPrevResult As SuccessFailResult, pSuccessHandler As Action(Of SuccessFailResult)) As SuccessFailResult
        Return FuncThenAct(pPrevResult, pSuccessHandler, Nothing)
    End Function
    Public Shared Function FuncThenAct(pPrevResult As SuccessFailResult, pSuccessHandler As Action, pFailHandler As Action) As SuccessFailResult
        ' Delegates to the base class's FuncThenAct and casts its return back to this type.
        Return CType(SuccessFailResult(Of Int32).FuncThenAct(pPrevResult, pSuccessHandler, pFailHandler), SuccessFailResult)
    End Function
    ''' <summary>
    ''' Runs one action chosen by pPrevResult's outcome and always returns pPrevResult itself. The
    ''' actions cannot replace the result, but they can change it in place. pPrevResult must not be
    ''' Nothing.
    ''' </summary>
    Public Shared Function FuncThenAct(pPrevResult As SuccessFailResult, pSuccessHandler As Action(Of SuccessFailResult), pFailHandler As Action(Of SuccessFailResult)) As SuccessFailResult
        If (pPrevResult.mResult = EMSuccessFail.resultSuccess) Then
            If pSuccessHandler IsNot Nothing Then
                pSuccessHandler(pPrevResult)
            End If
        ElseIf (pPrevResult.mResult <> EMSuccessFail.resultSuccess) Then
            If (pFailHandler IsNot Nothing) Then
                pFailHandler(pPrevResult)
            End If
        End If
        Return pPrevResult
    End Function
    <Obsolete("使用doFunList*代替")>
    Public Shared Function FuncThenActWithValue(Of T1)(pPrevResult As SuccessFailResult, pSuccessHandler As Action(Of T1), pFailHandler As Action, pValue1 As T1) As SuccessFailResult
        ' Delegates to the base generic version and casts its return back to this type.
        Return CType(SuccessFailResult(Of Int32).FuncThenActWithValue(Of T1)(pPrevResult, pSuccessHandler, pFailHandler, pValue1), SuccessFailResult)
    End Function
    ''' <summary>
    ''' Alias of mSuccess.
    ''' </summary>
    Public Shared ReadOnly Property mSuccessResult As SuccessFailResult
        Get
            Return SuccessFailResult.mSuccess()
        End Get
    End Property
    ''' <summary>
    ''' Returns one shared instance that every caller sees. A new one is built once a caller has
    ''' changed its result, status, value or info. Any other member written on the returned object,
    ''' such as mMsgShowed, stays for every later caller. Setting mInfo to Nothing does not cause a
    ''' new instance.
    ''' </summary>
    Public Shared ReadOnly Property mSuccess As SuccessFailResult
        Get
            If isChanged(_SuccessResult, EMSuccessFail.resultSuccess) Then
                _SuccessResult = New SuccessFailResult(EMSuccessFail.resultSuccess, String.Empty)
            End If
            Return _SuccessResult
        End Get
    End Property

    ''' <summary>
    ''' Alias of mFail.
    ''' </summary>
    Public Shared ReadOnly Property mFailResult As SuccessFailResult
        Get
            Return SuccessFailResult.mFail()
        End Get
    End Property
    ''' <summary>
    ''' Follows the same replace-when-changed rule as mSuccess, checked against resultFail.
    ''' </summary>
    Public Shared ReadOnly Property mFail As SuccessFailResult
        Get
            If isChanged(_FailResult, EMSuccessFail.resultFail) Then
                _FailResult = New SuccessFailResult(EMSuccessFail.resultFail, String.Empty)
            End If
            Return _FailResult
        End Get
    End Property

    ''' <summary>
    ''' Alias of mDoNothing.
    ''' </summary>
    Public Shared ReadOnly Property mDoNothingResult As SuccessFailResult
        Get
            Return SuccessFailResult.mDoNothing()
        End Get
    End Property
    ''' <summary>
    ''' Follows the same replace-when-changed rule as mSuccess, checked against resultDoNothing.
    ''' </summary>
    Public Shared ReadOnly Property mDoNothing As SuccessFailResult
        Get
            If isChanged(_DoNothingResult, EMSuccessFail.resultDoNothing) Then
                _DoNothingResult = New SuccessFailResult(EMSuccessFail.resultDoNothing, String.Empty)
            End If
            Return _DoNothingResult
        End Get
    End Property
    ''' <summary>
    ''' Alias of createDoNothingResult.
    ''' </summary>
    Public Shared Function nothingWRFailedWD(pInfo As String) As SuccessFailResult
        Return SuccessFailResult.createDoNothingResult(pInfo)
    End Function
    ''' <summary>
    ''' Builds a new do-nothing result that carries the given info, unlike the shared mDoNothing
    ''' instance.
    ''' </summary>
    Public Shared Function createDoNothingResult(pInfo As String) As SuccessFailResult
        Return New SuccessFailResult(EMSuccessFail.resultDoNothing, pInfo)
    End Function
    Public Shared Function createDoNothing(pInfo As String) As SuccessFailResult
        Return SuccessFailResult.createDoNothingResult(pInfo)
    End Function
    ''' <summary>
    ''' Builds a do-nothing result carrying a next-step status, with the info left as the
    ''' one-argument constructor sets it.
    ''' </summary>
    Public Shared Function createDoNothingResult(pNext As EMNextStep) As SuccessFailResult
        Dim lRst = New SuccessFailResult(EMSuccessFail.resultDoNothing)
        lRst.mStatus = pNext
        Return lRst
    End Function
    Public Shared Function createFailResult(pInfo As String) As SuccessFailResult
        Return New SuccessFailResult(EMSuccessFail.resultFail, pInfo)
    End Function
    Public Shared Function createFail(pInfo As String) As SuccessFailResult
        Return SuccessFailResult.createFailResult(pInfo)
    End Function

    ''' <summary>
    ''' Returns a do-nothing result that carries the callback in mCallBack.
    ''' </summary>
    Public Shared Function createThreadResult(pCallBack As System.Threading.ParameterizedThreadStart)
        Return New SuccessFailResult(EMSuccessFail.resultDoNothing) With {.mCallBack = pCallBack}
    End Function

    ''' <summary>
    ''' The exception's message becomes the info. A Nothing exception returns the shared fail
    ''' instance, so callers should not write to the object they get back.
    ''' </summary>
    Public Shared Function createFailResult(pException As Exception) As SuccessFailResult
        If (pException IsNot Nothing) Then
            Return New SuccessFailResult(EMSuccessFail.resultFail, pException.Message) With {.mException = pException}
        Else
            Return mFailResult
        End If
    End Function
    ''' <summary>
    ''' Keeps pInfo as the info without the exception text; a Nothing exception gives a fresh fail
    ''' result carrying pInfo.
    ''' </summary>
    Public Shared Function createFailResult(pInfo As String, pException As Exception) As SuccessFailResult
        If (pException IsNot Nothing) Then
            Return New SuccessFailResult(EMSuccessFail.resultFail, pInfo) With {.mException = pException}
        Else
            Return SuccessFailResult.createFailResult(pInfo)
        End If
    End Function
    ''' <summary>
    ''' Identical in behaviour to createFailResult(pInfo, pException).
    ''' </summary>
    Public Shared Function createFail(pInfo As String, pException As Exception) As SuccessFailResult
        If (pException IsNot Nothing) Then
            Return New SuccessFailResult(EMSuccessFail.resultFail, pInfo) With {.mException = pException}
        Else
            Return SuccessFailResult.createFailResult(pInfo)
        End If
    End Function
    ''' <summary>
    ''' Joins the caller's info and the exception message with a colon; for example, "Save" and
    ''' "Disk full" give "Save:Disk full". A Nothing exception leaves pInfo alone.
    ''' </summary>
    Public Shared Function createFailResultAutoConcat(pInfo As String, pException As Exception) As SuccessFailResult
        If (pException IsNot Nothing) Then
            Return New SuccessFailResult(EMSuccessFail.resultFail, pInfo & ":" & pException.Message) With {.mException = pException}
        Else
            Return SuccessFailResult.createFailResult(pInfo)
        End If
    End Function
    ''' <summary>
    ''' Same concatenation as createFailResultAutoConcat.
    ''' </summary>
    Public Shared Function createExceptionFail(pInfo As String, pException As Exception) As SuccessFailResult
        If (pException IsNot Nothing) Then
            Return New SuccessFailResult(EMSuccessFail.resultFail, pInfo & ":" & pException.Message) With {.mException = pException}
        Else
            Return SuccessFailResult.createFailResult(pInfo)
        End If
    End Function
    Public Shared Function createSuccessResult(pInfo As String) As SuccessFailResult
        Return New SuccessFailResult(EMSuccessFail.resultSuccess, pInfo)
    End Function
    Public Shared Function createSuccess(pInfo As String) As SuccessFailResult
        Return SuccessFailResult.createSuccessResult(pInfo)
    End Function
    ''' <summary>
    ''' Success result carrying both info and a next-step status.
    ''' </summary>
    Public Shared Function createSuccessResult(pInfo As String, pNext As EMNextStep) As SuccessFailResult
        Dim lRst As New SuccessFailResult(EMSuccessFail.resultSuccess, pInfo)
        lRst.mStatus = pNext
        Return lRst
    End Function
    ''' <summary>
    ''' Duplicates createSuccessResult(pInfo, pNext), building its own object.
    ''' </summary>
    Public Shared Function createSuccess(pInfo As String, pNext As EMNextStep) As SuccessFailResult
        Dim lRst As New SuccessFailResult(EMSuccessFail.resultSuccess, pInfo)
        lRst.mStatus = pNext
        Return lRst
    End Function
    Public Shared Function createSuccessResult(pNext As EMNextStep) As SuccessFailResult
        Dim lRst As New SuccessFailResult(EMSuccessFail.resultSuccess)
        lRst.mStatus = pNext
        Return lRst
    End Function
    ''' <summary>
    ''' Builds a result with whatever outcome is passed; despite the name, nothing stops pResult
    ''' from being resultSuccess.
    ''' </summary>
    Public Shared Function createNotOKResult(pResult As EMSuccessFail, pInfo As String) As SuccessFailResult
        Return New SuccessFailResult(pResult, pInfo)
    End Function
    Public Shared Function createSuccess(pNext As EMNextStep) As SuccessFailResult
        Return SuccessFailResult.createSuccessResult(pNext)
    End Function
    ''' <summary>
    ''' Stores the Int32 in mValue and leaves the info as the one-argument constructor sets it.
    ''' </summary>
    Public Shared Function createSuccess(pValue As Int32) As SuccessFailResult
        Dim lRst As New SuccessFailResult(EMSuccessFail.resultSuccess)
        lRst.mValue = pValue
        Return lRst
    End Function
    Public Shared Function createFail(pNext As EMNextStep) As SuccessFailResult
        Dim lRst As New SuccessFailResult(EMSuccessFail.resultFail)
        lRst.mStatus = pNext
        Return lRst
    End Function
    ''' <summary>
    ''' Returns the first failed element itself, otherwise the shared success instance, even when
    ''' every element is DoNothing. Elements must not be Nothing. Example: {Success, DoNothing}
    ''' gives mSuccess, and {DoNothing, Fail} gives that Fail object.
    ''' </summary>
    Public Shared Function filtrateFailResult(pResultArray As IList(Of SuccessFailResult)) As SuccessFailResult
        If pResultArray Is Nothing OrElse pResultArray.Count <= 0 Then
            Return SuccessFailResult.mDoNothingResult
        End If
        For Each it In pResultArray
            If it.mResult = EMSuccessFail.resultFail Then
                Return it
            End If
        Next
        Return SuccessFailResult.mSuccess
    End Function
    ''' <summary>
    ''' ParamArray form of the list version, with the same rules.
    ''' </summary>
    Public Shared Function filtrateFailResult(ParamArray pResultArray() As SuccessFailResult) As SuccessFailResult
        If pResultArray Is Nothing OrElse pResultArray.Length <= 0 Then
            Return SuccessFailResult.mDoNothingResult
        End If
        For Each it In pResultArray
            If it.mResult = EMSuccessFail.resultFail Then
                Return it
            End If
        Next
        Return SuccessFailResult.mSuccess
    End Function
    ''' <summary>
    ''' The first failure wins. With no failures, it returns success only if at least one element
    ''' succeeded, otherwise do-nothing. Example: {DoNothing, DoNothing} gives mDoNothing, and
    ''' {DoNothing, Success} gives mSuccess.
    ''' </summary>
    Public Shared Function filtrateFailOrSuccessResult(ParamArray pResultArray() As SuccessFailResult) As SuccessFailResult
        If pResultArray Is Nothing OrElse pResultArray.Length <= 0 Then
            Return SuccessFailResult.mDoNothingResult
        End If
        Dim isSuccessResult As Boolean
        For Each it In pResultArray
            If it.mResult = EMSuccessFail.resultFail Then
                Return it
            End If
            If (it.mResult = EMSuccessFail.resultSuccess) Then
                isSuccessResult = True
            End If

        Next
        If (isSuccessResult) Then
            Return SuccessFailResult.mSuccess
        Else
            Return SuccessFailResult.mDoNothing
        End If
    End Function
    ''' <summary>
    ''' The first failure wins. With no failures, any DoNothing element makes the answer do-nothing,
    ''' otherwise success. An empty or Nothing array also gives do-nothing. Example: {Success,
    ''' DoNothing} gives mDoNothing.
    ''' </summary>
    Public Shared Function filtrateFailOrNothingResult(ParamArray pResultArray() As SuccessFailResult) As SuccessFailResult
        If pResultArray Is Nothing OrElse pResultArray.Length <= 0 Then
            Return SuccessFailResult.mDoNothing
        End If
        Dim isDoNothingResult As Boolean
        For Each it In pResultArray
            If it.mResult = EMSuccessFail.resultFail Then
                Return it
            End If
            If (it.mResult = EMSuccessFail.resultDoNothing) Then
                isDoNothingResult = True
            End If

        Next
        If (isDoNothingResult) Then
            Return SuccessFailResult.mDoNothing
        Else
            Return SuccessFailResult.mSuccess
        End If
    End Function
    ''' <summary>
    ''' Mirror of the fail filters: it returns the first successful element itself. Without one, it
    ''' returns the shared fail instance if any element failed, otherwise do-nothing. Example:
    ''' {DoNothing, Fail} gives mFail rather than that Fail object.
    ''' </summary>
    Public Shared Function filtrateSuccessResult(ParamArray pResultArray() As SuccessFailResult) As SuccessFailResult
        If pResultArray Is Nothing OrElse pResultArray.Length <= 0 Then
            Return SuccessFailResult.mDoNothingResult
        End If
        Dim isFail As Boolean
        For Each it In pResultArray
            If it.mResult = EMSuccessFail.resultSuccess Then
                Return it
            End If
            If (it.mResult = EMSuccessFail.resultFail) Then
                isFail = True
            End If
        Next
        If (isFail) Then
            Return SuccessFailResult.mFail
        Else
            Return mDoNothing
        End If

    End Function
End Class
