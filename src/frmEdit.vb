''' <summary>
''' Lets the user choose, for one inpatient and one day, which medication order rows carry termid
''' TEIKI in tbl_sryact. A search (cmdSearch, which cmdName can also start) fills the upper grid
''' dgvData through Set_Data. The PTID of the selected row goes into the shared field strWPTID.
''' Create_SQL_Data_Show then queries that patient's orders for the chosen day, and Set_Data2 splits
''' them into dgvData2 (termid not TEIKI) and dgvData3 (termid TEIKI). cmdTeiki and cmdJyogai
''' rewrite termid for the selected lower row and reload, so the order moves from one grid to the
''' other. The three Set_Grid functions must run at load before any fill, because every fill writes
''' cells by column index.
''' </summary>
Public Class frmEdit
    ''' <summary>
    ''' PTID of the patient whose orders fill the lower grids. cmdSearch and
    ''' dgvData_SelectionChanged set it from hidden column 7 of dgvData, and Set_Data sets it from
    ''' the first row read while it is still empty. Create_SQL_Data_Show reads it, doubling any
    ''' quotes before putting it into SQL.
    ''' </summary>
    Dim strWPTID As String = "" '対象患者のPTID
    Dim strWTDay As String = ""
    ''' <summary>
    ''' Search-in-progress flag. cmdSearch sets it to 1 before refilling dgvData and back to 0
    ''' afterwards. While it is 1, dgvData_SelectionChanged does nothing, so the row removals and
    ''' additions in Set_Data don't start a lower-grid reload for each change.
    ''' </summary>
    Dim intWSearch As Integer = 0

    Private Sub cmdClose_Click(sender As System.Object, e As System.EventArgs) Handles cmdClose.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Clears termid for the order selected in the TEIKI grid dgvData3, so after the reload that
    ''' order is listed in dgvData2. The WHERE key is ptid, sryka, sryym and zainum, so every
    ''' tbl_sryact row sharing that zainum in that month changes together, not only the selected
    ''' drug line.
    ''' </summary>
    Private Sub cmdJyogai_Click(sender As System.Object, e As System.EventArgs) Handles cmdJyogai.Click
        Dim intCount As Integer
        Dim intRLine As Integer
        Dim strWSQL As String = ""
        Dim strRptid As String = ""
        Dim strRNumber As String = ""
        Dim strRSryka As String = ""
        Dim strRSRYYM As String = ""

        Try
            'データの有無は？
            If dgvData3.Rows.Count = 0 Then
                Exit Sub
            End If
            '最新番号は？
            With dgvData3
                intRLine = .CurrentCellAddress.Y '選択行の特定

                ' These cell indexes must match the layout built in Set_Grid3 and filled in
                ' Set_Data2: 10 ptid, 1 zainum, 7 sryka, 11 sryym.
                strRptid = .Rows(intRLine).Cells(10).Value.ToString.Trim '対象患者のＰＴＩＤ
                strRNumber = .Rows(intRLine).Cells(1).Value.ToString.Trim
                strRSryka = .Rows(intRLine).Cells(7).Value.ToString.Trim
                strRSRYYM = .Rows(intRLine).Cells(11).Value.ToString.Trim
            End With
            strWSQL = " UPDATE tbl_sryact SET termid='' WHERE ptid='" & strRptid.Replace("'", "''") & "' AND sryka='" & strRSryka.Replace("'", "''") & "' AND sryym='" & strRSRYYM.Replace("'", "''") & "' AND zainum='" & strRNumber.Replace("'", "''") & "'"
            ' Mode 0 runs the statement as a command. Only a result of -1 is treated as failure,
            ' and then the grids are left as they were.
            intCount = basNpgsql.Execute_QueryNpgSQL(strWSQL, 0)
            If intCount <> -1 Then
                ' Reloads both lower grids for the same strWPTID and day, so the changed order
                ' shows up under its new termid.
                intCount = Create_SQL_Data_Show() '一般から来る場合は表示
            End If
        Catch ex As Exception
            ' A cell whose Value is Nothing makes ToString throw, which lands here and is shown as
            ' a warning without any update being sent.
            MessageBox.Show("エラー：" & ex.Message, "エラー発生", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Sub

    ''' <summary>
    ''' Opens the patient picker modally and, if a code was picked, runs the search for it.
    ''' </summary>
    Private Sub cmdName_Click(sender As System.Object, e As System.EventArgs) Handles cmdName.Click
        Dim KanjyaSerach As frmPatientSearchORCA

        ' Cleared first, so an empty value after the dialog closes means nothing was picked rather
        ' than a code left over from an earlier pick.
        basORCA.strNowORCAkanjyaCode = ""
        KanjyaSerach = New frmPatientSearchORCA
        KanjyaSerach.ShowInTaskbar = False
        KanjyaSerach.ShowDialog(Me)
        ' The picked code is held in basORCA.strNowORCAkanjyaCode, not on the dialog, so the
        ' dialog can be disposed before the code is checked.
        KanjyaSerach.Dispose()

        If basORCA.strNowORCAkanjyaCode.Length > 0 Then
            txtSCode.Text = basORCA.strNowORCAkanjyaCode
            ' PerformClick runs cmdSearch_Click as if the user had pressed it, using the code just
            ' placed in txtSCode.
            cmdSearch.PerformClick()
        End If
    End Sub

    ''' <summary>
    ''' Builds the patient-list query from the code box, ward combo and date, fills dgvData, then
    ''' loads the lower grids for the current patient row.
    ''' </summary>
    Private Sub cmdSearch_Click(sender As System.Object, e As System.EventArgs) Handles cmdSearch.Click
        Dim intCount As Integer
        Dim strSCode As String = ""
        Dim strMCode As String = ""
        Dim strSNyu As String = ""
        Dim strGCode As String = " GROUP BY tbl_ptnum.ptnum, tbl_ptnum.ptid, tbl_ptinf.kananame, tbl_ptinf.name, tbl_ptinf.sex,tbl_ptinf.birthday, tbl_ptnyuinrrk.btunum, tbl_ptnyuinrrk.brmnum, tbl_ptnyuinrrk.nyuinymd, tbl_ptnyuinrrk.taiinymd"

        Dim strGanSer As String = ""
        Dim strOrder As String = " ORDER BY kananame"

        intWSearch = 1 '検索開始

        '①患者番号
        strSCode = ""
        If txtSCode.Text.Length > 0 Then
            ' A code typed at exactly intORCAKanjyaKeta characters is used as is; any other
            ' non-empty text goes through basORCA.Create_OrcaKanjyaCode first. An empty box adds
            ' no patient condition.
            If txtSCode.Text.Length = basORCA.intORCAKanjyaKeta Then
                strSCode = " AND ptnum='" & txtSCode.Text.Replace("'", "''") & "'"
            Else
                strSCode = " AND ptnum='" & basORCA.Create_OrcaKanjyaCode(txtSCode.Text).Replace("'", "''") & "'"
            End If
        End If

        '②病棟
        strMCode = ""
        If cmbSByoto.Text.Length > 0 Then
            Dim cmbBARR() As String
            ' Only the text before the first hyphen is used as btunum; text with no hyphen is used
            ' whole.
            cmbBARR = cmbSByoto.Text.Split("-"c)
            strMCode = " AND btunum='" & cmbBARR(0).Replace("'", "''") & "'"
        End If

        '③月
        strSNyu = txtSDay1.Text.Replace("/", "").Substring(0, 6)

        Dim strWTDay As String = ""
        Dim intWTDay As Integer

        ' Expects a yyyy/MM/dd text of at least ten characters, with characters 8 and 9 holding
        ' the day. For a day part of 05, Integer.Parse gives 5, so the query names column day_5,
        ' not day_05. strSNyu above takes the first six digits (yyyyMM) for sryym.
        intWTDay = Integer.Parse(txtSDay1.Text.Substring(8, 2))
        strWTDay = intWTDay.ToString

        ' A patient is listed only if, in the chosen month, they have a tbl_sryact row with srykbn
        ' 21, 22 or 23 and the matching tbl_sryacct_main day column for the chosen day is above
        ' zero. They also need an admission record whose taiinymd and tenstuymd both equal
        ' '99999999'.
        strGanSer = "SELECT tbl_ptnum.ptnum, tbl_ptnum.ptid, tbl_ptinf.kananame, tbl_ptinf.name,tbl_ptinf.sex, tbl_ptinf.birthday, tbl_ptnyuinrrk.btunum, tbl_ptnyuinrrk.brmnum, tbl_ptnyuinrrk.nyuinymd, tbl_ptnyuinrrk.taiinymd"
        strGanSer = strGanSer & " FROM tbl_ptnyuinrrk INNER JOIN ((tbl_ptinf INNER JOIN (tbl_ptnum INNER JOIN tbl_sryact ON tbl_ptnum.ptid = tbl_sryact.ptid) ON tbl_ptinf.ptid = tbl_ptnum.ptid) INNER JOIN tbl_sryacct_main ON (tbl_sryact.zainum = tbl_sryacct_main.zainum) AND (tbl_sryact.sryym = tbl_sryacct_main.sryym) AND (tbl_sryact.hospnum = tbl_sryacct_main.hospnum) AND (tbl_sryact.nyugaikbn = tbl_sryacct_main.nyugaikbn) AND (tbl_sryact.ptid = tbl_sryacct_main.ptid)) ON tbl_ptnyuinrrk.ptid = tbl_ptinf.ptid"
        strGanSer = strGanSer & " WHERE (tbl_sryact.srykbn='21' Or tbl_sryact.srykbn='22' Or tbl_sryact.srykbn='23') AND tbl_ptnyuinrrk.taiinymd='99999999' AND tbl_ptnyuinrrk.tenstuymd='99999999' AND tbl_sryact.sryym='" & strSNyu & "' AND tbl_sryacct_main.day_" & strWTDay & ">0"

        '④患者番号、病棟（条件によって変える）
        strGanSer = strGanSer & strSCode & strMCode & strGCode
        ' GROUP BY comes after the optional conditions and collapses the many matching action rows
        ' per patient into one row per patient and admission columns. ORDER BY kananame is added
        ' last.
        intCount = Set_Data(strGanSer & strOrder)

        ' When no patient is found, the lower grids stay as Set_Data emptied them and strWPTID
        ' keeps its previous value.
        If dgvData.Rows.Count > 0 Then
            Dim intRLine As Integer
            With dgvData
                intRLine = .CurrentCellAddress.Y '選択行の特定

                ' Takes the PTID of the current row from hidden column 7, replacing whatever
                ' Set_Data left in strWPTID.
                strWPTID = .Rows(intRLine).Cells(7).Value '患者のPTID

            End With
            ' Called once here because dgvData_SelectionChanged skipped its own reloads while
            ' intWSearch was 1.
            intCount = Create_SQL_Data_Show()
        End If

        intWSearch = 0 '検索終了
    End Sub

    ''' <summary>
    ''' Marks the order selected in the general grid dgvData2 as TEIKI, so after the reload it
    ''' appears in dgvData3. It uses the same key and cell indexes as cmdJyogai_Click, so all rows
    ''' of that zainum for the ptid, sryka and sryym change together.
    ''' </summary>
    Private Sub cmdTeiki_Click(sender As System.Object, e As System.EventArgs) Handles cmdTeiki.Click
        Dim intCount As Integer
        Dim intRLine As Integer
        Dim strWSQL As String = ""
        Dim strRptid As String = ""
        Dim strRNumber As String = ""
        Dim strRSryka As String = ""
        Dim strRSRYYM As String = ""

        Try
            'データの有無は？
            If dgvData2.Rows.Count = 0 Then
                Exit Sub
            End If
            '最新番号は？
            With dgvData2
                intRLine = .CurrentCellAddress.Y '選択行の特定

                strRptid = .Rows(intRLine).Cells(10).Value.ToString.Trim '対象患者のＰＴＩＤ
                strRNumber = .Rows(intRLine).Cells(1).Value.ToString.Trim
                strRSryka = .Rows(intRLine).Cells(7).Value.ToString.Trim
                strRSRYYM = .Rows(intRLine).Cells(11).Value.ToString.Trim
            End With
            strWSQL = " UPDATE tbl_sryact SET termid='TEIKI' WHERE ptid='" & strRptid.Replace("'", "''") & "' AND sryka='" & strRSryka.Replace("'", "''") & "' AND sryym='" & strRSRYYM.Replace("'", "''") & "' AND zainum='" & strRNumber.Replace("'", "''") & "'"

            ' A result of -1 marks failure and skips the reload.
            intCount = basNpgsql.Execute_QueryNpgSQL(strWSQL, 0)
            If intCount <> -1 Then
                intCount = Create_SQL_Data_Show() '定期から来る場合は表示
            End If
        Catch ex As Exception
            MessageBox.Show("エラー：" & ex.Message, "エラー発生", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Sub

    ''' <summary>
    ''' Reloads the lower grids whenever the user moves to another patient row, except during a
    ''' search (see intWSearch).
    ''' </summary>
    Private Sub dgvData_SelectionChanged(sender As Object, e As System.EventArgs) Handles dgvData.SelectionChanged
        Dim intCount As Integer = 0

        If intWSearch = 1 Then
            Exit Sub
        End If
        With dgvData
            Dim intRLine As Integer

            intRLine = .CurrentCellAddress.Y '選択行の特定
            ' Column 7 holds the trimmed ptid text that Set_Data writes for each patient row.
            strWPTID = .Rows(intRLine).Cells(7).Value '患者のPTID

        End With
        intCount = Create_SQL_Data_Show() '患者切り替え時
    End Sub

    ''' <summary>
    ''' Builds the three grid layouts before anything can fill them, because Set_Data and Set_Data2
    ''' write cells by column index. The ward list for cmbSByoto is loaded last.
    ''' </summary>
    Private Sub frmEdit_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        Dim intCount As Integer = 0

        Me.Icon = frmMain.Icon '呼び出し元のタイトルバーのアイコンを設定
        ' Defaults the search day to today. cmdSearch and Create_SQL_Data_Show read the day back
        ' from this control's text.
        txtSDay1.Value = Date.Today

        ' Each Set_Grid function appends columns with Columns.Add, so it runs once here; running
        ' one again would add a second set of columns.
        intCount = Set_Grid() 'データグリッドビュー（dgvData）上段
        intCount = Set_Grid2() 'データグリッドビュー（dgvData2）下段1
        intCount = Set_Grid3() 'データグリッドビュー（dgvData3）下段2
        intCount = basNpgsql.Add_Byoto_Data2CombBox(cmbSByoto)

    End Sub

    ''' <summary>
    ''' Builds one query for strWPTID and the chosen day and passes it to Set_Data2. Returns 0
    ''' normally and 1 if building the query throws, for example when the date text is too short for
    ''' the Substring calls. Errors inside Set_Data2 are handled there.
    ''' </summary>
    Private Function Create_SQL_Data_Show() As Integer
        Dim intResult As Integer
        Dim strSHSQL As String = ""
        Dim strSWSQL1 As String = ""
        Dim strSWSQL2 As String = ""
        Dim strSWSQL3 As String = ""
        Dim strSWSQL4 As String = ""
        Dim strSFORM0 As String = ""
        Dim strSFORM1 As String = ""
        Dim strSFORM2 As String = ""
        Dim strSFORM3 As String = ""
        Dim strSFORM4 As String = ""
        Dim strSWSQL5 As String = ""
        Dim strSKBNWhere As String = ""
        Dim strSTDAY As String = ""
        Dim strWWDay As String = ""

        Try
            '選択された対象日のデータを処理
            strSTDAY = txtSDay1.Text.Replace("/", "")
            '日を取り出し（先頭ゼロを除去）
            strWWDay = Integer.Parse(strSTDAY.Substring(6, 2)).ToString

            ' One WHERE shared by all five branches: inpatient rows (nyugaikbn '1') for this
            ' patient and month, with srykbn 21 to 23 and a positive count on the chosen day. The
            ' tbl_tensu.yukoedymd test also drops slots whose srycdN has no tbl_tensu match,
            ' because the LEFT JOIN leaves those columns null.
            strSKBNWhere = " WHERE tbl_tensu.yukoedymd='99999999' AND (tbl_sryact.srykbn='21' or tbl_sryact.srykbn='22' or tbl_sryact.srykbn='23') AND tbl_sryact.ptid='" & strWPTID.Replace("'", "''") & "' AND tbl_sryact.nyugaikbn='1' AND tbl_sryact.sryym='" & strSTDAY.Substring(0, 6) & "' AND day_" & strWWDay & ">0"

            strSHSQL = " ORDER BY srykbn,zainum,DREN"
            strSWSQL1 = "SELECT tbl_sryact.ptid, tbl_sryact.sryka, tbl_sryacct_main.hkncombi, tbl_sryacct_main.drcd, tbl_sryact.srykbn, tbl_sryact.zainum, tbl_sryact.rennum*10+1 AS DREN, tbl_tensu.srycd,tbl_tensu.name, tbl_sryact.srysuryo1 AS DSuryo, tbl_tensu.taniname,day_" & strWWDay & " AS DKaisu,tbl_sryact.termid,tbl_sryact.sryym,tbl_sryact.hospnum,tbl_sryact.rennum"
            strSWSQL2 = "SELECT tbl_sryact.ptid, tbl_sryact.sryka, tbl_sryacct_main.hkncombi, tbl_sryacct_main.drcd, tbl_sryact.srykbn, tbl_sryact.zainum, tbl_sryact.rennum*10+2 AS DREN, tbl_tensu.srycd,tbl_tensu.name, tbl_sryact.srysuryo2 AS DSuryo, tbl_tensu.taniname,day_" & strWWDay & " AS DKaisu,tbl_sryact.termid,tbl_sryact.sryym,tbl_sryact.hospnum,tbl_sryact.rennum"
            strSWSQL3 = "SELECT tbl_sryact.ptid, tbl_sryact.sryka, tbl_sryacct_main.hkncombi, tbl_sryacct_main.drcd, tbl_sryact.srykbn, tbl_sryact.zainum, tbl_sryact.rennum*10+3 AS DREN, tbl_tensu.srycd,tbl_tensu.name, tbl_sryact.srysuryo3 AS DSuryo, tbl_tensu.taniname,day_" & strWWDay & " AS DKaisu,tbl_sryact.termid,tbl_sryact.sryym,tbl_sryact.hospnum,tbl_sryact.rennum"
            strSWSQL4 = "SELECT tbl_sryact.ptid, tbl_sryact.sryka, tbl_sryacct_main.hkncombi, tbl_sryacct_main.drcd, tbl_sryact.srykbn, tbl_sryact.zainum, tbl_sryact.rennum*10+4 AS DREN, tbl_tensu.srycd,tbl_tensu.name, tbl_sryact.srysuryo4 AS DSuryo, tbl_tensu.taniname,day_" & strWWDay & " AS DKaisu,tbl_sryact.termid,tbl_sryact.sryym,tbl_sryact.hospnum,tbl_sryact.rennum"
            strSWSQL5 = "SELECT tbl_sryact.ptid, tbl_sryact.sryka, tbl_sryacct_main.hkncombi, tbl_sryacct_main.drcd, tbl_sryact.srykbn, tbl_sryact.zainum, tbl_sryact.rennum*10+5 AS DREN, tbl_tensu.srycd,tbl_tensu.name, tbl_sryact.srysuryo5 AS DSuryo, tbl_tensu.taniname,day_" & strWWDay & " AS DKaisu,tbl_sryact.termid,tbl_sryact.sryym,tbl_sryact.hospnum,tbl_sryact.rennum"

            'srysuryo5　末尾５を追加
            strSFORM0 = " FROM tbl_sryact INNER JOIN tbl_sryacct_main ON tbl_sryacct_main.zainum = tbl_sryact.zainum AND tbl_sryact.sryym = tbl_sryacct_main.sryym AND tbl_sryact.hospnum = tbl_sryacct_main.hospnum AND tbl_sryact.ptid = tbl_sryacct_main.ptid AND tbl_sryact.nyugaikbn = tbl_sryacct_main.nyugaikbn LEFT JOIN tbl_tensu ON tbl_sryact.srycd1 = tbl_tensu.srycd"
            ' The five FROM clauses differ only in which srycdN joins tbl_tensu. strSFORM(N-1)
            ' must be paired with strSWSQLN so that a slot's code and quantity come from the same
            ' N.
            strSFORM1 = " FROM tbl_sryact INNER JOIN tbl_sryacct_main ON tbl_sryacct_main.zainum = tbl_sryact.zainum AND tbl_sryact.sryym = tbl_sryacct_main.sryym AND tbl_sryact.hospnum = tbl_sryacct_main.hospnum AND tbl_sryact.ptid = tbl_sryacct_main.ptid AND tbl_sryact.nyugaikbn = tbl_sryacct_main.nyugaikbn LEFT JOIN tbl_tensu ON tbl_sryact.srycd2 = tbl_tensu.srycd"
            strSFORM2 = " FROM tbl_sryact INNER JOIN tbl_sryacct_main ON tbl_sryacct_main.zainum = tbl_sryact.zainum AND tbl_sryact.sryym = tbl_sryacct_main.sryym AND tbl_sryact.hospnum = tbl_sryacct_main.hospnum AND tbl_sryact.ptid = tbl_sryacct_main.ptid AND tbl_sryact.nyugaikbn = tbl_sryacct_main.nyugaikbn LEFT JOIN tbl_tensu ON tbl_sryact.srycd3 = tbl_tensu.srycd"
            strSFORM3 = " FROM tbl_sryact INNER JOIN tbl_sryacct_main ON tbl_sryacct_main.zainum = tbl_sryact.zainum AND tbl_sryact.sryym = tbl_sryacct_main.sryym AND tbl_sryact.hospnum = tbl_sryacct_main.hospnum AND tbl_sryact.ptid = tbl_sryacct_main.ptid AND tbl_sryact.nyugaikbn = tbl_sryacct_main.nyugaikbn LEFT JOIN tbl_tensu ON tbl_sryact.srycd4 = tbl_tensu.srycd"
            strSFORM4 = " FROM tbl_sryact INNER JOIN tbl_sryacct_main ON tbl_sryacct_main.zainum = tbl_sryact.zainum AND tbl_sryact.sryym = tbl_sryacct_main.sryym AND tbl_sryact.hospnum = tbl_sryacct_main.hospnum AND tbl_sryact.ptid = tbl_sryacct_main.ptid AND tbl_sryact.nyugaikbn = tbl_sryacct_main.nyugaikbn LEFT JOIN tbl_tensu ON tbl_sryact.srycd5 = tbl_tensu.srycd"

            ' UNION ALL keeps rows that happen to be identical across slots. The outer SELECT
            ' wraps the set so the single ORDER BY applies to all branches together.
            strSHSQL = "SELECT * FROM ( " & strSWSQL1 & strSFORM0 & strSKBNWhere & " UNION ALL " & strSWSQL2 & strSFORM1 & strSKBNWhere & " UNION ALL " & strSWSQL3 & strSFORM2 & strSKBNWhere & " UNION ALL " & strSWSQL4 & strSFORM3 & strSKBNWhere & " UNION ALL " & strSWSQL5 & strSFORM4 & strSKBNWhere & ") AS SELECTSET " & strSHSQL

            ' The return value of Set_Data2 isn't passed on; this function's result covers only
            ' the building of the query.
            intResult = Set_Data2(strSHSQL)

        Catch ex As Exception
            Create_SQL_Data_Show = 1
        End Try

    End Function
    ''' <summary>
    ''' Empties all three grids, runs the patient query, and adds one dgvData row per reader row,
    ''' then shows the count in GroupBox2. Returns 0 after a complete read.
    ''' </summary>
    Private Function Set_Data(strWWSQL As String) As Integer
        Dim intRecordCount As Integer '検索数の確認
        Dim intRLine As Integer = 0
        Dim strWSEX As String = ""
        Dim strWHCODE As String = ""
        Dim strWHName As String = ""

        Try
            'データの読み出し
            Cursor.Current = Cursors.WaitCursor

            With dgvData
                .Visible = False '一旦レイアウトを隠す（初期　CLEAR）
                If .Rows.Count > 0 Then
                    ' The For bounds are evaluated once, so the loop runs as many times as there
                    ' were rows at the start, each time removing whatever is now row 0.
                    For intRLine = 1 To .Rows.Count
                        .Rows.RemoveAt(0)
                    Next
                End If
                .Visible = True '枠組みを表示
            End With
            With dgvData2
                .Visible = False '一旦レイアウトを隠す（初期　CLEAR）
                If .Rows.Count > 0 Then
                    For intRLine = 1 To .Rows.Count
                        .Rows.RemoveAt(0)
                    Next
                End If
                .Visible = True '枠組みを表示
            End With
            With dgvData3
                .Visible = False '一旦レイアウトを隠す（初期　CLEAR）
                If .Rows.Count > 0 Then
                    For intRLine = 1 To .Rows.Count
                        .Rows.RemoveAt(0)
                    Next
                End If
                .Visible = True '枠組みを表示
            End With

            'SQL実行
            Set_Data = basNpgsql.Execute_QueryNpgSQL(strWWSQL, 1)

            ' Mode 1 leaves the result rows in the shared reader basNpgsql.NpgsqlDataRdr. When the
            ' reader is Nothing or has no rows, nothing is added and the count shown is 0.
            If Not basNpgsql.NpgsqlDataRdr Is Nothing AndAlso basNpgsql.NpgsqlDataRdr.HasRows Then
                ' Starts at -1 so the first increment addresses row 0 of the freshly emptied grid,
                ' keeping intRLine equal to the index of the row just added.
                intRLine = -1
                intRecordCount = 0
                With dgvData
                    .Visible = False '一旦レイアウトを隠す（初期　CLEAR）
                    Do While basNpgsql.NpgsqlDataRdr.Read
                        intRLine += 1
                        .Rows.Add()
                        .Rows(intRLine).Cells(0).Value = basNpgsql.NpgsqlDataRdr("ptnum").ToString.Trim '患者No
                        .Rows(intRLine).Cells(1).Value = basNpgsql.NpgsqlDataRdr("name").ToString.Trim '氏名(漢字）
                        .Rows(intRLine).Cells(2).Value = basNpgsql.NpgsqlDataRdr("kananame").ToString.Trim '氏名(カナ）
                        ' Any sex value other than "2" is shown as 男.
                        strWSEX = "男" '性別
                        If basNpgsql.NpgsqlDataRdr("sex").ToString = "2" Then
                            strWSEX = "女"
                        End If

                        .Rows(intRLine).Cells(3).Value = strWSEX
                        .Rows(intRLine).Cells(4).Value = basORCA.Convert_ORCADate_Wareki2(basNpgsql.NpgsqlDataRdr("birthday").ToString.Trim()) '生年月日
                        strWHCODE = basNpgsql.NpgsqlDataRdr("btunum").ToString.Trim '病棟番号
                        strWHName = basNpgsql.ORCA_Get_ByotoName(strWHCODE) '病棟名
                        ' The ward cell shows the name with the code in parentheses; name N and
                        ' code 05 give N(05).
                        .Rows(intRLine).Cells(5).Value = strWHName & "(" & strWHCODE & ")"
                        ' The room is characters 5 to 7 of brmnum. A shorter brmnum makes
                        ' Substring throw, and the Catch ends the fill at that row.
                        .Rows(intRLine).Cells(6).Value = basNpgsql.NpgsqlDataRdr("brmnum").ToString.Substring(5, 3).Trim '病室
                        .Rows(intRLine).Cells(7).Value = basNpgsql.NpgsqlDataRdr("ptid").ToString.Trim 'PTID

                        ' The first patient read becomes strWPTID only when none is set yet; a
                        ' PTID from an earlier search is kept.
                        If strWPTID.Length = 0 Then '未設定の場合
                            strWPTID = basNpgsql.NpgsqlDataRdr("ptid").ToString.Trim 'PTID
                        End If
                        intRecordCount += 1
                        ' Lets the form process messages between rows; selection events raised in
                        ' the meantime are ignored because intWSearch is 1 during cmdSearch.
                        Application.DoEvents()
                    Loop
                    .Visible = True '枠組みを表示
                    'データーリーダーを閉じる
                    basNpgsql.NpgsqlDataRdr.Close()
                End With
            End If
            GroupBox2.Text = "検索結果  " & intRecordCount.ToString & "件"
            Set_Data = 0

        Catch ex As Exception
            ' The grid is hidden while loading, so it is made visible again here when an error
            ' stops the fill.
            dgvData.Visible = True
            Cursor.Current = Cursors.Default
            MessageBox.Show(ex.Message, "エラー発生", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try

        ' Runs after both a complete read and a caught error, so the wait cursor is reset in
        ' either case.
        Cursor.Current = Cursors.Default

    End Function
    ''' <summary>
    ''' Reads the order rows from Create_SQL_Data_Show's query and splits them. Rows with termid
    ''' TEIKI go to dgvData3; every other row, including one with an empty termid, goes to dgvData2.
    ''' Each grid has its own row counter, and both use the same twelve-cell order.
    ''' </summary>
    Private Function Set_Data2(strWWSQL As String) As Integer
        Dim intGLine As Integer = 0 '一般行数カウント
        Dim intTLine As Integer = 0 '定期行数カウント
        Dim intRLine As Integer = 0 '全行数カウント
        Dim strWZAIKBN As String = ""   '剤種　21内服　２２頓服　２３外用
        Dim strWYakuhinName As String = ""
        Dim douDsuryo As Decimal
        Dim strDRCode As String = ""
        Dim strDGRP As String = ""

        Try
            'データの読み出し
            Cursor.Current = Cursors.WaitCursor

            With dgvData2
                .Visible = False '一旦レイアウトを隠す（初期　CLEAR）
                If .Rows.Count > 0 Then
                    For intRLine = 1 To .Rows.Count
                        .Rows.RemoveAt(0)
                    Next
                End If
                .Visible = True '枠組みを表示
            End With
            With dgvData3
                .Visible = False '一旦レイアウトを隠す（初期　CLEAR）
                If .Rows.Count > 0 Then
                    For intRLine = 1 To .Rows.Count
                        .Rows.RemoveAt(0)
                    Next
                End If
                .Visible = True '枠組みを表示
            End With
            'SQL実行
            Set_Data2 = basNpgsql.Execute_QueryNpgSQL(strWWSQL, 1)


            If Not basNpgsql.NpgsqlDataRdr Is Nothing AndAlso basNpgsql.NpgsqlDataRdr.HasRows Then
                ' Both counters start at -1 so each grid's index follows its own Rows.Add; this
                ' relies on both grids having been emptied above.
                intGLine = -1
                intTLine = -1
                Do While basNpgsql.NpgsqlDataRdr.Read '該当件数分が処理
                    strWZAIKBN = basNpgsql.NpgsqlDataRdr("srykbn").ToString.Trim

                    ' The query returns only srykbn 21, 22 or 23, so strDGRP is set on every row;
                    ' any other value would keep the previous row's label.
                    If strWZAIKBN = "21" Then
                        strDGRP = "内服"
                    ElseIf strWZAIKBN = "22" Then
                        strDGRP = "頓服"
                    ElseIf strWZAIKBN = "23" Then
                        strDGRP = "外用"
                    End If

                    '医師名（利用）
                    If strDRCode.Length = 0 Then
                        ' The doctor code is looked up from the first row's hospnum, ptid and
                        ' sryka and the chosen date, then reused for every row in both grids. The
                        ' lookup is repeated on later rows only while it keeps returning an empty
                        ' string.
                        strDRCode = basNpgsql.ORCA_GetRireki_DoctorCode2(basNpgsql.NpgsqlDataRdr("hospnum").ToString.Trim, basNpgsql.NpgsqlDataRdr("ptid").ToString.Trim, txtSDay1.Text.Replace("/", ""), basNpgsql.NpgsqlDataRdr("sryka").ToString.Trim, "1")
                    End If

                    strWYakuhinName = ""
                    '薬品名称
                    If basNpgsql.NpgsqlDataRdr("srycd").ToString.Trim = "810000001" Then
                        strWYakuhinName = basNpgsql.ORCA_Get_Comment2(basNpgsql.NpgsqlDataRdr("ptid").ToString.Trim, "810000001", basNpgsql.NpgsqlDataRdr("zainum").ToString.Trim, basNpgsql.NpgsqlDataRdr("rennum").ToString.Trim, basNpgsql.NpgsqlDataRdr("hospnum").ToString.Trim) '薬品名(Comment）
                    Else
                        strWYakuhinName = basNpgsql.NpgsqlDataRdr("name").ToString.Trim '薬品名(名称）
                    End If

                    ' An exact match after Trim is required; any other termid, including empty or
                    ' null, sends the row to the general grid.
                    If basNpgsql.NpgsqlDataRdr("termid").ToString.Trim = "TEIKI" Then 'TERMIDにTEIKIが設定されている
                        With dgvData3
                            intTLine += 1
                            .Rows.Add()
                            .Rows(intTLine).Cells(0).Value = strDGRP
                            .Rows(intTLine).Cells(1).Value = basNpgsql.NpgsqlDataRdr("zainum").ToString.Trim '剤番号

                            .Rows(intTLine).Cells(2).Value = basNpgsql.NpgsqlDataRdr("srycd").ToString.Trim 'コード()
                            .Rows(intTLine).Cells(3).Value = strWYakuhinName '名称
                            ' DSuryo text is parsed as Decimal; a null quantity gives empty text,
                            ' Parse throws, and the Catch stops the fill. Format #,##.00 shows two
                            ' decimals with thousands separators: 1234.5 shows as 1,234.50 and 0.5
                            ' as .50.
                            douDsuryo = Decimal.Parse(basNpgsql.NpgsqlDataRdr("DSuryo").ToString())
                            .Rows(intTLine).Cells(4).Value = douDsuryo.ToString("#,##.00") '数量
                            .Rows(intTLine).Cells(5).Value = basNpgsql.NpgsqlDataRdr("taniname").ToString.Trim '単位
                            .Rows(intTLine).Cells(6).Value = basNpgsql.NpgsqlDataRdr("Dkaisu").ToString.Trim '回数
                            .Rows(intTLine).Cells(7).Value = basNpgsql.NpgsqlDataRdr("sryka").ToString.Trim 'コード()

                            .Rows(intTLine).Cells(8).Value = strDRCode '医師（利用）
                            .Rows(intTLine).Cells(9).Value = basNpgsql.NpgsqlDataRdr("hkncombi").ToString.Trim 'コード()
                            .Rows(intTLine).Cells(10).Value = basNpgsql.NpgsqlDataRdr("ptid").ToString.Trim 'PTID
                            .Rows(intTLine).Cells(11).Value = basNpgsql.NpgsqlDataRdr("sryym").ToString.Trim 'SRYYM
                        End With
                    Else
                        With dgvData2
                            intGLine += 1
                            .Rows.Add()
                            .Rows(intGLine).Cells(0).Value = strDGRP
                            .Rows(intGLine).Cells(1).Value = basNpgsql.NpgsqlDataRdr("zainum").ToString.Trim '剤番号
                            .Rows(intGLine).Cells(2).Value = basNpgsql.NpgsqlDataRdr("srycd").ToString.Trim 'コード()
                            .Rows(intGLine).Cells(3).Value = strWYakuhinName '名称
                            douDsuryo = Decimal.Parse(basNpgsql.NpgsqlDataRdr("DSuryo").ToString())
                            .Rows(intGLine).Cells(4).Value = douDsuryo.ToString("#,##.00") '数量
                            .Rows(intGLine).Cells(5).Value = basNpgsql.NpgsqlDataRdr("taniname").ToString.Trim '単位
                            .Rows(intGLine).Cells(6).Value = basNpgsql.NpgsqlDataRdr("Dkaisu").ToString.Trim '回数
                            .Rows(intGLine).Cells(7).Value = basNpgsql.NpgsqlDataRdr("sryka").ToString.Trim 'コード()

                            .Rows(intGLine).Cells(8).Value = strDRCode '医師（利用）
                            .Rows(intGLine).Cells(9).Value = basNpgsql.NpgsqlDataRdr("hkncombi").ToString.Trim 'コード()
                            .Rows(intGLine).Cells(10).Value = basNpgsql.NpgsqlDataRdr("ptid").ToString.Trim 'PTID
                            .Rows(intGLine).Cells(11).Value = basNpgsql.NpgsqlDataRdr("sryym").ToString.Trim 'SRYYM
                        End With
                    End If
                    ' Keeps the form responsive while many order rows are read.
                    Application.DoEvents()
                Loop

                'データーリーダーを閉じる
                basNpgsql.NpgsqlDataRdr.Close()
            End If

            Set_Data2 = 0

        Catch ex As Exception
            ' Both grids are made visible again, since an error can come while one of them is
            ' hidden during clearing.
            dgvData2.Visible = True
            dgvData3.Visible = True
            Cursor.Current = Cursors.Default
            MessageBox.Show(ex.Message, "エラー発生", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try

        Cursor.Current = Cursors.Default

    End Function

    ''' <summary>
    ''' Defines the eight columns of the patient grid. Set_Data writes to indexes 0 to 7 and the
    ''' handlers read the PTID from index 7, so the column order here must stay in step with them.
    ''' Returns 0, or -1 after showing an error.
    ''' </summary>
    Private Function Set_Grid() As Integer
        Set_Grid = 0

        Cursor.Current = Cursors.WaitCursor

        Try
            With dgvData
                .Visible = False '一旦レイアウトを隠す（初期　CLEAR）

                .RowHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
                .Columns.Add("column1", "患者番号")  'Int患者番号()
                .Columns(0).HeaderText = "患者番号"  'Int患者番号()
                .Columns(0).Width = 90  'Int患者番号()
                .Columns(0).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft

                .Columns.Add("column2", "氏名")  '患者氏名漢字(34)
                .Columns(1).HeaderText = "氏名"  '患者氏名漢字(34)
                .Columns(1).Width = 140  '患者氏名漢字(34)
                .Columns(1).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft

                .Columns.Add("column3", "フリガナ")  '患者氏名カナ(50)
                .Columns(2).HeaderText = "フリガナ"  '患者氏名カナ(50)
                .Columns(2).Width = 150  '患者氏名カナ(50)
                .Columns(2).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft

                .Columns.Add("column4", "性別")  '性
                .Columns(3).HeaderText = "性"  '性
                .Columns(3).Width = 34  '性
                .Columns(3).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter

                .Columns.Add("column5", "生年月日")     '生年月日
                .Columns(4).HeaderText = "生年月日"     '生年月日
                .Columns(4).Width = 90     '生年月日
                .Columns(4).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter

                .Columns.Add("column6", "病棟")     '病棟
                .Columns(5).HeaderText = "病棟"     '病棟
                .Columns(5).Width = 160     '病棟
                .Columns(5).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft

                .Columns.Add("column7", "病室")     '病室
                .Columns(6).HeaderText = "病室"     '病室
                .Columns(6).Width = 56     '病室
                .Columns(6).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

                .Columns.Add("column8", "PRID")     'PTID
                .Columns(7).HeaderText = "PTID"     'PTID
                .Columns(7).Width = 56     'PTID
                .Columns(7).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                ' The PTID sits in a hidden column so each row carries it without showing it.
                .Columns(7).Visible = False
            End With

            'ソートさせない
            For Each c As DataGridViewColumn In dgvData.Columns
                ' Sorting is switched off so rows stay in the query's kananame order and keep the
                ' positions Set_Data gave them.
                c.SortMode = DataGridViewColumnSortMode.NotSortable
            Next c

            dgvData.SelectionMode = DataGridViewSelectionMode.FullRowSelect
            dgvData.Visible = True '枠組みを表示

            Set_Grid = 0

        Catch ex As Exception
            MessageBox.Show(ex.Message, "エラー発生", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Set_Grid = -1
        End Try

    End Function
    ''' <summary>
    ''' Uses the same twelve-column layout as Set_Grid3, so Set_Data2 can fill either grid with
    ''' identical cell indexes. cmdTeiki_Click reads its update keys from cells 1, 7, 10 and 11 of
    ''' this grid.
    ''' </summary>
    Private Function Set_Grid2() As Integer
        Set_Grid2 = 0

        Cursor.Current = Cursors.WaitCursor
        Try
            With dgvData2
                .Visible = False '一旦レイアウトを隠す（初期　CLEAR）

                .RowHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
                .Columns.Add("column1", "剤種")
                .Columns(0).HeaderText = "剤種"
                .Columns(0).Width = 50
                .Columns(0).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

                .Columns.Add("column2", "剤番号")
                .Columns(1).HeaderText = "剤番号"
                .Columns(1).Width = 60
                .Columns(1).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

                .Columns.Add("column3", "コード")
                .Columns(2).HeaderText = "コード"
                .Columns(2).Width = 90
                .Columns(2).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft

                .Columns.Add("column4", "薬品名")
                .Columns(3).HeaderText = "薬品名"
                .Columns(3).Width = 260
                .Columns(3).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft

                .Columns.Add("column5", "数量")
                .Columns(4).HeaderText = "数量"
                .Columns(4).Width = 50
                .Columns(4).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

                .Columns.Add("column6", "単位")
                .Columns(5).HeaderText = "単位"
                .Columns(5).Width = 70
                .Columns(5).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft

                .Columns.Add("column7", "回数")
                .Columns(6).HeaderText = "回数"
                .Columns(6).Width = 43
                .Columns(6).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

                .Columns.Add("column8", "科CD")
                .Columns(7).HeaderText = "科CD"
                .Columns(7).Width = 50
                .Columns(7).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft

                .Columns.Add("column9", "医師CD")
                .Columns(8).HeaderText = "医師CD"
                .Columns(8).Width = 70
                .Columns(8).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft

                .Columns.Add("column10", "保険CD")
                .Columns(9).HeaderText = "保険CD"
                .Columns(9).Width = 70
                .Columns(9).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft

                .Columns.Add("column11", "PTID")
                .Columns(10).HeaderText = "PTID"
                .Columns(10).Width = 56
                .Columns(10).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                ' Column 10 (ptid) and column 11 (sryym) are hidden, yet they supply two of the
                ' four keys used by the termid UPDATE.
                .Columns(10).Visible = False
                .Columns.Add("column12", "SRYYM")
                .Columns(11).HeaderText = "SRYYM"
                .Columns(11).Width = 56
                .Columns(11).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                .Columns(11).Visible = False
            End With

            'ソートさせない
            For Each c As DataGridViewColumn In dgvData2.Columns
                ' Not sortable, so rows keep the srykbn, zainum, DREN order of the query.
                c.SortMode = DataGridViewColumnSortMode.NotSortable
            Next c

            dgvData2.SelectionMode = DataGridViewSelectionMode.FullRowSelect
            dgvData2.Visible = True '枠組みを表示

            Set_Grid2 = 0

        Catch ex As Exception
            MessageBox.Show(ex.Message, "エラー発生", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Set_Grid2 = -1
        End Try

    End Function
    ''' <summary>
    ''' Layout for the TEIKI grid. It must stay identical to Set_Grid2, because Set_Data2 writes
    ''' both grids with the same indexes and cmdJyogai_Click reads cells 1, 7, 10 and 11 from this
    ''' one.
    ''' </summary>
    Private Function Set_Grid3() As Integer
        Set_Grid3 = 0

        Cursor.Current = Cursors.WaitCursor

        Try
            With dgvData3
                .Visible = False '一旦レイアウトを隠す（初期　CLEAR）

                .RowHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
                .Columns.Add("column1", "剤種")
                .Columns(0).HeaderText = "剤種"
                .Columns(0).Width = 50
                .Columns(0).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

                .Columns.Add("column2", "剤番号")
                .Columns(1).HeaderText = "剤番号"
                .Columns(1).Width = 60
                .Columns(1).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

                .Columns.Add("column3", "コード")
                .Columns(2).HeaderText = "コード"
                .Columns(2).Width = 90
                .Columns(2).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft

                .Columns.Add("column4", "薬品名")
                .Columns(3).HeaderText = "薬品名"
                .Columns(3).Width = 260
                .Columns(3).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft

                .Columns.Add("column5", "数量")
                .Columns(4).HeaderText = "数量"
                .Columns(4).Width = 50
                .Columns(4).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

                .Columns.Add("column6", "単位")
                .Columns(5).HeaderText = "単位"
                .Columns(5).Width = 70
                .Columns(5).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft

                .Columns.Add("column7", "回数")
                .Columns(6).HeaderText = "回数"
                .Columns(6).Width = 43
                .Columns(6).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

                .Columns.Add("column8", "科CD")
                .Columns(7).HeaderText = "科CD"
                .Columns(7).Width = 50
                .Columns(7).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft

                .Columns.Add("column9", "医師CD")
                .Columns(8).HeaderText = "医師CD"
                .Columns(8).Width = 70
                .Columns(8).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft

                .Columns.Add("column10", "保険CD")
                .Columns(9).HeaderText = "保険CD"
                .Columns(9).Width = 70
                .Columns(9).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft

                .Columns.Add("column11", "PTID")
                .Columns(10).HeaderText = "PTID"
                .Columns(10).Width = 56
                .Columns(10).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                .Columns(10).Visible = False

                .Columns.Add("column12", "SRYYM")
                .Columns(11).HeaderText = "SRYYM"
                .Columns(11).Width = 56
                .Columns(11).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                .Columns(11).Visible = False
            End With

            'ソートさせない
            For Each c As DataGridViewColumn In dgvData3.Columns
                c.SortMode = DataGridViewColumnSortMode.NotSortable
            Next c

            dgvData3.SelectionMode = DataGridViewSelectionMode.FullRowSelect
            dgvData3.Visible = True '枠組みを表示

            Set_Grid3 = 0

        Catch ex As Exception
            MessageBox.Show(ex.Message, "エラー発生", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            ' Returns -1 after the error message is shown; frmEdit_Load does not check the result.
            Set_Grid3 = -1
        End Try

    End Function

End Class
