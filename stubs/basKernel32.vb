' スタブ: Windows の kernel32 の INI ファイル関数（GetPrivateProfileInt / GetPrivateProfileString /
' WritePrivateProfileString）の代用品です。Mono にはないため、INI ファイルを実際に読み書きします。
' 呼び出し側が使う動きだけを持ちます：ない時は既定値、値は StringBuilder にコピー、
' 書き込み時はファイル・セクション・キーを作成します。
Module basKernel32

    'INIファイルの行（ファイルがない時は空）
    Private Function Read_ProfileLines(ByVal strFile As String) As List(Of String)
        If Not System.IO.File.Exists(strFile) Then Return New List(Of String)
        Return New List(Of String)(System.IO.File.ReadAllLines(strFile))
    End Function

    '指定セクションのキーの行番号を返す。ない時は -1
    'intInsert にはキーを足す行番号を返す（セクションがない時は -1）
    Private Function Find_ProfileKey(ByVal lstLines As List(Of String), ByVal strSection As String, ByVal strKey As String, _
                                     ByRef intInsert As Integer) As Integer
        Dim strNowSection As String = Nothing

        intInsert = -1
        For intLpCnt As Integer = 0 To lstLines.Count - 1
            Dim strWork As String = lstLines(intLpCnt).Trim()
            If strWork.StartsWith("[") AndAlso strWork.EndsWith("]") Then
                strNowSection = strWork.Substring(1, strWork.Length - 2).Trim()
                If String.Equals(strNowSection, strSection, StringComparison.OrdinalIgnoreCase) Then intInsert = intLpCnt + 1
            ElseIf strWork.Length > 0 AndAlso String.Equals(strNowSection, strSection, StringComparison.OrdinalIgnoreCase) Then
                If strWork.Contains("=") AndAlso _
                   String.Equals(strWork.Substring(0, strWork.IndexOf("=")).Trim(), strKey, StringComparison.OrdinalIgnoreCase) Then
                    Return intLpCnt
                End If
                intInsert = intLpCnt + 1
            End If
        Next

        Return -1
    End Function

    '指定セクションのキーの値を返す。ない時は Nothing
    Private Function Read_ProfileValue(ByVal strSection As String, ByVal strKey As String, ByVal strFile As String) As String
        Dim lstLines As List(Of String) = Read_ProfileLines(strFile)
        Dim intInsert As Integer
        Dim intLine As Integer = Find_ProfileKey(lstLines, strSection, strKey, intInsert)

        If intLine < 0 Then Return Nothing
        ' The value is returned after trimming only. Windows also strips one pair of enclosing
        ' double quotes, which this stub keeps.
        Return lstLines(intLine).Substring(lstLines(intLine).IndexOf("=") + 1).Trim()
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

    ''' <summary>
    ''' A Nothing lpString writes "key=" here, while Windows deletes the key. A Nothing key name,
    ''' which Windows uses to delete the whole section, is not handled.
    ''' </summary>
    Public Function WritePrivateProfileString(ByVal lpAppName As String, ByVal lpKeyName As String, ByVal lpString As String, ByVal lpFileName As String) As Integer
        Try
            Dim lstLines As List(Of String) = Read_ProfileLines(lpFileName)
            Dim intInsert As Integer
            Dim intLine As Integer = Find_ProfileKey(lstLines, lpAppName, lpKeyName, intInsert)

            If intLine >= 0 Then
                '既存キーを置き換える
                lstLines(intLine) = lpKeyName & "=" & lpString
            ElseIf intInsert >= 0 Then
                lstLines.Insert(intInsert, lpKeyName & "=" & lpString)
            Else
                'セクションがない時は末尾に作成
                lstLines.Add("[" & lpAppName & "]")
                lstLines.Add(lpKeyName & "=" & lpString)
            End If

            System.IO.File.WriteAllLines(lpFileName, lstLines.ToArray())
            Return 1
        Catch ex As Exception
            Return 0
        End Try
    End Function

End Module
