Imports System.IO

''' <summary>
''' Covers start-up, the trial dialog, the tool and help menus, closing and the update check. Each
''' window test runs inside UI.Run after writing a fresh ini.
''' </summary>
Public Class StartTests

    <Fact>
    Public Sub First_start_runs_as_trial_connects_and_loads_the_masters()
        UI.Run(Sub()
                   Orca.Insert_Patients()
                   Orca.Write_Ini()
                   Dim main As frmMain = UI.Start_Main()

                   ' After the trial answer, the title carries 試用中, intUserComplet stays 0, and
                   ' today is recorded as FirstDay.
                   Assert.Equal("ORCA 入院定期処方　一括作成 - 試用中", main.Text)
                   Assert.Equal(0, intUserComplet)
                   Assert.Contains("FirstDay=" & Date.Today.ToString("yyyyMMdd"), File.ReadAllLines(basORCA.Get_IniFileName()))
                   ' The seed holds one department and two wards, and ward 02 resolves to its
                   ' name.
                   Assert.Equal(1, intORCAKaCount)
                   Assert.Equal(2, intORCAByotoCount)
                   Assert.Equal("西病棟", ORCA_Get_ByotoName("02"))
                   ' With no manual.pdf beside the program, the manual item stays disabled. No
                   ' message box appeared during start.
                   Assert.False(main.mnuHelpManual.Enabled)
                   Assert.Empty(UI.Messages)
               End Sub)
    End Sub

    <Fact>
    Public Sub First_start_without_an_address_asks_for_the_ORCA_settings_and_connects_with_them()
        UI.Run(Sub()
                   Orca.Insert_Patients()
                   Orca.Write_Ini(dbAddress:="")
                   ' With an empty IPAddress, start-up shows a message and then the settings form.
                   ' This outer wait finds that form while Start_Main is still waiting for its
                   ' trial dialog.
                   UI.WithModal(Of frmORCASetting2_2)(
                       Sub() UI.Start_Main(),
                       Sub(f)
                           f.txtIPAddress.Text = "127.0.0.1"
                           f.txtPort.Text = Orca.DbPort
                           ' The save writes the address to the ini, and the connection that
                           ' follows loads both wards.
                           f.cmdSave.PerformClick()
                       End Sub)

                   Assert.Equal({"初回起動:ORCAの接続設定を行って下さい。"}, UI.Messages)
                   Assert.Contains("IPAddress=127.0.0.1", File.ReadAllLines(basORCA.Get_IniFileName()))
                   Assert.Equal(2, intORCAByotoCount)
               End Sub)
    End Sub

    <Fact>
    Public Sub An_unreachable_database_shows_the_error_and_leaves_the_window_open()
        UI.Run(Sub()
                   ' Nothing listens on port 1, so connecting fails. Either error caption is
                   ' accepted, but there must be exactly one message, the window must stay visible
                   ' and the shared connection must not be open.
                   Orca.Write_Ini(dbPort:="1")
                   Dim main As frmMain = UI.Start_Main()

                   Assert.Single(UI.Messages, Function(m) m.StartsWith("ORCA接続エラー:") OrElse m.StartsWith("エラー:"))
                   Assert.True(main.Visible)
                   Assert.NotEqual(ConnectionState.Open, NpgsqlConn.State)
               End Sub)
    End Sub

    <Fact>
    Public Sub Trial_dialog_refuses_a_password_and_ends_after_the_free_days()
        UI.Run(Sub()
                   Orca.Write_Ini()
                   intFreeDay = 14
                   ' The dialog is shown on its own with ShowDialog, without frmMain.
                   UI.WithModal(Of frmKaniPass)(Sub() Call New frmKaniPass().ShowDialog(),
                                                Sub(f)
                                                    ' An invented password is refused with one message,
                                                    ' leaving intUserComplet at -1.
                                                    f.txtPassword.Text = "ABCD-1234"
                                                    f.cmdOK.PerformClick()
                                                End Sub)
                   Assert.Equal({"パスワード認証:パスワードが違います。"}, UI.Messages)
                   Assert.Equal(-1, intUserComplet)

                   Orca.Write_Ini()
                   ' FirstDay 15 days back is beyond the 14 free days (15 > 14). The label reports
                   ' the trial over, and choosing trial shows an end message instead of
                   ' continuing.
                   File.AppendAllLines(basORCA.Get_IniFileName(), {"[KaniPass]", "FirstDay=" & Date.Today.AddDays(-15).ToString("yyyyMMdd")})
                   UI.WithModal(Of frmKaniPass)(Sub() Call New frmKaniPass().ShowDialog(),
                                                Sub(f)
                                                    Assert.Equal("試用期間は終了しました。", f.lblFreeDay.Text)
                                                    f.cmdTrial.PerformClick()
                                                End Sub)
                   Assert.StartsWith("試用期間終了:", UI.Messages.Last)
                   Assert.Equal(-1, intUserComplet)
               End Sub)
    End Sub

    <Fact>
    Public Sub ORCA_settings_from_the_tool_menu_are_saved_to_the_ini()
        UI.Run(Sub()
                   Orca.Insert_Patients()
                   Orca.Write_Ini()
                   Dim main As frmMain = UI.Start_Main()
                   UI.WithModal(Of frmORCASetting2_2)(Sub() main.mnuToolORCA.PerformClick(),
                                                      Sub(f)
                                                          ' The form shows the address that Write_Ini put in
                                                          ' the ini.
                                                          Assert.Equal("127.0.0.1", f.txtIPAddress.Text)
                                                          f.txtDBName.Text = "orca2"
                                                          ' The saved digit count takes effect at once:
                                                          ' intORCAKanjyaKeta becomes 7 in place of the ini's
                                                          ' 5.
                                                          f.txtKeta.Text = "7"
                                                          f.cmdSave.PerformClick()
                                                      End Sub)

                   Assert.Contains("DBName=orca2", File.ReadAllLines(basORCA.Get_IniFileName()))
                   Assert.Equal(7, intORCAKanjyaKeta)
               End Sub)
    End Sub

    <Fact>
    Public Sub ORCA_API_settings_are_saved_to_the_ini_and_an_interval_not_a_whole_number_saves_nothing()
        UI.Run(Sub()
                   Orca.Insert_Patients()
                   Orca.Write_Ini()
                   Dim main As frmMain = UI.Start_Main()
                   UI.WithModal(Of frmOptionORCA_API)(Sub() main.mnuToolORCAAPI.PerformClick(),
                                                      Sub(f)
                                                          f.txtHostName.Text = "orca-server"
                                                          f.txtPortNumber.Text = "8001"
                                                          f.txtUserName.Text = "user1"
                                                          f.txtPassword.Text = "pass1"
                                                          f.txtInterval.Text = "5"
                                                          f.cmdSave.PerformClick()
                                                      End Sub)
                   ' Clearing the host first proves that Get_Sys_ORCAAPI reloads the values from
                   ' the ini.
                   strORCA_HOST = ""
                   Get_Sys_ORCAAPI()
                   Assert.Equal({"orca-server", "8001", "user1", "pass1"}, {strORCA_HOST, strORCA_PORT, strORCA_USER, strORCA_PASSWD})
                   Assert.Equal(5, intORCA_API_Interval)

                   ' The ini text is captured to show that the rejected save writes nothing.
                   Dim before As String = File.ReadAllText(basORCA.Get_IniFileName())
                   UI.WithModal(Of frmOptionORCA_API)(Sub() main.mnuToolORCAAPI.PerformClick(),
                                                      Sub(f)
                                                          f.txtHostName.Text = "other"
                                                          ' 1.5 is not a whole number, so the save is refused
                                                          ' and the form stays open. The host change is not
                                                          ' kept, and WithModal closes the form.
                                                          f.txtInterval.Text = "1.5"
                                                          f.cmdSave.PerformClick()
                                                          Assert.True(f.Visible)
                                                      End Sub)
                   Assert.Equal(before, File.ReadAllText(basORCA.Get_IniFileName()))
                   Assert.Equal("orca-server", strORCA_HOST)
               End Sub)
    End Sub

    <Fact>
    Public Sub Help_offers_the_manual_beside_the_program_and_shows_the_version()
        ' An empty manual.pdf is created beside the program before start, and the Finally removes
        ' it whatever the outcome.
        Dim manual As String = Path.Combine(basNetKyoutuu.Get_AppPath2(), "manual.pdf")
        UI.Run(Sub()
                   Orca.Insert_Patients()
                   Orca.Write_Ini()
                   File.WriteAllText(manual, "")
                   Try
                       Dim main As frmMain = UI.Start_Main()
                       Assert.True(main.mnuHelpManual.Enabled)
                       UI.WithModal(Of frmAbout2)(Sub() main.mnuHelpAbout.PerformClick(),
                                                  Sub(f) Assert.Equal("バージョン " & RunningVersion, f.lblVersion.Text))
                   Finally
                       File.Delete(manual)
                   End Try
               End Sub)
    End Sub

    <Fact>
    Public Sub End_from_the_file_menu_and_the_button_closes_the_main_window()
        UI.Run(Sub()
                   Orca.Insert_Patients()
                   Orca.Write_Ini()
                   Dim main As frmMain = UI.Start_Main()
                   ' Both the menu item and the button hide the window. The second Start_Main
                   ' builds a new frmMain.
                   main.mnuFileEnd.PerformClick()
                   Assert.False(main.Visible)

                   main = UI.Start_Main()
                   main.cmdEnd.PerformClick()
                   Assert.False(main.Visible)
               End Sub)
    End Sub

    <Fact>
    Public Sub Update_check_finds_a_newer_version_on_the_update_page_and_not_the_running_one()
        Dim page As String = ""
        ' Random.Next excludes its upper bound, so the port falls in 20000 to 39999.
        Dim port As Integer = New Random().Next(20000, 40000)
        Dim listener As New Net.HttpListener
        listener.Prefixes.Add("http://127.0.0.1:" & port & "/")
        listener.Start()
        ' The loop ends when listener.Close makes GetContext throw, and the Catch absorbs that. As
        ' a background thread, the server cannot keep the process alive.
        Dim server As New Threading.Thread(Sub()
                                               Try
                                                   Do
                                                       Dim ctx As Net.HttpListenerContext = listener.GetContext()
                                                       ' page is read on each request, so changing it
                                                       ' between checks changes what Check_Update sees.
                                                       Dim data As Byte() = Text.Encoding.GetEncoding(932).GetBytes(page)
                                                       ctx.Response.OutputStream.Write(data, 0, data.Length)
                                                       ctx.Response.Close()
                                                   Loop
                                               Catch ex As Exception
                                               End Try
                                           End Sub) With {.IsBackground = True}
        server.Start()
        Try
            strUpdateURL = "http://127.0.0.1:" & port & "/ORCA_TeikiSyoho_Copy.html"
            page = "<html>最新版 Ver-99.1.0.0 は 2026/12/01 公開</html>"
            ' Version 99 is newer than the running assembly, so the result is True, and the
            ' version string keeps its "Ver-" form.
            Assert.True(Check_Update())
            Assert.Equal("Ver-99.1.0.0", strUpdate_Version)

            ' A page naming the running version itself is not newer, so the result is False.
            page = "<html>最新版 Ver-" & RunningVersion & " は 2026/12/01 公開</html>"
            Assert.False(Check_Update())
        Finally
            listener.Close()
        End Try
    End Sub

    ''' <summary>
    ''' The running assembly's version as a dotted string, used for the About label and to build the
    ''' update page.
    ''' </summary>
    Private ReadOnly Property RunningVersion As String
        Get
            Return Global.ORCA_TeikiSyoho_Copy.My.MyProject.Application.Info.Version.ToString
        End Get
    End Property

End Class
