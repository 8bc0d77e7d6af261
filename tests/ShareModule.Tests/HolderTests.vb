Imports System.ComponentModel
Imports System.Windows.Forms
Imports Newtonsoft.Json

Public Class HolderTests
    <Fact>
    Public Sub JsonHoldersWriteOnlyTheirMarkedFields()
        ' Only the marked fields are written, in declaration order.
        Dim lText = JsonConvert.SerializeObject(New ThreeParameter(Of Integer, String, Boolean)(1, "a", True))
        Assert.Equal("{""mValue1"":1,""mValue2"":""a"",""mValue3"":true}", lText)
        Dim lTwo = JsonConvert.DeserializeObject(Of TwoParameter(Of String, Double))("{""mValue1"":""x"",""mValue2"":2.5}")
        Assert.Equal("x", lTwo.mValue1)
        Assert.Equal(2.5, lTwo.mValue2)
        Assert.Equal(7, JsonConvert.DeserializeObject(Of OneParameter(Of Integer))(JsonConvert.SerializeObject(New OneParameter(Of Integer)(7))).mValue)

        ' The fail result joins the message and the inner exception's message with a colon into
        ' mInfo. The exception and mMsgShowed are not serialized.
        Dim lResult = SuccessFailResult(Of Integer).createFailResult("boom", New Exception("inner"))
        lResult.mMsgShowed = True
        Dim lJson = JsonConvert.SerializeObject(lResult)
        Assert.Contains("""mInfo"":""boom:inner""", lJson)
        Assert.DoesNotContain("mException", lJson)
        Assert.DoesNotContain("mMsgShowed", lJson)
        Dim lStep = JsonConvert.DeserializeObject(Of NextStepResult)(JsonConvert.SerializeObject(New NextStepResult(EMEndContinue.resultContinue, "p", 10, 2)))
        Assert.Equal(EMEndContinue.resultContinue, lStep.mResult)
        Assert.Equal(10, lStep.mMax)
        Assert.Equal("p", lStep.mInfo)
        ' The arguments are in the order result, info, max, step, so 2 is mStep.
        Dim lTyped As New NextStepResult(Of Integer)(EMEndContinue.resultContinue, "copying", 10, 2)
        Assert.Equal("copying", lTyped.mInfo)
        Assert.Equal(2, lTyped.mStep)
    End Sub

    <Fact>
    Public Sub TwoQueueValuePushShiftsThePair()
        Dim lPair As New TwoQueueValue(Of Integer)(1, 2)
        ' push drops the first value and shifts the rest: 1, 2 become 2, 3.
        lPair.push(3)
        Assert.Equal(2, lPair.mFirstValue)
        Assert.Equal(3, lPair.mSecondValue)
    End Sub

    <Fact>
    Public Sub ValueObjectsCompareByValueAndSortByText()
        ' The expected results fit comparing values rounded to whole numbers. 1.2 and 1.0 both
        ' give 1, and 2.7 against 1.2 gives 3 − 1 = 2.
        Assert.True(New ValueObject("a", 1.2).Equals(New ValueObject("b", 1.0)))
        Assert.Equal(2, New ValueObject("a", 2.7).CompareTo(New ValueObject("b", 1.2)))
        Assert.True(New ValueObject("a", "apple").CompareTo(New ValueObject("b", "banana")) < 0)
        ' Comparing with Nothing gives −1.
        Assert.Equal(-1, New ValueObject("a", 1).CompareTo(Nothing))
        Dim lUnset As New List(Of ValueObject) From {New ValueObject("set", "x"), New ValueObject("unset", Nothing)}
        lUnset.Sort()
        ' An item whose value is Nothing sorts first.
        Assert.Equal("unset", lUnset(0).text)
        Dim lList As New List(Of ValueObject) From {New ValueObject("b", 1), New ValueObject("a", 2)}
        lList.Sort(AddressOf ValueObject(Of Object).compareByText)
        Assert.Equal("a", lList(0).text)
    End Sub

    <Fact>
    Public Sub ValueObjectsServeAComboBox()
        Using lCombo As New ComboBox()
            ' A combo box outside a form has no BindingContext. DataSource binding needs one
            ' before SelectedValue can select an item.
            lCombo.BindingContext = New BindingContext()
            lCombo.DisplayMember = "text"
            lCombo.ValueMember = "theValue"
            lCombo.DataSource = New List(Of ValueObject) From {New ValueObject("one", 1), New ValueObject("two", 2)}
            lCombo.SelectedValue = 2
            Assert.Equal(1, lCombo.SelectedIndex)
            Assert.Equal("two", lCombo.GetItemText(lCombo.SelectedItem))
        End Using
    End Sub
End Class

''' <summary>
''' Its resources, ResourceHolder.resx, hold the strings the resource tests read.
''' </summary>
Public Class ResourceHolder
    ''' <summary>
    ''' The attribute keys are looked up in ResourceHolder's own resources. The test expects "Hello"
    ''' for greeting and "Title" for title.
    ''' </summary>
    <SRDescription(GetType(ResourceHolder), "greeting")>
    Public mMarked As Integer
    <SRDisplayName(GetType(ResourceHolder), "title")>
    Public Property mNamed As Integer
End Class

Public Class ResourceTests
    <Fact>
    Public Sub ResourceTextIsReadFromTheTypesResources()
        Assert.Equal("Hello", SupportResource.getStringFromResByType(GetType(ResourceHolder), "greeting"))
        ' A key the resources lack gives Nothing.
        Assert.Null(SupportResource.getStringFromResByType(GetType(ResourceHolder), "missing"))
        Dim lField = GetType(ResourceHolder).GetField("mMarked")
        Assert.Equal("Hello", CType(Attribute.GetCustomAttribute(lField, GetType(DescriptionAttribute)), DescriptionAttribute).Description)
        Dim lProperty = GetType(ResourceHolder).GetProperty("mNamed")
        Assert.Equal("Title", CType(Attribute.GetCustomAttribute(lProperty, GetType(DisplayNameAttribute)), DisplayNameAttribute).DisplayName)
    End Sub
End Class
