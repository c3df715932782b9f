''' <summary>
''' 共通定数・共通関数
''' </summary>
Module GCom

    Public Const CONST_ZERO As Integer = 0

    ''' <summary>
    ''' 起動フォルダを返す（末尾の \ なし）
    ''' </summary>
    Public Function Get_AppPath() As String
        Return Application.StartupPath
    End Function

    ''' <summary>
    ''' 実行ファイルのフォルダを返す（末尾の \ なし）
    ''' </summary>
    Public Function Get_AppPath2() As String
        Return System.IO.Path.GetDirectoryName(System.Reflection.Assembly.GetExecutingAssembly().Location)
    End Function

    ''' <summary>
    ''' 実行ファイル名を拡張子なしで返す
    ''' </summary>
    Public Function Get_AppExeName2() As String
        Return System.IO.Path.GetFileNameWithoutExtension(System.Reflection.Assembly.GetExecutingAssembly().Location)
    End Function

    ''' <summary>
    ''' コマンドライン引数を返す
    ''' </summary>
    Public Function Get_CommandLine() As String
        Return Command()
    End Function

End Module
