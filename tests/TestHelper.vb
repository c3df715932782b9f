Imports Npgsql

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' テスト共通：代用データベース、INIファイル、画面操作（モーダル画面とメッセージボックスへの応答）
''' </summary>
Module TestHelper

    ''' <summary>
    ''' The port comes from ORCA_DB_PORT, or 55432 when that is unset. Both the helper connection
    ''' string and the INI written by Reset use it.
    ''' </summary>
    Public ReadOnly strDbPort As String = If(Environment.GetEnvironmentVariable("ORCA_DB_PORT"), "55432")
    ''' <summary>
    ''' This connection string is only for test setup and checks, apart from the program's own
    ''' NpgsqlConn.
    ''' </summary>
    Private ReadOnly strDbConnection As String = "Host=127.0.0.1;Port=" & strDbPort & ";Database=orca;Username=orca;Password=orca"

    ''' <summary>表示されたメッセージ（キャプション|本文）</summary>
    Public lstMessages As New List(Of String)
    ''' <summary>メッセージボックスへの応答（空なら OK）</summary>
    Public queAnswers As New Queue(Of DialogResult)
    ''' <summary>メッセージボックス以外のモーダル画面を順に操作する</summary>
    Public queHandlers As New Queue(Of Action(Of Form))

    ''' <summary>
    ''' A modal form stays on top over many ticks, so remembering the last one handled keeps it from
    ''' being answered twice.
    ''' </summary>
    Private objLastHandled As Form

    ''' <summary>
    ''' The INI sits next to the executable. Reset writes it and one test deletes it.
    ''' </summary>
    Public Function IniFile() As String
        Return IO.Path.Combine(Application.StartupPath, "ORCAClaimDataMente.ini")
    End Function

    ''' <summary>
    ''' Each call opens its own connection. One call may run several statements separated by
    ''' semicolons, as AddPatient does.
    ''' </summary>
    Public Sub Exec(ByVal strSQL As String)
        Using objConn As New NpgsqlConnection(strDbConnection)
            objConn.Open()
            Using objCmd As New NpgsqlCommand(strSQL, objConn)
                objCmd.ExecuteNonQuery()
            End Using
        End Using
    End Sub

    ''' <summary>
    ''' Returns the first column of the first row as text; Convert.ToString turns Nothing or DBNull
    ''' into "".
    ''' </summary>
    Public Function Scalar(ByVal strSQL As String) As String
        Using objConn As New NpgsqlConnection(strDbConnection)
            objConn.Open()
            Using objCmd As New NpgsqlCommand(strSQL, objConn)
                Return Convert.ToString(objCmd.ExecuteScalar())
            End Using
        End Using
    End Function

    ''' <summary>
    ''' 初回起動（試用）の状態：作業データなし、接続設定を書いたINI
    ''' </summary>
    Public Sub Reset(Optional ByVal strPort As String = Nothing)
        ' Empties the four tables the tests fill, so each test starts with no patients or work
        ' data.
        Exec("TRUNCATE tbl_ptnum, tbl_ptinf, tbl_tensu, tbl_wksryact")
        ' The file uses LF line ends. strPort replaces only the port, e.g. Reset("1").
        IO.File.WriteAllText(IniFile(), "[ORCA]" & vbLf & "IPAddress=127.0.0.1" & vbLf & "Port=" & If(strPort, strDbPort) & vbLf & _
                             "DBName=orca" & vbLf & "User=orca" & vbLf & "PassWord=orca" & vbLf & "KanjyaKeta=5" & vbLf)
        ' Clears the stored user number so every test starts from the same registration state.
        Put_UserNumber("")
        strPTID_Zero = "0"
        lstMessages.Clear()
        queAnswers.Clear()
        queHandlers.Clear()
    End Sub

    ''' <summary>
    ''' 患者と中途終了データ（srycd_1 の点数マスタ込み）を入れる
    ''' </summary>
    Public Sub AddPatient(ByVal intPtId As Integer, ByVal strPtNum As String, ByVal strKana As String, ByVal strName As String)
        ' Both rows share the id. Sex and birth date are the same fixed values for every patient.
        Exec(String.Format("INSERT INTO tbl_ptnum VALUES ({0}, '{1}'); INSERT INTO tbl_ptinf VALUES ({0}, '{2}', '{3}', '1', '19800102')", intPtId, strPtNum, strKana, strName))
    End Sub

    Public Sub AddWork(ByVal intPtId As Integer, ByVal strDay As String, ByVal strNyugai As String, ByVal intZai As Integer)
        ' ON CONFLICT DO NOTHING lets every call insert the shared 112007410 price row again
        ' without a unique-key error.
        Exec(String.Format("INSERT INTO tbl_tensu VALUES ('112007410', '99999999', '再診料') ON CONFLICT DO NOTHING;" & _
                           "INSERT INTO tbl_wksryact (ptid, sryymd, nyugaikbn, sryka, zainum, srycd_1, srysuryo_1) VALUES ({0}, '{1}', '{2}', '01', {3}, '112007410', 1)", _
                           intPtId, strDay, strNyugai, intZai))
    End Sub

    ''' <summary>
    ''' 画面操作を専用スレッドで行う（モーダル画面はタイマーで応答する）
    ''' </summary>
    Public Sub RunUI(ByVal objAction As Action)
        ' An exception on the UI thread is kept here and rethrown on the test thread, wrapped with
        ' the same message.
        Dim objError As Exception = Nothing
        Dim objThread As New Threading.Thread(
            Sub()
                ' Uses the ja-JP culture so date and number formatting on this thread is Japanese.
                Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("ja-JP")
                ' This Windows Forms timer ticks through this thread's message loop, which
                ' ShowDialog, message boxes and DoEvents keep pumping, so it fires while a modal
                ' window blocks the test.
                Dim objTimer As New Timer With {.Interval = 100}
                AddHandler objTimer.Tick, AddressOf Timer_Tick
                objTimer.Start()
                Try
                    objAction()
                Catch ex As Exception
                    objError = ex
                Finally
                    objTimer.Stop()
                    ' Copies the list first, because closing forms changes OpenForms during the
                    ' loop.
                    For Each objForm As Form In Application.OpenForms.Cast(Of Form).ToList()
                        objForm.Close()
                    Next
                    ' Closes the program's shared connections so the next test starts unconnected.
                    If NpgsqlConn IsNot Nothing Then NpgsqlConn.Close()
                    If NpgsqlConn2 IsNot Nothing Then NpgsqlConn2.Close()
                End Try
            End Sub)
        ' Windows Forms needs a single-threaded apartment.
        objThread.SetApartmentState(Threading.ApartmentState.STA)
        objThread.Start()
        ' Waits at most 120 seconds. On timeout the UI thread is left running and the test fails.
        If Not objThread.Join(120000) Then Throw New TimeoutException("画面操作が終わりません")
        If objError IsNot Nothing Then Throw New Exception(objError.Message, objError)
    End Sub

    Private Sub Timer_Tick(ByVal sender As Object, ByVal e As EventArgs)
        If Application.OpenForms.Count = 0 Then Return
        ' The last entry in OpenForms, the most recently opened form, is taken as the one on top.
        Dim objTop As Form = Application.OpenForms(Application.OpenForms.Count - 1)
        If Not objTop.Modal OrElse Not objTop.Visible OrElse objTop Is objLastHandled Then Return
        objLastHandled = objTop

        ' Message boxes appear as a form of this type. Its text is read by reflection from the
        ' private field msgbox_text and recorded as caption|text.
        If objTop.GetType().Name = "MessageBoxForm" Then
            Dim objText = objTop.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
            lstMessages.Add(objTop.Text & "|" & CStr(objText.GetValue(objTop)))
            ' Setting DialogResult closes the modal box and hands that result to the code that
            ' opened it.
            objTop.DialogResult = If(queAnswers.Count > 0, queAnswers.Dequeue(), DialogResult.OK)
        ElseIf queHandlers.Count > 0 Then
            'タイマーの外で操作する（操作中に出るメッセージにも応答できるように）
            Dim objHandler = queHandlers.Dequeue()
            ' objTop is captured, so the handler acts on this form even if another one opens
            ' first.
            objTop.BeginInvoke(Sub() objHandler(objTop))
        Else
            ' An unexpected modal window is recorded and closed so the test does not hang, and the
            ' lstMessages assertions then fail.
            lstMessages.Add("想定外の画面|" & objTop.GetType().Name)
            objTop.Close()
        End If
    End Sub

    ''' <summary>
    ''' プログラムを利用者と同じく起動する：試用画面で「試用」を押し（objPassHandler があればそれで操作し）、メイン画面を表示する
    ''' </summary>
    Public Function StartMain(Optional ByVal objPassHandler As Action(Of Form) = Nothing) As frmMain
        ' The handler must be queued before Show, because showing frmMain opens the trial form.
        queHandlers.Enqueue(If(objPassHandler, New Action(Of Form)(Sub(f) DirectCast(f, frmKaniPass).cmdTrial.PerformClick())))
        Dim objMain As New frmMain
        objMain.Show()
        ' Processes pending window messages before handing the form back.
        Application.DoEvents()
        Return objMain
    End Function

    ''' <summary>
    ''' 検索条件を入れて検索ボタンを押す
    ''' </summary>
    Public Sub Search(ByVal objMain As frmMain, ByVal strFrom As String, ByVal strTo As String, _
                      Optional ByVal strGainyu As String = "", Optional ByVal strCode As String = "")
        ' Both dates must be in yyyyMMdd form; ParseExact throws otherwise.
        objMain.txtSday.Value = Date.ParseExact(strFrom, "yyyyMMdd", Nothing)
        objMain.txtEday.Value = Date.ParseExact(strTo, "yyyyMMdd", Nothing)
        objMain.cmbGainyu.Text = strGainyu
        objMain.txtSCode.Text = strCode
        objMain.cmdSearch.PerformClick()
    End Sub

    ''' <summary>
    ''' グリッドの列の値を行ごとに「|」でつなぐ
    ''' </summary>
    Public Function GridRows(ByVal objMain As frmMain, ByVal ParamArray intCols() As Integer) As List(Of String)
        ' Gives one string per row: GridRows(objMain, 1) gives e.g. {"00002"}, and columns 0 and 1
        ' would give "a|b". Empty cells become "".
        Return objMain.dgvData.Rows.Cast(Of DataGridViewRow).Select(
            Function(r) String.Join("|", intCols.Select(Function(c) Convert.ToString(r.Cells(c).Value)))).ToList()
    End Function

End Module
