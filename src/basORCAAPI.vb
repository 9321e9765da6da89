Option Strict On

Imports System.IO
Imports System.Text
Imports System.Net

Module basORCAAPI
    Public strORCA_HOST As String
    Public strORCA_PORT As String
    Public strORCA_USER As String
    Public strORCA_PASSWD As String
    ''' <summary>
    ''' Sent as the Content-Type header on every ORCA_API_Send_Shinryo request, matching its XML
    ''' body.
    ''' </summary>
    Public strORCA_CONTENT_TYPE As String = "application/xml"
    Public intORCA_Send_Complete As Integer = 0
    ''' <summary>
    ''' Stored under the ini key Interval. Get_Sys_ORCAAPI replaces this initial 1 with the stored
    ''' value, or with 10 when the key is absent.
    ''' </summary>
    Public intORCA_API_Interval As Integer = 1

    ''' <summary>
    ''' XML record template for one medical-class entry, whose element texts are Japanese labels.
    ''' Its Medication_info element is typed as an array, matching the record shape in
    ''' strORCA_API_Shinryo_Rp_Detail.
    ''' </summary>
    Public strORCA_API_Shinryo_Rp_Head As String = _
        "<Medical_Information_child type='record'>" & _
        "<Medical_Class type='string'>診療種別区分</Medical_Class>" & _
        "<Medical_Class_Name type='string'>診療種別区分名称</Medical_Class_Name>" & _
        "<Medical_Class_Number type='string'>回数日数</Medical_Class_Number>" & _
        "<Medication_info type='array'>処方内容</Medication_info>" & _
        "</Medical_Information_child>"
    ''' <summary>
    ''' XML record template for one medication line: a code, a name, a quantity and an empty generic
    ''' flag, all typed as strings.
    ''' </summary>
    Public strORCA_API_Shinryo_Rp_Detail As String = _
        "<Medication_info_child type='record'>" & _
        "<Medication_Code type='string'>レセ電算コード</Medication_Code>" & _
        "<Medication_Name type='string'>レセ電算名称</Medication_Name>" & _
        "<Medication_Number type='string'>数量</Medication_Number>" & _
        "<Medication_Generic_Flg type='string'></Medication_Generic_Flg>" & _
        "</Medication_info_child>"

    ''' <summary>
    ''' Turns an eight-character YYYYMMDD string into YYYY-MM-DD for the API. Blank input and the
    ''' value 99999999 both give an empty string, and a non-blank input shorter than eight
    ''' characters makes Substring throw.
    ''' </summary>
    Public Function Convert_ORCADate2ORCA_API(ByVal strwDay As String) As String
        Dim wDay As String = ""

        If strwDay.Trim.Length > 0 Then

            If strwDay = "99999999" Then
                wDay = ""
            Else
                wDay = strwDay.Substring(0, 4) & "-" & strwDay.Substring(4, 2) & "-" & strwDay.Substring(6, 2)
            End If
        End If
        Convert_ORCADate2ORCA_API = wDay

    End Function

    ''' <summary>
    ''' Maps a two-character result code from a patient request to a Japanese message. An empty code
    ''' gives an empty string, and an unlisted code gives the generic text with the code appended,
    ''' e.g. "77" gives "その他エラー77".
    ''' </summary>
    Public Function Get_Error_Code_Kanjya(ByVal strWWCode As String) As String
        Dim ret As String = ""

        If strWWCode.Length > 0 Then
            If strWWCode = "01" Then
                ret = "患者番号未設定"
            ElseIf strWWCode = "02" Then
                ret = "患者氏名未設定"
            ElseIf strWWCode = "03" Then
                ret = "患者カナ氏名未設定"
            ElseIf strWWCode = "04" Then
                ret = "生年月日未設定"
            ElseIf strWWCode = "05" Then
                ret = "性別未設定"
            ElseIf strWWCode = "10" Then
                ret = "該当患者番号なし"
            ElseIf strWWCode = "11" Then
                ret = "患者番号の自動採番はできません"
            ElseIf strWWCode = "12" Then
                ret = "患者番号構成誤り"
            ElseIf strWWCode = "13" Then
                ret = "患者番号登録済み"
            ElseIf strWWCode = "14" Then
                ret = "漢字氏名は全角で入力して下さい"
            ElseIf strWWCode = "15" Then
                ret = "カナ氏名は全角で入力して下さい"
            ElseIf strWWCode = "16" Then
                ret = "性別は１：男２：女で入力して下さい"
            ElseIf strWWCode = "17" Then
                ret = "生年月日暦日エラー"
            ElseIf strWWCode = "18" Then
                ret = "患者番号採番エラー"
            ElseIf strWWCode = "20" Then
                ret = "郵便番号エラー"
            ElseIf strWWCode = "21" Then
                ret = "勤務先郵便番号エラー"
            ElseIf strWWCode = "22" Then
                ret = "自宅電話番号エラー"
            ElseIf strWWCode = "23" Then
                ret = "連絡先電話番号エラー"
            ElseIf strWWCode = "24" Then
                ret = "勤務先電話番号エラー"
            ElseIf strWWCode = "25" Then
                ret = "携帯電話番号エラー"
            ElseIf strWWCode = "26" Then
                ret = "FAX番号エラー"
            ElseIf strWWCode = "27" Then
                ret = "電子メールアドレスエラー"
            ElseIf strWWCode = "28" Then
                ret = "職業エラー"
            ElseIf strWWCode = "29" Then
                ret = "禁忌全角エラー"
            ElseIf strWWCode = "30" Then
                ret = "アレルギー全角エラー"
            ElseIf strWWCode = "31" Then
                ret = "感染症全角エラー"
            ElseIf strWWCode = "32" Then
                ret = "記号全角エラー"
            ElseIf strWWCode = "33" Then
                ret = "番号全角エラー"
            ElseIf strWWCode = "39" Then
                ret = "労災・自賠責保険は登録できません"
            ElseIf strWWCode = "40" Then
                ret = "患者番号採番ができません"
            ElseIf strWWCode = "41" Then
                ret = "システム管理更新エラー"
            ElseIf strWWCode = "42" Then
                ret = "患者番号登録エラー"
            ElseIf strWWCode = "43" Then
                ret = "患者番号登録済みエラー"
            ElseIf strWWCode = "50" Then
                ret = "患者登録内容が一致しません。更新できません"
            ElseIf strWWCode = "51" Then
                ret = "患者情報更新エラー"
            ElseIf strWWCode = "52" Then
                ret = "旧姓履歴登録エラー"
            ElseIf strWWCode = "53" Then
                ret = "更新区分エラー"
            ElseIf strWWCode = "60" Then
                ret = "患者登録内容が一致しません。処理できません"
            ElseIf strWWCode = "61" Then
                ret = "保険・公費の設定がありません"
            ElseIf strWWCode = "62" Then
                ret = "同じ内容の保険が登録済みです。処理できません"
            ElseIf strWWCode = "63" Then
                ret = "「公費種類番号」　「公費名称」　同じ内容の公費があります。処理できません"
            ElseIf strWWCode = "81" Then
                ret = "患者登録内容が一致しません。削除できません"
            ElseIf strWWCode = "82" Then
                ret = "患者情報以外のデータが登録済みです。削除できません"
            ElseIf strWWCode = "83" Then
                ret = "削除処理エラー"
            ElseIf strWWCode = "89" Then
                ret = "エラー８９"
            ElseIf strWWCode = "90" Then
                ret = "他端末使用中"
            ElseIf strWWCode = "91" Then
                ret = "処理区分未設定"
            ElseIf strWWCode = "97" Then
                ret = "送信内容に誤りがあります"
            ElseIf strWWCode = "98" Then
                ret = "送信内容の読込ができませんでした"
            ElseIf strWWCode = "99" Then
                ret = "ユーザID未登録"
            ElseIf strWWCode = "H1" Then
                ret = "患者保険・公費に関するエラーH1"
            ElseIf strWWCode = "P1" Then
                ret = "患者基本情報に関するエラーP1"
            ElseIf strWWCode = "P2" Then
                ret = "患者保険・公費に関するエラーP2"
            ElseIf strWWCode = "K0" Then
                ret = "同一患者の登録があります"
            ElseIf strWWCode = "K1" Then
                ret = "自動採番の患者番号が最大値です"
            ElseIf strWWCode = "K2" Then
                ret = "郵便番号は存在しませんK2 "
            ElseIf strWWCode = "K3" Then
                ret = "保険の種類を変更しました"
            ElseIf strWWCode = "K4" Then
                ret = "保険組合せが２０件以上存在します"
            Else
                ret = "その他エラー" & strWWCode
            End If

        End If
        Get_Error_Code_Kanjya = ret
    End Function

    ''' <summary>
    ''' Same scheme as Get_Error_Code_Kanjya, but only codes 01, 02 and 03 have their own texts. Any
    ''' other non-empty code gets the generic text plus the code.
    ''' </summary>
    Public Function Get_Error_Code_Shinryo(ByVal strWWCode As String) As String
        Dim ret As String = ""

        If strWWCode.Length > 0 Then
            If strWWCode = "01" Then
                ret = "患者番号未設定"
            ElseIf strWWCode = "02" Then
                ret = "診療科未設定"
            ElseIf strWWCode = "03" Then
                ret = "ドクター未設定"
            Else
                ret = "その他エラー" & strWWCode
            End If

        End If
        Get_Error_Code_Shinryo = ret
    End Function

    ''' <summary>
    ''' Loads the five connection settings from the Option section of the ini file named by
    ''' basORCA.Get_IniFileName. Defaults are localhost, port 8000, empty user and password, and
    ''' interval 10. Put_Sys_ORCAAPI writes the same keys back.
    ''' </summary>
    Public Function Get_Sys_ORCAAPI() As Integer
        Dim ret As Integer
        Dim buf As New System.Text.StringBuilder
        ' One buffer is refilled by every read, so each value is turned into a string before the
        ' next read replaces its contents.
        buf.Capacity = 256
        'iniファイルの場所を指定
        Dim iniFileName As String = basORCA.Get_IniFileName()

        ret = basNetKyoutuu.GetPrivateProfileString("Option", "API_HOST", "localhost", buf, buf.Capacity, iniFileName)
        strORCA_HOST = buf.ToString

        ret = basNetKyoutuu.GetPrivateProfileString("Option", "API_PORT", "8000", buf, buf.Capacity, iniFileName)
        strORCA_PORT = buf.ToString
        ret = basNetKyoutuu.GetPrivateProfileString("Option", "API_USER", "", buf, buf.Capacity, iniFileName)
        strORCA_USER = buf.ToString
        ret = basNetKyoutuu.GetPrivateProfileString("Option", "API_PASSWD", "", buf, buf.Capacity, iniFileName)
        strORCA_PASSWD = buf.ToString
        ret = basNetKyoutuu.GetPrivateProfileString("Option", "Interval", "10", buf, buf.Capacity, iniFileName)
        ' Integer.Parse throws when the stored Interval is not a whole number. The read results
        ' held in ret are never checked, and the function returns 0 whenever it finishes.
        intORCA_API_Interval = Integer.Parse(buf.ToString)

        Return 0
    End Function
    Public Function ORCA_API_Send_Shinryo(ByVal strWData As String, ByVal strWClass As String) As String
        Dim reqUrl As String = "http://" & strORCA_HOST & ":" & strORCA_PORT & "/api21/medicalmodv2?class=" & strWClass
        ' データ
        Dim data As Byte() = System.Text.Encoding.UTF8.GetBytes(strWData)
        Dim ret As String = ""
        Dim rettext As String = ""
        Dim retCode As String = ""
        Dim resBody As String = ""
        Dim idx1 As Integer = 0
        Dim idx2 As Integer = 0
        Dim rtn As Integer = 0
        Dim ret1 As Integer = 0

        System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
        '--------------------------------------------------------------------------------------------
        ' http接続開始
        Dim req As System.Net.HttpWebRequest = DirectCast(System.Net.WebRequest.Create(reqUrl), System.Net.HttpWebRequest)
        ' POSTとする。
        req.Method = "POST"
        ' コンテンツタイプ
        req.ContentType = strORCA_CONTENT_TYPE
        ' データ長さの指定
        req.ContentLength = data.Length
        ' BASIC認証ID
        req.Credentials = New System.Net.NetworkCredential(strORCA_USER, strORCA_PASSWD)

        ' リクエスト本文を書き込み
        Dim resp As System.Net.HttpWebResponse = Nothing
        Try
            Dim reqStream As System.IO.Stream = req.GetRequestStream()
            reqStream.Write(data, 0, data.Length)
            reqStream.Close()

            ' Marks in the log that the body was sent for the current patient code, before any
            ' response is awaited.
            rtn = basLogWrite.Write_LogData("API送信0:" & basORCA.strNowORCAkanjyaCode, "")

            System.Threading.Thread.Sleep(10)
            resp = DirectCast(req.GetResponse(), System.Net.HttpWebResponse)

        Catch we As WebException
            ' On a protocol error the error response is closed and resp stays Nothing. So this
            ' case, like any other WebException, ends up in the "unexpected error" branch below
            ' after being logged.
            If we.Status = WebExceptionStatus.ProtocolError Then
                Dim res As System.Net.HttpWebResponse = DirectCast(we.Response, System.Net.HttpWebResponse)
                res.Close()
            Else
                System.Console.WriteLine(we.Message)
            End If
            ret1 = basLogWrite.Write_LogData("API送信エラー:" & we.Message, "")
        End Try

        Try
            System.Windows.Forms.Cursor.Current = Cursors.WaitCursor

            ' resp is Nothing whenever the first Try block caught a WebException.
            If Not (resp Is Nothing) Then
                Dim resStream As System.IO.Stream = resp.GetResponseStream()
                Dim sr As New StreamReader(resStream)

                ' レスポンス本文を読み込み
                resBody = sr.ReadToEnd()
                idx1 = resBody.IndexOf("<Api_Result type=")
                ' Skipping 26 characters passes the whole tag "<Api_Result type='string'>", so the
                ' next two characters are the result code. This relies on the attribute being
                ' exactly type='string'.
                retCode = resBody.Substring(idx1 + 26, 2)
                idx1 = resBody.IndexOf("<Api_Result_Message type=")
                idx2 = resBody.IndexOf("</Api_Result_Message>")
                ' The 34-character offset is the length of "<Api_Result_Message type='string'>".
                ' The message is the text between that opening tag and its closing tag.
                rettext = resBody.Substring(idx1 + 34, idx2 - idx1 - 34)

                ' レスポンスを解放
                sr.Close()
                resStream.Close()
                resp.Close()
                ' Logs the patient code together with the result code and message, whether or not
                ' registration succeeded.
                ret1 = basLogWrite.Write_LogData("API送信1:" & basORCA.strNowORCAkanjyaCode, "結果=" & retCode & "  " & rettext)
                '登録処理終了
                If rettext = "登録処理終了" Then
                    ret = ""
                Else
                    ret = "登録エラー：" + retCode & " " & rettext
                End If

            Else

                ret = "登録エラー２：予期しないエラーが発生しました。"
            End If
        Catch ex As Exception
            If Not (resp Is Nothing) Then resp.Close()
            ' Exceptions while reading or cutting the body, such as Substring running past the
            ' text, end here. Any open response is closed, and the exception message is included
            ' in the returned text.
            ret = "登録エラー：エラー発生(" + ex.Message + ")"
        End Try
        req = Nothing
        ORCA_API_Send_Shinryo = ret

    End Function

    ''' <summary>
    ''' Writes the current module settings back under the same Option keys that Get_Sys_ORCAAPI
    ''' reads. The write results are ignored, and the function returns 0 whenever it finishes.
    ''' </summary>
    Public Function Put_Sys_ORCAAPI() As Integer
        Dim ret As Integer
        'iniファイルの場所を指定
        Dim iniFileName As String = basORCA.Get_IniFileName()

        ret = basNetKyoutuu.WritePrivateProfileString("Option", "API_HOST", strORCA_HOST, iniFileName)
        ret = basNetKyoutuu.WritePrivateProfileString("Option", "API_PORT", strORCA_PORT, iniFileName)
        ret = basNetKyoutuu.WritePrivateProfileString("Option", "API_USER", strORCA_USER, iniFileName)
        ret = basNetKyoutuu.WritePrivateProfileString("Option", "API_PASSWD", strORCA_PASSWD, iniFileName)
        ' Interval is saved as plain digits so that Integer.Parse in Get_Sys_ORCAAPI can read it
        ' back.
        ret = basNetKyoutuu.WritePrivateProfileString("Option", "Interval", intORCA_API_Interval.ToString.Trim, iniFileName)

        Return 0
    End Function
End Module
