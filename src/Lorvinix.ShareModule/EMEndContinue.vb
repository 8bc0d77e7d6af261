''' <summary>
''' Outcome choices sharing the EMNextStep numbers: End 1, Continue 2, Retry 4.
''' </summary>
<Serializable()> <Newtonsoft.Json.JsonObject(Newtonsoft.Json.MemberSerialization.OptIn)> Public Enum EMEndContinue
    resultEnd = EMNextStep.nextEnd
    resultContinue = EMNextStep.nextContinue
    resultRetry = EMNextStep.nextRetry
End Enum
