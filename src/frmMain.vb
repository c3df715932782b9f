Option Explicit On

Imports Npgsql
Imports System.Data.SqlServerCe
Imports System.IO

''' <summary>
''' Shows a 14-column grid of tbl_wksryact rows read from PostgreSQL and offers three ways to delete
''' them. Load opens the shared Npgsql connections and builds the columns. Every search goes through
''' Set_Data, which empties the grid and refills it. Each delete handler reads key cells from the
''' current row or the filter controls, runs one UPDATE or DELETE through Execute_QueryNpgSQL, and
''' then calls Set_Data so the grid matches the table again.
''' </summary>
Public Class frmMain

    Private intRenzoku As Integer = 0

    ''' <summary>
    ''' 終了ボタン
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub cmdEnd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEnd.Click
        ' Close raises FormClosing, so the window position is also saved by frmMain_FormClosing
        ' when the user leaves through this button.
        Me.Close()
    End Sub

    ''' <summary>
    ''' 患者削除ボタン
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub cmdDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDelete.Click
        ' Touches every tbl_wksryact row of the selected patient in the selected row's
        ' inpatient/outpatient class. It ignores the search date range and the zainum, then
        ' reloads the grid.
        Dim strSQL As String = ""
        Dim strWHERE As String = ""
        Dim strGroupBY As String = ""
        Dim intResult As Integer

        Dim strWWDay As String = ""
        Dim strWWCode As String = ""
        Dim strWWGainyu As String = ""
        Dim strWWGainyuName As String = ""
        Dim strWWKaCode As String = ""
        Dim strWWHoken As String = ""
        Dim strWWZainum As String = ""
        Dim strWWRennum As String = ""
        Dim strWWPtID As String = ""

        Dim intRowIndex As Integer

        ' An empty grid has no current row to read keys from, so the handler stops before touching
        ' any cell.
        If Me.dgvData.Rows.Count = 0 Then
            MessageBox.Show("データを検索後、実行して下さい。", "選択削除", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Return
        End If

        '対象データ取得
        With Me.dgvData
            ' CurrentCellAddress.Y is the row of the focused cell. Set_Grid turns on
            ' FullRowSelect, so this is the row the user sees highlighted.
            intRowIndex = .CurrentCellAddress.Y

            ' Slashes are removed so that a displayed day in yyyy/MM/dd form becomes the digit
            ' form stored in sryymd.
            strWWDay = .Rows(intRowIndex).Cells(0).Value.ToString.Replace("/", "")
            strWWCode = .Rows(intRowIndex).Cells(1).Value.ToString

            ' Set_Data writes "外来" for nyugaikbn '2' and "入院" for any other value. This maps the
            ' text back, so "入院" gives '1' and any other text gives '2'.
            If .Rows(intRowIndex).Cells(6).Value.ToString = "入院" Then
                strWWGainyu = "1" '入院
                strWWGainyuName = "入院"
            Else
                strWWGainyu = "2"
                strWWGainyuName = "外来"
            End If

            strWWZainum = .Rows(intRowIndex).Cells(7).Value.ToString
            strWWRennum = .Rows(intRowIndex).Cells(8).Value.ToString
            strWWKaCode = .Rows(intRowIndex).Cells(9).Value.ToString
            strWWHoken = .Rows(intRowIndex).Cells(10).Value.ToString
            ' Cell 13 is the hidden ptid column. The statement filters on this value, not on the
            ' patient number in cell 1.
            strWWPtID = .Rows(intRowIndex).Cells(13).Value.ToString  'PtID取得
        End With

        ' When strPTID_Zero is "1", the rows are kept but their ptid is set to 0. Set_Data
        ' inner-joins tbl_wksryact to tbl_ptinf on ptid, so those rows stop appearing unless
        ' tbl_ptinf holds a ptid of 0. With any other value, the rows are deleted outright.
        If strPTID_Zero = "1" Then
            'PostgreSQLデータ シークエンスの値 dummy系は 0 から振る
            strSQL = "UPDATE tbl_wksryact SET ptid=0"

            ' Both branches use the same WHERE; only the verb differs. Example: an inpatient row
            ' with ptid 123 gives " WHERE nyugaikbn='1' AND ptid=123", which covers every day of
            ' that patient in that class.
            strWHERE = " WHERE nyugaikbn='" & strWWGainyu & "'" & _
                        " AND ptid=" & strWWPtID
        Else
            'PostgreSQLデータ シークエンスの値 dummy系は 負の値から振る
            strSQL = "DELETE FROM tbl_wksryact"

            strWHERE = " WHERE nyugaikbn='" & strWWGainyu & "'" & _
                        " AND ptid=" & strWWPtID
        End If

        ' The write statements in this class all pass 0 as the second argument, while Set_Data
        ' passes 1 and then reads NpgsqlDataRdr.
        intResult = Execute_QueryNpgSQL(strSQL & strWHERE, 0)

        ' A result above zero reloads the grid with the current filters so the affected rows drop
        ' from view. Zero or below shows the failure message and leaves the grid as it was.
        If intResult > 0 Then
            intResult = Set_Data()
        Else
            MessageBox.Show("削除できません。", "異常終了", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End If
    End Sub

    ''' <summary>
    ''' 全行削除
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub cmdDeleteAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDeleteAll.Click
        ' Applies one UPDATE or DELETE to every tbl_wksryact row in the search date range and, if
        ' one is chosen, the inpatient/outpatient class. These are the same conditions Set_Data
        ' uses, without its patient filter.
        Dim strSQL As String = ""
        Dim strWhereSryDay As String
        Dim strWhereSryDay2 As String
        Dim strWhereGainyu As String
        Dim strWHERE As String
        Dim intResult As Integer

        ' Without a prior search there is nothing on screen to stand for, so the handler refuses
        ' to run.
        If Me.dgvData.Rows.Count = 0 Then
            MessageBox.Show("データを検索後、実行して下さい。", "選択削除", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Return
        End If

        ' A patient-code search lists only one patient's rows, but the statement built below has
        ' no ptnum condition. Running it then would touch rows that are not on screen, so this
        ' case is blocked.
        If Me.txtSCode.Text.Length > 0 Then
            MessageBox.Show("患者指定検索時は、全削除できません。", "選択削除", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Return
        End If

        ' The user must confirm because a single statement here can reach many patients at once.
        If MessageBox.Show("表示されているデータを全て削除しますか？", "削除確認", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.No Then
            Return
        End If

        ' The wait cursor is restored only at the very end of the handler.
        Cursor.Current = Cursors.WaitCursor

        ' Same strPTID_Zero rule as the single-patient delete: "1" detaches rows by setting ptid
        ' to 0, and any other value deletes them.
        If strPTID_Zero = "1" Then
            'PostgreSQLデータ シークエンスの値 dummy系は 0 から振る
            strSQL = "UPDATE tbl_wksryact SET ptid=0"
        Else
            'PostgreSQLデータ シークエンスの値 dummy系は 負の値から振る
            strSQL = "DELETE FROM tbl_wksryact"
        End If

        ' The picker text loses its slashes so it compares with sryymd as digits. Set_Data does
        ' the same conversion, so the delete covers exactly the range that was searched.
        strWhereSryDay = txtSday.Text.Replace("/", "")
        strWhereSryDay2 = txtEday.Text.Replace("/", "")
        strWhereGainyu = ""
        ' "外来" restricts to nyugaikbn '2' and "入院" to '1'. Any other combo text adds no class
        ' condition, which matches Set_Data's filter.
        If Me.cmbGainyu.Text = "外来" Then
            strWhereGainyu = " AND nyugaikbn='2'"
        ElseIf Me.cmbGainyu.Text = "入院" Then
            strWhereGainyu = " AND nyugaikbn='1'"
        End If

        ' BETWEEN includes both ends and compares text. Eight-digit year-month-day strings sort in
        ' date order, so the text comparison works as a day range.
        strWHERE = " WHERE sryymd between '" & strWhereSryDay & "' And '" & strWhereSryDay2 & "'" & strWhereGainyu

        ' As in the other deletes, a result above zero triggers a reload; otherwise a failure
        ' message is shown.
        intResult = Execute_QueryNpgSQL(strSQL & strWHERE, 0)

        If intResult > 0 Then
            intResult = Set_Data()
        Else
            MessageBox.Show("削除できません。", "異常終了", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End If

        Cursor.Current = Cursors.Default
    End Sub

    ''' <summary>
    ''' 剤削除
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub cmdDeleteZai_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDeleteZai.Click
        ' Deletes or detaches one drug group. The group is identified by the selected row's class,
        ' ptid, day and zainum. All grid rows of that group go together, whether they come from
        ' different srycd slots or different rennum values.
        Dim strSQL As String = ""
        Dim strWHERE As String = ""
        Dim strGroupBY As String = ""
        Dim intResult As Integer

        Dim strWWDay As String = ""
        Dim strWWCode As String = ""
        Dim strWWGainyu As String = ""
        Dim strWWGainyuName As String = ""
        Dim strWWZainum As String = ""
        Dim strWWPtID As String = ""

        Dim intRowIndex As Integer

        If Me.dgvData.Rows.Count = 0 Then
            MessageBox.Show("データを検索後、実行して下さい。", "選択削除", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Return
        End If

        '対象データ取得
        With Me.dgvData
            intRowIndex = .CurrentCellAddress.Y

            ' Unlike the patient delete, the day is used here, so slashes are stripped to match
            ' the stored sryymd digits.
            strWWDay = .Rows(intRowIndex).Cells(0).Value.ToString.Replace("/", "")
            strWWCode = .Rows(intRowIndex).Cells(1).Value.ToString

            If .Rows(intRowIndex).Cells(6).Value.ToString = "入院" Then
                strWWGainyu = "1" '入院
                strWWGainyuName = "入院"
            Else
                strWWGainyu = "2"
                strWWGainyuName = "外来"
            End If

            ' Cell 7 holds zainum as the text Set_Data trimmed from the reader. It is placed
            ' unquoted in the statement, so it must be numeric text.
            strWWZainum = .Rows(intRowIndex).Cells(7).Value.ToString

            strWWPtID = .Rows(intRowIndex).Cells(13).Value.ToString  'PtID取得
        End With

        If strPTID_Zero = "1" Then
            'PostgreSQLデータ シークエンスの値 dummy系は 0 から振る
            strSQL = "UPDATE tbl_wksryact SET ptid=0"
        Else
            'PostgreSQLデータ シークエンスの値 dummy系は 負の値から振る
            strSQL = "DELETE FROM tbl_wksryact"
        End If

        ' Example: an inpatient row with ptid 123, day digits D and zainum 4 gives " WHERE
        ' nyugaikbn='1' AND ptid=123 AND sryymd='D' AND  zainum=4".
        strWHERE = " WHERE nyugaikbn='" & strWWGainyu & "'" & _
                    " AND ptid=" & strWWPtID & _
                    " AND sryymd='" & strWWDay & "'" & _
                    " AND  zainum=" & strWWZainum

        intResult = Execute_QueryNpgSQL(strSQL & strWHERE, 0)

        If intResult > 0 Then
            intResult = Set_Data()
        Else
            MessageBox.Show("削除できません。", "異常終了", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End If

    End Sub

    Private Sub cmdName_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdName.Click
        ' The shared code is cleared before the search dialog opens. If the dialog closes without
        ' a choice, the value stays empty and no search runs.
        strNowORCAkanjyaCode = ""
        Dim frmSearch As New frmPatientSearchORCA
        frmSearch.ShowInTaskbar = False
        ' ShowDialog blocks until the dialog closes. Dispose is called afterwards because a form
        ' shown modally is not disposed when it closes.
        frmSearch.ShowDialog(Me)
        frmSearch.Dispose()

        '患者選択されていたら
        If strNowORCAkanjyaCode.Length > 0 Then
            '戻り用患者コードをテキストに設定
            Me.txtSCode.Text = strNowORCAkanjyaCode
            ' PerformClick runs cmdSearch_Click, so Set_Data reloads with the new patient code as
            ' its ptnum filter.
            cmdSearch.PerformClick()
        End If
    End Sub

    Private Sub cmdSearch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSearch.Click
        Dim intResult As Integer

        ' Set_Data also sets and resets the cursor itself. Its return value is ignored because it
        ' reports its own errors.
        Cursor.Current = Cursors.WaitCursor
        intResult = Set_Data()
        Cursor.Current = Cursors.Default
    End Sub

    Private Sub frmMain_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim intResult As Integer
        Dim strErr As String

        ' The order of steps matters. The pass dialog and command-line check come first, so the
        ' program can end before any connection opens. Settings load before the connection string
        ' is built. The connections are open before Set_KaData and any query runs. Set_Grid runs
        ' before any search, because Set_Data writes cells by index 0 to 13.
        Try

            '処理日時
            Me.txtSday.Value = Date.Today
            Me.txtEday.Value = Date.Today

            '簡易パスワード設定
            intFreeDay = 15
            strProductID1 = "S" 'Start
            strProductID2 = "4E6" 'End
            intPassHoushiki = 1
            strMemberHP = "http://www.vendor.example/pass/member_orca_claimdatamente.htm"

            ' The dialog's outcome reaches this form only through intUserComplet, which is checked
            ' below.
            Dim frmPass As New frmKaniPass
            frmPass.ShowInTaskbar = False
            frmPass.ShowDialog(Me)
            frmPass.Dispose()

            'コマンドラインにデバッグがあれば 簡易パス認証
            strErr = Get_CommandLine()
            ' If the trimmed command-line value equals the literal "Debug55", intUserComplet
            ' becomes 1, whatever the dialog set.
            If (strErr.Length > 0 AndAlso strErr.Trim = "Debug55") Then intUserComplet = 1

            ' End stops the application at once. With -1, no connection is opened, the form is
            ' never shown, and FormClosing is not raised.
            If intUserComplet = -1 Then End

            'フォーム位置
            FormPos_Get(Me)

            'ORCA情報取得
            intResult = Get_Sys_ORCA2()

            'オプション取得
            intResult = Get_Sys()

            ' A value of 0 adds a suffix to the title. Only a value of 1 enables cmdDeleteAll
            ' further down.
            If intUserComplet = 0 Then Text = Text & " - 試用中"

            'マニュアル参照ボタン
            mnuHelpManual.Enabled = File.Exists(Get_AppPath() & "\manual.pdf")

            'ORCA設定
            If strORCAIPAddress.Length = 0 Then
                MessageBox.Show("ORCAの接続設定を行って下さい。", "初回起動", MessageBoxButtons.OK, MessageBoxIcon.Information)
                frmORCASetting2_2.ShowDialog(Me)
            End If

            ' Two connections and two commands are built from the same string and both opened
            ' here. Other code reaches them through these shared globals.
            strNpgsqlConnection = Create_Connection_Npgsql()
            NpgsqlConn = New Npgsql.NpgsqlConnection(strNpgsqlConnection)
            NpgsqlConn2 = New Npgsql.NpgsqlConnection(strNpgsqlConnection)

            NpgsqlCmd = New Npgsql.NpgsqlCommand
            NpgsqlCmd2 = New Npgsql.NpgsqlCommand

            ' If Open throws, control jumps to the Catch. The form still appears, but without
            ' columns, because Set_Grid was never reached.
            NpgsqlConn.Open()
            NpgsqlConn2.Open()

            '科マスタ取得
            intResult = Set_KaData()

            '表示項目設定
            intResult = Set_Grid()

            '全削除
            Me.cmdDeleteAll.Enabled = (intUserComplet = 1)

        Catch ex As Exception
            ' Any startup failure is only reported; the form still opens with whatever state was
            ' reached.
            MessageBox.Show(ex.Message, "エラー発生", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try

    End Sub

    ''' <summary>
    ''' The saved position is read back by FormPos_Get during the next Load.
    ''' </summary>
    Private Sub frmMain_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        'フォーム位置保存
        FormPos_Save(Me)
    End Sub

    Private Sub mnuFileEnd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuFileEnd.Click
        Me.Close()
    End Sub

    Private Sub mnuHelpAbout_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuHelpAbout.Click
        '----------------------------------------------------
        'バージョン情報
        '----------------------------------------------------
        Dim cFrmA As New frmAbout
        ' Same modal pattern as elsewhere: show the dialog, block until it closes, then dispose
        ' the instance created here.
        cFrmA.ShowInTaskbar = False
        cFrmA.ShowDialog(Me)
        cFrmA.Dispose()
    End Sub

    ''' <summary>
    ''' Process.Start opens the PDF with its default handler. The path comes from Get_AppPath2,
    ''' while the enable check in Load uses Get_AppPath.
    ''' </summary>
    Private Sub mnuHelpManual_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuHelpManual.Click
        'マニュアルを開く
        System.Diagnostics.Process.Start(Get_AppPath2() & "\manual.pdf")
    End Sub

    Private Sub mnuHelpVerUp_Click(sender As System.Object, e As System.EventArgs) Handles mnuHelpVerUp.Click
        Dim intResult As Integer = 0

        ' strUpdateURL is a shared global that Auto_Update reads, so it is assigned right before
        ' the call.
        strUpdateURL = "http://www.vendor.example/update/ORCA_ClaimData_Mente.html"
        intResult = Auto_Update()
    End Sub

    Private Sub mnuToolOption_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuToolOption.Click
        Dim frmOpt As New frmOption

        frmOpt.ShowInTaskbar = False
        ' The options dialog may change shared settings; nothing is reloaded here after it closes.
        frmOpt.ShowDialog(Me)
        frmOpt.Dispose()
    End Sub

    Private Sub mnuToolORCASetting_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuToolORCASetting.Click
        Dim cFrmO As New frmORCASetting2_2

        cFrmO.ShowInTaskbar = False
        ' A fresh instance is created and disposed here, while Load uses the default instance of
        ' the same form.
        cFrmO.ShowDialog(Me)
        cFrmO.Dispose()
    End Sub

    ''' <summary>
    ''' 不整合の場合 対象行を削除する
    ''' </summary>
    ''' <param name="intWWRow">削除対象行</param>
    ''' <param name="strWWDay">診療日</param>
    ''' <param name="strWWCode">患者ID</param>
    ''' <param name="strWWKaCode">科</param>
    ''' <param name="strWWGainyu">外入</param>
    ''' <param name="strWWHoken">保険コンビ</param>
    ''' <param name="strWWZainum">剤番</param>
    ''' <returns>0:不整合 1:整合</returns>
    ''' <remarks></remarks>
    Private Function Delete_GridData(ByVal intWWRow As Integer, _
                                     ByVal strWWDay As String, _
                                     ByVal strWWCode As String, _
                                     ByVal strWWKaCode As String, _
                                     ByVal strWWGainyu As String, _
                                     ByVal strWWHoken As String, _
                                     ByVal strWWZainum As String) As Integer

        ' Compares six key cells of one grid row with the given values and removes the row only if
        ' all of them match, returning 1; otherwise it returns 0. The class code is first turned
        ' into display text, because cell 6 holds "入院" or "外来", not '1' or '2'.
        Dim strWWGainyuName As String
        Dim intRet As Integer = 0

        Try

            '外入
            If strWWGainyu = "1" Then
                ' Only '1' maps to "入院"; any other code maps to "外来", which mirrors how Set_Data
                ' labels the rows.
                strWWGainyuName = "入院"
            Else
                strWWGainyuName = "外来"
            End If

            With Me.dgvData
                '同じ行ならTrue
                If strWWDay = .Rows(intWWRow).Cells(0).Value.ToString.Replace("/", "") AndAlso _
                   strWWCode = .Rows(intWWRow).Cells(1).Value.ToString AndAlso _
                   strWWGainyuName = .Rows(intWWRow).Cells(6).Value.ToString AndAlso _
                   strWWKaCode = .Rows(intWWRow).Cells(9).Value.ToString AndAlso _
                   strWWHoken = .Rows(intWWRow).Cells(10).Value.ToString AndAlso _
                   strWWZainum = .Rows(intWWRow).Cells(7).Value.ToString Then

                    ' Removing a row shifts every later row up by one. A caller walking forward by
                    ' index must not advance after this returns 1.
                    .Rows.RemoveAt(intWWRow)

                    ' 1 is returned only when the row was actually removed.
                    intRet = 1
                End If

            End With

        Catch ex As Exception

        End Try

        Return intRet

    End Function

    ''' <summary>
    ''' データセット
    ''' </summary>
    ''' <remarks></remarks>
    Private Function Set_Data() As Integer
        ' Empties the grid and refills it from one joined query. Each tbl_wksryact record becomes
        ' one grid row per filled srycd_1 to srycd_5 slot. Returns 0 on success; -1 remains if
        ' anything throws.
        Dim intResult As Integer = -1
        Dim intRowsIndex As Integer = -1         'データグリッドのインデックス
        Dim intSubRowsIndex As Integer = GCom.CONST_ZERO   'データグリッドのインデックス セット内連番
        Dim intGridMax As Integer = GCom.CONST_ZERO        'データグリッドのMax件数
        Dim intRecsCnt As Integer = GCom.CONST_ZERO        '取得データの件数

        Dim strWWDay As String = ""
        Dim strWWCode As String = ""
        Dim strWWKaCode As String = ""
        Dim strWWGainyu As String = ""
        Dim strWWHoken As String = ""
        Dim strWWZainum As String = ""
        Dim strWWRennum As String = ""

        Dim strSQL As String = ""
        Dim strWhere As String = ""
        Dim strGroupBy As String = ""

        Dim strWhereSryDay As String = ""
        Dim strWhereSryDay2 As String = ""
        Dim strWhereGainyu As String = ""

        Dim strDay As String = ""
        Dim strCode As String = ""
        Dim strSex As String = ""
        Dim strBirth As String = ""
        Dim strKaCode As String = ""
        Dim strKaName As String = ""
        Dim strGainyu As String = ""
        Dim strGainyuName As String = ""
        Dim strZainum As String = ""
        Dim strRennum As String = ""
        Dim strHoken As String = ""
        Dim strWhereKanjyaCode As String = ""
        Dim strName As String = ""
        Dim strPtId As String = ""

        Dim srysuryo As Decimal = 0 '数量

        Try
            Cursor.Current = Cursors.WaitCursor

            ' These date and class filters are built the same way in cmdDeleteAll, so a full
            ' delete matches what this search listed.
            strWhereSryDay = txtSday.Text.Replace("/", "")
            strWhereSryDay2 = txtEday.Text.Replace("/", "")

            strWhereGainyu = ""
            If Me.cmbGainyu.Text = "外来" Then
                strWhereGainyu = " AND nyugaikbn='2'"
            ElseIf Me.cmbGainyu.Text = "入院" Then
                strWhereGainyu = " AND nyugaikbn='1'"
            End If

            strWhereKanjyaCode = ""
            If Me.txtSCode.Text.Length > 0 Then
                ' The entered code goes through Create_OrcaKanjyaCode, and single quotes are
                ' doubled before it is embedded. The filter matches ptnum, not ptid.
                strWhereKanjyaCode = " AND ptnum='" & Create_OrcaKanjyaCode(Me.txtSCode.Text).Replace("'", "''") & "'"
            End If

            ' The yukoedymd condition is on the tbl_tensu alias joined by srycd_1. Because it sits
            ' in the WHERE clause, it drops records whose srycd_1 has no tbl_tensu row with that
            ' value, even though the join is a LEFT JOIN. The other four aliases have no such
            ' condition.
            strWhere = " WHERE tbl_tensu.yukoedymd='99999999'" & _
                        " AND sryymd between '" & strWhereSryDay & "' And '" & _
                        strWhereSryDay2 & "'"

            ' tbl_wksryact.* supplies the columns read below: sryymd, nyugaikbn, zainum, rennum,
            ' sryka, hkncombi, and five groups of srycd, srysuryo, inputcoment and inputchi
            ' columns. name1 to name5 are the tbl_tensu names of the five codes, and DISTINCT
            ' removes duplicate result rows.
            strSQL = "SELECT DISTINCT tbl_ptnum.ptnum, tbl_ptinf.ptid, tbl_ptinf.kananame, tbl_ptinf.name" & _
                    ", tbl_ptinf.sex, tbl_ptinf.birthday, tbl_wksryact.*" & _
                    ", tbl_tensu.name AS name1" & _
                    ", tbl_tensu_1.name AS name2" & _
                    ", tbl_tensu_2.name AS name3" & _
                    ", tbl_tensu_3.name AS name4" & _
                    ", tbl_tensu_4.name AS name5" & _
                    " FROM (((((tbl_ptnum INNER JOIN (tbl_wksryact INNER JOIN" & _
                    " tbl_ptinf ON tbl_wksryact.ptid = tbl_ptinf.ptid)" & _
                    " ON tbl_ptnum.ptid = tbl_ptinf.ptid)" & _
                    " LEFT JOIN tbl_tensu ON tbl_wksryact.srycd_1 = tbl_tensu.srycd)" & _
                    " LEFT JOIN tbl_tensu AS tbl_tensu_1 ON tbl_wksryact.srycd_2 = tbl_tensu_1.srycd)" & _
                    " LEFT JOIN tbl_tensu AS tbl_tensu_2 ON tbl_wksryact.srycd_3 = tbl_tensu_2.srycd)" & _
                    " LEFT JOIN tbl_tensu AS tbl_tensu_3 ON tbl_wksryact.srycd_4 = tbl_tensu_3.srycd)" & _
                    " LEFT JOIN tbl_tensu AS tbl_tensu_4 ON tbl_wksryact.srycd_5 = tbl_tensu_4.srycd"

            Cursor.Current = Cursors.WaitCursor

            'グリッドをクリア
            With dgvData
                ' The grid is hidden while rows are removed one by one, so it does not repaint
                ' after each removal.
                .Visible = False

                If .Rows.Count > 0 Then
                    ' The loop bound is evaluated once, so the loop runs the starting row count
                    ' times and removes the current first row each time.
                    For intWWRowsIndex As Integer = 1 To .Rows.Count
                        .Rows.RemoveAt(0)
                    Next
                End If

                .Visible = True
            End With

            'データを取得
            intResult = Execute_QueryNpgSQL(strSQL & strWhere & strWhereGainyu & strWhereKanjyaCode & " ORDER BY kananame,ptnum,sryymd,zainum,rennum", 1)

            ' If there is no reader or no rows, the grid stays empty and the function still
            ' returns 0.
            If Not NpgsqlDataRdr Is Nothing AndAlso NpgsqlDataRdr.HasRows Then

                intRowsIndex = -1
                intSubRowsIndex = 0

                With dgvData
                    .Visible = False

                    'データグリッドにデータを取得
                    Do While NpgsqlDataRdr.Read
                        ' intRowsIndex always points at the last row added. It stays in step with
                        ' Rows.Add only because the grid was emptied first.
                        intRowsIndex = intRowsIndex + 1
                        .Rows.Add()

                        ' The stored day is converted for display; the delete handlers strip the
                        ' slashes to get back the stored digits.
                        strDay = Convert_ORCADate(NpgsqlDataRdr.Item("sryymd").ToString)        '診療日
                        .Rows(intRowsIndex).Cells(0).Value = strDay

                        strCode = NpgsqlDataRdr.Item("ptnum").ToString.Trim                     '患者番号
                        .Rows(intRowsIndex).Cells(1).Value = strCode

                        strName = NpgsqlDataRdr.Item("name").ToString.Trim                     '患者名
                        .Rows(intRowsIndex).Cells(2).Value = strName

                        ' Sex code "2" shows 女; any other value, including an empty one, shows 男.
                        strSex = "男"
                        If NpgsqlDataRdr.Item("sex").ToString = "2" Then strSex = "女"             '性別
                        .Rows(intRowsIndex).Cells(3).Value = strSex

                        strBirth = Convert_ORCADate_Wareki2(NpgsqlDataRdr.Item("birthday").ToString.Trim) '生年月日
                        .Rows(intRowsIndex).Cells(4).Value = strBirth

                        strKaCode = NpgsqlDataRdr.Item("sryka").ToString.Trim                   '科コード
                        ' The code is also kept in hidden cell 9, because Delete_GridData compares
                        ' codes, not the displayed name.
                        strKaName = Get_KaName(strKaCode)                                       '科名

                        .Rows(intRowsIndex).Cells(5).Value = strKaName

                        ' nyugaikbn '2' shows 外来 and any other value shows 入院. The delete handlers
                        ' map this text back to '1' or '2'.
                        If NpgsqlDataRdr.Item("nyugaikbn").ToString = "2" Then   '1:入院 2:外来
                            strGainyu = "外来"
                        Else
                            strGainyu = "入院"
                        End If

                        .Rows(intRowsIndex).Cells(6).Value = strGainyu          '外入

                        strZainum = NpgsqlDataRdr.Item("zainum").ToString.Trim  '剤番
                        .Rows(intRowsIndex).Cells(7).Value = strZainum

                        strRennum = NpgsqlDataRdr.Item("rennum").ToString.Trim  '連番
                        .Rows(intRowsIndex).Cells(8).Value = strRennum

                        .Rows(intRowsIndex).Cells(9).Value = strKaCode          '科コード保持

                        strHoken = NpgsqlDataRdr.Item("hkncombi").ToString.Trim '保険コンビ
                        .Rows(intRowsIndex).Cells(10).Value = strHoken

                        strPtId = NpgsqlDataRdr.Item("ptid").ToString.Trim      'PtID取得
                        ' Hidden cell 13 carries ptid, which all three delete statements use as
                        ' the patient key.
                        .Rows(intRowsIndex).Cells(13).Value = strPtId

                        '内容１
                        If NpgsqlDataRdr.Item("srycd_1").ToString.Trim.Length > 0 Then
                            ' The tbl_tensu name is shown only when it exists and all five manual
                            ' input fields are empty. Otherwise the comment and the four inputchi
                            ' values are joined, which yields an empty cell if they are empty as
                            ' well.
                            If NpgsqlDataRdr.Item("name1").ToString.Trim.Length > 0 AndAlso _
                                NpgsqlDataRdr.Item("inputcoment_1").ToString.Trim.Length = 0 AndAlso _
                                NpgsqlDataRdr.Item("inputchi1_1").ToString.Trim.Length = 0 AndAlso _
                                NpgsqlDataRdr.Item("inputchi1_2").ToString.Trim.Length = 0 AndAlso _
                                NpgsqlDataRdr.Item("inputchi1_3").ToString.Trim.Length = 0 AndAlso _
                                NpgsqlDataRdr.Item("inputchi1_4").ToString.Trim.Length = 0 Then

                                '診療内容
                                .Rows(intRowsIndex).Cells(11).Value = NpgsqlDataRdr.Item("name1").ToString.Trim
                            Else
                                .Rows(intRowsIndex).Cells(11).Value = NpgsqlDataRdr.Item("inputcoment_1").ToString.Trim & _
                                                                        NpgsqlDataRdr.Item("inputchi1_1").ToString.Trim & _
                                                                        NpgsqlDataRdr.Item("inputchi1_2").ToString.Trim & _
                                                                        NpgsqlDataRdr.Item("inputchi1_3").ToString.Trim & _
                                                                        NpgsqlDataRdr.Item("inputchi1_4").ToString.Trim
                            End If

                            '数量
                            srysuryo = CDec(NpgsqlDataRdr.Item("srysuryo_1"))
                            ' CDec throws on a null quantity, which lands in the Catch with the
                            ' grid partly filled. The format "#,0.00" shows 1234.5 as "1,234.50"
                            ' and 0 as "0.00".
                            .Rows(intRowsIndex).Cells(12).Value = srysuryo.ToString("#,0.00")
                        End If

                        '内容２
                        If NpgsqlDataRdr.Item("srycd_2").ToString.Trim.Length > 0 Then

                            ' Each extra slot gets its own row, so the index advances before any
                            ' cell is written.
                            intRowsIndex = intRowsIndex + 1
                            .Rows.Add()
                            intSubRowsIndex = intSubRowsIndex + 1

                            ' Every key cell of the record is copied, so whichever row is
                            ' selected, the delete handlers read the same day, ptid, class and
                            ' zainum.
                            .Rows(intRowsIndex).Cells(0).Value = strDay
                            .Rows(intRowsIndex).Cells(1).Value = strCode
                            .Rows(intRowsIndex).Cells(2).Value = strName
                            .Rows(intRowsIndex).Cells(3).Value = strSex
                            .Rows(intRowsIndex).Cells(4).Value = strBirth
                            .Rows(intRowsIndex).Cells(5).Value = strKaName
                            .Rows(intRowsIndex).Cells(6).Value = strGainyu
                            .Rows(intRowsIndex).Cells(7).Value = strZainum
                            .Rows(intRowsIndex).Cells(8).Value = strRennum
                            .Rows(intRowsIndex).Cells(9).Value = strKaCode
                            .Rows(intRowsIndex).Cells(10).Value = strHoken
                            .Rows(intRowsIndex).Cells(13).Value = strPtId             'PtID取得

                            '診療内容
                            If NpgsqlDataRdr.Item("name2").ToString.Trim.Length > 0 AndAlso _
                                NpgsqlDataRdr.Item("inputcoment_2").ToString.Trim.Length = 0 AndAlso _
                                NpgsqlDataRdr.Item("inputchi2_1").ToString.Trim.Length = 0 AndAlso _
                                NpgsqlDataRdr.Item("inputchi2_2").ToString.Trim.Length = 0 AndAlso _
                                NpgsqlDataRdr.Item("inputchi2_3").ToString.Trim.Length = 0 AndAlso _
                                NpgsqlDataRdr.Item("inputchi2_4").ToString.Trim.Length = 0 Then

                                .Rows(intRowsIndex).Cells(11).Value = NpgsqlDataRdr.Item("name2").ToString.Trim
                            Else
                                .Rows(intRowsIndex).Cells(11).Value = NpgsqlDataRdr.Item("inputcoment_2").ToString.Trim & _
                                                                        NpgsqlDataRdr.Item("inputchi2_1").ToString.Trim & _
                                                                        NpgsqlDataRdr.Item("inputchi2_2").ToString.Trim & _
                                                                        NpgsqlDataRdr.Item("inputchi2_3").ToString.Trim & _
                                                                        NpgsqlDataRdr.Item("inputchi2_4").ToString.Trim
                            End If

                            '数量
                            srysuryo = CDec(NpgsqlDataRdr.Item("srysuryo_2"))
                            ' The quantity format matches slot 1, so the column lines up on the
                            ' decimal point.
                            .Rows(intRowsIndex).Cells(12).Value = srysuryo.ToString("#,0.00")

                        End If

                        '内容３
                        If NpgsqlDataRdr.Item("srycd_3").ToString.Trim.Length > 0 Then

                            ' Slot 3 follows the same pattern; a row is added only when srycd_3 is
                            ' not blank after trimming.
                            intRowsIndex = intRowsIndex + 1
                            .Rows.Add()
                            intSubRowsIndex = intSubRowsIndex + 1

                            .Rows(intRowsIndex).Cells(0).Value = strDay
                            .Rows(intRowsIndex).Cells(1).Value = strCode
                            .Rows(intRowsIndex).Cells(2).Value = strName
                            .Rows(intRowsIndex).Cells(3).Value = strSex
                            .Rows(intRowsIndex).Cells(4).Value = strBirth
                            .Rows(intRowsIndex).Cells(5).Value = strKaName
                            .Rows(intRowsIndex).Cells(6).Value = strGainyu
                            .Rows(intRowsIndex).Cells(7).Value = strZainum
                            .Rows(intRowsIndex).Cells(8).Value = strRennum
                            .Rows(intRowsIndex).Cells(9).Value = strKaCode
                            .Rows(intRowsIndex).Cells(10).Value = strHoken
                            .Rows(intRowsIndex).Cells(13).Value = strPtId             'PtID取得

                            '診療内容
                            If NpgsqlDataRdr.Item("name3").ToString.Trim.Length > 0 AndAlso _
                                NpgsqlDataRdr.Item("inputcoment_3").ToString.Trim.Length = 0 AndAlso _
                                NpgsqlDataRdr.Item("inputchi3_1").ToString.Trim.Length = 0 AndAlso _
                                NpgsqlDataRdr.Item("inputchi3_2").ToString.Trim.Length = 0 AndAlso _
                                NpgsqlDataRdr.Item("inputchi3_3").ToString.Trim.Length = 0 AndAlso _
                                NpgsqlDataRdr.Item("inputchi3_4").ToString.Trim.Length = 0 Then

                                .Rows(intRowsIndex).Cells(11).Value = NpgsqlDataRdr.Item("name3").ToString.Trim
                            Else
                                .Rows(intRowsIndex).Cells(11).Value = NpgsqlDataRdr.Item("inputcoment_3").ToString.Trim & _
                                                                        NpgsqlDataRdr.Item("inputchi3_1").ToString.Trim & _
                                                                        NpgsqlDataRdr.Item("inputchi3_2").ToString.Trim & _
                                                                        NpgsqlDataRdr.Item("inputchi3_3").ToString.Trim & _
                                                                        NpgsqlDataRdr.Item("inputchi3_4").ToString.Trim
                            End If

                            '数量
                            srysuryo = CDec(NpgsqlDataRdr.Item("srysuryo_3"))
                            .Rows(intRowsIndex).Cells(12).Value = srysuryo.ToString("#,0.00")

                        End If

                        '内容４
                        If NpgsqlDataRdr.Item("srycd_4").ToString.Trim.Length > 0 Then

                            ' Slot 4 repeats the pattern with name4, the fourth input group and
                            ' srysuryo_4.
                            intRowsIndex = intRowsIndex + 1
                            .Rows.Add()
                            intSubRowsIndex = intSubRowsIndex + 1

                            .Rows(intRowsIndex).Cells(0).Value = strDay
                            .Rows(intRowsIndex).Cells(1).Value = strCode
                            .Rows(intRowsIndex).Cells(2).Value = strName
                            .Rows(intRowsIndex).Cells(3).Value = strSex
                            .Rows(intRowsIndex).Cells(4).Value = strBirth
                            .Rows(intRowsIndex).Cells(5).Value = strKaName
                            .Rows(intRowsIndex).Cells(6).Value = strGainyu
                            .Rows(intRowsIndex).Cells(7).Value = strZainum
                            .Rows(intRowsIndex).Cells(8).Value = strRennum
                            .Rows(intRowsIndex).Cells(9).Value = strKaCode
                            .Rows(intRowsIndex).Cells(10).Value = strHoken
                            .Rows(intRowsIndex).Cells(13).Value = strPtId             'PtID取得

                            '診療内容
                            If NpgsqlDataRdr.Item("name4").ToString.Trim.Length > 0 AndAlso _
                                NpgsqlDataRdr.Item("inputcoment_4").ToString.Trim.Length = 0 AndAlso _
                                NpgsqlDataRdr.Item("inputchi4_1").ToString.Trim.Length = 0 AndAlso _
                                NpgsqlDataRdr.Item("inputchi4_2").ToString.Trim.Length = 0 AndAlso _
                                NpgsqlDataRdr.Item("inputchi4_3").ToString.Trim.Length = 0 AndAlso _
                                NpgsqlDataRdr.Item("inputchi4_4").ToString.Trim.Length = 0 Then

                                .Rows(intRowsIndex).Cells(11).Value = NpgsqlDataRdr.Item("name4").ToString.Trim
                            Else
                                .Rows(intRowsIndex).Cells(11).Value = NpgsqlDataRdr.Item("inputcoment_4").ToString.Trim & _
                                                                        NpgsqlDataRdr.Item("inputchi4_1").ToString.Trim & _
                                                                        NpgsqlDataRdr.Item("inputchi4_2").ToString.Trim & _
                                                                        NpgsqlDataRdr.Item("inputchi4_3").ToString.Trim & _
                                                                        NpgsqlDataRdr.Item("inputchi4_4").ToString.Trim
                            End If

                            '数量
                            srysuryo = CDec(NpgsqlDataRdr.Item("srysuryo_4"))
                            .Rows(intRowsIndex).Cells(12).Value = srysuryo.ToString("#,0.00")

                        End If

                        '内容５
                        If NpgsqlDataRdr.Item("srycd_5").ToString.Trim.Length > 0 Then

                            ' Slot 5 is the last; a record can produce at most five grid rows.
                            intRowsIndex = intRowsIndex + 1
                            .Rows.Add()
                            intSubRowsIndex = intSubRowsIndex + 1

                            .Rows(intRowsIndex).Cells(0).Value = strDay
                            .Rows(intRowsIndex).Cells(1).Value = strCode
                            .Rows(intRowsIndex).Cells(2).Value = strName
                            .Rows(intRowsIndex).Cells(3).Value = strSex
                            .Rows(intRowsIndex).Cells(4).Value = strBirth
                            .Rows(intRowsIndex).Cells(5).Value = strKaName
                            .Rows(intRowsIndex).Cells(6).Value = strGainyu
                            .Rows(intRowsIndex).Cells(7).Value = strZainum

                            .Rows(intRowsIndex).Cells(8).Value = strRennum

                            .Rows(intRowsIndex).Cells(9).Value = strKaCode
                            .Rows(intRowsIndex).Cells(10).Value = strHoken
                            .Rows(intRowsIndex).Cells(13).Value = strPtId             'PtID取得

                            '診療内容
                            If NpgsqlDataRdr.Item("name5").ToString.Trim.Length > 0 AndAlso _
                                NpgsqlDataRdr.Item("inputcoment_5").ToString.Trim.Length = 0 AndAlso _
                                NpgsqlDataRdr.Item("inputchi5_1").ToString.Trim.Length = 0 AndAlso _
                                NpgsqlDataRdr.Item("inputchi5_2").ToString.Trim.Length = 0 AndAlso _
                                NpgsqlDataRdr.Item("inputchi5_3").ToString.Trim.Length = 0 AndAlso _
                                NpgsqlDataRdr.Item("inputchi5_4").ToString.Trim.Length = 0 Then

                                .Rows(intRowsIndex).Cells(11).Value = NpgsqlDataRdr.Item("name5").ToString.Trim
                            Else
                                .Rows(intRowsIndex).Cells(11).Value = NpgsqlDataRdr.Item("inputcoment_5").ToString.Trim & _
                                                                        NpgsqlDataRdr.Item("inputchi5_1").ToString.Trim & _
                                                                        NpgsqlDataRdr.Item("inputchi5_2").ToString.Trim & _
                                                                        NpgsqlDataRdr.Item("inputchi5_3").ToString.Trim & _
                                                                        NpgsqlDataRdr.Item("inputchi5_4").ToString.Trim
                            End If

                            '数量
                            srysuryo = CDec(NpgsqlDataRdr.Item("srysuryo_5"))
                            .Rows(intRowsIndex).Cells(12).Value = srysuryo.ToString("#,0.00")

                        End If

                        intSubRowsIndex = intSubRowsIndex + 1

                        ' DoEvents lets the window handle messages during a long load, so user
                        ' input can also run before the loop finishes.
                        Application.DoEvents()
                    Loop

                    .Visible = True

                End With

                ' The shared reader is closed after the last row so the connection can run the
                ' next command.
                NpgsqlDataRdr.Close()
            End If

            intResult = 0

        Catch ex As Exception

            ' The grid may have been hidden mid-load, so it is shown again. intResult stays -1.
            dgvData.Visible = True

            Cursor.Current = Cursors.Default
            MessageBox.Show(ex.Message, "エラー発生", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

        End Try

        Cursor.Current = Cursors.Default
        Return intResult

    End Function

    ''' <summary>
    ''' グリッドの初期設定を行う
    ''' </summary>
    ''' <remarks></remarks>
    Private Function Set_Grid() As Integer
        ' Adds 14 columns in a fixed order. Every other method here reads or writes cells by these
        ' indexes, so any reordering must also be made in Set_Data, Delete_GridData and the delete
        ' handlers. Columns 9, 10 and 13 are hidden key columns.
        Dim intRet As Integer = 0

        Cursor.Current = Cursors.WaitCursor
        Try
            With dgvData

                ' The grid stays hidden while columns are added and is shown again only after all
                ' settings are applied.
                .Visible = False

                '表示行高さ
                .RowTemplate.Height = 30

                .RowHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter

                '列追加
                .Columns.Add("column1", "診療日")
                .Columns(0).HeaderText = "診療日"
                .Columns(0).Width = 90
                .Columns(0).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft

                .Columns.Add("column2", "患者番号")
                .Columns(1).HeaderText = "患者番号"
                .Columns(1).Width = 80
                .Columns(1).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft

                .Columns.Add("column3", "患者名")
                .Columns(2).HeaderText = "患者名"
                .Columns(2).Width = 160
                .Columns(2).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft

                .Columns.Add("column4", "性別")
                ' Columns.Add has already set the header text. Setting it again changes something
                ' only here, where the header is shortened to 性.
                .Columns(3).HeaderText = "性"
                .Columns(3).Width = 30
                .Columns(3).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft

                .Columns.Add("column5", "生年月日")
                .Columns(4).HeaderText = "生年月日"
                .Columns(4).Width = 90
                .Columns(4).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft


                .Columns.Add("column6", "診療科")
                .Columns(5).HeaderText = "診療科"
                .Columns(5).Width = 90
                .Columns(5).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft

                .Columns.Add("column7", "外入")
                .Columns(6).HeaderText = "外入"
                .Columns(6).Width = 45
                .Columns(6).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft

                .Columns.Add("column8", "剤番")
                .Columns(7).HeaderText = "剤番"
                .Columns(7).Width = 45
                .Columns(7).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft

                .Columns.Add("column9", "連番")
                .Columns(8).HeaderText = "連番"
                .Columns(8).Width = 45
                .Columns(8).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft

                '非表示
                .Columns.Add("column10", "科コード")
                .Columns(9).HeaderText = "科コード"
                ' Hidden cell 9 holds the department code, which Delete_GridData compares.
                .Columns(9).Visible = False
                .Columns(9).Width = 60
                .Columns(9).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft

                .Columns.Add("column11", "保険コンビ")
                .Columns(10).HeaderText = "保険コンビ"
                ' Hidden cell 10 holds hkncombi, which Delete_GridData compares.
                .Columns(10).Visible = False
                .Columns(10).Width = 60
                .Columns(10).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft

                .Columns.Add("column12", "診療内容")
                .Columns(11).HeaderText = "診療内容"
                .Columns(11).Width = 200
                .Columns(11).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft

                .Columns.Add("column13", "数量")
                .Columns(12).HeaderText = "数量"
                .Columns(12).Width = 60
                .Columns(12).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

                .Columns.Add("column14", "患者ID")
                .Columns(13).HeaderText = "患者ID"
                ' Hidden cell 13 holds ptid, the patient key of every delete statement.
                .Columns(13).Visible = False
                .Columns(13).Width = 60
                .Columns(13).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft

            End With

            'NOT_SORTABLE
            Dim column As DataGridViewColumn
            ' Sorting is turned off so the query's ORDER BY stays in place and a record's slot
            ' rows stay next to each other.
            For Each column In dgvData.Columns
                column.SortMode = DataGridViewColumnSortMode.NotSortable
            Next

            '選択時の表示 行
            dgvData.SelectionMode = DataGridViewSelectionMode.FullRowSelect

            dgvData.Visible = True

            intRet = 0

        Catch ex As Exception
            MessageBox.Show(ex.Message, "エラー発生", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            ' -1 signals failure; Load does not check the value.
            intRet = -1

        End Try

        Return intRet

    End Function

End Class
