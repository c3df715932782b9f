''' <summary>
''' バージョン情報・オンラインマニュアル・終了時のフォーム位置・バージョンアップ確認
''' </summary>
Public Class HelpTests

    <Fact>
    Public Sub WindowPositionIsSavedOnCloseAndRestoredAtNextStart()
        RunUI(Sub()
                  Reset()
                  Dim objMain = StartMain()
                  ' The position is changed and the form closed with the end button. The second
                  ' start must then show the same point, so closing saves it and starting restores
                  ' it.
                  objMain.Location = New Drawing.Point(123, 77)
                  objMain.cmdEnd.PerformClick()
                  Assert.False(objMain.Visible)

                  objMain = StartMain()
                  Assert.Equal(New Drawing.Point(123, 77), objMain.Location)
              End Sub)
    End Sub

    <Fact>
    Public Sub ManualMenuIsEnabledOnlyWithManualPdf()
        RunUI(Sub()
                  Reset()
                  ' The menu state is checked by a fresh StartMain after each change to the file,
                  ' so it reflects whether manual.pdf exists when the form starts.
                  Dim strPdf = IO.Path.Combine(Application.StartupPath, "manual.pdf")
                  IO.File.Delete(strPdf)
                  Assert.False(StartMain().mnuHelpManual.Enabled)

                  IO.File.WriteAllText(strPdf, "%PDF-1.4")
                  Try
                      Assert.True(StartMain().mnuHelpManual.Enabled)
                  Finally
                      ' Deleting the file in Finally keeps the manual absent for other tests even
                      ' if the assertion fails.
                      IO.File.Delete(strPdf)
                  End Try
              End Sub)
    End Sub

    <Fact>
    Public Sub AboutShowsVersion()
        RunUI(Sub()
                  Reset()
                  Dim objMain = StartMain()
                  Dim strVersion As String = ""
                  ' The queued handler receives the shown frmAbout. It reads the label and clicks
                  ' OK so the modal dialog closes and PerformClick returns.
                  queHandlers.Enqueue(Sub(f)
                                          strVersion = DirectCast(f, frmAbout).lblVersion.Text
                                          DirectCast(f, frmAbout).cmdOK.PerformClick()
                                      End Sub)

                  objMain.mnuHelpAbout.PerformClick()

                  Assert.Equal("バージョン " & GetType(frmMain).Assembly.GetName().Version.ToString, strVersion)
              End Sub)
    End Sub

    <Fact>
    Public Sub VersionCheckTellsNewestNewerAndUnreachable()
        Dim strPage = IO.Path.GetTempFileName()
        Dim intPort = 18089
        ' Goes from the test assembly's path up to the repository's stubs folder, where
        ' update_server.py lives.
        Dim strStubs = IO.Path.GetFullPath(IO.Path.Combine(New Uri(GetType(HelpTests).Assembly.CodeBase).LocalPath, "..", "..", "..", "..", "..", "stubs"))
        ' The script gets the port and the page file, which the test rewrites between checks to
        ' change the version it offers.
        Dim objServer = Process.Start(New ProcessStartInfo("python3", String.Format("""{0}"" {1} ""{2}""", IO.Path.Combine(strStubs, "update_server.py"), intPort, strPage)) With {.UseShellExecute = False})
        Try
            ' Waits a second so the server is listening before the first request.
            Threading.Thread.Sleep(1000)
            ' Proxying all WebRequest traffic to the local server lets the checks reach it
            ' whatever host strUpdateURL names.
            Net.WebRequest.DefaultWebProxy = New Net.WebProxy("http://127.0.0.1:" & intPort)
            RunUI(Sub()
                      Reset()
                      Dim objMain = StartMain()

                      IO.File.WriteAllText(strPage, "<p>最新バージョン 0.0.0.1</p>")
                      objMain.mnuHelpVerUp.PerformClick()
                      IO.File.WriteAllText(strPage, "<p>最新バージョン 999.0.0.0</p>")
                      ' Answering No keeps the second check from opening the download page.
                      queAnswers.Enqueue(DialogResult.No)
                      objMain.mnuHelpVerUp.PerformClick()
                      ' Once the server is dead, the third check fails at the download, so the
                      ' message is the download error.
                      objServer.Kill()
                      objServer.WaitForExit()
                      objMain.mnuHelpVerUp.PerformClick()

                      Assert.Equal(3, lstMessages.Count)
                      Assert.Equal("バージョンアップ確認|最新バージョンです。", lstMessages(0))
                      Assert.Equal("バージョンアップ確認|新しいバージョン 999.0.0.0 があります。" & vbCrLf & "ダウンロードページを開きますか？", lstMessages(1))
                      ' Downloads again against the dead server to get the exact error text that
                      ' the third check showed.
                      Dim strErr = DownLoadFile(strUpdateURL, strPage)
                      Assert.NotEqual("", strErr)
                      Assert.Equal("バージョンアップ確認|" & strErr, lstMessages(2))
                  End Sub)
        Finally
            If Not objServer.HasExited Then objServer.Kill()
            ' Clears the proxy so later tests make direct requests.
            Net.WebRequest.DefaultWebProxy = Nothing
            IO.File.Delete(strPage)
        End Try
    End Sub

End Class
