''' <summary>
''' History No. window: lists the Nos. found, takes a new or chosen No. (1000 to 9999) and its name,
''' and makes it the current one.
''' </summary>
Public Class F_ac_mgn
    Inherits Form

    ''' <summary>
    ''' LB_gr shows one line per history No., and its item index is used as an index into gno_get
    ''' and gno_d_tmp.
    ''' </summary>
    Friend WithEvents LB_gr As New ListBox
    Friend WithEvents TB_no As New TextBox
    Friend WithEvents TB_name As New TextBox
    Friend WithEvents BT_OK As New Button

    Public Sub New()
        Text = "履歴No."
        FormBorderStyle = FormBorderStyle.FixedDialog
        StartPosition = FormStartPosition.CenterScreen
        TopMost = True
        ClientSize = New Size(300, 250)
        LB_gr.SetBounds(8, 8, 284, 130)
        Dim l_no As New Label With {.Text = "履歴No.(" & minlog_n1g & "～" & maxlog_n1g & ")", .AutoSize = True, .Location = New Point(8, 150)}
        TB_no.SetBounds(130, 146, 162, 20)
        Dim l_name As New Label With {.Text = "名前", .AutoSize = True, .Location = New Point(8, 180)}
        TB_name.SetBounds(130, 176, 162, 20)
        BT_OK.SetBounds(212, 212, 80, 28)
        BT_OK.Text = "OK"
        Controls.AddRange({LB_gr, l_no, TB_no, l_name, TB_name, BT_OK})
    End Sub

    Private Sub F_ac_mgn_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        On Error GoTo L0
        ' Items are added in array order, so a list index is also the index into gno_get and
        ' gno_d_tmp, which the selection handler relies on. An error in either read ends in L0 and
        ' leaves the list as far as it was filled.
        gr_no_get()
        grn_read()
        For i As Integer = 0 To UBound(gno_get)
            LB_gr.Items.Add(gno_get(i) & "  " & gno_d_tmp(i))
        Next
        Exit Sub
L0:
        Debug.Print("Error! F_ac_mgn_Load")
    End Sub

    Private Sub LB_gr_SelectedIndexChanged(sender As Object, e As EventArgs) Handles LB_gr.SelectedIndexChanged
        ' SelectedIndex is -1 when nothing is selected, which would be out of range for both
        ' arrays.
        If LB_gr.SelectedIndex = -1 Then Exit Sub
        TB_no.Text = gno_get(LB_gr.SelectedIndex)
        TB_name.Text = gno_d_tmp(LB_gr.SelectedIndex)
    End Sub

    Private Sub BT_OK_Click(sender As Object, e As EventArgs) Handles BT_OK.Click
        Dim n As Integer
        ' TryParse rejects text such as 12a, and the bounds are inclusive, so minlog_n1g and
        ' maxlog_n1g themselves are accepted.
        If Not Integer.TryParse(TB_no.Text, n) OrElse n < minlog_n1g OrElse n > maxlog_n1g Then
            Exact_msgc("", "履歴No.は、" & minlog_n1g & "～" & maxlog_n1g & "を入力して下さい。", 1, False, False, Exact_mbs, 0, "", "", "", clpbn, clk)
            Exit Sub
        End If
        ' The No. is stored first, then its name, then now_gr is pointed at it. gr_no_get and
        ' grn_set then reload the Nos. and apply the new current one before the window closes.
        wri_gr_n(CStr(n))
        wri_grn(CStr(n), TB_name.Text)
        wri_grn("now_gr", CStr(n))
        gr_no_get()
        grn_set()
        Close()
    End Sub

End Class
