' Runs the main form's editing, search-condition and column-name controls for the open SQLite
' database, whose path is kept in db_now_path. Row edits take two clicks on B_deex. The first
' click sets edit_ingf and copies the column values LB_colxd into LB_colxdm. The second click
' confirms, then haita_chk compares that copy with the stored row before data_edit_ex writes and
' sub_serch reloads. Timer1 keeps the button captions and the scroll positions of the five lists
' in step, and T_date marks the row count stale. Search values are saved per database and row
' under keys of the form path_0_row, path_1_row and path_2_row, and B_serch_acl blanks them all.
Imports System.Data.SQLite
Imports System.Media
Imports System.IO
Imports System.Data.Odbc

Partial Public Class Fm_main
    Inherits System.Windows.Forms.Form

#Region "処理/編集実行"
    '処理/編集実行
    Private Sub B_deex_Click(sender As Object, e As EventArgs) Handles B_deex.Click

        ' Any runtime error jumps to the handler, which clears edit_ingf, so the next click starts
        ' a new edit instead of trying to write.
        On Error GoTo ErrorHandler

        ' Outside edit mode the click does nothing; Timer1 captions the button 編集無効 then.
        If RB_edit.Checked Then

            ' The first click takes this branch and the second click takes the write branch, with
            ' edit_ingf as the switch between them.
            If edit_ingf = False Then
                ' Setting the flag makes Timer1 recaption the button as the red 書込実行. The copy
                ' taken next is what haita_chk later compares against.
                edit_ingf = True

                '編集時に他のクライアントから編集される事を防ぐ
                LB_colxdm = CType(LB_colxd.Clone(), String())

                Exact_msgc("", "編集を行って下さい。" & Environment.NewLine &
                         "編集が終わったら、【書込実行】をクリックして下さい。", 1, False, False, Exact_mbs, 0, "", "", "", clpbn, clk)

            Else
                ' When dbpath_ok_set(True) returns False, the pending edit is dropped at the Else
                ' branch without writing anything.
                If dbpath_ok_set(True) Then
                    If RB_edit.Checked Then

                        ' Cancel clears the flag, so the next click starts a new edit and takes a
                        ' new copy.
                        If MsgBox("編集を書込実行します宜しいですか？",
                        MsgBoxStyle.OkCancel Or
                        MsgBoxStyle.Question Or
                        MsgBoxStyle.DefaultButton2, "確認") = MsgBoxResult.Cancel Then
                            edit_ingf = False
                            Return
                        End If

                        ' The first copied value, LB_colxdm(0), is passed as the key for
                        ' re-reading the stored row. Any non-blank copied value that no longer
                        ' matches refuses the write.
                        If Not haita_chk(LB_colxdm(0)) Then
                            Exact_msgc("", "書き込み出来ません。" & Environment.NewLine &
                                     "本データは他のクライアントからデータが編集されました。" & Environment.NewLine &
                                     "データを再読込しますので、再度編集を行って下さい。", 1, False, False, Exact_mbs, 0, "", "", "", clpbn, clk)
                            edit_ingf = False
                            ' On a conflict the grid is reloaded, LB_colxd is emptied to
                            ' max_columns + 1 entries and colom_lbxput redraws the content list,
                            ' so the user edits again from fresh data.
                            sub_serch()
                            ReDim LB_colxd(max_columns)
                            colom_lbxput()
                            database_acf = True
                            Return
                        End If

                        ' The flag is cleared before the write, so the next click begins a new
                        ' edit however data_edit_ex ends.
                        edit_ingf = False

                        data_edit_ex()

                        ' The reload after the write lets the grid show what is now stored.
                        sub_serch()

                        database_acf = True

                    End If

                Else
                    edit_ingf = False
                End If
            End If


        End If

        Return
ErrorHandler:
        Debug.Print("Error! ")
        edit_ingf = False
    End Sub

    ''' <summary>
    ''' Returns True only when every non-blank value copied at the start of the edit still equals
    ''' the value now stored, and False on the first difference.
    ''' </summary>
    Function haita_chk(ssid_n As String)

        On Error GoTo ErrorHandler


        ' This call must come before the loop, which reads LB_colxdn right after it.
        SQL_CMD1(142, ssid_n, "", "", "")

        ' Compares the 100 snapshot slots (0 to 99) with LB_colxdn. A slot holding a single space
        ' is skipped, and the first mismatch returns False so the write is refused. Both arrays
        ' need at least 100 entries, as ReDim LB_colxd(max_columns) gives.
        For i As Integer = 0 To max_columns
            If LB_colxdm(i) = " " Then

            Else
                ' For example, if slot 3 held "abc" when editing began and another client has
                ' since stored "abd", the loop returns False at i = 3. Later slots are not looked
                ' at.
                If LB_colxdm(i) = LB_colxdn(i) Then
                Else
                    Return False

                End If
            End If

        Next

        ' This point is reached only when no compared slot differed.
        Return True

ErrorHandler:
        Debug.Print("Error! ")
    End Function


#End Region


    '編集のモードを再表示する
    Sub enabled_ex()
        ' Marks which lists the current mode works on, using an aquamarine label and a bold list
        ' font for active lists and white and regular for the rest. Each call builds new Font
        ' objects from the current ones.
        On Error GoTo ErrorHandler

        If RB_col.Checked = True Then

            L_col.BackColor = Color.Aquamarine
            LB_col.Font = New Font(LB_col.Font, FontStyle.Bold)

        Else

            L_col.BackColor = Color.White
            LB_col.Font = New Font(LB_col.Font, FontStyle.Regular)

        End If

        ' Edit mode and add mode both work on the content list LB_colx.
        If RB_edit.Checked = True Or RB_dadd.Checked = True Then

            L_colx.BackColor = Color.Aquamarine
            LB_colx.Font = New Font(LB_colx.Font, FontStyle.Bold)

        Else
            L_colx.BackColor = Color.White
            LB_colx.Font = New Font(LB_colx.Font, FontStyle.Regular)

        End If


        ' All three search lists (conditions, value 1 and value 2) follow RB_serch alone.
        If RB_serch.Checked = True Then

            L_serch_d1.BackColor = Color.Aquamarine
            LB_serch_d1.Font = New Font(LB_serch_d1.Font, FontStyle.Bold)

        Else

            L_serch_d1.BackColor = Color.White
            LB_serch_d1.Font = New Font(LB_serch_d1.Font, FontStyle.Regular)

        End If

        If RB_serch.Checked = True Then

            L_serch.BackColor = Color.Aquamarine
            LB_serch.Font = New Font(LB_serch.Font, FontStyle.Bold)

        Else

            L_serch.BackColor = Color.White
            LB_serch.Font = New Font(LB_serch.Font, FontStyle.Regular)

        End If

        If RB_serch.Checked = True Then

            L_serch_d2.BackColor = Color.Aquamarine
            LB_serch_d2.Font = New Font(LB_serch_d2.Font, FontStyle.Bold)

        Else

            L_serch_d2.BackColor = Color.White
            LB_serch_d2.Font = New Font(LB_serch_d2.Font, FontStyle.Regular)

        End If


        Return


ErrorHandler:
        Debug.Print("Error! ")
    End Sub

    Private Sub Timer1_Tick(sender As Object, e As EventArgs) Handles Timer1.Tick
        On Error GoTo ErrorHandler

        ' Until a database is open the tick does nothing, so captions and list positions are left
        ' as they are.
        If db_now_path = "" Then

            Return
        End If


        ' Keeps the five side-by-side lists scrolled to the same row.
        topindex_ex()

        ' The grid cursor position is stored in dg_pos_x and dg_pos_y on every tick.
        dg_pos_x = DataGridView1.CurrentCellAddress.X
        dg_pos_y = DataGridView1.CurrentCellAddress.Y

        ' The caption shows the state of the two-click edit: green 編集開始 before the first click,
        ' red 書込実行 while an edit is pending, and black 編集無効 outside edit mode.
        If RB_edit.Checked = True Then

            If edit_ingf = True Then

                B_deex.Text = "書込実行"

                B_deex.ForeColor = Color.Red
            Else

                B_deex.Text = "編集開始"
                B_deex.ForeColor = Color.Green
            End If

        Else
            B_deex.Text = "編集無効"
            B_deex.ForeColor = Color.Black
        End If


        ' The add button turns red while add mode is selected.
        If RB_dadd.Checked = True Then

            B_radd.ForeColor = Color.Red
        Else

            B_radd.ForeColor = Color.Black
        End If


        If dgn_rec = DataGridView1.CurrentCell.RowIndex Then
        Else

            If RB_edit.Checked = True Then

            End If
        End If

        ' dgn_rec keeps the row seen on this tick for the comparison on the next tick.
        dgn_rec = DataGridView1.CurrentCell.RowIndex


        Return

ErrorHandler:
        Debug.Print("Error! ")
    End Sub

    ''' <summary>
    ''' Turns the count red when the database file was written after the date shown; db_inf_get
    ''' clears the flag.
    ''' </summary>
    Private Sub T_date_Tick(sender As Object, e As EventArgs) Handles T_date.Tick
        On Error GoTo ErrorHandler

        If db_now_path = "" Then

            Return
        End If

        ' The check compares text, so the label and CStr of db_date_get must use the same format.
        ' Any difference sets the flag, and this handler never clears it.
        If L_dbdate.Text <> CStr(db_date_get()) Then
            kensu_furuikamo_f = True
        End If
        L_rown.ForeColor = If(kensu_furuikamo_f, Color.Red, SystemColors.ControlText)

        Return

ErrorHandler:
        Debug.Print("Error! ")
    End Sub

    Private Sub L_searchd_Click(sender As Object, e As EventArgs) Handles L_searchd.Click

        ' Passing True keeps the text on the clipboard after the application exits.
        Clipboard.SetDataObject(L_searchd.Text, True)

        Exact_msgc("", "ｸﾘｯﾌﾟﾎﾞｰﾄﾞに入れました。", 1, False, False, Exact_mbs, 0, "", "", "", clpbn, clk)

    End Sub

    Public Sub topindex_ex()
        Dim sw_change As Boolean
        Dim new_topindex As Integer
        On Error GoTo ErrorHandler

        ' Each Case compares the position recorded on the last call with one list's current
        ' TopIndex. The first list found to differ wins, checked in the order LB_col, LB_colx,
        ' LB_serch, LB_serch_d1, LB_serch_d2.
        Select Case oldTopIndex

            Case Is <> LB_col.TopIndex
                new_topindex = LB_col.TopIndex
                sw_change = True


            Case Is <> LB_colx.TopIndex
                new_topindex = LB_colx.TopIndex
                sw_change = True

            Case Is <> LB_serch.TopIndex
                new_topindex = LB_serch.TopIndex
                sw_change = True

            Case Is <> LB_serch_d1.TopIndex
                new_topindex = LB_serch_d1.TopIndex
                sw_change = True

            Case Is <> LB_serch_d2.TopIndex
                new_topindex = LB_serch_d2.TopIndex
                sw_change = True

            Case Else

        End Select

        ' For example, with oldTopIndex = 10, if the user scrolled LB_serch to 14 while the others
        ' stayed at 10, new_topindex becomes 14 and all five lists are set to 14.
        If sw_change = True Then

            LB_col.TopIndex = new_topindex

            LB_colx.TopIndex = new_topindex
            LB_colx.TopIndex = new_topindex

            LB_serch.TopIndex = new_topindex
            LB_serch_d1.TopIndex = new_topindex

            LB_serch_d2.TopIndex = new_topindex
        End If

        ' This is taken from LB_col after syncing, so the next call compares against the common
        ' position. It is refreshed even when nothing moved.
        oldTopIndex = LB_col.TopIndex

        Return

ErrorHandler:
        Debug.Print("Error! ")
    End Sub

    Private Sub TabControl1_Selecting(sender As Object, e As TabControlCancelEventArgs) Handles TabControl1.Selecting
        On Error GoTo ErrorHandler


        ' Switching tabs is refused unless the current database file exists. An empty path makes
        ' File.Exists return False, so no tab can be chosen before a database is open.
        If File.Exists(db_now_path) Then

            e.Cancel = False
        Else
            e.Cancel = True

        End If

        Return

ErrorHandler:
        Debug.Print("Error! ")
    End Sub

    Private Sub CB_column_am_CheckedChanged(sender As Object, e As EventArgs) Handles CB_column_am.CheckedChanged

        ' Saves the checkbox state with FM_inifile.put_iro under the control's name.
        FM_inifile.put_iro("CB_column_am", CB_column_am.Checked)

    End Sub

    Private Sub F_system_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing

    End Sub

    Private Sub B_backupf_Click(sender As Object, e As EventArgs) Handles B_backupf.Click

        backup_fo()

        Return
    End Sub
    Private Sub B_dbfolder_Click(sender As Object, e As EventArgs) Handles B_dbfolder.Click
        On Error GoTo ErrorHandler

        ' Opens the database's folder through the shell.
        Process.Start(Path.GetDirectoryName(db_now_path))

        Return
ErrorHandler:
        Debug.Print("Error! ")
    End Sub

    Private Sub B_dbacch_Click(sender As Object, e As EventArgs) Handles B_dbacch.Click
        ts_stchk(True, False)
    End Sub

    Private Sub B_dbfit_Click(sender As Object, e As EventArgs) Handles B_dbfit.Click
        SQL_CMD1(121, "", "", "", "")
    End Sub

    Private Sub B_password_a_Click(sender As Object, e As EventArgs) Handles B_password_a.Click
        pass_enc(True)
    End Sub

    Private Sub B_password_p_Click(sender As Object, e As EventArgs) Handles B_password_p.Click
        pass_enc(False)
    End Sub

    Private Sub GroupBox5_Enter(sender As Object, e As EventArgs) Handles GroupBox5.Enter

    End Sub

    Private Sub Label11_Click(sender As Object, e As EventArgs) Handles Label11.Click

    End Sub

    Private Sub B_backup_Click(sender As Object, e As EventArgs) Handles B_backup.Click

        On Error GoTo ErrorHandler


        If MsgBox("現在選択されているデータベースファイルをバックアップします。",
                 MsgBoxStyle.OkCancel Or
                 MsgBoxStyle.Question Or
                 MsgBoxStyle.DefaultButton2, "確認") = MsgBoxResult.Cancel Then
            Return
        End If

        ' The result of cchk_fbackup does not change what follows; the note below is shown either
        ' way.
        If cchk_fbackup(True) Then

        End If

        Exact_msgc("", "このバックアップの仕方は、自動でバックアップしている方法と同じです。" & Environment.NewLine &
         "自動バックアップは、ファイルが規定個数をオーバーすると順次上書きしていきます。" & Environment.NewLine &
         "手操作でもファイルをバックアップしておく事をお勧めします。", 1, False, False, Exact_mbs, 0, "", "", "", clpbn, clk)

        Return

ErrorHandler:
        Debug.Print("Error! ")
    End Sub

    Private Sub B_dorop_Click(sender As Object, e As EventArgs) Handles B_dorop.Click

        On Error GoTo ErrorHandler

        Dim msg As String = "ここにファイル、フォルダ等をドラッグ&ドロップして、そのパスを登録する事が出来ます。"

        Exact_msgc("", msg, 1, False, False, Exact_mbs, 0, "", "", "", clpbn, clk)

        Return

ErrorHandler:
        Debug.Print("Error! ")
    End Sub

    Private Sub B_dorop_DragDrop(sender As Object, e As DragEventArgs) Handles B_dorop.DragDrop

        On Error GoTo ErrorHandler


        ' A file drop arrives as an array of paths; only the first path is used, at the insert
        ' step.
        Dim newpath As String() = CType(e.Data.GetData(DataFormats.FileDrop), String())

        ' Three checks must all pass before anything is inserted: drop mode is on, edit or add
        ' mode is selected, and a content row is selected.
        If CB_dolop.Checked = False Then

            Exact_msgc("", "ドロップモードになっていません。", 1, False, False, Exact_mbs, 0, "", "", "", clpbn, clk)
            Return
        End If


        If RB_edit.Checked = False And RB_dadd.Checked = False Then

            Exact_msgc("", "編集、または追加モードになっていません。", 1, False, False, Exact_mbs, 0, "", "", "", clpbn, clk)
            Return
        End If


        If LB_colx.SelectedIndex = -1 Then

            Dim msg As String = "パスを挿入する列を選択して" & Environment.NewLine & "再度実行して下さい。"

            Exact_msgc("", msg, 1, False, False, Exact_mbs, 0, "", "", "", clpbn, clk)

            Return

        End If

        Exact_msgc("", "現在選択されている列データにパスを挿入します。", 2, False, False, Exact_mbs, 0, "", "", "", clpbn, clk)
        ' When Eb_cb1_r is True after the prompt, nothing is inserted.
        If Eb_cb1_r Then

            Return
        End If

        ' The path goes only into the in-memory column values. In edit mode it reaches the
        ' database only through the write click on B_deex.
        LB_colxd(LB_colx.SelectedIndex) = newpath(0)

        colom_lbxput()

        Return

ErrorHandler:
        Debug.Print("Error! ")
    End Sub


    Private Sub B_dorop_DragEnter(sender As Object, e As DragEventArgs) Handles B_dorop.DragEnter
        On Error GoTo ErrorHandler

        ' Every drag is accepted as a copy so that DragDrop fires. The data format is only read in
        ' the DragDrop handler.
        e.Effect = DragDropEffects.Copy

        Return

ErrorHandler:
        Debug.Print("Error! ")
    End Sub

    Private Sub CB_dolop_CheckedChanged(sender As Object, e As EventArgs) Handles CB_dolop.CheckedChanged
        On Error GoTo ErrorHandler

        ' Turning drop mode on is allowed only in edit or add mode.
        If CB_dolop.Checked = True Then
            If RB_edit.Checked = True Or RB_dadd.Checked = True Then

            Else
                ' Unchecking here raises CheckedChanged again with Checked False, and that second
                ' call takes the early Return below.
                CB_dolop.Checked = False

                Exact_msgc("", "データ編集か、追加のモードの時に使用出来ます。", 1, False, False, Exact_mbs, 0, "", "", "", clpbn, clk)

                Return
            End If
        Else
            Return
        End If


        Exact_msgc("", "【内容】のセルを選択した後に、" & Environment.NewLine &
                      "【ここにドロップ】のボタンにファイル、フォルダ等をドロップして下さい。" & Environment.NewLine &
                      "パスを取得します。", 1, False, False, Exact_mbs, 0, "", "", "", clpbn, clk)

        If CB_dolop.Checked = True Then
            If db_now_path = "" Then

                Return
            End If

        End If

        ' Brings the form back to the front after the message box.
        Activate()

        Return

ErrorHandler:
        Debug.Print("Error! ")
    End Sub

    Private Sub CB_msg_cl_CheckedChanged(sender As Object, e As EventArgs) Handles CB_msg_cl.CheckedChanged
        On Error GoTo ErrorHandler


        FM_inifile.put_iro("CB_msg_cl", CB_msg_cl.Checked)

        ' Exact_mbs is passed to the Exact_msgc calls in this file, except the warnings in
        ' RETUHEN_KEIKOKU, which pass True.
        Exact_mbs = CB_msg_cl.Checked

        Return

ErrorHandler:
        Debug.Print("Error! ")
    End Sub

    Private Sub B_dbmake_Click_1(sender As Object, e As EventArgs) Handles B_dbmake.Click
        Exact_msgc("", "現在準備中です。", 1, False, False, Exact_mbs, 0, "", "", "", clpbn, clk)
    End Sub
    Private Sub B_dbdelete_Click_1(sender As Object, e As EventArgs) Handles B_dbdelete.Click
        ' Deleting a database is left to normal Windows file operations; the button only says so.
        Exact_msgc("", "データベース削除は、Windowsの通常操作でファイル削除して下さい。", 1, False, False, Exact_mbs, 0, "", "", "", clpbn, clk)
    End Sub
    Private Sub B_table_make_Click_1(sender As Object, e As EventArgs) Handles B_table_make.Click
        Exact_msgc("", "現在準備中です。", 1, False, False, Exact_mbs, 0, "", "", "", clpbn, clk)
    End Sub

    Private Sub B_table_del_Click_1(sender As Object, e As EventArgs) Handles B_table_del.Click
        Exact_msgc("", "現在準備中です。", 1, False, False, Exact_mbs, 0, "", "", "", clpbn, clk)
    End Sub


    Sub width_dget(auto_fit_num As Integer)

        On Error GoTo ErrorHandler

        ' A stored width of 0 for the selected column means no fixed width, so the auto-fit width
        ' is looked up instead.
        If width_d(CB_column.SelectedIndex) <> 0 Then


            ' Selects the first item whose text equals the stored width. For example, with items
            ' "100" and "120" and a stored width of 120, index 1 is chosen. With no match the
            ' index runs past the last item, the lookup throws, and the handler clears the
            ' selection.
            For i As Integer = 0 To 10000
                If CB_columnw.GetItemText(CB_columnw.Items(i)) = width_d(CB_column.SelectedIndex) Then
                    CB_columnw.SelectedIndex = i
                    Exit For
                End If
            Next
        Else


            For i As Integer = 0 To 10000
                If CDbl(CB_columnw.GetItemText(CB_columnw.Items(i))) = auto_fit_num Then
                    CB_columnw.SelectedIndex = i
                    Exit For
                End If
            Next
        End If


        Return
ErrorHandler:
        Debug.Print("Error! ")
        CB_columnw.SelectedIndex = -1
    End Sub

    Private Sub CB_autofit_CheckedChanged(sender As Object, e As EventArgs) Handles CB_autofit.CheckedChanged

        On Error GoTo ErrorHandler

        If CB_autofit.Checked = True Then

            ' Turning auto-fit on clears any chosen fixed width.
            CB_columnw.SelectedIndex = -1

        End If

        Return
ErrorHandler:
        Debug.Print("Error! ")
    End Sub

    Sub dbpath_reselect()
        On Error GoTo ErrorHandler

        If db_now_path = "" Then

            Return
        End If

        ' Column 1 of coml holds a database path for each row of LB_com. The first row matching
        ' the open database is selected. If the loop passes the bounds of coml, the handler clears
        ' the selection instead.
        For i As Integer = 0 To 1000
            If coml(i, 1) = db_now_path Then
                LB_com.SelectedIndex = i

                Exit For
            End If
        Next

        Return
ErrorHandler:
        Debug.Print("Error! ")
        LB_com.SelectedIndex = -1

    End Sub

    Private Sub TabPage1_Click(sender As Object, e As EventArgs) Handles TabPage1.Click

    End Sub

    Sub put_spath()
        put_spath1(db_now_path)
    End Sub

    Sub put_spath1(path_d As String)

        On Error GoTo ErrorHandler

        ' The bitmap matches the picture box size; a zero-sized box makes the constructor throw
        ' and the handler keep the old image.
        Dim bit_map1 As New Bitmap(PictureBox1.Width, PictureBox1.Height)

        Dim gr As Graphics = Graphics.FromImage(bit_map1)

        '使用するフォントオブジェクトの作成
        Dim fnt As New Font("MS UI Gothic", 12, FontStyle.Bold)

        ' Select Case 2 always takes the PathEllipsis branch, which shortens a long path in the
        ' middle and keeps its end visible within the 500 by 15 area.
        Select Case 2
            Case 1
                TextRenderer.DrawText(gr, path_d, fnt, New Rectangle(0, 0, 500, 15),
                 Color.Blue, TextFormatFlags.EndEllipsis)
            Case 2
                TextRenderer.DrawText(gr, path_d, fnt, New Rectangle(0, 0, 500, 15),
                 Color.Blue, TextFormatFlags.PathEllipsis)
            Case 3
                TextRenderer.DrawText(gr, path_d, fnt, New Rectangle(0, 0, 500, 15),
                 Color.Blue, TextFormatFlags.WordEllipsis)
        End Select
        'リソースを解放する
        fnt.Dispose()
        gr.Dispose()
        '表示する
        If PictureBox1.Image IsNot Nothing Then PictureBox1.Image.Dispose()
        PictureBox1.Image = bit_map1

        Return
ErrorHandler:
        Debug.Print("Error! ")
    End Sub

    ''' <summary>
    ''' Draws the same way as put_spath1.
    ''' </summary>
    Sub put_spath1x(path_d As String)

        On Error GoTo ErrorHandler

        Dim bit_map1 As New Bitmap(PictureBox1.Width, PictureBox1.Height)

        Dim gr As Graphics = Graphics.FromImage(bit_map1)


        '使用するフォントオブジェクトの作成
        Dim fnt As New Font("MS UI Gothic", 12, FontStyle.Bold)

        Select Case 2
            Case 1
                TextRenderer.DrawText(gr, path_d, fnt, New Rectangle(0, 0, 500, 15),
                 Color.Blue, TextFormatFlags.EndEllipsis)
            Case 2
                TextRenderer.DrawText(gr, path_d, fnt, New Rectangle(0, 0, 500, 15),
                 Color.Blue, TextFormatFlags.PathEllipsis)
            Case 3
                TextRenderer.DrawText(gr, path_d, fnt, New Rectangle(0, 0, 500, 15),
                 Color.Blue, TextFormatFlags.WordEllipsis)
        End Select
        'リソースを解放する
        fnt.Dispose()
        gr.Dispose()
        '表示する
        If PictureBox1.Image IsNot Nothing Then PictureBox1.Image.Dispose()
        PictureBox1.Image = bit_map1

        Return
ErrorHandler:
        Debug.Print("Error! ")
    End Sub


#Region "テーブル内の列名編集"
    'テーブル内の列名編集

    Private Sub LB_col_KeyDown(sender As Object, e As KeyEventArgs) Handles LB_col.KeyDown

        On Error GoTo ErrorHandler


        If e.KeyCode = Keys.Enter Then
            ' Enter starts editing the selected column name, the same as a mouse click does.
            retu_edit_ex()

        End If
        Return
ErrorHandler:
        Debug.Print("Error! ")
    End Sub
    Private Sub LB_col_MouseClick(sender As Object, e As MouseEventArgs) Handles LB_col.MouseClick
        retu_edit_ex()

    End Sub

    Sub retu_edit_ex()

        Dim msg As String
        On Error GoTo ErrorHandler

        ' With no column selected there is nothing to rename.
        If LB_col.SelectedIndex = -1 Then

            Return
        End If


        ' Outside column-name mode the user may switch to it; declining ends the edit.
        If RB_col.Checked = False Then

            msg = "現在、列名編集モードではありません。" & Environment.NewLine &
                  "列名編集モードにしますか？"
            Exact_msgc("", msg, 2, False, False, Exact_mbs, 0, "", "", "", clpbn, clk)
            If Exact_msg = 1 Then

                RB_col.Checked = True
            Else

                Return
            End If
        End If

        ' The user must accept the warnings in RETUHEN_KEIKOKU before any change is made.
        If RETUHEN_KEIKOKU() = False Then

            Return
        End If


        ' From here on the form no longer stays above other windows.
        Me.TopMost = False

        ' The selected index and name are stored in shared fields before col_edit and the SQL_CMD1
        ' calls that follow run.
        LB_coln = LB_col.SelectedIndex
        LB_col_sn = LB_col.SelectedIndex
        LB_col_sna = LB_col.Text

        col_edit(False)
        SQL_CMD1(272, "", "", "", "")
        colmn_cboi()

        SQL_CMD1(262, "", "", "", "")
        colmn_cbox()

        Return
ErrorHandler:
        Debug.Print("Error! ")
    End Sub


    ''' <summary>
    ''' Shows a long warning about how slow column renames are. It asks again for a database on a
    ''' network path with more than 5000 rows, and returns False as soon as either prompt is not
    ''' confirmed.
    ''' </summary>
    Function RETUHEN_KEIKOKU()
        Dim ans As Boolean
        Dim msg As String = String.Empty


        msg = Environment.NewLine &
                            "★★★　ネットワーク上設置時の注意！！！　★★★" & Environment.NewLine &
                            "" & Environment.NewLine &
                            "★　SQLiteの仕様により、列名編集は、処理時間が" & Environment.NewLine &
                            "★　かかります。" & Environment.NewLine &
                            "" & Environment.NewLine &
                            "★　また、安全上、データベースバックアップ処理を" & Environment.NewLine &
                            "★　行っている為に、更に処理時間がかかる事を" & Environment.NewLine &
                            "★　ご承知おき下さい。" & Environment.NewLine &
                            "" & Environment.NewLine &
                            "★　特にネットワーク上に設置したデータベース" & Environment.NewLine &
                            "★　ファイルで、サイズの大きい物が処理時間が" & Environment.NewLine &
                            "★　長くなります。" & Environment.NewLine &
                            "" & Environment.NewLine &
                            "★　参考時間　ネットワーク上に置いた10万件の" & Environment.NewLine &
                            "★　ファイルで【処理時間5分】" & Environment.NewLine &
                            "★　データベース共有時は、他のクライアントで" & Environment.NewLine &
                            "★　アクセス制限が出る可能性があります。" & Environment.NewLine &
                            "" & Environment.NewLine &
                            "★★★　ローカルに設置したファイルでは" & Environment.NewLine &
                            "★★★　特に問題ないと考えられます。(共有無時)" & Environment.NewLine

        ' Passes True in place of Exact_mbs, so this warning does not depend on the CB_msg_cl
        ' setting.
        Exact_msgc("", msg, 2, False, False, True, 0, "", "", "", clpbn, clk)
        If clpbn = 1 Then

            ans = True

        Else
            Return False

        End If


        ' A UNC path counts as a network path. For example, "\\server\share\a.db" gives True and
        ' "C:\data\a.db" gives False.
        Dim net_k As Boolean = (Strings.Left(db_now_path, 2) = "\\")
        ' For example, a local file with 100000 rows returns True after the first prompt, a
        ' network file with 3000 rows also returns True, and a network file with 6000 rows gets
        ' the second prompt.
        If net_k And table_rowm > 5000 Then

            msg = "★★★" & Environment.NewLine &
                    "現在のデータベースは、" & Environment.NewLine &
                    "ネットワーク上にあり、" & Environment.NewLine &
                    "件数が5000件を超えている為に、" & Environment.NewLine &
                    "処理時間がかかる可能性があります。" & Environment.NewLine &
                    "処理を続行しますか？" & Environment.NewLine &
                    "★★★"
            Exact_msgc("", msg, 2, False, False, True, 0, "", "", "", clpbn, clk)
            If clpbn = 1 Then

                ans = True

            Else

                Return False

            End If
        Else
            Return True
        End If
        Return ans
    End Function

#End Region

#Region "検索値挿入"
    '検索値挿入

    Private Sub LB_serch_d1_KeyDown(sender As Object, e As KeyEventArgs) Handles LB_serch_d1.KeyDown

        On Error GoTo ErrorHandler

        If e.KeyCode = Keys.Enter Then

            ' Enter enters value 1 for the selected condition row, the same as a click does.
            atai1_ex()
        End If
        Return
ErrorHandler:
        Debug.Print("Error! ")
    End Sub

    Private Sub LB_serch_d1_MouseClick(sender As Object, e As MouseEventArgs) Handles LB_serch_d1.MouseClick
        atai1_ex()

    End Sub

    Private Sub LB_serch_d1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles LB_serch_d1.SelectedIndexChanged

    End Sub

    Sub atai1_ex()
        Dim msg As String

        On Error GoTo ErrorHandler

        Dim ln As Integer = LB_serch_d1.SelectedIndex

        If ln = -1 Then

            Return
        End If

        ' Outside search mode the user may switch to it; declining ends here.
        If RB_serch.Checked = False Then

            msg = "現在、検索モードではありません。" & Environment.NewLine &
                  "検索モードにしますか？"
            Exact_msgc("", msg, 2, False, False, Exact_mbs, 0, "", "", "", clpbn, clk)
            If Exact_msg = 1 Then

                RB_serch.Checked = True
            Else

                Return
            End If
        End If

        LB_serch_d1n = LB_serch_d1.SelectedIndex

        ' A single space marks a row with no condition, and value 1 needs a condition first.
        If LB_serch.Items(ln) = " " Then

            Exact_msgc("", "条件を先に入力して下さい。", 1, False, False, Exact_mbs, 0, "", "", "", clpbn, clk)

            Return

        End If
        ' As the message states, value 1 is accepted only for the range conditions <x< and <=x<=.
        If Not daiichi_chk(ln) Then

            Exact_msgc("", "条件が、<x<　または、<=x<=　の時のみ入力可能です。", 1, False, False, Exact_mbs, 0, "", "", "", clpbn, clk)

            Return

        End If


        Me.TopMost = False

        Dim de_d1 As String

        ' The value is got for this row and its condition text, then saved under the key
        ' path_1_row. For example, database "C:\d\a.db" and row 3 give the key "C:\d\a.db_1_3".
        de_d1 = d_serch_d1(ln, LB_serch.Items(ln))

        FM_inifile.put_sql_serch(db_now_path & "_1_" & ln, de_d1)
        Return
ErrorHandler:
        Debug.Print("Error! ")
    End Sub


    Private Sub LB_serch_KeyDown(sender As Object, e As KeyEventArgs) Handles LB_serch.KeyDown
        On Error GoTo ErrorHandler

        If e.KeyCode = Keys.Enter Then
            ' Enter opens the condition entry for the selected row, the same as a click does.
            kensakuj_ex()

        End If
        Return
ErrorHandler:
        Debug.Print("Error! ")
    End Sub
    Private Sub LB_serch_MouseClick(sender As Object, e As MouseEventArgs) Handles LB_serch.MouseClick
        kensakuj_ex()
    End Sub

    Private Sub LB_serch_SelectedIndexChanged(sender As Object, e As EventArgs) Handles LB_serch.SelectedIndexChanged
    End Sub

    ''' <summary>
    ''' Outside search mode, asks to switch to it; False when the user declines.
    ''' </summary>
    Function serch_mode_set() As Boolean
        If RB_serch.Checked = False Then

            Exact_msgc("", "現在、検索モードではありません。" & Environment.NewLine &
                  "検索モードにしますか？", 2, False, False, Exact_mbs, 0, "", "", "", clpbn, clk)
            If Exact_msg <> 1 Then

                Return False
            End If
            RB_serch.Checked = True
        End If
        Return True
    End Function

    Sub kensakuj_ex()
        On Error GoTo ErrorHandler

        Dim ln As Integer = LB_serch.SelectedIndex

        ' OrElse makes the mode prompt appear only when a row is selected.
        If ln = -1 OrElse Not serch_mode_set() Then

            Return
        End If

        ' LB_serchn keeps the row being edited for the code that runs next.
        LB_serchn = ln

        Me.TopMost = False

        ' F_serch_int stores the pick and saves it under the key path_0_row.
        d_serch(ln)
        Return
ErrorHandler:
        Debug.Print("Error! ")
    End Sub

    Private Sub LB_serch_d2_KeyDown(sender As Object, e As KeyEventArgs) Handles LB_serch_d2.KeyDown
        On Error GoTo ErrorHandler

        If e.KeyCode = Keys.Enter Then
            atai2_ex()
        End If
        Return
ErrorHandler:
        Debug.Print("Error! ")
    End Sub

    Private Sub LB_serch_d2_MouseClick(sender As Object, e As MouseEventArgs) Handles LB_serch_d2.MouseClick
        atai2_ex()
    End Sub

    Private Sub LB_serch_d2_SelectedIndexChanged(sender As Object, e As EventArgs) Handles LB_serch_d2.SelectedIndexChanged
    End Sub

    Private Sub LB_col_SelectedIndexChanged(sender As Object, e As EventArgs) Handles LB_col.SelectedIndexChanged
    End Sub

    Sub atai2_ex()
        On Error GoTo ErrorHandler

        Dim ln As Integer = LB_serch_d2.SelectedIndex

        ' The checks are the same as in kensakuj_ex; unlike atai1_ex, no condition-type check
        ' follows.
        If ln = -1 OrElse Not serch_mode_set() Then

            Return
        End If

        LB_serch_d2n = ln

        ' A blank condition, a single space, blocks value 2 as well.
        If LB_serch.Items(ln) = " " Then

            Exact_msgc("", "条件を先に入力して下さい。", 1, False, False, Exact_mbs, 0, "", "", "", clpbn, clk)

            Return

        End If

        Me.TopMost = False

        ' Saved per database and row under the key path_2_row, which get_serch_inid2 reads back.
        FM_inifile.put_sql_serch(db_now_path & "_2_" & ln, d_serch_d2(ln, LB_serch.Items(ln)))
        Return
ErrorHandler:
        Debug.Print("Error! ")
    End Sub

    Private Sub B_serch_acl_Click(sender As Object, e As EventArgs) Handles B_serch_acl.Click
        On Error GoTo ErrorHandler

        ' Clears the three search lists, then blanks the condition, value 1 and value 2 keys of
        ' the current database for each row from 0 to max_columns.
        LB_serch_clear()
        For i As Integer = 0 To max_columns
            FM_inifile.put_sql_serch(db_now_path & "_0_" & i, "")
            FM_inifile.put_sql_serch(db_now_path & "_1_" & i, "")
            FM_inifile.put_sql_serch(db_now_path & "_2_" & i, "")
        Next
        ' Redraws the three lists after the keys are blanked.
        colom_lbsput()
        colom_lbsput_d1()
        colom_lbsput_d2()
        Return
ErrorHandler:
        Debug.Print("Error! ")
    End Sub

#End Region


End Class
