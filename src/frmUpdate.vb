Imports Npgsql

Public Class frmUpdate

  Private Sub cmdClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdClose.Click
    Me.Close()
  End Sub

  ''' <summary>
  ''' Copies the regular-order mark to the target month: it reads inpatient rows already marked
  ''' TEIKI for the source month and day, finds rows in the target month with the same patient,
  ''' department, codes and quantities, and sets their termid to TEIKI.
  ''' </summary>
  Private Sub cmdStart_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdStart.Click
    Dim res As Integer = 0
    Dim s_Day_ As String = ""
    Dim u_Day_ As String = ""
    Dim sSql As String = ""
    Dim Sryka = ""
    Dim ptid_ As String = ""
    Dim day_ As String = ""
    Dim srycd1_ As String = ""
    Dim srycd2_ As String = ""
    Dim srycd3_ As String = ""
    Dim srycd4_ As String = ""
    Dim srycd5_ As String = ""
    Dim hospnum_ As String = ""
    Dim srySuryo1_ As String = ""
    Dim srySuryo2_ As String = ""
    Dim srySuryo3_ As String = ""
    Dim srySuryo4_ As String = ""
    Dim srySuryo5_ As String = ""
    Dim zainum_ As String = ""
    Dim bText As String = ""
    Dim bText2 As String = ""
    Dim bText3 As String
    Dim bText4 As String = ""
    Dim bText5 As String = ""
    Dim bText6 As String = ""
    Dim bText7 As String = ""

    Try

      Dim Response As DialogResult = MessageBox.Show("指定の条件で、定期情報を一括で更新しますか？", _
                                                       "更新確認", _
                                                       MessageBoxButtons.YesNo, _
                                                       MessageBoxIcon.Question)

      If Response = Windows.Forms.DialogResult.No Then
        Return
      End If

      Cursor.Current = Cursors.WaitCursor

      bText3 = ""

      If Me.cmbSByoto.Text.Length > 0 Then
        ' The ward combo text is split on "-" and only the first part is compared with btunum,
        ' doubling quotes so the value stays inside the literal.
        bText3 = " AND tbl_ptnyuinrrk.btunum='" & Me.cmbSByoto.Text.Split("-")(0).Replace("'", "''") & "'"
      End If

      ' Expects the text as YYYY/MM/DD: removing slashes and taking six characters gives the
      ' YYYYMM value matched against sryym.
      s_Day_ = Me.txtSDay.Text.Replace("/", "").Substring(0, 6)
      ' Parsing the DD part drops a leading zero, so "07" becomes "7" and the filter column
      ' becomes day_7.
      day_ = Integer.Parse(Me.txtSDay.Text.Substring(8, 2)).ToString

      bText = "SELECT tbl_sryact.ptid, tbl_sryact.nyugaikbn, tbl_sryact.sryka, tbl_sryact.zainum, " & _
              "tbl_sryact.srycd1, tbl_sryact.srycd2, tbl_sryact.srycd3, tbl_sryact.srycd4, tbl_sryact.srycd5, " & _
              "tbl_sryact.srysuryo1, tbl_sryact.srysuryo2, tbl_sryact.srysuryo3, tbl_sryact.srysuryo4, " & _
              "tbl_sryact.srysuryo5, tbl_sryact.rennum, tbl_sryact.hospnum " & _
              "FROM tbl_sryact INNER JOIN tbl_sryacct_main ON tbl_sryact.ptid = tbl_sryacct_main.ptid " & _
              "AND tbl_sryact.nyugaikbn = tbl_sryacct_main.nyugaikbn AND tbl_sryact.hospnum = tbl_sryacct_main.hospnum " & _
              "AND  tbl_sryact.sryym = tbl_sryacct_main.sryym AND tbl_sryact.zainum = tbl_sryacct_main.zainum " & _
              "INNER JOIN tbl_ptnyuinrrk ON tbl_sryacct_main.ptid = tbl_ptnyuinrrk.ptid AND tbl_sryacct_main.hospnum = tbl_ptnyuinrrk.hospnum"

      ' Only rows already tagged TEIKI, with nyugaikbn '1' and a positive count in the chosen
      ' day's column, are picked as sources.
      bText2 = " WHERE tbl_sryact.termid='TEIKI' AND tbl_sryact.nyugaikbn='1' AND tbl_sryact.sryym='" & s_Day_ & "' AND tbl_sryacct_main.day_" & day_ & ">0" & bText3

      res = Execute_QueryNpgSQL(bText & bText2, 1)

      If Not IsNothing(NpgsqlDataRdr) AndAlso NpgsqlDataRdr.HasRows Then

        ' day_ is reused and now names the target day's column, so the source day is no longer
        ' needed past this point.
        u_Day_ = Me.txtUDay.Text.Replace("/", "").Substring(0, 6)
        day_ = Integer.Parse(Me.txtUDay.Text.Substring(8, 2)).ToString

        'orcaデータベースをオープン
        res = Open_ORCA_DB2()
        ' The outer reader stays open for the whole loop, so the matching query and the updates go
        ' through the separate Execute_QueryNpgSQL2 and Execute_QueryNpgSQL3 helpers.
        res = Open_ORCA_DB3()

        While NpgsqlDataRdr.Read()

          ptid_ = NpgsqlDataRdr("ptid").ToString.Trim
          Sryka = NpgsqlDataRdr("sryka").ToString.Trim
          srycd1_ = NpgsqlDataRdr("srycd1").ToString.Trim
          srycd2_ = NpgsqlDataRdr("srycd2").ToString.Trim
          srycd3_ = NpgsqlDataRdr("srycd3").ToString.Trim
          srycd4_ = NpgsqlDataRdr("srycd4").ToString.Trim
          srycd5_ = NpgsqlDataRdr("srycd5").ToString.Trim
          hospnum_ = NpgsqlDataRdr("hospnum").ToString.Trim
          srySuryo1_ = NpgsqlDataRdr("srysuryo1").ToString.Trim
          srySuryo2_ = NpgsqlDataRdr("srysuryo2").ToString.Trim
          srySuryo3_ = NpgsqlDataRdr("srysuryo3").ToString.Trim
          srySuryo4_ = NpgsqlDataRdr("srysuryo4").ToString.Trim
          srySuryo5_ = NpgsqlDataRdr("srysuryo5").ToString.Trim

          ' Reuses the same SELECT and joins from bText with a new WHERE for the target month;
          ' hospnum and ptid are inserted without quotes, as numbers.
          bText2 = " WHERE tbl_sryact.hospnum=" + hospnum_ & " AND tbl_sryact.ptid=" & ptid_ & " AND tbl_sryact.sryka='" & Sryka.Replace("'", "''") & "' AND tbl_sryact.nyugaikbn='1' AND tbl_sryact.sryym='" & u_Day_ & "' AND tbl_sryacct_main.day_" & day_ & ">0"

          bText3 = " AND tbl_sryact.srycd1='" & srycd1_.Replace("'", "''") & "' AND tbl_sryact.srysuryo1=" & srySuryo1_

          ' Cleared for each source row so code slots from the previous row do not carry into this
          ' query.
          bText4 = ""
          bText5 = ""
          bText6 = ""
          bText7 = ""

          ' Slots are compared only up to the first empty code: with srycd1 "A", srycd2 "B" and
          ' srycd3 empty, the query checks slots 1 and 2 and ignores any values in slots 4 and 5.
          If srycd2_.Length > 0 Then
            bText4 = " AND tbl_sryact.srycd2='" & srycd2_.Replace("'", "''") & "' AND tbl_sryact.srysuryo2=" & srySuryo2_
            If srycd3_.Length > 0 Then
              bText5 = " AND tbl_sryact.srycd3='" & srycd3_.Replace("'", "''") & "' AND tbl_sryact.srysuryo3=" & srySuryo3_
              If srycd4_.Length > 0 Then
                bText6 = " AND tbl_sryact.srycd4='" & srycd4_.Replace("'", "''") & "' AND tbl_sryact.srysuryo4=" & srySuryo4_
                If srycd5_.Length > 0 Then
                  bText7 = " AND tbl_sryact.srycd5='" & srycd5_.Replace("'", "''") & "' AND tbl_sryact.srysuryo5=" & srySuryo5_
                End If
              End If
            End If
          End If

          res = Execute_QueryNpgSQL2(bText & bText2 & bText3 & bText4 & bText5 & bText6 & bText7, 1)

          If Not IsNothing(NpgsqlDataRdr2) AndAlso NpgsqlDataRdr2.HasRows Then

            While NpgsqlDataRdr2.Read

              zainum_ = NpgsqlDataRdr2("zainum").ToString.Trim
              ' Each update is narrowed to one zainum found by the matching query, within the same
              ' hospital, patient, department and target month.
              bText2 = " WHERE tbl_sryact.hospnum=" & hospnum_ & " AND tbl_sryact.ptid=" & ptid_ & " AND tbl_sryact.sryka='" & Sryka.Replace("'", "''") & "' AND tbl_sryact.nyugaikbn='1' AND tbl_sryact.sryym='" & u_Day_ & "' AND tbl_sryact.zainum=" & zainum_


              sSql = "UPDATE tbl_sryact SET termid='TEIKI'"
              res = Execute_QueryNpgSQL3(sSql & bText2, 0)

            End While

          End If

          ' Lets the form repaint and handle input between source rows during a long run.
          Application.DoEvents()

        End While
      End If

    Catch ex As Exception
      ' An error ends the loop; updates already sent for earlier rows are not undone here.
      MessageBox.Show(ex.Message, "エラー発生", MessageBoxButtons.OK, MessageBoxIcon.Warning)
    End Try

    ' Reached after both a normal finish and a caught error, so the wait cursor is always cleared.
    Cursor.Current = Cursors.Default

  End Sub

  Private Sub frmUpdate_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
    Dim res As Integer = 0
    Me.Icon = frmMain.Icon
    ' Both date pickers start at today, so source and target are the same day until the user
    ' changes one.
    Me.txtSDay.Value = Date.Today
    Me.txtUDay.Value = Date.Today

    '入院履歴から病棟コンボボックスを追加
    res = Add_Byoto_Data2CombBox(Me.cmbSByoto)

  End Sub

End Class
