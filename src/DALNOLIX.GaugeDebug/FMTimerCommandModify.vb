' Provides a dialog that adds or edits a Config_Command tied to a gauge address. Before showing
' it, the caller sets mIsAdd and mGaugeList, plus mCurrentGaugeAddress when adding or
' mConfigCommand when editing. On Load, loadSelect fills the address list, then showData copies
' the existing command into the fields, or the current gauge is preselected. OK either builds a
' new Config_Command or writes into the existing one, and the caller reads mConfigCommand after
' DialogResult OK.
Imports DevComponents.DotNetBar
Public Class FMTimerCommandModify
    Inherits Office2007Form

    Public Property mIsAdd As Boolean
    Public Property mCurrentGaugeAddress As Integer
    Public Property mGaugeList As List(Of Config_Gauge)
    Public Property mConfigCommand As Config_Command

    Private Sub FMTimerCommandModify_Load(sender As System.Object, e As System.EventArgs) Handles Me.Load
        ' Edit mode needs a command, so without one the dialog returns Cancel before any control
        ' is filled.
        If Not mIsAdd AndAlso mConfigCommand Is Nothing Then
            MsgBox("请选择要修改的命令项", , My.Application.Info.Title)
            DialogResult = Windows.Forms.DialogResult.Cancel
            Exit Sub
        End If


        loadSelect()
        If Not mIsAdd Then
            showData()
        Else
            ' IndexOf gives -1 when the address is absent from the list.
            If mCurrentGaugeAddress > 0 Then
                xGaugeList.SelectedIndex = xGaugeList.Items.IndexOf(mCurrentGaugeAddress)
            End If
        End If
        
    End Sub

    Private Sub showData()
        If mConfigCommand IsNot Nothing Then
            With mConfigCommand
                xCommand.Text = .mCommand
                xNeedSave.Checked = .mNeedSave
                xRemark.Text = .mRemark
            End With
        End If
    End Sub
    Private Sub loadSelect()
        xGaugeList.Items.Clear()


        If mGaugeList IsNot Nothing AndAlso mGaugeList.Count > 0 Then
            mGaugeList.ForEach(
                Sub(pGaugeConfig As Config_Gauge)
                    xGaugeList.Items.Add(pGaugeConfig.mAddress)
                End Sub)
        End If

        ' In edit mode the list is locked because xOK_Click never writes the address back into an
        ' existing command.
        If Not mIsAdd AndAlso mConfigCommand IsNot Nothing Then
            xGaugeList.SelectedIndex = xGaugeList.Items.IndexOf(mConfigCommand.mGaugeAddress)
            xGaugeList.Enabled = False
        Else
            If xGaugeList.Items.Count > 0 Then
                xGaugeList.SelectedIndex = 0
            End If
        End If
    End Sub



    Private Sub xOK_Click(sender As System.Object, e As System.EventArgs) Handles xOK.Click
        If mIsAdd Then
            mConfigCommand = New Config_Command With {
                .mCommand = xCommand.Text.Trim(),
                .mGaugeAddress = CInt(xGaugeList.SelectedItem),
                .mNeedSave = xNeedSave.Checked,
                .mRemark = xRemark.Text
            }
        Else
            ' Edits change the caller's object in place, and only on OK.
            With mConfigCommand
                .mCommand = xCommand.Text.Trim()
                .mNeedSave = xNeedSave.Checked
                .mRemark = xRemark.Text
            End With
        End If

        DialogResult = Windows.Forms.DialogResult.OK
    End Sub

    Private Sub xCancel_Click(sender As System.Object, e As System.EventArgs) Handles xCancel.Click
        DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub

    Private Sub xCommand_KeyUp(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles xCommand.KeyUp
        Dim lCaret As Integer = xCommand.SelectionStart
        xCommand.Text = xCommand.Text.ToUpper()
        ' Replacing Text puts the caret back at the start, so it is put back where it was.
        xCommand.SelectionStart = lCaret
    End Sub
End Class
