''' <summary>
''' Edits the shared serial communication settings in MyHub.mConfig.mConfigComm. On load it hands
''' that same object to xCommPortConfig1 and copies the CIU address and delay into the numeric
''' boxes. OK is enabled only while xCommPortConfig1.checkReady(False) is true after each eChanged
''' event. On OK the form asks the control to saveData(False), writes the address and delay back as
''' integers and forces protocolType to 0, so edits land directly on the shared object. Errors show
''' a message and leave the dialog open; Cancel only sets the result.
''' </summary>
Public Class FrmCommConfigModify
    Public mComRow As Config_CIU

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()


        ' Add any initialization after the InitializeComponent() call.

    End Sub

    Private Sub FrmCommConfigModify_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        If Not Me.DesignMode = True Then
            If (Not MyHub.mConfig.mConfigComm Is Nothing) Then
                Me.mComRow = MyHub.mConfig.mConfigComm




                Me.xCommPortConfig1.mComRow = Me.mComRow

                With Me.mComRow
                    Me.xCIUAddress.Value = .fCIUAddress
                    Me.xDelayMSecond.Value = .fDelayMSecond

                End With
                Me.labHelp.Visible = True
            End If
        End If
    End Sub
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Try
            Me.xCommPortConfig1.saveData(False)

            With Me.mComRow
                .fCIUAddress = Decimal.ToInt32(Me.xCIUAddress.Value)
                .protocolType = 0
                .fDelayMSecond = Decimal.ToInt32(Me.xDelayMSecond.Value)
            End With

            Me.DialogResult = Windows.Forms.DialogResult.OK
        Catch ex As FormPartException
            MsgBox(ex.Message)
        Catch ex As Exception
            MsgBox("保存数据时出现错误:" + ex.Message, , My.Settings.projectName)
        End Try
    End Sub

    Protected Overridable Sub checkControl(ByVal sender As Object, ByVal e As System.EventArgs) Handles xCommPortConfig1.eChanged
        '系统状态设置完毕
        If Me.xCommPortConfig1.checkReady(False) Then
            Me.btnOK.Enabled = True
        Else
            Me.btnOK.Enabled = False
        End If
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel

    End Sub
End Class
