Option Strict On

Imports System
Imports System.Windows.Forms
Imports Microsoft.Win32

Module basKaniPass

#Region "シェアード項目"

    Public strMemberHP As String
    Public strProductID1 As String
    Public strProductID2 As String

    Public intPassHoushiki As Integer
    ''' <summary>
    ''' Set to 1 by a successful Check_PassWord and to 0 when it throws. An ordinary mismatch
    ''' returns early and leaves it unchanged.
    ''' </summary>
    Public intUserComplet As Integer
    Public intFreeDay As Integer

    Public strPassMsg As String
    Public strPassMsg2 As String
    Public lngNoPassEnd As Integer

#End Region

    Public intDedbugMode As Integer = 0

    'パスワードの作成
    Function Create_Pass(ByRef strWUID As String, ByRef intW1 As Integer, ByRef intW2 As Integer) As String

        ' Builds a code from the ID in three steps. First, each digit d becomes 9 - d and other
        ' characters move up one character code. Second, the result is reversed. Third, intW1
        ' random letters are added in front and intW2 after. For example, "12a" maps to "87b" and
        ' reverses to "b78", so intW1 = 1 and intW2 = 2 give something like "Db78EK".
        Dim strRtn As String = ""
        Dim intR As Integer

        intR = strWUID.Length()

        Dim intWAsc As Integer
        Dim intRAsc As Integer
        Dim intPlus As Integer
        Dim intPWork As Integer

        Dim strWPW As String = New String(" "c, intR)
        Dim strRPW As String

        Dim i As Integer

        'strWUserと等しい長さのＩＤを算出する
        For i = 1 To intR
            strRPW = strWUID.Substring(i - 1, 1)
            ' Example: 3 becomes 6. The result is always one digit, so Substring(0, 1) takes all
            ' of it.
            If IsNumeric(strRPW) Then
                intWAsc = Convert.ToInt32(strRPW)
                intPWork = 9 - intWAsc
                strRPW = intPWork.ToString.Trim()
                Mid(strWPW, i, 1) = strRPW.Substring(0, 1)
            Else
                'ミックス処理
                intPlus = 1
                If strWPW = "Z" Then
                    intPlus = 0
                End If
                ' A non-digit moves to the next character code, for example "a" becomes "b".
                strRPW = Chr(Asc(strRPW) + intPlus)
                Mid(strWPW, i, 1) = strRPW.Substring(0, 1)
            End If
        Next i

        Dim strWPW1 As String
        Dim strWPW2 As String
        Dim strWPW3 As String

        strWPW1 = ""
        strWPW2 = ""
        strWPW3 = ""

        For i = 1 To intW1
            ' Int(Rnd() * 10) is 0 to 9, so prefix letters fall in A to J and suffix letters in C
            ' to L.
            strWPW1 += Chr(CInt(Int(Rnd() * 10) + Asc("A")))
        Next i
        For i = 1 To intW2
            strWPW2 += Chr(CInt(Int(Rnd() * 10) + Asc("C")))
        Next i

        ' Walks the mapped ID from its last character to its first to build the reversed middle
        ' part.
        i = strWPW.Length()
        For i = i To 1 Step -1
            strWPW3 += strWPW.Substring(i - 1, 1)
        Next i

        strRtn = strWPW1 & strWPW3 & strWPW2

        Return strRtn

    End Function

    'パスワードの照合
    Function Check_PassWord(ByRef strWUID As String, ByRef strWUPass As String) As Integer

        ' Returns 0 only when the pass has the same length as the ID and every position matches.
        ' Digit pairs must sum to 9, a non-digit must be followed by its next character code, and
        ' Z must match itself. For example, ID "a3Z" accepts "b6Z". Any other input returns 1.
        Dim intRTN As Integer = 1 '不一致

        Dim intR As Integer
        Dim intWUPASS As Integer
        Dim intRUID As Integer
        Dim intRUPASS As Integer
        Dim strRUID As String
        Dim strRUPASS As String
        Dim intPLUS As Integer

        Dim i As Integer

        Try

            intR = strWUID.Length
            ' Empty passes and length mismatches are rejected before the loop, so Substring never
            ' runs past the end of the pass.
            If strWUPass.Length = 0 Then Return 1
            If strWUID.Length <> strWUPass.Length Then Return 1

            For i = 1 To intR
                strRUID = strWUID.Substring(i - 1, 1)
                strRUPASS = strWUPass.Substring(i - 1, 1)
                If IsNumeric(strRUID) Then
                    intRUID = Convert.ToInt32(strRUID)
                    ' If the pass has a non-digit where the ID has a digit, Convert.ToInt32
                    ' throws. The catch then returns 1 and clears intUserComplet.
                    intRUPASS = Convert.ToInt32(strRUPASS)
                    If (intRUID + intRUPASS <> 9) Then
                        Return 1
                    End If
                Else
                    intPLUS = 1
                    If strRUID = "Z" Then
                        intPLUS = 0
                    End If
                    If strRUPASS <> Chr(Asc(strRUID) + intPLUS) Then
                        Return 1
                    End If
                End If
            Next i

            ' intUserComplet is set only after every position has matched.
            intUserComplet = 1

            intRTN = 0

        Catch ex As Exception
            intRTN = 1
            intUserComplet = 0
        End Try


        Return intRTN

    End Function

    'MacNumberの取り出し
    Function Get_MacNumber() As String
        ' Returns the MAC address of the first Ethernet adapter whose name is one of the three
        ' listed names. PhysicalAddress.ToString formats it as hex with no separators. Returns an
        ' empty string when no adapter matches.
        Dim sRtn As String = ""

        Dim nic As System.Net.NetworkInformation.NetworkInterface
        Dim ipgp As System.Net.NetworkInformation.IPGlobalProperties
        Dim nics As System.Net.NetworkInformation.NetworkInterface()

        ipgp = System.Net.NetworkInformation.IPGlobalProperties.GetIPGlobalProperties()
        nics = System.Net.NetworkInformation.NetworkInterface.GetAllNetworkInterfaces()

        For Each nic In nics
            If nic.NetworkInterfaceType = System.Net.NetworkInformation.NetworkInterfaceType.Ethernet AndAlso _
              (nic.Name = "ローカル エリア接続" Or nic.Name = "イーサネット" Or nic.Name = "Ethernet0") Then
                '物理アドレスの表示
                sRtn = nic.GetPhysicalAddress().ToString()
                Exit For
            End If
        Next nic

        Return sRtn

    End Function

    'MacNumberの取り出し-2
    Function Get_MacNumber2() As String
        ' Takes the first adapter whose status is Up, in the order GetAllNetworkInterfaces lists
        ' them. That can be a loopback adapter, whose physical address is empty.
        Dim sRtn As String = ""

        Dim adapters As System.Net.NetworkInformation.NetworkInterface() = _
            System.Net.NetworkInformation.NetworkInterface.GetAllNetworkInterfaces()

        Dim adapter As System.Net.NetworkInformation.NetworkInterface
        For Each adapter In adapters
            'UpとなっているもののMACアドレスを取得する
            If adapter.OperationalStatus = System.Net.NetworkInformation.OperationalStatus.Up Then
                sRtn = adapter.GetPhysicalAddress().ToString()
                Exit For
            End If
        Next

        Return sRtn

    End Function

    Function Get_UserNumber() As String

        Dim strWRKV As String = ""
        Dim strPath As String

        Try

            ' The registry key name is the executable's file name without ".exe" or ".EXE", found
            ' by removing the folder prefix from the assembly location. For example,
            ' C:\App\Tool.exe gives Software\Tool\UserData under HKEY_CURRENT_USER.
            strWRKV = System.Reflection.Assembly.GetExecutingAssembly().Location
            strPath = System.IO.Path.GetDirectoryName( _
                System.Reflection.Assembly.GetExecutingAssembly().Location)
            strWRKV = strWRKV.Replace(strPath & "\", "")
            strWRKV = strWRKV.Replace(".EXE", "")
            strWRKV = strWRKV.Replace(".exe", "")

            Dim reg1 As Microsoft.Win32.RegistryKey

            ' A missing key returns an empty string without creating anything, and any exception
            ' also yields an empty string.
            reg1 = CType(Registry.CurrentUser.OpenSubKey("Software\" & strWRKV & "\UserData", True), RegistryKey)

            'キーがない時は作成せずに終了
            If reg1 Is Nothing Then
                Return ""
            End If

            strPath = CStr(reg1.GetValue("UserData", ""))

            reg1.Close()

        Catch ex As Exception
            strPath = ""
        End Try

        Return strPath

    End Function

    Sub Put_UserNumber(ByRef strWData As String)

        Dim strWRKV As String = ""
        Dim strPath As String = ""

        Try

            strWRKV = System.Reflection.Assembly.GetExecutingAssembly().Location
            strPath = System.IO.Path.GetDirectoryName( _
                System.Reflection.Assembly.GetExecutingAssembly().Location)
            strWRKV = strWRKV.Replace(strPath & "\", "")
            strWRKV = strWRKV.Replace(".EXE", "")
            strWRKV = strWRKV.Replace(".exe", "")

            Dim reg1 As Microsoft.Win32.RegistryKey

            ' CreateSubKey opens the key, creating it if needed, under the same name
            ' Get_UserNumber reads. Any exception is caught and ignored, so the caller gets no
            ' sign that the save failed.
            reg1 = Registry.CurrentUser.CreateSubKey("Software\" & strWRKV & "\UserData")
            reg1.SetValue("UserData", strWData)
            reg1.Close()

        Catch ex As Exception
            strPath = ""
        End Try

    End Sub

End Module
