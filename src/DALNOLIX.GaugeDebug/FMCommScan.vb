' Scans serial ports for responding CIU devices, then scans one chosen CIU for gauges, and hands
' the chosen CIU configuration back to the application. The CIU scan tries every checked
' combination of port, baud rate, parity and address. The gauge scan tries gauge addresses 1 to 50
' on one CIU. Each scan runs in its own BackgroundWorker, sends a request and blocks on a shared
' AutoResetEvent, which a protocol message handler sets when a matching reply arrives. Progress
' calls use negative percentages as codes: -1 carries status text and -2 carries a found item. OK
' writes the selected CIU's configuration into MyHub.mConfig.
Imports System.IO.Ports
Imports System.Threading

Public Class FMCommScan
    Private mLoad As Boolean = False
    Private mText As String


    ''' <summary>
    ''' Fills the baud rate, COM port and parity panels from one EnumProvider; clear() is called
    ''' after each list before the provider is reused. The CIU address panel is not filled here.
    ''' </summary>
    Private Sub loadSelect()
        Dim mEm As New EnumProvider
        Dim bList = mEm.getBaudRateList
        Me.xItemPanelBaudRate.Items.Clear()
        For Each i In bList
            Me.xItemPanelBaudRate.Items.Add(New DevComponents.DotNetBar.CheckBoxItem(i.text, i.theValue.ToString))
        Next
        mEm.clear()

        Dim cList = mEm.getActiveComList
        Me.xItemPanelCOM.Items.Clear()
        For Each i In cList
            Me.xItemPanelCOM.Items.Add(New DevComponents.DotNetBar.CheckBoxItem(i.text, i.theValue.ToString))
        Next
        mEm.clear()

        Dim pList = mEm.getParityList
        Me.xItemPanelParity.Items.Clear()


        ' Parity items pass the value and text in the opposite order to the baud and COM items.
        ' The scan click reads Text and Name back into a ValueObject, and DoWork parses the
        ' parity's theValue as a Parity name. Changing the order here changes what reaches the
        ' scan.
        For Each j In pList
            Me.xItemPanelParity.Items.Add(New DevComponents.DotNetBar.CheckBoxItem(j.theValue.ToString, j.text))
        Next


    End Sub

    ''' <summary>
    ''' CancelAsync only raises CancellationPending. A worker blocked in its 3 second wait sees the
    ''' request only when it next checks the flag.
    ''' </summary>
    Private Sub FMCommScan_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        If Me.xBackScanCIU.IsBusy Then
            Me.xBackScanCIU.CancelAsync()
        End If

        If Me.xBackScanGauge.IsBusy Then
            Me.xBackScanGauge.CancelAsync()
        End If
    End Sub

    Private Sub FMCommScan_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' The panels must be filled before checkControl runs. At load there are no CIU items, so
        ' OK starts disabled.
        Call loadSelect()
        mText = Me.Text

        mLoad = True

        checkControl()

    End Sub

    ''' <summary>
    ''' Each "search all" box copies its checked state to every check box in its panel, and only
    ''' check box items are touched.
    ''' </summary>
    Private Sub xSearchAllBaudrate_CheckedChanged(sender As Object, e As EventArgs) Handles xSearchAllBaudrate.CheckedChanged
        For Each i As DevComponents.DotNetBar.BaseItem In Me.xItemPanelBaudRate.Items
            If TypeOf i Is DevComponents.DotNetBar.CheckBoxItem Then
                CType(i, DevComponents.DotNetBar.CheckBoxItem).Checked = Me.xSearchAllBaudrate.Checked
            End If
        Next

    End Sub

    ''' <summary>
    ''' Gathers the checked items of the four panels into the shared lists that xBackScanCIU_DoWork
    ''' reads. Any empty selection stops the scan before the worker starts. If the user keeps the
    ''' old results, newly found CIUs are appended to them, so repeats can appear.
    ''' </summary>
    Private Sub xScanCIU_Click(sender As Object, e As EventArgs) Handles xScanCIU.Click
        ' Both scans share the request and its wait event, so only one runs at a time.
        If Me.xBackScanCIU.IsBusy OrElse Me.xBackScanGauge.IsBusy Then Exit Sub

        '已经扫描存在
        If Me.xCIUItems.Items.Count > 0 Then
            If MsgBox("当前已有扫描CIU结果，在新的扫描之前是否把当前列表清空?", MsgBoxStyle.YesNo, My.Application.Info.ProductName) = MsgBoxResult.Yes Then
                Me.xCIUItems.Items.Clear()
                Me.xCIUItems.Refresh()
            End If
        End If

        _BRList.Clear()
        For Each i As DevComponents.DotNetBar.BaseItem In Me.xItemPanelBaudRate.Items
            If TypeOf i Is DevComponents.DotNetBar.CheckBoxItem Then
                If CType(i, DevComponents.DotNetBar.CheckBoxItem).Checked Then
                    ' Text goes to the first ValueObject argument and Name to the second, matching
                    ' how loadSelect built each item.
                    _BRList.Add(New ValueObject(i.Text, i.Name))
                End If
            End If
        Next
        If _BRList.Count <= 0 Then
            MsgBox("请至少选择一个波特率", MsgBoxStyle.OkOnly, My.Application.Info.Title)
            Exit Sub
        End If

        _COMList.Clear()
        For Each i As DevComponents.DotNetBar.BaseItem In Me.xItemPanelCOM.Items
            If TypeOf i Is DevComponents.DotNetBar.CheckBoxItem Then
                If CType(i, DevComponents.DotNetBar.CheckBoxItem).Checked Then
                    _COMList.Add(New ValueObject(i.Text, i.Name))
                End If
            End If
        Next
        If _COMList.Count <= 0 Then
            MsgBox("请至少选择一个串口", MsgBoxStyle.OkOnly, My.Application.Info.ProductName)
            Exit Sub
        End If

        _AddressList.Clear()
        For Each i As DevComponents.DotNetBar.BaseItem In Me.xItemPanelCIUAddress.Items
            If TypeOf i Is DevComponents.DotNetBar.CheckBoxItem Then
                If CType(i, DevComponents.DotNetBar.CheckBoxItem).Checked Then
                    ' Each checked address item's Text must parse as an integer, or Convert throws
                    ' here on the UI thread before any scan starts.
                    _AddressList.Add(Convert.ToInt32(i.Text))
                End If
            End If
        Next

        If _AddressList.Count <= 0 Then
            MsgBox("请至少选择一个地址", MsgBoxStyle.OkOnly, My.Application.Info.ProductName)
            Exit Sub
        End If

        _ParityList.Clear()
        For Each i As DevComponents.DotNetBar.BaseItem In Me.xItemPanelParity.Items
            If TypeOf i Is DevComponents.DotNetBar.CheckBoxItem Then
                If CType(i, DevComponents.DotNetBar.CheckBoxItem).Checked Then
                    _ParityList.Add(New ValueObject(i.Text, i.Name))
                End If
            End If
        Next

        If _ParityList.Count <= 0 Then
            MsgBox("请至少选择一个校验方式", MsgBoxStyle.OkOnly, My.Application.Info.ProductName)
            Exit Sub
        End If

        '开始扫描
        Me.xBackScanCIU.RunWorkerAsync()
        ' Past this point every list holds at least one entry, so the total computed in DoWork is
        ' at least 1 and the percentage division in ProgressChanged never divides by zero.
        showCIUScanHelp("扫描CIU开始")

        Me.xStopScanCIU.Enabled = True

    End Sub

    Private Sub xSearchAllCOM_CheckedChanged(sender As Object, e As EventArgs) Handles xSearchAllCOM.CheckedChanged
        For Each i As DevComponents.DotNetBar.BaseItem In Me.xItemPanelCOM.Items
            If TypeOf i Is DevComponents.DotNetBar.CheckBoxItem Then
                CType(i, DevComponents.DotNetBar.CheckBoxItem).Checked = Me.xSearchAllCOM.Checked
            End If
        Next

    End Sub

    Private Sub xSearchAllAddress_CheckedChanged(sender As Object, e As EventArgs) Handles xSearchAllAddress.CheckedChanged
        For Each i As DevComponents.DotNetBar.BaseItem In Me.xItemPanelCIUAddress.Items
            If TypeOf i Is DevComponents.DotNetBar.CheckBoxItem Then
                CType(i, DevComponents.DotNetBar.CheckBoxItem).Checked = Me.xSearchAllAddress.Checked
            End If
        Next

    End Sub

    Private Sub xSearchAllParity_CheckedChanged(sender As Object, e As EventArgs) Handles xSearchAllParity.CheckedChanged
        For Each i As DevComponents.DotNetBar.BaseItem In Me.xItemPanelParity.Items
            If TypeOf i Is DevComponents.DotNetBar.CheckBoxItem Then
                CType(i, DevComponents.DotNetBar.CheckBoxItem).Checked = Me.xSearchAllParity.Checked
            End If
        Next
    End Sub

    ''' <summary>
    ''' Sends one request per port, baud, parity and address combination and waits up to 3 seconds
    ''' for each reply. For example, 2 ports, 3 baud rates, 1 parity and 4 addresses give mMax = 24
    ''' probes. The first report sends (24, 0), which the progress handler shows as 0%.
    ''' </summary>
    Private Sub xBackScanCIU_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles xBackScanCIU.DoWork
        Dim mMax As Integer = _BRList.Count * _COMList.Count * _AddressList.Count * _ParityList.Count
        Dim mNo As Integer = 0
        Me.xBackScanCIU.ReportProgress(mMax, mNo)


        ' One protocol instance serves the whole scan and is disposed when it ends. Its replies go
        ' to _Protocol_messageReceived on whatever thread raises the event.
        Using mPr As New ProtocolEnraf(System.Guid.NewGuid)
            Dim mConfig As New Config_CIU
            AddHandler mPr.eMessageReceived, AddressOf Me._Protocol_messageReceived

            ' Only port, baud rate, parity and address vary during the scan. Data bits, stop bits
            ' and handshake stay fixed for every probe.
            mConfig.dataBits = 7
            mConfig.stopBits = StopBits.One
            mConfig.flowCtrl = Handshake.None


            For Each c In _COMList
                ' The Try wraps one port at a time. An exception on one port shows a message box
                ' and moves on to the next port, skipping that port's remaining combinations.
                Try
                    mConfig.commPort = c.theValue
                    For Each br In _BRList
                        mConfig.baudRate = br.theValue
                        For Each i In _ParityList
                            ' Enum.Parse throws unless theValue is a Parity member name or number.
                            ' That throw is caught per port.
                            mConfig.parity = System.Enum.Parse(GetType(Parity), CType(i.theValue, String))

                            For Each j In _AddressList
                                ' Cancellation is checked only here, once per address, so a stop
                                ' request can wait out a pending 3 second reply window.
                                If Me.xBackScanCIU.CancellationPending Then
                                    Me.xBackScanCIU.ReportProgress(-1, "扫描CIU任务被中断")
                                    Exit Sub
                                End If

                                mConfig.fCIUAddress = j
                                mPr.init(mConfig)
                                mPr.run(True)
                                Dim mAdapter As New EnrafProtocolRequesAdapter(mPr, mPr)
                                ' A late reply to the previous request must not count for this one.
                                Me._autoResetEvent.Reset()
                                ' The request packet is kept in the shared field so the message
                                ' handler can tell whether a reply belongs to it.
                                Me._RequestData = mAdapter.requestX(j, True)
                                If Me._RequestData Is Nothing Then
                                    Me.xBackScanCIU.ReportProgress(-1, "扫描地址位" & j & "出错，扫描将忽略此地址!")
                                    ' Skipped probes do not advance mNo, so the bar may finish
                                    ' below 100%.
                                    Continue For
                                End If

                                mNo += 1
                                Me.xBackScanCIU.ReportProgress(mMax, mNo)

                                ' The handler's Set releases this wait. A timeout means no
                                ' matching reply came within 3000 ms.
                                If Me._autoResetEvent.WaitOne(3000) Then
                                    Me.xBackScanCIU.ReportProgress(-1, "扫描到地址位" & j)

                                    ' mConfig keeps being changed by the loop, so the reported
                                    ' item is what Clone returns rather than mConfig itself.
                                    Me.xBackScanCIU.ReportProgress(-2, mConfig.Clone)

                                Else
                                    Me.xBackScanCIU.ReportProgress(-1, "扫描地址位" & j & "无响应，跳过此地址!")
                                End If

                            Next


                        Next
                    Next

                Catch ex As Exception
                    MsgBox(ex.Message)
                End Try

            Next

        End Using

    End Sub

    ''' <summary>
    ''' Written by whichever worker is running and read by both message handlers on the reply
    ''' thread. The IsBusy checks in both scan buttons keep the two scans from sharing it at once.
    ''' </summary>
    Private _RequestData As PacketEnrafRequest
    ''' <summary>
    ''' Starts unsignalled. Each Set releases one WaitOne and then resets on its own.
    ''' </summary>
    Private _autoResetEvent As New System.Threading.AutoResetEvent(False)

    ''' <summary>
    ''' An exception in the reply is shown, but the request match is still checked afterwards.
    ''' </summary>
    Private Sub _Protocol_messageReceived(sender As Object, e As ProtocolDataEventArgs)
        If e.mException IsNot Nothing Then
            showCIUScanHelp("扫描CIU出错:" & e.mException.Message)

        End If

        If Me._RequestData Is Nothing Then
            showCIUScanHelp("执行CIU扫描出错，未返回请求数据报文")
            Exit Sub
        End If
        ' Only a reply whose echoed request equals the current request signals the worker. Replies
        ' to other packets are ignored.
        If Me._RequestData.isEqual(e.mCommandData.mRequest) Then
            Me._autoResetEvent.Set()
        End If
    End Sub

    ''' <summary>
    ''' Called from worker and reply threads. Off the UI thread it re-posts itself with BeginInvoke
    ''' and returns, so the label is only set on the UI thread.
    ''' </summary>
    Private Sub showCIUScanHelp(ByVal pMessage As String)
        If Me.InvokeRequired Then
            Me.BeginInvoke(New Action(Of String)(AddressOf showCIUScanHelp), pMessage)
            Exit Sub
        End If

        Me.xCIUScanProgress.Text = pMessage

    End Sub

    ''' <summary>
    ''' The item's Tag carries the Config_CIU that the item click, the gauge scan and OK all read
    ''' back.
    ''' </summary>
    Private Sub addCIUItem(ByVal pCIUConfig As Config_CIU)
        If Me.InvokeRequired Then
            Me.BeginInvoke(New Action(Of Config_CIU)(AddressOf Me.addCIUItem), pCIUConfig)
            Exit Sub
        End If
        Dim mItem = Me.xCIUItems.AddItem(String.Format("串口:{0},波特率:{1},校验位:{2},地址:{3}", pCIUConfig.commPort,
                                                       pCIUConfig.baudRate, pCIUConfig.parity, pCIUConfig.fCIUAddress))
        mItem.Tag = pCIUConfig
        AddHandler mItem.Click, AddressOf ciuItem_Click
        Me.xCIUItems.Refresh()
    End Sub

    ''' <summary>
    ''' Shows the gauge scan button and gives it the clicked CIU's configuration through its Tag.
    ''' </summary>
    Private Sub ciuItem_Click(sender As Object, e As EventArgs)
        If TypeOf sender Is DevComponents.DotNetBar.BaseItem Then
            Dim mItem = CType(sender, DevComponents.DotNetBar.BaseItem)
            If mItem.Tag IsNot Nothing Then

                Me.xScanGauge.Visible = True
                Me.xScanGauge.Tag = mItem.Tag
                Me.xPanelGauge.Refresh()
            End If
        End If

    End Sub


    ''' <summary>
    ''' Changing the selection drops the chosen CIU from the gauge button, so the gauge scan needs
    ''' another item click.
    ''' </summary>
    Private Sub xCIUItems_SelectedIndexChanged(sender As Object, e As EventArgs) Handles xCIUItems.SelectedIndexChanged
        Me.xScanGauge.Visible = False
        Me.xScanGauge.Tag = Nothing
        Me.xPanelGauge.Refresh()
        checkControl()

    End Sub

    Private Sub xCIUItems_ItemRemoved(sender As Object, e As DevComponents.DotNetBar.ItemRemovedEventArgs) Handles xCIUItems.ItemRemoved
        Me.xScanGauge.Visible = False
        Me.xScanGauge.Tag = Nothing
        Me.xPanelGauge.Refresh()

    End Sub

    ''' <summary>
    ''' Runs on the UI thread. A negative percentage is a code: -1 shows the text in UserState and
    ''' -2 adds a found CIU. Otherwise ProgressPercentage is the total and UserState the count done.
    ''' For example, (24, 6) gives 6 / 24 * 100 = 25%.
    ''' </summary>
    Private Sub xBackScanCIU_ProgressChanged(sender As Object, e As System.ComponentModel.ProgressChangedEventArgs) Handles xBackScanCIU.ProgressChanged
        If e.ProgressPercentage < 0 Then

            Select Case e.ProgressPercentage
                Case -1

                    If e.UserState IsNot Nothing Then
                        Me.showCIUScanHelp(Convert.ToString(e.UserState))
                    End If
                Case -2

                    If e.UserState IsNot Nothing Then
                        Me.addCIUItem(CType(e.UserState, Config_CIU))
                    End If


            End Select

        Else
            If e.UserState IsNot Nothing Then
                Dim mPercent As Double = Convert.ToInt32(e.UserState) / Convert.ToDouble(e.ProgressPercentage) * 100.0
                If Not Me.xCIUScanProgress.Visible Then
                    Me.xCIUScanProgress.Visible = True
                    Me.xStopScanCIU.Visible = True
                    Me.xItemPanelCIU.Refresh()
                End If
                Me.xCIUScanProgress.Value = Convert.ToInt32(mPercent)
            End If
        End If

    End Sub

    ''' <summary>
    ''' Runs whether the scan finished, was cancelled or exited early. It hides the progress
    ''' controls and re-evaluates OK.
    ''' </summary>
    Private Sub xBackScanCIU_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles xBackScanCIU.RunWorkerCompleted

        Me.xCIUScanProgress.Visible = False
        showCIUScanHelp("")

        Me.xStopScanCIU.Visible = False
        Me.xItemPanelCIU.Refresh()

        checkControl()

    End Sub

    ''' <summary>
    ''' The button is disabled at once so repeated clicks do nothing while the worker reaches its
    ''' next cancellation check.
    ''' </summary>
    Private Sub xStopScanCIU_Click(sender As Object, e As EventArgs) Handles xStopScanCIU.Click
        Me.xStopScanCIU.Enabled = False
        If Me.xBackScanCIU.IsBusy Then
            Me.xBackScanCIU.CancelAsync()
        End If
    End Sub

    ''' <summary>
    ''' Stricter than the CIU handler: the reply must also pass compareAnswer before the gauge
    ''' worker is released.
    ''' </summary>
    Private Sub _Protocol2_messageReceived(sender As Object, e As ProtocolDataEventArgs)
        If e.mException IsNot Nothing Then
            showCIUScanHelp("扫描仪表出错:" & e.mException.Message)

        End If

        If Me._RequestData Is Nothing Then
            showCIUScanHelp("执行仪表扫描出错，未返回请求数据报文")
            Exit Sub
        End If
        If Me._RequestData.isEqual(e.mCommandData.mRequest) AndAlso Me._RequestData.compareAnswer(e.mCommandData, True) Then
            Me._autoResetEvent.Set()
        End If
    End Sub

    ''' <summary>
    ''' The Tag is set only by clicking a CIU item and is cleared when the selection changes or an
    ''' item is removed.
    ''' </summary>
    Private Sub xScanGauge_Click(sender As Object, e As EventArgs) Handles xScanGauge.Click
        If Me.xScanGauge.Tag Is Nothing Then
            MsgBox("请选择已扫描的CIU项", MsgBoxStyle.OkOnly, My.Application.Info.Title)
            Exit Sub
        End If
        If Me.xBackScanCIU.IsBusy OrElse Me.xBackScanGauge.IsBusy Then Exit Sub

        If Me.xGaugeItems.Items.Count > 0 Then
            If MsgBox("当前已有扫描的仪表结果，在新的扫描之前是否把当前列表清空?", MsgBoxStyle.YesNo, My.Application.Info.ProductName) = MsgBoxResult.Yes Then
                ' The gauges found before are dropped from the CIU's configuration too.
                CType(Me.xScanGauge.Tag, Config_CIU).mGaugeList.Clear()
                Me.xGaugeItems.Items.Clear()
                Me.xGaugeItems.Refresh()
            End If
        End If


        ' The same Config_CIU object from the CIU item's Tag goes to the worker. Found gauges are
        ' added to its mGaugeList, so OK later passes them on with it. If the old list was kept,
        ' repeated gauges are added again.
        Me.xBackScanGauge.RunWorkerAsync(Me.xScanGauge.Tag)
        showGaugeScanHelp("扫描仪表开始")

        Me.xStopScanGauge.Enabled = True

    End Sub

    ''' <summary>
    ''' Probes gauge addresses 1 to 50 and stops after 20 silent addresses in a row. For example,
    ''' with gauges at 1 to 3, addresses 4 to 23 time out and the count reaches 20. The check at
    ''' address 24 then ends the scan. A null request does not add to that count.
    ''' </summary>
    Private Sub xBackScanGauge_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles xBackScanGauge.DoWork
        Dim mMax As Integer = 50
        Dim mNo As Integer = 0
        Dim mNoResponse As Integer = 0
        Me.xBackScanGauge.ReportProgress(mMax, mNo)


        Using mPr As New ProtocolEnraf(System.Guid.NewGuid)
            Dim mConfig As Config_CIU = CType(e.Argument, Config_CIU)
            AddHandler mPr.eMessageReceived, AddressOf Me._Protocol2_messageReceived

            For i As Integer = 1 To mMax
                Try

                    If mNoResponse >= 20 Then
                        Exit Sub
                    End If
                    If Me.xBackScanGauge.CancellationPending Then
                        Me.xBackScanGauge.ReportProgress(-1, "扫描仪表任务被中断")
                        Exit Sub
                    End If

                    ' The protocol is initialised and started again for every address with the
                    ' same CIU settings.
                    mPr.init(mConfig)
                    mPr.run(True)
                    Dim mAdapter As New EnrafProtocolRequesAdapter(mPr, mPr)
                    Me._autoResetEvent.Reset()
                    Me._RequestData = mAdapter.requestZ3A(i, True)

                    If Me._RequestData Is Nothing Then
                        Me.xBackScanGauge.ReportProgress(-1, "扫描仪表" & i & "出错，扫描将忽略此仪表地址!")
                        Continue For
                    Else
                        ' The loop index is the count, so gauge 10 of 50 shows as 20%.
                        Me.xBackScanGauge.ReportProgress(mMax, i)

                        If Me._autoResetEvent.WaitOne(3000) Then
                            Me.xBackScanGauge.ReportProgress(-1, "扫描仪表" & i)
                            mNoResponse = 0
                            Dim mGauge = New Config_Gauge(i)
                            ' The gauge list is changed on the worker thread while the UI thread
                            ' only receives the new gauge through progress code -2.
                            mConfig.mGaugeList.Add(mGauge)
                            Me.xBackScanGauge.ReportProgress(-2, mGauge)

                        Else
                            mNoResponse += 1

                            Me.xBackScanGauge.ReportProgress(-1, "扫描仪表" & i & "无响应，跳过此地址!")
                        End If
                    End If
                Catch ex As Exception
                    ' Errors are shown per address and the loop continues with the next one.
                    MsgBox(ex.Message)
                End Try


            Next

        End Using

    End Sub

    ''' <summary>
    ''' Uses the same code scheme as xBackScanCIU_ProgressChanged, applied to the gauge controls.
    ''' </summary>
    Private Sub xBackScanGauge_ProgressChanged(sender As Object, e As System.ComponentModel.ProgressChangedEventArgs) Handles xBackScanGauge.ProgressChanged
        If e.ProgressPercentage < 0 Then

            Select Case e.ProgressPercentage
                Case -1

                    If e.UserState IsNot Nothing Then
                        Me.showGaugeScanHelp(Convert.ToString(e.UserState))
                    End If
                Case -2

                    If e.UserState IsNot Nothing Then
                        Me.addGaugeItem(CType(e.UserState, Config_Gauge))
                    End If

            End Select

        Else
            If e.UserState IsNot Nothing Then
                Dim mPercent As Double = Convert.ToInt32(e.UserState) / Convert.ToDouble(e.ProgressPercentage) * 100.0
                If Not Me.xGaugeScanProgress.Visible Then
                    Me.xGaugeScanProgress.Visible = True
                    Me.xStopScanGauge.Visible = True
                    Me.xPanelGauge.Refresh()
                End If
                Me.xGaugeScanProgress.Value = Convert.ToInt32(mPercent)
            End If
        End If

    End Sub

    Private Sub showGaugeScanHelp(ByVal pMessage As String)
        If Me.InvokeRequired Then
            Me.BeginInvoke(New Action(Of String)(AddressOf showGaugeScanHelp), pMessage)
            Exit Sub
        End If

        Me.xGaugeScanProgress.Text = pMessage

    End Sub

    Private Sub xBackScanGauge_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles xBackScanGauge.RunWorkerCompleted
        Me.xGaugeScanProgress.Visible = False
        showGaugeScanHelp("")
        Me.xStopScanGauge.Visible = False
        Me.xPanelGauge.Refresh()

        checkControl()

    End Sub

    ''' <summary>
    ''' Marshals to the UI thread like addCIUItem. The Tag holds the Config_CIU's gauge entry.
    ''' </summary>
    Private Sub addGaugeItem(ByVal pGaugeConfig As Config_Gauge)
        If Me.InvokeRequired Then
            Me.BeginInvoke(New Action(Of Config_Gauge)(AddressOf Me.addGaugeItem), pGaugeConfig)
            Exit Sub
        End If

        Dim mItem = Me.xGaugeItems.AddItem(String.Format("仪表:{0}", pGaugeConfig.mAddress))
        mItem.Tag = pGaugeConfig
        AddHandler mItem.Click, AddressOf gaugeItem_Click
        Me.xGaugeItems.ResizeItemsToFit = False
        Me.xGaugeItems.Refresh()
    End Sub


    Private Sub gaugeItem_Click(sender As Object, e As EventArgs)


    End Sub


    Private Sub xStopScanGauge_Click(sender As Object, e As EventArgs) Handles xStopScanGauge.Click
        Me.xStopScanGauge.Enabled = False
        If Me.xBackScanGauge.IsBusy Then
            Me.xBackScanGauge.CancelAsync()
        End If
    End Sub

    Private Sub checkControl()
        ' This is called at load, when the CIU selection changes and when either scan completes.
        ' OK needs a selected CIU item that carries a configuration.
        If Me.xCIUItems.SelectedItem Is Nothing OrElse Me.xCIUItems.SelectedItem.Tag Is Nothing Then
            Me.xOK.Enabled = False
        Else
            Me.xOK.Enabled = True
        End If

    End Sub

    ''' <summary>
    ''' Only a selected item with a configuration can be accepted. A warning is shown when the
    ''' current configuration already has gauges, since accepting replaces it. Setting DialogResult
    ''' closes the dialog when it was shown modally.
    ''' </summary>
    Private Sub xOK_Click(sender As Object, e As EventArgs) Handles xOK.Click
        If Me.xCIUItems.SelectedItem IsNot Nothing AndAlso Me.xCIUItems.SelectedItem.Tag IsNot Nothing Then
            If MyHub.mConfig.mCurrentCommConfig IsNot Nothing AndAlso MyHub.mConfig.mCurrentCommConfig.mGaugeList IsNot Nothing AndAlso MyHub.mConfig.mCurrentCommConfig.mGaugeList.Count > 0 Then
                If MsgBox("确定后原有仪表配置和定时命令配置将被覆盖,所有定时命令需要重新配置，是否继续？", MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.No Then
                    Exit Sub
                End If

            End If
            MyHub.mConfig.mConfigComm = CType(Me.xCIUItems.SelectedItem.Tag, Config_CIU)

            Me.DialogResult = Windows.Forms.DialogResult.OK
        End If

    End Sub

    Private Sub xCancel_Click(sender As Object, e As EventArgs) Handles xCancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub

    ''' <summary>
    ''' Rebuilt from the panels on the UI thread by each CIU scan click and only read by
    ''' xBackScanCIU_DoWork while it runs.
    ''' </summary>
    Private _BRList As New List(Of ValueObject)
    Private _COMList As New List(Of ValueObject)
    Private _AddressList As New List(Of Integer)
    Private _ParityList As New List(Of ValueObject)

End Class
