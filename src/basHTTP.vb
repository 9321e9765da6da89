Imports System.Net

Module basHTTP

    'ファイルをダウンロードする（成功は ""、失敗はエラー内容）
    Public Function DownLoadFile_VBOnly(ByVal strWUrl As String, ByVal strWFileName As String) As String
        Try
            Using client As New WebClient()
                ' Any exception, from a bad URL to an unwritable path, is caught and its message
                ' returned, so only "" means success.
                client.DownloadFile(strWUrl, strWFileName)
            End Using
            Return ""
        Catch ex As Exception
            Return ex.Message
        End Try
    End Function

End Module
