Imports System.IO
Imports System.Text
Imports System.Runtime.InteropServices
Imports System.Data
Imports System.Security
Imports System.Security.Cryptography

Module 暗号化
    ''' <summary>
    ''' The same 8-character constant is used as both the DES key and the IV; its ASCII bytes give
    ''' the 8 bytes DES needs for each.
    ''' </summary>
    Public Const sSecretKey As String = "sSecretK"

    ''' <summary>
    ''' Round trip: encrypts the file, then decrypts it back, placing the text in MAIN.menu_dcdata.
    ''' </summary>
    Public Sub ANGO_TEST()
        MsgBox("C:\Tmp\test.txt(utf-8) このファイルを変換します。")

        EncryptFile("c:\Tmp\test.txt", "c:\tmp\Encrypted.txt", sSecretKey)
        DecryptFile("c:\tmp\Encrypted.txt", "c:\tmp\Decrypted.txt", sSecretKey)

    End Sub

    '================================================================================================
    '●テキストファイルの内容を暗号化して別ファイルに保存
    '○暗号化のキー（Key）
    '○初期化ベクタ（IV）
    '================================================================================================
    Public Sub EncryptFile(sInputFilename As String, _
        sOutputFilename As String, sKey As String)

        ' Any error prints a debug message and returns without raising to the caller.
        On Error GoTo Err_proc

        Dim fsInput As New FileStream(sInputFilename, _
            FileMode.Open, FileAccess.Read)
        Dim fsEncrypted As New FileStream(sOutputFilename, _
            FileMode.Create, FileAccess.Write)
        Dim DES As New System.Security.Cryptography. _
            DESCryptoServiceProvider

        DES.Key = ASCIIEncoding.ASCII.GetBytes(sKey)
        DES.IV = ASCIIEncoding.ASCII.GetBytes(sKey)

        Dim desencrypt As ICryptoTransform = DES.CreateEncryptor()
        ' The CryptoStream writes into the output file; closing it flushes the final padded block
        ' (PKCS7 pads 13 bytes to 16), so it must close before fsEncrypted.
        Dim cryptostream As New CryptoStream(fsEncrypted, _
            desencrypt, Security.Cryptography.CryptoStreamMode.Write)
        ' Sized to the whole file so one buffer holds it; an empty file gives a zero-length array
        ' and one 8-byte padding block of output.
        Dim bytearrayinput(fsInput.Length - 1) As Byte

        fsInput.Read(bytearrayinput, 0, bytearrayinput.Length)
        cryptostream.Write(bytearrayinput, 0, bytearrayinput.Length)

        cryptostream.Close()
        fsEncrypted.Close()
        fsInput.Close()

        Return

Err_proc:
        Debug.Print("Error! EncryptFile")

    End Sub

    '=======================================================================
    '●暗号化されたファイルの内容を復号して menu_dcdata に読み込む
    '○暗号化のキー（Key）
    '○初期化ベクタ（IV）
    '=======================================================================
    Public Sub DecryptFile(sInputFilename As String, sOutputFilename As String, sKey As String)

        ' Has no error handler, so a missing file or a wrong key or IV (a padding error) raises to
        ' the caller.
        Dim DES As New System.Security.Cryptography. _
            DESCryptoServiceProvider

        DES.Key = ASCIIEncoding.ASCII.GetBytes(sKey)
        DES.IV = ASCIIEncoding.ASCII.GetBytes(sKey)

        Dim fsread As New FileStream(sInputFilename, FileMode.Open, _
            FileAccess.Read)
        Dim desdecrypt As ICryptoTransform = DES.CreateDecryptor()
        Dim cryptostreamDecr As New CryptoStream(fsread, desdecrypt, _
            Security.Cryptography.CryptoStreamMode.Read)
        ' Reads the whole decrypted stream as text; StreamReader uses UTF-8 unless a byte order
        ' mark says otherwise.
        MAIN.menu_dcdata = New StreamReader(cryptostreamDecr).ReadToEnd()

        fsread.Close()

    End Sub

End Module
