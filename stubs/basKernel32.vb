' スタブ: Windows の kernel32 の INI ファイル関数（GetPrivateProfileInt / GetPrivateProfileString /
' WritePrivateProfileString）の代用品です。Mono にはないため、INI ファイルを実際に読み書きします。
' 呼び出し側が使う動きだけを持ちます：ない時は既定値、値は StringBuilder にコピー、
' 書き込み時はファイル・セクション・キーを作成します。
Module basKernel32

    '指定セクションのキーの値を返す。ない時は Nothing
    Private Function Read_ProfileValue(ByVal strSection As String, ByVal strKey As String, ByVal strFile As String) As String
        Dim strNowSection As String = Nothing

        If Not System.IO.File.Exists(strFile) Then Return Nothing

        For Each strLine As String In System.IO.File.ReadAllLines(strFile)
            Dim strWork As String = strLine.Trim()
            If strWork.StartsWith("[") AndAlso strWork.EndsWith("]") Then
                strNowSection = strWork.Substring(1, strWork.Length - 2).Trim()
            ElseIf strWork.Contains("=") AndAlso String.Equals(strNowSection, strSection, StringComparison.OrdinalIgnoreCase) Then
                If String.Equals(strWork.Substring(0, strWork.IndexOf("=")).Trim(), strKey, StringComparison.OrdinalIgnoreCase) Then
                    Return strWork.Substring(strWork.IndexOf("=") + 1).Trim()
                End If
            End If
        Next

        Return Nothing
    End Function

    Public Function GetPrivateProfileInt(ByVal lpAppName As String, ByVal lpKeyName As String, ByVal nDefault As Integer, ByVal lpFileName As String) As Integer
        Dim strValue As String = Read_ProfileValue(lpAppName, lpKeyName, lpFileName)

        If strValue Is Nothing Then Return nDefault
        Return CInt(Val(strValue))
    End Function

    Public Function GetPrivateProfileString(ByVal lpAppName As String, ByVal lpKeyName As String, ByVal lpDefault As String, _
                                            ByVal lpReturnedString As System.Text.StringBuilder, ByVal nSize As Integer, ByVal lpFileName As String) As Integer
        Dim strValue As String = Read_ProfileValue(lpAppName, lpKeyName, lpFileName)

        If strValue Is Nothing Then strValue = lpDefault
        If strValue.Length > nSize - 1 Then strValue = strValue.Substring(0, nSize - 1)

        lpReturnedString.Length = 0
        lpReturnedString.Append(strValue)
        Return strValue.Length
    End Function

    Public Function WritePrivateProfileString(ByVal lpAppName As String, ByVal lpKeyName As String, ByVal lpString As String, ByVal lpFileName As String) As Integer
        Dim lstLines As New List(Of String)
        Dim strNowSection As String = Nothing
        Dim intInsert As Integer = -1

        Try
            If System.IO.File.Exists(lpFileName) Then lstLines.AddRange(System.IO.File.ReadAllLines(lpFileName))

            For intLpCnt As Integer = 0 To lstLines.Count - 1
                Dim strWork As String = lstLines(intLpCnt).Trim()
                If strWork.StartsWith("[") AndAlso strWork.EndsWith("]") Then
                    strNowSection = strWork.Substring(1, strWork.Length - 2).Trim()
                    If String.Equals(strNowSection, lpAppName, StringComparison.OrdinalIgnoreCase) Then intInsert = intLpCnt + 1
                ElseIf String.Equals(strNowSection, lpAppName, StringComparison.OrdinalIgnoreCase) Then
                    If strWork.Contains("=") AndAlso _
                       String.Equals(strWork.Substring(0, strWork.IndexOf("=")).Trim(), lpKeyName, StringComparison.OrdinalIgnoreCase) Then
                        '既存キーを置き換える
                        lstLines(intLpCnt) = lpKeyName & "=" & lpString
                        intInsert = -2
                        Exit For
                    End If
                    If strWork.Length > 0 Then intInsert = intLpCnt + 1
                End If
            Next

            If intInsert = -1 Then
                'セクションがない時は末尾に作成
                lstLines.Add("[" & lpAppName & "]")
                lstLines.Add(lpKeyName & "=" & lpString)
            ElseIf intInsert >= 0 Then
                lstLines.Insert(intInsert, lpKeyName & "=" & lpString)
            End If

            System.IO.File.WriteAllLines(lpFileName, lstLines.ToArray())
            Return 1
        Catch ex As Exception
            Return 0
        End Try
    End Function

End Module
