Imports Npgsql

''' <summary>
''' ORCA（PostgreSQL）への接続設定・接続・変換
''' </summary>
Module basORCA

    'ORCA接続設定
    Public strORCAIPAddress As String = ""
    Public strORCAPort As String = "5432"
    Public strORCADBName As String = "orca"
    Public strORCAUser As String = "orca"
    Public strORCAPassWord As String = ""
    ''' <summary>
    ''' Create_OrcaKanjyaCode pads patient numbers on the left with zeros up to this many digits.
    ''' </summary>
    Public intORCAKanjyaKeta As Integer = 5      '患者番号桁数

    'PostgreSQL接続
    Public strNpgsqlConnection As String = ""
    ''' <summary>
    ''' NpgsqlConn and NpgsqlCmd serve searches (mode 1), and NpgsqlConn2 and NpgsqlCmd2 serve
    ''' updates. Execute_QueryNpgSQL only assigns them, so other code must create them and open the
    ''' connections before any call.
    ''' </summary>
    Public NpgsqlConn As NpgsqlConnection
    Public NpgsqlConn2 As NpgsqlConnection
    Public NpgsqlCmd As NpgsqlCommand
    Public NpgsqlCmd2 As NpgsqlCommand
    ''' <summary>
    ''' This is the single shared reader. A search leaves it open for the caller to read, and the
    ''' next Execute_QueryNpgSQL call closes it.
    ''' </summary>
    Public NpgsqlDataRdr As NpgsqlDataReader

    Private Const PROF_SECTION As String = "ORCA"

    ''' <summary>
    ''' 設定INIファイル名を返す
    ''' </summary>
    Private Function Get_IniFileName() As String
        ' The ini file sits beside the program and is named after the executable, for example
        ' <startup folder>\<exe name>.ini.
        Dim sFileName As String = Application.StartupPath

        If Not sFileName.EndsWith("\") Then
            sFileName = sFileName & "\"
        End If

        Return sFileName & Get_AppExeName2() & ".ini"
    End Function

    ''' <summary>
    ''' ORCA接続設定をINIファイルから読み込む
    ''' </summary>
    Public Function Get_Sys_ORCA2() As Integer

        Dim Ret As Integer
        Dim sFileName As String = Get_IniFileName()

        Dim strBuffer As New System.Text.StringBuilder()
        ' A capacity of 256 lets each value read back hold at most 255 characters, because one
        ' character is kept for the terminator.
        strBuffer.Capacity = 256 'バッファの長さを指定

        ' Ret is not checked. The one builder is reused, and each call replaces its contents
        ' before the next ToString.
        Ret = GetPrivateProfileString(PROF_SECTION, "IPAddress", "", strBuffer, strBuffer.Capacity, sFileName)
        strORCAIPAddress = strBuffer.ToString()
        Ret = GetPrivateProfileString(PROF_SECTION, "Port", "5432", strBuffer, strBuffer.Capacity, sFileName)
        strORCAPort = strBuffer.ToString()
        Ret = GetPrivateProfileString(PROF_SECTION, "DBName", "orca", strBuffer, strBuffer.Capacity, sFileName)
        strORCADBName = strBuffer.ToString()
        Ret = GetPrivateProfileString(PROF_SECTION, "User", "orca", strBuffer, strBuffer.Capacity, sFileName)
        strORCAUser = strBuffer.ToString()
        Ret = GetPrivateProfileString(PROF_SECTION, "PassWord", "", strBuffer, strBuffer.Capacity, sFileName)
        strORCAPassWord = strBuffer.ToString()
        ' The digit count is stored as decimal text by Put_Sys_ORCA2 and read back as an integer
        ' here.
        intORCAKanjyaKeta = GetPrivateProfileInt(PROF_SECTION, "KanjyaKeta", 5, sFileName)

        ' Always returns 0, even when the file or a key is missing.
        Return 0

    End Function

    ''' <summary>
    ''' ORCA接続設定をINIファイルに書き込む
    ''' </summary>
    Public Function Put_Sys_ORCA2() As Integer

        Dim sFileName As String = Get_IniFileName()

        WritePrivateProfileString(PROF_SECTION, "IPAddress", strORCAIPAddress, sFileName)
        WritePrivateProfileString(PROF_SECTION, "Port", strORCAPort, sFileName)
        WritePrivateProfileString(PROF_SECTION, "DBName", strORCADBName, sFileName)
        WritePrivateProfileString(PROF_SECTION, "User", strORCAUser, sFileName)
        WritePrivateProfileString(PROF_SECTION, "PassWord", strORCAPassWord, sFileName)
        ' CStr turns the digit count into text, for example 5 into "5", so that
        ' GetPrivateProfileInt can read it.
        WritePrivateProfileString(PROF_SECTION, "KanjyaKeta", CStr(intORCAKanjyaKeta), sFileName)

        Return 0

    End Function

    ''' <summary>
    ''' ORCA接続設定から接続文字列を作成する
    ''' </summary>
    Public Function Create_Connection_Npgsql() As String
        Dim objBuilder As New NpgsqlConnectionStringBuilder()

        objBuilder.Host = strORCAIPAddress
        ' Val reads leading digits only: "5432" gives 5432, "54a" gives 54, and "" or "abc" gives
        ' 0.
        objBuilder.Port = CInt(Val(strORCAPort))
        objBuilder.Database = strORCADBName
        objBuilder.Username = strORCAUser
        objBuilder.Password = strORCAPassWord

        Return objBuilder.ConnectionString
    End Function

    ''' <summary>
    ''' SQLを実行する
    ''' </summary>
    ''' <param name="strSQL">SQL文</param>
    ''' <param name="intMode">1:検索（NpgsqlDataRdr を開く） 0:更新</param>
    ''' <param name="objParams">SQLのパラメータ</param>
    ''' <returns>検索 0:正常、更新 更新件数、-1:異常</returns>
    Public Function Execute_QueryNpgSQL(ByVal strSQL As String, ByVal intMode As Integer, _
                                        ByVal ParamArray objParams() As NpgsqlParameter) As Integer
        ' The result stays -1 if any step throws.
        Dim intRet As Integer = -1

        Try
            '前回の読込を閉じる（開いたままではコマンドを変更できない）
            If NpgsqlDataRdr IsNot Nothing AndAlso Not NpgsqlDataRdr.IsClosed Then NpgsqlDataRdr.Close()
            NpgsqlDataRdr = Nothing

            '検索は NpgsqlConn、更新は NpgsqlConn2 で実行する
            Dim objCmd As NpgsqlCommand = If(intMode = 1, NpgsqlCmd, NpgsqlCmd2)
            objCmd.Connection = If(intMode = 1, NpgsqlConn, NpgsqlConn2)
            objCmd.CommandText = strSQL
            ' Clearing stops parameters from the previous call on the same command from carrying
            ' over. With no parameters, objParams is an empty array and nothing is added.
            objCmd.Parameters.Clear()
            objCmd.Parameters.AddRange(objParams)

            If intMode = 1 Then
                ' The reader stays open on NpgsqlConn. The caller loops over NpgsqlDataRdr and
                ' closes it, as frmPatientSearchORCA does.
                NpgsqlDataRdr = objCmd.ExecuteReader()
                intRet = 0
            Else
                ' ExecuteNonQuery gives the number of rows affected, so 0 means the statement ran
                ' but matched nothing.
                intRet = objCmd.ExecuteNonQuery()
            End If

        Catch ex As Exception
            ' Callers set the wait cursor before searching, so it is reset before the error box is
            ' shown.
            Cursor.Current = Cursors.Default
            MessageBox.Show(ex.Message, "エラー発生", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            intRet = -1
        End Try

        Return intRet

    End Function

    ''' <summary>
    ''' ORCAの日付（yyyymmdd）を yyyy/MM/dd にする
    ''' </summary>
    Public Function Convert_ORCADate(ByVal strWDate As String) As String
        strWDate = strWDate.Trim()
        ' Any trimmed value that is not 8 characters long comes back unchanged. For example,
        ' "20261201" becomes "2026/12/01". The characters are not checked to be digits.
        If strWDate.Length <> 8 Then Return strWDate

        Return strWDate.Substring(0, 4) & "/" & strWDate.Substring(4, 2) & "/" & strWDate.Substring(6, 2)
    End Function

    ''' <summary>
    ''' ORCAの日付（yyyymmdd）を和暦（昭和55/01/02）にする
    ''' </summary>
    Public Function Convert_ORCADate_Wareki2(ByVal strWDate As String) As String
        Dim dtmDate As Date
        Dim objCulture As New System.Globalization.CultureInfo("ja-JP")

        ' ja-JP starts with the Gregorian calendar, so the input year is read as Gregorian. A
        ' value that is not a real yyyyMMdd date, such as "20261340", comes back as given,
        ' untrimmed.
        If Not Date.TryParseExact(strWDate.Trim(), "yyyyMMdd", objCulture, System.Globalization.DateTimeStyles.None, dtmDate) Then
            Return strWDate
        End If

        ' The calendar is switched only for formatting: "gg" gives the era name and "yy" the year
        ' within the era, so 19800102 becomes 昭和55/01/02. A CultureInfo created with New is
        ' writable, which allows this change.
        objCulture.DateTimeFormat.Calendar = New System.Globalization.JapaneseCalendar()
        Return dtmDate.ToString("ggyy/MM/dd", objCulture)
    End Function

    ''' <summary>
    ''' 入力された患者番号をORCAの患者番号（桁数まで0埋め）にする
    ''' </summary>
    Public Function Create_OrcaKanjyaCode(ByVal strWCode As String) As String
        strWCode = strWCode.Trim()
        ' Non-numeric input is returned trimmed but unpadded. With 5 digits, "12" becomes "00012".
        ' A value longer than the digit count is not cut.
        If Not IsNumeric(strWCode) Then Return strWCode

        Return strWCode.PadLeft(intORCAKanjyaKeta, "0"c)
    End Function

End Module
