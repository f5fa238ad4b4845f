''' <summary>The start, the database list, creation and count, and the program's own dialogs.</summary>
Public Class StartTests

    <Fact>
    Public Sub Start_shows_title_list_and_creates_the_chosen_database()
        ' UI.Run runs the body on the shared window thread, where the Tick timer answers each
        ' modal dialog. Any exception is thrown again together with the dialogs seen.
        UI.Run(Sub()
                   ' After the first call, Start only closes other windows, resets the word
                   ' settings and empties TABLE1. Each test therefore begins with no rows.
                   UI.Start()
                   Assert.Equal("SimpleSQLite Ver.  1.0.0.0", Fm.Text)
                   Assert.StartsWith("【test ", CStr(Fm.LB_com.Items(0)))
                   Assert.Equal(DbPath, coml(0, 1))
                   ' Start deleted the sys folder before choosing the database, so this file must
                   ' have been written by that choice.
                   Assert.True(IO.File.Exists(IO.Path.Combine(Dir, "sys", "Exact_AComp_jb1000.ini")))
                   Assert.Equal(DbPath, db_now_path)
                   Assert.Equal(100, col_name.Count(Function(c) c <> ""))
                   ' Insert always binds 99 values after the NULL. The second row gives one value,
                   ' so its other 98 columns receive DBNull.
                   Insert({"a"}, {"b"})
                   ' TABLE1 was empty after Start, so the count is exactly the two rows just
                   ' written.
                   Assert.Equal(2, RowCount())
               End Sub)
    End Sub

    <Fact>
    Public Sub List_is_read_again_edited_and_help_opens()
        UI.Run(Sub()
                   UI.Start()
                   Dim list = IO.Path.Combine(Dir, "db_list.csv")
                   Dim kept = IO.File.ReadAllText(list)
                   ' The added path is 60 characters long, which is longer than the 50 bytes the
                   ' list can show.
                   IO.File.WriteAllText(list, kept & "テスト," & New String("x"c, 60) & vbCrLf)
                   ' Button10 reads db_list.csv again. The list then holds both entries and keeps
                   ' the first one selected.
                   Fm.Button10.PerformClick()
                   Assert.Equal(2, Fm.LB_com.Items.Count)
                   Assert.Equal(0, Fm.LB_com.SelectedIndex)
                   ' Names and paths are cut or padded to 20 and 50 Shift_JIS bytes.
                   Assert.Equal("【テスト" & Space(14) & "】【" & New String("x"c, 50) & "】", Fm.LB_com.Items(1))
                   ' Start never rewrites db_list.csv after its first run. Restoring the file and
                   ' reading it again keeps later tests at one entry.
                   IO.File.WriteAllText(list, kept)
                   Fm.Button10.PerformClick()

                   ' PerformClick blocks while the modal box is open, and the timer answers from
                   ' the queue. So the answer has to be queued before the click.
                   Answer("OK")
                   Fm.Button11.PerformClick()
                   Assert.StartsWith("データベースのパスリストを編集します。", UI.Seen.Single())

                   Fm.Button9.PerformClick()
                   ' Help is not modal, so the timer leaves it open. The next Start closes it with
                   ' the other windows.
                   Assert.True(Application.OpenForms.OfType(Of SimpleSQLite.Help).Single().Visible)
               End Sub)
    End Sub

    <Fact>
    Public Sub Message_window_answers_with_the_button_pressed()
        UI.Run(Sub()
                   Dim pressed As Integer
                   Dim clicked As Boolean
                   UI.Answer("追加")
                   ' This asks for three buttons with these captions. Answering with the second
                   ' caption returns 2 in both pressed and Exact_msg, so numbering is 1-based in
                   ' caption order.
                   Exact_msgc("", "mode?", 3, False, False, True, 0, "編集", "追加", "キャンセル", pressed, clicked)
                   Assert.Equal(2, pressed)
                   Assert.Equal(2, Exact_msg)
                   Assert.True(Eb_cb1_r)
                   Assert.True(clicked)
                   UI.Answer("OK")
                   ' With empty captions there is still an OK button, and pressing it returns 1.
                   Exact_msgc("", "two", 2, False, False, True, 0, "", "", "", clpbn, clk)
                   Assert.Equal(1, clpbn)
                   Assert.False(Eb_cb1_r)
                   Assert.Equal({"mode?", "two"}, UI.Seen)

                   ' Click-less (mbs False): the pointer entering a button answers.
                   UI.Answer("~キャンセル")
                   ' The "~" step only raises OnMouseEnter on キャンセル. With the sixth argument
                   ' False, that alone closes the dialog with 2.
                   Exact_msgc("", "hover", 2, False, False, False, 0, "", "", "", clpbn, clk)
                   Assert.Equal(2, clpbn)
                   ' With mbs True, entering does not answer; the click does.
                   UI.Answer("~キャンセル", "OK")
                   ' The hover step and the OK click are taken on separate timer ticks. The dialog
                   ' stays open between them.
                   Exact_msgc("", "click", 2, False, False, True, 0, "", "", "", clpbn, clk)
                   Assert.Equal(1, clpbn)
               End Sub)
    End Sub

    <Fact>
    Public Sub Input_window_returns_text_or_cancels()
        UI.Run(Sub()
                   Dim cancelled As Boolean
                   ' In one tick, "=new" is typed into the text box and then OK is clicked.
                   UI.Answer("=new", "OK")
                   Assert.Equal("new", exact_inputbox("name?", "old", 1, cancelled))
                   Assert.False(cancelled)
                   UI.Answer("キャンセル")
                   ' Cancelling returns an empty string, not the default "old", and sets
                   ' cancelled.
                   Assert.Equal("", exact_inputbox("name?", "old", 2, cancelled))
                   Assert.True(cancelled)
               End Sub)
    End Sub

    <Fact>
    Public Sub Ini_settings_round_trip_with_default()
        ' A fresh name means the file does not exist yet, so GetIni returns the supplied default.
        Dim file = IO.Path.Combine(IO.Path.GetTempPath(), Guid.NewGuid().ToString("N") & ".ini")
        Assert.Equal("dflt", FM_inifile.GetIni("sql", "k", "dflt", file))
        FM_inifile.PutIni("sql", "k", "値1", file)
        FM_inifile.PutIni("other", "k", "x", file)
        ' Writing the same key again replaces its value. The read below uses "SQL" and "K", which
        ' shows that section and key names match regardless of case.
        FM_inifile.PutIni("sql", "k", "値2", file)
        Assert.Equal("値2", FM_inifile.GetIni("SQL", "K", "", file))
        Assert.Equal("x", FM_inifile.GetIni("other", "k", "", file))
        Assert.Equal("", FM_inifile.GetIni("sql", "none", "", file))
    End Sub

End Class
