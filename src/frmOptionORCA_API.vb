Public Class frmOptionORCA_API

    ' キャンセルボタンがクリックされたとき
    Private Sub cmdCancel_Click(sender As Object, e As EventArgs) Handles cmdCancel.Click
        Me.Close()
    End Sub

    ' 保存ボタンがクリックされたとき
    Private Sub cmdSave_Click(sender As Object, e As EventArgs) Handles cmdSave.Click
        Dim rtn As Integer
        Dim intWInterval As Integer

        ' An interval that is not a whole number leaves the dialog open and saves nothing, so no
        ' field is changed.
        If Integer.TryParse(txtInterval.Text, intWInterval) = False Then
            Exit Sub
        End If

        strORCA_HOST = txtHostName.Text
        strORCA_PORT = txtPortNumber.Text
        strORCA_USER = txtUserName.Text
        strORCA_PASSWD = txtPassword.Text
        intORCA_API_Interval = intWInterval

        ' Shared settings are already updated before this call, and the dialog closes whatever it
        ' returns.
        rtn = Put_Sys_ORCAAPI()

        Me.Close()

    End Sub

    ' ロードされたとき
    Private Sub frmOptionORCA_API_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        'アイコンの設定
        Me.Icon = frmMain.Icon

        'ORCA API
        txtHostName.Text = strORCA_HOST
        txtPortNumber.Text = strORCA_PORT
        txtUserName.Text = strORCA_USER
        txtPassword.Text = strORCA_PASSWD
        txtInterval.Text = intORCA_API_Interval.ToString

    End Sub

End Class
