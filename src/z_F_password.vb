''' <summary>
''' Password dialog: OK puts the masked text into passw_sSecretKey; キャンセル leaves it empty.
''' pw_in_mode True means a new password is being set.
''' </summary>
Public Class z_F_password
    Inherits Form

    Private ReadOnly TB_pw As New TextBox
    Private WithEvents BT_OK As New Button

    Public Sub New()
        Text = If(pw_in_mode, "新しいパスワード", "パスワード")
        FormBorderStyle = FormBorderStyle.FixedDialog
        StartPosition = FormStartPosition.CenterScreen
        TopMost = True
        ClientSize = New Size(260, 76)
        TB_pw.SetBounds(8, 10, 244, 20)
        TB_pw.UseSystemPasswordChar = True
        BT_OK.SetBounds(88, 40, 80, 26)
        BT_OK.Text = "OK"
        BT_OK.DialogResult = DialogResult.OK
        Dim bt_cancel As New Button With {.Text = "キャンセル", .DialogResult = DialogResult.Cancel}
        bt_cancel.SetBounds(172, 40, 80, 26)
        Controls.AddRange({TB_pw, BT_OK, bt_cancel})
        AcceptButton = BT_OK
        CancelButton = bt_cancel
    End Sub

    Private Sub BT_OK_Click(sender As Object, e As EventArgs) Handles BT_OK.Click
        passw_sSecretKey = TB_pw.Text
    End Sub

End Class
