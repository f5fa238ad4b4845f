' Runs the main window: on load it prepares folders, settings, combo styles, the database list and
' the operator tables, and on show it checks the current database path, restores the saved search
' word and may fill the grid with initial rows. A search goes from Button4 through serch_start to
' main_exe, which appends sjyoken_make's condition to a TABLE1 query and hands it to
' DataGridView_put_sql; Button6 runs the same search and then saves a CSV. Shared module state
' such as db_now_path, coml, int_d and the fm_main flags ties these steps together. reload replays
' the load, activate and show steps in the form's own event order.
Imports SimpleSQLite.M_csv
Imports SimpleSQLite.M_input_chk
Imports SimpleSQLite.M_sqlite_main

Partial Public Class Fm_main
    Inherits System.Windows.Forms.Form


  Private Sub Fm_main_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load
    Call Fm_main_Load_EX()
  End Sub


  Private Sub Fm_main_Activated(sender As Object, e As System.EventArgs) Handles Me.Activated
    Call Fm_main_Activated_EX()
  End Sub

  Private Sub Fm_main_Shown(sender As Object, e As System.EventArgs) Handles Me.Shown
    Call Fm_main_Shown_EX(True)
  End Sub

  ''' <summary>
  ''' Runs the three event bodies in the order the form raises them, so settings and the grid are
  ''' rebuilt as at startup, including the initial rows when automatic display is checked.
  ''' </summary>
  Public Sub reload()
    Call Fm_main_Load_EX()
    Call Fm_main_Activated_EX()
    Call Fm_main_Shown_EX(True)
  End Sub

  ''' <summary>
  ''' Any failing step jumps to the handler, which only prints to debug output, so every later step
  ''' is skipped and the form stays partly set up.
  ''' </summary>
  Public Sub Fm_main_Load_EX()
    On Error GoTo ErrorHandler
    Call public_ini()

    ' B_csvout_Click opens this folder after a save, so it is created here.
    If System.IO.Directory.Exists(Application.StartupPath & "\csv") Then
    Else
      System.IO.Directory.CreateDirectory(Application.StartupPath & "\csv")
    End If


    Call tmp_fchk()

    ''トレース処理
    Call TransactC_ori()


    set_path_mas = My.Application.Info.DirectoryPath & "\db_list.csv"

    Call input_kd_set()


    Call ini_data_set()

    Call inip_read()
    ''トレース処理
    Call cc_fchkt()
    Call cc_fchk()

    ' DropDownList lets users only pick listed items and not type free text.
    LB_com.DropDownStyle = ComboBoxStyle.DropDownList
    CB_inputchk.DropDownStyle = ComboBoxStyle.DropDownList
    CB_column.DropDownStyle = ComboBoxStyle.DropDownList
    CB_inputchkk.DropDownStyle = ComboBoxStyle.DropDownList
    CB_columnw.DropDownStyle = ComboBoxStyle.DropDownList

    Call dbpath_reselect()

    Dim kensu As Integer
    Call kensu_get(kensu)

    Call db_inf_get()

    Call sw_ini()
    db_ini_path = Application.StartupPath & "\test.db"

    Call int_d_set()

    Call top_ex()

    If System.IO.Directory.Exists(Application.StartupPath & "\tmp") Then
    Else
      System.IO.Directory.CreateDirectory(Application.StartupPath & "\tmp")
    End If


    ''バックアップ初期ディレクトリ取得
    sys_path_ac = Application.StartupPath & "\sys"

    Me.WindowState = FormWindowState.Maximized


    DataGridView1.ClipboardCopyMode = DataGridViewClipboardCopyMode.EnableAlwaysIncludeHeaderText

    menu_path = Application.StartupPath & "\menu.dat"
    暗号化.DecryptFile(menu_path, "dammy", "CHANGEME")


    Call menu_show()

    Call fs_path_set()

    Text = "SimpleSQLite Ver.  " & My.Application.Info.Version.ToString

    ' Set only when every earlier step ran without an error.
    ini_f = True

    B_searchw.TextAlign = ContentAlignment.MiddleLeft

    Panel1.BackgroundImageLayout = ImageLayout.Zoom


    Call columnf_put()

    Call listbox_put()

    Call 入力規則_列幅設定関係_フォーム表示処理()


    Call db_ver_chk()

    Exit Sub
ErrorHandler:
    Debug.Print("Error! Fm_main_Load")
  End Sub

  Public Sub Fm_main_Activated_EX()
    Button4.Focus()

  End Sub

  Public Sub Fm_main_Shown_EX(int_f As Boolean)

    On Error GoTo ErrorHandler

    EXACT_Quick.Visible = False

    ' A false result ends the method before fm_main_if and fm_main_ie are set; the error path, by
    ' contrast, still sets both.
    If Not dbpath_ok_set(True) Then Exit Sub

    Call INI_DEF()
    Call INI_READ()

    Call gr_no_get()
    Call grn_set()

    ' T_serch_b_Tick keeps the stored word current, so the last typed search returns here.
    B_searchw.Text = read_serchw()


    col_dread()


    If int_f = True Then
      Call syoki_data_hyouji()
    End If


    LB_com_SEL()

    Call dg_editex()

    fm_main_if = True
    fm_main_ie = True

    Exit Sub
ErrorHandler:
    Debug.Print("Error! ")
    fm_main_if = True
    fm_main_ie = True

  End Sub

  ''' <summary>
  ''' Walks coml until a row with an empty column 0, selecting the list entry whose column 1 equals
  ''' db_now_path; row i must match LB_com item i. Example: if coml(1,1) equals db_now_path,
  ''' SelectedIndex becomes 1; with no match the selection is left unchanged.
  ''' </summary>
  Public Sub LB_com_SEL()

    Dim i As Integer
    Do
      If coml(i, 0) = "" Then Exit Do
      If db_now_path = coml(i, 1) Then
        LB_com.SelectedIndex = i
        Exit Do
      End If
      i = i + 1

    Loop


  End Sub


  Public Sub sw_ini()
    On Error GoTo ErrorHandler

    ' The setting is stored as text; only the exact string "True" checks the box, and any other
    ' value unchecks it.
    If read_cb("CB_eq") = "True" Then
      CB_eq.Checked = True
    Else
      CB_eq.Checked = False
    End If

    Exit Sub
ErrorHandler:
    Debug.Print("Error! ")

  End Sub


  ''' <summary>
  ''' int_d holds the operator symbols and int_dx the display text at the same index; per the texts,
  ''' indices 0 to 6 use value 2 only, while 7 and 8 use values 1 and 2.
  ''' </summary>
  Public Sub int_d_set()
    On Error GoTo ErrorHandler

    int_d(0) = "="
    int_dx(0) = "    = 同じ  -----------------> 値2使用"
    int_d(1) = "≒"
    int_dx(1) = "   ≒ 同じ（部分的に）  -----> 値2使用"
    int_d(2) = ">"
    int_dx(2) = "   >  より大きい  -----------> 値2使用"
    int_d(3) = ">="
    int_dx(3) = "   >= 以上  -----------------> 値2使用"
    int_d(4) = "<"
    int_dx(4) = "   <  より小さい  -----------> 値2使用"
    int_d(5) = "<="
    int_dx(5) = "   <= 以下  -----------------> 値2使用"
    int_d(6) = "<>"
    int_dx(6) = "   <> 違う  -----------------> 値2使用"
    int_d(7) = "<x<"
    int_dx(7) = "  <x< 範囲内（指定値含まず）-> 値1、値2使用"
    int_d(8) = "<=x<="
    int_dx(8) = "<=x<= 範囲内（指定値含む）---> 値1、値2使用"

    Exit Sub
ErrorHandler:
    Debug.Print("Error! ")

  End Sub
  Public Sub syoki_data_hyouji()
    On Error GoTo ErrorHandler

    ' Integer.Parse throws on non-numeric text, which goes to the handler, so nothing is shown and
    ' auto_dbput_one stays unchanged.
    If CB_auto_dbput.Checked Then
      ''初期表示件数が０だった場合は１０件表示する
      Call DataGridView_put_sql(auto_data_shows(Integer.Parse(TB_ini_kensu.Text)))

      auto_dbput_one = True
    End If

    Exit Sub
ErrorHandler:
    Debug.Print("Error! ")

  End Sub

  ''' <summary>
  ''' Builds the query for the initial rows; a count of 0 becomes 10. Example: table_rowm 250 and
  ''' kensu 20 give "limit 20 offset 230", which is the last 20 rows. When table_rowm is below
  ''' kensu, the query takes the first rows with no offset.
  ''' </summary>
  Public Function auto_data_shows(ByVal kensu As Integer)
    Dim i_kensu As Integer
    If kensu = 0 Then
      i_kensu = 10
    Else
      i_kensu = kensu
    End If
    If table_rowm < kensu Then
      Return "select * from TABLE1 where SSID<>100000000 limit " & i_kensu
    Else
      Return "select * from TABLE1 where SSID<>100000000 limit " & i_kensu & " offset " & (table_rowm - i_kensu)
    End If

  End Function

  Private Sub Fm_main_LostFocus(sender As Object, e As System.EventArgs) Handles Me.LostFocus


  End Sub

  Private Sub Fm_main_Click(sender As Object, e As System.EventArgs) Handles Me.Click

  End Sub


  ''' <summary>
  ''' Closes the Help form and runs the trace step again before the window goes away.
  ''' </summary>
  Private Sub Fm_main_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing


    On Error GoTo ErrorHandler

    My.Forms.Help.Close()

    ''トレース処理
    Call TransactC_ori()


    Exit Sub
ErrorHandler:
    Debug.Print("Error! Fm_main_FormClosing")
  End Sub

  Private Sub Button4_Click(sender As System.Object, e As System.EventArgs) Handles Button4.Click
    On Error GoTo ErrorHandler

    Call serch_start()

    '' データベースの内容が変わる場合はフラグをオン
    database_acf = True


    Exit Sub
ErrorHandler:
    Debug.Print("Error! ")
  End Sub


  Private Sub Button6_Click(sender As System.Object, e As System.EventArgs) Handles Button6.Click
    Call main_exe(True)
  End Sub

  Private Sub B_searchw_Click(sender As System.Object, e As System.EventArgs) Handles B_searchw.Click
    F_ac_main.Show()
    T_F_ac_main.Enabled = True
    ' Stopping before starting restarts the timer's full interval on each click.
    T_F_ac_main_f.Stop()
    T_F_ac_main_f.Start()
  End Sub

  ''' <summary>
  ''' Keeps the search word for the next start.
  ''' </summary>
  Private Sub T_serch_b_Tick(sender As Object, e As System.EventArgs) Handles T_serch_b.Tick
    On Error GoTo ErrorHandler

    ' Writes only when the text differs from the stored word, so unchanged ticks cause no writes.
    If B_searchw.Text <> read_serchw() Then wri_serchw(B_searchw.Text)

    Exit Sub
ErrorHandler:
    Debug.Print("Error! T_serch_b_Tick")
  End Sub

  Public Sub serch_start()
    On Error GoTo ErrorHandler


    ' Turned off so the word is not stored during the search; main_exe turns it back on at
    ' EndHandler and in its error handler.
    T_serch_b.Enabled = False


    Call main_exe(False)


    Exit Sub
ErrorHandler:
    Debug.Print("Error! ")
  End Sub


  ''** exel_f（csv）出力関連の条件設定(True = 存在する)
  Public Sub main_exe(ByVal exel_f As Boolean)

    On Error GoTo ErrorHandler

    ' With no database selected, the method returns before the button or the timer is touched.
    If db_now_path = "" Then Exit Sub

    ''** 条件が無い場合は処理しない
    If B_searchw.Text = "" Then
      ' An empty search text jumps to EndHandler. The button and timer are restored there, and the
      ' CSV export is skipped, as the grid holds no new result.
      Call Exact_msgc("", "検索文字を入力して下さい。", 1, False, False, Exact_mbs, 0, "", "", "", clpbn, clk)
      GoTo EndHandler

    End If

    ' The label change and the refresh below repaint the window before the query runs, since the
    ' query runs on the UI thread.
    Button4.Font = New System.Drawing.Font("Arial", 10, System.Drawing.FontStyle.Bold)
    Button4.Text = "★検索中★"

    ''データグリッド内容削除
    DataGridView1.DataSource = Nothing
    Me.Refresh()
    ' sjyoken_make's result is appended directly after "where" and must therefore supply the whole
    ' condition.
    Call DataGridView_put_sql("select * from TABLE1 where" & sjyoken_make())

EndHandler:
    Button4.Font = New System.Drawing.Font("Arial", 10, System.Drawing.FontStyle.Regular)
    Button4.Text = "実行"


    T_serch_b.Enabled = True
    ''表示更新
    Me.Refresh()


    ' Only Button6 passes True; the CSV is written from the result just shown, and only when the
    ' search text is not empty.
    If exel_f = True And B_searchw.Text <> "" Then

      ''csv_fn: 出力にcsv を使っている
      Call csv_save_main(1, False)

    End If


    Exit Sub
ErrorHandler:
    Button4.Font = New System.Drawing.Font("Arial", 10, System.Drawing.FontStyle.Regular)
    Button4.Text = "実行"

    T_serch_b.Enabled = True
    ''表示更新
    Me.Refresh()

    Debug.Print("Error! main_exe")


  End Sub

  '' わかち書きの文字列から Like 文を作成
  Public Function like_make(ByVal o_txt As String)

    ' Turns each space-separated word into a field1 like '%word%' test with single quotes doubled,
    ' joined with and. Example: "a b" gives "SELECT * FROM table1 WHERE field1 like '%a%' and
    ' field1 like '%b%'". Doubled spaces yield empty words and so '%%' tests.
    On Error GoTo ErrorHandler

    ''*** like文の生成処理
    Dim bl_d As Boolean
    Dim t_sql As String = ""
    Dim t_Text As String
    Dim t_Text_w As String
    If o_txt = "" Then
      Return ""
    End If

    ''*　関数の戻り値に""を代入している  exit function を忘れないように
    like_make = ""

    ''*** 空白は半角に変換します。
    t_Text_w = o_txt.Replace("　", " ")

    For Each t_Text In t_Text_w.Split(" "c)

      '' t_Textの値を使用する処理を
      ''対象列数，対象行数に応じて繰り返し行う
      If bl_d Then
        t_sql = t_sql & " and field1 like " & "'%" & t_Text.Replace("'", "''") & "%'"
      Else
        t_sql = "field1 like " & "'%" & t_Text.Replace("'", "''") & "%'"
        bl_d = True

      End If
    Next

    like_make = "SELECT * FROM table1 WHERE " & t_sql

    Exit Function
ErrorHandler:
    Debug.Print("Error! ")

    Exit Function
  End Function

  ''' <summary>
  ''' Returns the input string when the marker text is absent and False when it is present, so
  ''' callers get an Object that may be either a String or a Boolean.
  ''' </summary>
  Public Function TB_select_chk(ByVal TB_select_d As String)
    On Error GoTo ErrorHandler


    TB_select_chk = False

    If (TB_select_d.IndexOf("★★★★★")) < 0 Then

      Return TB_select_d

    Else
      Return False

    End If

ErrorHandler:
    Debug.Print("Error! TB_select_chk")

    Return False

  End Function

  Private Sub ListBox1_SelectedIndexChanged(sender As System.Object, e As System.EventArgs)
    On Error GoTo ErrorHandler

    Exit Sub
ErrorHandler:
    Debug.Print("Error! ListBox1_SelectedIndexChanged")
  End Sub


  Private Sub B_csvout_Click(sender As System.Object, e As System.EventArgs) Handles B_csvout.Click
    On Error GoTo ErrorHandler

    ' csv_fn_make sets csv_fn, which CsvFileSave then writes; Process.Start on the folder path
    ' opens it in the shell.
    Call csv_fn_make()

    CsvFileSave(csv_fn)


    Process.Start(Application.StartupPath & "\csv\")

    Exit Sub
ErrorHandler:
    Debug.Print("Error! B_csvout_Click")
  End Sub

End Class
