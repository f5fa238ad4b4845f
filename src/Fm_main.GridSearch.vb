Partial Class Fm_main
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Disabled: shows 使用禁止 and returns, and both parameters are unused.
    ''' </summary>
    Sub serch_all(ByVal all_f As Boolean, ByVal d_count As Integer)
        MsgBox("使用禁止")
        Return
    End Sub
    Private Sub 削除TS_Click(sender As System.Object, e As System.EventArgs) Handles 削除TS.Click
        行削除()
    End Sub

    ''' <summary>
    ''' sql_exe 201 deletes without rebinding the grid, so the row count is read again with
    ''' kensu_get into L_rown and the last select is rerun by sub_serch to show the remaining rows.
    ''' </summary>
    Sub 行削除()
        del_exe()
        Dim dakensu As Integer
        kensu_get(dakensu)
        L_rown.Text = dakensu
        sub_serch()
        database_acf = True
    End Sub

    Private Sub 先頭データ表示指定件数ToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles 先頭データ表示指定件数ToolStripMenuItem.Click
        serch_all_o()
        database_acf = True
    End Sub
    Sub serch_all_o()
        Dim Cancel1 As Boolean
        On Error GoTo L0
        Dim vstr As String
        Dim stx As String
        Dim md_count As Integer
        stx = "データ出力件数指定" & Environment.NewLine & "最後から出力するデータ件数を指定して下さい。" & Environment.NewLine & "指定しない場合は、10件出力となります。"
        vstr = exact_inputbox(stx, "", 2, Cancel1)


        ' Cancel, or any text that M_chk.Validation.IsNumeric rejects, passes 0 to
        ' auto_data_shows. An entry of 25 passes 25.
        If Cancel1 Then
            md_count = 0
        Else
            If M_chk.Validation.IsNumeric(vstr) Then
                md_count = Integer.Parse(vstr)
            Else
                md_count = 0
            End If
        End If
        M_DataAdapter.DataGridView_put_sql(auto_data_shows(md_count))

        Return
L0:     Debug.Print("Error! ")
    End Sub

    Private Sub 先頭データ表示10件ToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles 先頭データ表示10件ToolStripMenuItem.Click

        M_DataAdapter.DataGridView_put_sql(auto_data_shows(10))
        database_acf = True
    End Sub
    ''' <summary>
    ''' Builds a WHERE fragment that ORs one test per column from col_name index 1 to
    ''' UBound(col_name), leaving out index 0. Single quotes in the word are doubled, so O'Brien
    ''' becomes O''Brien, and without CB_eq each test is a LIKE with % on both sides.
    ''' </summary>
    Function sjyoken_make()
        On Error GoTo L0
        Dim wo As Integer
        Dim wp As String
        sjyoken_make = " "
        ' After the loop wo equals UBound(col_name), so the last column is added below without a
        ' trailing or. With UBound 3 and the word ab, equality mode gives col1='ab' or col2='ab'
        ' or col3='ab' with the real column names in place.
        For wo = 1 To UBound(col_name) - 1
            If CB_eq.Checked Then
                wp = " " & col_name(wo) & "='" & B_searchw.Text.Replace("'", "''") & "'"
            Else
                wp = " " & col_name(wo) & " like '%" & B_searchw.Text.Replace("'", "''") & "%'"
            End If
            sjyoken_make = sjyoken_make & wp & " or "
        Next
        If CB_eq.Checked Then
            wp = " " & col_name(wo) & "='" & B_searchw.Text.Replace("'", "''") & "'"
        Else
            wp = " " & col_name(wo) & " like '%" & B_searchw.Text.Replace("'", "''") & "%'"
        End If

        Return sjyoken_make & wp
' On an error the function returns the fragment built so far.
L0:     Debug.Print("Error! ")
    End Function

    Private Sub CB_eq_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles CB_eq.CheckedChanged
        ' The check state is saved with put_cb under the key CB_eq.
        put_cb("CB_eq", CB_eq.Checked)
    End Sub

    Private Sub DataGridView1_CellContentClick(sender As System.Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellContentClick



    End Sub

    Private Sub DataGridView1_CellClick(sender As System.Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellClick
        On Error GoTo L0
        ' Any cell click clears edit_ingf, and now_data_get is called only while RB_edit is
        ' checked.
        edit_ingf = False

        If RB_edit.Checked Then
            now_data_get()
        End If
        Return
L0:     Debug.Print("Error! ")
    End Sub

    Private Sub データベース切換ToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles データベース切換ToolStripMenuItem.Click
        system_f_sel(0)
    End Sub

    Private Sub Fm_main_FormClosed(sender As System.Object, e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
        ' Closes the Help window that Button3_Click shows, so it does not stay open after the main
        ' form.
        Help.Close()
    End Sub

    Private Sub インポートToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles インポートToolStripMenuItem.Click
        On Error GoTo L0
        import_ex()
        Return
L0:     Debug.Print("Error! ")
    End Sub

    Private Sub 列名修正TS_Click(sender As System.Object, e As System.EventArgs) Handles 列名修正TS.Click
        On Error GoTo L0
        system_f_sel(1)
        RB_col.Checked = True

        Return
L0:     Debug.Print("Error! ")
    End Sub

    Private Sub その他設定ToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles その他設定ToolStripMenuItem.Click

        system_f_sel(2)

    End Sub

    Private Sub Panel1_Paint(sender As System.Object, e As System.Windows.Forms.PaintEventArgs) Handles Panel1.Paint

    End Sub

    Private Sub T_picture_Tick(sender As System.Object, e As System.EventArgs) Handles T_picture.Tick
        On Error GoTo L0
        If table_rowm = 0 Then
            Exit Sub
        End If
        Dim path_f As Boolean
        Dim ext As String
        Dim image_f As Boolean
        Dim path_d As String
        ' The previous image is kept so that it can be disposed at the end if a different image,
        ' or none, replaced it.
        Dim old_image As Image = Panel1.BackgroundImage
        ' Exit For below makes the loop run at most once, and it reads CurrentCell rather than the
        ' loop's cell, so the preview follows the current cell whenever any cell is selected.
        For Each CellE As DataGridViewCell In DataGridView1.SelectedCells
            ' A DBNull cell leaves the preview unchanged.
            If IsDBNull(DataGridView1.CurrentCell.Value) Then
                Exit Sub
            End If
            path_d = DataGridView1.CurrentCell.Value
            Dim pattern As String

            ' The pattern accepts a path that starts with a drive letter and colon or a separator,
            ' followed by one or more separator-plus-name segments without invalid file name
            ' characters. C:\img\a.png matches, while a.png and a bare C: do not.
            pattern = New String(System.IO.Path.GetInvalidFileNameChars())
            'パターンをエスケープする
            pattern = System.Text.RegularExpressions.Regex.Escape(pattern)
            '「\」をエスケープする
            Dim sep As String = System.Text.RegularExpressions.Regex.Escape(
                System.IO.Path.DirectorySeparatorChar.ToString())
            'パターンを作成し、少なくともディレクトリ名部分があるとする
            pattern = String.Format("^(?:[a-z]:|{1})(?:{1}[^{0}]+)+$",
                pattern, sep)

            If System.Text.RegularExpressions.Regex.IsMatch(path_d, pattern, System.Text.RegularExpressions.RegexOptions.IgnoreCase) Then
                path_f = True

            Else
                path_f = False
            End If
            If path_f Then
                ' When the path equals image_memo the panel is left as it is, so the same file is
                ' not reloaded at each tick.
                If path_d <> image_memo Then
                    ' Set first, so that a file that does not load is not tried again at each tick.
                    image_memo = path_d
                    ext = System.IO.Path.GetExtension(path_d)
                    ext = ext.ToLower

                    ' Only these extensions are tried, compared in lower case, so A.PNG counts as
                    ' .png.
                    image_f = False
                    If ext = ".bmp" Then image_f = True
                    If ext = ".gif" Then image_f = True
                    If ext = ".jpg" Then image_f = True
                    If ext = ".jpeg" Then image_f = True
                    If ext = ".jpe" Then image_f = True
                    If ext = ".tif" Then image_f = True
                    If ext = ".tiff" Then image_f = True
                    If ext = ".png" Then image_f = True
                    If ext = ".pdf" Then image_f = True

                    ' A path that fails the extension test or does not exist clears the panel.
                    If image_f And System.IO.File.Exists(path_d) Then
                        Me.Panel1.BackgroundImageLayout = ImageLayout.Zoom
                        Panel1.BackgroundImage = System.Drawing.Image.FromFile(path_d)
                    Else
                        Panel1.BackgroundImage = Nothing
                    End If
                Else

                End If
            Else
                ' Text that is not a path clears the panel.
                Panel1.BackgroundImage = Nothing

            End If
            image_memo = path_d
            Exit For
        Next
        ' When the path was unchanged the panel still holds old_image, so it is not disposed.
        If old_image IsNot Nothing AndAlso old_image IsNot Panel1.BackgroundImage Then old_image.Dispose()

        Return
L0:     Debug.Print("Error! ")
    End Sub
    Sub columnf_put()
        On Error GoTo L0

        ' The box offers 0 to 50, so item index equals the value. A retu_kotein outside that range
        ' throws at the selection and ends in L0.
        CB_columnf.Items.Clear()
        Dim i As Integer
        For i = 0 To 50
            CB_columnf.Items.Add(i)
        Next
        CB_columnf.SelectedIndex = retu_kotein
        Return
L0:     Debug.Print("Error! ")
    End Sub

    Private Sub CB_columnf_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles CB_columnf.SelectedIndexChanged
        On Error GoTo L0

        ' Only while fm_main_if is True is the choice stored with SQL_CMD1 code 281 under FD001,
        ' copied to retu_kotein and applied by retukotei_r. Otherwise only the box changes.
        If fm_main_if Then
            SQL_CMD1(281, "FD001", CB_columnf.SelectedIndex, "", "")
            retu_kotein = CB_columnf.SelectedIndex
            retukotei_r()
        End If

        Return
L0:     Debug.Print("Error! ")
    End Sub
    ''' <summary>
    ''' Reruns sql_ex_memo through M_DataAdapter when a database path is set. The select check is a
    ''' case-insensitive substring test, so SELECT * FROM TABLE1 passes, while an empty memo or text
    ''' without select does nothing.
    ''' </summary>
    Sub sub_serch()
        If db_now_path = "" Then
            Exit Sub
        End If


        If sql_ex_memo = "" Then
            Exit Sub
        End If

        Dim tmp As String
        tmp = sql_ex_memo.ToLower
        If tmp.IndexOf("select") = -1 Then
            Exit Sub
        End If

        M_DataAdapter.DataGridView_put_sql(sql_ex_memo)
    End Sub
    ''' <summary>
    ''' Loads the last select into the grid over its own connection, not through M_DataAdapter.
    ''' </summary>
    Sub sub_serch_memo()
        If db_now_path = "" Then
            Exit Sub
        End If


        If sql_ex_memo = "" Then
            Exit Sub
        End If

        Dim tmp As String
        tmp = sql_ex_memo.ToLower
        If tmp.IndexOf("select") = -1 Then
            Exit Sub
        End If
        ' The grid is unbound and repainted before the load, so it stays empty if the query fails.
        DataGridView1.DataSource = Nothing

        Me.Refresh()

        Dim dataT = New DataTable
        Dim db_cn = New SQLite.SQLiteConnection

        db_cn.ConnectionString = "Version=3;Data Source=" & db_now_path & ";New=False;Compress=True;"
        With db_cn
            Try
                ' A failure to open the database is caught by the outer Try and shows no message.
                .Open()
                Dim db_cmd As SQLite.SQLiteCommand
                Dim db_dr As SQLite.SQLiteDataReader
                Dim r_transaction As SQLite.SQLiteTransaction

                Try


                    db_cmd = .CreateCommand
                    db_cmd.CommandText = "PRAGMA table_info(table1)"
                    r_transaction = .BeginTransaction
                    db_dr = db_cmd.ExecuteReader()


                    While db_dr.Read()
                        dataT.Columns.Add(db_dr.GetString(1), GetType(String))
                    End While
                    db_dr.Close()

                    db_cmd = .CreateCommand

                    db_cmd.CommandText = sql_ex_memo
                    db_dr = db_cmd.ExecuteReader()

                    While db_dr.Read()
                        kobetu_get(db_dr)
                        dataT.Rows.Add(raw_d)
                    End While
                    DataGridView1.DataSource = dataT
                    dg_editex()


                Catch ex As Exception
                    Exact_msgc("", "エラー！" & Environment.NewLine & ex.Message, 1, False, False, Exact_mbs, 0, "", "", "", clpbn, clk)
                Finally
                    ' The read transaction is committed even after an error, and
                    ' DataGridView_put_after runs whether or not the load succeeded.
                    If r_transaction IsNot Nothing Then r_transaction.Commit()
                    If db_dr IsNot Nothing Then db_dr.Close()
                    db_cmd.Dispose()
                    .Close()
                    .Dispose()
                    DataGridView_put_after()
                End Try

            Catch ex As Exception


            End Try
        End With

    End Sub

    Private Sub 操作TS_Click(sender As System.Object, e As System.EventArgs) Handles 操作TS.Click

    End Sub

    Private Sub 前回select文再実行ToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles 前回select文再実行ToolStripMenuItem.Click
        before_sex(True)
        database_acf = True
    End Sub

    ''' <summary>
    ''' With msg_f True the SQL is shown and rerun only when the two-button dialog returns clpbn 1.
    ''' With msg_f False it reruns at once. An empty memo does nothing, and one without select gets
    ''' a message.
    ''' </summary>
    Sub before_sex(ByVal msg_f As Boolean)
        Dim tmp As String

        On Error GoTo L0
        If sql_ex_memo = "" Then
            Exit Sub
        End If
        tmp = sql_ex_memo.ToLower
        If tmp.IndexOf("select") = -1 Then
            tmp = "前回実行したSQL文は、select文ではありませんので、" & Environment.NewLine & "実行出来ません。"
            Exact_msgc("", tmp, 1, False, False, Exact_mbs, 0, "", "", "", clpbn, clk)
            Exit Sub
        End If

        If msg_f Then
            tmp = "前回実行したSQL文は、" & Environment.NewLine & sql_ex_memo & Environment.NewLine & "です。" & Environment.NewLine & "実行しますか？"

            Exact_msgc("", tmp, 2, False, False, Exact_mbs, 0, "", "", "", clpbn, clk)
            If clpbn = 1 Then
                sub_serch()
            End If
        Else
            sub_serch()
        End If

        Return
L0:     Debug.Print("Error! ")
    End Sub

    Sub dg_editex()
        Try
            ' When editing is allowed, column 0 stays read-only because its value is the SSID key
            ' used by updates and deletes. Errors, such as a grid with no columns, are ignored.
            If CB_dgeditok.Checked Then
                Me.DataGridView1.ReadOnly = False
                Me.DataGridView1.Columns(0).ReadOnly = True

            Else
                Me.DataGridView1.ReadOnly = True
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Writes each selected row back inside one transaction, only after BeginT_ori succeeds.
    ''' TransactC_ori always runs in Finally.
    ''' </summary>
    Sub data_edit_ex_dg()
        If db_now_path = "" Then
            Exit Sub
        End If

        Dim db_cn = New SQLite.SQLiteConnection

        db_cn.ConnectionString = "Version=3;Data Source=" & db_now_path & ";New=False;Compress=True;"

        If Not BeginT_ori(True) Then
            Exit Sub
        End If

        With db_cn
            Try
                .Open()
                Dim db_cmd As SQLite.SQLiteCommand
                Dim r_transaction As SQLite.SQLiteTransaction
                Try


                    db_cmd = .CreateCommand
                    r_transaction = .BeginTransaction

                    ' row_n holds 1-based row numbers ending in a 0 sentinel from select_rawget,
                    ' so the loop stops at the first 0. With rows {3,6,0}, UBound is 2 and rows 3
                    ' and 6 are written.
                    For rwa = 0 To UBound(row_n) - 1
                        If row_n(rwa) = 0 Then
                            Exit For
                        End If
                        now_data_get_dg(row_n(rwa))

                        ' An empty key inserts a new row with NULL as its first value. Otherwise
                        ' the row with that SSID is updated.
                        If LB_colxd_dg(0) = "" Then
                            db_cmd.CommandText = "INSERT INTO TABLE1 VALUES(NULL," & data_edit_code_dg_ins() & ")"

                        Else

                            db_cmd.CommandText = "UPDATE TABLE1 set " & data_edit_code_dg() & " where SSID=" & LB_colxd_dg(0)

                        End If
                        Console.WriteLine(db_cmd.CommandText)

                        db_cmd.ExecuteNonQuery()
                    Next
                    r_transaction.Commit()
                    Exact_msgc("", "編集実行しました。", 1, False, False, Exact_mbs, 0, "", "", "", clpbn, clk)

                Catch ex As Exception
                    ' Rows already written in this call are undone, so none of them is kept.
                    If r_transaction IsNot Nothing Then r_transaction.Rollback()
                    Exact_msgc("", "エラー！" & Environment.NewLine & ex.Message, 1, False, False, Exact_mbs, 0, "", "", "", clpbn, clk)
                Finally

                    TransactC_ori()
                    db_cmd.Dispose()
                    .Close()
                    .Dispose()

                End Try

            Catch ex As Exception


            End Try
        End With

    End Sub

    Private Sub Button12_Click(sender As System.Object, e As System.EventArgs) Handles Button12.Click
        行削除()
    End Sub

    Private Sub Button14_Click(sender As System.Object, e As System.EventArgs) Handles Button14.Click
        dg_direct_editex()
    End Sub

    Private Sub ToolStripMenuItem3_Click(sender As System.Object, e As System.EventArgs) Handles ToolStripMenuItem3.Click
        dg_direct_editex()
    End Sub
    Sub dg_direct_editex()
        On Error GoTo L0
        ' row_n is cleared first, and select_rawget then replaces it. A 0 at index 0 means no
        ' whole row was selected.
        ReDim row_n(100000)
        select_rawget()
        If row_n(0) = 0 Then
            Exact_msgc("", "書き込む行が選択されていません", 1, False, False, Exact_mbs, 0, "", "", "", clpbn, clk)
            Exit Sub
        End If
        ' clpbn 2 after this two-button dialog means the user declined, and nothing is written.
        Exact_msgc("", "選択した行を行単位で書き込みます。(編集)", 2, False, False, True, 0, "", "", "", clpbn, clk)
        If clpbn = 2 Then
            Exit Sub
        End If
        ' The last select is rerun afterwards so the grid shows what was written.
        data_edit_ex_dg()
        sub_serch()
        Return
L0:     Debug.Print("Error! ")
    End Sub
    ''' <summary>
    ''' Collects selected rows as index plus 1, so that 0 can mark the unused slots of the fixed
    ''' 100001-element buffer. Duplicates are dropped in first-seen order, so all trailing zeros
    ''' collapse into one 0 after the selected rows. Selecting rows 2 and 5 gives {3,6,0}.
    ''' </summary>
    Sub select_rawget()
        Dim icnt As Integer
        Dim sel_rows(100000) As Integer
        Dim sel_row As DataGridViewRow

        For Each sel_row In DataGridView1.SelectedRows
            Console.WriteLine(sel_row.Index)
            sel_rows(icnt) = sel_row.Index + 1
            icnt = icnt + 1
        Next

        Dim inList As New ArrayList(sel_rows.Length)
        Dim val As Integer
        For Each val In sel_rows
            If Not inList.Contains(val) Then
                inList.Add(val)
            End If
        Next
        row_n = inList.ToArray(GetType(Integer))
    End Sub

    ''' <summary>
    ''' Disabled: shows 使用禁止 and returns.
    ''' </summary>
    Sub top10()
        MsgBox("使用禁止")
        Return
    End Sub

    Private Sub Button5_Click(sender As System.Object, e As System.EventArgs) Handles Button5.Click

    End Sub

    Private Sub Button7_Click(sender As System.Object, e As System.EventArgs) Handles Button7.Click

    End Sub

    Private Sub F_system_Activated(sender As System.Object, e As System.EventArgs) Handles MyBase.Activated
    End Sub

    Private Sub TabControl1_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles TabControl1.SelectedIndexChanged

        On Error GoTo L0

        ' On each tab change the column and search lists are refilled in this order, and LB_colxd
        ' is resized to max_columns, dropping its earlier values. Any error skips the remaining
        ' steps and only prints to debug.
        colom_lbxput()
        get_serch_inid0()
        colom_lbsput()
        get_serch_inid1()
        colom_lbsput_d1()
        get_serch_inid2()
        colom_lbsput_d2()
        enabled_ex()
        ReDim LB_colxd(max_columns)
        T_serch_b.Enabled = True
        ' With OwnerDrawFixed, Windows Forms raises DrawItem to paint each item of these lists.
        LB_col.DrawMode = DrawMode.OwnerDrawFixed
        LB_colx.DrawMode = DrawMode.OwnerDrawFixed

        LB_serch.DrawMode = DrawMode.OwnerDrawFixed
        LB_serch_d1.DrawMode = DrawMode.OwnerDrawFixed
        LB_serch_d2.DrawMode = DrawMode.OwnerDrawFixed

        LB_col.HorizontalScrollbar = True
        colom_lbput()
        ' An empty first column name after colom_lbput is taken as no table, and L1 shows the
        ' message.
        If col_name(0) = "" Then
            GoTo L1
        End If

        Return
L0:     Debug.Print("Error! ")
        Return
L1:     Exact_msgc("", "エラー！　テーブルが作成されているかチェックして下さい。", 1, False, False, Exact_mbs, 0, "", "", "", clpbn, clk)

    End Sub

    Sub 入力規則_列幅設定関係_フォーム表示処理()
        On Error GoTo L0
        ' The data reads run before the box fills below, which read col_name, width_d, nkisoku_d,
        ' retu_kotein and input_kd. Setting CB_columnf here may also raise its
        ' SelectedIndexChanged handler.
        Call col_dread()
        SQL_CMD1(262, "", "", "", "")
        SQL_CMD1(272, "", "", "", "")
        SQL_CMD1(282, "", "", "", "")
        CB_columnf.SelectedIndex = retu_kotein
        colmn_cbox()

        colmn_cboxw()
        colmn_cboi()
        colmn_cboxik()
        Return
L0:     Debug.Print("Error! ")

    End Sub

    ''' <summary>
    ''' Item index equals column index, 0 to max_columns. An empty name shows as a space and an
    ''' empty width as 0. fStrCut cuts them to 20 and 8, giving entries such as 【name】【120】.
    ''' </summary>
    Sub colmn_cbox()
        On Error GoTo L0
        Dim ot As String
        CB_column.Items.Clear()
        For nn = 0 To max_columns
            ot = col_name(nn)

            If ot = "" Then
                ot = " "
            End If
            Dim ow As String
            If width_d(nn) = "" Then
                ow = "0"
            Else
                ow = width_d(nn)
            End If

            CB_column.Items.Add("【" & fStrCut(ot, 20) & "】【" & fStrCut(ow, 8) & "】")


        Next
        Return
L0:     Debug.Print("Error! ")
    End Sub
    Sub colmn_cboxw()
        On Error GoTo L0
        CB_columnw.Items.Clear()
        ' Widths 20 to 1000 are offered, so a width w sits at item index w - 20. For example, 120
        ' is at index 100.
        For nn = 20 To 1000
            CB_columnw.Items.Add(nn)
        Next

        Return
L0:     Debug.Print("Error! ")
    End Sub


    ''' <summary>
    ''' Same layout as colmn_cbox but with the input rule, cut to 14, and a space for an empty rule.
    ''' </summary>
    Sub colmn_cboi()
        On Error GoTo L0
        Dim ot As String
        CB_inputchk.Items.Clear()
        For nn = 0 To max_columns
            ot = col_name(nn)

            If ot = "" Then
                ot = " "
            End If
            Dim ow As String
            If nkisoku_d(nn) = "" Then
                ow = " "
            Else
                ow = nkisoku_d(nn)
            End If

            CB_inputchk.Items.Add("【" & fStrCut(ot, 20) & "】【" & fStrCut(ow, 14) & "】")


        Next
        Return
L0:     Debug.Print("Error! ")
    End Sub
    Sub colmn_cboxik()
        On Error GoTo L0
        Dim ot As String
        CB_inputchkk.Items.Clear()
        ' Only non-empty entries of input_kd 0 to 1000 are listed. After a blank entry, an item
        ' index no longer equals the array index.
        For nn = 0 To 1000
            ot = input_kd(nn)
            If ot <> "" Then
                CB_inputchkk.Items.Add(ot)
            End If
        Next
        Return
L0:     Debug.Print("Error! ")
    End Sub

    Private Sub F_system_FormClosed(sender As System.Object, e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed

    End Sub
End Class
