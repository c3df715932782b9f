''' <summary>
''' 起動・ユーザー登録（試用）・ORCA接続設定
''' </summary>
Public Class StartTests

    <Fact>
    Public Sub FirstStartRunsInTrialWithGridAndDepartments()
        RunUI(Sub()
                  Reset()
                  Dim strTrialMsg As String = ""
                  ' frmMain opens frmKaniPass while it starts. The handler reads the notice first,
                  ' then chooses the trial.
                  queHandlers.Enqueue(Sub(f)
                                          strTrialMsg = DirectCast(f, frmKaniPass).lblMsg.Text
                                          DirectCast(f, frmKaniPass).cmdTrial.PerformClick()
                                      End Sub)
                  Dim objMain As New frmMain
                  objMain.Show()

                  ' After Reset a first start reports 15 days left, the same number of free days
                  ' that TrialPastFreeDaysEndsWithoutRegistration sets in intFreeDay.
                  Assert.Equal("試用期間は残り 15 日です。", strTrialMsg)
                  ' intUserComplet is 0 after choosing the trial. In the expired case below it
                  ' ends at -1.
                  Assert.Equal(0, intUserComplet)
                  Assert.EndsWith(" - 試用中", objMain.Text)
                  Assert.False(objMain.cmdDeleteAll.Enabled)
                  ' 14 grid columns mean the connection worked; with a bad port the grid has 0
                  ' columns.
                  Assert.Equal(14, objMain.dgvData.Columns.Count)
                  ' Department names are looked up through Get_KaName once the program is
                  ' connected.
                  Assert.Equal("内科", Get_KaName("01"))
                  Assert.Equal("外科", Get_KaName("09"))
                  Assert.Empty(lstMessages)
              End Sub)
    End Sub

    <Fact>
    Public Sub WrongPasswordIsRefusedAndTrialGoesOn()
        RunUI(Sub()
                  Reset()
                  Dim strFirstDay As String = Date.Today.ToString("yyyyMMdd")
                  Dim strSaved As String = ""
                  queHandlers.Enqueue(Sub(f)
                                          Dim objPass = DirectCast(f, frmKaniPass)
                                          ' Copying the user number into the password box gives a
                                          ' password the form refuses. The stored user number is
                                          ' read before falling back to the trial.
                                          objPass.txtPassWord.Text = objPass.txtUserNumber.Text
                                          objPass.cmdRegist.PerformClick()
                                          strSaved = Get_UserNumber()
                                          objPass.cmdTrial.PerformClick()
                                      End Sub)
                  Dim objForm As New frmKaniPass
                  objForm.ShowDialog()

                  Assert.Equal({"ユーザー登録|パスワードが違います。"}, lstMessages)
                  ' The stored user number equals today's date in yyyyMMdd form, so the refused
                  ' registration keeps the day the trial started.
                  Assert.Equal(strFirstDay, strSaved)
                  Assert.Equal(0, intUserComplet)
              End Sub)
    End Sub

    <Fact>
    Public Sub TrialPastFreeDaysEndsWithoutRegistration()
        RunUI(Sub()
                  Reset()
                  ' The trial start is set 16 days back, one day more than the 15 free days set
                  ' below, so cmdTrial is expected to be disabled.
                  Put_UserNumber(Date.Today.AddDays(-16).ToString("yyyyMMdd"))
                  Dim blnTrial As Boolean = True
                  queHandlers.Enqueue(Sub(f)
                                          Dim objPass = DirectCast(f, frmKaniPass)
                                          blnTrial = objPass.cmdTrial.Enabled
                                          objPass.cmdTrial.PerformClick()
                                          ' If clicking the disabled trial button leaves the form
                                          ' open, cmdEnd closes it so ShowDialog can return.
                                          If objPass.Visible Then objPass.cmdEnd.PerformClick()
                                      End Sub)
                  intFreeDay = 15
                  Dim objForm As New frmKaniPass
                  objForm.ShowDialog()

                  Assert.False(blnTrial)
                  Assert.Equal(-1, intUserComplet)
              End Sub)
    End Sub

    <Fact>
    Public Sub FirstStartAsksForSettingsThenNextStartReadsThem()
        RunUI(Sub()
                  Reset()
                  ' Without the INI file the start counts as a first start: it shows a message
                  ' box, then the settings form.
                  IO.File.Delete(IniFile())
                  ' The two handlers run in order, first for the trial form, then for the settings
                  ' form. The message box between them is recorded and answered OK by Timer_Tick.
                  queHandlers.Enqueue(Sub(f) DirectCast(f, frmKaniPass).cmdTrial.PerformClick())
                  queHandlers.Enqueue(Sub(f)
                                          Dim objSet = DirectCast(f, frmORCASetting2_2)
                                          objSet.txtIPAddress.Text = "127.0.0.1"
                                          ' strDbPort is the port of the test database, so these
                                          ' settings connect.
                                          objSet.txtPort.Text = strDbPort
                                          objSet.txtPassWord.Text = "orca"
                                          objSet.cmdOK.PerformClick()
                                      End Sub)
                  Dim objMain As New frmMain
                  objMain.Show()

                  Assert.Equal({"初回起動|ORCAの接続設定を行って下さい。"}, lstMessages)
                  Assert.Equal(Data.ConnectionState.Open, NpgsqlConn.State)
                  Assert.Equal("内科", Get_KaName("01"))
                  objMain.Close()

                  '次の起動は保存した設定で接続する
                  strORCAIPAddress = ""
                  ' Clearing the loaded address and department count forces the second start to
                  ' read them again from the saved INI and the database.
                  intMasterKaCount = 0
                  lstMessages.Clear()
                  objMain = StartMain()
                  Assert.Empty(lstMessages)
                  Assert.Equal("127.0.0.1", strORCAIPAddress)
                  Assert.Equal("内科", Get_KaName("01"))
              End Sub)
    End Sub

    <Fact>
    Public Sub WrongAddressLeavesMainWindowWithoutConnection()
        RunUI(Sub()
                  ' Reset("1") writes port 1 into the INI, so the connection fails. The main
                  ' window still shows, with no grid columns and one error message.
                  Reset("1")
                  Dim objMain = StartMain()

                  Assert.True(objMain.Visible)
                  Assert.NotEqual(Data.ConnectionState.Open, NpgsqlConn.State)
                  Assert.Equal(0, objMain.dgvData.Columns.Count)
                  Assert.StartsWith("エラー発生|", Assert.Single(lstMessages))
              End Sub)
    End Sub

End Class
