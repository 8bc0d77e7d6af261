' Fills the about dialog from the application's assembly information when it loads, closes it on
' OK, and starts whatever target the link label's clickable text stores when that text is clicked.
Imports System.Reflection
Imports System.IO

Public NotInheritable Class AboutBox

    Private Sub AboutBox_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        ' 将对话框标题设置为“关于 (程序名称)”
        Dim appTitle As String
        ' When the assembly has no title, the assembly name without its extension is used instead.
        If My.Application.Info.Title <> "" Then
            appTitle = My.Application.Info.Title
        Else
            appTitle = Path.GetFileNameWithoutExtension(My.Application.Info.AssemblyName)
        End If
        Me.Text = String.Format("关于 {0}", appTitle)
        ' 用应用程序程序集的当前值初始化所有标签
        Me.LabelProductName.Text = My.Application.Info.ProductName
        Me.LabelVersion.Text = String.Format("版本 {0}", My.Application.Info.Version.ToString)
        Me.LabelCopyright.Text = My.Application.Info.Copyright
        Me.LabelCompanyName.Text = My.Application.Info.CompanyName
        Me.TextBoxDescription.Text = My.Application.Info.Description
        ' Makes the first four characters of the label clickable, and stores the mail target that
        ' LinkLabel1_LinkClicked later hands to Process.Start.
        LinkLabel1.Links.Add(0, 4, "mailto:contact@mail.example")

    End Sub

    Private Sub OKButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OKButton.Click
        Me.Close()
    End Sub

    Private Sub LinkLabel1_LinkClicked(sender As System.Object, e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        System.Diagnostics.Process.Start(Convert.ToString(e.Link.LinkData))
    End Sub
End Class
