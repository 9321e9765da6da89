''' <summary>
''' The main window of the program. On load it sets shared licence values, shows the frmKaniPass
''' password dialog, and reads the start-up command line. It then loads settings, opens a shared
''' Npgsql connection and fetches department and disease master counts into module-level variables.
''' Buttons and menus each open a modal child dialog owned by this form. Any load failure is caught
''' and shown in a message box, and the form stays open.
''' </summary>
Public Class frmMain

    Private Sub cmdCopy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCopy.Click
        Dim obj As New frmCopy

        obj.ShowInTaskbar = False
        obj.ShowDialog(Me)
        ' A form shown with ShowDialog is not disposed when it closes, so each handler disposes it
        ' explicitly after the dialog returns.
        obj.Dispose()
    End Sub

    Private Sub cmdEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEdit.Click
        Dim obj As New frmEdit

        obj.ShowInTaskbar = False
        obj.ShowDialog(Me)
        obj.Dispose()
    End Sub

    Private Sub cmdEnd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEnd.Click
        Me.Close()
    End Sub

    Private Sub cmdUpdate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdUpdate.Click
        Dim obj As New frmUpdate

        obj.ShowInTaskbar = False
        obj.ShowDialog(Me)
        obj.Dispose()
    End Sub

    Private Sub frmMain_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim lngRC As Integer
        Dim strCommand As String
        Dim objKaniPass As frmKaniPass

        ' These shared values are assigned before the password dialog opens, so they are already
        ' set while it runs.
        Try
            '(カレンダーマスク)フリー使用期間(日)
            intFreeDay = 14

            'Product_ID 前半
            strProductID1 = "W"

            'Product_ID 後半
            strProductID2 = "P"

            'パスワード変換方式 1:標準  2:カスタム１
            intPassHoushiki = 1

            'ホームページ　会員制ダウンロード先
            strMemberHP = "http://www.vendor.example/pass/member_orca_teikisyoho_copy.htm"

            'パスワード設定
            objKaniPass = New frmKaniPass

            objKaniPass.ShowInTaskbar = False
            ' The outcome is read afterwards through intUserComplet. A value of -1 ends the
            ' process, 0 marks trial use, and other values run normally.
            objKaniPass.ShowDialog(Me)
            objKaniPass.Dispose()

            '開始コマンドライン取得
            strCommand = Get_CommandLine()

            'ローカルデバッグモード指定

            '開始コマンドライン
            If strCommand.Length > 0 Then
                ' The check runs after the password dialog, so the token overrides its result. For
                ' example, "Debug55 abc" sets intUserComplet and intDedbugMode to 1 and leaves
                ' "abc".
                If strCommand.IndexOf("Debug55") >= 0 Then

                    '使用認証をＯＫにする
                    intUserComplet = 1

                    'ローカルデバッグモードにする
                    intDedbugMode = 1

                    '開始コマンドラインを元に戻す
                    strCommand = strCommand.Replace("Debug55", "").Trim
                End If
            End If

            ' A value of -1 for intUserComplet stops the process at once with End, and the rest of
            ' the load is skipped.
            strStartUpCommand = strCommand

            'パスワードOKかどうか判断
            If intUserComplet = -1 Then
                End
            End If

            'フォームのタイトル表示
            If intUserComplet = 0 Then
                ' Only the trial state (0) adds the suffix. A debug start has already forced the
                ' value to 1.
                Me.Text = Me.Text & " - 試用中"
            End If

            ' These calls run before the address check below. Their return codes are not examined.
            lngRC = Get_Sys()
            lngRC = Get_Sys_ORCA2()
            lngRC = Get_Sys_ORCAAPI()

            ' The manual menu is enabled only when manual.pdf exists, because mnuHelpManual_Click
            ' opens that same path.
            mnuHelpManual.Enabled = System.IO.File.Exists(Get_AppPath2() & "\manual.pdf")

            If strORCAIPAddress.Length = 0 Then
                MessageBox.Show("ORCAの接続設定を行って下さい。", "初回起動", MessageBoxButtons.OK, MessageBoxIcon.Information)
                ' On first run the default form instance is shown modally, and loading then
                ' carries on to connect with whatever was entered.
                My.Forms.frmORCASetting2_2.ShowDialog(Me)
            End If

            ' One connection is opened here and kept in shared variables. A failure to open throws
            ' into the Catch block, so the master loads are skipped.
            strNpgsqlConnection = Create_Connection_Npgsql2()
            NpgsqlConn = New Npgsql.NpgsqlConnection(strNpgsqlConnection)
            NpgsqlCmd = New Npgsql.NpgsqlCommand
            NpgsqlConn.Open()

            'ＯＲＣＡ診療科マスター取得
            intORCAKaCount = ORCA_Get_Ka_Data2()

            'ＯＲＣＡ傷病マスター取得
            intORCAByotoCount = ORCA_Get_Byoto_Data()

        Catch ex As System.Exception
            ' Connection failures are recognised by this text in the exception message. Only then
            ' is NpgsqlConnOpen set to False.
            If ex.Message.IndexOf("接続の確立に失敗") >= 0 Then
                MessageBox.Show("ORCAに接続できません。", "ORCA接続エラー", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                NpgsqlConnOpen = False
            Else
                MessageBox.Show(ex.Message, "エラー", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try

    End Sub

    Private Sub mnuFileEnd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuFileEnd.Click
        Me.Close()
    End Sub

    Private Sub mnuHelpAbout_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuHelpAbout.Click
        Dim obj As New frmAbout2

        obj.ShowInTaskbar = False
        obj.ShowDialog(Me)
        obj.Dispose()

    End Sub

    Private Sub mnuHelpManual_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuHelpManual.Click
        System.Diagnostics.Process.Start(Get_AppPath2() + "\manual.pdf")
    End Sub

    Private Sub mnuHelpVerUp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuHelpVerUp.Click
        Dim lngRC As Integer = 0

        ' The URL must be set before Auto_Update is called.
        strUpdateURL = "http://www.vendor.example/update/ORCA_TeikiSyoho_Copy.html"

        lngRC = Auto_Update()
    End Sub

    Private Sub mnuToolOption_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuToolOption.Click
    End Sub

    Private Sub mnuToolORCA_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuToolORCA.Click
        ' A new instance is created here, unlike the default instance used at first run.
        Dim obj As New frmORCASetting2_2

        obj.ShowInTaskbar = False
        obj.ShowDialog(Me)
        obj.Dispose()
    End Sub

    Private Sub mnuToolORCAAPI_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuToolORCAAPI.Click
        Dim obj As New frmOptionORCA_API

        obj.ShowInTaskbar = False
        obj.ShowDialog(Me)
        obj.Dispose()
    End Sub

End Class
