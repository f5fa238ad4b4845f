''' <summary>
''' Settings dialog for the autocomplete feature, whose values live in the shared INI_D array.
''' Loading hides F_ac_main, copies INI_D into the controls through cont_ini and, when the feature
''' is on, calls RIREKI_WRITE; closing shows F_ac_main again and, when on, calls RIREKI_READ then
''' AUTO_CONP. The two numeric limits are checked by their own buttons through n_chk, which stage
''' the value in set_tmp or gset_tmp and set logn_ch or mnom_ch. The save button writes INI_D only
''' when both flags are True, then persists it with INI_WRITE. Checkbox pairs 4/5 and 6/7 are kept
''' mutually exclusive.
''' </summary>
Public Class FM_AC
    Private Sub FM_AC_Shown(sender As Object, e As EventArgs) Handles Me.Shown

        Me.TopMost = True

    End Sub
    ''' <summary>
    ''' Runs on every close, including those from the save, default and disable paths, so the main
    ''' form comes back into view each time; history is reloaded only when INI_D(0) is set at that
    ''' moment, so unchecking the feature through CheckBox1 skips it.
    ''' </summary>
    Private Sub FM_AC_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        On Error GoTo catchj
        F_ac_main.Visible = True

        If INI_D(0) Then

            RIREKI_READ()
            AUTO_CONP()

        End If
        Exit Sub
catchj:
        Debug.Print("Error! FM_AC_FormClosing")
    End Sub

    Private Sub FM_AC_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        On Error GoTo catchj
        Me.FormBorderStyle = 1
        F_ac_main.Visible = False

        ' With gr_n zero there is no history number, so the form closes at once; FormClosing still
        ' runs and re-shows F_ac_main.
        If gr_n = 0 Then
            Call Exact_msgc("", "履歴No.がまだ作成されていません。新規作成して下さい。", 1, False, False, Exact_mbs, 0, "", "", "", clpbn, clk)
            Me.Close()
            Exit Sub
        End If
        ' Both limits start out valid: the staged values equal the stored ones and both flags are
        ' True, so saving without pressing Button8 or Button3 keeps the current limits.
        set_tmp = INI_D(1)
        logn_ch = True
        Me.Button8.BackColor = System.Drawing.Color.Green
        gset_tmp = INI_D(11)
        mnom_ch = True
        Me.Button3.BackColor = System.Drawing.Color.Green
        CheckBox8.Checked = INI_D(10)

        If INI_D(0) Then

            RIREKI_WRITE()

        End If
        TextBox2.Text = INI_D(9)
        ' CheckBox8 and TextBox2 are filled above because cont_ini does not touch those two
        ' controls.
        Call cont_ini()

        Dim st1 As String = ""
        Dim st2 As String = ""
        If CheckBox1.Checked = False Then
            st1 = "★オートコンプリート機能は無効になっています。" & vbCrLf & "【～機能を使用する】をチェックして下さい。" & vbCrLf & vbCrLf
        End If
        If CheckBox2.Checked = True Then
            st2 = "★オートコンプリート履歴データは固定しています。" & vbCrLf & "【コンプリートデータを固定する】のチェックを外して下さい。"

        End If
        ' The warning appears if either condition holds; st1 and st2 stay empty when their own
        ' condition is false, so only the relevant text is shown.
        If CheckBox1.Checked = False Or CheckBox2.Checked Then
            Exact_msgc("", "【注意】" & vbCrLf & st1 & st2, 1, False, False, Exact_mbs, 0, "", "", "", clpbn, clk)
        End If
        Label3.Text = "(max:" & maxlog_n1 & ")"
        L_gn.Text = gr_n
        Exit Sub
catchj:
        Debug.Print("Error! FM_AC_Load")
    End Sub


    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Me.Close()

    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        On Error GoTo catchj
        ' Save is refused while either limit failed its last check, since Button8 and Button3
        ' clear their flag before validating.
        If logn_ch = True Then
            INI_D(1) = set_tmp
            ' ReDim without Preserve discards both arrays' contents and sizes them to the new
            ' limit; with 50 the indices run 0 to 49.
            ReDim RIREKI_D(INI_D(1) - 1)
            ReDim A_COMP(INI_D(1) - 1)
        Else
            Exact_msgc("", "最大LOG数が異常です。再入力して下さい。", 1, False, False, Exact_mbs, 0, "", "", "", clpbn, clk)
            Exit Sub
        End If
        If mnom_ch = True Then
            INI_D(11) = gset_tmp
        Else
            Exact_msgc("", "履歴数が異常です。再入力して下さい。", 1, False, False, Exact_mbs, 0, "", "", "", clpbn, clk)
            Exit Sub
        End If


        INI_D(0) = CheckBox1.Checked

        ' Only one radio button can be checked, so INI_D(2) ends as 1, 2 or 3; if none is checked
        ' it keeps its old value.
        If RadioButton1.Checked Then
            INI_D(2) = 1
        End If
        If RadioButton2.Checked Then
            INI_D(2) = 2
        End If
        If RadioButton3.Checked Then
            INI_D(2) = 3
        End If

        INI_D(3) = CheckBox2.Checked
        INI_D(4) = CheckBox3.Checked
        INI_D(5) = CheckBox4.Checked
        INI_D(6) = CheckBox5.Checked
        INI_D(7) = CheckBox6.Checked
        INI_D(8) = CheckBox7.Checked

        ' An empty caption is ignored, so INI_D(9) and the main form's OK button keep their
        ' previous text.
        If TextBox2.Text <> "" Then
            INI_D(9) = TextBox2.Text
            F_ac_main.BT_OK.Text = INI_D(9)
            F_ac_main.BT_OK.Text = INI_D(9)
        End If
        INI_D(10) = CheckBox8.Checked
        Call INI_WRITE()
        Call Exact_msgc("", "設定を保存しました。", 1, False, False, Exact_mbs, 0, "", "", "", clpbn, clk)

        ' Closing here fires FormClosing, which reloads history according to the INI_D(0) value
        ' just saved.
        Me.Close()
        Exit Sub
catchj:
        Debug.Print("Error! Button2_Click")
    End Sub

    Private Sub CheckBox1_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBox1.CheckedChanged
        On Error GoTo catchj
        ' Unchecking takes effect immediately, without the save button: only INI_D(0) is written,
        ' the main combo list is emptied and the form closes, so other edits made on the dialog
        ' are not copied into INI_D.
        If Me.CheckBox1.Checked = False Then
            Call Exact_msgc("", "オートコンプリート機能を終了します。", 1, False, False, Exact_mbs, 0, "", "", "", clpbn, clk)

            INI_D(0) = CheckBox1.Checked
            Call INI_WRITE()
            F_ac_main.CB_AC.Items.Clear()

            Me.Close()
            Exit Sub
        End If
        Exit Sub
catchj:
        Debug.Print("Error! CheckBox1_CheckedChanged")
    End Sub

    Private Sub CheckBox2_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBox2.CheckedChanged
        On Error GoTo catchj
        ' Only checking shows the notice; cont_ini detaches this handler while loading the saved
        ' value, so opening the dialog does not show it.
        If CheckBox2.Checked = True Then
            Call Exact_msgc("", "チェックすると、入力履歴は固定され、入力履歴の学習機能はなくなります。", 1, False, False, Exact_mbs, 0, "", "", "", clpbn, clk)
        Else

        End If
        Exit Sub
catchj:
        Debug.Print("Error! CheckBox2_CheckedChanged")

    End Sub

    Private Sub Button7_Click(sender As Object, e As EventArgs) Handles Button7.Click

        On Error GoTo catchj

        Dim st As String
        st = "デフォルトに設定に戻して良いですか。" & vbCrLf & "デフォルトの最大LOG数は【" & D_RIREKI & "】です。最大LOG数を現在より小さくすると、古いデータから削除されます。またオプションによりデータをテキスト編集可能です。"

        Call Exact_msgc("", st, 2, False, False, Exact_mbs, 0, "", "", "", clpbn, clk)
        ' A result of 2 in clpbn from the two-button prompt cancels the reset.
        If clpbn = 2 Then Exit Sub

        Call INI_DEF()
        Call INI_WRITE()
        Call cont_ini()

        Call Exact_msgc("", "設定を保存しました。", 1, False, False, Exact_mbs, 0, "", "", "", clpbn, clk)

        Me.Close()

        Exit Sub
catchj:
        Debug.Print("Error! Button7_Click")

    End Sub

    Public Sub cont_ini()
        On Error GoTo catchj

        CheckBox1.Checked = INI_D(0)
        TextBox1.Text = INI_D(1)
        TextBox3.Text = INI_D(11)
        ' A value outside 1 to 3 leaves the radio buttons as they were.
        Select Case INI_D(2)
            Case 1
                RadioButton1.Checked = True
            Case 2
                RadioButton2.Checked = True
            Case 3
                RadioButton3.Checked = True
            Case Else
        End Select
        RemoveHandler CheckBox2.CheckedChanged, AddressOf Me.CheckBox2_CheckedChanged
        CheckBox2.Checked = INI_D(3)
        AddHandler CheckBox2.CheckedChanged, AddressOf Me.CheckBox2_CheckedChanged
        CheckBox3.Checked = INI_D(4)
        CheckBox4.Checked = INI_D(5)
        CheckBox5.Checked = INI_D(6)
        CheckBox6.Checked = INI_D(7)
        CheckBox7.Checked = INI_D(8)

        Exit Sub
catchj:
        Debug.Print("Error! cont_ini")

    End Sub

    Private Sub Button8_Click(sender As Object, e As EventArgs) Handles Button8.Click
        On Error GoTo catchj
        ' The flag is cleared first, so any early exit below leaves the log limit marked invalid
        ' and blocks saving.
        logn_ch = False
        If n_chk(TextBox1.Text, minlog_n, maxlog_n1) = True Then


            Dim st As String
            st = "最大LOG数を現在より小さくすると、古いデータから削除されます。またオプションによりデータをテキスト編集可能です。"
            Call Exact_msgc("", st, 2, False, False, Exact_mbs, 0, "", "", "", clpbn, clk)
            ' If the prompt result is 2, the text reverts to the stored limit and the flag stays
            ' False.
            If Exact_msg = 2 Then
                TextBox1.Text = INI_D(1)
                Exit Sub
            End If

        Else
            ' On rejection set_tmp still takes the rejected text, but the flag stays False, so
            ' Button2 does not copy it into INI_D.
            set_tmp = TextBox1.Text
            Call Exact_msgc("", "再入力して下さい。" & vbCrLf & minlog_n & "～" & maxlog_n1 & "が有効です。", 1, False, False, Exact_mbs, 0, "", "", "", clpbn, clk)
            TextBox1.Text = INI_D(1)

            Me.Button8.BackColor = System.Drawing.Color.Red

            Exit Sub
        End If
        set_tmp = TextBox1.Text
        Me.Button8.BackColor = System.Drawing.Color.Green
        Call Exact_msgc("", "値は有効です。" & vbCrLf & "★まだ設定は保存されていません。【設定保存を行って下さい。】", 1, False, False, Exact_mbs, 0, "", "", "", clpbn, clk)
        logn_ch = True
        Exit Sub
catchj:
        Debug.Print("Error! Button8_Click")

    End Sub

    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        On Error GoTo catchj
        ' Same flow as Button8 for the history count in TextBox3, with limits minlog_ng to
        ' maxlog_n1g and no confirmation prompt.
        mnom_ch = False
        If n_chk(TextBox3.Text, minlog_ng, maxlog_n1g) = True Then


        Else
            gset_tmp = TextBox3.Text
            Call Exact_msgc("", "再入力して下さい。", 1, False, False, Exact_mbs, 0, "", "", "", clpbn, clk)
            TextBox3.Text = INI_D(11)
            Me.Button3.BackColor = System.Drawing.Color.Red

            Exit Sub
        End If
        gset_tmp = TextBox3.Text
        Me.Button3.BackColor = System.Drawing.Color.Green
        Call Exact_msgc("", "値は有効です。" & vbCrLf & "★まだ設定は保存されていません。【設定保存を行って下さい。】", 1, False, False, Exact_mbs, 0, "", "", "", clpbn, clk)
        mnom_ch = True
        Exit Sub
catchj:
        Debug.Print("Error! Button3_Click")

    End Sub

    ''' <summary>
    ''' Both bounds are inclusive and text that is not an integer fails: with 10 and 100, "100"
    ''' passes, while "5", "abc" and "12.5" fail.
    ''' </summary>
    Public Function n_chk(ch_d As String, min_d As Integer, max_d As Integer)
        On Error GoTo catchj

        Dim intValue As Integer
        If Integer.TryParse(ch_d, intValue) Then
            If intValue < min_d Or intValue > max_d Then
                Return (False)
            Else

                Return (True)
            End If
        Else
            Return (False)

        End If
        Exit Function
catchj:
        Debug.Print("Error! n_chk")

    End Function

    Private Sub CheckBox4_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBox4.CheckedChanged
        ' Unchecking CheckBox5 fires its handler, which does nothing for an unchecked box, so the
        ' pair cannot loop.
        If CheckBox4.Checked Then
            CheckBox5.Checked = False
        Else

        End If

    End Sub

    Private Sub CheckBox5_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBox5.CheckedChanged
        On Error GoTo catchj
        If CheckBox5.Checked Then
            CheckBox4.Checked = False
        Else

        End If
        Exit Sub
catchj:
        Debug.Print("Error! CheckBox5_CheckedChanged")

    End Sub

    Private Sub CheckBox6_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBox6.CheckedChanged
        On Error GoTo catchj
        ' CheckBox6 and CheckBox7 follow the same exclusion as CheckBox4 and CheckBox5.
        If CheckBox6.Checked Then
            CheckBox7.Checked = False
        End If
        Exit Sub
catchj:
        Debug.Print("Error! CheckBox6_CheckedChanged")

    End Sub

    Private Sub CheckBox7_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBox7.CheckedChanged
        On Error GoTo catchj
        If CheckBox7.Checked Then
            CheckBox6.Checked = False

        End If

        Exit Sub
catchj:
        Debug.Print("Error! CheckBox7_CheckedChanged")

    End Sub


End Class
