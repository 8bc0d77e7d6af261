''' <summary>
''' Lets the user edit the folder and scan interval for timer commands, both kept in My.Settings. On
''' load both controls are filled from settings and OK is disabled. Any edit to either control
''' enables OK. OK writes both values back and closes only if the folder exists; Cancel closes
''' without writing.
''' </summary>
Public Class FMTimerCommandParameter

#Region "窗体加载"

    Private Sub FMTimerCommandParameter_Load(sender As Object, e As EventArgs) Handles Me.Load
        Me.loadData()
        ' Must follow loadData: filling the controls raises TextChanged and ValueChanged, which
        ' enable OK, so this call disables it again.
        Me.checkControl(False)
    End Sub

#End Region

#Region "数据加载/保存"

    Private Sub loadData()
        If String.IsNullOrEmpty(My.Settings.TimerCommandSavePath) Then
            ' With no saved path, the default is the product-named folder under My Documents,
            ' created so the later existence checks pass.
            Me.xFilePath.Text = My.Computer.FileSystem.SpecialDirectories.MyDocuments & "\" & My.Application.Info.ProductName
            My.Computer.FileSystem.CreateDirectory(Me.xFilePath.Text)
        Else
            Me.xFilePath.Text = My.Settings.TimerCommandSavePath
        End If
        Me.xScanInterval.Value = My.Settings.TimerCommandInterval
    End Sub

    Private Sub xOK_Click(sender As Object, e As EventArgs) Handles xOK.Click
        Me.saveData()
    End Sub

    Private Sub saveData()
        ' When the folder is missing, neither setting changes and DialogResult stays unset, so the
        ' form stays open for correction.
        If System.IO.Directory.Exists(Me.xFilePath.Text) = False Then
            MsgBox("您输入的文件夹不存在！", , My.Application.Info.Title)
        Else
            My.Settings.TimerCommandSavePath = Me.xFilePath.Text
            My.Settings.TimerCommandInterval = Me.xScanInterval.Value
            Me.DialogResult = Windows.Forms.DialogResult.OK
        End If
    End Sub

    Private Sub xCancel_Click(sender As Object, e As EventArgs) Handles xCancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub


#End Region

#Region "检查页面上的控件数据是否有输入"

    Private Sub checkControl(pIsChange As Boolean)
        If pIsChange Then
            Me.xOK.Enabled = True
        Else
            Me.xOK.Enabled = False
        End If
    End Sub

    Private Sub xScanInterval_ValueChanged(sender As Object, e As EventArgs) Handles xScanInterval.ValueChanged
        Me.checkControl(True)
    End Sub

    Private Sub xFilePath_TextChanged(sender As Object, e As EventArgs) Handles xFilePath.TextChanged
        Me.checkControl(True)
    End Sub

#End Region

#Region "保存文件地址"

    Private Sub xFilePath_LostFocus(sender As Object, e As EventArgs) Handles xFilePath.LostFocus
        ' Only warns: the text is kept and focus is free to move, and an empty box counts as
        ' missing.
        If String.IsNullOrEmpty(Me.xFilePath.Text) OrElse System.IO.Directory.Exists(Me.xFilePath.Text) = False Then
            MsgBox("您输入的文件夹不存在！", , My.Application.Info.Title)
        End If
    End Sub

    Private Sub xBtnPath_Click(sender As Object, e As EventArgs) Handles xBtnPath.Click
        With Me.xFolderDialog
            ' The browser opens at the typed folder when it exists, else the default; the box
            ' changes only when the user confirms.
            If String.IsNullOrEmpty(Me.xFilePath.Text) OrElse System.IO.Directory.Exists(Me.xFilePath.Text) = False Then
                Me.xFolderDialog.SelectedPath = My.Computer.FileSystem.SpecialDirectories.MyDocuments & "\" & My.Application.Info.ProductName
            Else
                Me.xFolderDialog.SelectedPath = Me.xFilePath.Text
            End If
            If .ShowDialog = Windows.Forms.DialogResult.OK Then
                Me.xFilePath.Text = .SelectedPath
            End If
        End With
    End Sub

#End Region

End Class
