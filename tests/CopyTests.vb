''' <summary>
''' Drives the 定期処方一括 screen frmCopy end to end and checks the XML bodies it posts. With_Copy seeds
''' patients and the ini through Orca, calls Api.Bodies once and discards its result, opens frmCopy
''' with frmMain's cmdCopy, sets the search day to Orca.Day, searches, and runs the test body. Each
''' test then reads the posted bodies from Api.Bodies once the form is gone and compares their
''' elements through Values.
''' </summary>
Public Class CopyTests

    ' 定期処方一括 opened from frmMain, the day set to Orca.Day and searched.
    Private Sub With_Copy(ByVal body As Action(Of frmCopy))
        Orca.Insert_Patients()
        Orca.Write_Ini()
        Api.Bodies()
        Dim main As frmMain = UI.Start_Main()
        UI.WithModal(Of frmCopy)(Sub() main.cmdCopy.PerformClick(),
                                 Sub(f)
                                     f.txtSDay1.Value = Orca.Day
                                     f.cmdSearch.PerformClick()
                                     body(f)
                                 End Sub)
    End Sub

    Private Function Values(ByVal body As XElement, ByVal name As String) As String()
        ' Texts of every element of that name in document order, across all groups of a body.
        Return body.Descendants(name).Select(Function(e) e.Value).ToArray
    End Function

    <Fact>
    Public Sub Search_lists_TEIKI_patients_and_a_single_send_posts_one_body_a_day()
        UI.Run(Sub()
                   With_Copy(Sub(f)
                                 ' Patients list 00002 first; the detail grid follows the current
                                 ' row, so selecting row 1 swaps 201 for 00001's 101, 101, 103.
                                 Assert.Equal({"00002", "00001"}, Orca.Cells(f.dgvData, 0))
                                 Assert.Equal({"201"}, Orca.Cells(f.dgvData2, 1))
                                 f.dgvData.CurrentCell = f.dgvData(0, 1)
                                 Assert.Equal({"101", "101", "103"}, Orca.Cells(f.dgvData2, 1))
                                 ' A day count of 2 from the last day of a year yields two bodies
                                 ' whose Perform_Date crosses into the next year.
                                 f.txtShinryoDay.Value = New Date(2026, 12, 31)
                                 f.txtNissu.Text = "2"
                                 f.cmdOne.PerformClick()
                             End Sub)
                   Assert.Equal({"処理完了:送信しました。"}, UI.Messages)
               End Sub)

        Dim bodies As XElement() = Api.Bodies()
        Assert.Equal({"2026-12-31", "2027-01-01"}, bodies.SelectMany(Function(b) Values(b, "Perform_Date")))
        Dim body As XElement = bodies(0)
        Assert.Equal({"I", "00001", "09:00:00", "01", "10001", "0001"},
                     {"InOut", "Patient_ID", "Perform_Time", "Department_Code", "Physician_Code", "Insurance_Combination_Number"}.SelectMany(Function(n) Values(body, n)))
        Assert.Equal({"210", "220"}, Values(body, "Medical_Class"))
        Assert.Equal({"内服薬剤", "頓服薬剤"}, Values(body, "Medical_Class_Name"))
        ' The first group holds two drugs, the second one.
        Dim groups As XElement() = body.Descendants("Medical_Information_child").ToArray
        Assert.Equal({"620000001", "620000002"}, Values(groups(0), "Medication_Code"))
        Assert.Equal({"1.00", "2.00"}, Values(groups(0), "Medication_Number"))
        Assert.Equal({"620000003"}, Values(groups(1), "Medication_Code"))
        Assert.Equal({"ロキソニンテープ"}, Values(groups(1), "Medication_Name"))
    End Sub

    <Fact>
    Public Sub Send_all_posts_one_body_per_listed_patient_and_a_row_chosen_afterwards_shows_its_drugs()
        UI.Run(Sub()
                   With_Copy(Sub(f)
                                 ' The row added with amount 0.5 appears both in the first
                                 ' patient's detail as 202 and in that patient's body as 0.50.
                                 Orca.Zai(2, "202612", 202, "21", "TEIKI", 16, "620000001", 0.5)
                                 f.cmdAll.PerformClick()
                                 f.dgvData.CurrentCell = f.dgvData(0, 0)
                                 Assert.Equal({"201", "202"}, Orca.Cells(f.dgvData2, 1))
                             End Sub)
                   Assert.Equal({"一括送信確認:一括して定期処方のデータを送信しますか？", "一括データ作成:処理が完了しました。"}, UI.Messages)
               End Sub)
        Dim bodies As XElement() = Api.Bodies()
        ' One body per listed patient, sent in grid order.
        Assert.Equal({"00002", "00001"}, bodies.SelectMany(Function(b) Values(b, "Patient_ID")))
        Assert.Equal({"3.00", "0.50"}, Values(bodies(0), "Medication_Number"))
    End Sub

    <Fact>
    Public Sub A_refused_send_shows_the_error_and_stops_and_a_non_numeric_day_count_sends_nothing()
        UI.Run(Sub()
                   With_Copy(Sub(f)
                                 f.txtNissu.Text = "2"
                                 ' A wrong password makes the send fail with 登録エラー２ before any
                                 ' body is accepted; it is restored at once so the later sends
                                 ' authenticate.
                                 strORCA_PASSWD = "wrong"
                                 f.cmdOne.PerformClick()
                                 strORCA_PASSWD = Api.Password
                                 Assert.Equal({"エラー発生:エラーが発生しました。：登録エラー２：予期しないエラーが発生しました。"}, UI.Messages)

                                 ' With the doctor removed and the list searched again, the send
                                 ' is refused with result 03, shown in the message.
                                 Orca.Remove_Doctor(2)
                                 f.cmdSearch.PerformClick()
                                 f.cmdOne.PerformClick()
                                 Assert.Equal("エラー発生:エラーが発生しました。：登録エラー：03 ドクター未設定", UI.Messages.Last)

                                 ' A non-numeric day count adds no message and sends nothing.
                                 f.txtNissu.Text = "x"
                                 f.cmdOne.PerformClick()
                                 Assert.Equal(2, UI.Messages.Count)
                             End Sub)
               End Sub)
        ' None of the three sends produced an accepted body.
        Assert.Empty(Api.Bodies())
    End Sub

End Class
