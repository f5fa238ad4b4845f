Imports System.Runtime.InteropServices
#Disable Warning BC42376 ' XML ドキュメント コメントの内容としてここで null (Nothing) 参照が指定されました。
Module FM_inifile
#Enable Warning BC42376 ' XML ドキュメント コメントの内容としてここで null (Nothing) 参照が指定されました。
    ' ini用APIの定義

    '書込
    Public Declare Ansi Function WritePrivateProfileString Lib "KERNEL32.DLL" Alias "WritePrivateProfileStringA" (ByVal _
    lpAppName As String, ByVal lpKeyName As String, ByVal lpString As String, ByVal lpFileName As String) As Integer

    '読込
    Public Declare Ansi Function GetPrivateProfileString Lib "KERNEL32.DLL" Alias "GetPrivateProfileStringA" (ByVal _
    lpAppName As String, ByVal lpKeyName As String, ByVal lpDefault As String, ByVal _
    lpReturnedString As String, ByVal nSize As Integer, ByVal lpFileName As String) _
    As Integer

    ' ini共通部品

    '↓Function読込(引数4)
    Function GetIni(ByVal ApName As String, ByVal KeyName As String, ByVal Defaults As String, ByVal Filename As String) As String
        Dim sp As String
        ' The 255-character buffer caps what can be read: the API copies at most 254 characters
        ' plus a terminating null, so longer stored values come back truncated.
        sp = Space(255)
        ' The return count is ignored; when the section or key is missing, the API copies Defaults
        ' into the buffer instead.
        GetPrivateProfileString(ApName, KeyName, Defaults, sp, Len(sp), Filename)
        ' The API null-terminates the text, and the rest of the buffer stays spaces, so cutting
        ' before the first null yields the value. For example, stored "abc" gives "abc" then a
        ' null at position 4, and Left(sp, 3) returns "abc".
        GetIni = Left(sp, InStr(sp, vbNullChar) - 1)
    End Function

    '↓Sub書込(引数4)
    Sub PutIni(ByVal ApName As String, ByVal KeyName As String, ByVal Param As String, ByVal Filename As String)
        ' The success result is discarded, so a failed write goes unnoticed by callers.
        WritePrivateProfileString(ApName, KeyName, Param, Filename)
    End Sub

    '検索文字列の書込
    Public Sub serchw_wri(ByVal serchw As String)
        ' Every helper below builds the same path: the startup folder plus the assembly name plus
        ' ".ini", so all settings share one file beside the executable.
        PutIni("sys", "serchw", serchw, Windows.Forms.Application.StartupPath + "\" + My.Application.Info.AssemblyName + ".ini")
    End Sub

    '検索文字列の読込
    Public Function read_serchw_ac()
        ' The empty default means a missing key reads back as "" rather than an error.
        Dim tmp = GetIni("sys", "serchw", "", Windows.Forms.Application.StartupPath + "\" + My.Application.Info.AssemblyName + ".ini")
        Return tmp
    End Function

    'iniファイル<コンボボックスの選択肢の書込>
    Public Sub put_cb(ByVal cb_name As String, ByVal CB_eq As String)
        ' Each combo box's choice is keyed by the name passed in, all under the "sys" section.
        PutIni("sys", cb_name, CB_eq, Windows.Forms.Application.StartupPath + "\" + My.Application.Info.AssemblyName + ".ini")
    End Sub
    'iniファイル<コンボボックスの選択肢の読込>
    Public Function read_cb(ByVal cb_name As String)
        Return GetIni("sys", cb_name, "", Windows.Forms.Application.StartupPath + "\" + My.Application.Info.AssemblyName + ".ini")
    End Function

    '色の書込
    Public Sub put_iro(ByVal iro_name As String, ByVal iro_d As String)
        ' Colours share the "sys" section with combo-box keys, so a colour name equal to a
        ' combo-box name overwrites it.
        PutIni("sys", iro_name, iro_d, Windows.Forms.Application.StartupPath + "\" + My.Application.Info.AssemblyName + ".ini")
    End Sub
    '色の読込
    Public Function read_iro(ByVal iro_name As String)
        Return GetIni("sys", iro_name, "", Windows.Forms.Application.StartupPath + "\" + My.Application.Info.AssemblyName + ".ini")
    End Function

    'sql文ini読
    Public Function get_sql_ini(ByVal g_name As String)
        ' This and get_sql_serch both read the "sql" section, so the same key names reach the same
        ' entries.
        Return GetIni("sql", g_name, "", Windows.Forms.Application.StartupPath + "\" + My.Application.Info.AssemblyName + ".ini")


    End Function
    'sql文ini書
    Public Sub put_sql_ini(ByVal p_name As String, ByVal p_data As String)
        PutIni("sql", p_name, p_data, Windows.Forms.Application.StartupPath + "\" + My.Application.Info.AssemblyName + ".ini")
    End Sub


    '検索sql文ini読
    Public Function get_sql_serch(ByVal serch_j As String)
        Return GetIni("sql", serch_j, "", Windows.Forms.Application.StartupPath + "\" + My.Application.Info.AssemblyName + ".ini")


    End Function
    '検索sql文ini書
    Public Sub put_sql_serch(ByVal serch_j As String, ByVal p_data As String)
        PutIni("sql", serch_j, p_data, Windows.Forms.Application.StartupPath + "\" + My.Application.Info.AssemblyName + ".ini")
    End Sub


    'パスワードini読
    Public Function get_password_ini(ByVal g_name As String)
        ' Passwords live in their own "password" section, kept apart from "sys" and "sql" keys.
        Return GetIni("password", g_name, "", Windows.Forms.Application.StartupPath + "\" + My.Application.Info.AssemblyName + ".ini")

    End Function
    'パスワードini書
    Public Sub put_password_ini(ByVal p_name As String, ByVal p_data As String)
        PutIni("password", p_name, p_data, Windows.Forms.Application.StartupPath + "\" + My.Application.Info.AssemblyName + ".ini")

    End Sub

End Module
