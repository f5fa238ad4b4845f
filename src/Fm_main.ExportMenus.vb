' Saves the grid to Shift_JIS CSV files, handles menu, button and timer events on the main form,
' and deletes or reloads rows of TABLE1 in the SQLite file at db_now_path. For an export,
' csv_save_main gets a name from csv_fn_make and checks the shared _tmp.csv with excelb_openchk.
' It then writes the rows through csv_save and opens the result in Excel or in Explorer. The
' export code shares the form fields csv_fn, ex_r_mode, ex_csvm and ex_csvfn. The timer handlers
' coordinate with the F_ac_main form through serch_ex and F_ac_main_data. sql_exe runs either a
' delete of the selected rows or a reload of the grid, and the reload rereads the query stored in
' sql_ex_memo.
Imports System.Data.SQLite
Partial Public Class Fm_main
    Inherits System.Windows.Forms.Form

    Public Sub csv_save_main(ByVal mo As String, ByVal msg_f As Boolean)
        ' Any failure here, including in csv_save, ends in L0 with a message to the user.
        On Error GoTo L0

        ' csv_fn must be set before the open check and the save, because both the prompt text and
        ' csv_save use it.
        csv_fn_make()
        ' Only the fixed _tmp.csv name is tested here, not the new csv_fn. Pressing OK continues
        ' without testing the file again.
        If excelb_openchk() Then
            Dim msgc As String
            msgc = "既に検索結果ファイルが開いています。" & vbNewLine _
                   & "このメッセージを表示したまま、ファイルを閉じる、または名前を変えて保存して下さい。" & vbNewLine _
                   & "閉じてOKをクリックして下さい。" & vbNewLine _
                   & csv_fn & vbNewLine & vbNewLine _
                   & "検索結果ファイルを開くことを中止するには、キャンセルして下さい。"

            If MsgBox(msgc, MsgBoxStyle.OkCancel Or MsgBoxStyle.Question Or MsgBoxStyle.DefaultButton2, "確認") = MsgBoxResult.Cancel Then
                Exit Sub
            End If
        End If

        ' In modes 1 and 2 the "saved" message depends only on ex_csvm, and the caller's msg_f is
        ' ignored. Any other mode uses msg_f.
        If ex_r_mode = 1 Or ex_r_mode = 2 Then
            If ex_csvm = 1 Then
                csv_save(csv_fn, True)
            Else
                csv_save(csv_fn, False)
            End If
        Else
            csv_save(csv_fn, msg_f)
        End If

        ' mo is a String compared with numeric cases, so a text of "1" or "2" selects the case.
        Select Case mo
            Case 1
                Excel_OPEN(csv_fn)
                excel_top()
            Case 2
                If (ex_r_mode = 1 Or ex_r_mode = 2) And ex_csvm = 1 Then
                    Process.Start(ex_csvfn)
                End If
                ' And binds tighter than Or, so this reads ((mode 1 or 2) And ex_csvm = 1) Or mode
                ' 0. For example, mode 1 with ex_csvm 0 opens no folder at all, while mode 0
                ' always opens the program's csv folder.
                If (ex_r_mode = 1 Or ex_r_mode = 2) And ex_csvm = 1 Or ex_r_mode = 0 Then
                    Process.Start(Application.StartupPath & "\csv")
                End If
            Case Else
        End Select

        Exit Sub

L0:
        Debug.Print("Error! csv_save_main")
        Exact_msgc("", "エラー！" & Environment.NewLine & csv_fn & Environment.NewLine & Err.Description, 1, False, False, Exact_mbs, 0, "", "", "", clpbn, clk) '黄色
    End Sub

    Public Sub csv_save_main_memo(ByVal mo As String, ByVal msg_f As Boolean)
        On Error GoTo L0

        Dim Sys_p As Process = Process.GetCurrentProcess
        Dim msgheder As String
        Dim csv_fn_memo As String
        ' Always uses the one fixed temporary name, so each call overwrites the previous memo
        ' export.
        csv_fn_memo = Application.StartupPath & "\csv\" & Sys_p.ProcessName & "_tmp.csv"
        If excelb_openchk() Then
            msgheder = "既に検索結果ファイルが開いています。" & vbNewLine _
                  & "このメッセージを表示したまま、ファイルを閉じる、または名前を変えて保存して下さい。" & vbNewLine _
                  & "閉じてOKをクリックして下さい。" & vbNewLine _
                  & Sys_p.ProcessName & "_tmp.csv" & vbNewLine & vbNewLine _
                  & "検索結果ファイルを開くことを中止するには、キャンセルして下さい。"

            Exact_msgc("", msgheder, 1, False, False, Exact_mbs, 0, "", "", "", clpbn, clk) '黄色
            ' Eb_cb1_r is read after the message has returned, and it decides whether the save is
            ' abandoned.
            If Eb_cb1_r = True Then Exit Sub
        End If

        Call csv_save(csv_fn_memo, msg_f)

        Select Case mo
            Case 1
                Excel_OPEN(csv_fn_memo)
                excel_top()
            Case 2
                Process.Start(Application.StartupPath & "\csv")
            Case Else
        End Select

        Exit Sub

L0:
        Debug.Print("Error! csv_save_main")
        Exact_msgc("", "Error! " & csv_fn_memo & "　を開いていませんか？閉じて下さい。", 1, False, False, Exact_mbs, 0, "", "", "", clpbn, clk) '黄色
    End Sub

    Public Sub csv_fn_make()
        On Error GoTo L0

        Dim Sys_p As Process = Process.GetCurrentProcess
        ' The folder test checks ex_csvfn itself, not its "\csv" subfolder, which must already
        ' exist or the later write fails.
        If (ex_r_mode = 1 Or ex_r_mode = 2) And IO.Directory.Exists(ex_csvfn) Then
            ' The name has a timestamp down to the second, so saves made within the same second
            ' share one file name.
            csv_fn = ex_csvfn & "\csv\" & Sys_p.ProcessName & "_" & Now.ToString("yyyyMMddHHmmss") & ".csv"
        Else
            csv_fn = Application.StartupPath & "\csv\" & Sys_p.ProcessName & "_" & Now.ToString("yyyyMMddHHmmss") & ".csv"
        End If

        Exit Sub

L0:
        Debug.Print("Error! ")
    End Sub

    ''' <summary>
    ''' Returns True only when _tmp.csv exists and moving it onto its own name throws, which is
    ''' taken to mean another program holds it. Returns False when the file is absent.
    ''' </summary>
    Public Function excelb_openchk()
        Dim Sys_p As Process = Process.GetCurrentProcess
        Dim csv_fn_memo As String
        csv_fn_memo = Application.StartupPath & "\csv\" & Sys_p.ProcessName & "_tmp.csv"
        excelb_openchk = False
        If IO.File.Exists(csv_fn_memo) Then
            Try
                IO.File.Move(csv_fn_memo, csv_fn_memo)
            Catch ex As Exception
                excelb_openchk = True
            End Try
        End If
    End Function


    Public Sub csv_save(ByVal csvPath As String, ByVal msg_f As Boolean)

        ' The second argument False truncates an existing file, and Using closes the writer even
        ' if a cell conversion throws.
        Using wr As New System.IO.StreamWriter(csvPath, _
            False, System.Text.Encoding.GetEncoding("shift_jis"))

            Dim rowMax As Integer = DataGridView1.Rows.Count

            ' The blank new-row line at the bottom is left out. For example, 5 grid rows with
            ' AllowUserToAddRows give 4 lines of output.
            If DataGridView1.AllowUserToAddRows = True Then
                rowMax -= 1
            End If

            For r As Integer = 0 To rowMax - 1
                Dim ta As New List(Of String)
                For c As Integer = 0 To DataGridView1.Columns.Count - 1
                    ' A cell whose Value is Nothing or DBNull writes an empty field.
                    Dim field As String = Convert.ToString(DataGridView1(c, r).Value)
                    ' Inner quotes are doubled before the field is wrapped. For example, a"b
                    ' becomes "a""b", and 1,2 becomes "1,2".
                    If field.IndexOfAny({","c, """"c, ControlChars.Cr, ControlChars.Lf}) > -1 Then field = """" & field.Replace("""", """""") & """"
                    ta.Add(field)
                Next

                Dim tb() As String = ta.ToArray
                ' A field holding a comma, quote or line break is quoted, and no header row is
                ' written.
                Dim tc As String = String.Join(",", tb)
                wr.WriteLine(tc)
            Next
        End Using

        ' The message appears only after the writer has been closed, so it reports a finished
        ' file.
        If msg_f = True Then Exact_msgc("", csvPath & "　として保存しました。", 1, False, False, Exact_mbs, 0, "", "", "", clpbn, clk) '黄色

    End Sub

    'dtmをcsvファイルへ出力する
    Public Sub csv_save_memo(ByVal csvPath As String, ByVal msg_f As Boolean)
        ' DataSource must be a DataTable, or CType throws. The output follows the table's own rows
        ' and column order rather than what the grid currently shows.
        Dim dtm As DataTable = CType(DataGridView1.DataSource, DataTable)

        'ヘッダーのCaptionを列名に使用する
        'NULLは空白にする
        '一応列名もエスケープ
        If IO.File.Exists(csvPath) = True Then IO.File.Delete(csvPath)
        Dim enc As System.Text.Encoding = System.Text.Encoding.GetEncoding("Shift_JIS")
        '書き込むファイルが既に存在している場合は、上書きする
        Dim sw As New System.IO.StreamWriter(csvPath, False, enc)
        Dim columnCount As Integer = dtm.Columns.Count
        For i As Integer = 0 To columnCount - 1
            Dim field As String = dtm.Columns(i).Caption
            ' This quoting rule is wider than the one in csv_save: leading or trailing spaces and
            ' tabs also force quotes. For example, " x" is written as " x" inside quotes so the
            ' space survives.
            If field.IndexOf(""""c) > -1 OrElse _
                field.IndexOf(","c) > -1 OrElse _
                field.IndexOf(Microsoft.VisualBasic.vbCr) > -1 OrElse _
                field.IndexOf(Microsoft.VisualBasic.vbLf) > -1 OrElse _
                field.StartsWith(" ") OrElse _
                field.StartsWith(Microsoft.VisualBasic.vbTab) OrElse _
                field.EndsWith(" ") OrElse _
                field.EndsWith(Microsoft.VisualBasic.vbTab) Then
                '"を""とする
                If field.IndexOf(""""c) > -1 Then
                    field = field.Replace("""", """""")
                End If
                'すべてのフィールドを""で囲む
                field = """" & field & """"
            End If
            sw.Write(field)
            ' A comma goes between fields only, so no line ends with a trailing separator.
            If columnCount > i + 1 Then
                sw.Write(","c)
            End If
        Next
        sw.Write(vbCrLf)
        For Each row As DataRow In dtm.Rows
            For i As Integer = 0 To columnCount - 1
                ' A DBNull value turns into an empty string here.
                Dim field As String = row(i).ToString
                If field.IndexOf(""""c) > -1 OrElse _
                    field.IndexOf(","c) > -1 OrElse _
                    field.IndexOf(Microsoft.VisualBasic.vbCr) > -1 OrElse _
                    field.IndexOf(Microsoft.VisualBasic.vbLf) > -1 OrElse _
                    field.StartsWith(" ") OrElse _
                    field.StartsWith(Microsoft.VisualBasic.vbTab) OrElse _
                    field.EndsWith(" ") OrElse _
                    field.EndsWith(Microsoft.VisualBasic.vbTab) Then
                    'すべての"を""とする
                    If field.IndexOf(""""c) > -1 Then
                        field = field.Replace("""", """""")
                    End If
                    'すべてのフィールドを""で囲む
                    field = """" & field & """"
                End If
                sw.Write(field)
                If columnCount > i + 1 Then
                    sw.Write(","c)
                End If
            Next
            ' Each record ends in CRLF whatever the line breaks inside quoted fields are.
            sw.Write(vbCrLf)
        Next
        sw.Close()

        'ＭＳＧ
        If msg_f = True Then Exact_msgc("", csvPath & "　として保存しました。", 1, False, False, Exact_mbs, 0, "", "", "", clpbn, clk) '黄色
    End Sub

    Private Sub ToolStripMenuItem2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem2.Click
        On Error Resume Next
        ' Copies the selected cells, then puts back only the plain-text format, dropping the HTML
        ' and CSV formats. When nothing is selected, the error is ignored because of On Error
        ' Resume Next.
        Clipboard.SetDataObject(DataGridView1.GetClipboardContent())
        Clipboard.SetDataObject(Clipboard.GetData(DataFormats.Text))
    End Sub
    Private Sub BT_OK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Call GO_P()
    End Sub
    Public Sub GO_P()
        On Error GoTo L0

        ' Lets pending window messages run, then blocks the UI thread for 500 ms.
        Application.DoEvents()
        System.Threading.Thread.Sleep(500)

        Exit Sub

L0:
        Debug.Print("Error! GO_P")
    End Sub

    Public Sub Excel_OPEN(ByVal CSV_F As String)
        ' Opens the file with whatever program the shell associates with .csv before Excel_act is
        ' called with the same path.
        Process.Start(CSV_F)
        Excel_EX.Excel_act(CSV_F)
    End Sub

    ''' <summary>
    ''' The three Help buttons share this handler, which shows the Help form pinned on top at the
    ''' screen's top-left corner.
    ''' </summary>
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click, Button2.Click, Button9.Click
        Help.Location = New Point(0, 0)
        Help.TopMost = True
        Help.Show()
    End Sub

    Public Sub excel_top()
        On Error GoTo L0
        ' Only the first process named Excel is brought forward, by its window title. When no such
        ' process exists, nothing happens.
        Dim myProcesses() As Process = Process.GetProcessesByName("Excel")

        For Each myProcess As Process In myProcesses
            AppActivate(myProcess.MainWindowTitle)
            Exit For
        Next

        Exit Sub

L0:
        Debug.Print("Error! excel_top")
    End Sub


    Private Sub B_mfold_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles B_mfold.Click
        Process.Start(Application.StartupPath & "\csv\")
    End Sub


    Public Sub pb_stop()
        On Error GoTo L0

        Dim ppg As String = Application.StartupPath & "\Ex_ProgressBar.exe"
        If IO.File.Exists(ppg) Then

            ' The UI thread is blocked for 10 seconds while the progress program runs, and then
            ' that program is killed.
            Dim cmdP As Process = Process.Start(ppg)
            System.Threading.Thread.Sleep(10000)
            cmdP.Kill()
            cmdP.Close()
            cmdP.Dispose()
        Else
            Exact_msgc("", ppg & "　がありません。", 1, False, False, Exact_mbs, 0, "", "", "", clpbn, clk) '黄色
        End If

        Exit Sub

L0:
        Debug.Print("Error! ")
    End Sub

    Private Sub データ表示TS_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles データ表示TS.Click
        ' Fills the grid with every TABLE1 row except SSID 100000000, up to 1,000,000 rows, and
        ' then sets database_acf.
        M_DataAdapter.DataGridView_put_sql("select * from TABLE1 where SSID<>100000000 limit 1000000")
        database_acf = True
    End Sub

    Private Sub 検索TS_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 検索TS.Click
        On Error GoTo L0

        ' Tab 1 is selected before the radio button is checked. The same order is used for add and
        ' edit.
        system_f_sel(1)
        RB_serch.Checked = True

        Exit Sub

L0:
        Debug.Print("Error! ")
    End Sub

    Private Sub 追加TS_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 追加TS.Click
        On Error GoTo L0

        system_f_sel(1)
        RB_dadd.Checked = True

        Exit Sub

L0:
        Debug.Print("Error! ")
    End Sub

    Private Sub 編集TS_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 編集TS.Click
        On Error GoTo L0

        system_f_sel(1)
        RB_edit.Checked = True

        Exit Sub

L0:
        Debug.Print("Error! ")
    End Sub

    Private Sub T_F_ac_main_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles T_F_ac_main.Tick
        On Error GoTo L0

        Dim F_flag_chk As Boolean = False
        ' While no search is pending, the tick does nothing as long as an F_ac_main form is still
        ' open.
        If serch_ex = False Then
            Dim Fc As Form
            For Each Fc In Application.OpenForms
                If TypeOf Fc Is SimpleSQLite.F_ac_main Then
                    F_flag_chk = True
                    Exit For
                End If
            Next
        Else
            'go serch
        End If

        If F_flag_chk And serch_ex = False Then Exit Sub
        ' An empty F_ac_main_data leaves the search box unchanged.
        If F_ac_main_data <> "" Then B_searchw.Text = F_ac_main_data
        If serch_ex = True Then
            serch_start()
            ' The flag is cleared only after serch_start returns, so each request runs one search.
            serch_ex = False
        End If
        Exit Sub

L0:
        Debug.Print("Error! T_F_ac_main_Tick")
    End Sub

    Private Sub T_F_ac_main_f_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles T_F_ac_main_f.Tick
        On Error GoTo L0
        ' If Close throws, the L0 handler tries to close the form once more.
        F_ac_main.Close()
        Exit Sub

L0:
        Debug.Print("Error! T_F_ac_main_f_Tick")
        F_ac_main.Close()

    End Sub


    Private Sub DataGridView1_CellMouseDoubleClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles DataGridView1.CellMouseDoubleClick
        On Error Resume Next
        ' Errors such as having no current cell are ignored.
        Call KIND_CHK(DataGridView1.CurrentCell.Value)
    End Sub


    Private Sub DataGridView1_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles DataGridView1.MouseDown
        On Error GoTo L0
        Dim htp As DataGridView.HitTestInfo = DirectCast(sender, DataGridView).HitTest(e.X, e.Y)
        Dim flgf As Boolean
        ' Takes the text after the last backslash in column 0. For example, dir\b.txt gives b.txt,
        ' which sets flgf. A click outside any row gives RowIndex -1 and goes to L0.
        Dim str As String = CStr(DataGridView1.Item(0, htp.RowIndex).Value)
        Dim fsysn As String = Strings.Right(str, Len(str) - InStrRev(str, "\"))

        If InStr(fsysn, ".") > 0 Then
            flgf = True
        Else
            flgf = False
        End If

        Exit Sub

L0:
        Debug.Print("Error! DataGridView1_MouseDown")

    End Sub

    Public Sub main_serch(ByVal speed_f As Boolean)
        MsgBox("使用禁止")
    End Sub
    Public Sub del_exe()

        ' Nothing is deleted unless dbpath_ok_set returns True.
        If Not dbpath_ok_set(True) Then Exit Sub
        Call sql_exe(201)
    End Sub


    ''' <summary>
    ''' Code 201 deletes the selected rows. Any other code clears the grid and reloads it from
    ''' sql_ex_memo. Both paths run inside one transaction.
    ''' </summary>
    Public Sub sql_exe(ByVal exe_code As Integer)
        ' An empty database path ends the call silently for every code.
        If db_now_path = "" Then
            Exit Sub
        End If

        Select Case exe_code
            Case 201
            Case Else
                DataGridView1.DataSource = Nothing
                Me.Refresh()
        End Select

        Select Case exe_code
            Case 201
                If Me.DataGridView1.SelectedRows.Count = 0 Then
                    Exact_msgc("", "データを削除するには、１行以上を選択状態にして下さい。(行全体を選択)", 1, False, False, Exact_mbs, 0, "", "", "", clpbn, clk) '黄色
                    Exit Sub
                Else
                    ' Answering with button 2 cancels, and at that point no connection has been
                    ' opened yet.
                    Exact_msgc("", "選択されている行のデータを削除しますか？復活は出来ません。", 2, False, False, True, 0, "", "", "", clpbn, clk) '黄色
                    If clpbn = 2 Then Exit Sub
                End If

            Case Else
        End Select

        Dim dtm As New DataTable
        Dim con As New SQLiteConnection
        con.ConnectionString = "Version=3;Data Source=" + db_now_path + ";New=False;Compress=True;"

        ' BeginT_ori must succeed before the connection opens. From there on, TransactC_ori runs
        ' in Finally on every path.
        If Not BeginT_ori(True) Then
            Exit Sub
        End If

        Dim cmd As SQLiteCommand
        Dim dr As SQLiteDataReader
        Try
            con.Open()
            '**********①
            Dim myTran As SQLiteTransaction

            Try
                cmd = con.CreateCommand()
                cmd.CommandText = "PRAGMA table_info(table1)"
                myTran = con.BeginTransaction()



                dr = cmd.ExecuteReader
                While dr.Read
                    dtm.Columns.Add(dr.GetString(1), Type.GetType("System.String"))
                End While


                cmd = con.CreateCommand()


                Dim Cdel As String
                If exe_code = 201 Then
                    For Each selectedrow As DataGridViewRow In Me.DataGridView1.SelectedRows
                        ' The key comes from column 0 of each selected row. Numeric text such as
                        ' "42" is bound as the Long 42 so it matches integer keys, and any other
                        ' text is bound as a string.
                        Cdel = DataGridView1(0, selectedrow.Index).Value
                        cmd.CommandText = "DELETE FROM TABLE1 WHERE SSID = @SSID"
                        cmd.Parameters.Clear()
                        Dim ssidv As Long
                        If Long.TryParse(Cdel, ssidv) Then
                            cmd.Parameters.AddWithValue("@SSID", ssidv)
                        Else
                            cmd.Parameters.AddWithValue("@SSID", Cdel)
                        End If
                        cmd.ExecuteNonQuery()
                    Next

                Else
                    ' The rows come from the last select, as in sub_serch_memo.
                    dr.Close()
                    cmd.CommandText = sql_ex_memo
                    dr = cmd.ExecuteReader
                End If

                If exe_code <> 201 Then
                    While dr.Read
                        ' kobetu_get reads the current record and then raw_d is added, so one grid
                        ' row is added for each result row.
                        kobetu_get(dr)
                        dtm.Rows.Add(raw_d)
                    End While

                    DataGridView1.DataSource = dtm
                    dg_editex()
                End If


                ' The commit happens only after every delete has succeeded, so the deletes of one
                ' call take effect together.
                myTran.Commit()
                Select Case exe_code
                    Case 201
                        Exact_msgc("", "削除完了しました。", 1, False, False, Exact_mbs, 0, "", "", "", clpbn, clk) '黄色
                    Case Else
                End Select

            Catch ex As Exception
                ' Deletes already made in this call are undone.
                If myTran IsNot Nothing Then myTran.Rollback()
                Exact_msgc("", "エラー！" & Environment.NewLine & ex.Message, 1, False, False, Exact_mbs, 0, "", "", "", clpbn, clk) '黄色
            Finally
                TransactC_ori()

                If dr IsNot Nothing Then dr.Close()
                cmd.Dispose()
                con.Close()
                con.Dispose()
            End Try
            '**********②

        Catch ex As Exception
            Exact_msgc("", "エラー！" & Environment.NewLine & ex.Message, 1, False, False, Exact_mbs, 0, "", "", "", clpbn, clk) '黄色
        Finally
        End Try

    End Sub
    ''' <summary>
    ''' Selects a page of TabControl1 by its zero-based index.
    ''' </summary>
    Public Sub system_f_sel(ByVal no_d As Integer)
        Me.TabControl1.SelectedIndex = no_d
    End Sub
    ''' <summary>
    ''' Does nothing except show a "use prohibited" message, just like main_serch.
    ''' </summary>
    Public Sub koredemoka()
        MsgBox("使用禁止")
    End Sub

End Class
