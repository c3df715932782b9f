''' <summary>
''' 氏名ボタンの患者検索
''' </summary>
Public Class PatientSearchTests

    <Fact>
    Public Sub PickedPatientFillsCodeAndGrid()
        RunUI(Sub()
                  Reset()
                  AddPatient(1, "00001", "ヤマダ タロウ", "山田 太郎")
                  AddPatient(2, "00002", "ヤマダ ハナコ", "山田 花子")
                  ' Both patients get a work row dated today, yet after the pick the grid asserted
                  ' below holds only patient 00002, so the main grid's rows follow the chosen
                  ' code.
                  AddWork(1, Date.Today.ToString("yyyyMMdd"), "2", 1)
                  AddWork(2, Date.Today.ToString("yyyyMMdd"), "2", 1)
                  Dim objMain = StartMain()
                  Dim lstFound As New List(Of String)
                  ' Timer_Tick in TestHelper dequeues this handler when the search form opens as a
                  ' modal window after cmdName is clicked. The hit rows are read before one is
                  ' chosen.
                  queHandlers.Enqueue(Sub(f)
                                          Dim objSearch = DirectCast(f, frmPatientSearchORCA)
                                          objSearch.txtName.Text = "ヤマダ"
                                          objSearch.cmdSearch.PerformClick()
                                          For Each objRow As DataGridViewRow In objSearch.dgvPatient.Rows
                                              lstFound.Add(objRow.Cells(0).Value & "|" & objRow.Cells(1).Value)
                                          Next
                                          ' Rows(1) is the second hit, 00002 山田 花子, in the order
                                          ' recorded in lstFound. This is the code txtSCode must
                                          ' hold afterwards.
                                          objSearch.dgvPatient.CurrentCell = objSearch.dgvPatient.Rows(1).Cells(0)
                                          objSearch.cmdOK.PerformClick()
                                      End Sub)

                  ' The click returns only after the modal search form closes, and the queued
                  ' handler drives that form meanwhile.
                  objMain.cmdName.PerformClick()

                  Assert.Equal({"00001|山田 太郎", "00002|山田 花子"}, lstFound)
                  Assert.Equal("00002", objMain.txtSCode.Text)
                  Assert.Equal({"00002"}, GridRows(objMain, 1))
              End Sub)
    End Sub

    <Fact>
    Public Sub NoMatchAndCancelLeaveCodeEmpty()
        RunUI(Sub()
                  Reset()
                  AddPatient(1, "00001", "ヤマダ タロウ", "山田 太郎")
                  Dim objMain = StartMain()
                  queHandlers.Enqueue(Sub(f)
                                          Dim objSearch = DirectCast(f, frmPatientSearchORCA)
                                          ' The name holds a quote and SQL comment marks. It must
                                          ' match nothing, and the final row count checks that
                                          ' tbl_ptinf still holds its single patient.
                                          objSearch.txtName.Text = "'; DROP TABLE tbl_ptinf; --"
                                          objSearch.cmdSearch.PerformClick()
                                          objSearch.cmdCancel.PerformClick()
                                      End Sub)

                  objMain.cmdName.PerformClick()

                  ' Exactly one message box is expected, the no-match notice. Cancel then leaves
                  ' both the global code and the text box empty.
                  Assert.Equal({"患者検索|該当する患者がいません。"}, lstMessages)
                  Assert.Equal("", strNowORCAkanjyaCode)
                  Assert.Equal("", objMain.txtSCode.Text)
                  Assert.Equal("1", Scalar("SELECT count(*) FROM tbl_ptinf"))
              End Sub)
    End Sub

End Class
