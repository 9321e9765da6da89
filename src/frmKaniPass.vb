' パスワード認証の画面。メーカーのパスワード変換方式（intPassHoushiki）はここにないため、
' パスワードの確認は代わりのもので、どのパスワードも受け付けない。
' パスワードなしでは、初回起動日（iniファイルに記録）から intFreeDay 日の間だけ試用できる。
Public Class frmKaniPass

    ''' <summary>
    ''' Days left of the trial, set at load and checked by the trial button.
    ''' </summary>
    Dim intWNokori As Integer = 0 '試用の残り日数

    Private Sub frmKaniPass_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        Dim ret As Integer
        Dim buf As New System.Text.StringBuilder
        buf.Capacity = 256
        Dim iniFileName As String = basORCA.Get_IniFileName()
        Dim datWFirstDay As Date

        Me.Icon = frmMain.Icon

        '選択されるまでは使用不可
        intUserComplet = -1

        '初回起動日（初回は今日を記録）
        ret = basNetKyoutuu.GetPrivateProfileString("KaniPass", "FirstDay", "", buf, buf.Capacity, iniFileName)
        ' A missing or unparsable FirstDay is replaced by today and saved, so the first run starts
        ' a full trial.
        If Date.TryParseExact(buf.ToString, "yyyyMMdd", Nothing, Globalization.DateTimeStyles.None, datWFirstDay) = False Then
            datWFirstDay = Date.Today
            ret = basNetKyoutuu.WritePrivateProfileString("KaniPass", "FirstDay", datWFirstDay.ToString("yyyyMMdd"), iniFileName)
        End If

        ' With intFreeDay 14 and a first day 3 days ago this is 11; 14 or more days ago gives 0 or
        ' less, the ended case.
        intWNokori = intFreeDay - (Date.Today - datWFirstDay).Days
        ' A first day in the future would lengthen the trial (2 days ahead gives 16), so it ends
        ' the trial instead.
        If intWNokori > intFreeDay Then
            intWNokori = 0
        End If

        txtProductID.Text = strProductID1 & strProductID2
        lblMemberHP.Text = strMemberHP
        If intWNokori > 0 Then
            lblFreeDay.Text = "試用期間　残り " & intWNokori.ToString & " 日"
        Else
            lblFreeDay.Text = "試用期間は終了しました。"
        End If
    End Sub

    ' 認証ボタン：代わりの確認のため、どのパスワードも違うとする
    Private Sub cmdOK_Click(sender As System.Object, e As System.EventArgs) Handles cmdOK.Click
        MessageBox.Show("パスワードが違います。", "パスワード認証", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        txtPassword.Focus()
    End Sub

    ' 試用ボタン
    Private Sub cmdTrial_Click(sender As System.Object, e As System.EventArgs) Handles cmdTrial.Click
        If intWNokori <= 0 Then
            MessageBox.Show("試用期間が終了しました。パスワードを入力して下さい。", "試用期間終了", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If
        ' 0 is the trial state of intUserComplet, as -1 is the unusable one.
        intUserComplet = 0
        Me.Close()
    End Sub

    ' 終了ボタン
    Private Sub cmdCancel_Click(sender As System.Object, e As System.EventArgs) Handles cmdCancel.Click
        intUserComplet = -1
        Me.Close()
    End Sub

End Class
