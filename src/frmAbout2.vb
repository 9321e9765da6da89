Public Class frmAbout2

    Private Sub frmAbout2_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        Me.Icon = frmMain.Icon

        lblTitle.Text = My.Application.Info.Title
        lblVersion.Text = "バージョン " & My.Application.Info.Version.ToString
        lblCopyright.Text = My.Application.Info.Copyright
    End Sub

    Private Sub cmdOK_Click(sender As System.Object, e As System.EventArgs) Handles cmdOK.Click
        Me.Close()
    End Sub

End Class
