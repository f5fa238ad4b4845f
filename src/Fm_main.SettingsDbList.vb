' Drives the settings and database-list page of the main form. Stored settings are read into the
' check boxes and text box and written back when they change. A comma-separated path list is read
' into MAIN.coml and shown in LB_com, and B_path_set_Click switches to the chosen row and then
' checks that every column is named. Column widths and input rules are saved through numbered
' MAIN.SQL_CMD1 commands keyed by the column index, saved search values are loaded per column, and
' three list boxes are drawn with banded rows. comlist_read must run before any LB_com index is
' used, because each list row maps to the MAIN.coml row of the same number.
Imports System.Drawing.Drawing2D
Imports System.IO
Imports System.Text
Imports System.Data.SQLite

Partial Public Class Fm_main
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' A missing value reads as an empty string and gets a default, and for the check boxes that
    ''' default is also written back to the ini. Only the exact text "True" checks a box. Setting
    ''' Checked raises CheckedChanged when the state changes, so the handlers below for
    ''' CB_auto_dbput and CB_dgeditok run during this load.
    ''' </summary>
    Public Sub ini_data_set()
        '表示、検索設定画面
        On Error GoTo Err_

        Dim Value As String
        Value = FM_inifile.read_iro("TB_ini_kensu")
        If Value = "" Then
            ' This default of 10 is only shown in the box and is not written to the ini.
            Value = "10"
        End If

        TB_ini_kensu.Text = Value

        Value = FM_inifile.read_iro("CB_auto_dbput")
        If Value = "" Then
            Value = "True"
            FM_inifile.put_iro("CB_auto_dbput", "True")
        End If

        If Value = "True" Then
            CB_auto_dbput.Checked = True
        Else
            CB_auto_dbput.Checked = False
        End If


        Value = FM_inifile.read_iro("CB_dgeditok")
        If Value = "" Then
            Value = "True"
            FM_inifile.put_iro("CB_dgeditok", "True")
        End If

        If Value = "True" Then
            CB_dgeditok.Checked = True
        Else
            CB_dgeditok.Checked = False
        End If


        Value = FM_inifile.read_iro("CB_column_am")
        If Value = "" Then
            Value = "True"
            FM_inifile.put_iro("CB_column_am", "True")
        End If

        If Value = "True" Then
            CB_column_am.Checked = True
        Else
            CB_column_am.Checked = False
        End If


        Value = FM_inifile.read_iro("CB_msg_cl")
        If Value = "" Then
            Value = "False"
            FM_inifile.put_iro("CB_msg_cl", "False")
        End If

        If Value = "True" Then
            CB_msg_cl.Checked = True
            ' Exact_mbs is passed to every Exact_msgc call in this form, so this setting applies
            ' to each message shown afterwards.
            z_M_msgb.Exact_mbs = True
        Else
            CB_msg_cl.Checked = False
            z_M_msgb.Exact_mbs = False
        End If


        Exit Sub
' Any error stops the load here, so later settings keep whatever the controls held before.
Err_:
        Debug.Print("Error! ini_data_set")
    End Sub


    Public Sub inip_read()

        On Error GoTo Err_

        ' MAIN.retable runs only when dbpath_ok_set(True) reports success.
        If MAIN.dbpath_ok_set(True) Then
            '正常
            MAIN.retable()
        Else
            '異常
        End If


        Exit Sub
Err_:
        Debug.Print("Error! ")
    End Sub


    Private Sub B_inport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles B_inport.Click
        import_ex()
    End Sub


    Public Sub import_ex()

        On Error GoTo Err_

        ' Show returns at once, so this form is minimised while the import form stays open beside
        ' it.
        F_inportvb.Show()


        Me.WindowState = FormWindowState.Minimized


        If MAIN.db_now_path = "" Then

            Exit Sub
        End If

        Exit Sub

Err_:
        Debug.Print("Error! ")

    End Sub


    ''' <summary>
    ''' Checks the database path first. It then runs command 252 and then 152 on the current
    ''' database and reports success, and any error jumps to the error message instead.
    ''' </summary>
    Private Sub B_table_make_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        On Error GoTo Err_

        If Not MAIN.dbpath_ok_set(True) Then

            Exit Sub
        End If

        '↓ローカル
        MAIN.SQL_CMD1(252, "", "", "", "")
        '↓ローカル
        MAIN.SQL_CMD1(152, "", "", "", "")


        Call z_M_msgb.Exact_msgc("", "作成しました。", 1, False, False, z_M_msgb.Exact_mbs, 0, "", "", "", z_M_msgb.clpbn, z_M_msgb.clk)

        Exit Sub
Err_:
        Debug.Print("Error! ")

        Call z_M_msgb.Exact_msgc("", "エラーしました。", 1, False, False, z_M_msgb.Exact_mbs, 0, "", "", "", z_M_msgb.clpbn, z_M_msgb.clk)


    End Sub

    ''' <summary>
    ''' Uses the same path check as table creation, then runs command 251 and then 151. Only a
    ''' failure is reported to the user.
    ''' </summary>
    Private Sub B_table_del_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        On Error GoTo Err_

        If Not MAIN.dbpath_ok_set(True) Then

            Exit Sub
        End If

        '↓ローカル
        MAIN.SQL_CMD1(251, "", "", "", "")

        '↓ローカル
        MAIN.SQL_CMD1(151, "", "", "", "")


        Exit Sub
Err_:
        Debug.Print("Error! ")

        Call z_M_msgb.Exact_msgc("", "エラーしました。", 1, False, False, z_M_msgb.Exact_mbs, 0, "", "", "", z_M_msgb.clpbn, z_M_msgb.clk)

    End Sub

    Private Sub B_dbdelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        On Error GoTo Err_

        Dim msg As String
        msg = "データベースの削除は、単にデータベースファイルを削除して下さい。" & Environment.NewLine & "データベースリストから削除して下さい。" & Environment.NewLine & "データベースと同一フォルダに、データベース名+_bak　と言うフォルダがありますので、" & Environment.NewLine & "これもフォルダ毎削除して下さい。"

        Exit Sub

Err_:
        Debug.Print("Error! ")

    End Sub

    ''' <summary>
    ''' A whole number of zero or more is saved as it stands, and a negative one is replaced by 10
    ''' before saving. For example, "-5" saves "10". Text that does not parse is not saved, and the
    ''' box is reset to 10.
    ''' </summary>
    Private Sub B_ini_kensu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles B_ini_kensu.Click

        On Error GoTo Err_

        ' Text such as "1.5" is not a whole number and is refused like any other text.
        If Integer.TryParse(TB_ini_kensu.Text, Nothing) = True Then

            If Integer.Parse(TB_ini_kensu.Text) < 0 Then
                TB_ini_kensu.Text = "10"
            End If

            FM_inifile.put_iro("TB_ini_kensu", TB_ini_kensu.Text)

            Call z_M_msgb.Exact_msgc("", "設定しました。", 1, False, False, z_M_msgb.Exact_mbs, 0, "", "", "", z_M_msgb.clpbn, z_M_msgb.clk)


        Else
            Call z_M_msgb.Exact_msgc("", "数値を入力して下さい。", 1, False, False, z_M_msgb.Exact_mbs, 0, "", "", "", z_M_msgb.clpbn, z_M_msgb.clk)
            TB_ini_kensu.Text = "10"

        End If

        Exit Sub
Err_:
        Debug.Print("Error! ")

    End Sub


    Private Sub CB_auto_dbput_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CB_auto_dbput.CheckedChanged

        ' CStr of a Boolean gives "True" or "False", which is the exact text that ini_data_set
        ' compares against.
        FM_inifile.put_iro("CB_auto_dbput", CStr(CB_auto_dbput.Checked))

    End Sub

    Private Sub CB_dgeditok_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CB_dgeditok.CheckedChanged

        FM_inifile.put_iro("CB_dgeditok", CB_dgeditok.Checked)
        ' dg_editex runs on every change of the box, including the change made while ini_data_set
        ' loads the settings.
        dg_editex()

    End Sub

    ''' <summary>
    ''' The length of the longest value in that column of the grid; 0 with no rows.
    ''' </summary>
    Public Function max_mojisu_get(ByVal col_n As Integer) As Integer

        On Error GoTo Err_

        ' The function's return variable starts at 0 and only grows. Convert.ToString turns an
        ' empty or DBNull cell into "", which has length 0. If col_n is out of range, the error
        ' handler returns the value reached so far, which is 0 when it fails on the first row.
        For Each row As DataGridViewRow In DataGridView1.Rows
            max_mojisu_get = Math.Max(max_mojisu_get, Len(Convert.ToString(row.Cells(col_n).Value)))
        Next

        Exit Function
Err_:
        Debug.Print("Error! max_mojisu_get")

    End Function

    Private Sub CB_column_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CB_column.SelectedIndexChanged

        '列幅変更col

        Dim auto_fit_num As Integer

        ' The Double result is rounded when it is stored as an Integer. A longest value of 10
        ' characters gives 61. One of 15 characters gives 91.5, which rounds to 92.
        auto_fit_num = max_mojisu_get(CB_column.SelectedIndex) * 6.1

        Call width_dget(auto_fit_num)
        '1文字0.61cm
        '10mm　19


    End Sub


    Private Sub B_col_w_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles B_col_w.Click
        On Error GoTo Err_

        ' A column must be picked first. After that, either a width or auto-fit is also needed.
        If CB_column.SelectedIndex = -1 Then

            Call z_M_msgb.Exact_msgc("", "列を選択して下さい。", 1, False, False, z_M_msgb.Exact_mbs, 0, "", "", "", z_M_msgb.clpbn, z_M_msgb.clk)


            Exit Sub
        End If


        If Not MAIN.col_name(CB_column.SelectedIndex) = "" And _
                        (Not CB_columnw.Text = "" Or CB_autofit.Checked = True) Then
            '列幅が選択されていて、
            Dim myB As String
            Dim myC As String
            Dim myD As String

            If CB_autofit.Checked = True Then
                ' Auto-fit is sent as the width "0".
                myD = "0"
            Else
                myD = CB_columnw.Text
            End If

            Call z_M_msgb.Exact_msgc("", "指定した列幅を【" & myD & "】に変更します。よろしいですか？", 2, False, False, z_M_msgb.Exact_mbs, 0, "", "", "", z_M_msgb.clpbn, z_M_msgb.clk)
            ' An answer of 2 to the confirmation stops here, so the width box and auto-fit keep
            ' their values.
            If z_M_msgb.Exact_msg = 2 Then
                Exit Sub
            End If

            myB = CB_column.SelectedIndex.ToString
            ' The column key is "FD" plus the index padded to three digits. Index 7 gives "FD007".
            ' PadLeft never truncates, so index 1234 gives "FD1234".
            myC = "FD" & myB.PadLeft(3, "0"c)

            ' 261 writes the width and 262 reads the widths back; the combo boxes and fixed columns
            ' are then reloaded so they show the new width.
            MAIN.SQL_CMD1(261, myC, myD, "", "") '列幅
            MAIN.SQL_CMD1(262, "", "", "", "")   '列幅書き込み

            colmn_cbox()

            MAIN.retukotei_r()

            before_sex(False)

            Call z_M_msgb.Exact_msgc("", "設定しました。", 1, False, False, z_M_msgb.Exact_mbs, 0, "", "", "", z_M_msgb.clpbn, z_M_msgb.clk)
        Else
            '　列幅が選択されていない
            Call z_M_msgb.Exact_msgc("", "列幅の選択がされていません。", 1, False, False, z_M_msgb.Exact_mbs, 0, "", "", "", z_M_msgb.clpbn, z_M_msgb.clk)
        End If

        ' Both inputs are cleared after a save and after the not-selected message, but not after
        ' the early exits above.
        CB_autofit.Checked = False
        CB_columnw.SelectedIndex = -1

        Exit Sub
Err_:
        Debug.Print("Error! ")

    End Sub


    Private Sub Button10_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button10.Click
        ' The list is rebuilt before dbpath_reselect runs, so it works on the freshly read
        ' MAIN.coml.
        listbox_put()
        dbpath_reselect()
    End Sub

    Private Sub Button11_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button11.Click
        dblist_edit()
    End Sub

    Public Sub dblist_edit()

        On Error GoTo Err_

        Dim myMsg As String

        ' Notepad is started without waiting, so the list is not re-read here; listbox_put
        ' re-reads it when it is next called.
        myMsg = "データベースのパスリストを編集します。" & Environment.NewLine & "パスを一行づつ記入して下さい。" & Environment.NewLine & Environment.NewLine & "★注）編集終了保存した後、更新をクリックして下さい。"
        Call z_M_msgb.Exact_msgc("", myMsg, 1, False, False, z_M_msgb.Exact_mbs, 0, "", "", "", z_M_msgb.clpbn, z_M_msgb.clk)

        ' TopMost is cleared so that the editor window is not kept underneath this form.
        TopMost = False
        Call Process.Start("Notepad", MAIN.set_path_mas)

        Exit Sub
Err_:
        Debug.Print("Error! ")

    End Sub


    Private Sub Button1_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click

        'ファイル
        System.Diagnostics.Process.Start("excel", MAIN.set_path_mas)

    End Sub

    Private Sub Button8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button8.Click

    End Sub

    Public Sub listbox_put()

        Dim co_n As Integer

        On Error GoTo Err_

        ' The list is cleared first, so if the file is missing it stays empty even when MAIN.coml
        ' still holds earlier rows.
        LB_com.Items.Clear()

        comlist_read()
        If File.Exists(MAIN.set_path_mas) = True Then
            With LB_com
                ' The box is hidden while the items are added and shown again at the end; the
                ' error handler also shows it again.
                .Visible = False
                ' A fixed-pitch font is used so that fStrCut's padding in Shift_JIS bytes lines
                ' up: one full-width character takes two bytes and two half-width cells.
                .Font = New System.Drawing.Font("ＭＳ ゴシック", 12)

                'リストボックス表示
                Do Until MAIN.coml(co_n, 0) = ""
                    ' Each item shows the name fitted to 20 bytes and the path fitted to 50 bytes.
                    .Items.Add("【" & fStrCut(MAIN.coml(co_n, 0), 20) & "】【" & fStrCut(MAIN.coml(co_n, 1), 50) & "】")
                    co_n = co_n + 1
                Loop

                .Visible = True

            End With

        End If

        Exit Sub
Err_:
        Debug.Print("Error! listbox_put")
        LB_com.Visible = True

    End Sub


    Public Sub comlist_read()

        Dim co_n As Integer

        On Error GoTo Err_

        Dim Temp As String
        Dim ascii As Encoding
        Dim Sr As StreamReader
        Dim ss() As String

        ' When the file is missing, MAIN.coml is left as it was, because the ReDim below is
        ' skipped.
        If File.Exists(MAIN.set_path_mas) = False Then
            Exit Sub
        End If

        ascii = Encoding.Default
        Sr = New StreamReader(MAIN.set_path_mas, ascii)
        Temp = String.Empty

        ' The ReDim empties the whole table before reading, so rows from an earlier, longer file
        ' do not survive.
        ReDim MAIN.coml(50, 50)

        Do Until Sr.Peek < 0

            Dim temp2 As String
            temp2 = Sr.ReadLine()
            Temp = Temp & temp2 & Environment.NewLine

            ' Only the first two comma fields are kept, as name and path. A line with no comma
            ' makes ss(1) raise an error, and rows read before it stay in MAIN.coml.
            ss = temp2.Split(","c)
            MAIN.coml(co_n, 0) = ss(0)
            MAIN.coml(co_n, 1) = ss(1)
            co_n = co_n + 1
        Loop

        Sr.Close()

        Exit Sub
Err_:
        Debug.Print("Error! comlist_read")
        ' The reader is closed on error too, so the list file is not left open while the user
        ' edits it.
        If Sr IsNot Nothing Then Sr.Close()
        Call z_M_msgb.Exact_msgc("", "エラー！" & Environment.NewLine & MAIN.set_path_mas & Environment.NewLine & Err.Description, 1, False, False, z_M_msgb.Exact_mbs, 0, "", "", "", z_M_msgb.clpbn, z_M_msgb.clk)


    End Sub

    '文字数を指定して、それ以上の文字をカットする
    '半角カタカナ（１つのカタカナが１バイト）はうまく行きません
    Private Function fStrCut(ByVal Mystring As String, ByVal nLen As Integer) As String

        On Error GoTo Err_

        Dim returnStr As String
        Dim buf As System.Text.Encoding
        Dim strLen As Integer
        Dim bufByte As Byte()

        '一旦指定された文字コードにしたときのバイト数を求める
        buf = System.Text.Encoding.GetEncoding("Shift_JIS")
        ' The width is measured in Shift_JIS bytes rather than characters.
        strLen = buf.GetByteCount(Mystring)

        '文字数の指定が間違っていた場合と文字が無い場合はそのまま返す
        If nLen < 1 Or Mystring.Length < 1 Then
            ' Exit Function here returns the function's default value, Nothing, which the & joins
            ' in listbox_put treat as empty.
            Exit Function
        End If

        'バイト数が指定バイト数以内なら、そのまま全部返す
        If strLen <= nLen Then
            ' PadRight counts characters, so the target is reduced by the number of extra bytes.
            ' "データ1" is 7 bytes in 4 characters. With nLen 20 it pads to 17 characters, and 7
            ' bytes plus 13 spaces is 20 bytes.
            Return Mystring.PadRight(nLen - (strLen - Mystring.Length), " "c)
        End If

        'バイト数にして指定バイト数分の文字取得
        bufByte = buf.GetBytes(Mystring)
        returnStr = buf.GetString(bufByte, 0, nLen)

        ' A cut inside a full-width character decodes to a character that the input does not hold
        ' there (a replacement character, or a \0), so the result is then no prefix of the input.
        If Not Mystring.StartsWith(returnStr, StringComparison.Ordinal) Then
            ' Dropping the split byte and adding a space keeps the result nLen bytes wide. "あいう"
            ' with nLen 5 becomes "あい" plus one space.
            returnStr = buf.GetString(bufByte, 0, nLen - 1) & " "
        End If
        Return returnStr
Err_:
        Debug.Print("Error! fStrCut")

    End Function


    Private Sub LB_com_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LB_com.SelectedIndexChanged

    End Sub

    Private Sub B_path_set_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles B_path_set.Click

        Dim nocol As Integer

        On Error GoTo Err_

        Dim myP As String
        Dim sel_path As String
        Dim tmp As String

        ' The previous path is captured before anything changes, so that the check further down
        ' can tell whether a database was already open.
        myP = MAIN.db_now_path

        If LB_com.SelectedIndex = -1 Then
            Call z_M_msgb.Exact_msgc("", "データベースを選択して下さい。", 1, False, False, z_M_msgb.Exact_mbs, 0, "", "", "", z_M_msgb.clpbn, z_M_msgb.clk)
            Exit Sub
        End If

        If MAIN.coml(LB_com.SelectedIndex, 1) = MAIN.db_now_path And 0 Then
            Call z_M_msgb.Exact_msgc("", "データベースは既に選択されています。", 1, False, False, z_M_msgb.Exact_mbs, 0, "", "", "", z_M_msgb.clpbn, z_M_msgb.clk)
            Exit Sub
        End If

        ' The grid is unbound before the switch, so none of the old database's rows stay on
        ' screen.
        DataGridView1.DataSource = Nothing

        sel_path = MAIN.coml(LB_com.SelectedIndex, 1)

        If File.Exists(sel_path) = False Then

            tmp = "選択されたデータベースは存在しません。" & Environment.NewLine & Environment.NewLine & "現在選択されているデータベースファイル名は、" & Environment.NewLine & sel_path & Environment.NewLine & "です。" & Environment.NewLine & "このデータベースを作成しますか？"

            Call z_M_msgb.Exact_msgc("", tmp, 1, False, False, z_M_msgb.Exact_mbs, 0, "", "", "", z_M_msgb.clpbn, z_M_msgb.clk)
            ' The answer to the create prompt is read from z_M_msgb.clpbn; a value of 2 stops
            ' without creating the file.
            If z_M_msgb.clpbn = 2 Then

                Exit Sub
            End If


            If MAIN.database_make(sel_path) Then

            Else

                Call z_M_msgb.Exact_msgc("", "データベースが作成出来ません。パスを見直して下さい。", 1, False, False, z_M_msgb.Exact_mbs, 0, "", "", "", z_M_msgb.clpbn, z_M_msgb.clk)

                Exit Sub
            End If


        End If


        MAIN.retable()

        tmp = MAIN.coml(LB_com.SelectedIndex, 1)
        ' The chosen path is saved under L_dbm_path before dbpath_ok_set(False) and the follow-up
        ' checks run.
        FM_inifile.put_sql_ini("L_dbm_path", tmp)
        MAIN.dbpath_ok_set(False)

        MAIN.cc_fchk()
        M_tranzaction.cc_fchkt()
        MAIN.db_inf_get()

        M_DataAdapter.kensu_get(nocol)


        ' L_rown shows nocol after kensu_get has been called with it.
        L_rown.Text = CStr(nocol) '件数の横


        Call z_M_msgb.Exact_msgc("", "セットしました。", 1, False, False, z_M_msgb.Exact_mbs, 0, "", "", "", z_M_msgb.clpbn, z_M_msgb.clk)

        ' The data is reloaded only when a database was open before this switch.
        If Not myP = "" Then
            '違うものに切り替わったとき
            'データの再表示

            reload()
        End If

        MAIN.auto_dbput_one = False

        ' If the version check fails, db_ver_chk clears the path that was just saved.
        If db_ver_chk() = False Then
            Exit Sub
        End If


        Exit Sub
Err_:
        Debug.Print("Error! ")

    End Sub

    Public Function db_ver_chk()

        ' With no open path, the function returns before giving itself any value.
        If MAIN.db_now_path = "" Then
            Exit Function
        End If

        db_ver_chk = True

        MAIN.NEW_DATA = True
        MAIN.col_dread()

        Dim co_n As Integer


        ' Every column from 0 through max_columns must have a name. For example, if col_name(5) is
        ' empty, columns 0 to 4 hide the upgrade controls, then column 5 shows them, clears the
        ' path and NEW_DATA, and the loop ends with False.
        For co_n = 0 To max_columns

            If MAIN.col_name(co_n) = "" Then


                db_ver_chk = False

                Call MsgBox(
                        "現在選択されているデータベースは、【" & _
                        MAIN.db_now_path & "】です。" & Environment.NewLine & _
                        "このデータベースは古いバージョンで作成されています。" & Environment.NewLine & _
                        "データベースファイルをバージョンアップ処理して下さい。"
                        )

                vup_form(True)

                MAIN.NEW_DATA = False
                FM_inifile.put_sql_ini("L_dbm_path", "")
                MAIN.db_now_path = ""
                Exit For
            End If
            vup_form(False)

        Next

    End Function


    Public Function vup_form(ByVal show_f As Boolean)

        If show_f = True Then
            ' The group box, path box and both buttons are shown or hidden together as one upgrade
            ' panel.
            GroupBox11.Visible = True
            txtTest.Visible = True
            Button15.Visible = True
            Button16.Visible = True
        Else
            GroupBox11.Visible = False
            txtTest.Visible = False
            Button15.Visible = False
            Button16.Visible = False
        End If

    End Function


    Private Sub Button15_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button15.Click
        If ofdTest.ShowDialog() = DialogResult.OK Then
            txtTest.Text = ofdTest.FileName
        End If
    End Sub

    Private Sub Button16_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button16.Click
        ' The path chosen with Button15, or typed into txtTest, is passed as it stands.
        M_db_vup.column_add(txtTest.Text)
    End Sub

    Private Sub B_dbmake_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        Dim futl As Boolean

        On Error GoTo Err_

        Dim myMsg As String
        ' 入力時の注意文章の設定
        myMsg = "この操作でデータベースを作成した場合は、" & Environment.NewLine & "作成後に、データベースリストに、パスを登録して下さい。" & Environment.NewLine & "データベースパスを入力して下さい。例）c:\tmp\test.db"
        ' インプットボックスを表示する

        myMsg = z_M_inputbox.exact_inputbox(myMsg, "", 1, futl)
        ' futl is set by the input box, and True ends the method before anything is created.
        If futl = True Then

            Exit Sub

        End If

        ' DefaultButton2 makes Cancel the default, so pressing Enter does not create the file.
        If MsgBox(myMsg & "を作成します。", MsgBoxStyle.OkCancel + MsgBoxStyle.Question + MsgBoxStyle.DefaultButton2, "確認") = MsgBoxResult.Cancel Then
            Exit Sub '中止を選んだとき
        End If


        'データベース利用を作成する処理


        If MAIN.database_make(myMsg) Then

            Call z_M_msgb.Exact_msgc("", myMsg & "　を作成しました。", 1, False, False, z_M_msgb.Exact_mbs, 0, "", "", "", z_M_msgb.clpbn, z_M_msgb.clk)

        Else

            Call z_M_msgb.Exact_msgc("", "データベースが作成出来ません。パスを見直して下さい。", 1, False, False, z_M_msgb.Exact_mbs, 0, "", "", "", z_M_msgb.clpbn, z_M_msgb.clk)

            Exit Sub
        End If


        Exit Sub
Err_:
        Debug.Print("Error! ")

    End Sub

    Private Sub CB_columnw_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CB_columnw.SelectedIndexChanged

    End Sub

    Private Sub CB_inputchkk_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CB_inputchkk.SelectedIndexChanged

    End Sub

    Private Sub B_input_w_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles B_input_w.Click

        On Error GoTo Err_

        If CB_inputchk.SelectedIndex = -1 Then
            Call z_M_msgb.Exact_msgc("", "列を選択して下さい。", 1, False, False, z_M_msgb.Exact_mbs, 0, "", "", "", z_M_msgb.clpbn, z_M_msgb.clk)

            Exit Sub
        End If

        Dim myD As String

        ' "No rule" sends an empty rule, which clears any rule already set on the column.
        If CB_kisokunasi.Checked = True Then

            myD = ""
        Else
            myD = CB_inputchkk.Text

        End If

        If Not MAIN.col_name(CB_inputchk.SelectedIndex) = "" And _
                        (Not CB_inputchkk.Text = "" Or CB_kisokunasi.Checked = True) Then
            Dim myB As String
            Dim myC As String


            Call z_M_msgb.Exact_msgc("", "指定した列の入力規則を【" & myD & "】に変更します。よろしいですか？", 2, False, False, z_M_msgb.Exact_mbs, 0, "", "", "", z_M_msgb.clpbn, z_M_msgb.clk)
            ' Only an answer of 1 goes ahead. Either way the "no rule" box is cleared.
            If z_M_msgb.Exact_msg = 1 Then
                CB_kisokunasi.Checked = False
            Else

                CB_kisokunasi.Checked = False
                Exit Sub

            End If


            myB = CB_inputchk.SelectedIndex.ToString
            ' Uses the same "FD" plus three-digit key as the width setting, then command 271
            ' writes the rule. The success message is shown before command 272 and colmn_cboi run.
            myC = "FD" & myB.PadLeft(3, "0"c)

            MAIN.SQL_CMD1(271, myC, myD, "", "") '入力規則
            Call z_M_msgb.Exact_msgc("", "設定しました。", 1, False, False, z_M_msgb.Exact_mbs, 0, "", "", "", z_M_msgb.clpbn, z_M_msgb.clk)

            MAIN.SQL_CMD1(272, "", "", "", "")   '入力規則
            colmn_cboi()


        Else
            Call z_M_msgb.Exact_msgc("", "種別が選択がされていません。", 1, False, False, z_M_msgb.Exact_mbs, 0, "", "", "", z_M_msgb.clpbn, z_M_msgb.clk)
        End If

        Exit Sub
Err_:
        Debug.Print("Error! ")

    End Sub
    Private Sub CB_inputchk_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CB_inputchk.SelectedIndexChanged
        On Error GoTo Err_

        ' Column 0 cannot take a rule. Setting the index back to -1 raises this event again, and
        ' -1 passes the check.
        If CB_inputchk.SelectedIndex = 0 Then
            Call z_M_msgb.Exact_msgc("", "この項目は設定出来ません。", 1, False, False, z_M_msgb.Exact_mbs, 0, "", "", "", z_M_msgb.clpbn, z_M_msgb.clk)
            CB_inputchk.SelectedIndex = -1
        End If

        Exit Sub
Err_:
        Debug.Print("Error! ")

    End Sub

    Public Sub get_serch_inid1()

        On Error GoTo Err_

        Dim ini_val As String
        Dim Value As String
        Dim co_n As Integer


        For co_n = 0 To max_columns

            ' The key joins the database path, "_1_" and the column number. For example, path
            ' "C:\a.db" and column 3 give "C:\a.db_1_3".
            ini_val = FM_inifile.get_sql_serch(MAIN.db_now_path & "_1_" & co_n)


            If ini_val = "" Then
                ' A missing value is stored as one space rather than an empty string.
                Value = " "
            Else
                Value = ini_val
            End If

            ' The loop runs 0 through max_columns inclusive, so MAIN.LB_serchd1 needs max_columns
            ' + 1 slots.
            MAIN.LB_serchd1(co_n) = Value

        Next

        Exit Sub
Err_:
        Debug.Print("Error! ")

    End Sub

    Public Sub get_serch_inid2()

        On Error GoTo Err_

        Dim ini_val As String
        Dim Value As String
        Dim co_n As Integer


        For co_n = 0 To max_columns

            ' Works like get_serch_inid1, but with the "_2_" infix and MAIN.LB_serchd2 as the
            ' target.
            ini_val = FM_inifile.get_sql_serch(MAIN.db_now_path & "_2_" & co_n)


            If ini_val = "" Then
                Value = " "
            Else
                Value = ini_val
            End If

            MAIN.LB_serchd2(co_n) = Value

        Next

        Exit Sub
Err_:
        Debug.Print("Error! ")

    End Sub

    Public Sub get_serch_inid0()

        On Error GoTo Err_

        Dim ini_val As String
        Dim Value As String
        Dim co_n As Integer


        For co_n = 0 To max_columns

            ' Works like get_serch_inid1, but with the "_0_" infix and MAIN.LB_serchd as the
            ' target.
            ini_val = FM_inifile.get_sql_serch(MAIN.db_now_path & "_0_" & co_n)


            If ini_val = "" Then
                Value = " "
            Else
                Value = ini_val
            End If

            MAIN.LB_serchd(co_n) = Value

        Next

        Exit Sub
Err_:
        Debug.Print("Error! ")

    End Sub

    Private Sub Fm_coldata_FormClosed(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed


        ' Runs MAIN.GetAllControls_ex1(True) when the form closes.
        MAIN.GetAllControls_ex1(True)


    End Sub

    Public Sub colom_lbxput_edit()

        MsgBox("*DataGridViewの行" & DataGridView1.CurrentCell.RowIndex)

    End Sub

    ''' <summary>
    ''' Items at odd indexes, such as 1, 3 and 5, get a sky-blue band when they are not selected,
    ''' and selected items keep the standard highlight. A new brush is made on every call and
    ''' disposed after the text is drawn.
    ''' </summary>
    Private Sub LB_col_DrawItem(ByVal sender As Object, ByVal e As System.Windows.Forms.DrawItemEventArgs) Handles LB_col.DrawItem

        On Error GoTo Err_

        '項目がない時
        If e.Index = -1 Then
            Exit Sub
        End If

        'DrawItemイベントハンドラ
        '描画が必要な時に発生する

        '背景を描く
        e.DrawBackground()

        '文字列を描く文字ブラシを決定する
        'ListBoxに指定されている色を使用する
        Dim foreBrush As Brush = _
            New SolidBrush(LB_col.ForeColor)
        '選択されているか調べ、Index=1（奇数）
        If e.Index = 1 Or (e.Index Mod 2) = 1 Then
            ' The comparisons are read left to right as ((state And Selected) = Selected) = False,
            ' which is True only for an item that is not selected.
            If (e.State And DrawItemState.Selected) = _
                    DrawItemState.Selected = False Then
                '選択されていない時は彩色
                e.Graphics.FillRectangle(Brushes.SkyBlue, _
                    New RectangleF(e.Bounds.X, _
                    e.Bounds.Y, e.Bounds.Width, e.Bounds.Height))
            Else
                'あらかじめ、 foreBrush に適当な色を設定しておく
                '選択されている時は文字が見やすいように工夫する'一応
            End If
        End If


        '文字列を描画する
        e.Graphics.DrawString(LB_col.Items(e.Index), e.Font, foreBrush, _
            New RectangleF(e.Bounds.X, e.Bounds.Y, e.Bounds.Width, _
            e.Bounds.Height))
        foreBrush.Dispose()

        'フォーカス矩形を描画する
        e.DrawFocusRectangle()

        Exit Sub
Err_:
        Debug.Print("Error! ")

    End Sub

    ''' <summary>
    ''' Draws items the same way as LB_col, using LB_colx's own items and fore colour.
    ''' </summary>
    Private Sub LB_colx_DrawItem(ByVal sender As Object, ByVal e As System.Windows.Forms.DrawItemEventArgs) Handles LB_colx.DrawItem

        On Error GoTo Err_

        '項目がない時
        If e.Index = -1 Then
            Exit Sub
        End If

        'DrawItemイベントハンドラ
        '描画が必要な時に発生する

        '背景を描く
        e.DrawBackground()

        '文字列を描く文字ブラシを決定する
        'ListBoxに指定されている色を使用する
        Dim foreBrush As Brush = _
            New SolidBrush(LB_colx.ForeColor)
        '選択されているか調べ、Index=1（奇数）
        If e.Index = 1 Or (e.Index Mod 2) = 1 Then
            If (e.State And DrawItemState.Selected) = _
                    DrawItemState.Selected = False Then
                '選択されていない時は彩色
                e.Graphics.FillRectangle(Brushes.SkyBlue, _
                    New RectangleF(e.Bounds.X, _
                    e.Bounds.Y, e.Bounds.Width, e.Bounds.Height))
            Else
                'あらかじめ、 foreBrush に適当な色を設定しておく
                '選択されている時は文字が見やすいように工夫する'一応
            End If
        End If


        '文字列を描画する
        e.Graphics.DrawString(LB_colx.Items(e.Index), e.Font, foreBrush, _
            New RectangleF(e.Bounds.X, e.Bounds.Y, e.Bounds.Width, _
            e.Bounds.Height))
        foreBrush.Dispose()

        'フォーカス矩形を描画する
        e.DrawFocusRectangle()

        Exit Sub
Err_:
        Debug.Print("Error! ")

    End Sub

    ''' <summary>
    ''' Draws items the same way as LB_col, using LB_serch's own items and fore colour.
    ''' </summary>
    Private Sub LB_serch_DrawItem(ByVal sender As Object, ByVal e As System.Windows.Forms.DrawItemEventArgs) Handles LB_serch.DrawItem

        On Error GoTo Err_

        '項目がない時
        If e.Index = -1 Then
            Exit Sub
        End If

        'DrawItemイベントハンドラ
        '描画が必要な時に発生する

        '背景を描く
        e.DrawBackground()

        '文字列を描く文字ブラシを決定する
        'ListBoxに指定されている色を使用する
        Dim foreBrush As Brush = _
            New SolidBrush(LB_serch.ForeColor)
        '選択されているか調べ、Index=1（奇数）
        If e.Index = 1 Or (e.Index Mod 2) = 1 Then
            If (e.State And DrawItemState.Selected) = _
                    DrawItemState.Selected = False Then
                '選択されていない時は彩色
                e.Graphics.FillRectangle(Brushes.SkyBlue, _
                    New RectangleF(e.Bounds.X, _
                    e.Bounds.Y, e.Bounds.Width, e.Bounds.Height))
            Else
                'あらかじめ、 foreBrush に適当な色を設定しておく
                '選択されている時は文字が見やすいように工夫する'一応
            End If
        End If


        '文字列を描画する
        e.Graphics.DrawString(LB_serch.Items(e.Index), e.Font, foreBrush, _
            New RectangleF(e.Bounds.X, e.Bounds.Y, e.Bounds.Width, _
            e.Bounds.Height))
        foreBrush.Dispose()

        'フォーカス矩形を描画する
        e.DrawFocusRectangle()

        Exit Sub
Err_:
        Debug.Print("Error! ")
    End Sub

End Class
