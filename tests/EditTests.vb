''' <summary>
''' Drives the edit form end to end against the seeded database and a freshly written ini. With_Edit
''' starts the main window past the trial dialog, opens frmEdit modally, and searches the first day
''' field before handing the form to a test body. The first test checks the search results and
''' selects a patient to load that patient's 剤 into the second and third grids. It then moves 剤
''' between those grids with cmdTeiki and cmdJyogai and reads the stored termid back from the
''' database. The second test drives the patient name search dialog from inside the edit form and
''' checks what selecting and closing leave behind.
''' </summary>
Public Class EditTests

    ' 定期処方管理 opened from frmMain, the day set to Orca.Day and searched.
    Private Sub With_Edit(ByVal body As Action(Of frmEdit))
        Orca.Insert_Patients()
        Orca.Write_Ini()
        Dim main As frmMain = UI.Start_Main()
        ' cmdEdit shows frmEdit modally, so the setup and body run from WithModal's timer while
        ' that dialog's loop pumps; WithModal closes the form afterwards if the body left it open.
        UI.WithModal(Of frmEdit)(Sub() main.cmdEdit.PerformClick(),
                                 Sub(f)
                                     f.txtSDay1.Value = Orca.Day
                                     f.cmdSearch.PerformClick()
                                     body(f)
                                 End Sub)
    End Sub

    <Fact>
    Public Sub Search_lists_the_days_inpatients_and_the_move_buttons_move_a_whole_zai()
        UI.Run(Sub()
                   With_Edit(Sub(f)
                                 ' Rows come back in descending patient number order, and the
                                 ' patient whose discharge day precedes Orca.Day is left out.
                                 ' Columns 3 to 5 hold sex, the birthday in era form and the ward
                                 ' name with its number.
                                 Assert.Equal({"00002", "00001"}, Orca.Cells(f.dgvData, 0))
                                 Assert.Equal({"女", "男"}, Orca.Cells(f.dgvData, 3))
                                 Assert.Equal({"H01.01.08", "S20.08.15"}, Orca.Cells(f.dgvData, 4))
                                 Assert.Equal({"西病棟(02)", "東病棟(01)"}, Orca.Cells(f.dgvData, 5))
                                 Assert.Equal("検索結果  2件", f.GroupBox2.Text)
                                 ' Before any row is chosen, the third grid already shows row 0's
                                 ' patient, whose only 剤 is 201.
                                 Assert.Equal({"201"}, Orca.Cells(f.dgvData3, 1))

                                 ' Selecting row 1 loads patient 00001. The second grid gets 剤
                                 ' 102, whose termid is empty, with its comment text as a row. The
                                 ' third grid gets 剤 101 and 剤 103.
                                 f.dgvData.CurrentCell = f.dgvData(0, 1)
                                 Assert.Equal({"ロキソニンテープ", "就寝前に貼付"}, Orca.Cells(f.dgvData2, 3))
                                 Assert.Equal({"101", "101", "103"}, Orca.Cells(f.dgvData3, 1))
                                 ' There is one row per drug slot, with quantities in two
                                 ' decimals, so the two-slot 剤 101 gives two rows.
                                 Assert.Equal({"1.00", "2.00", "2.00"}, Orca.Cells(f.dgvData3, 4))
                                 ' The doctor code is the one Patient builds as "1000" & ptid, so
                                 ' patient 1 gives 10001.
                                 Assert.Equal("10001", f.dgvData3(8, 0).Value)

                                 ' 剤 102, the second grid's only 剤, moves with both of its rows
                                 ' into the third grid, and TEIKI is written as its termid.
                                 f.cmdTeiki.PerformClick()
                                 Assert.Empty(Orca.Cells(f.dgvData2, 1))
                                 Assert.Equal({"101", "101", "103", "102", "102"}, Orca.Cells(f.dgvData3, 1))
                                 Assert.Equal("TEIKI", Orca.Termid(102))

                                 ' Row 1 belongs to 剤 101. cmdJyogai moves both of that 剤's rows
                                 ' back and stores an empty termid.
                                 f.dgvData3.CurrentCell = f.dgvData3(0, 1)
                                 f.cmdJyogai.PerformClick()
                                 Assert.Equal({"101", "101"}, Orca.Cells(f.dgvData2, 1))
                                 Assert.Equal({"103", "102", "102"}, Orca.Cells(f.dgvData3, 1))
                                 Assert.Equal("", Orca.Termid(101))

                                 ' The code "2" finds only 00002. Once it is cleared, choosing
                                 ' ward "01-東病棟" keeps only the ward 01 patient.
                                 f.txtSCode.Text = "2"
                                 f.cmdSearch.PerformClick()
                                 Assert.Equal({"00002"}, Orca.Cells(f.dgvData, 0))
                                 f.txtSCode.Text = ""
                                 f.cmbSByoto.Text = "01-東病棟"
                                 f.cmdSearch.PerformClick()
                                 Assert.Equal({"00001"}, Orca.Cells(f.dgvData, 0))
                             End Sub)
               End Sub)
    End Sub

    <Fact>
    Public Sub Name_search_chooses_a_patient_and_closing_without_a_choice_changes_nothing()
        UI.Run(Sub()
                   With_Edit(Sub(f)
                                 ' The dialog opens modally from inside the already modal edit
                                 ' form, so the two WithModal waits nest, each polling for its own
                                 ' form type.
                                 UI.WithModal(Of frmPatientSearchORCA)(Sub() f.cmdName.PerformClick(),
                                                                       Sub(s)
                                                                           s.txtSName.Text = "花子"
                                                                           s.cmdSearch.PerformClick()
                                                                           Assert.Equal({"00002"}, Orca.Cells(s.dgvData, 0))
                                                                           ' A katakana search matches the kana name. The row
                                                                           ' gives number, name, kana, sex as text and the era
                                                                           ' birthday.
                                                                           s.txtSName.Text = "ヤマダ"
                                                                           s.cmdSearch.PerformClick()
                                                                           Assert.Equal({"00001", "山田 太郎", "ヤマダ タロウ", "男", "S20.08.15"},
                                                                                        s.dgvData.Rows(0).Cells.Cast(Of DataGridViewCell).Select(Function(c) c.Value.ToString))
                                                                           ' Selecting hands 00001 back to the edit form, which
                                                                           ' puts it in the code box and reruns its search.
                                                                           s.cmdSelect.PerformClick()
                                                                       End Sub)
                                 Assert.Equal("00001", f.txtSCode.Text)
                                 Assert.Equal({"00001"}, Orca.Cells(f.dgvData, 0))

                                 ' Closing returns no choice, so the code box and the results keep
                                 ' the previous patient.
                                 UI.WithModal(Of frmPatientSearchORCA)(Sub() f.cmdName.PerformClick(), Sub(s) s.cmdClose.PerformClick())
                                 Assert.Equal("00001", f.txtSCode.Text)
                                 Assert.Equal({"00001"}, Orca.Cells(f.dgvData, 0))
                             End Sub)
               End Sub)
    End Sub

End Class
