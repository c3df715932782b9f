''' <summary>
''' バージョンアップ確認
''' </summary>
Module basAutoUpdate

    ''' <summary>
    ''' Page address used twice by Auto_Update: downloaded to read the latest version, then opened
    ''' with Process.Start when the user asks for the download page. It stays empty until other code
    ''' sets it.
    ''' </summary>
    Public strUpdateURL As String = ""

    ''' <summary>
    ''' strUpdateURL のページから最新バージョン（例 1.2.0.0）を読み取り、このプログラムと比べる
    ''' </summary>
    ''' <returns>0:最新 1:新しいバージョンあり -1:確認できない</returns>
    Public Function Auto_Update() As Integer
        Dim strFile As String = System.IO.Path.GetTempFileName()
        Dim strErr As String
        Dim objMatch As System.Text.RegularExpressions.Match
        Dim intRet As Integer = -1

        Cursor.Current = Cursors.WaitCursor
        ' DownLoadFile writes the page into the temp file. Its return value is treated as an error
        ' message, and an empty string counts as success.
        strErr = DownLoadFile(strUpdateURL, strFile)
        Cursor.Current = Cursors.Default

        If strErr.Length > 0 Then
            MessageBox.Show(strErr, "バージョンアップ確認", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Else
            objMatch = System.Text.RegularExpressions.Regex.Match(System.IO.File.ReadAllText(strFile), "\d+\.\d+\.\d+\.\d+")

            If Not objMatch.Success Then
                MessageBox.Show("バージョン情報を取得できませんでした。", "バージョンアップ確認", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            ElseIf New Version(objMatch.Value) > My.Application.Info.Version Then
                ' The result is 1 whether the user answers Yes or No.
                intRet = 1
                If MessageBox.Show("新しいバージョン " & objMatch.Value & " があります。" & vbCrLf & "ダウンロードページを開きますか？", _
                                   "バージョンアップ確認", MessageBoxButtons.YesNo, MessageBoxIcon.Information) = DialogResult.Yes Then
                    Try
                        Process.Start(strUpdateURL)
                    Catch ex As Exception
                        MessageBox.Show(ex.Message, "エラー発生", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    End Try
                End If
            Else
                intRet = 0
                MessageBox.Show("最新バージョンです。", "バージョンアップ確認", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
        End If

        ' The temp file is removed after both success and download failure.
        System.IO.File.Delete(strFile)
        Return intRet
    End Function

End Module
