''' <summary>
''' Edits the ORCA connection settings held in basORCA: loading copies the module fields into the
''' text boxes, and Save checks that port and digit count are numeric, copies the boxes back into
''' the fields and writes them to the ini file through Put_Sys_ORCA2 before closing.
''' </summary>
Public Class frmORCASetting2_2

    ' キャンセルボタンがクリックされたとき
    Private Sub cmdCancel_Click(sender As Object, e As EventArgs) Handles cmdCancel.Click
        Me.Close()
    End Sub

    ' 保存ボタンがクリックされたとき
    Private Sub cmdSave_Click(sender As Object, e As EventArgs) Handles cmdSave.Click
        Dim rtn As Integer

        ' ポート番号・患者番号桁数が数字でなければ何も保存しない
        If IsNumeric(txtPort.Text) = False OrElse IsNumeric(txtKeta.Text) = False Then
            MessageBox.Show("ポート番号と患者番号桁数は数字で入力して下さい。", "入力エラー", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If

        strORCAIPAddress = txtIPAddress.Text.Trim
        strORCAPort = txtPort.Text.Trim
        strORCADBName = txtDBName.Text.Trim
        strORCAUser = txtUser.Text.Trim
        ' Only the password is kept untrimmed, so its leading or trailing spaces are saved.
        strORCAPassword = txtPassword.Text
        intORCAKanjyaKeta = Integer.Parse(txtKeta.Text)

        rtn = Put_Sys_ORCA2()

        Me.Close()
    End Sub

    ' ロードされたとき
    Private Sub frmORCASetting2_2_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        'アイコンの設定
        Me.Icon = frmMain.Icon

        txtIPAddress.Text = strORCAIPAddress
        txtPort.Text = strORCAPort
        txtDBName.Text = strORCADBName
        txtUser.Text = strORCAUser
        txtPassword.Text = strORCAPassword
        txtKeta.Text = intORCAKanjyaKeta.ToString
    End Sub

End Class
