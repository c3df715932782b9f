Option Strict On

Imports System
Imports System.Text
Imports System.IO
Imports System.Windows.Forms
Imports Microsoft.VisualBasic.FileIO


Module basDataGridView2CSVFile

    '*****************************************************************************
    '機能：ＣＳＶファイルを読み込んでＤＧＶに表示をする関数 CSV2DGV
    '   
    '引数：strWFile ＣＳＶファイルパス
    '      objDGV DataGridView(表示先）
    '
    '戻値：読込件数 0=NG
    '
    '備考：
    '*****************************************************************************
    Function CSV2DGV(ByVal strWFile As String, ByVal objDGV As DataGridView) As Integer

        Dim intRtn As Integer = 0
        Dim intMaxCell As Integer
        Dim intColCount As Integer
        Dim intRowCount As Integer

        Dim gyo As Integer = 0
        Dim retu As Integer = 0

        Dim i As Integer = 0
        Dim n As Integer = 0

        Dim strBUF As String = ""
        Dim flgHead As Integer = 0
        Dim intCount As Integer = 0

        Try
            Cursor.Current = Cursors.WaitCursor

            ' The grid is hidden while its existing rows are removed one at a time from index 0.
            ' VB evaluates the For bound once, so the loop runs as many times as Rows.Count had
            ' when it started.
            With objDGV
                .Visible = False

                If .Rows.Count > 0 Then
                    For i = 1 To .Rows.Count
                        .Rows.RemoveAt(0)
                    Next
                End If
                .Visible = True
            End With

            ' TextFieldParser splits each line on commas and keeps quoted fields together. The
            ' file is always decoded as Shift_JIS, whatever the machine's default code page.
            Using MyReader As New Microsoft.VisualBasic.FileIO.TextFieldParser(strWFile, System.Text.Encoding.GetEncoding("Shift_JIS"))
                MyReader.TextFieldType = FileIO.FieldType.Delimited
                MyReader.SetDelimiters(",")

                ' gyo holds the index of the last row added. Starting at -1 makes the first
                ' Rows.Add land at index 0, so gyo stays equal to intCount - 1 as long as the grid
                ' began empty.
                gyo = -1
                intCount = 0
                With objDGV
                    .Visible = False

                    While Not MyReader.EndOfData

                        ' Each record becomes one grid row, with field n written to Cells(n). The
                        ' grid must already have at least as many columns as the widest record, or
                        ' Cells(n) throws and the catch returns 0. For example, a 3-field line
                        ' needs columns 0 to 2.
                        Dim currentRow As String() = MyReader.ReadFields()
                        intMaxCell = currentRow.Length - 1

                        gyo = gyo + 1
                        .Rows.Add()
                        For n = 0 To intMaxCell
                            .Rows(gyo).Cells(n).Value = currentRow(n)
                        Next n
                        intCount = intCount + 1

                        ' DoEvents lets the window repaint and handle input between records, so
                        ' other UI events can run while the grid is only partly filled.
                        System.Windows.Forms.Application.DoEvents()

                    End While

                    .Visible = True
                    intRtn = intCount

                End With

            End Using
            '-------------------------------------------------------------------------------
        Catch ex As Exception
            ' On any exception the grid is shown again and 0 is returned, so 0 covers both an
            ' empty file and a failed read. Rows added before the failure stay in the grid.
            objDGV.Visible = True
            intRtn = 0
        End Try

        Return intRtn

    End Function

    '*****************************************************************************
    '機能：ＣＳＶファイルを読み込んでＤＧＶに表示をする関数 CSV2DGV2
    '   
    '引数：strWFile ＣＳＶファイルパス
    '      objDGV DataGridView(表示先）
    '
    '戻値：読込件数 0=NG
    '
    '備考：
    '*****************************************************************************
    Function CSV2DGV2(ByVal strWFile As String, ByVal objDGV As DataGridView) As Integer

        ' Unlike CSV2DGV, this version does not clear the grid first. gyo counts from 0, which
        ' matches grid row positions only when the grid starts empty.
        Dim intRtn As Integer = 0
        Dim intMaxCell As Integer
        Dim intColCount As Integer
        Dim intRowCount As Integer

        Dim gyo As Integer = 0
        Dim retu As Integer = 0

        Dim i, n As Integer
        Dim intFlg As Integer
        Dim strBUF As String = ""
        Dim flgHead As Integer = 0
        Dim intCount As Integer = 0

        Try
            Cursor.Current = Cursors.WaitCursor

            '区切り文字 , の設定

            Using MyReader As New Microsoft.VisualBasic.FileIO.TextFieldParser(strWFile, System.Text.Encoding.GetEncoding("Shift_JIS"))
                MyReader.TextFieldType = FileIO.FieldType.Delimited
                MyReader.SetDelimiters(",")

                gyo = -1
                intCount = 0
                With objDGV
                    .Visible = False

                    While Not MyReader.EndOfData

                        Dim currentRow As String() = MyReader.ReadFields()

                        ' flgHead is 0 only while the first record is read. That record is skipped
                        ' as a header line and is never counted.
                        If flgHead <> 0 Then
                            intMaxCell = currentRow.Length - 1
                            ' A later record is kept only if it has at least two fields and both
                            ' the first and second are non-blank after Trim. For example, "a,b,c"
                            ' is added, while "a" and " ,b" are dropped and not counted in the
                            ' return value.
                            If currentRow.Length > 1 AndAlso currentRow(0).Trim.Length > 0 AndAlso currentRow(1).Trim.Length > 0 Then
                                gyo = gyo + 1
                                .Rows.Add()
                                For n = 0 To intMaxCell
                                    .Rows(gyo).Cells(n).Value = currentRow(n)
                                Next n
                                intCount = intCount + 1
                            End If
                        Else
                            flgHead = 1
                        End If
                        System.Windows.Forms.Application.DoEvents()

                    End While

                    .Visible = True
                    intRtn = intCount

                End With

            End Using
            '-------------------------------------------------------------------------------
        Catch ex As Exception
            intRtn = 0
            objDGV.Visible = True
        End Try

        Return intRtn

    End Function
    ''' <summary>
    ''' Holds the column captions from the last CSV2DGV3 or CSV2DGV4 load, stored 1-based: column n
    ''' goes to index n+1 and index 0 stays blank. Indexes run 0 to 200, so a first record of 201 or
    ''' more fields overflows the array and the load returns 0.
    ''' </summary>
    Public strHeaderTitle(200) As String
    ''' <summary>
    ''' Column count built from the first record. It is reset to 0 at the start of each load and set
    ''' only once that record has been fully processed.
    ''' </summary>
    Public intHeaderCount As Integer = 0
    Public intCellCount As Integer

    '*****************************************************************************
    '機能：ＣＳＶファイルを読み込んでＤＧＶに表示をする関数 CSV2DGV3
    '   
    '引数：strWFile ＣＳＶファイルパス
    '      objDGV DataGridView(表示先）
    '
    '戻値：読込件数 0=NG
    '
    '備考：
    '*****************************************************************************
    Function CSV2DGV3(ByVal strWFile As String, _
                      ByVal objDGV As DataGridView, ByVal blnHeader As Boolean) As Integer

        Dim intRtn As Integer = 0
        Dim intMaxCell As Integer
        Dim intColCount As Integer
        Dim intRowCount As Integer

        Dim gyo As Integer = 0
        Dim retu As Integer = 0

        Dim i, n As Integer
        Dim intFlg As Integer
        Dim strBUF As String = ""
        Dim flgHead As Integer = 0
        Dim intCount As Integer = 0

        Try

            ' The shared header state is cleared before anything else. If the load then fails
            ' while building columns, intHeaderCount stays 0 even when some titles were already
            ' filled.
            For i = 0 To 200
                strHeaderTitle(i) = ""
            Next i
            intHeaderCount = 0

            Cursor.Current = Cursors.WaitCursor

            ' Both rows and columns are removed because the column set is rebuilt from the first
            ' record's field count.
            objDGV.Rows.Clear()
            objDGV.Columns.Clear()

            '区切り文字 , の設定

            Using MyReader As New Microsoft.VisualBasic.FileIO.TextFieldParser(strWFile, System.Text.Encoding.GetEncoding("Shift_JIS"))
                MyReader.TextFieldType = FileIO.FieldType.Delimited
                MyReader.SetDelimiters(",")

                gyo = -1
                intCount = 0
                With objDGV
                    .Visible = False

                    While Not MyReader.EndOfData

                        Dim currentRow As String() = MyReader.ReadFields()
                        intMaxCell = currentRow.Length - 1

                        ' Later records use the same two-non-blank-fields filter as CSV2DGV2. A
                        ' record with more fields than the first record makes Cells(n) throw,
                        ' which ends the load with a return of 0.
                        If flgHead <> 0 Then
                            If currentRow.Length > 1 AndAlso currentRow(0).Trim.Length > 0 AndAlso currentRow(1).Trim.Length > 0 Then
                                gyo = gyo + 1
                                .Rows.Add()
                                For n = 0 To intMaxCell
                                    .Rows(gyo).Cells(n).Value = currentRow(n)
                                Next n
                                intCount = intCount + 1
                            End If
                        Else
                            ' Each column gets an equal share of the grid width, rounded down. For
                            ' example, a 500-pixel grid with 3 fields gives 500/3 = 166.67, so
                            ' each column is 166 wide.
                            intColCount = CInt(Math.Floor((.Width / (intMaxCell + 1))))

                            For n = 0 To intMaxCell
                                ' Columns are named column1, column2 and so on. The caption is
                                ' then replaced by either the 1-based column number or the first
                                ' record's own text, depending on blnHeader.
                                .Columns.Add("column" & (n + 1).ToString, "column" & (n + 1).ToString)
                                If blnHeader = False Then
                                    .Columns(n).HeaderText = (n + 1).ToString
                                    strHeaderTitle(n + 1) = (n + 1).ToString
                                Else
                                    .Columns(n).HeaderText = currentRow(n)
                                    strHeaderTitle(n + 1) = currentRow(n)
                                End If
                                .Columns(n).Width = intColCount
                                .Columns(n).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
                            Next n
                            ' Without a header, the first record is also data, so it becomes row 0
                            ' and is counted. It is added without the two-field, non-blank check
                            ' that later records go through.
                            If blnHeader = False Then
                                gyo = gyo + 1
                                .Rows.Add()
                                For n = 0 To intMaxCell
                                    .Rows(gyo).Cells(n).Value = currentRow(n)
                                Next n
                                intCount = intCount + 1
                            End If

                            ' The field count of the first record equals the number of columns
                            ' just created.
                            intHeaderCount = intMaxCell + 1
                            flgHead = 1
                        End If

                        System.Windows.Forms.Application.DoEvents()

                    End While

                    .Visible = True
                    intRtn = intCount

                End With

            End Using
            '-------------------------------------------------------------------------------
        Catch ex As Exception
            intRtn = 0
            objDGV.Visible = True
        End Try

        Return intRtn

    End Function
    '*****************************************************************************
    '機能：ＣＳＶファイルを読み込んでＤＧＶに表示をする関数 CSV2DGV4
    '   
    '引数：strWFile ＣＳＶファイルパス
    '      objDGV DataGridView(表示先）
    '
    '戻値：読込件数 0=NG
    '
    '備考：
    '*****************************************************************************
    Function CSV2DGV4(ByVal strWFile As String, _
                      ByVal objDGV As DataGridView, ByVal blnHeader As Boolean) As Integer

        Dim intRtn As Integer = 0
        Dim intMaxCell As Integer
        Dim intColCount As Integer
        Dim intRowCount As Integer

        Dim gyo As Integer = 0
        Dim retu As Integer = 0

        Dim i, n As Integer
        Dim intFlg As Integer
        Dim strBUF As String = ""
        Dim flgHead As Integer = 0
        Dim intCount As Integer = 0

        Try

            For i = 0 To 200
                strHeaderTitle(i) = ""
            Next i
            intHeaderCount = 0

            Cursor.Current = Cursors.WaitCursor

            objDGV.Rows.Clear()
            objDGV.Columns.Clear()

            '区切り文字 , の設定

            Using MyReader As New Microsoft.VisualBasic.FileIO.TextFieldParser(strWFile, System.Text.Encoding.GetEncoding("Shift_JIS"))
                MyReader.TextFieldType = FileIO.FieldType.Delimited
                MyReader.SetDelimiters(",")

                gyo = -1
                intCount = 0
                With objDGV
                    .Visible = False

                    While Not MyReader.EndOfData

                        Dim currentRow As String() = MyReader.ReadFields()
                        intMaxCell = currentRow.Length - 1

                        If flgHead <> 0 Then
                            ' This is the only place where CSV2DGV4 differs from CSV2DGV3. A later
                            ' record is kept whenever its first field is non-blank, so
                            ' single-field lines such as "a" are accepted, while ",b" is still
                            ' dropped.
                            If currentRow(0).Trim.Length > 0 Then
                                gyo = gyo + 1
                                .Rows.Add()
                                For n = 0 To intMaxCell
                                    .Rows(gyo).Cells(n).Value = currentRow(n)
                                Next n
                                intCount = intCount + 1
                            End If
                        Else
                            intColCount = CInt(Math.Floor((.Width / (intMaxCell + 1))))

                            For n = 0 To intMaxCell
                                .Columns.Add("column" & (n + 1).ToString, "column" & (n + 1).ToString)
                                If blnHeader = False Then
                                    .Columns(n).HeaderText = (n + 1).ToString
                                    strHeaderTitle(n + 1) = (n + 1).ToString
                                Else
                                    .Columns(n).HeaderText = currentRow(n)
                                    strHeaderTitle(n + 1) = currentRow(n)
                                End If
                                .Columns(n).Width = intColCount
                                .Columns(n).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
                            Next n
                            If blnHeader = False Then
                                gyo = gyo + 1
                                .Rows.Add()
                                For n = 0 To intMaxCell
                                    .Rows(gyo).Cells(n).Value = currentRow(n)
                                Next n
                                intCount = intCount + 1
                            End If

                            intHeaderCount = intMaxCell + 1
                            flgHead = 1
                        End If

                        System.Windows.Forms.Application.DoEvents()

                    End While

                    .Visible = True
                    intRtn = intCount

                End With

            End Using
            '-------------------------------------------------------------------------------
        Catch ex As Exception
            intRtn = 0
            objDGV.Visible = True
        End Try

        Return intRtn

    End Function

    '*****************************************************************************
    '機能：ＤＧＶをクリップボード経由でＣＳＶファイルに書き込む関数 DGV2CSV
    '   
    '引数：objDGV DataGridView(表示先）
    '      strWFile ＣＳＶファイルパス
    '     
    '戻値：0=OK -1=NG
    '
    '備考：
    '*****************************************************************************
    Function DGV2CSV(ByVal objDGV As DataGridView, ByVal strWFile As String) As Integer

        ' 0 means the file was written and -1 means an exception was caught and shown to the user.
        Dim intRtn As Integer = 0
        Try

            Cursor.Current = Cursors.WaitCursor

            ' The CSV text comes from the grid's own clipboard formatting. Headers are always
            ' included, row headers are hidden so they add no leading column, and SelectAll puts
            ' every cell into the copy. The user's selection stays changed afterwards.
            objDGV.ClipboardCopyMode = DataGridViewClipboardCopyMode.EnableAlwaysIncludeHeaderText
            objDGV.RowHeadersVisible = False
            objDGV.SelectAll()

            ' GetClipboardContent builds the DataObject without placing it on the system
            ' clipboard. Its CommaSeparatedValue text holds the caption line followed by one line
            ' per row.
            Dim data As DataObject = objDGV.GetClipboardContent()
            Dim txt As String = data.GetText(TextDataFormat.CommaSeparatedValue)

            ' The file is overwritten (append is False) and written with Encoding.Default rather
            ' than the Shift_JIS used by the loaders. A save-and-reload gives the same text only
            ' where the two encodings agree.
            Dim sw As New System.IO.StreamWriter(strWFile, False, System.Text.Encoding.Default)
            sw.Write(txt)
            sw.Close()

            intRtn = 0

        Catch ex As Exception

            ' The cursor is reset before the message box so the dialog does not show a wait
            ' cursor.
            Cursor.Current = Cursors.Default
            MessageBox.Show(ex.Message, "エラー発生:CSV出力", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            intRtn = -1

        End Try

        ' These lines run on both success and failure, so row headers and the cursor are always
        ' restored.
        objDGV.RowHeadersVisible = True
        Cursor.Current = Cursors.Default

        Return intRtn

    End Function

    '*****************************************************************************
    '機能：ＤＧＶの列を設定する関数 Set_Grid_Header
    '   
    '引数：objWDGV  DataGridView(表示先）
    '      intWColCount 列数
    '      strWData() 設定データ
    '      blnHead True=設定データがある状態 False=項目No設定
    '
    '戻値：0=OK -1=NG
    '
    '備考：
    '*****************************************************************************
    Private Function Set_Grid_Header(ByVal objWDGV As DataGridView, _
                                    ByVal intWColCount As Integer, _
                                    ByVal strWData() As String, _
                                    ByVal blnHead As Boolean) As Integer

        Dim intRtn As Integer

        Cursor.Current = Cursors.WaitCursor

        Dim i As Integer
        ' intWColCount must be positive. With 0, the floating-point division gives infinity and
        ' CInt raises an overflow, which nothing in this function catches.
        Dim intCellWidth As Integer = CInt(Math.Floor((objWDGV.Width / intWColCount)))

        With objWDGV
            ' New columns are appended, but captions and widths are set by index i - 1, so the
            ' grid is expected to have no columns beforehand. When blnHead is True, strWData needs
            ' at least intWColCount entries, read from index 0.
            For i = 1 To intWColCount
                .Columns.Add("column" & i.ToString, _
                             "column" & i.ToString)
                If blnHead = False Then
                    .Columns(i - 1).HeaderText = i.ToString
                Else
                    .Columns(i - 1).HeaderText = strWData(i - 1)
                End If
                .Columns(i - 1).Width = intCellWidth
                .Columns(i - 1).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
            Next i
        End With

        Cursor.Current = Cursors.Default
        Return intRtn

    End Function
End Module
