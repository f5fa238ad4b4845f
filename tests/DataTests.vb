Imports System.Text

''' <summary>Showing rows, export, grid editing, settings, database files, import, passwords.</summary>
Public Class DataTests

    ''' <summary>
    ''' Code page 932 (Shift_JIS) is used to write every CSV given to the import and to read every
    ''' exported file.
    ''' </summary>
    Private Shared ReadOnly SJis As Encoding = Encoding.GetEncoding(932)

    ''' <summary>
    ''' Builds n one-cell rows; e.g. Rows(3) gives {"r1"}, {"r2"}, {"r3"}.
    ''' </summary>
    Private Shared Function Rows(n As Integer) As String()()
        Return Enumerable.Range(1, n).Select(Function(i) {"r" & i}).ToArray()
    End Function

    <Fact>
    Public Sub Operation_menu_shows_all_last_and_counted_rows()
        UI.Run(Sub()
                   UI.Start()
                   Insert(Rows(12))
                   RowCount()
                   Fm.データ表示TS.PerformClick()
                   ' データ表示 shows all twelve rows.
                   Assert.Equal(12, WordTests.Column(1).Length)
                   Fm.先頭データ表示10件ToolStripMenuItem.PerformClick()
                   ' On twelve rows the ten-row item leaves r3 to r12, so it shows the last ten
                   ' rows in insertion order, not the first ten.
                   Assert.Equal({"r3", "r12"}, {WordTests.Column(1).First(), WordTests.Column(1).Last()})
                   ' A reply of 3 shows only the last three rows, r10 to r12.
                   Answer("=3", "OK")
                   Fm.先頭データ表示指定件数ToolStripMenuItem.PerformClick()
                   Assert.Equal({"r10", "r11", "r12"}, WordTests.Column(1))
                   ' A count that is not a number falls back to ten rows, as the next assertion
                   ' shows.
                   Answer("=abc", "OK")
                   Fm.先頭データ表示指定件数ToolStripMenuItem.PerformClick()
                   Assert.Equal(10, WordTests.Column(1).Length)
                   ' The grid is emptied first, so ten rows afterwards can only come from
                   ' re-running the last select.
                   Fm.DataGridView1.DataSource = Nothing
                   Answer("OK")
                   Fm.前回select文再実行ToolStripMenuItem.PerformClick()
                   Assert.Equal(10, WordTests.Column(1).Length)
               End Sub)
    End Sub

    <Fact>
    Public Sub Csv_and_excel_export_write_the_grid()
        UI.Run(Sub()
                   UI.Start()
                   Insert({"りんご", "a,b"}, {"x""y"})
                   Fm.データ表示TS.PerformClick()
                   ' Old exports are deleted so that Single() below finds only the file this click
                   ' writes.
                   Dim csv = IO.Path.Combine(Dir, "csv")
                   For Each f In IO.Directory.GetFiles(csv)
                       IO.File.Delete(f)
                   Next
                   Fm.B_csvout.PerformClick()
                   Dim lines = IO.File.ReadAllLines(IO.Directory.GetFiles(csv).Single(), SJis)
                   ' A header line plus one line for each of the two rows.
                   Assert.Equal(3, lines.Length)
                   Assert.StartsWith("""SSID"",""" & col_name(1) & """,", lines(0))
                   ' Comparison starts at the first quote-comma, past the row's SSID; each field
                   ' is quoted, an empty one is written as a pair of quotes, and the embedded
                   ' quote in x"y is doubled.
                   Assert.StartsWith(""",""りんご"",""a,b"",""""", lines(1).Substring(lines(1).IndexOf(""",")))
                   Assert.StartsWith(""",""x""""y"",""""", lines(2).Substring(lines(2).IndexOf(""",")))

                   ' Excel: searches with the word, writes the result, then hands it to Excel (the host's part).
                   Threading.Thread.Sleep(1100)
                   Fm.B_searchw.Text = "りんご"
                   Answer("OK")
                   Fm.Button6.PerformClick()
                   Dim written = IO.Directory.GetFiles(csv).Select(Function(f) IO.File.ReadAllText(f, SJis)).ToList()
                   Assert.Equal(2, written.Count)
                   ' Unlike the CSV export, this file leaves りんご unquoted and quotes only the
                   ' field holding a comma.
                   Assert.Contains(written, Function(t) t.Contains(",りんご,""a,b"","))
                   ' Here no Excel opens the file, and the program says so.
                   Assert.StartsWith("エラー！", UI.Seen.Single())
               End Sub)
    End Sub

    <Fact>
    Public Sub Grid_rows_are_written_and_deleted()
        UI.Run(Sub()
                   UI.Start()
                   Insert({"one"}, {"two"})
                   ' Unchecking and then checking makes the change run and store True, whatever
                   ' the saved setting was.
                   Fm.CB_dgeditok.Checked = False
                   Fm.CB_dgeditok.Checked = True
                   Assert.Equal("True", FM_inifile.read_iro("CB_dgeditok"))
                   Fm.データ表示TS.PerformClick()
                   Assert.False(Fm.DataGridView1.ReadOnly)
                   Fm.DataGridView1(1, 0).Value = "edited"
                   ' A row added through the DataView becomes the grid's third row.
                   Dim added = CType(Fm.DataGridView1.DataSource, DataView).AddNew()
                   added(1) = "new"
                   added.EndEdit()
                   Fm.DataGridView1.Rows(0).Selected = True
                   Fm.DataGridView1.Rows(2).Selected = True
                   Answer("OK", "OK")
                   ' Button14 writes the selected rows 0 and 2, so the edited first row and the
                   ' new third row reach TABLE1.
                   Fm.Button14.PerformClick()
                   Assert.Equal({"edited", "two", "new"}, Sql("SELECT " & col_name(1) & " FROM TABLE1 ORDER BY SSID"))

                   Fm.データ表示TS.PerformClick()
                   Fm.DataGridView1.ClearSelection()
                   Fm.DataGridView1.Rows(1).Selected = True
                   Answer("OK", "OK")
                   ' Button12 deletes the selected row "two", and the row count label drops to 2.
                   Fm.Button12.PerformClick()
                   Assert.Equal({"edited", "new"}, Sql("SELECT " & col_name(1) & " FROM TABLE1 ORDER BY SSID"))
                   Assert.Equal("2", Fm.L_rown.Text)

                   ' A row the database refuses stops the write, and the rows before it are undone.
                   Insert({"third"})
                   ' The trigger aborts any update that sets FD001 to bad, so the second of the
                   ' three edited rows fails.
                   Sql("CREATE TRIGGER refuse BEFORE UPDATE ON TABLE1 WHEN NEW.FD001='bad' BEGIN SELECT RAISE(ABORT,'refused'); END")
                   Fm.データ表示TS.PerformClick()
                   Fm.DataGridView1(1, 0).Value = "e1"
                   Fm.DataGridView1(1, 1).Value = "bad"
                   Fm.DataGridView1(1, 2).Value = "e3"
                   ' Every row except the grid's empty new-row line is selected.
                   For Each r As DataGridViewRow In Fm.DataGridView1.Rows
                       r.Selected = Not r.IsNewRow
                   Next
                   Answer("OK", "OK")
                   Fm.Button14.PerformClick()
                   Sql("DROP TRIGGER refuse")
                   Assert.StartsWith("エラー！", UI.Seen.Last())
                   ' e1 was written before the failing row, yet all three rows keep their old
                   ' values, so the write is undone as a whole.
                   Assert.Equal({"edited", "new", "third"}, Sql("SELECT " & col_name(1) & " FROM TABLE1 ORDER BY SSID"))
               End Sub)
    End Sub

    <Fact>
    Public Sub Width_rule_count_and_frozen_columns_are_kept()
        UI.Run(Sub()
                   UI.Start()
                   ' Column 1 is left empty and column 2 holds ten characters, the longest value
                   ' the width rule can see.
                   Insert({"", "1234567890"})
                   Fm.データ表示TS.PerformClick()
                   Fm.TabControl1.SelectedIndex = 2
                   ' The proposed width follows the longest value: 10 characters give 61.
                   SQL_CMD1(261, "FD002", "0", "", "")
                   SQL_CMD1(262, "", "", "", "")
                   ' Index 2 selects the second data column, FD002.
                   Fm.CB_column.SelectedIndex = 2
                   Assert.Equal("61", Fm.CB_columnw.Text)
                   Fm.CB_columnw.SelectedItem = 100
                   Answer("OK", "OK")
                   Fm.B_col_w.PerformClick()
                   ' Reading back after the write shows that the width of 100 was stored, not only
                   ' applied to the grid.
                   SQL_CMD1(262, "", "", "", "")
                   Assert.Equal("100", width_d(2))
                   Assert.Equal(100, Fm.DataGridView1.Columns(2).Width)

                   Fm.CB_inputchk.SelectedIndex = 2
                   Fm.CB_inputchkk.SelectedItem = "郵便番号"
                   Answer("OK", "OK")
                   Fm.B_input_w.PerformClick()
                   ' The rule is cleared before reading, so the assertion passes only if the read
                   ' brings back the stored rule.
                   nkisoku_d(2) = ""
                   SQL_CMD1(272, "", "", "", "")
                   Assert.Equal("郵便番号", nkisoku_d(2))

                   Fm.CB_columnf.SelectedIndex = 2
                   ' Choosing 2 stores 2 under 列固定 in the SYSTEM table and freezes the first two
                   ' columns; it is set back to 0 afterwards so later tests see no frozen columns.
                   Assert.Equal({"2"}, Sql("SELECT FD001 FROM SYSTEM WHERE FD000='列固定'"))
                   Assert.True(Fm.DataGridView1.Columns(1).Frozen)
                   Fm.CB_columnf.SelectedIndex = 0

                   Fm.TabControl1.SelectedIndex = 3
                   ' A count that is not a number is refused with a message, and the box goes back
                   ' to 10.
                   Fm.TB_ini_kensu.Text = "abc"
                   Answer("OK")
                   Fm.B_ini_kensu.PerformClick()
                   Assert.Contains("数値を入力して下さい。", UI.Seen)
                   Assert.Equal("10", Fm.TB_ini_kensu.Text)
                   ' The same calls as at the start put FD002's width back to 0 and clear its
                   ' input rule, so later tests see neither.
                   SQL_CMD1(261, "FD002", "0", "", "")
                   SQL_CMD1(271, "FD002", "", "", "")
               End Sub)
    End Sub

    <Fact>
    Public Sub Database_file_backup_markers_and_optimise()
        UI.Run(Sub()
                   UI.Start()
                   Dim bak = IO.Path.Combine(IO.Path.GetDirectoryName(DbPath), "test_bak")
                   Dim before = IO.Directory.GetFiles(bak).Length
                   ' The pause gives the backup a moment of its own, since the test expects
                   ' exactly one more file in test_bak.
                   Threading.Thread.Sleep(1100)
                   Answer("OK", "OK", "OK")
                   Fm.B_backup.PerformClick()
                   Assert.Equal(before + 1, IO.Directory.GetFiles(bak).Length)
                   Answer("OK")
                   Fm.B_dbacch.PerformClick()
                   Assert.Contains("アクセス中のパソコンはありません。", UI.Seen)
                   Answer("OK")
                   Fm.B_dbfit.PerformClick()
                   Assert.Contains("最適化しました。", UI.Seen)
               End Sub)
    End Sub

    <Fact>
    Public Sub Old_database_gets_columns_FD050_to_FD099()
        UI.Run(Sub()
                   UI.Start()
                   Dim old = IO.Path.Combine(IO.Path.GetDirectoryName(DbPath), "old.db")
                   Using cn As New System.Data.SQLite.SQLiteConnection("Data Source=" & old)
                       cn.Open()
                       Using cmd = cn.CreateCommand()
                           ' The table made here has columns FD001 to FD049 only, which makes it
                           ' an old database.
                           cmd.CommandText = "CREATE TABLE TABLE1 (SSID INTEGER PRIMARY KEY" & String.Concat(Enumerable.Range(1, 49).Select(Function(i) ",FD" & i.ToString("000"))) & ")"
                           cmd.ExecuteNonQuery()
                       End Using
                   End Using
                   ' db_ver_chk shows the version-up group when the chosen database is old.
                   Fm.vup_form(True)
                   Fm.txtTest.Text = old
                   Answer("OK", "Yes", "OK")
                   Fm.Button16.PerformClick()
                   Fm.vup_form(False)
                   Assert.Equal(0, Pending())
                   col_dread_add()
                   ' After the upgrade the names run on from FD049 to FD099, so the fifty new
                   ' columns FD050 to FD099 exist.
                   Assert.Equal({"FD049", "FD050", "FD099"}, {col_name_add(49), col_name_add(50), col_name_add(99)})
               End Sub)
    End Sub

    ''' <summary>Drops a CSV on the import window, sets its options and runs 実行.</summary>
    Private Shared Sub Import(text As String, header As Boolean, skipFirst As Boolean)
        ' A GUID name gives each import its own temporary file.
        Dim file = IO.Path.Combine(IO.Path.GetTempPath(), Guid.NewGuid().ToString("N") & ".csv")
        IO.File.WriteAllText(file, text, SJis)
        Fm.B_inport.PerformClick()
        Dim f = Global.SimpleSQLite.My.MyProject.Forms.F_inportvb
        Drop(f, "T_inportd_DragDrop", f.T_inportd, file)
        ' Line endings are compared after turning CRLF into LF, so only the content must match
        ' what was dropped.
        Assert.Equal(text.Replace(vbCrLf, vbLf), f.T_inportd.Text.Replace(vbCrLf, vbLf))
        ' The total counts non-empty lines; e.g. four lines ending in CRLF split into four
        ' entries, since the empty tail is dropped.
        Assert.Equal(CStr(text.Split({vbCrLf}, StringSplitOptions.RemoveEmptyEntries).Length), f.L_row_total.Text)
        f.CB_frow.Checked = header
        f.CB_frowc.Checked = skipFirst
        inp_end = False
        Answer("OK", "OK")
        f.Button1.PerformClick()
        ' Closed without とじる, which would restart the program after an import.
        f.Close()
        Fm.WindowState = FormWindowState.Maximized
    End Sub

    <Fact>
    Public Sub Csv_import_inserts_every_row_after_a_backup()
        UI.Run(Sub()
                   UI.Start()
                   Dim bak = IO.Path.Combine(IO.Path.GetDirectoryName(DbPath), "test_bak")
                   Dim before = IO.Directory.GetFiles(bak).Length
                   ' With the header option the name,val line is not stored, so three rows arrive,
                   ' and one backup file is made before the insert.
                   Import("name,val" & vbCrLf & "りんご,1" & vbCrLf & """b,c"",2" & vbCrLf & "d,3" & vbCrLf, True, False)
                   Assert.Equal({"りんご", "b,c", "d"}, Sql("SELECT " & col_name(1) & " FROM TABLE1 ORDER BY SSID"))
                   Assert.Equal(before + 1, IO.Directory.GetFiles(bak).Length)
                   Threading.Thread.Sleep(1100)
                   ' With the skip option the first column of each line is dropped, so x and y
                   ' land in the first two columns.
                   Import("1,x,y" & vbCrLf & "2,p,q" & vbCrLf, False, True)
                   Assert.Equal({"りんご", "b,c", "d", "x", "p"}, Sql("SELECT " & col_name(1) & " FROM TABLE1 ORDER BY SSID"))
                   Assert.Equal({"1", "2", "3", "y", "q"}, Sql("SELECT " & col_name(2) & " FROM TABLE1 ORDER BY SSID"))
                   Assert.Equal(5, RowCount())

                   ' A row the database refuses undoes the whole import, and the program says so.
                   Sql("CREATE TRIGGER refuse BEFORE INSERT ON TABLE1 WHEN NEW.FD001='bad' BEGIN SELECT RAISE(ABORT,'refused'); END")
                   Import("ok,1" & vbCrLf & "bad,2" & vbCrLf, False, False)
                   Sql("DROP TRIGGER refuse")
                   Assert.StartsWith("エラー！", UI.Seen.Last())
                   ' Still five rows: the ok line before bad is undone with it.
                   Assert.Equal(5, Sql("SELECT SSID FROM TABLE1").Count)

                   ' A CSV that cannot be read is not imported, and the file is let go.
                   before = IO.Directory.GetFiles(bak).Length
                   ' The second line opens a quote that never closes, so the file cannot be read,
                   ' no backup is made and no row is inserted.
                   Import("a,b" & vbCrLf & """c,d" & vbCrLf, False, False)
                   Assert.StartsWith("エラー！", UI.Seen.Last())
                   Assert.Equal(5, Sql("SELECT SSID FROM TABLE1").Count)
                   Assert.Equal(before, IO.Directory.GetFiles(bak).Length)
                   ' Opening the file with FileShare.None succeeds only if nothing still holds it.
                   Using New IO.FileStream(inport_fpath, IO.FileMode.Open, IO.FileAccess.ReadWrite, IO.FileShare.None)
                   End Using
               End Sub)
    End Sub

    <Fact>
    Public Sub Csv_reading_and_import_header_rules()
        UI.Run(Sub()
                   UI.Start()
                   inport_fpath = IO.Path.Combine(IO.Path.GetTempPath(), Guid.NewGuid().ToString("N") & ".csv")
                   ' The spaces around a are trimmed, the all-empty ,, line is skipped, and the
                   ' short line e is padded with Nothing to the three fields of the first line.
                   IO.File.WriteAllText(inport_fpath, " a ,""b,c"",d" & vbCrLf & ",," & vbCrLf & "e" & vbCrLf, SJis)
                   csvRecords.Clear()
                   csv_read()
                   Assert.Equal(2, csvRecords.Count)
                   Assert.Equal({"a", "b,c", "d"}, CType(csvRecords(0), String()))
                   Assert.Equal({"e", Nothing, Nothing}, CType(csvRecords(1), String()))

                   csvRecords.Clear()
                   ' Two columns of the same name are refused.
                   csvRecords.Add(New String() {"x", "x"})
                   Answer("OK")
                   Assert.False(ip_col_chk())
                   ' An empty header name is refused on キャンセル; with OK it is accepted and filled
                   ' with the column's default name, FD002 for the second position.
                   csvRecords(0) = New String() {"x", ""}
                   Answer("キャンセル")
                   Assert.False(ip_col_chk())
                   Answer("OK")
                   Assert.True(ip_col_chk())
                   Assert.Equal("FD002", CType(csvRecords(0), String())(1))
               End Sub)
    End Sub

    <Fact>
    Public Sub Admin_password_is_set_then_checked()
        UI.Run(Sub()
                   UI.Start()
                   SQL_CMD1(111, "FD001", "", "", "")
                   Fm.TabControl1.SelectedIndex = 3
                   ' With no admin password stored, the first click asks only for the new one.
                   Answer("=secret", "OK", "OK")
                   Fm.B_password_a.PerformClick()
                   SQL_CMD1(112, "", "", "", "")
                   Assert.Equal("secret", ad_password)

                   ' Once a password exists, the old one is asked first, and a wrong one ends with
                   ' パスワード NG.
                   Answer("OK", "=wrong", "OK", "OK")
                   Fm.B_password_a.PerformClick()
                   Assert.Contains("パスワード NG", UI.Seen)
                   ' The right password gives パスワード OK and then asks for and stores the new one.
                   Answer("OK", "=secret", "OK", "OK", "OK", "=next", "OK", "OK")
                   Fm.B_password_a.PerformClick()
                   Assert.Contains("パスワード OK", UI.Seen)
                   SQL_CMD1(112, "", "", "", "")
                   Assert.Equal("next", ad_password)

                   ' The user password is stored as such and leaves the admin password alone.
                   Answer("=user", "OK", "OK")
                   Fm.B_password_p.PerformClick()
                   ' ad_password keeps its value until it is read again, and the read shows both
                   ' passwords kept apart.
                   Assert.Equal("next", ad_password)
                   SQL_CMD1(112, "", "", "", "")
                   Assert.Equal({"next", "user"}, {ad_password, pu_password})
                   Assert.Equal(0, Pending())
               End Sub)
    End Sub

    <Fact>
    Public Sub Count_turns_red_when_the_file_changes()
        UI.Run(Sub()
                   UI.Start()
                   db_inf_get()
                   Pump(6)
                   ' Before the file changes, the count is not red.
                   Assert.NotEqual(Color.Red, Fm.L_rown.ForeColor)
                   ' Moving the file's write time a minute ahead counts as a change to the
                   ' database, which turns the count red.
                   IO.File.SetLastWriteTime(DbPath, Now.AddMinutes(1))
                   Assert.True(WaitUntil(Function() Fm.L_rown.ForeColor = Color.Red))
                   ' Reading the database information again clears the red.
                   db_inf_get()
                   Assert.True(WaitUntil(Function() Fm.L_rown.ForeColor <> Color.Red))
               End Sub)
    End Sub

    <Fact>
    Public Sub Selected_image_path_is_previewed()
        UI.Run(Sub()
                   UI.Start()
                   Dim png = IO.Path.Combine(IO.Path.GetDirectoryName(DbPath), "p.png")
                   Using b As New Bitmap(4, 4)
                       b.Save(png, Imaging.ImageFormat.Png)
                   End Using
                   ' The program takes a path as a drive or share path, which "//" gives on Linux.
                   Insert({"/" & png})
                   Fm.データ表示TS.PerformClick()
                   ' Making the path cell current brings up the image preview; WaitUntil allows
                   ' for it appearing after the selection.
                   Fm.DataGridView1.CurrentCell = Fm.DataGridView1(1, 0)
                   Assert.True(WaitUntil(Function() Fm.Panel1.BackgroundImage IsNot Nothing))
               End Sub)
    End Sub

End Class
