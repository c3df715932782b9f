Imports Npgsql

''' <summary>
''' 患者検索画面（氏名・カナの前方一致）
''' 選択した患者番号を strNowORCAkanjyaCode に返す
''' </summary>
Public Class frmPatientSearchORCA

    Private Sub cmdSearch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSearch.Click
        Dim strSQL As String
        Dim intResult As Integer

        Cursor.Current = Cursors.WaitCursor
        ' Clearing first lets a failed or empty search end with zero rows, which shows the
        ' no-match message below.
        Me.dgvPatient.Rows.Clear()

        ' One parameter matches both the name and the kana name. Rows are ordered by kana, then by
        ' patient number.
        strSQL = "SELECT tbl_ptnum.ptnum, tbl_ptinf.name, tbl_ptinf.kananame, tbl_ptinf.sex, tbl_ptinf.birthday" & _
                 " FROM tbl_ptnum INNER JOIN tbl_ptinf ON tbl_ptnum.ptid = tbl_ptinf.ptid" & _
                 " WHERE tbl_ptinf.name LIKE @name OR tbl_ptinf.kananame LIKE @name" & _
                 " ORDER BY tbl_ptinf.kananame, tbl_ptnum.ptnum"

        ' The appended "%" makes a prefix match, so empty input becomes "%" and lists every
        ' patient. Any % or _ the user types also acts as a LIKE wildcard.
        intResult = Execute_QueryNpgSQL(strSQL, 1, New NpgsqlParameter("name", Me.txtName.Text.Trim & "%"))

        If intResult = 0 Then
            ' This reader was opened by Execute_QueryNpgSQL in mode 1 on NpgsqlConn.
            Do While NpgsqlDataRdr.Read()
                ' Column 0 holds the trimmed patient number, which cmdOK_Click returns. Sex "2"
                ' shows as 女 and any other value as 男.
                Me.dgvPatient.Rows.Add(NpgsqlDataRdr("ptnum").ToString.Trim, _
                                       NpgsqlDataRdr("name").ToString.Trim, _
                                       NpgsqlDataRdr("kananame").ToString.Trim, _
                                       If(NpgsqlDataRdr("sex").ToString = "2", "女", "男"), _
                                       Convert_ORCADate_Wareki2(NpgsqlDataRdr("birthday").ToString.Trim))
            Loop
            ' The reader is closed here. On -1, the error was already shown and the grid stays
            ' empty, so the no-match message follows as well.
            NpgsqlDataRdr.Close()
        End If

        Cursor.Current = Cursors.Default

        If Me.dgvPatient.Rows.Count = 0 Then
            MessageBox.Show("該当する患者がいません。", "患者検索", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
    End Sub

    ''' <summary>
    ''' 選択ボタン・ダブルクリック 選択した患者番号を返す
    ''' </summary>
    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click, dgvPatient.CellDoubleClick
        If Me.dgvPatient.CurrentRow Is Nothing Then Return

        ' The caller reads strNowORCAkanjyaCode after getting DialogResult.OK.
        strNowORCAkanjyaCode = Me.dgvPatient.CurrentRow.Cells(0).Value.ToString
        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub

End Class
