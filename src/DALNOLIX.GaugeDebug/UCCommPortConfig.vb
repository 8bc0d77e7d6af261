' Binds a serial-port settings row (Config_CIU) to six drop-down lists and a remark box, and
' reports edits to the host form through the IFormPart contract. The control's Load event fills
' the lists at runtime. Assigning mComRow, or calling loadData, copies the row's values into the
' controls. Edits raise eChanged only after a load has completed. saveData writes the selections
' back to the same row, but only once checkReady finds every list selected.
Imports System.IO.Ports

Public Class UCCommPortConfig
    Implements IFormPart

    Private _comRow As Config_CIU

    Public Property mComRow() As Config_CIU
        Get
            Return _comRow
        End Get
        Set(ByVal value As Config_CIU)
            _comRow = value
            ' Skipping the load in design mode keeps the designer from touching the row or the
            ' bound lists.
            If Not _comRow Is Nothing AndAlso Not DesignMode Then
                Me.loadData()
            End If

        End Set

    End Property


    Public Event eChanged(ByVal sender As Object, ByVal e As System.EventArgs) Implements IFormPart.eChanged

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    ''' <summary>
    ''' With no row assigned this does nothing and leaves _loaded unchanged, so change events stay
    ''' suppressed.
    ''' </summary>
    Public Sub loadData() Implements IFormPart.loadData

        If Not _comRow Is Nothing Then
            With _comRow
                boxCom.SelectedValue = .commPort

                cmbBaudrate.SelectedValue = .baudRate

                boxParity.SelectedValue = .parity
                boxFlowCtrl.SelectedValue = .flowCtrl

                boxDatabits.SelectedValue = .dataBits

                boxStopBits.SelectedValue = .stopBits
                xTextBoxRemark.Text = .fRemark
            End With

            ' This is set last, so the SelectedIndexChanged events fired by the assignments above
            ' do not raise eChanged during the initial load.
            _loaded = True

        End If
    End Sub

    ''' <summary>
    ''' Each list gets its items from a new EnumProvider; the selected value of each entry is what
    ''' loadData matches and saveData stores.
    ''' </summary>
    Private Sub loadSelect()
        Dim theEnum As New EnumProvider()

        boxCom.DataSource = theEnum.getActiveComList

        theEnum = New EnumProvider()
        cmbBaudrate.DataSource = theEnum.getBaudRateList

        theEnum = New EnumProvider()
        boxParity.DataSource = theEnum.getParityList



        theEnum = New EnumProvider()
        boxFlowCtrl.DataSource = theEnum.getHandShakeTypeList

        theEnum = New EnumProvider()
        boxDatabits.DataSource = theEnum.getDataBitsList

        theEnum = New EnumProvider()
        boxStopBits.DataSource = theEnum.getStopBitsList
    End Sub


    Private _loaded As Boolean


    Public Property mLoaded() As Boolean Implements IFormPart.mLoaded
        Get
            Return _loaded
        End Get
        Set(ByVal value As Boolean)
            _loaded = value
        End Set
    End Property

    ''' <summary>
    ''' The values go only into the in-memory row. checkReady(True) throws before the With block if
    ''' any list is unselected, so the row is either fully updated or left untouched.
    ''' </summary>
    Public Sub saveData(ByVal pSaveToStorage As Boolean) Implements IFormPart.saveData

        If checkReady(True) Then

            With _comRow
                .commPort = boxCom.SelectedValue
                .baudRate = cmbBaudrate.SelectedValue
                .parity = boxParity.SelectedValue

                .dataBits = boxDatabits.SelectedValue

                .stopBits = boxStopBits.SelectedValue
                .flowCtrl = boxFlowCtrl.SelectedValue
                .fRemark = xTextBoxRemark.Text
            End With
        End If
    End Sub

    ''' <summary>
    ''' The lists are bound only at runtime, so the designer never calls EnumProvider.
    ''' </summary>
    Private Sub UCCommPortConfig_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If Not DesignMode Then

            loadSelect()
        End If
    End Sub


    ''' <summary>
    ''' One handler serves all six lists, and the changed list is passed on as sender.
    ''' </summary>
    Private Sub value_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles boxFlowCtrl.SelectedIndexChanged, boxCom.SelectedIndexChanged, boxParity.SelectedIndexChanged, boxDatabits.SelectedIndexChanged, boxStopBits.SelectedIndexChanged, cmbBaudrate.SelectedIndexChanged
        If Not DesignMode AndAlso mLoaded Then RaiseEvent eChanged(sender, e)
    End Sub


    ''' <summary>
    ''' A remark edit is reported when a key is released, so each keystroke raises eChanged once
    ''' loading has finished.
    ''' </summary>
    Private Sub xTextBoxRemark_KeyUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles xTextBoxRemark.KeyUp
        If Not DesignMode AndAlso mLoaded Then RaiseEvent eChanged(sender, e)
    End Sub

    ''' <summary>
    ''' The part has no controls of its own to switch; its container checks it through checkReady.
    ''' </summary>
    Public Sub checkControl(ByVal sender As Object, ByVal pIsChange As Boolean) Implements IFormPart.checkControl
    End Sub

    ''' <summary>
    ''' The lists are checked in a fixed order, and the first one with no selection throws a
    ''' FormPartException whose message names it. The Catch block handles any exception: it rethrows
    ''' when pThrowException is True and returns False otherwise.
    ''' </summary>
    Public Function checkReady(ByVal pThrowException As Boolean) As Boolean Implements IFormPart.checkReady
        Try

            If (boxCom.SelectedIndex < 0) Then
                Throw New FormPartException("请选择串口")
            End If

            If (cmbBaudrate.SelectedIndex < 0) Then
                Throw New FormPartException("请选择波特率")
            End If

            If (boxParity.SelectedIndex < 0) Then
                Throw New FormPartException("请选择奇偶校验")
            End If

            If (boxFlowCtrl.SelectedIndex < 0) Then
                Throw New FormPartException("请选择流控制")
            End If


            If (boxDatabits.SelectedIndex < 0) Then
                Throw New FormPartException("请选择数据位")
            End If

            If (boxStopBits.SelectedIndex < 0) Then
                Throw New FormPartException("请选择停止位")
            End If

            Return True

        Catch ex As Exception
            If pThrowException Then
                Throw ex
            Else
                Return False
            End If
        End Try
    End Function

End Class
