Option Strict On

Imports System
Imports System.Windows.Forms
Imports Microsoft.VisualBasic.FileIO
Imports System.Net

Module basHTTP

    ''' <summary>
    ''' Returns an empty string on success and the exception message on failure, so callers test the
    ''' text instead of catching exceptions.
    ''' </summary>
    Function DownLoadFile(ByVal strWURL As String, ByVal strWFile As String) As String
        Dim myWebClient As New WebClient()
        Dim strRtn As String = ""

        Try
            myWebClient.DownloadFile(strWURL, strWFile)
            strRtn = ""
        Catch ex As Exception
            strRtn = ex.Message
        End Try
        ' Dispose runs on both paths because the Try catches every exception.
        myWebClient.Dispose()
        Return strRtn

    End Function

    Function DownLoadFile_VBOnly(ByVal strWURL As String, ByVal strWFile As String) As String

        Dim strRtn As String = ""
        Try
            ' Arguments, in order: credentials, show the progress UI, a connection timeout of
            ' 600000 ms, and overwrite any existing file. Cancelling in the UI returns quietly
            ' instead of throwing.
            My.Computer.Network.DownloadFile(strWURL, strWFile, _
                                             "username", "password", True, 600000, True, FileIO.UICancelOption.DoNothing)
        Catch ex As Exception
            strRtn = ex.Message
        End Try

        Return strRtn

    End Function

End Module
