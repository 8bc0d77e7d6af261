Imports DevComponents.DotNetBar

''' <summary>
''' Lists the timed commands of every gauge of the current configuration and adds, edits and sets
''' their parameters. mChanged tells the caller that the configuration was changed.
''' </summary>
Public Class FMTimerCommand
    Inherits Office2007Form

    ''' <summary>
    ''' Set True after any accepted add, edit or parameter dialog and reset only on Load, so the
    ''' caller reads it after the form closes.
    ''' </summary>
    Public Property mChanged As Boolean

    Private ReadOnly Property mGaugeList As List(Of Config_Gauge)
        Get
            ' The list is read from the shared current configuration on every access, so added
            ' commands go straight into the configuration, not into a copy.
            Return MyHub.mConfig.mCurrentCommConfig.mGaugeList
        End Get
    End Property

    Private Sub FMTimerCommand_Load(sender As Object, e As EventArgs) Handles Me.Load
        mChanged = False
        showData()
    End Sub

    ''' <summary>
    ''' Rebuilds the rows from scratch, one per command in gauge order, showing address, command,
    ''' the save flag as 是 (yes) or 否 (no), and the remark. Each row's Tag keeps the command object,
    ''' so edits act on the configuration itself.
    ''' </summary>
    Private Sub showData()
        xCommandList.Items.Clear()
        For Each lGauge As Config_Gauge In mGaugeList
            For Each lCommand As Config_Command In lGauge.mCommandList
                Dim lItem = xCommandList.Items.Add(lGauge.mAddress.ToString)
                lItem.SubItems.Add(lCommand.mCommand)
                lItem.SubItems.Add(If(lCommand.mNeedSave, "是", "否"))
                lItem.SubItems.Add(lCommand.mRemark)
                lItem.Tag = lCommand
            Next
        Next
    End Sub

    Private ReadOnly Property mSelectedCommand As Config_Command
        Get
            If xCommandList.SelectedItems.Count = 0 Then Return Nothing
            Return CType(xCommandList.SelectedItems(0).Tag, Config_Command)
        End Get
    End Property

    Private Sub xAdd_Click(sender As Object, e As EventArgs) Handles xAdd.Click
        Using dlg As New FMTimerCommandModify With {.mIsAdd = True, .mGaugeList = mGaugeList}
            ' The new command defaults to the selected row's gauge, or else to the main form's
            ' current gauge.
            dlg.mCurrentGaugeAddress = If(mSelectedCommand IsNot Nothing, mSelectedCommand.mGaugeAddress, MyHub.mMainForm.mGaugeAddress)
            If dlg.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                ' The address chosen in the dialog picks the gauge. The command is then linked
                ' back to that gauge and appended to its list.
                Dim lGauge = mGaugeList.Find(Function(p) p.mAddress = dlg.mConfigCommand.mGaugeAddress)
                dlg.mConfigCommand.mGaugeConfig = lGauge
                lGauge.mCommandList.Add(dlg.mConfigCommand)
                mChanged = True
                showData()
            End If
        End Using
    End Sub

    Private Sub xModify_Click(sender As Object, e As EventArgs) Handles xModify.Click
        Using dlg As New FMTimerCommandModify With {.mIsAdd = False, .mGaugeList = mGaugeList, .mConfigCommand = mSelectedCommand}
            If dlg.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                mChanged = True
                showData()
            End If
        End Using
    End Sub

    Private Sub xParameter_Click(sender As Object, e As EventArgs) Handles xParameter.Click
        Using dlg As New FMTimerCommandParameter
            If dlg.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                mChanged = True
            End If
        End Using
    End Sub
End Class
