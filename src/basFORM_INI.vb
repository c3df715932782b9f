Option Strict On

Imports System
Imports System.Windows.Forms

Imports Microsoft.Win32
Imports System.Drawing

Module basFORM_INI

    ''' <summary>
    ''' Restores the form's position from the FormPoint section of an ini file named after the
    ''' executable (Get_AppExeName2) and placed in the folder from Get_AppPath2.
    ''' </summary>
    Sub FormPos_Get(ByVal objWForm As Form)

        Dim intPosX As Integer
        Dim intPosY As Integer
        Dim strAppPath As String
        Dim strIniFile As String
        Dim strValue As String

        Dim i As Integer

        strAppPath = Get_AppPath2()
        If strAppPath.EndsWith("\") = False Then
            strAppPath = strAppPath & "\"
        End If
        strIniFile = strAppPath & Get_AppExeName2() & ".ini"

        ' GetPrivateProfileInt returns the default of 10 when the key or the file is missing.
        intPosY = GetPrivateProfileInt("FormPoint", "Ypos", 10, strIniFile)
        intPosX = GetPrivateProfileInt("FormPoint", "Xpos", 10, strIniFile)

        ' A coordinate outside 0 to 15000 falls back to 10, so a stored -200 becomes 10. The saved
        ' width and height are not applied here.
        If intPosY > 15000 OrElse intPosY < 0 Then intPosY = 10
        If intPosX > 15000 OrElse intPosX < 0 Then intPosX = 10

        objWForm.Location = New System.Drawing.Point(intPosX, intPosY)

    End Sub

    Sub FormPos_Save(ByVal objWForm As Form)

        Dim intRtn As Integer

        ' Nothing is written when either coordinate is outside 0 to 15000, so the file keeps its
        ' last in-range values. The empty If and ElseIf branches exist only to skip the save.
        If objWForm.Location.X > 15000 OrElse objWForm.Location.X < 0 Then
        ElseIf objWForm.Location.Y > 15000 OrElse objWForm.Location.Y < 0 Then
        Else
            Dim strAppPath As String
            Dim strIniFile As String

            strAppPath = Get_AppPath2()
            If strAppPath.EndsWith("\") = False Then
                strAppPath = strAppPath & "\"
            End If
            strIniFile = strAppPath & Get_AppExeName2() & ".ini"

            ' The position goes to FormPoint and the size to FormSize, all stored as decimal text.
            ' The return codes are kept but not checked.
            intRtn = WritePrivateProfileString("FormPoint", "Xpos", _
                                               CStr(objWForm.Location.X), strIniFile)

            intRtn = WritePrivateProfileString("FormPoint", "Ypos", _
                                               CStr(objWForm.Location.Y), strIniFile)

            intRtn = WritePrivateProfileString("FormSize", "Width", _
                                               CStr(objWForm.Width), strIniFile)

            intRtn = WritePrivateProfileString("FormSize", "Height", _
                                               CStr(objWForm.Height), strIniFile)
        End If
    End Sub

End Module
