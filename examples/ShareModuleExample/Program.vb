Imports System.ComponentModel
Imports Newtonsoft.Json

''' <summary>
''' Uses the shared module's jobs on input of its own: a check chain over an order, Json holders,
''' value holders and resource text from Order.resx.
''' </summary>
Module Program
    ''' <summary>
    ''' Main finds this field by name through GetField, which without binding flags sees only public
    ''' members, so renaming the field or making it private leaves the attribute lookup empty.
    ''' </summary>
    <SRDescription(GetType(Order), "orderDescription")>
    Public mOrderField As Integer

    Sub Main(args As String())
        ' With no arguments, three sample inputs cover each outcome. "12" parses and passes,
        ' giving success with value 36. "0" parses, but the second step returns DoNothing, which
        ' stops the chain, so yes/no prints resultUnknown. "abc" fails in the first step, the
        ' second never runs, and yes/no is resultNo.
        Dim lOrders As String() = If(args.Length > 0, args, {"12", "0", "abc"})
        For Each lText As String In lOrders
            ' Both handlers close over lCount: the first fills it through TryParse and the second
            ' reads it, so their order in the call matters.
            Dim lCount As Integer
            Dim lResult = SuccessFailResult(Of Integer).doFuncListSimpleWhenSuccess(
                Function() If(Integer.TryParse(lText, lCount), SuccessFailResult(Of Integer).createSuccess(lCount), SuccessFailResult(Of Integer).createFail("not a number: " & lText)),
                Function() If(lCount > 0, SuccessFailResult(Of Integer).createSuccess(lCount * 3), SuccessFailResult(Of Integer).createDoNothing("nothing to order")))
            Console.WriteLine("order {0}: {1} value={2} info='{3}' yes/no={4}", lText, lResult.mResult, lResult.mValue, lResult.mInfo, lResult.toYesNoResult().mResult)
        Next

        Dim lJson = JsonConvert.SerializeObject(New TwoParameter(Of String, Integer)("bolts", 36))
        Console.WriteLine("json: " & lJson)
        Console.WriteLine("back: " & JsonConvert.DeserializeObject(Of TwoParameter(Of String, Integer))(lJson).mValue2)

        Dim lPair As New TwoQueueValue(Of String)("Mon", "Tue")
        lPair.push("Wed")
        Console.WriteLine("queue: {0},{1}", lPair.mFirstValue, lPair.mSecondValue)
        Dim lChoices As New List(Of ValueObject) From {New ValueObject("pear", 3), New ValueObject("apple", 7)}
        lChoices.Sort(AddressOf ValueObject(Of Object).compareByText)
        Console.WriteLine("sorted: {0},{1}; 3 vs 7: {2}", lChoices(0).text, lChoices(1).text, lChoices(1).CompareTo(lChoices(0)))

        Console.WriteLine("resource: " & SupportResource.getStringFromResByType(GetType(Order), "orderTitle"))
        Dim lDescription = CType(Attribute.GetCustomAttribute(GetType(Program).GetField("mOrderField"), GetType(DescriptionAttribute)), DescriptionAttribute)
        Console.WriteLine("description: " & lDescription.Description)
    End Sub
End Module
