''' <summary>
''' The quick search word window: the word, with autocomplete from the word history, OK and 環境設定.
''' </summary>
Public Class F_ac_main
    Inherits Form

    Friend WithEvents CB_AC As New ComboBox
    Friend WithEvents BT_OK As New Button
    Friend WithEvents BT_set As New Button

    Public Sub New()
        Text = "簡単検索ワード"
        FormBorderStyle = FormBorderStyle.FixedToolWindow
        StartPosition = FormStartPosition.CenterScreen
        TopMost = True
        ClientSize = New Size(380, 40)
        CB_AC.SetBounds(8, 10, 220, 20)
        BT_OK.SetBounds(234, 8, 60, 24)
        BT_set.SetBounds(300, 8, 72, 24)
        BT_set.Text = "環境設定"
        Controls.AddRange({CB_AC, BT_OK, BT_set})
    End Sub

    Private Sub F_ac_main_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        On Error GoTo L0
        ini_p()
        CB_AC.Text = Fm_main.B_searchw.Text
        Exit Sub
L0:
        Debug.Print("Error! F_ac_main_Load")
    End Sub

    ''' <summary>
    ''' Applies the saved settings each time the window shows, also after 環境設定 closes.
    ''' </summary>
    Private Sub F_ac_main_VisibleChanged(sender As Object, e As EventArgs) Handles Me.VisibleChanged
        On Error GoTo L0
        If Not Visible Then Exit Sub
        ' 入力履歴データを固定: only the list's words can be chosen.
        CB_AC.DropDownStyle = If(CBool(INI_D(3)), ComboBoxStyle.DropDownList, ComboBoxStyle.DropDown)
        BT_OK.Text = INI_D(9)
        BT_OK.BackColor = If(CBool(INI_D(10)), Color.Orange, SystemColors.Control)
        ' 履歴数: how many history words the drop-down shows at once.
        CB_AC.MaxDropDownItems = CInt(INI_D(11))
        Exit Sub
L0:
        Debug.Print("Error! F_ac_main_VisibleChanged")
    End Sub

    Private Sub CB_AC_KeyDown(sender As Object, e As KeyEventArgs) Handles CB_AC.KeyDown
        If e.KeyCode = Keys.Enter Then BT_OK.PerformClick()
    End Sub

    ''' <summary>
    ''' The word, converted as the settings ask, goes to F_ac_main_data; T_F_ac_main_Tick then
    ''' searches with it.
    ''' </summary>
    Private Sub BT_OK_Click(sender As Object, e As EventArgs) Handles BT_OK.Click
        On Error GoTo L0
        Dim w As String = CB_AC.Text
        If CBool(INI_D(5)) Then fu_zenkaku(w, w)
        If CBool(INI_D(6)) Then fu_hankaku(w, w)
        If CBool(INI_D(7)) Then w = UCase(w)
        If CBool(INI_D(8)) Then w = LCase(w)
        F_ac_main_data = w

        If Not CBool(INI_D(3)) Then
            CB_AC.Text = w
            T_ADD()
            RIREKI_WRITE()
            AUTO_CONP()
        End If
        serch_ex = True
        If CBool(INI_D(4)) And w <> "" Then Clipboard.SetText(w)
L0:
        Close()
    End Sub

    Private Sub BT_set_Click(sender As Object, e As EventArgs) Handles BT_set.Click
        FM_AC.Show()
    End Sub

End Class
