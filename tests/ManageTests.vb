''' <summary>The 検索、管理 tab: column names, row edit and add, the detailed search.</summary>
Public Class ManageTests

    ''' <summary>The started program with the 検索、管理 tab open.</summary>
    Private Shared Sub Open()
        ' Choosing tab 0 first makes choosing tab 1 a real change, so the tab is set up even when
        ' it was already open.
        UI.Start()
        Fm.TabControl1.SelectedIndex = 0
        Fm.TabControl1.SelectedIndex = 1
    End Sub

    <Fact>
    Public Sub Renamed_column_keeps_its_values()
        UI.Run(Sub()
                   Open()
                   Insert({"a", "b", "kept"})
                   ' The third column holds kept, and the rename appends x to its old name.
                   Dim old = col_name(3)
                   Fm.RB_col.Checked = True
                   Fm.LB_col.SelectedIndex = 3
                   Answer("OK", "=" & old & "x", "OK", "OK", "OK")
                   Fm.retu_edit_ex()
                   Assert.Equal(0, Pending())
                   Assert.Equal(old & "x", col_name(3))
                   ' Querying by the new name shows the column was renamed in TABLE1 itself, with
                   ' its value.
                   Assert.Equal({"kept"}, Sql("SELECT " & old & "x FROM TABLE1"))
               End Sub)
    End Sub

    <Fact>
    Public Sub Edited_row_is_written_unless_another_client_changed_it()
        UI.Run(Sub()
                   Open()
                   Insert({"a", "b"})
                   ' Sets the postal-code rule on FD002 and reads it back, so the edit below is
                   ' checked and corrected by it.
                   SQL_CMD1(271, "FD002", "郵便番号", "", "")
                   SQL_CMD1(272, "", "", "", "")
                   Answer("OK")
                   Fm.RB_edit.Checked = True
                   M_DataAdapter.DataGridView_put_sql("select * from TABLE1")
                   Fm.DataGridView1.CurrentCell = Fm.DataGridView1(1, 0)
                   now_data_get()

                   Answer("OK")
                   ' B_deex is clicked before an edit and again after it, the 編集開始 and 書込実行 steps
                   ' of the guide.
                   Fm.B_deex.PerformClick()
                   Fm.LB_colx.SelectedIndex = 2
                   Answer("=1234567", "OK", "OK")
                   Fm.edit_add_ex()
                   Assert.Contains("【1234567】を【123-4567】に修正しました。", UI.Seen)
                   Answer("OK", "OK")
                   Fm.B_deex.PerformClick()
                   Assert.Equal({"123-4567"}, Sql("SELECT FD002 FROM TABLE1"))

                   now_data_get()
                   Answer("OK")
                   Fm.B_deex.PerformClick()
                   ' Another client changes FD001 after editing starts, so the write is refused
                   ' with 書き込み出来ません and that client's value stays.
                   Sql("UPDATE TABLE1 SET FD001='other'")
                   Fm.LB_colx.SelectedIndex = 1
                   Answer("=mine", "OK", "OK", "OK")
                   Fm.edit_add_ex()
                   Fm.B_deex.PerformClick()
                   Assert.Contains(UI.Seen, Function(s) s.StartsWith("書き込み出来ません。"))
                   Assert.Equal({"other"}, Sql("SELECT FD001 FROM TABLE1"))

                   ' A write that fails, here on a database another client holds, says so.
                   now_data_get()
                   Answer("OK")
                   Fm.B_deex.PerformClick()
                   Fm.LB_colx.SelectedIndex = 1
                   Answer("=mine", "OK", "OK", "OK")
                   Fm.edit_add_ex()
                   Locked(Sub() Fm.B_deex.PerformClick())
                   Assert.StartsWith("エラー！", UI.Seen.Last())
                   Assert.Equal({"other"}, Sql("SELECT FD001 FROM TABLE1"))
                   ' The rule on FD002 is cleared and read again, so later tests see no rule.
                   SQL_CMD1(271, "FD002", "", "", "")
                   SQL_CMD1(272, "", "", "", "")
               End Sub)
    End Sub

    <Fact>
    Public Sub Added_row_is_inserted_and_counted()
        UI.Run(Sub()
                   Open()
                   ' Leaving 検索 or 列名編集 mode drops add mode, so none is chosen first.
                   Fm.RB_serch.Checked = False
                   Fm.RB_col.Checked = False
                   Answer("OK")
                   Fm.RB_dadd.Checked = True
                   ' The values to add are reset to 100 empty entries, 0 to 99, before the list is
                   ' refilled from them.
                   ReDim LB_colxd(99)
                   colom_lbxput()
                   Fm.LB_colx.SelectedIndex = 1
                   Answer("=added", "OK")
                   Fm.edit_add_ex()
                   ' While another client holds the database the add fails, and says so.
                   Answer("OK", "OK")
                   Locked(Sub() Fm.B_radd.PerformClick())
                   Assert.StartsWith("エラー！", UI.Seen.Last())
                   ' The failed add leaves TABLE1 empty, so the retry below is the only insert.
                   Assert.Empty(Sql("SELECT FD001 FROM TABLE1"))
                   Answer("OK", "OK")
                   Fm.B_radd.PerformClick()
                   Assert.Equal(0, Pending())
                   Assert.Equal({"added"}, Sql("SELECT FD001 FROM TABLE1"))
                   ' The row count label is updated to 1 after the add.
                   Assert.Equal("1", Fm.L_rown.Text)
               End Sub)
    End Sub

    <Fact>
    Public Sub Dropped_path_lands_in_the_chosen_value()
        UI.Run(Sub()
                   Open()
                   Fm.RB_serch.Checked = False
                   Fm.RB_col.Checked = False
                   Answer("OK", "OK")
                   Fm.RB_dadd.Checked = True
                   Fm.CB_dolop.Checked = True
                   Fm.LB_colx.SelectedIndex = 4
                   Answer("OK")
                   ' With CB_dolop checked, the dropped path goes into the chosen value, index 4,
                   ' both in LB_colxd and in the shown list.
                   Drop(Fm, "B_dorop_DragDrop", Fm.B_dorop, "/tmp/a folder")
                   Fm.CB_dolop.Checked = False
                   Assert.Equal("/tmp/a folder", LB_colxd(4))
                   Assert.Equal("/tmp/a folder", Fm.LB_colx.Items(4))
               End Sub)
    End Sub

    ''' <summary>Chooses an operator for a row through the operator list (F_serch_int).</summary>
    Private Shared Sub Choose(row As Integer, op As String)
        ' kensakuj_ex opens the operator window for the chosen row; WaitUntil polls until it is
        ' open, and the operator is picked by its position in int_d.
        Fm.LB_serch.SelectedIndex = row
        Fm.kensakuj_ex()
        Dim f As F_serch_int = Nothing
        WaitUntil(Function()
                      f = Application.OpenForms.OfType(Of F_serch_int).FirstOrDefault()
                      Return f IsNot Nothing
                  End Function)
        f.ListBox1.SelectedIndex = Array.IndexOf(int_d, op)
        f.select_ex()
    End Sub

    Private Shared Sub Value1(row As Integer, v As String)
        Fm.LB_serch_d1.SelectedIndex = row
        Answer("=" & v, "OK")
        Fm.atai1_ex()
    End Sub

    Private Shared Sub Value2(row As Integer, v As String)
        Fm.LB_serch_d2.SelectedIndex = row
        Answer("=" & v, "OK")
        Fm.atai2_ex()
    End Sub

    <Fact>
    Public Sub Detailed_search_finds_matching_rows_and_clear_all_empties_it()
        UI.Run(Sub()
                   Open()
                   Insert({"apple", "15"}, {"apple", "25"}, {"pineapple", "12"}, {"banana", "18"})
                   Fm.RB_serch.Checked = True
                   ' Clearing all first keeps conditions saved by earlier runs out of this search.
                   Fm.B_serch_acl.PerformClick()
                   Choose(1, "=")
                   Value2(1, "apple")
                   Choose(2, "<x<")
                   Value1(2, "10")
                   Value2(2, "20")
                   ' Only the apple row with 15 meets both FD001 = apple and 10 < FD002 < 20: 25
                   ' is out of range, and pineapple and banana differ.
                   Fm.B_mserch.PerformClick()
                   Assert.Equal({"15"}, WordTests.Column(2))
                   ' Rows are joined with a lower-case and, while the two halves of the range are
                   ' joined with And, and every value is quoted.
                   Assert.Equal(" " & col_name(1) & " = 'apple' and " & col_name(2) & " > '10' And " & col_name(2) & "< '20'", Fm.L_searchd.Text)

                   Choose(1, "≒")
                   Fm.B_mserch.PerformClick()
                   ' ≒ also matches pineapple, so 12 joins 15, while apple with 25 stays outside
                   ' the range.
                   Assert.Equal({"15", "12"}, WordTests.Column(2))

                   ' The conditions are kept per database and come back.
                   Assert.Equal("≒", get_sql_serch(db_now_path & "_0_1"))
                   Assert.Equal("20", get_sql_serch(db_now_path & "_2_2"))
                   Fm.get_serch_inid1()
                   Assert.Equal("10", LB_serchd1(2))
                   ' Cancelling value 1, or a value that is refused, keeps the one saved.
                   Fm.LB_serch_d1.SelectedIndex = 2
                   Answer("キャンセル")
                   Fm.atai1_ex()
                   ' abc is refused for the range, so value 1 stays 10 in memory and in storage.
                   Answer("=abc", "OK", "OK")
                   Fm.atai1_ex()
                   Assert.Equal("10", LB_serchd1(2))
                   Assert.Equal("10", get_sql_serch(db_now_path & "_1_2"))

                   Fm.B_serch_acl.PerformClick()
                   Assert.Equal("", get_sql_serch(db_now_path & "_0_1"))
                   Assert.Equal("", get_sql_serch(db_now_path & "_1_2"))
                   Assert.Equal("", get_sql_serch(db_now_path & "_2_2"))
                   ' A cleared operator row shows a single space.
                   Assert.Equal(" ", Fm.LB_serch.Items(1))
               End Sub)
    End Sub

    <Fact>
    Public Sub Search_check_refuses_incomplete_conditions()
        UI.Run(Sub()
                   Open()
                   ' Each call clears the lists, fills row 5 from op, v1 and v2, prepares as many
                   ' OK replies as messages are expected and returns the check's result.
                   Dim check = Function(op As String, v1 As String, v2 As String, messages As Integer) As Boolean
                                   Fm.LB_serch_clear()
                                   LB_serchd(5) = op
                                   LB_serchd1(5) = v1
                                   LB_serchd2(5) = v2
                                   colom_lbsput()
                                   Fm.colom_lbsput_d1()
                                   Fm.colom_lbsput_d2()
                                   Answer(Enumerable.Repeat("OK", messages).ToArray())
                                   Return Fm.serch_start_chk()
                               End Function
                   ' An empty row gives 検索条件を設定して下さい; = with only value 1, or with both values, is
                   ' refused; a range needs value 1; a value without an operator gives two
                   ' messages.
                   Assert.False(check("", "", "", 1))
                   Assert.Contains("検索条件を設定して下さい。", UI.Seen)
                   Assert.False(check("=", "", "", 1))
                   Assert.False(check("=", "1", "2", 1))
                   Assert.False(check("<x<", "", "2", 1))
                   Assert.False(check("", "", "2", 2))
                   ' A range with both values, and > with only value 2, pass with no message.
                   Assert.True(check("<x<", "1", "2", 0))
                   Assert.True(check(">", "", "2", 0))
                   Assert.Empty(UI.Unexpected)
                   Fm.LB_serch_clear()
               End Sub)
    End Sub

    <Fact>
    Public Sub Search_values_must_be_numbers_and_in_order()
        UI.Run(Sub()
                   Open()
                   Fm.LB_serch_clear()
                   LB_serchd1(4) = "10"
                   LB_serchd2(4) = "20"
                   Fm.colom_lbsput_d1()
                   Fm.colom_lbsput_d2()
                   Fm.LB_serch_d2.SelectedIndex = 4
                   Answer("=abc", "OK", "OK")
                   ' > needs a number, so abc is refused with a message.
                   Fm.d_serch_d2(4, ">")
                   Assert.Contains("数値を入力する必要があります。", UI.Seen)
                   Answer("=5", "OK", "OK")
                   ' For the range, the new value 2 must exceed value 1 (10), so 5 is refused and
                   ' 20 stays.
                   Fm.d_serch_d2(4, "<x<")
                   Assert.Contains("10　よりも大きい必要があります。", UI.Seen)
                   Assert.Equal("20", LB_serchd2(4))
                   Answer("=abc", "OK")
                   ' ≒ takes text as it is.
                   Fm.d_serch_d2(4, "≒")
                   Assert.Equal("abc", LB_serchd2(4))

                   LB_serchd2(4) = "20"
                   Fm.colom_lbsput_d2()
                   Fm.LB_serch_d1.SelectedIndex = 4
                   Answer("=25", "OK", "OK")
                   ' For <=x<= value 1 must stay below value 2 (20), so 25 is refused and 10
                   ' stays.
                   Fm.d_serch_d1(4, "<=x<=")
                   Assert.Contains("20　よりも小さい必要があります。", UI.Seen)
                   Assert.Equal("10", LB_serchd1(4))
                   Fm.LB_serch_clear()
               End Sub)
    End Sub

    <Fact>
    Public Sub Column_names_follow_the_letter_rules()
        UI.Run(Sub()
                   UI.Start()
                   ' With CB_column_am off, a name must start with a letter and use letters,
                   ' digits and underscores; with it on, 名前 is allowed but - and , are still
                   ' refused.
                   Fm.CB_column_am.Checked = False
                   Assert.True(COLUM_NAME_CHK("abc_1", False))
                   Assert.False(COLUM_NAME_CHK("1abc", False))
                   Assert.False(COLUM_NAME_CHK("名前", False))
                   Fm.CB_column_am.Checked = True
                   Assert.True(COLUM_NAME_CHK("名前", False))
                   Assert.False(COLUM_NAME_CHK("a-b", False))
                   Assert.False(COLUM_NAME_CHK("a,b", False))
               End Sub)
    End Sub

    <Fact>
    Public Sub Input_rules_check_and_correct_values()
        UI.Run(Sub()
                   UI.Start()
                   Dim ret As String = ""
                   Answer("OK")
                   ' 郵便番号 inserts the hyphen after the third digit and reports the change.
                   Assert.True(input_tchk("郵便番号", "1234567", ret))
                   Assert.Equal("123-4567", ret)
                   Answer("OK")
                   Assert.False(input_tchk("数値", "abc", ret))
                   Assert.Contains("入力したデータは、数値ではありません。", UI.Seen)
                   Answer("OK")
                   ' 桁区切り数値 adds a comma every three digits; 1234567 becomes 1,234,567.
                   Assert.True(input_tchk("桁区切り数値", "1234567", ret))
                   Assert.Equal("1,234,567", ret)
                   ' No reply is prepared here, since 0 needs no change.
                   Assert.True(input_tchk("桁区切り数値", "0", ret))
                   Assert.Equal("0", ret)
                   Answer("OK")
                   ' 電話番号 needs the hyphens; without them the number is refused.
                   Assert.False(input_tchk("電話番号", "0312345678", ret))
                   Assert.True(input_tchk("電話番号", "03-1234-5678", ret))
                   Answer("OK")
                   Assert.False(input_tchk("メールアドレス", "a@b", ret))
                   Answer("OK")
                   ' 英数半角大 turns full-width letters and digits into half-width capitals, so ａｂ１
                   ' becomes AB1.
                   Assert.True(input_tchk("英数半角大", "ａｂ１", ret))
                   Assert.Equal("AB1", ret)
                   Assert.Equal(0, Pending())
               End Sub)
    End Sub

End Class
