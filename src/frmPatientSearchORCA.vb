Imports Npgsql

Public Class frmPatientSearchORCA

    Private Sub frmPatientSearchORCA_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        Me.Icon = frmMain.Icon

        With dgvData
            .Columns.Add("column1", "患者番号")
            .Columns.Add("column2", "氏名")
            .Columns.Add("column3", "フリガナ")
            .Columns.Add("column4", "性")
            .Columns.Add("column5", "生年月日")
            ' Column indices count from 0, so these widths are for name, kana and sex.
            .Columns(1).Width = 140
            .Columns(2).Width = 150
            .Columns(3).Width = 34
            .SelectionMode = DataGridViewSelectionMode.FullRowSelect
        End With
    End Sub

    ' 検索ボタン：氏名またはカナ氏名の一部で検索
    Private Sub cmdSearch_Click(sender As System.Object, e As System.EventArgs) Handles cmdSearch.Click
        Dim intWRow As Integer
        Dim strWSEX As String

        ' Cleared before the empty check, so an empty name leaves the grid empty without a query.
        dgvData.Rows.Clear()
        If txtSName.Text.Trim.Length = 0 Then
            Exit Sub
        End If

        Try
            Cursor.Current = Cursors.WaitCursor
            ' Searches on its own connection, opened and disposed here, not on the shared ones in
            ' basNpgsql.
            Using objWConn As New NpgsqlConnection(basNpgsql.strNpgsqlConnection)
                objWConn.Open()
                Using objWCmd As New NpgsqlCommand("SELECT tbl_ptnum.ptnum, tbl_ptinf.name, tbl_ptinf.kananame, tbl_ptinf.sex, tbl_ptinf.birthday" & _
                                                   " FROM tbl_ptinf INNER JOIN tbl_ptnum ON tbl_ptinf.ptid = tbl_ptnum.ptid AND tbl_ptinf.hospnum = tbl_ptnum.hospnum" & _
                                                   " WHERE tbl_ptinf.name LIKE @name OR tbl_ptinf.kananame LIKE @name ORDER BY tbl_ptinf.kananame", objWConn)
                    ' One parameter serves both LIKE tests; the surrounding % make a substring
                    ' match, and a % or _ typed by the user also acts as a wildcard.
                    objWCmd.Parameters.AddWithValue("name", "%" & txtSName.Text.Trim & "%")
                    Using objWRdr As NpgsqlDataReader = objWCmd.ExecuteReader()
                        Do While objWRdr.Read()
                            strWSEX = "男"
                            ' Only "2" shows as female; every other value, empty included, shows
                            ' as male.
                            If objWRdr("sex").ToString = "2" Then
                                strWSEX = "女"
                            End If
                            ' Birthdays that are not 8 digits come out blank from
                            ' Convert_ORCADate_Wareki2.
                            intWRow = dgvData.Rows.Add(objWRdr("ptnum").ToString.Trim, objWRdr("name").ToString.Trim, objWRdr("kananame").ToString.Trim, _
                                                       strWSEX, basORCA.Convert_ORCADate_Wareki2(objWRdr("birthday").ToString.Trim))
                        Loop
                    End Using
                End Using
            End Using
        Catch ex As Exception
            ' Rows added before an error stay in the grid.
            MessageBox.Show(ex.Message, "エラー発生", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
        ' Outside the Try, so the cursor is restored on both paths.
        Cursor.Current = Cursors.Default
    End Sub

    ' 選択ボタン：選択行の患者番号を渡して閉じる
    Private Sub cmdSelect_Click(sender As System.Object, e As System.EventArgs) Handles cmdSelect.Click
        If dgvData.CurrentRow Is Nothing Then
            Exit Sub
        End If
        ' The choice is handed over in a module field read after this form closes; closing without
        ' selecting leaves its previous value.
        basORCA.strNowORCAkanjyaCode = dgvData.CurrentRow.Cells(0).Value.ToString
        Me.Close()
    End Sub

    Private Sub dgvData_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgvData.CellDoubleClick
        ' A header double-click has RowIndex -1 and is ignored.
        If e.RowIndex >= 0 Then
            cmdSelect.PerformClick()
        End If
    End Sub

    Private Sub cmdClose_Click(sender As System.Object, e As System.EventArgs) Handles cmdClose.Click
        Me.Close()
    End Sub

End Class
