''' <summary>
''' 簡易パスワード（ユーザー登録・試用）画面
''' 閉じた後 intUserComplet  1:登録済み 0:試用 -1:終了
''' </summary>
Public Class frmKaniPass

    ''' <summary>
    ''' Built on load from the product parts and the machine number. Both the registration password
    ''' and the saved value are checked against it.
    ''' </summary>
    Private strUserID As String = ""
    ''' <summary>
    ''' Set only by the trial button, so FormClosing can tell a trial from exiting.
    ''' </summary>
    Private blnTrial As Boolean = False

    Private Sub frmKaniPass_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim strMac As String
        Dim strSaved As String
        Dim dtmFirst As Date

        'ユーザー番号
        strMac = Get_MacNumber()
        ' Falls back to the second machine-number source when the first gives an empty string.
        If strMac.Length = 0 Then strMac = Get_MacNumber2()
        strUserID = strProductID1 & strMac & strProductID2
        Me.txtUserNumber.Text = strUserID

        '登録済みなら表示しない
        intUserComplet = -1
        strSaved = Get_UserNumber()
        ' The saved user data holds either the registered password or, before registration, the
        ' first start date. The same value is therefore first tried as a password and then parsed
        ' as a date.
        If Check_PassWord(strUserID, strSaved) = 0 Then
            Me.Close()
            Return
        End If

        '試用期間（初回起動日をユーザーデータに保持）
        If strSaved.Length = 0 Then
            ' On the first start, today is stored, for example "20261201".
            strSaved = Date.Today.ToString("yyyyMMdd")
            Put_UserNumber(strSaved)
        End If

        lngNoPassEnd = 0
        If Date.TryParseExact(strSaved, "yyyyMMdd", Nothing, Globalization.DateTimeStyles.None, dtmFirst) Then
            ' Remaining days are intFreeDay minus the days since the first start. For example,
            ' with 30 free days, a first start of 20261201 and today 20261211, 20 days remain. A
            ' saved value that is not a date leaves 0, which counts as expired.
            lngNoPassEnd = intFreeDay - CInt(DateDiff(DateInterval.Day, dtmFirst, Date.Today))
        End If

        If lngNoPassEnd > 0 Then
            strPassMsg = "試用期間は残り " & lngNoPassEnd & " 日です。"
        Else
            strPassMsg = "試用期間が終了しました。"
        End If
        Me.lblMsg.Text = strPassMsg
        ' Trial is possible only while at least one day remains.
        Me.cmdTrial.Enabled = (lngNoPassEnd > 0)
    End Sub

    ''' <summary>
    ''' 登録ボタン
    ''' </summary>
    Private Sub cmdRegist_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdRegist.Click
        Dim strPass As String = Me.txtPassWord.Text.Trim

        If Check_PassWord(strUserID, strPass) = 0 Then
            ' The first start date is overwritten with the password, so the next load passes the
            ' check in the Load handler and closes at once.
            Put_UserNumber(strPass)
            MessageBox.Show("登録しました。", "ユーザー登録", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Me.Close()
        Else
            MessageBox.Show("パスワードが違います。", "ユーザー登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End If
    End Sub

    ''' <summary>
    ''' 試用ボタン
    ''' </summary>
    Private Sub cmdTrial_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdTrial.Click
        blnTrial = True
        Me.Close()
    End Sub

    Private Sub cmdEnd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEnd.Click
        Me.Close()
    End Sub

    Private Sub frmKaniPass_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If intUserComplet <> 1 Then
            intUserComplet = If(blnTrial, 0, -1)
        End If
    End Sub

    Private Sub lnkMemberHP_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkMemberHP.LinkClicked
        Try
            Process.Start(strMemberHP)
        Catch ex As Exception
            MessageBox.Show(ex.Message, "エラー発生", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

End Class
