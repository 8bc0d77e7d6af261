' Results of an OK, cancel or later choice, carrying info text, an optional exception and an
' optional value. The non-generic class fixes the value type to Integer, keeps shared ready-made
' results and maps the choice onto YesNoResult or SuccessFailResult. Shared results are rebuilt
' whenever a caller has left info on them, as in NextStepResult. The generic class keeps its own
' cached results for each TValue.
Imports Lorvinix.Contracts.ShareV1

<Serializable> <Newtonsoft.Json.JsonObject(Newtonsoft.Json.MemberSerialization.OptIn)>
Public Class OKCancelResult
    Inherits OKCancelResult(Of Integer)

    ''' <summary>
    ''' One cached instance per choice, returned by the properties below.
    ''' </summary>
    Private Shared _OKResult As New OKCancelResult(EMOKCancel.resultOK)

    Private Shared _CancelResult As New OKCancelResult(EMOKCancel.resultCancel)

    Private Shared _LaterResult As New OKCancelResult(EMOKCancel.resultLater)

    Public Sub New()

    End Sub

    Public Sub New(pResult As EMOKCancel)
        MyBase.New(pResult)
    End Sub

    Public Sub New(pResult As EMOKCancel, pInfo As String)
        MyBase.New(pResult, pInfo)
    End Sub

    Public Shadows Function getSelf() As OKCancelResult
        Return Me
    End Function

    Public Shared ReadOnly Property mOKResult As OKCancelResult
        Get
            Return mOK
        End Get
    End Property

    Public Shared ReadOnly Property mOK As OKCancelResult
        Get
            ' Replaces the cached OK result once a caller has written info onto it, so the text
            ' does not leak to later callers.
            If Not String.IsNullOrEmpty(OKCancelResult._OKResult.mInfo) Then OKCancelResult._OKResult = New OKCancelResult(EMOKCancel.resultOK)
            Return OKCancelResult._OKResult
        End Get

    End Property

    Public Shared ReadOnly Property mCancelResult As OKCancelResult
        Get
            Return mCancel
        End Get
    End Property

    Public Shared ReadOnly Property mCancel As OKCancelResult
        Get
            If Not String.IsNullOrEmpty(OKCancelResult._CancelResult.mInfo) Then OKCancelResult._CancelResult = New OKCancelResult(EMOKCancel.resultCancel)
            Return OKCancelResult._CancelResult
        End Get
    End Property

    ''' <summary>
    ''' mLaterResult and mLater read and rebuild the same field with the same check.
    ''' </summary>
    Public Shared ReadOnly Property mLaterResult As OKCancelResult
        Get
            If Not String.IsNullOrEmpty(OKCancelResult._LaterResult.mInfo) Then OKCancelResult._LaterResult = New OKCancelResult(EMOKCancel.resultLater)
            Return OKCancelResult._LaterResult
        End Get
    End Property

    Public Shared ReadOnly Property mLater As OKCancelResult
        Get
            If Not String.IsNullOrEmpty(OKCancelResult._LaterResult.mInfo) Then OKCancelResult._LaterResult = New OKCancelResult(EMOKCancel.resultLater)
            Return OKCancelResult._LaterResult
        End Get
    End Property

    Public Shared Function createOKResult(pInfo As String) As OKCancelResult
        Return New OKCancelResult(EMOKCancel.resultOK, pInfo)
    End Function

    Public Shared Function createCancelResult(pInfo As String) As OKCancelResult
        Return New OKCancelResult(EMOKCancel.resultCancel, pInfo)
    End Function

    ''' <summary>
    ''' A Nothing exception falls back to the shared cancel instance rather than a new object.
    ''' Otherwise the exception's Message becomes the info text.
    ''' </summary>
    Public Shared Function createCancelResult(pException As Exception) As OKCancelResult
        If pException IsNot Nothing Then
            Return New OKCancelResult(EMOKCancel.resultCancel, pException.Message) With {.mException = pException}
        Else
            Return mCancelResult
        End If
    End Function

    ''' <summary>
    ''' Joins the caller's text and the exception message with a colon, e.g. "Save" and "Access
    ''' denied" give "Save:Access denied". Without an exception only pInfo is used.
    ''' </summary>
    Public Shared Function createCancelResultAutoConcat(pInfo As String, pException As Exception) As OKCancelResult
        If pException IsNot Nothing Then
            Return New OKCancelResult(EMOKCancel.resultCancel, pInfo & ":" & pException.Message) With {.mException = pException}
        Else
            Return createCancelResult(pInfo)
        End If
    End Function

    Public Shared Function createLaterResult(pInfo As String) As OKCancelResult
        Return New OKCancelResult(EMOKCancel.resultLater, pInfo)
    End Function

    ''' <summary>
    ''' OK maps to yes, cancel to no, and later or any other value to unknown. Only info is copied
    ''' along with the mapped choice.
    ''' </summary>
    Public Function toYesNoResult() As YesNoResult
        Dim mRet As New YesNoResult
        Select Case mResult
            Case EMOKCancel.resultOK
                mRet.mResult = EMYesNo.resultYes
            Case EMOKCancel.resultCancel
                mRet.mResult = EMYesNo.resultNo
            Case Else
                mRet.mResult = EMYesNo.resultUnknown
        End Select
        mRet.mInfo = mInfo
        Return mRet.getSelf
    End Function

    ''' <summary>
    ''' Later and any unmatched value map to resultDoNothing. Unlike toYesNoResult, the status is
    ''' copied too.
    ''' </summary>
    Public Function toSuccessFailResult() As SuccessFailResult
        Dim mRet As New SuccessFailResult
        Select Case mResult
            Case EMOKCancel.resultOK
                mRet.mResult = EMSuccessFail.resultSuccess
            Case EMOKCancel.resultCancel
                mRet.mResult = EMSuccessFail.resultFail
            Case Else
                mRet.mResult = EMSuccessFail.resultDoNothing
        End Select
        mRet.mInfo = mInfo
        mRet.mStatus = mStatus
        Return mRet.getSelf
    End Function
End Class

''' <summary>
''' Generic form built on InfoResultBase, where EMNextStep is the status type.
''' </summary>
<Serializable> <Newtonsoft.Json.JsonObject(Newtonsoft.Json.MemberSerialization.OptIn)>
Public Class OKCancelResult(Of TValue)
    Inherits InfoResultBase(Of EMOKCancel, EMNextStep, TValue)

    Private Shared _OKResult As New OKCancelResult(Of TValue)(EMOKCancel.resultOK)

    Private Shared _CancelResult As New OKCancelResult(Of TValue)(EMOKCancel.resultCancel)

    Private Shared _LaterResult As New OKCancelResult(Of TValue)(EMOKCancel.resultLater)

    Public Sub New()

    End Sub

    Public Sub New(pResult As EMOKCancel)
        MyBase.New(pResult)
    End Sub

    Public Sub New(pResult As EMOKCancel, pValue As TValue)
        MyBase.New(pResult, pValue)
    End Sub

    Public Sub New(pResult As EMOKCancel, pInfo As String)
        MyBase.New(pResult, pInfo)
    End Sub

    Public Shared ReadOnly Property mOKResult As OKCancelResult(Of TValue)
        Get
            If Not String.IsNullOrEmpty(OKCancelResult(Of TValue)._OKResult.mInfo) Then OKCancelResult(Of TValue)._OKResult = New OKCancelResult(Of TValue)(EMOKCancel.resultOK)
            Return OKCancelResult(Of TValue)._OKResult
        End Get
    End Property

    Public Shared ReadOnly Property mCancelResult As OKCancelResult(Of TValue)
        Get
            If Not String.IsNullOrEmpty(OKCancelResult(Of TValue)._CancelResult.mInfo) Then OKCancelResult(Of TValue)._CancelResult = New OKCancelResult(Of TValue)(EMOKCancel.resultCancel)
            Return OKCancelResult(Of TValue)._CancelResult
        End Get
    End Property

    Public Shared ReadOnly Property mLaterResult As OKCancelResult(Of TValue)
        Get
            If Not String.IsNullOrEmpty(OKCancelResult(Of TValue)._LaterResult.mInfo) Then OKCancelResult(Of TValue)._LaterResult = New OKCancelResult(Of TValue)(EMOKCancel.resultLater)
            Return OKCancelResult(Of TValue)._LaterResult
        End Get
    End Property

    Public Shared Function createCancelResult(pInfo As String) As OKCancelResult(Of TValue)
        Return New OKCancelResult(Of TValue)(EMOKCancel.resultCancel, pInfo)
    End Function

    Public Shared Function createCancelResult(pException As Exception) As OKCancelResult(Of TValue)
        If pException IsNot Nothing Then
            Return New OKCancelResult(Of TValue)(EMOKCancel.resultCancel, pException.Message) With {.mException = pException}
        Else
            Return OKCancelResult(Of TValue).mCancelResult
        End If
    End Function

    Public Shared Function createCancelResultAutoConcat(pInfo As String, pException As Exception) As OKCancelResult(Of TValue)
        If pException IsNot Nothing Then
            Return New OKCancelResult(Of TValue)(EMOKCancel.resultCancel, pInfo & ":" & pException.Message) With {.mException = pException}
        Else
            Return createCancelResult(pInfo)
        End If
    End Function

    ''' <summary>
    ''' Stores the value only; info stays at its default.
    ''' </summary>
    Public Shared Function createOKResult(pValue As TValue) As OKCancelResult(Of TValue)
        Return New OKCancelResult(Of TValue)(EMOKCancel.resultOK, pValue)
    End Function

    ''' <summary>
    ''' Returns the non-generic OKCancelResult, so the result is not typed by TValue.
    ''' </summary>
    Public Shared Function createLaterResult(pInfo As String) As OKCancelResult
        Return New OKCancelResult(EMOKCancel.resultLater, pInfo)
    End Function

    ''' <summary>
    ''' Copies the choice and info only; the value, status and exception are not carried over.
    ''' </summary>
    Public Function toOKCancelResult() As OKCancelResult
        Return New OKCancelResult(Me.mResult, Me.mInfo)
    End Function

End Class
