Imports Lorvinix.Contracts.ShareV1

Public Class ResultTests
    ''' <summary>
    ''' Each factory sets its own result kind. createFailResultAutoConcat joins the info and the
    ''' exception message with a colon, so "Save" and "Timeout" give "Save:Timeout".
    ''' getExceptionInfo returns only the message.
    ''' </summary>
    <Fact>
    Public Sub CreatedResultsCarryTheirInfoAndExceptionText()
        Dim lFail = SuccessFailResult.createFailResultAutoConcat("Save", New Exception("Timeout"))
        Assert.Equal(EMSuccessFail.resultFail, lFail.mResult)
        Assert.Equal("Save:Timeout", lFail.mInfo)
        Assert.Equal("Timeout", lFail.getExceptionInfo())
        ' A result created without an exception gives an empty string from getExceptionInfo, not
        ' Nothing.
        Assert.Equal(String.Empty, SuccessFailResult.createSuccessResult("ok").getExceptionInfo())
        Assert.Equal(EMSuccessFail.resultDoNothing, SuccessFailResult.createDoNothingResult("idle").mResult)
        ' An unknown result can carry an exception and still report resultUnknown.
        Assert.Equal(EMYesNo.resultUnknown, YesNoResult.createUnknownResult("load", New Exception("busy")).mResult)
        Assert.Equal(EMOKCancel.resultLater, OKCancelResult.createLaterResult("wait").mResult)
        Assert.Equal(EMEndContinue.resultRetry, NextStepResult.createRetryResult("again").mResult)
    End Sub

    ''' <summary>
    ''' Through the IFunctionResult contract, mResult and mStatus are exposed as integers, so the
    ''' enum values are compared after CInt.
    ''' </summary>
    <Fact>
    Public Sub TheBaseServesTheContract()
        Dim lResult As IFunctionResult = SuccessFailResult(Of String).createSuccess("v", EMNextStep.nextRetry)
        Assert.Equal(CInt(EMSuccessFail.resultSuccess), lResult.mResult)
        Assert.Equal(CInt(EMNextStep.nextRetry), lResult.mStatus)
        Assert.Equal("v", lResult.mValue)
        lResult.addExtend("k", 5)
        Assert.Equal(5, lResult.getExtend("k"))
        ' A key that was never added returns the supplied fallback instead of failing.
        Assert.Equal("none", lResult.getExtend("missing", "none"))
        ' Custom data is stored and read back by its type argument, here Integer.
        lResult.setCustomData(Of Integer)(42)
        Assert.Equal(42, lResult.getCustomData(Of Integer)())
        Dim lTyped = SuccessFailResult(Of String).createFailResult("load", New Exception("disk"))
        ' The expected text holds the exception message twice after the info, all joined with
        ' colons.
        Assert.Equal("load:disk:disk", lTyped.getInfoWithException())
    End Sub

    <Fact>
    Public Sub SharedDefaultsAreRenewedOnceTheirInfoIsWritten()
        ' The shared default is cached: mSuccess and mSuccessResult return one and the same
        ' instance until it is changed.
        Dim lShared = SuccessFailResult.mSuccess
        Assert.Same(lShared, SuccessFailResult.mSuccessResult)
        lShared.mInfo = "changed"
        ' Writing mInfo on the shared default makes the next read of mSuccess return a fresh
        ' instance whose info is empty.
        Assert.NotSame(lShared, SuccessFailResult.mSuccess)
        Assert.Equal(String.Empty, SuccessFailResult.mSuccess.mInfo)
        ' A result, status or value written on a shared default is not seen by the next caller.
        SuccessFailResult(Of String).mSuccessResult.setFail()
        Assert.Equal(EMSuccessFail.resultSuccess, SuccessFailResult(Of String).mSuccessResult.mResult)
        SuccessFailResult.mFail.setRetry()
        ' The status is read through CInt and is expected to be 0, the default, rather than the
        ' retry value.
        Assert.Equal(0, CInt(SuccessFailResult.mFail.mStatus))
    End Sub

    <Fact>
    Public Sub KindsConvertByOutcome()
        ' Success converts to yes and keeps the carried value.
        Dim lYes = SuccessFailResult(Of String).createSuccess("v").toYesNoResultWithValue()
        Assert.Equal(EMYesNo.resultYes, lYes.mResult)
        Assert.Equal("v", lYes.mValue)
        ' Do-nothing maps to unknown, and fail maps to cancel.
        Assert.Equal(EMYesNo.resultUnknown, SuccessFailResult.createDoNothingResult("x").toYesNoResult().mResult)
        Assert.Equal(EMOKCancel.resultCancel, SuccessFailResult.createFailResult("x").toOKCancelResult().mResult)
        ' toHandleResult maps success to handleOK and carries the status, here nextContinue,
        ' across unchanged.
        Dim lHandle = SuccessFailResult.createSuccessResult("go", EMNextStep.nextContinue).toHandleResult()
        Assert.Equal(EMHandleResult.handleOK, lHandle.mResult)
        Assert.Equal(EMNextStep.nextContinue, lHandle.mStatus)
        ' No maps to handleFail. Unknown maps to handleCancel, in both the plain and the typed
        ' overload.
        Assert.Equal(EMHandleResult.handleFail, YesNoResult.createNoResult("no").toHandleResult().mResult)
        Assert.Equal(EMHandleResult.handleCancel, YesNoResult.createUnknownResult("?").toHandleResult(Of String)().mResult)
        ' A failure becomes resultEnd, and the original fail outcome is kept in mStatus.
        Dim lEnd = SuccessFailResult.createFailResult("stop").toNextStepEndResult()
        Assert.Equal(EMEndContinue.resultEnd, lEnd.mResult)
        Assert.Equal(EMSuccessFail.resultFail, lEnd.mStatus)
        ' Later maps back to do-nothing. An end result built with a fail status converts back to
        ' fail.
        Assert.Equal(EMSuccessFail.resultDoNothing, OKCancelResult.createLaterResult("later").toSuccessFailResult().mResult)
        Assert.Equal(EMSuccessFail.resultFail, NextStepResult.createEndResult(EMSuccessFail.resultFail, "e").toSuccessFailResult().mResult)
        ' The untyped factory returns an object that casts to SuccessFailResult(Of String) without
        ' error, and its info is kept.
        Dim lBack As SuccessFailResult(Of String) = CType(SuccessFailResult.createFailResult("typed"), SuccessFailResult(Of String))
        Assert.Equal("typed", lBack.mInfo)
    End Sub

    <Fact>
    Public Sub ChainsStopAtTheFirstResultThatIsNotASuccess()
        Dim lCalls As Integer = 0
        Dim lStep = Function(pResult As SuccessFailResult) As SuccessFailResult
                        lCalls += 1
                        Return pResult
                    End Function
        ' The functions run in order, and the chain returns the first result that is not a
        ' success. Here that is "2", so lCalls is 2 and "3" never runs.
        Dim lResult = SuccessFailResult.doFuncListSimpleWhenSuccess(
            Function() lStep(SuccessFailResult.createSuccessResult("1")),
            Function() lStep(SuccessFailResult.createDoNothingResult("2")),
            Function() lStep(SuccessFailResult.createSuccessResult("3")))
        Assert.Equal("2", lResult.mInfo)
        Assert.Equal(2, lCalls)

        Dim lFailed As SuccessFailResult = Nothing
        lCalls = 0
        ' The chain does not stop on do-nothing. It stops at the first failure "b", hands that
        ' same instance to the callback, and returns it.
        lResult = SuccessFailResult.doFuncListWhenNotFailed(Nothing, Sub(p) lFailed = p,
            Function() lStep(SuccessFailResult.createDoNothingResult("a")),
            Function() lStep(SuccessFailResult.createFailResult("b")),
            Function() lStep(SuccessFailResult.createSuccessResult("c")))
        Assert.Equal(2, lCalls)
        Assert.Same(lResult, lFailed)

        Dim lPrevious = SuccessFailResult.createFailResult("before")
        ' When the previous result is a failure, that same instance comes back unchanged.
        Assert.Same(lPrevious, SuccessFailResult.doFuncListBasic(lPrevious, Function() lStep(SuccessFailResult.mSuccess)))
        ' An empty list with no previous result yields do-nothing.
        Assert.Equal(EMSuccessFail.resultDoNothing, SuccessFailResult(Of Integer).doFuncListBasic(Nothing, New Func(Of SuccessFailResult(Of Integer))() {}).mResult)

        ' The yes/no chain stops at the first no, so "n" is returned and the later yes is ignored.
        Dim lNo = YesNoResult.doFuncListSimple(Function() YesNoResult.mYes, Function() YesNoResult.createNoResult("n"), Function() YesNoResult.createYesResult("y"))
        Assert.Equal("n", lNo.mInfo)
        ' A list whose only entry is Nothing returns the shared mUnknown instance.
        Assert.Same(YesNoResult.mUnknown, YesNoResult.doFuncListSimple(New Func(Of YesNoResult)() {Nothing}))

        Dim lRan As Boolean = False
        ' The action is not run when the given result is a failure.
        SuccessFailResult.FuncThenAct(SuccessFailResult.createFailResult("f"), Sub() lRan = True)
        Assert.False(lRan)
    End Sub

    <Fact>
    Public Sub FiltersPickTheDecisiveResult()
        Dim lFail = SuccessFailResult.createFailResult("f")
        Dim lSuccess = SuccessFailResult.createSuccessResult("s")
        Dim lNothing = SuccessFailResult.createDoNothingResult("n")
        ' filtrateFailResult returns the failing argument itself. When no argument fails, it
        ' returns the shared mSuccess.
        Assert.Same(lFail, SuccessFailResult.filtrateFailResult(lNothing, lFail))
        Assert.Same(SuccessFailResult.mSuccess, SuccessFailResult.filtrateFailResult(lNothing, lNothing))
        ' filtrateSuccessResult returns the succeeding argument.
        Assert.Same(lSuccess, SuccessFailResult.filtrateSuccessResult(lFail, lSuccess))
        ' With a success and a do-nothing, it returns the shared mDoNothing rather than the
        ' do-nothing instance that was passed in.
        Assert.Same(SuccessFailResult.mDoNothing, SuccessFailResult.filtrateFailOrNothingResult(lSuccess, lNothing))
        ' filtrateNoResult prefers the no over the unknown.
        Assert.Equal(EMYesNo.resultNo, YesNoResult.filtrateNoResult(YesNoResult.mUnknown, YesNoResult.createNoResult("no")).mResult)
    End Sub
End Class
