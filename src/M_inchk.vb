' Looks through the machine-wide uninstall registry entries for a Visual Studio install or an x86
' Visual C++ runtime, and warns the user when neither is found. Each subkey is opened in turn, its
' DisplayName is checked against fixed substrings, and a single match is enough to return True.
Imports Microsoft.Win32

Module M_inchk

    'レジストリからインストールされているAP一覧を取得

    Public Const UNINST_PATH As String = "Software\Microsoft\Windows\CurrentVersion\Uninstall"

    Function inst_ap()
        'x86のrntimeロード確認

        Dim rn_tf As Boolean
        On Error GoTo ErrHandler
        Dim msg As String = ""
        Dim msg_l As String

        ' The key is opened read-only under HKLM. If it is missing, key is Nothing, GetSubKeyNames
        ' throws, and the handler returns the default Nothing.
        Dim key As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.LocalMachine.OpenSubKey(UNINST_PATH, False)

        For Each subName As String In key.GetSubKeyNames()

            Dim subKey As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.LocalMachine.OpenSubKey("Software\Microsoft\Windows\CurrentVersion\Uninstall\" & subName, False)

            Dim dispName As String = CStr(subKey.GetValue("DisplayName"))

            If dispName Is Nothing = False Then
                msg = msg & dispName & Environment.NewLine
                ' A name containing "Visual Studio 201" or "Visual Studio 202", or both "Visual
                ' C++ 201" and "x86", sets the flag; nothing resets it afterwards.
                If 0 > dispName.IndexOf("Visual Studio 201") Then
                Else : rn_tf = True
                End If

                If 0 > dispName.IndexOf("Visual Studio 202") Then
                Else : rn_tf = True
                End If

                If 0 <= dispName.IndexOf("Visual C++ 201") And 0 <= dispName.IndexOf("x86") Then
                    rn_tf = True
                End If

            End If
            subKey.Close()

        Next subName
        key.Close()

        '2010以上ならtrue
        If rn_tf = True Then
            Return True
        End If

        ' The warning is shown only when no entry matched, and False is returned after it.
        inst_ap = False

        msg_l = "Visual C++ 2010 再頒布可能パッケージx86(2010以後)が" & Environment.NewLine _
                & "インストールされていない可能性があります。" & Environment.NewLine _
                & "★x64ではありません、x86です。" & Environment.NewLine _
                & "Microsoftよりダウンロードして下さい。" & Environment.NewLine _
                & "動作不良の可能性があります。"
        MsgBox(msg_l)
        Return inst_ap

ErrHandler:
        Debug.Print("Error! ")
        Return inst_ap
    End Function


End Module
