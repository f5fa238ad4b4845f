Imports System.Security.Cryptography
Imports System.Text

Module M_暗号化1
    ''' <summary>
    ''' The same entropy bytes must be passed to Protect and Unprotect, or Unprotect fails and
    ''' dec_ex returns an empty string.
    ''' </summary>
    Public entropy As Byte() = New Byte() {&H0, &H0, &H0, &H0}
    ''' <summary>
    ''' test_data carries the Base64 text from angoka to fukugoka, so angoka must run first; if it
    ''' has not, dec_ex exits early and fukugoka shows its starting "abcdef".
    ''' </summary>
    Public test_data As String

    Public Sub angoka()
        test_data = ""

        Dim enc_d As String
        Dim dec_d As String = "abcdef" & "12345"

        MsgBox("*暗号化する文字＝" & dec_d)

        ' The plaintext goes in as the first argument; the ByRef second argument receives the
        ' Base64 ciphertext.
        enc_ex(dec_d, enc_d)

        MsgBox("*暗号化された文字＝" & enc_d)

        test_data = enc_d

    End Sub

    Public Sub fukugoka()

        Dim enc_d As String
        Dim dec_d As String = "abcdef"

        enc_d = test_data

        MsgBox("*暗号化された文字＝" & enc_d)

        dec_ex(dec_d, enc_d)

        MsgBox("*復号化された文字＝" & dec_d)
    End Sub

    '文字列を暗号化する
    Public Sub enc_ex(enc_d As String, ByRef dec_d As String)
        ' Protect with CurrentUser scope ties the result to the current Windows user, and Base64
        ' turns the binary result into storable text.
        dec_d = ""
        '文字列をbyte型配列に変換
        Dim data As Byte() = Encoding.UTF8.GetBytes(enc_d)
        '暗号化する
        Dim encrypted As Byte() = System.Security.Cryptography.ProtectedData.Protect(data, entropy, _
            System.Security.Cryptography.DataProtectionScope.CurrentUser)

        'base64で文字列に変換
        dec_d = Convert.ToBase64String(encrypted)
    End Sub

    '暗号化された文字列を復号化する
    Public Sub dec_ex(ByRef enc_d As String, dec_d As String)
        Try
            ' Empty input returns before the ByRef result is cleared, so the caller keeps whatever
            ' value it passed in.
            If dec_d = "" Then
                Exit Sub
            End If

            enc_d = ""
            'base64から暗号化された内容を復元する
            Dim encrypted As Byte() = Convert.FromBase64String(dec_d)
            '復号化する
            Dim data As Byte() = System.Security.Cryptography.ProtectedData.Unprotect(encrypted, entropy, _
                System.Security.Cryptography.DataProtectionScope.CurrentUser)

            'バイト型配列から文字列に変換
            enc_d = Encoding.UTF8.GetString(data)
        Catch ex As Exception
            ' Any failure, such as bad Base64 or data protected under another user or entropy,
            ' leaves the result empty.
            enc_d = ""
        End Try
    End Sub
End Module
