' Handles the row-editing and multi-column search parts of the main form. Column values are
' entered through prompts and kept in LB_colxd. Search bounds live in the arrays LB_serchd1 and
' LB_serchd2 and are mirrored into the list boxes LB_serch_d1 and LB_serch_d2, with a single space
' standing for an empty slot. After each array change the matching colom_... routine rebuilds its
' list box, and the search check and WHERE-clause builder read the list box items rather than the
' arrays, so the rebuild must happen before a search runs. The radio buttons RB_edit, RB_dadd,
' RB_serch and RB_col select the mode, and most actions test them and ask the user through
' Exact_msgc, reading the pressed button back from clpbn or Exact_msg. Errors in most routines
' jump to a label that only prints to the debug output, so a failure ends the routine silently.
Partial Public Class Fm_main
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Owner-draws each lower-bound row: odd indices get a sky-blue band unless selected, so rows
    ''' alternate in colour, and the text is drawn in the list box's ForeColor within the item
    ''' bounds.
    ''' </summary>
    Private Sub LB_serch_d1_DrawItem(ByVal sender As Object, ByVal e As System.Windows.Forms.DrawItemEventArgs) Handles LB_serch_d1.DrawItem
        On Error GoTo non_err_end_drawitem1 '項目無し対応

        ' An index of -1 arrives when the list has no items, so there is nothing to draw.
        If e.Index = -1 Then

            Exit Sub
        End If
        '文字想定色描く
        e.DrawBackground()

        'forground ブラシ
        Dim fbrush As New System.Drawing.SolidBrush(LB_serch_d1.ForeColor)

        '文字を指定色で描写

        If e.Index Mod 2 = 1 Then
            ' A selected row keeps the highlight painted by DrawBackground; only unselected odd
            ' rows are overpainted, e.g. index 3 unselected gets the band, index 3 selected does
            ' not.
            If (e.State And DrawItemState.Selected) = 0 Then
                e.Graphics.FillRectangle(System.Drawing.Brushes.SkyBlue, New System.Drawing.RectangleF(e.Bounds.X, e.Bounds.Y, e.Bounds.Width, e.Bounds.Height)) '色更新の場合

            Else
            End If
        End If

        e.Graphics.DrawString(LB_serch_d1.Items(e.Index), e.Font, fbrush, New System.Drawing.RectangleF(e.Bounds.X, e.Bounds.Y, e.Bounds.Width, e.Bounds.Height)) '色
        ' The brush is created for each item, so it is released here after each draw.
        fbrush.Dispose()
        'フォーカスレクト描く
        e.DrawFocusRectangle()

        Exit Sub '項目無し対応
' Reached only through the On Error jump; the error is printed and drawing of that item stops
' there.
non_err_end_drawitem1: '項目無し対応
        Debug.Print("Error! ")


    End Sub
    ''' <summary>
    ''' Same drawing as for LB_serch_d1, applied to the upper-bound list LB_serch_d2, so both lists
    ''' show matching stripes.
    ''' </summary>
    Private Sub LB_serch_d2_DrawItem(ByVal sender As Object, ByVal e As System.Windows.Forms.DrawItemEventArgs) Handles LB_serch_d2.DrawItem
        On Error GoTo non_err_end_drawitem1 '項目無し対応

        If e.Index = -1 Then

            Exit Sub
        End If
        '文字想定色描く
        e.DrawBackground()

        'forground ブラシ
        Dim fbrush As New System.Drawing.SolidBrush(LB_serch_d2.ForeColor)

        '文字を指定色で描写

        If e.Index Mod 2 = 1 Then
            If (e.State And DrawItemState.Selected) = 0 Then
                e.Graphics.FillRectangle(System.Drawing.Brushes.SkyBlue, New System.Drawing.RectangleF(e.Bounds.X, e.Bounds.Y, e.Bounds.Width, e.Bounds.Height)) '色更新の場合

            Else
            End If
        End If

        e.Graphics.DrawString(LB_serch_d2.Items(e.Index), e.Font, fbrush, New System.Drawing.RectangleF(e.Bounds.X, e.Bounds.Y, e.Bounds.Width, e.Bounds.Height)) '色
        fbrush.Dispose()
        'フォーカスレクト描く
        e.DrawFocusRectangle()

        Exit Sub '項目無し対応
non_err_end_drawitem1: '項目無し対応
        Debug.Print("Error! ")



    End Sub
    ''' <summary>
    ''' Enter on the column list starts the same edit flow as a mouse click.
    ''' </summary>
    Private Sub LB_colx_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles LB_colx.KeyDown
        On Error GoTo err_end

        If e.KeyCode = Keys.Enter Then

            Call edit_add_ex()


        End If

        Exit Sub
err_end:
        Debug.Print("Error! ")

    End Sub
    Private Sub LB_colx_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles LB_colx.MouseClick
        'ロック中なら*

        Call edit_add_ex()

    End Sub

    Private Sub LB_colx_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LB_colx.SelectedIndexChanged

    End Sub

    ''' <summary>
    ''' Runs a chain of guards before opening the value prompt for the selected column: a selection
    ''' must exist, a mode must be chosen, the row must not be index 0, drop mode must be off, and
    ''' edit mode needs edit_ingf set; only then does col_dadd run.
    ''' </summary>
    Public Sub edit_add_ex()
        Dim stx As String
        On Error GoTo err_end
        If LB_colx.SelectedIndex = -1 Then
            Exit Sub
        End If

        ' With neither mode chosen the user picks one from a three-button box; Exact_msg 1 selects
        ' edit, 2 selects add, anything else aborts. Checking a radio button raises its
        ' CheckedChanged handler, which shows its own message before this routine continues.
        If RB_edit.Checked = False And RB_dadd.Checked = False Then
            stx = "現在、編集、追加モードではありません。" & Environment.NewLine & "変更するモードを選択して下さい。"
            Exact_msgc("", stx, 3, False, False, Exact_mbs, 0, "編集", "追加", "キャンセル", clpbn, clk)


            Select Case Exact_msg
                Case 1
                    RB_edit.Checked = True
                Case 2
                    RB_dadd.Checked = True
                Case Else
                    Exit Sub

            End Select
        End If
        ' The form stops being topmost from here on, even when a guard below exits.
        TopMost = False '最前面解除
        ' Index 0 of LB_colx is refused in both modes.
        If LB_colx.SelectedIndex = 0 Then
            Exact_msgc("", "この項目は編集出来ません。", 1, False, False, Exact_mbs, 0, "", "", "", clpbn, clk)
            Exit Sub
        End If
        'ロックチェック
        If CB_dolop.Checked = True Then
            stx = "現在ドロップモードです。" & Environment.NewLine & "ドロップされた情報は、ここに反映されます。" & Environment.NewLine & "データを手入力する場合は、ドロップモードを解除して下さい。"
            Exact_msgc("", stx, 1, False, False, Exact_mbs, 0, "", "", "", clpbn, clk)


            Exit Sub
        End If
        '編集中を問合無し
        If edit_ingf = False And RB_dadd.Checked = False Then

            stx = "現在表示されているデータを編集するには、" & Environment.NewLine & "【編集開始】をクリックして下さい。"
            Exact_msgc("", stx, 1, False, False, Exact_mbs, 0, "", "", "", clpbn, clk)

            Exit Sub
        End If

        Call col_dadd(LB_colx.SelectedIndex) '追加

        Exit Sub

err_end:
        Debug.Print("Error! ")
    End Sub

    ''' <summary>
    ''' Returns True when the operator at sel_index in LB_serch is one of the two range forms, the
    ''' only operators that use a lower bound.
    ''' </summary>
    Function daiichi_chk(ByVal sel_index As Integer)

        On Error GoTo err_end


        If LB_serch.Items(sel_index) = "<x<" Or LB_serch.Items(sel_index) = "<=x<=" Then
            Return True

        End If
        Return False

err_end:
        Debug.Print("Error! ")
    End Function
    ''' <summary>
    ''' Prompts for a new value of column sel_n, showing its input rule from nkisoku_d, validates it
    ''' with input_tchk when a rule exists, stores the result in LB_colxd(sel_n) and redraws the
    ''' column list through colom_lbxput.
    ''' </summary>
    Public Sub col_dadd(ByVal sel_n As Integer)
        Dim vstr_d, vstr, stx, retsu_st, vstr_in As String
        Dim Cancel1 As Boolean
        On Error GoTo err_end

        If nkisoku_d(sel_n) <> "" Then
            vstr_d = "★入力規則は、【" & nkisoku_d(sel_n) & "】です。" & Environment.NewLine
        Else
            vstr_d = "★入力規則は未設定のため、自由記述です。" & Environment.NewLine

        End If


        ' retsu_st stays unset for other rules and then adds nothing to the prompt text.
        If nkisoku_d(sel_n) = "電話番号" Then
            retsu_st = "- が必要です。" & Environment.NewLine
        End If

        If nkisoku_d(sel_n) = "郵便番号" Then
            retsu_st = "- は自動挿入されます。" & Environment.NewLine
        End If

        vstr = Exact_Inputbox(vstr_d & retsu_st & Environment.NewLine & "入力して下さい。", LB_colx.Text, 1, Cancel1) '項目名 input(手入力）

        ' Cancel leaves LB_colxd untouched.
        If Cancel1 = True Then
            Exit Sub
        End If

        If vstr <> "" Then
            If nkisoku_d(sel_n) <> "" Then
                ' input_tchk returns the converted value through stx; a False result drops the
                ' input without storing it.
                If input_tchk(nkisoku_d(sel_n), vstr, stx) Then
                Else
                    Exit Sub
                End If
                vstr_in = stx
            Else
                vstr_in = vstr
            End If
        End If
        ' An empty answer skips validation and leaves vstr_in unset, so the column's value is
        ' cleared.
        LB_colxd(sel_n) = vstr_in


        Call colom_lbxput()

        Exit Sub


err_end:
        Debug.Print("Error! col_dadd")
    End Sub

    ''' <summary>
    ''' Switching into or out of column mode always turns add mode off; leaving it also clears the
    ''' selection in LB_col.
    ''' </summary>
    Private Sub RB_col_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RB_col.CheckedChanged
        On Error GoTo err_end
        enabled_ex()

        RB_dadd.Checked = False

        If RB_col.Checked = False Then
            LB_col.ClearSelected()

        End If

        Exit Sub
err_end:
        Debug.Print("Error! ")
    End Sub
    ''' <summary>
    ''' Only the checked side shows the guidance and calls enabled_ex; unchecking add mode does
    ''' nothing here.
    ''' </summary>
    Private Sub RB_dadd_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RB_dadd.CheckedChanged
        Dim vstr As String
        On Error GoTo err_end
        If RB_dadd.Checked = True Then
            vstr = "既に存在するデータを編集して、新規データ追加する場合は、" & Environment.NewLine & "編集モードにして、該当データを表示した後に、追加モードに切り替えて下さい。"
            Exact_msgc("", vstr, 1, False, False, Exact_mbs, 0, "", "", "", clpbn, clk)
            enabled_ex()
        End If


        Exit Sub
err_end:
        Debug.Print("Error! ")
    End Sub
    ''' <summary>
    ''' Adds the entered values as a new database row, only in add mode and after the database path
    ''' check and a confirmation, then refreshes the row count label.
    ''' </summary>
    Private Sub B_radd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles B_radd.Click
        Dim kensu As Integer
        Dim stx As String
        On Error GoTo err_end
        If RB_dadd.Checked = False Then
            Exit Sub
        End If

        If Not dbpath_ok_set(True) Then
            Exit Sub
        End If
        Exact_msgc("", "行を追加します！", 2, False, False, True, 0, "", "", "", clpbn, clk)
        ' A clpbn of 2 ends the routine here and after the second prompt, so nothing further
        ' changes.
        If clpbn = 2 Then
            Exit Sub
        End If

        ' When record_add fails, the count and the entered values stay as they are.
        If Not record_add() Then Exit Sub 'データベース追加
        kensu_get(kensu)
        L_rown.Text = kensu
        stx = "行を追加しました。表示をクリアしますか？" & Environment.NewLine & Environment.NewLine & "続けてデータ編集して別行を追加する場合はクリアせず、編集して下さい。"
        Exact_msgc("", stx, 2, False, False, Exact_mbs, 0, "", "", "", clpbn, clk)
        If clpbn = 2 Then
            Exit Sub
        End If

        ' New String(max_columns) {} creates max_columns + 1 empty slots, e.g. 21 for max_columns
        ' 20, matching the 0 To max_columns loops elsewhere; keeping the values instead lets the
        ' user change a few fields and add another row.
        LB_colxd = New String(max_columns) {} '初期化

        Call colom_lbxput()
        database_acf = True


        Exit Sub
err_end:
        Debug.Print("Error! ")

    End Sub
    ''' <summary>
    ''' Entering or leaving search mode also clears add mode, as column mode does.
    ''' </summary>
    Private Sub RB_serch_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RB_serch.CheckedChanged

        enabled_ex()
        RB_dadd.Checked = False
    End Sub

    ''' <summary>
    ''' Empties the three search arrays for every column; the list boxes keep showing their old
    ''' items until their colom_... routine runs.
    ''' </summary>
    Public Sub LB_serch_clear()
        Dim i As Integer

        On Error GoTo err_end
        For i = 0 To max_columns
            LB_serchd(i) = ""
            LB_serchd1(i) = ""
            LB_serchd2(i) = ""

        Next


        Exit Sub
err_end:
        Debug.Print("Error! ")

    End Sub
    ''' <summary>
    ''' Stores the column index in the shared sel_n1 and opens F_serch_int with Show, which returns
    ''' at once without waiting for that form to close.
    ''' </summary>
    Public Sub d_serch(ByVal sel_n As Integer)

        On Error GoTo err_end

        sel_n1 = sel_n
        F_serch_int.Show()

        Exit Sub
err_end:
        Debug.Print("Error! ")
    End Sub
    ''' <summary>
    ''' Prompts for the lower bound of column sel_n under operator t_st, starting from the value
    ''' currently selected in LB_serch_d1, and returns either the accepted new value or that
    ''' previous value.
    ''' </summary>
    Function d_serch_d1(ByVal sel_n As Integer, ByVal t_st As String)
        Dim Cancel1 As Boolean
        Dim vstr, vstr_d1 As String
        On Error GoTo err_end
        d_serch_d1 = ""
        ' This turns the error handler off again, so errors from here on go to the caller instead
        ' of err_end.
        On Error GoTo 0
        If LB_serch_d1.Text = " " Then
            vstr_d1 = ""
        Else
            vstr_d1 = LB_serch_d1.Text

        End If


        sel_n1 = sel_n

        vstr = Exact_Inputbox("入力してください", vstr_d1, 1, Cancel1) '項目名 input(手入力）
        ' Cancel, like a refused value below, keeps the previous value, which the caller saves.
        If Cancel1 = True Then
            Return vstr_d1
        Else

            ' Every operator other than = and ≒ needs a numeric value.
            If t_st <> "=" And t_st <> "≒" Then

                If M_chk.Validation.IsNumeric(vstr) = False Then
                    Call Exact_msgc("", "数値を入力する必要があります。", 1, False, False, Exact_mbs, 0, "", "", "", clpbn, clk)

                    Return vstr_d1
                End If

            End If
            If t_st = "<x<" Or t_st = "<=x<=" Then

                ' The lower bound must be below the stored upper bound unless that bound's suti_c
                ' value is 0: with upper 10, entering 12 or 10 is refused and 9 is stored.
                If suti_c(vstr) >= suti_c(LB_serch_d2.Items(sel_n)) And suti_c(LB_serch_d2.Items(sel_n)) <> 0 Then
                    Call Exact_msgc("", LB_serch_d2.Items(sel_n) & "　よりも小さい必要があります。", 1, False, False, Exact_mbs, 0, "", "", "", clpbn, clk)

                    Return vstr_d1
                End If
            End If
        End If

        ' Only an accepted value reaches the array, after which the list box is rebuilt from it.
        LB_serchd1(sel_n) = vstr
        d_serch_d1 = vstr
        Call colom_lbsput_d1()

        Exit Function
err_end:
        Debug.Print("Error! ")
        Return d_serch_d1
    End Function
    ''' <summary>
    ''' Upper-bound counterpart of d_serch_d1, reading the current value from LB_serch_d2; an empty
    ''' answer returns the previous value before the cancel flag is looked at.
    ''' </summary>
    Function d_serch_d2(ByVal sel_n As Integer, ByVal t_st As String)
        Dim Cancel1 As Boolean
        Dim vstr, vstr_d2 As String
        On Error GoTo err_end

        d_serch_d2 = ""
        If LB_serch_d2.Text = " " Then
            vstr_d2 = ""
        Else
            vstr_d2 = LB_serch_d2.Text

        End If


        sel_n1 = sel_n

        vstr = Exact_Inputbox("入力してください", vstr_d2, 1, Cancel1) '項目名 input(手入力）


        If vstr = "" Then '無入力
            Return vstr_d2
        End If
        If Cancel1 = True Then
        Else
            If t_st <> "=" And t_st <> "≒" Then

                If M_chk.Validation.IsNumeric(vstr) = False Then
                    Call Exact_msgc("", "数値を入力する必要があります。", 1, False, False, Exact_mbs, 0, "", "", "", clpbn, clk)


                    Return vstr_d2
                End If
            End If
            If t_st = "<x<" Or t_st = "<=x<=" Then

                ' Unlike the lower-bound check there is no exemption for zero: with lower 5,
                ' entering 5 is refused and 6 is stored.
                If suti_c(vstr) <= suti_c(LB_serch_d1.Items(sel_n)) Then
                    Call Exact_msgc("", LB_serch_d1.Items(sel_n) & "　よりも大きい必要があります。", 1, False, False, Exact_mbs, 0, "", "", "", clpbn, clk)

                    Return vstr_d2
                End If
            End If
        End If

        LB_serchd2(sel_n) = vstr
        d_serch_d2 = vstr

        Call colom_lbsput_d2()

        Exit Function
err_end:
        Debug.Print("Error! ")

        Return d_serch_d2
    End Function

    'lb_serch_d1
    Public Sub colom_lbsput_d1()
        ' Rebuilds LB_serch_d1 with max_columns + 1 items from LB_serchd1, writing a single space
        ' for empty slots because serch_start_chk and d_serch_d1 treat a space as no value.
        Dim cc As Integer
        Dim stx As String
        On Error GoTo err_end
        LB_serch_d1.Items.Clear()
        For cc = 0 To max_columns
            If LB_serchd1(cc) = "" Then
                stx = " "
            Else
                stx = LB_serchd1(cc)
            End If
            LB_serch_d1.Items.Add(stx)

        Next
        ' Clearing the items drops the selection, so the saved index LB_serch_d1n is reapplied.
        LB_serch_d1.SelectedIndex = LB_serch_d1n
        Exit Sub
err_end:
        Debug.Print("Error! ")


    End Sub

    ''' <summary>
    ''' Same rebuild for LB_serch_d2 from LB_serchd2, restoring LB_serch_d2n afterwards.
    ''' </summary>
    Public Sub colom_lbsput_d2()
        Dim cc As Integer
        Dim stx As String
        On Error GoTo err_end
        LB_serch_d2.Items.Clear()
        For cc = 0 To max_columns
            If LB_serchd2(cc) = "" Then
                stx = " "
            Else
                stx = LB_serchd2(cc)
            End If
            LB_serch_d2.Items.Add(stx)
        Next

        LB_serch_d2.SelectedIndex = LB_serch_d2n
        Exit Sub
err_end:
        Debug.Print("Error! ")


    End Sub

    ''' <summary>
    ''' Runs a search: switches to search mode if the user agrees, checks the database path and the
    ''' per-column settings, shows the built condition in L_searchd and loads the matching TABLE1
    ''' rows into the grid.
    ''' </summary>
    Private Sub B_mserch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles B_mserch.Click
        Dim stx As String
        On Error GoTo err_end
        If RB_serch.Checked = False Then
            stx = "現在検索モードではありません。" & Environment.NewLine & "検索モードにして、検索実行します。"
            Exact_msgc("", stx, 2, False, False, Exact_mbs, 0, "", "", "", clpbn, clk)

            If clpbn = 2 Then
                Exit Sub

            End If
            ' Checking RB_serch raises RB_serch_CheckedChanged, which also turns add mode off.
            RB_serch.Checked = True

        End If
        If Not dbpath_ok_set(True) Then
            Exit Sub
        End If
        If Not serch_start_chk() Then
            Exit Sub
        End If


        L_searchd.Text = jyoken_make()

        ' jyoken_make output begins with a space, so it joins directly to where, e.g. select *
        ' from TABLE1 where name like '%ab%'.
        DataGridView_put_sql("select * from TABLE1 where" & jyoken_make())

        database_acf = True

        Exit Sub
err_end:
        Debug.Print("Error! ")
    End Sub
    ''' <summary>
    ''' Checks every column row of the three search lists and returns False, after a message, at the
    ''' first inconsistent row or when no operator is set anywhere.
    ''' </summary>
    Public Function serch_start_chk()
        On Error GoTo err_end

        Dim i As Integer
        Dim bh, bl As Boolean

        Dim ermode As Boolean
        Dim serch_yes As Boolean '検索ある場合のみ

        Dim bno As Boolean
        serch_start_chk = True
        For i = 0 To max_columns 'サブ検索チェック
            If LB_serch_d1.Items(i) <> " " Then
                bh = True
            Else
                bh = False
            End If
            If LB_serch_d2.Items(i) <> " " Then
                bl = True
            Else
                bl = False
            End If
            If LB_serch.Items(i) <> " " Then
                serch_yes = True
                bno = True
            Else
                bno = False
            End If
            Dim btwe As Boolean
            If LB_serch.Items(i) = "<x<" Or LB_serch.Items(i) = "<=x<=" Then
                btwe = True
            Else
                btwe = False
            End If

            ' Row rules: an operator always needs an upper value; a range operator also needs a
            ' lower value; any other operator must have no lower value; a row without an operator
            ' must have neither value. E.g. operator =, lower blank, upper 3 passes; operator <x<,
            ' lower blank, upper 3 fails.
            If bno = True Then
                If bl = True Then
                    If btwe = True Then
                        If bh = True Then
                        Else
                            ermode = True
                        End If
                    Else
                        If bh = True Then
                            ermode = True
                        Else
                        End If
                    End If
                Else
                    ermode = True
                End If
            Else
                If bh = True Or bl = True Then
                    ermode = True
                Else
                End If

            End If
            ' ermode is never reset, but the loop stops at the first error, so only that row is
            ' reported, numbered from 1.
            If ermode = True Then

                serch_start_chk = False
                Call Exact_msgc("", "エラー！ 列名:" & LB_col.Items(i) & "   " & i + 1 & " 番目設定が異常です。", 1, False, False, Exact_mbs, 0, "", "", "", clpbn, clk)


                Exit For
            End If
        Next
        ' At least one row must carry an operator, otherwise the search is refused with its own
        ' message.
        If serch_yes = False Then
            serch_start_chk = False
            Call Exact_msgc("", "検索条件を設定して下さい。", 1, False, False, Exact_mbs, 0, "", "", "", clpbn, clk)

            Exit Function
        End If

        Exit Function


err_end:
        Debug.Print("Error! ")
    End Function
    ''' <summary>
    ''' Builds the WHERE condition by joining one clause per column that has an operator, using the
    ''' column names in LB_col and values from the bound lists, each value quoted with its single
    ''' quotes doubled.
    ''' </summary>
    Function jyoken_make()
        Dim i As Integer
        On Error GoTo err_end

        jyoken_make = ""

        Dim firstt As Boolean 'and付け足し
        Dim j_mem As String
        For i = 0 To UBound(col_name)

            If LB_serch.Items(i) <> " " Then

                If LB_serch.Items(i) = "≒" Then

                    ' ≒ becomes a contains match on the upper value, e.g. ab on name gives name
                    ' like '%ab%'.
                    j_mem = " " & LB_col.Items(i) & " " & "like" & " " & ChrW(39) & "%" & Replace(LB_serch_d2.Items(i), "'", "''") & "%" & ChrW(39)

                Else
                    If LB_serch.Items(i) = "<x<" Then
                        ' <x< uses both bounds exclusively, e.g. lower 1 and upper 9 on age give
                        ' age > '1' And age< '9'; <=x<= below does the same with >= and <=.
                        j_mem = " " & LB_col.Items(i) & " " & ">" & " " & ChrW(39) & Replace(LB_serch_d1.Items(i), "'", "''") & ChrW(39) & " " & "And" & " " & LB_col.Items(i) & "<" & " " & ChrW(39) & Replace(LB_serch_d2.Items(i), "'", "''") & ChrW(39)
                    Else
                        If LB_serch.Items(i) = "<=x<=" Then
                            j_mem = " " & LB_col.Items(i) & " " & ">=" & " " & ChrW(39) & Replace(LB_serch_d1.Items(i), "'", "''") & ChrW(39) & " " & "And" & " " & LB_col.Items(i) & "<=" & " " & ChrW(39) & Replace(LB_serch_d2.Items(i), "'", "''") & ChrW(39)
                        Else


                            ' Other operators are placed verbatim between the column and the
                            ' quoted upper value, e.g. = with 3 on age gives age = '3'.
                            j_mem = " " & LB_col.Items(i) & " " & LB_serch.Items(i) & " " & ChrW(39) & Replace(LB_serch_d2.Items(i), "'", "''") & ChrW(39)

                        End If

                    End If

                End If


                ' firstt marks that a clause already exists, so and is placed only between clauses
                ' and never before the first.
                If firstt = True Then
                    jyoken_make = jyoken_make & " and" & j_mem
                Else
                    jyoken_make = j_mem
                End If

                firstt = True
            End If

        Next
        Exit Function


err_end:
        Debug.Print("Error! ")
    End Function

    ''' <summary>
    ''' Entering edit mode shows guidance, updates the controls and calls now_data_get; leaving it
    ''' sets edit_ingf False, so edit_add_ex refuses edits in edit mode until it is set again.
    ''' </summary>
    Private Sub RB_edit_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RB_edit.CheckedChanged
        Dim stx As String
        On Error GoTo err_end


        If RB_edit.Checked = True Then
            stx = "データ編集する項目を、メインフォームで選択して下さい。" & Environment.NewLine & "メインフォームに表示されていない場合は、先に検索して表示させて下さい。"

            Exact_msgc("", stx, 1, False, False, Exact_mbs, 0, "", "", "", clpbn, clk)
            Call enabled_ex()
            Call now_data_get()


        Else
            edit_ingf = False
        End If

        Exit Sub
err_end:
        Debug.Print("Error! ")
    End Sub
End Class
