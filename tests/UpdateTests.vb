''' <summary>
''' Drives the bulk update dialog from the main form and checks that only the target-day record
''' repeating the base-day TEIKI record's codes and quantities gets TEIKI, while near-miss records
''' stay blank.
''' </summary>
Public Class UpdateTests

    <Fact>
    Public Sub Update_marks_the_target_days_zai_that_repeat_the_base_days_TEIKI_and_leaves_others()
        UI.Run(Sub()
                   Orca.Insert_Patients()
                   Orca.Write_Ini()
                   Orca.Zai(1, "202611", 501, "21", "TEIKI", 30, "620000001", 1, "620000002", 2)
                   ' 601 repeats 501's codes and quantities; 602 changes a quantity, 603 drops a
                   ' code and 604 differs in the sixth argument.
                   Orca.Zai(1, "202612", 601, "21", "", 1, "620000001", 1, "620000002", 2)
                   Orca.Zai(1, "202612", 602, "21", "", 1, "620000001", 1, "620000002", 3)
                   Orca.Zai(1, "202612", 603, "21", "", 1, "620000001", 1)
                   Orca.Zai(1, "202612", 604, "21", "", 2, "620000001", 1, "620000002", 2)
                   Dim main As frmMain = UI.Start_Main()
                   UI.WithModal(Of frmUpdate)(Sub() main.cmdUpdate.PerformClick(),
                                              Sub(f)
                                                  Assert.Equal({"01-東病棟", "02-西病棟"}, f.cmbSByoto.Items.Cast(Of String))
                                                  f.txtSDay.Value = New Date(2026, 11, 30)
                                                  f.txtUDay.Value = New Date(2026, 12, 1)
                                                  f.cmdStart.PerformClick()
                                              End Sub)
                   ' The confirmation prompt must be the only message shown.
                   Assert.Equal({"更新確認:指定の条件で、定期情報を一括で更新しますか？"}, UI.Messages)
               End Sub)
        ' Read back after UI.Run finishes; expected values follow 601 to 604 in order.
        Assert.Equal({"TEIKI", "", "", ""}, {601, 602, 603, 604}.Select(AddressOf Orca.Termid))
    End Sub

End Class
