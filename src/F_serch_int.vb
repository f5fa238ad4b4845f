''' <summary>
''' Lets the user pick a column for the search slot indexed by sel_n1 from a list filled at load
''' from int_dx. Choosing an entry by click or Enter copies the matching int_d value into LB_serchd
''' and saves it through FM_inifile.put_sql_serch under a key built from db_now_path and sel_n1. The
''' delete button instead blanks the slot's three arrays and saves an empty value. Every way of
''' closing the form runs colom_lbsput through the FormClosed handler.
''' </summary>
Public Class F_serch_int

    Private Sub F_serch_int_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        colom_lbsput()
    End Sub

    Private Sub F_serch_int_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        On Error GoTo MEET
        Me.TopMost = True

        Dim cx As Integer
        Dim tmp As String

        ' One item is added for each index 0 through max_columns, with empty entries shown as a
        ' single space, so a list index matches the same index passed to int_d in select_ex.
        For cx = 0 To max_columns
            If int_dx(cx) = "" Then
                tmp = " "
            Else
                tmp = int_dx(cx)
            End If
            ListBox1.Items.Add(tmp)
        Next

        Exit Sub
MEET:
        Debug.Print("Error! ")
    End Sub

    Private Sub Button1_MouseMove(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Button1.MouseMove

    End Sub
    Private Sub B_del_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles B_del.Click
        On Error GoTo MEET

        LB_serchd(sel_n1) = " "
        LB_serchd1(sel_n1) = " "
        LB_serchd2(sel_n1) = " "


        ' Uses the same key format as select_ex, for example sel_n1 = 3 gives db_now_path &
        ' "_0_3", with an empty string as the stored value.
        FM_inifile.put_sql_serch(db_now_path & "_0_" & sel_n1, "")


    
        Me.Close()

        Exit Sub
MEET:
        Debug.Print("Error! ")
    End Sub

    Private Sub B_help_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles B_help.Click
        On Error GoTo MEET


        Dim title As String

        ' The help text is a table of comparison symbols, their meanings and whether they take
        ' value 2 alone or both value 1 and value 2, as the two range forms do.
        title = "【記号の意味】" & Environment.NewLine & Environment.NewLine
        title = title & "【記号】　【意味】   　　　　　 【設定値】" & Environment.NewLine & Environment.NewLine
        title = title & "  =       同じ　　　　　　　　    値２" & Environment.NewLine
        title = title & "  ≒　　  同じ（部分的に）　　　  値２" & Environment.NewLine
        title = title & "  >       より大きい　 　　　　　 値２" & Environment.NewLine
        title = title & "  >=      以上　　　　　 　　　   値２" & Environment.NewLine
        title = title & "  <       より小さい　　　 　　　 値２" & Environment.NewLine
        title = title & "  <=　　  以下　　　　　　　 　   値２" & Environment.NewLine
        title = title & "  <>　　  違う　　　　　　　　    値２" & Environment.NewLine
        title = title & "  <x<     範囲内（指定値含まず）  値１、値２" & Environment.NewLine
        title = title & "  <=x<=   範囲内（指定値含む）　  値１、値２"

        Call Exact_msgc("", title, 1, False, False, z_M_msgb.Exact_mbs, 0, "", "", "", z_M_msgb.clpbn, z_M_msgb.clk)
      
        Exit Sub
MEET:
        Debug.Print("Error! ")
    End Sub

    Private Sub ListBox1_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ListBox1.KeyDown
        On Error GoTo MEET
        ' Enter confirms the highlighted entry the same way a mouse click does.
        If e.KeyCode = Keys.Return Then
            select_ex()
        End If
      
        Exit Sub
MEET:
        Debug.Print("Error! ")

    End Sub

    Private Sub ListBox1_MouseClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ListBox1.MouseClick
     
        select_ex()
    End Sub

    Private Sub ListBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ListBox1.SelectedIndexChanged


    End Sub
    Public Sub select_ex()
        On Error GoTo MEET
        ' With nothing selected, SelectedIndex is -1 and is passed to int_d unchanged.
        LB_serchd(sel_n1) = int_d(ListBox1.SelectedIndex)
        FM_inifile.put_sql_serch(db_now_path & "_0_" & sel_n1, LB_serchd(sel_n1))
        Me.TopMost = True

        Me.Close()
     
        Exit Sub
MEET:
        Debug.Print("Error! ")
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' Closes without changing the slot, though colom_lbsput still runs through FormClosed.
        Me.Close()

    End Sub
End Class
