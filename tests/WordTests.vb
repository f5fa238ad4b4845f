''' <summary>The quick search word window, its history and its settings.</summary>
Public Class WordTests

    ''' <summary>
    ''' The word window may open after the click returns, so this polls the open forms while pumping
    ''' events. It gives Nothing if none appears within WaitUntil's default ten seconds.
    ''' </summary>
    Private Shared Function Window() As F_ac_main
        Dim f As F_ac_main = Nothing
        WaitUntil(Function()
                      f = Application.OpenForms.OfType(Of F_ac_main).FirstOrDefault()
                      Return f IsNot Nothing
                  End Function)
        Return f
    End Function

    ''' <summary>The values of one column of the grid, the new-row line left out.</summary>
    Public Shared Function Column(c As Integer) As String()
        Return Fm.DataGridView1.Rows.Cast(Of DataGridViewRow).Where(Function(r) Not r.IsNewRow).
            Select(Function(r) Convert.ToString(r.Cells(c).Value)).ToArray()
    End Function

    ''' <summary>Types a word into the word window opened by 簡単検索ワード and confirms it.</summary>
    Private Shared Sub Search(word As String)
        Fm.B_searchw.PerformClick()
        Dim f = Window()
        ' A DropDownList box does not accept free text, so the word is chosen from its items
        ' instead of typed.
        If f.CB_AC.DropDownStyle = ComboBoxStyle.DropDownList Then
            f.CB_AC.SelectedItem = word
        Else
            f.CB_AC.Text = word
        End If
        ' Clearing the source first lets the wait below tell the new result apart from the
        ' previous grid.
        Fm.DataGridView1.DataSource = Nothing
        f.BT_OK.PerformClick()
        ' This waits until the grid has a fresh source and serch_ex has gone False.
        WaitUntil(Function() Fm.DataGridView1.DataSource IsNot Nothing AndAlso Not serch_ex)
    End Sub

    ''' <summary>
    ''' Settings clicks BT_set on the word window, so that window must already be open. The OK is
    ''' queued before Button2 because the confirmation it raises is modal.
    ''' </summary>
    Private Shared Sub Settings(change As Action(Of FM_AC))
        Window().BT_set.PerformClick()
        Dim s As FM_AC = Nothing
        WaitUntil(Function()
                      s = Application.OpenForms.OfType(Of FM_AC).FirstOrDefault()
                      Return s IsNot Nothing
                  End Function)
        change(s)
        Answer("OK")
        s.Button2.PerformClick()
    End Sub

    <Fact>
    Public Sub Word_search_finds_whole_cells_learns_and_is_kept()
        UI.Run(Sub()
                   UI.Start()
                   Insert({"りんご", "x"}, {"青りんご"}, {"banana"})
                   ' With CB_eq checked, only whole-cell matches count, which leaves out 青りんご.
                   ' Unchecked, 青りんご is found as well.
                   Fm.CB_eq.Checked = True
                   Search("りんご")
                   Assert.Equal({"りんご"}, Column(1))
                   Assert.Equal("りんご", Fm.B_searchw.Text)
                   Fm.CB_eq.Checked = False
                   Search("りんご")
                   Assert.Equal({"りんご", "青りんご"}, Column(1))

                   ' The history file is read back at the next opening and offered by the drop-down.
                   RIREKI_READ()
                   ' RIREKI_READ reloads the history from its file. The newest word is at the end.
                   Assert.Equal("りんご", RIREKI_D.Last())
                   Fm.B_searchw.PerformClick()
                   Assert.Contains("りんご", Window().CB_AC.Items.Cast(Of String))
                   Window().Close()
                   ' T_serch_b keeps the word, and the next start shows it again.
                   Assert.True(WaitUntil(Function() read_serchw() = "りんご"))
                   ' The caption is cleared first, so it can only come back from the word that was
                   ' saved.
                   Fm.B_searchw.Text = ""
                   Fm.Fm_main_Shown_EX(False)
                   Assert.Equal("りんご", Fm.B_searchw.Text)
               End Sub)
    End Sub

    <Fact>
    Public Sub Saved_settings_convert_the_word_and_fix_the_history()
        UI.Run(Sub()
                   UI.Start()
                   ' Only an upper-case row exists. With CheckBox6 saved as on, searching "upper"
                   ' shows and records "UPPER".
                   Insert({"UPPER"})
                   Fm.B_searchw.PerformClick()
                   Settings(Sub(s) s.CheckBox6.Checked = True)
                   Search("upper")
                   Assert.Equal("UPPER", Fm.B_searchw.Text)
                   Assert.Equal("UPPER", RIREKI_D.Last())

                   ' The OK colour is read back into its own box, so a later save keeps it.
                   Fm.B_searchw.PerformClick()
                   ' Every save writes all boxes. INI_D(10) staying True after a save that only
                   ' cleared CheckBox6 shows that CheckBox8's value was loaded back rather than
                   ' reset.
                   Settings(Sub(s) s.CheckBox8.Checked = True)
                   Fm.B_searchw.PerformClick()
                   Settings(Sub(s) s.CheckBox6.Checked = False)
                   Assert.True(CBool(INI_D(10)))
                   ' No row holds banana, yet the search still makes it the newest history word.
                   Search("banana")
                   Fm.B_searchw.PerformClick()
                   ' CheckBox2 turns CB_AC into a DropDownList, so the next Search picks UPPER
                   ' from the history items.
                   Settings(Sub(s) s.CheckBox2.Checked = True)
                   Assert.Equal(ComboBoxStyle.DropDownList, Window().CB_AC.DropDownStyle)
                   Search("UPPER")
                   Assert.Equal("UPPER", Fm.B_searchw.Text)
                   ' Fixed: choosing UPPER does not make it the newest word.
                   Assert.Equal("banana", RIREKI_D.Last())

               End Sub)
    End Sub

    <Fact>
    Public Sub History_number_made_in_its_window_becomes_current()
        UI.Run(Sub()
                   UI.Start()
                   ' With now_gr blank, no history number is current. grn_set then shows the
                   ' message and opens F_ac_mgn.
                   wri_grn("now_gr", "")
                   Answer("OK")
                   grn_set()
                   Assert.Contains("履歴No.がまだ作成されていません。新規作成して下さい。", UI.Seen)
                   Dim m As F_ac_mgn = Nothing
                   WaitUntil(Function()
                                 m = Application.OpenForms.OfType(Of F_ac_mgn).FirstOrDefault()
                                 Return m IsNot Nothing
                             End Function)
                   ' The list offers 1000 written with two trailing spaces.
                   Assert.Contains("1000  ", m.LB_gr.Items.Cast(Of String))

                   ' The queued OK answers the dialog raised for 999. now_gr stays empty, so 999
                   ' is not taken.
                   m.TB_no.Text = "999"
                   Answer("OK")
                   m.BT_OK.PerformClick()
                   Assert.Equal("", read_grn("now_gr"))

                   m.TB_no.Text = "2000"
                   m.TB_name.Text = "work"
                   ' No answer is queued here. Any dialog would be closed with its last button
                   ' after about 30 ticks and listed in Unexpected.
                   m.BT_OK.PerformClick()
                   Assert.Equal("2000", read_grn("now_gr"))
                   Assert.Equal("work", read_grn("2000"))
                   Assert.Equal(2000, gr_n)
                   ' The history file name carries the current number.
                   Assert.EndsWith("Exact_AComp_log2000.txt", RIREKI_TF)

                   ' Setting 1000 back restores the number that later tests expect. gr_no_get
                   ' reads now_gr into gr_n, and grn_set applies it.
                   wri_grn("now_gr", "1000")
                   gr_no_get()
                   grn_set()
                   Assert.Equal(1000, gr_n)
               End Sub)
    End Sub

End Class
