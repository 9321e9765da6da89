Option Strict On

Imports System.IO
Imports System.Text
Imports System.Net

Module basAutoUpdate
    ''' <summary>
    ''' Address of the update information page. Check_Update downloads it, and Download_Update_File
    ''' builds the executable's address from it by replacing ".html" with ".exe".
    ''' </summary>
    Public strUpdateURL As String
    ''' <summary>
    ''' Set by Check_Update to the version text cut from the page, so Auto_Update can show it in its
    ''' confirmation prompt.
    ''' </summary>
    Public strUpdate_Version As String

    ''' <summary>
    ''' Returns 1 only when an exception escapes the check or the prompt. Every other path returns
    ''' 0, including a declined prompt and a failed download.
    ''' </summary>
    Public Function Auto_Update() As Integer
        Dim dlRet As Integer = 0
        Dim up As Boolean = False
        Dim Ret As Integer = 0
        Try
            ' 更新バージョンの有無を確認します
            up = Check_Update()

            If up = True Then

                ' 最新バージョンが見つかればダウンロードの有無を確認するメッセージを表示
                If MessageBox.Show("最新版 " & strUpdate_Version & "に更新しますか？", _
                                   "更新確認", MessageBoxButtons.YesNo, _
                                   MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then

                    'はい なら ダウンロード実行 
                    dlRet = Download_Update_File()
                    ' Download_Update_File returns 0 only when the download call reported no
                    ' error, so the application restarts only after a new executable has been
                    ' written.
                    If dlRet = 0 Then
                        System.Windows.Forms.Application.Restart()
                    End If
                End If

            Else
                ' 最新だったらメッセージを表示する
                MessageBox.Show("最新のバージョンです。", _
                                "更新版なし", MessageBoxButtons.OK, _
                                MessageBoxIcon.Information)
                Ret = 0
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "エラー発生", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Ret = 1
        End Try
        Auto_Update = Ret
    End Function

    Public Function Check_Update() As Boolean
        Const strWVerHead As String = "Ver-"
        Dim strWNewVersion As String = ""
        Dim strWNowVersion As String = strWVerHead & My.Application.Info.Version.ToString()
        Dim idx1 As Integer = 0, idx2 As Integer = 0
        Check_Update = False

        Try
            Dim client As New Net.WebClient()
            ' 文字コードを指定
            client.Encoding _
            = System.Text.Encoding.GetEncoding(932)
            ' 更新情報ページを取得します
            Dim html As String = client.DownloadString(strUpdateURL)
            client.Dispose()

            ' バージョン文字列を取得します
            idx1 = html.IndexOf(strWVerHead, 0)

            If idx1 <> 0 Then
                idx2 = html.IndexOf(" は", idx1)
                strWNewVersion = html.Substring(idx1, idx2 - idx1)
            End If


            ' Any difference counts as an update, not only a higher version, and strUpdate_Version
            ' is set only in that case.
            If strWNewVersion <> strWNowVersion Then
                Check_Update = True
                strUpdate_Version = strWNewVersion
            Else
                Check_Update = False
            End If

        Catch ex As Exception
            Check_Update = False
            ' Rethrowing lets Auto_Update show the exception message and return 1.
            Throw
        End Try
    End Function
    Public Function Download_Update_File() As Integer
        Dim exenew As String = basNetKyoutuu.Get_AppExeName2()
        Dim dirnew As String = basNetKyoutuu.Get_AppPath2() & "\"
        ' For example, an update URL ending in "update.html" makes the download URL end in
        ' "update.exe".
        Dim urlnew As String = strUpdateURL.Replace(".html", ".exe")
        Dim ret As String = ""
        Dim Ret2 As Integer = 0
        ' ファイルダウンロード
        Try
            ' A leftover .old copy from an earlier update is removed first, because File.Move
            ' fails when its destination already exists.
            If basNetKyoutuu.File_Found(dirnew & exenew & ".old") = True Then
                System.IO.File.Delete(dirnew & exenew & ".old")
            End If
            ' The current executable is renamed to .old so the download can take its name, while a
            ' copy is kept for restoring.
            File.Move(dirnew & exenew & ".exe", dirnew & exenew & ".old")
            ret = basHTTP.DownLoadFile_VBOnly(urlnew, dirnew & exenew & ".exe")
            ' An empty string from the download call means success. Any other text is treated as
            ' an error message and shown after the .old file is moved back into place.
            If ret.Length = 0 Then
                Ret2 = 0
            Else
                File.Move(dirnew & exenew & ".old", dirnew & exenew & ".exe")
                System.Windows.Forms.MessageBox.Show(ret, "エラー発生", _
                        Windows.Forms.MessageBoxButtons.OK, _
                        Windows.Forms.MessageBoxIcon.Exclamation)
                Ret2 = 1
            End If
        Catch ex As Exception
            ' Exceptions, for example from the renames, return 1 without showing a message.
            Ret2 = 1
        End Try
        Download_Update_File = Ret2
    End Function


End Module
