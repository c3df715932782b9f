''' <summary>
''' Keeps an in-memory table of 科 (department) codes and names, filled by Set_KaData from
''' tbl_syskanri rows with kanricd 1005 and searched by Get_KaName, so Set_KaData must run first.
''' Get_Sys reads the PTID_Zero option into strPTID_Zero from an INI file beside the executable, and
''' Put_Sys writes it back to the same section and key.
''' </summary>
Module basORCA_ClaimData_Mente

    ''' <summary>
    ''' Entries are stored 1-based, at indices 1 to intMasterKaCount, so index 0 stays unused and at
    ''' most 100 entries fit.
    ''' </summary>
    Public strMasterKaCode(100) As String
    Public strMasterKaName(100) As String
    Public strMasterKaNumber(100) As String
    Public intMasterKaCount As Integer = 0

    Public strPTID_Zero As String = "0"

    ''' <summary>
    ''' 科情報を返す
    ''' </summary>
    ''' <param name="strwKaCode">科コードを指定する。</param>
    ''' <returns>科名称を返す。ない場合は、空白が返る。</returns>
    Public Function Get_KaName(ByVal strwKaCode As String) As String

        Dim intLpCnt As Integer
        Dim strKaName As String

        strKaName = ""

        ' An empty code skips the search and returns "". With duplicate codes, the lowest index
        ' wins because the loop exits on the first match.
        If strwKaCode.Length > 0 Then
            For intLpCnt = 1 To intMasterKaCount
                If strwKaCode = strMasterKaCode(intLpCnt) Then
                    strKaName = strMasterKaName(intLpCnt)
                    Exit For
                End If
            Next
        End If

        Return strKaName
    End Function

    ''' <summary>
    ''' 設定INIファイルを読み込む
    ''' </summary>
    Public Function Get_Sys() As Integer

        Dim Ret As Integer
        Dim sFileName As String

        Const PROF_SECTION = "Option"

        Dim strBuffer As New System.Text.StringBuilder()
        strBuffer.Capacity = 256 'バッファの長さを指定

        sFileName = Application.StartupPath
        If Not sFileName.EndsWith("\") Then
            sFileName = sFileName & "\"
        End If

        ' The path is the startup folder plus the executable name plus ".ini", for example C:\App\
        ' plus Name gives C:\App\Name.ini.
        sFileName = sFileName & Get_AppExeName2() & ".ini"

        ' If the key or file is missing, "0" is stored. The API result in Ret is not checked, and
        ' the function always returns 0.
        Ret = GetPrivateProfileString(PROF_SECTION, "PTID_Zero", "0", strBuffer, strBuffer.Capacity, sFileName)

        strPTID_Zero = strBuffer.ToString()

        Return 0

    End Function

    ''' <summary>
    ''' 設定INIファイルに書き込む
    ''' </summary>
    Public Function Put_Sys() As Integer

        Dim iRet As Integer
        Dim sFileName As String

        Const PROF_SECTION = "Option"

        sFileName = Application.StartupPath
        If Not sFileName.EndsWith("\") Then
            sFileName = sFileName & "\"
        End If

        sFileName = sFileName & Get_AppExeName2() & ".ini"

        iRet = WritePrivateProfileString(PROF_SECTION, "PTID_Zero", strPTID_Zero, sFileName)

        Return 0

    End Function

    ''' <summary>
    ''' 科情報をマスタから読み込む
    ''' </summary>
    Public Function Set_KaData() As Integer

        Set_KaData = 0

        Dim strSel As String

        Try

            Cursor.Current = Cursors.WaitCursor

            ' The count is reset before the query, so an empty result or a failure leaves the
            ' table empty or only partly filled.
            intMasterKaCount = 0
            strSel = "select * from tbl_syskanri where kanricd='1005'"

            Set_KaData = Execute_QueryNpgSQL(strSel, 1)

            If NpgsqlDataRdr Is Nothing OrElse Not NpgsqlDataRdr.HasRows Then Exit Try

            Do While NpgsqlDataRdr.Read()
                intMasterKaCount = intMasterKaCount + 1
                strMasterKaCode(intMasterKaCount) = NpgsqlDataRdr("kbncd").ToString.Trim
                ' The name is the first 10 characters of kanritbl. A shorter value, or a 101st
                ' row, throws and is caught below, and the function returns -1.
                strMasterKaName(intMasterKaCount) = NpgsqlDataRdr("kanritbl").ToString.Substring(0, 10).Trim
            Loop

            NpgsqlDataRdr.Close()

        Catch ex As Exception
            Set_KaData = -1
            MessageBox.Show(ex.Message, "エラー発生", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try

        Cursor.Current = Cursors.Default

        Return Set_KaData

    End Function

End Module
