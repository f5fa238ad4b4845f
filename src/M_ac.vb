''' <summary>
''' Keeps an input history for the main form's combo box, with settings and several history groups
''' stored as files under sys_path_ac. ini_p loads default settings, then the group's settings file,
''' sizes RIREKI_D to the capacity in INI_D(1), reads the history file and rebuilds the combo box
''' list. stock_p pushes the current text as the most recent entry, and RIREKI_WRITE saves the
''' history. Group numbers come from the names of Exact_AComp_jb*.ini files (gr_no_get), and grn_set
''' picks the current group and derives the history file paths from gr_n, so it must run before
''' history is read or written.
''' </summary>
Module M_ac
    Public Const maxlog_n1 As Integer = 10000
    Public Const minlog_n As Integer = 5
    Public Const D_RIREKI As Integer = 30
    Public Const maxlog_n1g As Integer = 9999
    Public Const minlog_n1g As Integer = 1000
    Public Const minlog_ng As Integer = 1
    Public Const d_menu As Integer = 3
    Public set_tmp As String
    Public logn_ch As Boolean
    Public sys_path_ac As String
    Public gr_n As Integer
    Public mnom_ch As Boolean
    Public gset_tmp As String
    ''' <summary>
    ''' Set by NN_make to the index before the first empty slot; -1 means no entries.
    ''' </summary>
    Public RIREKI_NN As Integer
    ''' <summary>
    ''' History entries sized to INI_D(1); the highest index holds the most recent entry, and older
    ''' entries sit toward index 0.
    ''' </summary>
    Public RIREKI_D() As String
    Public A_COMP() As String
    Public RIREKI_TF As String
    Public RIREKI_TFB As String
    Public gno_get() As String
    ''' <summary>
    ''' Settings kept as strings, one per line in the group's ini file: 0 turns autocomplete on, 1
    ''' is the history capacity, and 2 is the sort mode (1 ascending, 2 descending, any other value
    ''' unsorted).
    ''' </summary>
    Public INI_D(20) As String
    Public gno_d_tmp(1000) As String
    Public excel_putm As Boolean
    Public F_ac_main_data

    ''' <summary>
    ''' With del_f True it asks for confirmation, stops unless clpbn comes back as 1, and then
    ''' deletes the history file. In both modes the arrays are reset to empty slots at the capacity
    ''' in INI_D(1), and the combo list is cleared.
    ''' </summary>
    Public Sub clear_ac(ByVal del_f As Boolean)
        On Error GoTo ER
        If del_f = False Then
        Else
            Exact_msgc("", "入力履歴データを削除します。", 2, False, False, Exact_mbs, 0, "", "", "", clpbn, clk)
            If clpbn <> 1 Then Exit Sub
        End If
        If IO.File.Exists(RIREKI_TF) = True And del_f = True Then IO.File.Delete(RIREKI_TF)
        ReDim RIREKI_D(CInt(INI_D(1) - 1))
        ReDim A_COMP(CInt(INI_D(1) - 1))
        With F_ac_main
            .CB_AC.Items.Clear()
        End With

        RIREKI_NN = -1
        Exit Sub
ER:
        Debug.Print("Error! clear_ac")
    End Sub

    Public Sub T_ADD()
        stock_p()
    End Sub

    ''' <summary>
    ''' Reads from the top index down, so the file's first line becomes the newest entry, matching
    ''' RIREKI_WRITE. If the file is shorter, ReadLine returns Nothing for the remaining slots,
    ''' which VB's = treats as equal to "".
    ''' </summary>
    Public Sub RIREKI_READ()
        On Error GoTo ER
        ReDim RIREKI_D(CInt(INI_D(1) - 1))
        If IO.File.Exists(RIREKI_TF) = True Then

            Dim sr As IO.StreamReader
            Dim i As Integer
            sr = New IO.StreamReader(RIREKI_TF, System.Text.Encoding.GetEncoding(932))
            For i = CInt(INI_D(1) - 1) To 0 Step -1
                RIREKI_D(i) = sr.ReadLine
            Next
            NN_make()
            sr.Close()

        Else
            RIREKI_NN = -1
        End If
        Exit Sub
ER:
        Debug.Print("Error! RIREKI_READ")
    End Sub

    ''' <summary>
    ''' Counts from slot 0 up to the first empty slot. With slots 0 to 4 filled and slot 5 empty,
    ''' RIREKI_NN is 4. With every slot filled, the loop ends with i equal to the capacity, giving
    ''' capacity - 1.
    ''' </summary>
    Public Sub NN_make()
        On Error GoTo ER
        Dim i As Integer

        For i = 0 To CInt(INI_D(1) - 1)

            If RIREKI_D(i) = "" Then
                Exit For
            End If

        Next i
        RIREKI_NN = i - 1

        Exit Sub
ER:
        Debug.Print("Error! NN_make")
    End Sub

    Public Sub RIREKI_WRITE()
        On Error GoTo ER
        ' gr_n is 0 when no group exists, and grn_set then leaves RIREKI_TF empty.
        If gr_n = 0 Then Exit Sub
        ' Deleting first makes the append-mode writer below produce a fresh file.
        If IO.File.Exists(RIREKI_TF) = True Then IO.File.Delete(RIREKI_TF)

        Dim sw As IO.StreamWriter
        Dim i As Integer
        ' Written as code page 932, as RIREKI_READ reads it.
        sw = New IO.StreamWriter(RIREKI_TF, True, System.Text.Encoding.GetEncoding(932))
        For i = CInt(INI_D(1) - 1) To 0 Step -1
            sw.WriteLine(RIREKI_D(i))
        Next
        sw.Close()
        NN_make()
        Exit Sub
ER:
        Debug.Print("Error! RIREKI_WRITE")
    End Sub

    ''' <summary>
    ''' Makes the combo box text the newest entry. If the text is found at index i, the entries
    ''' above i move down one slot and the text goes to the top. Otherwise every entry moves down
    ''' one slot, dropping index 0. With capacity 3 and [a, b, c], text b gives [a, c, b], and text
    ''' d gives [b, c, d].
    ''' </summary>
    Public Sub stock_p()
        Dim b As Boolean
        On Error GoTo ER
        Dim i As Integer
        Dim j As Integer
        Dim tmp As String
        tmp = F_ac_main.CB_AC.Text
        For i = 0 To CInt(INI_D(1) - 1)
            If RIREKI_D(i) = tmp Then
                ' Exit For keeps this True; each earlier mismatch sets b to False.
                b = True
                For j = i To CInt(INI_D(1) - 1 - 1)
                    RIREKI_D(j) = RIREKI_D(j + 1)
                Next j
                RIREKI_D(CInt(INI_D(1) - 1)) = tmp

                Exit For
            Else
                b = False
            End If
        Next i
        If b = False Then
            For i = 0 To CInt(INI_D(1) - 1 - 1)
                RIREKI_D(i) = RIREKI_D(i + 1)
            Next i
            RIREKI_D(CInt(INI_D(1) - 1)) = tmp
        End If

        Exit Sub
ER:
        Debug.Print("Error! stock_p")
    End Sub

    ''' <summary>
    ''' Returns the current process name; on error the Object result stays Nothing.
    ''' </summary>
    Public Function HPRO_P() As Object
        On Error GoTo ER
        Dim hPro As Process = Process.GetCurrentProcess
        HPRO_P = hPro.ProcessName
        hPro.Close()
        hPro.Dispose()
        Exit Function
ER:
        Debug.Print("Error! HPRO_P")
        Return HPRO_P
    End Function

    ''' <summary>
    ''' Returns True when IN_T is already in the history. Otherwise it writes the combo box's
    ''' current text into the top slot and returns False.
    ''' </summary>
    Public Function D_MATCH(ByVal IN_T As String) As Object
        On Error GoTo ER
        Dim i As Integer
        For i = 0 To CInt(INI_D(1) - 1)
            If RIREKI_D(i) = IN_T Then
                Return True
            End If
        Next i
        RIREKI_D(CInt(INI_D(1) - 1)) = F_ac_main.CB_AC.Text
        Return False

ER:
        Debug.Print("Error! D_MATCH")
        Return D_MATCH
    End Function

    Public Sub D_BACK()
        On Error GoTo ER
        ' The True argument overwrites any earlier backup.
        IO.File.Copy(RIREKI_TF, RIREKI_TFB, True)
        Exact_msgc("", RIREKI_TFB & vbCrLf & "として、現状ファイルをバックアップしました。", 1, False, False, Exact_mbs, 0, "", "", "", clpbn, clk)
        Exit Sub
ER:
        Debug.Print("Error! D_BACK")
    End Sub

    ''' <summary>
    ''' Defaults come first, so a missing ini file still leaves usable values. INI_READ must run
    ''' before the ReDim so that the capacity in INI_D(1) is final before the arrays are sized and
    ''' the history is read.
    ''' </summary>
    Public Sub ini_p()
        On Error GoTo ER

        INI_DEF()
        INI_READ()

        ReDim RIREKI_D(CInt(INI_D(1) - 1))
        ReDim A_COMP(CInt(INI_D(1) - 1))
        RIREKI_READ()

        '入力履歴　オートコンプリート
        AUTO_CONP()
        F_ac_main.CB_AC.Select()

        Exit Sub
ER:
        Debug.Print("Error! Fm_main_Load")
    End Sub

    Public Sub INI_WRITE()
        On Error GoTo ER
        Dim sw As IO.StreamWriter
        Dim i As Integer
        Dim iniFile As String
        iniFile = sys_path_ac & "\Exact_AComp" & gr_n & ".ini"
        If IO.File.Exists(iniFile) = True Then IO.File.Delete(iniFile)

        ' Delete plus append mode rewrites the file with all 21 INI_D entries, one per line, the
        ' layout INI_READ reads back.
        sw = New IO.StreamWriter(iniFile, True, System.Text.Encoding.GetEncoding(932))
        For i = 0 To 20
            sw.WriteLine(INI_D(i))
        Next
        sw.Close()
        Exit Sub
ER:
        Debug.Print("Error! INI_WRITE")
    End Sub

    Public Sub INI_READ()
        On Error GoTo ER

        Dim sr As IO.StreamReader
        Dim i As Integer

        Dim iniFile As String
        iniFile = sys_path_ac & "\Exact_AComp" & gr_n & ".ini"
        If IO.File.Exists(iniFile) = True Then

            sr = New IO.StreamReader(iniFile, System.Text.Encoding.GetEncoding(932))
            For i = 0 To 20
                INI_D(i) = sr.ReadLine
            Next
            sr.Close()
        End If
        Exit Sub
ER:
        Debug.Print("Error! INI_READ")
    End Sub

    Public Sub INI_DEF()
        On Error GoTo ER

        INI_D(0) = True
        INI_D(1) = D_RIREKI
        INI_D(2) = 1
        INI_D(3) = False
        INI_D(4) = True
        INI_D(5) = False
        INI_D(6) = False
        INI_D(7) = False
        INI_D(8) = False
        INI_D(9) = "OK"
        'エフェクト
        INI_D(10) = True
        INI_D(11) = d_menu

        Exit Sub
ER:
        Debug.Print("Error! INI_DEF")
    End Sub

    ''' <summary>
    ''' Uses the now_gr key of Exact_AComp_gr.ini if that number is in gno_get, and otherwise the
    ''' first entry of gno_get, so gr_no_get must have run. With no now_gr key, it opens F_ac_mgn to
    ''' create a group, and gr_n keeps its previous value.
    ''' </summary>
    Public Sub grn_set()
        On Error GoTo ER

        If read_grn("now_gr") <> "" Then
            If rireki_check(read_grn("now_gr")) Then
                gr_n = Integer.Parse(CType(read_grn("now_gr"), String))
            Else
                gr_n = Integer.Parse(gno_get(0))
            End If
        Else
            Exact_msgc("", "履歴No.がまだ作成されていません。新規作成して下さい。", 1, False, False, Exact_mbs, 0, "", "", "", clpbn, clk)
            Call F_ac_mgn.Show()
        End If

        If gr_n <> 0 Then
            ' For example, gr_n 1000 gives Exact_AComp_log1000.txt and Exact_AComp_log1000.bak in
            ' sys_path_ac.
            RIREKI_TF = sys_path_ac & "\Exact_AComp_log" & gr_n & ".txt"
            RIREKI_TFB = sys_path_ac & "\Exact_AComp_log" & gr_n & ".bak"
        Else
            RIREKI_TF = ""
            RIREKI_TFB = ""
        End If

        Exit Sub
ER:
        Debug.Print("Error! grn_set")
    End Sub

    Public Sub AUTO_CONP()
        On Error GoTo ER

        If CBool(INI_D(0)) Then

            ' Sorting a clone leaves RIREKI_D in age order for stock_p and RIREKI_WRITE.
            A_COMP = RIREKI_D.Clone()

            'この場合は安定ソートでないので注意
            Dim i As Integer
            Select Case INI_D(2)
                Case 1
                    Array.Sort(Of String)(A_COMP)
                Case 2
                    Array.Sort(Of String)(A_COMP)
                    Array.Reverse(A_COMP)
            End Select
            With F_ac_main
                .CB_AC.Items.Clear()

                For i = 0 To CInt(INI_D(1) - 1)
                    ' Empty slots are skipped so that unused capacity does not appear in the list.
                    If A_COMP(i) <> "" Then .CB_AC.Items.Add(A_COMP(i))
                Next i
                .CB_AC.AutoCompleteMode = AutoCompleteMode.SuggestAppend
                .CB_AC.AutoCompleteSource = AutoCompleteSource.ListItems

            End With
        Else
            F_ac_main.CB_AC.Items.Clear()
        End If
        Exit Sub
ER:
        Debug.Print("Error! AUTO_CONP")
    End Sub

#Region "jibunini_読込書込"

    '検索Wを書き込む
    Public Sub wri_serchw(ByVal serchw As String)
        If sys_path_ac = "" Then
            MsgBox("error! sys_path_acがセットされていません。")
            Exit Sub
        Else
            ' Each group has its own Exact_AComp_jb<gr_n>.ini, and the search word is stored under
            ' section sys, key serchw.
            FM_inifile.PutIni("sys", "serchw", serchw, sys_path_ac & "\Exact_AComp_jb" & gr_n & ".ini") 'データの書き込み
        End If

    End Sub

    '検索Wを読み込む
    Public Function read_serchw()
        read_serchw = ""
        If sys_path_ac = "" Then
            MsgBox("error! sys_path_acがセットされていません。")
            Exit Function
        Else
            read_serchw = FM_inifile.GetIni("sys", "serchw", "", sys_path_ac & "\Exact_AComp_jb" & gr_n & ".ini")
        End If

    End Function

    'gr_nを書き込む
    Public Sub wri_gr_n(ByVal gr_n As String)
        If sys_path_ac = "" Then
            MsgBox("error! sys_path_acがセットされていません。")
            Exit Sub
        Else
            ' The parameter gr_n hides the module field, so the file name is built from the value
            ' being written.
            FM_inifile.PutIni("sys", "gr_n", gr_n, sys_path_ac & "\Exact_AComp_jb" & gr_n & ".ini") 'データの書き込み
        End If

    End Sub

    'gr_nを読み込む
    Public Function read_gr_n()
        read_gr_n = ""
        If sys_path_ac = "" Then
            MsgBox("error! sys_path_acがセットされていません。")
            Exit Function
        Else
            read_gr_n = FM_inifile.GetIni("sys", "gr_n", "", sys_path_ac & "\Exact_AComp_jb" & gr_n & ".ini")
        End If

    End Function

#End Region

#Region "grini"

    ''' <summary>
    ''' Exact_AComp_gr.ini is shared by all groups. Key now_gr names the current group, and each
    ''' group number is a key holding that group's name, as grn_read reads it.
    ''' </summary>
    Public Sub wri_grn(ByVal gn As String, ByVal gna As String)
        If sys_path_ac = "" Then
            MsgBox("error! sys_path_acがセットされていません。")
            Exit Sub
        Else
            FM_inifile.PutIni("sys", gn, gna, sys_path_ac & "\Exact_AComp_gr.ini") 'データの書き込み
        End If
    End Sub

    Public Function read_grn(ByVal gr_n As String)
        read_grn = ""
        If sys_path_ac = "" Then
            MsgBox("error! sys_path_acがセットされていません。")
            Exit Function
        Else
            read_grn = FM_inifile.GetIni("sys", gr_n, "", sys_path_ac & "\Exact_AComp_gr.ini")
        End If

    End Function


#End Region

#Region "gr_no_get"

    Public Sub gr_no_get()
        On Error GoTo ER
        If sys_path_ac = "" Then
            MsgBox("error! sys_path_acがセットされていません。")
            Exit Sub
        End If
        Dim MyFiles() As String
        ' Subfolders are searched too; each matching file counts as one group.
        MyFiles = IO.Directory.GetFiles(sys_path_ac, "Exact_AComp_jb*.*", IO.SearchOption.AllDirectories)
        ReDim gno_get(UBound(MyFiles))

        Dim files As String
        Dim i As Integer

        For i = 0 To UBound(MyFiles)

            files = IO.Path.GetFileNameWithoutExtension(MyFiles(i))
            ' Exact_AComp_jb is 14 characters long, so the number starts at position 15:
            ' Exact_AComp_jb1000.ini gives 1000.
            gno_get(i) = Mid(files, 15, Len(files))

        Next i
        Exit Sub
ER:
        Debug.Print("Error! gr_no_get")
    End Sub

    Public Sub grn_read()
        On Error GoTo ER
        Dim i As Integer
        For i = 0 To UBound(gno_get)
            ' gno_d_tmp has slots 0 to 1000; a higher index raises an error that ends the loop in
            ' the handler.
            gno_d_tmp(i) = read_grn(gno_get(i))
        Next
        Exit Sub
ER:
        Debug.Print("Error! grn_read")
    End Sub
    ''' <summary>
    ''' Scans gno_get until it reaches an empty entry or a match. Running past the end raises an
    ''' index error, which lands in the handler and leaves the result False.
    ''' </summary>
    Public Function rireki_check(ByVal chk_d As String)
        Dim i As Integer
        On Error GoTo ER
        rireki_check = False
        While True
            If gno_get(i) = "" Then Exit Function
            If gno_get(i) = chk_d Then
                Return True
            End If
            i = i + 1
        End While
ER:
        Debug.Print("Error! rireki_check")
    End Function

#End Region

#Region "ini_ex"

    ''' <summary>
    ''' Ends the application when either template ini file beside the executable is missing;
    ''' otherwise it makes sure the sys folder holds files.
    ''' </summary>
    Public Sub top_ex()
        If ini_ex() = False Then
            End
        Else
            sys_fjilech()
        End If

    End Sub
    ''' <summary>
    ''' Both files are checked, so each missing one gets its own message before False is returned.
    ''' </summary>
    Public Function ini_ex()
        ini_ex = True
        If IO.File.Exists(Application.StartupPath & "\Exact_AComp_gr.ini") Then
        Else
            MsgBox(Application.StartupPath & "\Exact_AComp_gr.ini　がありません。" & vbCrLf & "再インストールまたはファイルをコピーして下さい。")
            ini_ex = False
        End If
        If IO.File.Exists(Application.StartupPath & "\Exact_AComp_jb1000.ini") Then
        Else
            MsgBox(Application.StartupPath & "\Exact_AComp_jb1000.ini　がありません。" & vbCrLf & "再インストールまたはファイルをコピーして下さい。")
            ini_ex = False
        End If
    End Function

    ''' <summary>
    ''' Returns True when the sys folder holds any file. An empty folder jumps to sfj1. An error,
    ''' such as a missing folder, lands at ER, which has no statements and falls through to sfj1, so
    ''' both cases rebuild the folder.
    ''' </summary>
    Public Function sys_fjilech()
        On Error GoTo ER
        sys_fjilech = False
        Dim tar_folda As String = Application.StartupPath & "\sys\"
        Dim fpath As String = String.Empty
        For Each fp As String In IO.Directory.GetFiles(tar_folda, "*.*")
            fpath = fp
            sys_fjilech = True
        Next
        If sys_fjilech = False Then GoTo sfj1

        Exit Function
ER:

sfj1:
        sys_fini()
    End Function

    ''' <summary>
    ''' Deletes the sys folder with its contents, recreates it, and copies in the two template ini
    ''' files from the startup folder.
    ''' </summary>
    Public Sub sys_fini()
        If IO.Directory.Exists(Application.StartupPath & "\sys\") Then IO.Directory.Delete(Application.StartupPath & "\sys\", True)
        IO.Directory.CreateDirectory(Application.StartupPath & "\sys\")
        IO.File.Copy(Application.StartupPath & "\Exact_AComp_gr.ini", Application.StartupPath & "\sys\Exact_AComp_gr.ini", True)
        IO.File.Copy(Application.StartupPath & "\Exact_AComp_jb1000.ini", Application.StartupPath & "\sys\Exact_AComp_jb1000.ini", True)
    End Sub

#End Region

#Region "DBUG_R"
    ''' <summary>
    ''' Dumps INI_D 0 to 10, RIREKI_D and A_COMP to the console, a message box and the clipboard.
    ''' </summary>
    Public Sub DBUG_R()
        On Error GoTo ER
        Dim i As Integer
        Dim OutPut As String
        OutPut = ""
        For i = 0 To 10
            Dim Tmp As String
            Tmp = "INI_D( " & i & ")=【" & INI_D(i) & "】"
            Console.WriteLine(Tmp)
            OutPut = OutPut & Tmp & vbCrLf
        Next i
        Dim Out1 As String
        Out1 = ""
        For i = 0 To CInt(INI_D(1) - 1)
            Dim Tmp As String
            Tmp = "RIREKI_D( " & i & ")=【" & RIREKI_D(i) & "】"
            Console.WriteLine(Tmp)
            Out1 = Out1 & Tmp & vbCrLf
        Next i
        Dim Out2 As String
        Out2 = ""
        For i = 0 To CInt(INI_D(1) - 1)
            Dim Tmp As String
            Tmp = "A_COMP( " & i & ")=【" & A_COMP(i) & "】"
            Console.WriteLine(Tmp)
            Out2 = Out2 & Tmp & vbCrLf
        Next i
        Dim Output_all As String
        Output_all = OutPut & vbCrLf & Out1 & vbCrLf & Out2

        Exact_msgc("", Output_all & vbCrLf & "クリップボードにも入れました。", 1, False, False, Exact_mbs, 0, "", "", "", clpbn, clk)
        Clipboard.SetText(Output_all)

        Exit Sub
ER:
        Debug.Print("Error! DBUG_R")
    End Sub

#End Region

End Module
