Imports Npgsql

Module basNpgsql

    'ORCAデータベース接続（主）
    Public NpgsqlConn As NpgsqlConnection
    ''' <summary>
    ''' Command and reader shared by every query on the main connection; a mode-1 result is left in
    ''' NpgsqlDataRdr for the caller to read and close.
    ''' </summary>
    Public NpgsqlCmd As NpgsqlCommand
    Public NpgsqlDataRdr As NpgsqlDataReader
    Public strNpgsqlConnection As String = ""
    Public NpgsqlConnOpen As Boolean = False

    '２本目・３本目の接続（主の読み込み中に別の問い合わせを行う）
    Public NpgsqlConn2 As NpgsqlConnection
    Public NpgsqlConn3 As NpgsqlConnection
    Public NpgsqlDataRdr2 As NpgsqlDataReader
    Private NpgsqlDataRdr3 As NpgsqlDataReader

    '診療科マスター・病棟マスター
    Public intORCAKaCount As Integer = 0
    ''' <summary>
    ''' Each code array is parallel to its name array: the code at an index belongs with the name at
    ''' that index.
    ''' </summary>
    Public strORCAKaCode As String() = {}
    Public strORCAKaName As String() = {}
    Public intORCAByotoCount As Integer = 0
    Public strORCAByotoCode As String() = {}
    Public strORCAByotoName As String() = {}

    '接続文字列の作成
    Public Function Create_Connection_Npgsql2() As String
        ' Built from basORCA's fields, so it reflects the settings only after Get_Sys_ORCA2 or the
        ' settings screen has filled them.
        Return "Host=" & strORCAIPAddress & ";Port=" & strORCAPort & ";Database=" & strORCADBName & _
               ";Username=" & strORCAUser & ";Password=" & strORCAPassword & ";"
    End Function

    'SQL実行（mode 1:読み込み NpgsqlDataRdr へ  0:更新）
    Public Function Execute_QueryNpgSQL(ByVal strWSQL As String, ByVal intWMode As Integer) As Integer
        ' NpgsqlDataRdr goes ByRef, so the reader opened inside lands in the module field.
        Return Execute_Query(NpgsqlCmd, NpgsqlConn, NpgsqlDataRdr, strWSQL, intWMode)
    End Function

    Public Function Execute_QueryNpgSQL2(ByVal strWSQL As String, ByVal intWMode As Integer) As Integer
        ' A fresh command per call, but the reader still replaces NpgsqlDataRdr2.
        Return Execute_Query(New NpgsqlCommand, NpgsqlConn2, NpgsqlDataRdr2, strWSQL, intWMode)
    End Function

    Public Function Execute_QueryNpgSQL3(ByVal strWSQL As String, ByVal intWMode As Integer) As Integer
        Return Execute_Query(New NpgsqlCommand, NpgsqlConn3, NpgsqlDataRdr3, strWSQL, intWMode)
    End Function

    Private Function Execute_Query(ByVal objWCmd As NpgsqlCommand, ByVal objWConn As NpgsqlConnection, ByRef objWRdr As NpgsqlDataReader, ByVal strWSQL As String, ByVal intWMode As Integer) As Integer
        Try
            '前回の読み込みが開いていれば閉じる
            If objWRdr IsNot Nothing AndAlso objWRdr.IsClosed = False Then
                objWRdr.Close()
            End If
            objWRdr = Nothing

            objWCmd.Connection = objWConn
            objWCmd.CommandText = strWSQL
            ' Mode 1 returns rows into the reader; any other value runs as an update with no rows.
            If intWMode = 1 Then
                objWRdr = objWCmd.ExecuteReader()
            Else
                objWCmd.ExecuteNonQuery()
            End If
            Return 0
        Catch ex As Exception
            ' Errors are logged with the SQL and reported as -1, never thrown.
            basLogWrite.Write_LogData("SQLエラー:" & ex.Message, strWSQL)
            Return -1
        End Try
    End Function

    '２本目の接続を開く
    Public Function Open_ORCA_DB2() As Integer
        Return Open_Connection(NpgsqlConn2)
    End Function

    '３本目の接続を開く
    Public Function Open_ORCA_DB3() As Integer
        Return Open_Connection(NpgsqlConn3)
    End Function

    Private Function Open_Connection(ByRef objWConn As NpgsqlConnection) As Integer
        Try
            ' Connections are made on first use from strNpgsqlConnection and then reused; one
            ' already open is not reopened.
            If objWConn Is Nothing Then
                objWConn = New NpgsqlConnection(strNpgsqlConnection)
            End If
            If objWConn.State <> ConnectionState.Open Then
                objWConn.Open()
            End If
            Return 0
        Catch ex As Exception
            basLogWrite.Write_LogData("接続エラー:" & ex.Message, "")
            Return -1
        End Try
    End Function

    'マスターの読み込み（コード・名称の配列へ）、件数を返す
    Private Function Get_Master(ByVal strWSQL As String, ByRef strWCode As String(), ByRef strWName As String()) As Integer
        Dim lstWCode As New List(Of String)
        Dim lstWName As New List(Of String)

        ' Runs on the main connection, so it closes whatever NpgsqlDataRdr a caller was still
        ' reading. On failure it returns 0 and leaves the arrays as they were; on success both are
        ' replaced.
        If Execute_QueryNpgSQL(strWSQL, 1) = -1 Then
            Return 0
        End If
        Do While NpgsqlDataRdr.Read()
            lstWCode.Add(NpgsqlDataRdr(0).ToString.Trim)
            lstWName.Add(NpgsqlDataRdr(1).ToString.Trim)
        Loop
        NpgsqlDataRdr.Close()

        strWCode = lstWCode.ToArray
        strWName = lstWName.ToArray
        Return lstWCode.Count
    End Function

    'ＯＲＣＡ診療科マスター取得
    Public Function ORCA_Get_Ka_Data2() As Integer
        ' The module arrays are passed ByRef, so Get_Master replaces them in place.
        Return Get_Master("SELECT sryka, srykaname FROM tbl_srykamst ORDER BY sryka", strORCAKaCode, strORCAKaName)
    End Function

    'ＯＲＣＡ病棟マスター取得
    Public Function ORCA_Get_Byoto_Data() As Integer
        Return Get_Master("SELECT btunum, btuname FROM tbl_btumst ORDER BY btunum", strORCAByotoCode, strORCAByotoName)
    End Function

    '病棟名（病棟マスターから）
    Public Function ORCA_Get_ByotoName(ByVal strWBtunum As String) As String
        ' Exact, case-sensitive match against the trimmed codes; before ORCA_Get_Byoto_Data has
        ' run the array is empty and every name is "".
        Dim intWIndex As Integer = Array.IndexOf(strORCAByotoCode, strWBtunum.Trim)

        If intWIndex < 0 Then
            Return ""
        End If
        Return strORCAByotoName(intWIndex)
    End Function

    '入院履歴にある病棟をコンボボックスへ（病棟番号-病棟名）
    Public Function Add_Byoto_Data2CombBox(ByVal objWCombo As ComboBox) As Integer
        Dim strWCode As String

        ' Emptied first, so a failed query leaves the box empty and returns -1.
        objWCombo.Items.Clear()
        If Execute_QueryNpgSQL("SELECT DISTINCT btunum FROM tbl_ptnyuinrrk ORDER BY btunum", 1) = -1 Then
            Return -1
        End If
        Do While NpgsqlDataRdr.Read()
            strWCode = NpgsqlDataRdr("btunum").ToString.Trim
            ' ORCA_Get_ByotoName reads only the arrays, so no query disturbs NpgsqlDataRdr
            ' mid-loop; a code absent from the master shows as the code followed by "-".
            objWCombo.Items.Add(strWCode & "-" & ORCA_Get_ByotoName(strWCode))
        Loop
        NpgsqlDataRdr.Close()
        Return 0
    End Function

    '受診履歴から医師コード（診療日以前の最新）
    Public Function ORCA_GetRireki_DoctorCode2(ByVal strWHospnum As String, ByVal strWPtid As String, ByVal strWDay As String, _
                                               ByVal strWSryka As String, ByVal strWNyugaikbn As String) As String
        ' Latest record on or before strWDay matching the patient, sryka and nyugaikbn. CDec runs
        ' before Get_Value is entered, so a non-numeric hospital or patient number throws to the
        ' caller instead of returning "".
        Return Get_Value("SELECT drcd FROM tbl_jyurrk WHERE hospnum=@hospnum AND ptid=@ptid AND sryka=@sryka AND nyugaikbn=@nyugaikbn" & _
                         " AND sryymd<=@sryymd ORDER BY sryymd DESC LIMIT 1", _
                         New NpgsqlParameter("hospnum", CDec(strWHospnum)), New NpgsqlParameter("ptid", CDec(strWPtid)), _
                         New NpgsqlParameter("sryka", strWSryka), New NpgsqlParameter("nyugaikbn", strWNyugaikbn), _
                         New NpgsqlParameter("sryymd", strWDay))
    End Function

    'コメント（810000001）の内容
    Public Function ORCA_Get_Comment2(ByVal strWPtid As String, ByVal strWSrycd As String, ByVal strWZainum As String, _
                                      ByVal strWRennum As String, ByVal strWHospnum As String) As String
        ' All five keys must match; CDec again throws to the caller on a non-numeric number.
        Return Get_Value("SELECT cmtnaiyo FROM tbl_srycmt WHERE hospnum=@hospnum AND ptid=@ptid AND zainum=@zainum AND rennum=@rennum AND srycd=@srycd", _
                         New NpgsqlParameter("hospnum", CDec(strWHospnum)), New NpgsqlParameter("ptid", CDec(strWPtid)), _
                         New NpgsqlParameter("zainum", CDec(strWZainum)), New NpgsqlParameter("rennum", CDec(strWRennum)), _
                         New NpgsqlParameter("srycd", strWSrycd))
    End Function

    '主の読み込み中でも使えるよう、別の接続で１件の値を取得（なければ ""）
    Private Function Get_Value(ByVal strWSQL As String, ByVal ParamArray objWParams As NpgsqlParameter()) As String
        Try
            ' A connection of its own, opened and disposed per call, so it can run while the main
            ' reader is open.
            Using objWConn As New NpgsqlConnection(strNpgsqlConnection)
                objWConn.Open()
                Using objWCmd As New NpgsqlCommand(strWSQL, objWConn)
                    objWCmd.Parameters.AddRange(objWParams)
                    ' ExecuteScalar gives the first column of the first row; no row gives Nothing
                    ' and NULL gives DBNull, both returned as "".
                    Dim objWValue As Object = objWCmd.ExecuteScalar()
                    If objWValue Is Nothing OrElse IsDBNull(objWValue) Then
                        Return ""
                    End If
                    Return objWValue.ToString.Trim
                End Using
            End Using
        Catch ex As Exception
            ' Errors also return "", so a caller cannot tell a failed query from a missing row.
            basLogWrite.Write_LogData("SQLエラー:" & ex.Message, strWSQL)
            Return ""
        End Try
    End Function

End Module
