''' <summary>
''' Offers two configuration choices: xConfigByScan sets mConfigByScan to True, xConfigByKnow sets
''' it to False, and either closes the dialog with OK, so callers read mConfigByScan afterwards.
''' </summary>
Public Class FMCommAdapter

    Public Property mConfigByScan As Boolean = False

    Private Sub xConfigByKnow_Click(sender As Object, e As EventArgs) Handles xConfigByKnow.Click
        mConfigByScan = False

        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub

    Private Sub xConfigByScan_Click(sender As Object, e As EventArgs) Handles xConfigByScan.Click
        mConfigByScan = True

        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub
End Class
