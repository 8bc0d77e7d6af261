Imports Lorvinix.Contracts.ShareV1
Imports Newtonsoft.Json

''' <summary>
''' Base of every result kind: a typed result and status, a value, the time it was made, info, an
''' exception, extended and custom data, the shown flag and a callback. Json.NET writes only the
''' members marked JsonProperty.
''' </summary>
<Serializable(), JsonObject(MemberSerialization.OptIn)>
Public Class FunctionResultBase(Of TResult, TStatus, TValue)
    Implements IFunctionResult

    <JsonProperty()> Public mResult As TResult
    <JsonProperty()> Public mStatus As TStatus
    <JsonProperty()> Public mValue As TValue
    <JsonProperty()> Public Property mTime As DateTime = DateTime.Now Implements IFunctionResult.mTime
    <JsonProperty()> Public Property mInfo As String Implements IFunctionResult.mInfo
    Public Property mException As Exception Implements IFunctionResult.mException
    Public Property mMsgShowed As Boolean Implements IFunctionResult.mMsgShowed
    Public Property mCallBack As System.Threading.ParameterizedThreadStart Implements IFunctionResult.mCallBack

    Private _Extend As New Dictionary(Of String, Object)
    Private _CustomData As Object

    Public Sub New()
    End Sub

    Public Function getSelf() As IFunctionResult Implements IFunctionResult.getSelf
        Return Me
    End Function

    Public Sub setStatus(pStatus As TStatus)
        mStatus = pStatus
    End Sub

    Private ReadOnly Property resultCode As Integer Implements IFunctionResult.mResult
        Get
            Return Convert.ToInt32(mResult)
        End Get
    End Property

    Private ReadOnly Property statusCode As Integer Implements IFunctionResult.mStatus
        Get
            Return Convert.ToInt32(mStatus)
        End Get
    End Property

    Private Property valueObject As Object Implements IFunctionResult.mValue
        Get
            Return mValue
        End Get
        Set(value As Object)
            mValue = CType(value, TValue)
        End Set
    End Property

    Public Sub addExtend(pKey As String, pValue As Object) Implements IFunctionResult.addExtend
        _Extend(pKey) = pValue
    End Sub

    Public Function getExtend(pKey As String, Optional pDefault As Object = Nothing) As Object Implements IFunctionResult.getExtend
        Dim lValue As Object = Nothing
        If _Extend.TryGetValue(pKey, lValue) Then Return lValue
        Return pDefault
    End Function

    ''' <summary>
    ''' Empty when there is no exception.
    ''' </summary>
    Public Function getExceptionInfo() As String Implements IFunctionResult.getExceptionInfo
        If mException Is Nothing Then Return String.Empty
        Return mException.Message
    End Function

    ''' <summary>
    ''' Info, a colon and the exception message, as createFailResultAutoConcat joins them; the info
    ''' alone when there is no exception.
    ''' </summary>
    Public Function getInfoWithException() As String Implements IFunctionResult.getInfoWithException
        If mException Is Nothing Then Return mInfo
        Return mInfo & ":" & mException.Message
    End Function

    Public Sub setCustomData(Of TCustom)(pCustomData As TCustom) Implements IFunctionResult.setCustomData
        _CustomData = pCustomData
    End Sub

    Public Function getCustomData(Of TCustom)() As TCustom Implements IFunctionResult.getCustomData
        Return CType(_CustomData, TCustom)
    End Function
End Class

''' <summary>
''' Result kinds built from a result with a value or an info text.
''' </summary>
<Serializable(), JsonObject(MemberSerialization.OptIn)>
Public Class InfoResultBase(Of TResult, TStatus, TValue)
    Inherits FunctionResultBase(Of TResult, TStatus, TValue)

    Public Sub New()
    End Sub

    Public Sub New(pResult As TResult)
        mResult = pResult
    End Sub

    Public Sub New(pResult As TResult, pValue As TValue)
        Me.New(pResult)
        mValue = pValue
    End Sub

    Public Sub New(pResult As TResult, pInfo As String)
        Me.New(pResult)
        mInfo = pInfo
    End Sub
End Class
