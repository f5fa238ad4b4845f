Imports System.Security
Imports System.Security.Cryptography


Module z_M_password
    Public reinput As Boolean
    Public f_pass_ini As Boolean
    Public pass_tmp As String
    ''' <summary>
    ''' Returned as the new password by passw_set_function when the dialog yields no password.
    ''' </summary>
    Public password_save As String

    ''' <summary>
    ''' true なら パスワード入力モード
    ''' </summary>
    Public pw_in_mode As Boolean
    ''' <summary>
    ''' Holds the password text read after each z_F_password dialog closes; it is cleared back to ""
    ''' after every set or check, so one entry never carries into the next call.
    ''' </summary>
    Public passw_sSecretKey As String

    ''' <summary>
    ''' パスワードを暗号化 有効化
    ''' </summary>
    Public Sub pass_enc(admin_F As Boolean)
        Dim new_pw As String
        Dim w_p As String = String.Empty
        MAIN.SQL_CMD1(112, "", "", "", "")

        If admin_F Then
            w_p = MAIN.ad_password
        Else
            w_p = MAIN.pu_password
        End If

        ' On failure new_pw is not written and neither the MAIN fields nor the stored value
        ' change.
        If passw_cha_function(w_p, new_pw) Then
            Dim enc_d As String

            If admin_F Then MAIN.ad_password = new_pw Else MAIN.pu_password = new_pw
            enc_ex(new_pw, enc_d)

            If admin_F Then
                MAIN.SQL_CMD1(111, "FD001", enc_d, "", "")
            Else
                MAIN.SQL_CMD1(111, "FD002", enc_d, "", "")
            End If
        Else
        End If
    End Sub

    ''' <summary>
    ''' パスワードを暗号化 解除
    ''' </summary>
    Public Sub pass_dec()
        MAIN.SQL_CMD1(112, "", "", "", "")
    End Sub

    ''' <summary>
    ''' パスワード設定
    ''' </summary>
    Public Sub passw_set()

        Dim new_pw As String

        On Error GoTo Err_proc

        Dim normal_d As String = "123"

        MsgBox("現在のパスワードは　[" & normal_d & "]　が入っているものとして開始します。。")

        ' Starts from a fixed current password of "123" and shows the result, new or unchanged.
        If passw_set_function(normal_d, new_pw) Then
            normal_d = new_pw
            MsgBox("[" & normal_d & "]")
        Else
            MsgBox("[" & normal_d & "]")
        End If

        Exit Sub
Err_proc:
        On Error Resume Next

        Debug.Print("Error! passw_set")
    End Sub

    Public Sub passw_chk()
        On Error GoTo Err_proc

        Dim pw_d As String = "abc"

        MsgBox("現在のパスワードは　[" & pw_d & "]　が入っているものとしてチェックします。")

        ' The check result is only shown by passw_chk_function's own message; nothing here acts on
        ' it.
        If passw_chk_function(pw_d) Then
        Else
        End If

        Exit Sub
Err_proc:
        On Error Resume Next

        Debug.Print("Error! passw_chk")
    End Sub

    '========================================================================================
    '○パスワードを変える
    '========================================================================================
    Public Sub passw_cha()
        Dim new_pw As String

        On Error GoTo Err_proc

        Dim normal_d As String = "123"

        MsgBox("現在のパスワードは　[" & normal_d & "]　が入っているものとして開始します。。")

        If passw_cha_function(normal_d, new_pw) Then
            normal_d = new_pw
            MsgBox("[" & normal_d & "]")
        Else
            MsgBox("[" & normal_d & "]")
        End If

        Exit Sub
Err_proc:
        On Error Resume Next

        Debug.Print("Error! passw_set")
    End Sub

    ''' <summary>
    ''' An empty current password skips verification and goes straight to setting a new one;
    ''' otherwise the user confirms, the current password is checked, and only then is a new one
    ''' asked for.
    ''' </summary>
    Public Function passw_cha_function(ori_pw As String, ByRef new_pw As String)
        On Error GoTo Err_proc

        Dim s As String = String.Empty

        If ori_pw = "" Then
            '新しくいれる
        Else
            s = "パスワードを変更します。" & Environment.NewLine & "現在のパスワードを入力して下さい。"
            z_M_msgb.Exact_msgc("", s, 2, False, False, z_M_msgb.Exact_mbs, 0, "", "", "", z_M_msgb.clpbn, z_M_msgb.clk)
            '2>cancel
            If z_M_msgb.clpbn = 2 Then
                ' Returns Nothing on cancel (button 2); callers testing the result with If treat
                ' Nothing as False, so a cancel counts as a failed change.
                Return Nothing
            End If

            If passw_chk_function(ori_pw) Then
            Else
                Return False
            End If

            s = "新しいパスワードを入力して下さい。"
            z_M_msgb.Exact_msgc("", s, 1, False, False, z_M_msgb.Exact_mbs, 0, "", "", "", z_M_msgb.clpbn, z_M_msgb.clk)
        End If

        ' The outcome depends only on whether the set dialog produced a password.
        If passw_set_function(ori_pw, new_pw) Then
            Return True
        Else
            Return False
        End If
        Exit Function

Err_proc:
        On Error Resume Next

        Debug.Print("Error! passw_cha")
        ' Errors also return Nothing, which callers read as False.
        Return Nothing
    End Function

    ''' <summary>
    ''' パスワードを設定
    ''' </summary>
    Public Function passw_set_function(ori_pw As String, ByRef new_pw As String)
        On Error GoTo Err_proc
        Dim s As String = String.Empty

        pw_in_mode = True
        Dim f As z_F_password = New z_F_password
        ' The dialog result is not used; success is decided only by whether passw_sSecretKey is
        ' non-empty afterwards.
        If f.ShowDialog() = DialogResult.OK Then

        Else

        End If
        f.Dispose()

        If passw_sSecretKey = "" Then
            ' With no entry, new_pw falls back to password_save and False is returned.
            new_pw = password_save
            z_M_msgb.Exact_msgc("", "パスワードが設定出来ませんでした。", 1, False, False, z_M_msgb.Exact_mbs, 0, "", "", "", z_M_msgb.clpbn, z_M_msgb.clk)
            passw_sSecretKey = ""
            Return False
        Else
            new_pw = passw_sSecretKey
            s = "パスワードを設定しました。"
            z_M_msgb.Exact_msgc("", s, 1, False, False, z_M_msgb.Exact_mbs, 0, "", "", "", z_M_msgb.clpbn, z_M_msgb.clk)
            passw_sSecretKey = ""
            Return True
        End If

        Exit Function

Err_proc:
        On Error Resume Next

        Debug.Print("Error! passw_set")
        Return Nothing
    End Function

    Public Function passw_chk_function(pw_d As String)

        On Error GoTo Err_proc

        pw_in_mode = False

        Dim f As z_F_password = New z_F_password
        ' r starts as False so the error path also reports a failed check.
        Dim r As Object = False

        If f.ShowDialog() = DialogResult.OK Then

        Else

        End If
        f.Dispose()

        ' An exact string match is required; an empty pw_d matches an empty entry and reports OK.
        If pw_d = passw_sSecretKey Then
            z_M_msgb.Exact_msgc("", "パスワード OK", 1, False, False, z_M_msgb.Exact_mbs, 0, "", "", "", z_M_msgb.clpbn, z_M_msgb.clk)
            passw_sSecretKey = ""
            r = True
        Else
            z_M_msgb.Exact_msgc("", "パスワード NG", 1, False, False, z_M_msgb.Exact_mbs, 0, "", "", "", z_M_msgb.clpbn, z_M_msgb.clk)
            passw_sSecretKey = ""
            r = False
        End If

        Return r

        Exit Function

Err_proc:
        On Error Resume Next

        Debug.Print("Error! passw_chk_function")
        Return r
    End Function
End Module
