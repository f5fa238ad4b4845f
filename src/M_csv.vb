' Moves CSV data between files, strings and the main form's grid. csv_read first asks csv_cmax for
' the widest row and then loads the file named by inport_fpath into csvRecords. CsvToArrayList2
' parses CSV text held in a string into an ArrayList of rows, each an ArrayList of field strings.
' CsvFileSave writes Fm_main.DataGridView1 out with every field quoted. Reading uses code page 932
' and writing uses SHIFT_JIS.
Option Explicit On

Imports System
Imports System.Text
Imports System.Windows.Forms
Imports System.IO
Imports System.Diagnostics
Imports System.Collections
Imports System.Reflection

Module M_csv

    ''' <summary>
    ''' Reads the file at inport_fpath in two passes. The first pass finds the widest row. The
    ''' second stores every row as an array of cmax+1 slots, and slots past a short row's own fields
    ''' stay Nothing. On error the file is closed, a message shows and the error goes on to the
    ''' caller, so an import stops before it writes anything.
    ''' </summary>
    Public Sub csv_read()
        On Error GoTo L0 'エラー処理

        Dim T_n As Integer
        Dim T_f As Boolean

        ' csv_cmax returns the highest field index, not a count: rows of 3 and 5 fields give 4. If
        ' csv_cmax failed it returns Nothing, which CInt turns into 0.
        Dim cmax As Integer = CInt(csv_cmax())

        Dim fpath As String = inport_fpath
        Dim csv_handle = New Microsoft.VisualBasic.FileIO.TextFieldParser(fpath, System.Text.Encoding.GetEncoding(932))
        With csv_handle
            .TextFieldType = FileIO.FieldType.Delimited
            .Delimiters = New String() {","}
            .HasFieldsEnclosedInQuotes = True '"で囲まれているか
            .TrimWhiteSpace = True '空白を除去するか
            Dim cur_fields() As String
            Dim s_fields() As String
            Do While Not .EndOfData
                cur_fields = .ReadFields()
                ' ReDim without Preserve allocates a new array each row, so each entry added to
                ' csvRecords is its own array, not a shared buffer.
                ReDim s_fields(cmax)
                T_f = False
                For T_n = 0 To UBound(cur_fields)
                    s_fields(T_n) = cur_fields(T_n)
                    ' T_f turns True at the first nonempty field, so a row whose fields are all
                    ' empty after trimming, such as a line of only commas, is not stored.
                    If cur_fields(T_n) <> "" Then '元データの称呼以降に何かあればfalse
                        T_f = True
                    End If
                Next
                If T_f = True Then
                    csvRecords.Add(s_fields)
                End If

            Loop
            .Close()
        End With

        Exit Sub
L0:
        Dim read_err As String = Err.Description
        Debug.Print("Error! " & read_err)
        If csv_handle IsNot Nothing Then csv_handle.Close()
        Exact_msgc("", "エラー！" & Environment.NewLine & inport_fpath & Environment.NewLine & read_err, 1, False, False, Exact_mbs, 0, "", "", "", clpbn, clk)
        Throw New ApplicationException(read_err)
    End Sub
    ''' <summary>
    ''' Reads the whole file once and keeps the largest UBound seen, which is the field count minus
    ''' one. An empty file gives 0, the same as a widest row of one field. On error the parser is
    ''' closed and the function returns Nothing, because the Return is skipped.
    ''' </summary>
    Public Function csv_cmax() 'マックスカラム
        Dim cmax As Integer

        On Error GoTo L0 'エラー処理

        Dim fpath As String = inport_fpath
        Dim csv_handle = New Microsoft.VisualBasic.FileIO.TextFieldParser(fpath, System.Text.Encoding.GetEncoding(932))
        With csv_handle
            .TextFieldType = FileIO.FieldType.Delimited
            .Delimiters = New String() {","}
            .HasFieldsEnclosedInQuotes = True '"で囲まれているか
            .TrimWhiteSpace = True '空白を除去するか
            Dim cur_fields() As String
            Do While Not .EndOfData
                cur_fields = .ReadFields()
                If UBound(cur_fields) > cmax Then
                    cmax = UBound(cur_fields)
                End If
            Loop
            .Close()
        End With
        Return cmax
L0:
        Debug.Print("Error! " & Err.Description)
        If csv_handle IsNot Nothing Then csv_handle.Close()

    End Function

    ''' <summary>
    ''' Walks csvText with index i, cutting one field per pass and closing a record at each line
    ''' feed or at the end of the text. Quoted fields may hold commas, line feeds and doubled
    ''' quotes. Leading spaces and tabs are skipped before every field, and unquoted fields also
    ''' lose trailing whitespace. An unmatched opening quote throws ApplicationException.
    ''' </summary>
    Public Function CsvToArrayList2(ByVal csvText As String) As ArrayList
        ' Trim treats CrLf as a set of characters, stripping any run of CR and LF at both ends; a
        ' kept trailing line feed would add a final record holding one empty field.
        csvText = csvText.Trim(ControlChars.CrLf)
        Dim records As ArrayList = New ArrayList()
        Dim record As ArrayList = New ArrayList()
        Dim len As Integer = csvText.Length
        Dim i As Integer = 0
        Dim pre As Integer = 0
        Dim cur As String = ""

        '解析している最中を表す
        While True
            'スペースを読み飛ばす
            While i < len AndAlso (csvText(i) = " "c OrElse csvText(i) = ControlChars.Tab)
                i = i + 1
            End While

            'indexを保存しておく
            pre = i

            'データの終わりを探し、それをcurに保存
            If i < len AndAlso csvText(i) = """"c Then
                '【"】を検出した場合
                pre = i

                While True
                    'さらに【"】を検索する
                    i = csvText.IndexOf(""""c, i + 1)

                    ' IndexOf gives -1 when no further quote exists, e.g. for "abc with no closing
                    ' quote.
                    If i < 0 Then '【'"'】が不正の場合
                        Throw New ApplicationException("""が不正")
                    End If

                    'もし【""】なら、それは【"】を示す
                    If i + 1 = len OrElse csvText(i + 1) <> """"c Then
                        Exit While
                    End If
                    ' Steps onto the second quote of a doubled pair so the next IndexOf starts
                    ' after it.
                    i = i + 1
                End While

                ' For "a""b",x the closing quote is at index 5, so the slice is "a""b"; the outer
                ' quotes are cut and the pair is collapsed, giving a"b.
                cur = csvText.Substring(pre, i - pre + 1)
                cur = cur.Substring(1, cur.Length - 2)
                cur = cur.Replace("""""", """") '【""】を【"】に戻す

                i = i + 1
                ' Text between the closing quote and the next comma or line feed is dropped, e.g.
                ' "ab"cd, yields ab; a CR before LF is dropped this way too.
                While i < len AndAlso csvText(i) <> ","c AndAlso csvText(i) <> ControlChars.Lf
                    i = i + 1 '【 ,】または【改行】が来るまでポインタを前進
                End While
            Else
                '【"】を検出しなかったとき
                i = pre

                While i < len AndAlso csvText(i) <> ","c AndAlso csvText(i) <> ControlChars.Lf
                    i = i + 1 '【 ,】または【改行】が来るまでポインタを前進
                End While

                ' Takes the text up to but not including the delimiter; two adjacent commas give
                ' an empty field.
                cur = csvText.Substring(pre, i - pre)
                cur = cur.TrimEnd() '末尾のスペースを削除
            End If

            'curをレコードに追加
            record.Add(cur)

            'ここで行が終わっているか調べる
            If i >= len OrElse csvText(i) = ControlChars.Lf Then
                record.TrimToSize()
                records.Add(record) 'レコードから行へ
                ' The new list starts with room for as many fields as the record just finished.
                record = New ArrayList(record.Count)

                If i >= len Then
                    '終了
                    Exit While
                End If
            End If

            '次の文字 (【,】か【改行】の次) へ進む
            i = i + 1
        End While
        records.TrimToSize()

        Return records
    End Function

    ''' <summary>
    ''' Writes the header texts and then every cell of Fm_main.DataGridView1 to SaveFileName,
    ''' replacing any existing file, quoting each value and doubling any quote inside it. The
    ''' Finally disposes the writer and restores AllowUserToAddRows even when writing fails.
    ''' </summary>
    Public Sub CsvFileSave(ByVal SaveFileName As String)
        Dim sw As New System.IO.StreamWriter(
            SaveFileName, False, System.Text.Encoding.GetEncoding("SHIFT_JIS"))

        Dim dgv As DataGridView
        Dim stTmp, Str1, Str2, stLine As String
        ' Saved before the Try so the Finally can put the user's setting back.
        Dim add_rows As Boolean = Fm_main.DataGridView1.AllowUserToAddRows
        Try
            Str1 = """"
            Str2 = ""","
            stTmp = ""
            stLine = ""
            dgv = Fm_main.DataGridView1
            ' Headers A and B"C give the line "A","B""C".
            For j As Integer = 0 To dgv.Columns.Count - 1
                stTmp = dgv.Columns(j).HeaderText
                If stTmp.IndexOf(""""c) > -1 Then
                    '値に【"】が含まれている時
                    stTmp = stTmp.Replace("""", """""")
                End If
                ' The last column gets a closing quote without a comma, so no line ends in a
                ' delimiter.
                If j = dgv.Columns.Count - 1 Then
                    stLine = stLine & Str1 & stTmp & Str1
                Else
                    stLine = stLine & Str1 & stTmp & Str2
                End If

            Next
            sw.WriteLine(stLine)
            ' This hides the new-row placeholder, so RowCount covers only data rows. Finally turns
            ' it back on.
            Fm_main.DataGridView1.AllowUserToAddRows = False
            For i As Integer = 0 To dgv.RowCount - 1
                stLine = ""
                For j As Integer = 0 To dgv.Columns.Count - 1
                    ' A database null or a cell whose Value is Nothing gives an empty string.
                    stTmp = Convert.ToString(dgv.Item(j, i).Value)
                    If stTmp.IndexOf(""""c) > -1 Then
                        '値に【"】が含まれている時
                        stTmp = stTmp.Replace("""", """""")
                    End If
                    If j = dgv.Columns.Count - 1 Then
                        stLine = stLine & Str1 & stTmp & Str1
                    Else
                        stLine = stLine & Str1 & stTmp & Str2
                    End If
                Next
                sw.WriteLine(stLine)
            Next
            dgv = Nothing
        Finally
            If Not sw Is Nothing Then
                sw.Dispose()
            End If
            Fm_main.DataGridView1.AllowUserToAddRows = add_rows
        End Try
    End Sub
End Module
