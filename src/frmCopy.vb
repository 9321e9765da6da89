' Lists patients that have tbl_sryact rows with srykbn 21, 22 or 23 on a chosen day of a month,
' shows the lines for the selected patient, and sends those lines as a new order once per day for
' a chosen number of days. cmdSearch_Click builds the patient query for Set_Data, which fills
' dgvData. The hidden column 7 value of the current dgvData row goes into strWPTID, and
' Create_SQL_Data_Show uses it to fill dgvData2 through Set_Data2. Create_Send_Data loads a
' template file, has Create_RpData turn the dgvData2 rows into order blocks, and sends one request
' per day through ORCA_API_Send_Shinryo. The intWSearch flag mutes dgvData_SelectionChanged while
' code moves or refills rows, so each row change runs the detail query only once. Option Strict
' Off lets Object cell values be assigned to strings and compared with them directly.
Option Strict Off
Option Explicit On


Public Class frmCopy

    ''' <summary>
    ''' Value of hidden column 7 of the dgvData row whose lines are shown. Create_SQL_Data_Show
    ''' writes it unquoted into its WHERE clause, so cmdAll_Click, cmdSearch_Click,
    ''' dgvData_SelectionChanged and Button1_Click each set it before calling that method.
    ''' </summary>
    Dim strWPTID As String = ""
    Dim strWTDay As String = ""

    ''' <summary>
    ''' While this is 1, dgvData_SelectionChanged returns at once, so row moves made in code do not
    ''' start a second detail query. cmdSearch_Click and cmdAll_Click set it back to 0 when done.
    ''' </summary>
    Dim intWSearch As Integer = 0

    ''' <summary>
    ''' After one Yes/No confirmation, walks every dgvData row from top to bottom. For each row it
    ''' makes the row current, reloads dgvData2 for it and sends it with Create_Send_Data.
    ''' </summary>
    Private Sub cmdAll_Click(sender As System.Object, e As System.EventArgs) Handles cmdAll.Click
        Dim intWWRetu As Integer = 0
        Dim intWKanjya As Integer = 0
        Dim intWWCount As Integer = 0
        Dim intWKanjya_Max As Integer = 0

        Try
            If dgvData.Rows.Count = 0 Then
                Exit Sub
            End If

            If MessageBox.Show("一括して定期処方のデータを送信しますか？", "一括送信確認", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.No Then
                Exit Sub
            End If

            Cursor.Current = Cursors.WaitCursor

            ' Last index to visit; with 3 rows the loop runs for rows 0, 1 and 2.
            intWKanjya_Max = dgvData.Rows.Count - 1


            For intWKanjya = 0 To intWKanjya_Max
                ' Set on each pass because moving the current cell raises SelectionChanged. The
                ' handler then returns at once, so the detail query runs only once per row, below,
                ' rather than twice.
                intWSearch = 1
                dgvData.CurrentCell = dgvData.Item(0, intWKanjya)

                ' Sleep_Time and DoEvents run before the row is read back, so the grid can process
                ' the move of the current cell first.
                intWWRetu = Sleep_Time(1)

                Application.DoEvents()

                With dgvData
                    intWWCount = .CurrentCellAddress.Y                                 ' 現在のセルの行番号 
                    strWPTID = .Rows(intWWCount).Cells(7).Value
                End With

                ' Refills dgvData2 for strWPTID; this must come before Create_Send_Data, which
                ' reads dgvData2.
                intWWRetu = Create_SQL_Data_Show()

                ' The result is not checked, so the loop moves on to the next row whether this
                ' send returned 0 or -1.
                intWWRetu = Create_Send_Data(intWWCount)

                Application.DoEvents()

            Next

            MessageBox.Show("処理が完了しました。", "一括データ作成", MessageBoxButtons.OK, MessageBoxIcon.Information)

        Catch ex As Exception
            ' An exception in any row leaves the loop, so the rows after it are not sent; the flag
            ' and cursor are still reset below.
            MessageBox.Show(ex.Message, "エラー発生", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try

        intWSearch = 0
        Cursor.Current = Cursors.Default
    End Sub

    Private Sub cmdClose_Click(sender As System.Object, e As System.EventArgs) Handles cmdClose.Click
        Me.Close()
    End Sub

    Private Sub cmdName_Click(sender As System.Object, e As System.EventArgs) Handles cmdName.Click
        Dim Forms As Form

        ' Cleared first, so that only a code set while the dialog is open, not one left over from
        ' earlier, starts a search.
        strNowORCAkanjyaCode = ""

        Forms = New frmPatientSearchORCA
        'フォームの表示
        Forms.ShowInTaskbar = False
        Forms.ShowDialog(Me)
        Forms.Dispose()

        ' A non-empty code after the dialog closes is put in the search box, and the search runs
        ' as if it had been clicked.
        If strNowORCAkanjyaCode.Length > 0 Then
            txtSCode.Text = strNowORCAkanjyaCode
            cmdSearch.PerformClick()
        End If

    End Sub

    ''' <summary>
    ''' Sends the current dgvData row for the day count in txtNissu, using the lines already shown
    ''' in dgvData2 for that row.
    ''' </summary>
    Private Sub cmdOne_Click(sender As System.Object, e As System.EventArgs) Handles cmdOne.Click
        Dim intWWGridRow As Integer = 0
        Dim intWWRetu As Integer = 0

        ' Nothing is sent while dgvData2 is empty, so Create_RpData never works on an empty list
        ' from this path.
        If dgvData2.Rows.Count = 0 Then
            Exit Sub
        End If

        intWWRetu = Write_LogData("単独開始", "")

        With dgvData
            intWWGridRow = .CurrentCellAddress.Y                                 ' 現在のセルの行番号 
        End With

        intWWRetu = Create_Send_Data(intWWGridRow)

        ' Only a 0 result gets the done message; on -1, Create_Send_Data has already shown a
        ' message or written a log.
        If intWWRetu = 0 Then
            MessageBox.Show("送信しました。", "処理完了", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If

    End Sub

    ''' <summary>
    ''' Builds the patient-list query from the form's filters, runs it through Set_Data, and then
    ''' loads the lines of the row that ends up current.
    ''' </summary>
    Private Sub cmdSearch_Click(sender As System.Object, e As System.EventArgs) Handles cmdSearch.Click
        Dim intWWRetu As Integer
        Dim strWKanjyaCode As String = ""

        Dim strWByotouCode As String = ""

        Dim intWWCount As Integer = 0
        Dim strWWData As String()
        Dim strWWNengetu As String = ""
        Dim strWWKaisu As String = ""
        Dim strWWDateJoken As String = " >0"
        Dim strWWJoken_From As String = ""
        Dim strWOrderBy As String = ""

        ' Groups by every selected column, so the many matching tbl_sryact rows of one patient and
        ' tbl_ptnyuinrrk record collapse into a single grid row.
        Dim strWWGrup_By As String = " GROUP BY tbl_ptnum.ptnum, tbl_ptnum.ptid, tbl_ptinf.kananame, tbl_ptinf.name, tbl_ptinf.sex,tbl_ptinf.birthday, tbl_ptnyuinrrk.btunum, tbl_ptnyuinrrk.brmnum, tbl_ptnyuinrrk.nyuinymd, tbl_ptnyuinrrk.taiinymd"

        Dim strWWJoken_SRY As String = ""

        ' Muted during the refill because adding rows to dgvData raises SelectionChanged.
        intWSearch = 1

        strWKanjyaCode = ""
        ' A code of exactly intORCAKanjyaKeta characters is used as typed, and any other non-empty
        ' code goes through Create_OrcaKanjyaCode first. Single quotes are doubled so the text
        ' stays inside the SQL string literal.
        If txtSCode.Text.Length > 0 Then
            If txtSCode.Text.Length = intORCAKanjyaKeta Then
                strWKanjyaCode = " AND tbl_ptnum.ptnum='" & txtSCode.Text.Replace("'", "''") & "'"
            Else
                strWKanjyaCode = " AND tbl_ptnum.ptnum='" & Create_OrcaKanjyaCode(txtSCode.Text).Replace("'", "''") & "'"
            End If
        End If

        strWByotouCode = ""
        If cmbSByoto.Text.Length > 0 Then
            ' Only the part before the first '-' of the ward text is used; "05-xyz" gives the
            ' filter btunum='05'.
            strWWData = cmbSByoto.Text.Split("-")
            strWByotouCode = " AND tbl_ptnyuinrrk.btunum='" & strWWData(0).Replace("'", "''") & "'"
        End If

        ' Expects txtSDay1.Text in a yyyy/MM/dd shape. Removing the slashes and keeping six
        ' characters gives yyyyMM for sryym. Characters 8 and 9 are the day, parsed so a leading
        ' zero drops: day 05 gives "5" and the column day_5. Text of another shape makes Substring
        ' or Parse throw.
        strWWNengetu = txtSDay1.Text.Replace("/", "").Substring(0, 6)
        strWWKaisu = Integer.Parse(txtSDay1.Text.Substring(8, 2)).ToString
        ' The default test is day_N > 0; with chk7Day ticked, the column must equal 7 instead.
        If chk7Day.Checked = True Then
            strWWDateJoken = "= 7"
        End If


        strWOrderBy = " ORDER BY kananame"

        strWWJoken_From = "SELECT tbl_ptnum.ptnum, tbl_ptnum.ptid, tbl_ptinf.kananame, tbl_ptinf.name,tbl_ptinf.sex, tbl_ptinf.birthday, tbl_ptnyuinrrk.btunum, tbl_ptnyuinrrk.brmnum, tbl_ptnyuinrrk.nyuinymd, tbl_ptnyuinrrk.taiinymd"
        strWWJoken_From &= " FROM tbl_ptnyuinrrk INNER JOIN ((tbl_ptinf INNER JOIN (tbl_ptnum INNER JOIN tbl_sryact ON tbl_ptnum.ptid = tbl_sryact.ptid) ON tbl_ptinf.ptid = tbl_ptnum.ptid) INNER JOIN tbl_sryacct_main ON (tbl_sryact.zainum = tbl_sryacct_main.zainum) AND (tbl_sryact.sryym = tbl_sryacct_main.sryym) AND (tbl_sryact.hospnum = tbl_sryacct_main.hospnum) AND (tbl_sryact.nyugaikbn = tbl_sryacct_main.nyugaikbn) AND (tbl_sryact.ptid = tbl_sryacct_main.ptid)) ON tbl_ptnyuinrrk.ptid = tbl_ptinf.ptid"

        ' Keeps only srykbn 21, 22 and 23 rows, and only tbl_ptnyuinrrk rows whose taiinymd and
        ' tenstuymd are both '99999999'.
        strWWJoken_SRY = " WHERE (tbl_sryact.srykbn='21' Or tbl_sryact.srykbn='22' Or tbl_sryact.srykbn='23') AND tbl_ptnyuinrrk.taiinymd='99999999'"
        strWWJoken_SRY &= " AND tbl_ptnyuinrrk.tenstuymd='99999999'"

        strWWJoken_SRY &= " AND tbl_sryact.sryym='" & strWWNengetu & "'"
        ' Joins the day column and its test, giving for example day_5 >0 or day_5= 7.
        strWWJoken_SRY &= " AND tbl_sryacct_main.day_" & strWWKaisu & strWWDateJoken

        ' Unless chkAll is ticked, only rows with termid 'TEIKI' count.
        If chkAll.Checked = False Then
            strWWJoken_SRY &= " AND tbl_sryact.termid='TEIKI'"
        End If

        intWWRetu = Set_Data(strWWJoken_From & strWWJoken_SRY & strWKanjyaCode & strWByotouCode & strWWGrup_By & strWOrderBy)
        ' The current row after the fill is read here, because the muted SelectionChanged did not
        ' read it.
        If dgvData.Rows.Count > 0 Then
            With dgvData
                intWWCount = .CurrentCellAddress.Y
                strWPTID = .Rows(intWWCount).Cells(7).Value
            End With

            intWWRetu = Create_SQL_Data_Show()
        End If

        intWSearch = 0
    End Sub

    ''' <summary>
    ''' When not muted, reloads dgvData2 for the row the user moved to.
    ''' </summary>
    Private Sub dgvData_SelectionChanged(sender As System.Object, e As System.EventArgs) Handles dgvData.SelectionChanged
        Dim intWWRetu As Integer = 0
        Dim intWWGridRow As Integer = 0

        If intWSearch = 1 Then
            Exit Sub
        End If

        With dgvData
            intWWGridRow = .CurrentCellAddress.Y
            strWPTID = .Rows(intWWGridRow).Cells(7).Value
        End With

        intWWRetu = Create_SQL_Data_Show()

    End Sub

    ''' <summary>
    ''' Sets both date pickers to today, builds both grids' columns and fills the ward combo box.
    ''' The grids must have their columns before Set_Data or Set_Data2 write cells by index.
    ''' </summary>
    Private Sub frmCopy_Load(sender As System.Object, e As System.EventArgs) Handles Me.Load
        Dim intWWRetu As Integer = 0

        Me.Icon = frmMain.Icon

        txtSDay1.Value = Date.Today
        txtShinryoDay.Value = Date.Today

        intWWRetu = Set_Grid()
        intWWRetu = Set_Grid2()
        intWWRetu = Add_Byoto_Data2CombBox(Me.cmbSByoto)
    End Sub

    ''' <summary>
    ''' Sends the dgvData2 lines for the patient in row intWGridRow, one request per day for
    ''' txtNissu days starting at txtShinryoDay. Returns 0 when every send replies with empty text,
    ''' and -1 on the first error reply or any exception.
    ''' </summary>
    Private Function Create_Send_Data(ByVal intWGridRow As Integer) As Integer
        Dim strWWData As String = ""
        Dim strWWSouData As String = ""
        Dim intWWRetu As Integer = 0
        Dim intWWCount As Integer = 0
        Dim intWLoopCount As Integer = 0

        Dim strWWShinryouDay As String = ""
        Dim strWWRpData As String = ""
        Dim strWWReceData As String = ""

        Try
            Cursor.Current = Cursors.WaitCursor

            ' The template is read as Shift_JIS text from the folder given by Get_AppPath2 on
            ' every call, so edits to the file apply to the next send.
            Dim sr As New System.IO.StreamReader(Get_AppPath2() & "\SendBaseSyoho.xml", System.Text.Encoding.GetEncoding("shift_jis"))
            strWWData = sr.ReadToEnd()
            sr.Close()

            ' The patient number comes from column 0 of dgvData and is also stored in
            ' strNowORCAkanjyaCode, the variable cmdName_Click reads.
            strNowORCAkanjyaCode = dgvData.Rows(intWGridRow).Cells(0).Value

            ' txtNissu must hold an integer, or Parse throws, the Catch logs it and nothing is
            ' sent. A value of 0 or less skips the loop, and the method returns 0.
            intWLoopCount = Integer.Parse(txtNissu.Text)

            strWWSouData = strWWData

            ' Placeholders are replaced as plain text: 入外区分 becomes "I", 患者番号 becomes the patient
            ' number, and 診療時刻 becomes a fixed 09:00:00.
            strWWSouData = strWWSouData.Replace("入外区分", "I")
            strWWSouData = strWWSouData.Replace("患者番号", strNowORCAkanjyaCode)
            strWWSouData = strWWSouData.Replace("診療時刻", "09:00:00")

            ' The order blocks are built once, outside the loop. Each day replaces 診療日 in a fresh
            ' copy, so strWWRpData keeps its placeholder for the next day.
            strWWRpData = Create_RpData(strWWSouData)

            For intWWCount = 1 To intWLoopCount

                ' Add_Day receives the start text and k-1 for day k, so day 1 passes 0 and day 3
                ' passes 2; the '/' characters of its result become '-'.
                strWWShinryouDay = Add_Day(txtShinryoDay.Text, intWWCount - 1).Replace("/", "-")
                ' Any non-empty reply from ORCA_API_Send_Shinryo is treated as an error.
                strWWReceData = ORCA_API_Send_Shinryo(strWWRpData.Replace("診療日", strWWShinryouDay), "01")

                ' On the first error the reply is logged and shown, and the days after it are not
                ' sent.
                If strWWReceData.Length > 0 Then
                    intWWRetu = Write_LogData("エラー:Create_Send_Data", strWWReceData)
                    MessageBox.Show("エラーが発生しました。：" & strWWReceData, "エラー発生", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    Return -1
                End If

                ' Sleep_Time with intORCA_API_Interval runs only when more than one day is sent,
                ' and then it also runs after the last day.
                If intWLoopCount > 1 Then
                    intWWRetu = Sleep_Time(intORCA_API_Interval)
                End If

                Application.DoEvents()

            Next

            intWWRetu = 0

        Catch ex As Exception
            intWWRetu = Write_LogData("エラー:Create_Send_Data", ex.Message)
            intWWRetu = -1
        End Try

        Return intWWRetu

    End Function

    ''' <summary>
    ''' Turns the dgvData2 rows into one head block per zainum, with that group's detail lines
    ''' inside it. It then fills the template's department, doctor, insurance and 処方内容 placeholders,
    ''' and returns "" if anything throws.
    ''' </summary>
    Private Function Create_RpData(ByVal strWWData As String) As String
        Dim intWWRp_count As Integer = 0
        Dim intWWCount As Integer = 0
        Dim intWWSyousai_count As Integer = 0
        Dim intWGCount As Integer = -1
        ' Each array uses slots 1 to 40, and slot 0 stays empty. A 41st group, or a 41st line in
        ' one group, goes past the end, throws, and makes the function return "".
        Dim strWWRp_Syousai(40) As String
        Dim strWWRp_Syousai_D(40) As String
        Dim strWWNaiyo As String = ""
        Dim strWWRp As String = ""
        Dim strWWBase_Rp As String = ""
        Dim strWWSrykCode As String = ""

        ' Seeded with "00". A row whose zainum equals the previous row's (or "00" on the first
        ' row) is added to the open group, and any other zainum opens a new group. This relies on
        ' Create_SQL_Data_Show ordering rows by zainum.
        Dim strWWZainum As String = "00"

        Dim strWWShinryoKa As String = ""
        Dim strWWIshi_Code As String = ""
        Dim strWWHken_Code As String = ""
        Dim strWWTosuNissu As String = ""

        Dim strWBunrui As String = ""                           '分類

        Try

            With dgvData2
                For intWWCount = 0 To .Rows.Count - 1

                    If strWWZainum = .Rows(intWWCount).Cells(1).Value Then               '　2014/02/13 
                        intWWSyousai_count = intWWSyousai_count + 1

                        ' Head and detail templates come from the shared strings, with single
                        ' quotes turned into double quotes before their placeholders are filled.
                        strWWRp_Syousai_D(intWWSyousai_count) = strORCA_API_Shinryo_Rp_Detail.Replace("'", """")

                        strWWRp_Syousai_D(intWWSyousai_count) = strWWRp_Syousai_D(intWWSyousai_count).Replace("レセ電算コード", .Rows(intWWCount).Cells(2).Value.ToString.Trim())
                        strWWRp_Syousai_D(intWWSyousai_count) = strWWRp_Syousai_D(intWWSyousai_count).Replace("レセ電算名称", .Rows(intWWCount).Cells(3).Value.ToString.Trim())
                        strWWRp_Syousai_D(intWWSyousai_count) = strWWRp_Syousai_D(intWWSyousai_count).Replace("数量", .Rows(intWWCount).Cells(4).Value.ToString.Trim())

                    Else
                        strWWZainum = .Rows(intWWCount).Cells(1).Value

                        ' Column 0 picks the srykbn code and label: 内服 gives 210, 頓服 gives 220, 外用
                        ' gives 230. Any other text keeps the previous group's values.
                        If .Rows(intWWCount).Cells(0).Value.ToString.Trim() = "内服" Then
                            strWWSrykCode = "210"
                            strWBunrui = "内服薬剤"
                        ElseIf .Rows(intWWCount).Cells(0).Value.ToString.Trim() = "頓服" Then
                            strWWSrykCode = "220"
                            strWBunrui = "頓服薬剤"
                        ElseIf .Rows(intWWCount).Cells(0).Value.ToString.Trim() = "外用" Then
                            strWWSrykCode = "230"
                            strWBunrui = "外用薬剤"
                        End If

                        If intWWRp_count = 0 Then
                            intWWRp_count = 1
                        Else
                            strWWNaiyo = ""

                            For intWGCount = 1 To intWWSyousai_count
                                strWWNaiyo = strWWNaiyo + strWWRp_Syousai_D(intWGCount)
                            Next

                            strWWRp_Syousai(intWWRp_count) = strWWRp_Syousai(intWWRp_count).Replace("処方内容", strWWNaiyo)
                            intWWRp_count = intWWRp_count + 1
                        End If

                        strWWRp_Syousai(intWWRp_count) = strORCA_API_Shinryo_Rp_Head.Replace("'", """")
                        intWWSyousai_count = 1
                        strWWRp_Syousai_D(intWWSyousai_count) = strORCA_API_Shinryo_Rp_Detail.Replace("'", """")

                        ' Department, doctor, insurance and days come from the first row of each
                        ' group. After the loop they hold the last group's values, which go into
                        ' the outer template.
                        strWWShinryoKa = .Rows(intWWCount).Cells(7).Value.ToString.Trim()
                        strWWIshi_Code = .Rows(intWWCount).Cells(8).Value.ToString.Trim()
                        strWWHken_Code = .Rows(intWWCount).Cells(9).Value.ToString.Trim()
                        strWWTosuNissu = .Rows(intWWCount).Cells(6).Value.ToString.Trim()

                        ' 診療種別区分名称 must be replaced before 診療種別区分, which is its prefix. In the
                        ' other order, the name placeholder would turn into the code followed by
                        ' 名称.
                        strWWRp_Syousai(intWWRp_count) = strWWRp_Syousai(intWWRp_count).Replace("診療種別区分名称", strWBunrui)                      ' 2014/02/13 
                        strWWRp_Syousai(intWWRp_count) = strWWRp_Syousai(intWWRp_count).Replace("診療種別区分", strWWSrykCode)                      ' 2014/02/13 
                        strWWRp_Syousai(intWWRp_count) = strWWRp_Syousai(intWWRp_count).Replace("回数日数", strWWTosuNissu)                      ' 2014/02/13 

                        strWWRp_Syousai_D(intWWSyousai_count) = strWWRp_Syousai_D(intWWSyousai_count).Replace("レセ電算コード", .Rows(intWWCount).Cells(2).Value.ToString.Trim())
                        strWWRp_Syousai_D(intWWSyousai_count) = strWWRp_Syousai_D(intWWSyousai_count).Replace("レセ電算名称", .Rows(intWWCount).Cells(3).Value.ToString.Trim())
                        strWWRp_Syousai_D(intWWSyousai_count) = strWWRp_Syousai_D(intWWSyousai_count).Replace("数量", .Rows(intWWCount).Cells(4).Value.ToString.Trim())

                    End If

                Next


                ' Closes the last open group the same way. With no rows in dgvData2, both counts
                ' stay 0 and slot 0 is Nothing, so the Replace throws and the result is "".
                strWWNaiyo = ""
                For intWGCount = 1 To intWWSyousai_count
                    strWWNaiyo = strWWNaiyo + strWWRp_Syousai_D(intWGCount)
                Next

                strWWRp_Syousai(intWWRp_count) = strWWRp_Syousai(intWWRp_count).Replace("処方内容", strWWNaiyo)

                strWWBase_Rp = ""
                strWWRp = ""
                ' Blocks are joined in group order: rows with zainum A, A, B give two blocks, the
                ' first with two lines and the second with one.
                For intWGCount = 1 To intWWRp_count
                    strWWRp = strWWRp + strWWRp_Syousai(intWGCount)
                Next


                strWWData = strWWData.Replace("診療科コード", strWWShinryoKa)
                strWWData = strWWData.Replace("医師コード", strWWIshi_Code)
                strWWData = strWWData.Replace("保険組番号", strWWHken_Code)

                ' The joined blocks fill 処方内容 in the outer template; any 診療日 placeholder is left
                ' for Create_Send_Data to fill per day.
                strWWBase_Rp = strWWData.Replace("処方内容", strWWRp)

            End With

        Catch ex As Exception
            strWWBase_Rp = ""
        End Try

        Return strWWBase_Rp

    End Function

    ''' <summary>
    ''' Fills dgvData2 with the lines of patient strWPTID for the chosen month and day, one grid row
    ''' per code slot srycd1 to srycd5 that finds a tbl_tensu match. Returns 1 if building or
    ''' running the query throws, and 0 otherwise.
    ''' </summary>
    Private Function Create_SQL_Data_Show() As Integer
        Dim strWSQL As String = ""
        Dim strWSQL1 As String = ""
        Dim strWSQL2 As String = ""
        Dim strWSQL3 As String = ""
        Dim strWSQL4 As String = ""
        Dim strWSQL5 As String = ""

        Dim strWFrom As String = ""
        Dim strWFrom1 As String = ""
        Dim strWFrom2 As String = ""
        Dim strWFrom3 As String = ""
        Dim strWFrom4 As String = ""

        Dim strWOrderBy As String = ""

        Dim strWJyoken As String = ""
        Dim strWJyoken_Datr As String = ""
        Dim strWKai As String = ""
        Dim strWKaisu As String = ">0"

        Dim intWWRetu As Integer

        Try
            ' With the slashes removed, characters 0 to 5 are yyyyMM and characters 6 to 7 are the
            ' day, parsed to drop a leading zero (07 gives "7").
            strWJyoken_Datr = txtSDay1.Text.Replace("/", "")
            strWKai = Integer.Parse(strWJyoken_Datr.Substring(6, 2)).ToString

            If chk7Day.Checked = True Then
                strWKaisu = "=7"
            End If

            ' Uses the same filters as the patient search, plus nyugaikbn '1', this patient only,
            ' and a tbl_tensu row whose yukoedymd is '99999999'.
            strWJyoken = " WHERE tbl_tensu.yukoedymd='99999999' AND " & _
                        "(tbl_sryact.srykbn='21' or tbl_sryact.srykbn='22' or tbl_sryact.srykbn='23') AND " & _
                        "tbl_sryact.ptid=" & strWPTID & " AND " & _
                        "tbl_sryact.nyugaikbn='1' AND " & _
                        "tbl_sryact.sryym='" & strWJyoken_Datr.Substring(0, 6) & "' AND " & _
                                    "day_" & strWKai & strWKaisu

            If chkAll.Checked = False Then
                strWJyoken = strWJyoken & " AND tbl_sryact.termid='TEIKI'"
            End If
            ' Five copies of one FROM clause that differ only in which slot, srycd1 to srycd5, is
            ' looked up in tbl_tensu. Because the WHERE clause tests tbl_tensu.yukoedymd, a slot
            ' with no matching tbl_tensu row gets NULL there and drops out, so empty slots produce
            ' no line.
            strWFrom = " FROM tbl_sryact INNER JOIN tbl_sryacct_main ON " & _
                           "tbl_sryacct_main.zainum = tbl_sryact.zainum AND " & _
                               "tbl_sryact.sryym = tbl_sryacct_main.sryym AND " & _
                               "tbl_sryact.hospnum = tbl_sryacct_main.hospnum AND " & _
                               "tbl_sryact.ptid = tbl_sryacct_main.ptid AND " & _
                               "tbl_sryact.nyugaikbn = tbl_sryacct_main.nyugaikbn " & _
                           "LEFT JOIN " & _
                               "tbl_tensu ON " & _
                               "tbl_sryact.srycd1 = tbl_tensu.srycd"
            strWFrom1 = " FROM tbl_sryact INNER JOIN tbl_sryacct_main ON " & _
                           "tbl_sryacct_main.zainum = tbl_sryact.zainum AND " & _
                               "tbl_sryact.sryym = tbl_sryacct_main.sryym AND " & _
                               "tbl_sryact.hospnum = tbl_sryacct_main.hospnum AND " & _
                               "tbl_sryact.ptid = tbl_sryacct_main.ptid AND " & _
                               "tbl_sryact.nyugaikbn = tbl_sryacct_main.nyugaikbn " & _
                           "LEFT JOIN " & _
                               "tbl_tensu ON " & _
                               "tbl_sryact.srycd2 = tbl_tensu.srycd"
            strWFrom2 = " FROM tbl_sryact INNER JOIN tbl_sryacct_main ON " & _
                           "tbl_sryacct_main.zainum = tbl_sryact.zainum AND " & _
                               "tbl_sryact.sryym = tbl_sryacct_main.sryym AND " & _
                               "tbl_sryact.hospnum = tbl_sryacct_main.hospnum AND " & _
                               "tbl_sryact.ptid = tbl_sryacct_main.ptid AND " & _
                               "tbl_sryact.nyugaikbn = tbl_sryacct_main.nyugaikbn " & _
                           "LEFT JOIN " & _
                               "tbl_tensu ON " & _
                               "tbl_sryact.srycd3 = tbl_tensu.srycd"
            strWFrom3 = " FROM tbl_sryact INNER JOIN tbl_sryacct_main ON " & _
                           "tbl_sryacct_main.zainum = tbl_sryact.zainum AND " & _
                               "tbl_sryact.sryym = tbl_sryacct_main.sryym AND " & _
                               "tbl_sryact.hospnum = tbl_sryacct_main.hospnum AND " & _
                               "tbl_sryact.ptid = tbl_sryacct_main.ptid AND " & _
                               "tbl_sryact.nyugaikbn = tbl_sryacct_main.nyugaikbn " & _
                           "LEFT JOIN " & _
                               "tbl_tensu ON " & _
                               "tbl_sryact.srycd4 = tbl_tensu.srycd"
            strWFrom4 = " FROM tbl_sryact INNER JOIN tbl_sryacct_main ON " & _
                           "tbl_sryacct_main.zainum = tbl_sryact.zainum AND " & _
                               "tbl_sryact.sryym = tbl_sryacct_main.sryym AND " & _
                               "tbl_sryact.hospnum = tbl_sryacct_main.hospnum AND " & _
                               "tbl_sryact.ptid = tbl_sryacct_main.ptid AND " & _
                               "tbl_sryact.nyugaikbn = tbl_sryacct_main.nyugaikbn " & _
                           "LEFT JOIN " & _
                               "tbl_tensu ON " & _
                               "tbl_sryact.srycd5 = tbl_tensu.srycd"


            ' Sorting by srykbn and then zainum keeps each group's lines together, as
            ' Create_RpData needs, and DREN keeps line order within a group.
            strWOrderBy = " ORDER BY srykbn,zainum,DREN"

            ' DREN = rennum*10 + slot, so rennum 3 gives 31 to 35 for slots 1 to 5, ordering lines
            ' by rennum and then by slot. Each SELECT takes the srysuryoN quantity of its own
            ' slot.
            strWSQL1 = "SELECT tbl_sryact.ptid, tbl_sryact.sryka, tbl_sryacct_main.hkncombi, tbl_sryacct_main.drcd, tbl_sryact.srykbn, tbl_sryact.zainum, tbl_sryact.rennum*10+1 AS DREN, tbl_tensu.srycd,tbl_tensu.name, " & _
                       "tbl_sryact.srysuryo1 AS DSuryo, tbl_tensu.taniname,day_" & strWKai & " AS DKaisu,tbl_sryact.termid,tbl_sryact.sryym,tbl_sryact.hospnum,tbl_sryact.rennum"
            strWSQL2 = "SELECT tbl_sryact.ptid, tbl_sryact.sryka, tbl_sryacct_main.hkncombi, tbl_sryacct_main.drcd, tbl_sryact.srykbn, tbl_sryact.zainum, tbl_sryact.rennum*10+2 AS DREN, tbl_tensu.srycd,tbl_tensu.name, " & _
                       "tbl_sryact.srysuryo2 AS DSuryo, tbl_tensu.taniname,day_" & strWKai & " AS DKaisu,tbl_sryact.termid,tbl_sryact.sryym,tbl_sryact.hospnum,tbl_sryact.rennum"
            strWSQL3 = "SELECT tbl_sryact.ptid, tbl_sryact.sryka, tbl_sryacct_main.hkncombi, tbl_sryacct_main.drcd, tbl_sryact.srykbn, tbl_sryact.zainum, tbl_sryact.rennum*10+3 AS DREN, tbl_tensu.srycd,tbl_tensu.name, " & _
                       "tbl_sryact.srysuryo3 AS DSuryo, tbl_tensu.taniname,day_" & strWKai & " AS DKaisu,tbl_sryact.termid,tbl_sryact.sryym,tbl_sryact.hospnum,tbl_sryact.rennum"
            strWSQL4 = "SELECT tbl_sryact.ptid, tbl_sryact.sryka, tbl_sryacct_main.hkncombi, tbl_sryacct_main.drcd, tbl_sryact.srykbn, tbl_sryact.zainum, tbl_sryact.rennum*10+4 AS DREN, tbl_tensu.srycd,tbl_tensu.name, " & _
                       "tbl_sryact.srysuryo4 AS DSuryo, tbl_tensu.taniname,day_" & strWKai & " AS DKaisu,tbl_sryact.termid,tbl_sryact.sryym,tbl_sryact.hospnum,tbl_sryact.rennum"
            strWSQL5 = "SELECT tbl_sryact.ptid, tbl_sryact.sryka, tbl_sryacct_main.hkncombi, tbl_sryacct_main.drcd, tbl_sryact.srykbn, tbl_sryact.zainum, tbl_sryact.rennum*10+5 AS DREN, tbl_tensu.srycd,tbl_tensu.name, " & _
                       "tbl_sryact.srysuryo5 AS DSuryo, tbl_tensu.taniname,day_" & strWKai & " AS DKaisu,tbl_sryact.termid,tbl_sryact.sryym,tbl_sryact.hospnum,tbl_sryact.rennum"

            ' The five parts are joined with UNION ALL, which keeps duplicate rows, and the whole
            ' set is sorted once.
            strWSQL = "SELECT * FROM ( " & strWSQL1 & strWFrom & strWJyoken & " UNION ALL " & _
                                        strWSQL2 & strWFrom1 & strWJyoken & " UNION ALL " & _
                                        strWSQL3 & strWFrom2 & strWJyoken & " UNION ALL " & _
                                        strWSQL4 & strWFrom3 & strWJyoken & " UNION ALL " & _
                                        strWSQL5 & strWFrom4 & strWJyoken & ") AS SELECTSET " & strWOrderBy

            ' Set_Data2 catches its own exceptions, so 1 is returned only when building the query
            ' throws, for example on date text of the wrong shape.
            intWWRetu = Set_Data2(strWSQL)

        Catch ex As Exception
            Return 1
        End Try


        Return 0

    End Function

    ''' <summary>
    ''' Clears both grids, runs the patient query and adds one dgvData row per record, turning sex,
    ''' birthday and ward into display text. Returns 0 on success.
    ''' </summary>
    Private Function Set_Data(ByVal strWWSQL As String) As Integer
        Dim intWWRetu As Integer = 0
        Dim intWWJyushin_Count As Integer = 0
        Dim intWWCount As Integer = 0
        Dim intWWRowCount As Integer = 0
        Dim strWWByoto As String = ""
        Dim strWWSex As String = ""
        Dim strWByotouName As String = ""

        Try
            Cursor.Current = Cursors.WaitCursor

            With dgvData
                .Visible = False
                If .Rows.Count > 0 Then
                    ' Rows.Count is read once when the loop starts, so removing row 0 that many
                    ' times empties the grid.
                    For intWWCount = 1 To .Rows.Count
                        .Rows.RemoveAt(0)
                    Next
                End If

                .Visible = True
            End With

            ' dgvData2 is cleared too, so no lines from the earlier list stay on screen.
            With dgvData2
                .Visible = False
                If .Rows.Count > 0 Then
                    For intWWCount = 1 To .Rows.Count
                        .Rows.RemoveAt(0)
                    Next
                End If

                .Visible = True
            End With

            intWWRetu = Execute_QueryNpgSQL(strWWSQL, 1)
            ' intWWCount is reused as a flag: it is 1 only when the reader exists and has rows.
            intWWCount = 0
            If NpgsqlDataRdr IsNot Nothing Then
                If NpgsqlDataRdr.HasRows Then
                    intWWCount = 1
                End If
            End If

            If intWWCount = 1 Then
                ' The row index starts at -1, so the first Add gives row 0; intWWRowCount counts
                ' rows for the caption.
                intWWJyushin_Count = -1 : intWWRowCount = 0

                With dgvData
                    .Visible = False

                    Do While NpgsqlDataRdr.Read()

                        intWWJyushin_Count = intWWJyushin_Count + 1
                        .Rows.Add()

                        .Rows(intWWJyushin_Count).Cells(0).Value = NpgsqlDataRdr("ptnum").ToString.Trim
                        .Rows(intWWJyushin_Count).Cells(1).Value = NpgsqlDataRdr("name").ToString.Trim
                        .Rows(intWWJyushin_Count).Cells(2).Value = NpgsqlDataRdr("kananame").ToString.Trim

                        ' Sex "2" shows 女, and any other value, empty included, shows 男.
                        strWWSex = "男"
                        If NpgsqlDataRdr("sex").ToString = "2" Then
                            strWWSex = "女"
                        End If

                        .Rows(intWWJyushin_Count).Cells(3).Value = strWWSex
                        .Rows(intWWJyushin_Count).Cells(4).Value = Convert_ORCADate_Wareki2(NpgsqlDataRdr("birthday").ToString.Trim)

                        strWWByoto = NpgsqlDataRdr("btunum").ToString.Trim
                        strWByotouName = ORCA_Get_ByotoName(strWWByoto)

                        ' The ward cell shows the name from ORCA_Get_ByotoName, with the code in
                        ' brackets after it.
                        .Rows(intWWJyushin_Count).Cells(5).Value = strWByotouName & "(" & strWWByoto & ")"

                        ' Characters 5 to 7 of brmnum are shown. A value shorter than 8 characters
                        ' makes Substring throw, which stops the load at that row.
                        .Rows(intWWJyushin_Count).Cells(6).Value = NpgsqlDataRdr("brmnum").ToString.Substring(5, 3).Trim
                        .Rows(intWWJyushin_Count).Cells(7).Value = NpgsqlDataRdr("ptid").ToString.Trim

                        ' strWPTID is filled here only while it is empty, so once set it keeps its
                        ' value; cmdSearch_Click then overwrites it from the current row.
                        If strWPTID.Length = 0 Then
                            strWPTID = NpgsqlDataRdr("ptid").ToString.Trim
                        End If

                        intWWRowCount = intWWRowCount + 1
                        Application.DoEvents()

                    Loop

                    .Visible = True

                End With
                ' The reader is closed only on the path that read rows.
                NpgsqlDataRdr.Close()

            End If

            GroupBox2.Text = "検索結果  " & intWWRowCount.ToString & "件"
            intWWRetu = 0

        Catch ex As Exception
            dgvData.Visible = True
            Cursor.Current = Cursors.Default
            MessageBox.Show(ex.Message, "エラー発生", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try

        Cursor.Current = Cursors.Default

        Return intWWRetu

    End Function

    ''' <summary>
    ''' Clears dgvData2 and adds one row per record of the detail query, keeping the query's order.
    ''' </summary>
    Private Function Set_Data2(ByVal strWWSQL As String) As Integer
        Dim intWWRetu As Integer = 0
        Dim intWWCount As Integer = 0
        Dim intWWJyushin_Count As Integer = 0
        Dim strWWZaisyu As String = ""
        Dim strWkubetsu As String = ""

        Dim decWWSuryo As Decimal = 0

        Dim strWDrCode As String = ""
        Dim strWWName As String = ""

        Try
            Cursor.Current = Cursors.WaitCursor

            With dgvData2
                .Visible = False
                If .Rows.Count > 0 Then
                    For intWWCount = 1 To .Rows.Count
                        .Rows.RemoveAt(0)
                    Next
                End If

                .Visible = True
            End With

            intWWRetu = Execute_QueryNpgSQL(strWWSQL, 1)
            intWWCount = 0
            If NpgsqlDataRdr IsNot Nothing Then
                If NpgsqlDataRdr.HasRows Then
                    intWWCount = 1
                End If
            End If


            If intWWCount = 1 Then
                intWWJyushin_Count = -1

                Do While NpgsqlDataRdr.Read()

                    strWkubetsu = NpgsqlDataRdr("srykbn").ToString.Trim

                    ' srykbn 21, 22 and 23 map to 内服, 頓服 and 外用, which Create_RpData maps back to
                    ' 210, 220 and 230. Any other value keeps the previous row's text.
                    If strWkubetsu = "21" Then
                        strWWZaisyu = "内服"
                    ElseIf strWkubetsu = "22" Then
                        strWWZaisyu = "頓服"
                    ElseIf strWkubetsu = "23" Then
                        strWWZaisyu = "外用"
                    End If

                    With dgvData2
                        intWWJyushin_Count = intWWJyushin_Count + 1
                        .Rows.Add()
                        .Rows(intWWJyushin_Count).Cells(0).Value = strWWZaisyu
                        .Rows(intWWJyushin_Count).Cells(1).Value = NpgsqlDataRdr("zainum").ToString.Trim
                        .Rows(intWWJyushin_Count).Cells(2).Value = NpgsqlDataRdr("srycd").ToString.Trim

                        strWWName = ""
                        ' For code 810000001 the name comes from ORCA_Get_Comment2, keyed by ptid,
                        ' zainum, rennum and hospnum; every other code shows the tbl_tensu name.
                        If NpgsqlDataRdr("srycd").ToString.Trim = "810000001" Then
                            strWWName = ORCA_Get_Comment2(NpgsqlDataRdr("ptid").ToString.Trim, "810000001", NpgsqlDataRdr("zainum").ToString.Trim, _
                                                          NpgsqlDataRdr("rennum").ToString.Trim, NpgsqlDataRdr("hospnum").ToString.Trim)
                        Else
                            strWWName = NpgsqlDataRdr("name").ToString.Trim
                        End If

                        .Rows(intWWJyushin_Count).Cells(3).Value = strWWName

                        ' Format "0.00" gives 1 → "1.00", 1234.5 → "1234.50" and 0.5 → "0.50".
                        ' This text is what Create_RpData later puts in 数量.
                        ' An empty or non-numeric DSuryo throws and stops the load at that row.
                        decWWSuryo = Decimal.Parse(NpgsqlDataRdr("DSuryo").ToString)

                        .Rows(intWWJyushin_Count).Cells(4).Value = decWWSuryo.ToString("0.00")


                        .Rows(intWWJyushin_Count).Cells(5).Value = NpgsqlDataRdr("taniname").ToString.Trim
                        ' Column 6 holds the day_N value, which Create_RpData puts into 回数日数.
                        .Rows(intWWJyushin_Count).Cells(6).Value = NpgsqlDataRdr("Dkaisu").ToString.Trim
                        .Rows(intWWJyushin_Count).Cells(7).Value = NpgsqlDataRdr("sryka").ToString.Trim

                        ' The doctor code is looked up once, from the first row's hospnum, ptid
                        ' and department plus the chosen day, and is reused for all rows. If the
                        ' lookup returns empty text, it is tried again on the next row.
                        If strWDrCode.Length = 0 Then
                            strWDrCode = ORCA_GetRireki_DoctorCode2(NpgsqlDataRdr("hospnum").ToString.Trim, NpgsqlDataRdr("ptid").ToString.Trim, _
                                                            txtSDay1.Text.Replace("/", ""), NpgsqlDataRdr("sryka").ToString.Trim, "1")
                        End If

                        .Rows(intWWJyushin_Count).Cells(8).Value = strWDrCode

                        ' Column 9 feeds 保険組番号 and column 7 feeds 診療科コード in Create_RpData.
                        .Rows(intWWJyushin_Count).Cells(9).Value = NpgsqlDataRdr("hkncombi").ToString.Trim
                        .Rows(intWWJyushin_Count).Cells(10).Value = NpgsqlDataRdr("ptid").ToString.Trim
                        .Rows(intWWJyushin_Count).Cells(11).Value = NpgsqlDataRdr("sryym").ToString.Trim

                    End With

                    Application.DoEvents()

                Loop

                NpgsqlDataRdr.Close()

            End If

            intWWRetu = 0

        Catch ex As Exception
            dgvData2.Visible = True
            Cursor.Current = Cursors.Default
            MessageBox.Show(ex.Message, "エラー発生", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try

        Cursor.Current = Cursors.Default

        Return intWWRetu

    End Function


    ''' <summary>
    ''' Adds dgvData's eight columns. Other methods read cells by index, so column 0 and hidden
    ''' column 7 must keep their places.
    ''' </summary>
    Private Function Set_Grid() As Integer
        Dim objWWColumn As System.Windows.Forms.DataGridViewColumn

        Set_Grid = 0

        Cursor.Current = Cursors.WaitCursor

        Try
            With dgvData
                .Visible = False

                .RowHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
                .Columns.Add("column1", "患者番号")
                .Columns(0).HeaderText = "患者番号"
                .Columns(0).Width = 90
                .Columns(0).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft

                .Columns.Add("column2", "氏名")
                .Columns(1).HeaderText = "氏名"
                .Columns(1).Width = 140
                .Columns(1).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft

                .Columns.Add("column3", "フリガナ")
                .Columns(2).HeaderText = "フリガナ"
                .Columns(2).Width = 150
                .Columns(2).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft

                .Columns.Add("column4", "性別")
                .Columns(3).HeaderText = "性"
                .Columns(3).Width = 34
                .Columns(3).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter

                .Columns.Add("column5", "生年月日")
                .Columns(4).HeaderText = "生年月日"
                .Columns(4).Width = 90
                .Columns(4).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter

                .Columns.Add("column6", "病棟")
                .Columns(5).HeaderText = "病棟"
                .Columns(5).Width = 160
                .Columns(5).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft

                .Columns.Add("column7", "病室")
                .Columns(6).HeaderText = "病室"
                .Columns(6).Width = 56
                .Columns(6).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

                .Columns.Add("column8", "PRID")
                .Columns(7).HeaderText = "PTID"
                .Columns(7).Width = 56
                .Columns(7).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                .Columns(7).Visible = False
            End With

            ' Header clicks cannot sort the grid, so rows stay in the query's kananame order.
            For Each objWWColumn In dgvData.Columns
                objWWColumn.SortMode = DataGridViewColumnSortMode.NotSortable
            Next

            dgvData.SelectionMode = DataGridViewSelectionMode.FullRowSelect
            dgvData.Visible = True

            Return 0

        Catch ex As Exception
            MessageBox.Show(ex.Message, "エラー発生", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Return -1
        End Try

    End Function

    ''' <summary>
    ''' Adds dgvData2's twelve columns in the order Set_Data2 writes them and Create_RpData reads
    ''' them by index; columns 10 and 11 are hidden.
    ''' </summary>
    Private Function Set_Grid2() As Integer
        Dim objWWColumn As System.Windows.Forms.DataGridViewColumn

        Set_Grid2 = 0

        Cursor.Current = Cursors.WaitCursor

        Try
            With dgvData2
                .Visible = False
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

            ' No column can be sorted, so dgvData2 keeps the zainum order that Create_RpData
            ' relies on.
            For Each objWWColumn In dgvData2.Columns
                objWWColumn.SortMode = DataGridViewColumnSortMode.NotSortable
            Next

            dgvData2.SelectionMode = DataGridViewSelectionMode.FullRowSelect
            dgvData2.Visible = True

            Return 0

        Catch ex As Exception
            MessageBox.Show(ex.Message, "エラー発生", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Return -1
        End Try

    End Function

    ''' <summary>
    ''' Moves to the next dgvData row and reloads its lines, the same steps as one pass of
    ''' cmdAll_Click but without sending. Does nothing on the last row.
    ''' </summary>
    Private Sub Button1_Click(sender As System.Object, e As System.EventArgs) Handles Button1.Click
        Dim intWWCount As Integer = 0
        Dim intWWRowCount As Integer = 0
        Dim intWWRetu As Integer

        ' Debug.Print writes only in builds where DEBUG is defined.
        Debug.Print("push button")

        If dgvData.CurrentCellAddress.Y + 1 >= dgvData.Rows.Count Then
            Exit Sub
        End If

        intWSearch = 1
        intWWRowCount = dgvData.CurrentCellAddress.Y + 1
        dgvData.CurrentCell = dgvData.Item(0, intWWRowCount)

        intWWRetu = Sleep_Time(1)

        Application.DoEvents()

        With dgvData
            intWWRowCount = .CurrentCellAddress.Y
            strWPTID = .Rows(intWWRowCount).Cells(7).Value
        End With

        Debug.Print(intWWRowCount & ":" & strWPTID & "-" & Now())

        intWWRetu = Create_SQL_Data_Show()
        intWSearch = 0
    End Sub
End Class
