''' <summary>
''' メイン画面：検索・患者削除・剤削除・オプション（PTID_Zero）
''' </summary>
Public Class MainTests

    <Fact>
    Public Sub SearchFiltersByDateKindAndPatientNumber()
        RunUI(Sub()
                  Reset()
                  AddPatient(1, "00001", "ヤマダ タロウ", "山田 太郎")
                  AddPatient(2, "00002", "スズキ ハナコ", "鈴木 花子")
                  ' Adds one treatment row holding two items: a drug named by tbl_tensu with
                  ' quantity 1234.5, and an item whose comment and input value show as "検査値12".
                  ' Each item becomes its own grid row.
                  Exec("INSERT INTO tbl_tensu VALUES ('620000001', '99999999', '見本薬錠')")
                  Exec("INSERT INTO tbl_wksryact (ptid, sryymd, nyugaikbn, sryka, zainum, srycd_1, srysuryo_1, srycd_2, srysuryo_2, inputcoment_2, inputchi2_1)" & _
                       " VALUES (1, '20261201', '2', '01', 3, '620000001', 1234.5, '810000001', 2, '検査値', '12')")
                  AddWork(1, "20261202", "1", 1)
                  AddWork(2, "20261201", "2", 1)
                  AddWork(2, "20261203", "2", 1)
                  Dim objMain = StartMain()

                  '何もない日の検索の後も検索できる
                  Search(objMain, "20261130", "20261130")
                  Assert.Equal(0, objMain.dgvData.Rows.Count)
                  Search(objMain, "20261201", "20261202")
                  ' Columns 1 and 7 are patient number and zai. Patient 00001's 20261201 zai 3
                  ' appears twice, once per item. Patient 00002 comes first, which matches kana
                  ' order.
                  Assert.Equal({"00002|1", "00001|3", "00001|3", "00001|1"}, GridRows(objMain, 1, 7))

                  ' Patient "1" is matched as 00001, padded to the ORCA digit count. nyugaikbn '2'
                  ' is 外来, so the 20261202 row is dropped. The quantity is formatted as
                  ' "1,234.50".
                  Search(objMain, "20261201", "20261202", "外来", "1")
                  Assert.Equal({"2026/12/01|00001|山田 太郎|男|昭和55/01/02|内科|外来|3|見本薬錠|1,234.50|1",
                                "2026/12/01|00001|山田 太郎|男|昭和55/01/02|内科|外来|3|検査値12|2.00|1"},
                               GridRows(objMain, 0, 1, 2, 3, 4, 5, 6, 7, 11, 12, 13))
                  ' None of these searches, including the empty one, shows a message box.
                  Assert.Empty(lstMessages)
              End Sub)
    End Sub

    <Fact>
    Public Sub DeletePatientRemovesOnlyThatPatientsRows()
        RunUI(Sub()
                  Reset()
                  AddPatient(1, "00001", "ア", "甲")
                  AddPatient(2, "00002", "イ", "乙")
                  AddWork(1, "20261201", "2", 1)
                  AddWork(1, "20261201", "2", 2)
                  AddWork(2, "20261201", "2", 1)
                  Dim objMain = StartMain()
                  Search(objMain, "20261201", "20261201")
                  ' Row 1 is patient 00001's second zai. Deleting the patient removes both of that
                  ' patient's rows, not only the selected one.
                  objMain.dgvData.CurrentCell = objMain.dgvData.Rows(1).Cells(0)

                  objMain.cmdDelete.PerformClick()

                  Assert.Equal("0", Scalar("SELECT count(*) FROM tbl_wksryact WHERE ptid=1"))
                  Assert.Equal({"00002"}, GridRows(objMain, 1))
              End Sub)
    End Sub

    <Fact>
    Public Sub DeleteZaiRemovesOnlyThatZai()
        RunUI(Sub()
                  Reset()
                  AddPatient(1, "00001", "ア", "甲")
                  AddWork(1, "20261201", "2", 1)
                  AddWork(1, "20261201", "2", 2)
                  AddWork(1, "20261202", "2", 2)
                  Dim objMain = StartMain()
                  Search(objMain, "20261201", "20261202")
                  ' Row 1 is 20261201 zai 2. Only that date and zai go; zai 2 on 20261202 stays.
                  objMain.dgvData.CurrentCell = objMain.dgvData.Rows(1).Cells(0)

                  objMain.cmdDeleteZai.PerformClick()

                  Assert.Equal({"2026/12/01|1", "2026/12/02|2"}, GridRows(objMain, 0, 7))
                  Assert.Equal("2", Scalar("SELECT count(*) FROM tbl_wksryact WHERE ptid=1"))
              End Sub)
    End Sub

    <Fact>
    Public Sub DeleteAllForRegisteredUserDeletesShownRowsAfterConfirmation()
        RunUI(Sub()
                  Reset()
                  AddPatient(1, "00001", "ア", "甲")
                  AddWork(1, "20261201", "2", 1)
                  AddWork(1, "20261202", "2", 1)
                  AddWork(1, "20261202", "1", 2)
                  AddWork(1, "20261203", "2", 1)
                  '登録済みの起動と同じ状態で試用画面を閉じる（パスワードは作らない）
                  Dim objMain = StartMain(Sub(f)
                                              intUserComplet = 1
                                              f.Close()
                                          End Sub)
                  Assert.True(objMain.cmdDeleteAll.Enabled)

                  ' A search with a patient number makes delete-all refuse with a message and no
                  ' confirmation.
                  Search(objMain, "20261201", "20261202", "外来", "1")
                  objMain.cmdDeleteAll.PerformClick()
                  Search(objMain, "20261201", "20261202", "外来")
                  ' Answering No leaves all 4 rows.
                  queAnswers.Enqueue(DialogResult.No)
                  objMain.cmdDeleteAll.PerformClick()
                  Assert.Equal("4", Scalar("SELECT count(*) FROM tbl_wksryact"))
                  queAnswers.Enqueue(DialogResult.Yes)
                  ' Yes deletes only the rows matching the shown search, 外来 on 20261201 to
                  ' 20261202. The 入院 row on 20261202 and the 20261203 row remain.
                  objMain.cmdDeleteAll.PerformClick()

                  Assert.Equal("20261202 1,20261203 2", Scalar("SELECT string_agg(sryymd || ' ' || nyugaikbn, ',' ORDER BY sryymd) FROM tbl_wksryact"))
                  Assert.Equal(0, objMain.dgvData.Rows.Count)
                  Assert.Equal({"選択削除|患者指定検索時は、全削除できません。", "削除確認|表示されているデータを全て削除しますか？",
                                "削除確認|表示されているデータを全て削除しますか？"}, lstMessages)
              End Sub)
    End Sub

    <Fact>
    Public Sub DeleteWithoutRowsOrChangesIsRefused()
        RunUI(Sub()
                  Reset()
                  AddPatient(1, "00001", "ア", "甲")
                  AddWork(1, "20261201", "2", 1)
                  Dim objMain = StartMain()

                  ' Deleting before any search is refused. The rows are then removed behind the
                  ' grid, so deleting the zai finds nothing to delete.
                  objMain.cmdDelete.PerformClick()
                  Search(objMain, "20261201", "20261201")
                  Exec("DELETE FROM tbl_wksryact")
                  objMain.cmdDeleteZai.PerformClick()

                  Assert.Equal({"選択削除|データを検索後、実行して下さい。", "異常終了|削除できません。"}, lstMessages)
              End Sub)
    End Sub

    <Fact>
    Public Sub OptionPtidZeroIsKeptAtNextStartAndDeleteSetsPtidZero()
        RunUI(Sub()
                  Reset()
                  AddPatient(1, "00001", "ア", "甲")
                  AddWork(1, "20261201", "2", 1)
                  Dim objMain = StartMain()
                  queHandlers.Enqueue(Sub(f)
                                          DirectCast(f, frmOption).chkPTID_Zero.Checked = True
                                          DirectCast(f, frmOption).cmdOK.PerformClick()
                                      End Sub)
                  objMain.mnuToolOption.PerformClick()
                  objMain.Close()

                  '次の起動で読み込まれる
                  strPTID_Zero = "0"
                  objMain = StartMain()
                  Assert.Equal("1", strPTID_Zero)

                  Search(objMain, "20261201", "20261201")
                  objMain.cmdDelete.PerformClick()
                  ' With the option on, deleting a patient keeps the row and sets its ptid to 0.
                  Assert.Equal("0", Scalar("SELECT string_agg(ptid::text, ',') FROM tbl_wksryact"))
              End Sub)
    End Sub

End Class
