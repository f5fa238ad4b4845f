' Keeps a shared SQLite connection and command and builds the schema and column lists for the one
' table named by tb_name. db_make_el creates the database file and table when missing, using
' field_make1 for an id column plus f_field1 to f_field(field_nm). field_read copies the table's
' real column names into FS_table0_fname. data_add_fi, field_make_chenge1, field_make_chenge2 and
' field_make_moto join those names, so field_read must run first with field_nm matching the table.
' The module also sets file paths, finds a form control by name and checks the registry for
' installed runtimes.
Option Explicit On

Module M_sqlite_main
    ''' <summary>
    ''' Shared by db_make_el and field_read, which each replace these objects and dispose them
    ''' before returning.
    ''' </summary>
    Public Connection As New System.Data.SQLite.SQLiteConnection
    Public Command As New System.Data.SQLite.SQLiteCommand
    '''''test台
    '''Main sql set 

    Public tb_name As String = "table1" 'table name
    ''' <summary>
    ''' Read only by field_make_bak, as the type of its last column.
    ''' </summary>
    Public d_type As Object = "blob"
    ''' <summary>
    ''' Column names in table order: index 0 is the first column (id in tables made by field_make1)
    ''' and 1 to field_nm are the data columns. It is sized and filled by field_read.
    ''' </summary>
    Public FS_table0_fname() As String
    'sqliteサブ
    Public Sub db_make_el()
        ' Stops unless dbpath_ok_set(0) succeeds. The path then comes from s_path and S_DB.
        If Not dbpath_ok_set(0) Then Exit Sub

        If System.IO.File.Exists(s_path & "\" & S_DB) Then
            Exact_msgc("", "データベースは既に存在します。", 1, False, False, Exact_mbs, 0, "", "", "", clpbn, clk)
        Else
            Exact_msgc("", "データベース無い時の処理", 1, False, False, Exact_mbs, 0, "", "", "", clpbn, clk)
            Exact_msgc("", s_path & "\" & S_DB & "　のデータベースがありません。新しく作成します。", 1, False, False, Exact_mbs, 0, "", "", "", clpbn, clk)
            Connection = New System.Data.SQLite.SQLiteConnection("Version=3;Data Source=" & s_path & "\" & S_DB & ";New=False;Compress=True;") 'DB新規作成
            Try
                ' Opening a connection to a missing file makes System.Data.SQLite create it, which
                ' is why the failure path below deletes the file.
                Connection.Open()
                Command = Connection.CreateCommand()
                Try
                    Exact_msgc("", "idを連番にします。", 2, False, False, Exact_mbs, 0, "", "", "", clpbn, clk)
                    ' Both branches run the same CREATE statement, so the answer in clpbn does not
                    ' change the table.
                    If clpbn = 1 Then
                        Command.CommandText = "CREATE table " & tb_name & field_make1() 'テーブル作成
                    Else
                        Command.CommandText = "CREATE table " & tb_name & field_make1() 'テーブル作成

                    End If

                    Command.ExecuteNonQuery()
                Catch ex As Exception
                    Connection.Close()
                    Connection.Dispose()
                    Exact_msgc("", "テーブル作成エラーしました。", 1, False, False, Exact_mbs, 0, "", "", "", clpbn, clk)
                    ' After a failed CREATE, the half-made file is removed and End then terminates
                    ' the whole application.
                    If System.IO.File.Exists(s_path & "\" & S_DB) Then
                        System.IO.File.Delete(s_path & "\" & S_DB)
                    End If
                    End
                Finally

                    Connection.Close()
                    Connection.Dispose()
                End Try
            Catch ex As Exception
                Exact_msgc("", "データベースが作成出来ません。" & Environment.NewLine & ex.Message, 1, False, False, Exact_mbs, 0, "", "", "", clpbn, clk)
            End Try

        End If
    End Sub

    Public fs_ev_odr_fp As String
    Public fs_ve_odr_fp As String
    Public fs_ev_csv_fp As String
    Public fs_ve_csv_fp As String
    Sub fs_path_set()
        On Error GoTo error1

        ' All four paths sit in the application's startup folder.
        fs_ev_odr_fp = Application.StartupPath & "\fs_ev.odr"
        fs_ve_odr_fp = Application.StartupPath & "\fs_ve.odr"
        fs_ev_csv_fp = Application.StartupPath & "\fs_ev.csv"
        fs_ve_csv_fp = Application.StartupPath & "\fs_ve.csv"

        Exit Sub
error1:
        Debug.Print("Error! fs_path_set")
    End Sub
    ''' <summary>
    ''' The loop leaves cs at field_nm, giving columns f_field0 to f_field(field_nm) with only the
    ''' last typed. With field_nm = 3, this gives "(f_field0,f_field1,f_field2,f_field3 blob)".
    ''' </summary>
    Function field_make_bak()
        On Error GoTo error1
        '''field作成 blobで作成
        Exact_msgc("", "blobでフィールド作成するはず", 1, False, False, Exact_mbs, 0, "", "", "", clpbn, clk)

        Dim s As String
        Dim cs As Integer
        s = ""
        For cs = 0 To field_nm - 1
            s = s & "f_field" & cs.ToString & ","
        Next

        field_make_bak = "(" & s & "f_field" & cs.ToString & " " & d_type & ")"
        Exit Function
error1:
        Debug.Print("Error! ")
    End Function
    ''' <summary>
    ''' With field_nm = 3 this gives " (id INTEGER PRIMARY KEY
    ''' AUTOINCREMENT,f_field1,f_field2,f_field3)". The data columns carry no declared type, so
    ''' SQLite gives them no type affinity.
    ''' </summary>
    Function field_make1()
        On Error GoTo error1
        '''field作成

        Dim s As String
        Dim cs As Integer
        s = ""
        For cs = 1 To field_nm - 1
            s = s & "f_field" & cs.ToString & ","
        Next

        field_make1 = " (id INTEGER PRIMARY KEY AUTOINCREMENT," & s & "f_field" & cs.ToString & ")"
        Exit Function
error1:
        Debug.Print("Error! ")
    End Function
    ''' <summary>
    ''' Opens and closes a database at a fixed path. New=True there lets the file be created when
    ''' missing.
    ''' </summary>
    Sub db_make1()
        On Error GoTo error1

        Dim Connection As New System.Data.SQLite.SQLiteConnection("Version=3;Data Source=c:\tmp\CreateDB.db;New=True;Compress=True;")
        '※ファイルの場所・名前(パス)を、Data Source=の後に記述。
        '   ファイルが存在しない場合、New=Trueとすると新規作成してくれる。

        Connection.Open()

        '全てのSQLite操作が終わったら、Connectionをクローズ
        Connection.Close()
        Connection.Dispose()

        Exit Sub
error1:
        Debug.Print("Error! ")
        Connection.Close()
        Connection.Dispose()
    End Sub

    Public res_count As Integer
    Public F_input_add As Boolean
    ''' <summary>
    ''' Joins names 1 to field_nm and skips index 0, giving an insert column list without id. With
    ''' names id,a,b and field_nm = 2, this gives "a,b".
    ''' </summary>
    Function data_add_fi()
        On Error GoTo error1

        '登録field作成
        Dim s As String
        Dim cs As Integer
        s = ""
        For cs = 1 To field_nm - 1
            s = s & FS_table0_fname(cs) & ","
        Next
        data_add_fi = s & FS_table0_fname(cs)
        Exit Function
error1:
        Debug.Print("Error! ")
    End Function
    ''' <summary>
    ''' Rebuilds the column definitions with column d_no replaced by t_d, and always prefixes column
    ''' 0 as the autoincrement key. With names id,a,b, field_nm = 2, d_no = 2 and t_d = "c TEXT",
    ''' this gives "id INTEGER PRIMARY KEY AUTOINCREMENT,a,c TEXT".
    ''' </summary>
    Function field_make_chenge1(ByVal d_no As Integer, ByVal t_d As String)
        On Error GoTo error1
        '''field作成

        Dim s As String
        Dim c_s As String
        Dim cs As Integer

        s = ""
        c_s = ""

        For cs = 1 To field_nm
            If cs = field_nm Then
                c_s = ""
            Else
                c_s = ","
            End If
            If cs = d_no Then
                s = s & t_d & c_s
            Else
                s = s & FS_table0_fname(cs) & c_s

            End If

        Next

        field_make_chenge1 = FS_table0_fname(0) & " INTEGER PRIMARY KEY AUTOINCREMENT," & s
        Exit Function
error1:
        Debug.Print("Error! ")
    End Function
    ''' <summary>
    ''' Like field_make_chenge1 but starts at index 0 and adds no key clause, so d_no = 0 replaces
    ''' the id name. With names id,a,b and d_no = 1, t_d = "x", this gives "id,x,b".
    ''' </summary>
    Function field_make_chenge2(ByVal d_no As Integer, ByVal t_d As String)
        On Error GoTo error1
        '''field作成

        Dim s As String
        Dim c_s As String
        Dim cs As Integer

        s = ""
        c_s = ""

        For cs = 0 To field_nm
            If cs = field_nm Then
                c_s = ""
            Else
                c_s = ","
            End If
            If cs = d_no Then
                s = s & t_d & c_s
            Else
                s = s & FS_table0_fname(cs) & c_s

            End If

        Next

        field_make_chenge2 = s
        Exit Function
error1:
        Debug.Print("Error! ")
    End Function

    ''' <summary>
    ''' Lists every column 0 to field_nm, e.g. "id,a,b".
    ''' </summary>
    Function field_make_moto()
        On Error GoTo error1

        Dim s As String
        Dim cs As Integer
        s = ""
        For cs = 0 To field_nm - 1
            s = s & FS_table0_fname(cs) & ","
        Next

        field_make_moto = s & FS_table0_fname(cs)
        Exit Function
error1:
        Debug.Print("Error! ")
    End Function

    Sub field_read()
        On Error GoTo error1

        Dim cs As Integer

        ' Allocates field_nm + 1 slots. A table with more columns than that raises an error while
        ' filling, which jumps to the handler.
        ReDim FS_table0_fname(field_nm)
        Dim DR As System.Data.SQLite.SQLiteDataReader

        Connection = New System.Data.SQLite.SQLiteConnection("Version=3;Data Source=" & s_path & "\" & S_DB & ";New=False;Compress=True;")
        Connection.Open()
        Command = Connection.CreateCommand()
        Command.CommandText = "PRAGMA table_info(" & tb_name & ")"

        DR = Command.ExecuteReader
        While DR.Read()

            FS_table0_fname(cs) = DR.GetString(1).ToString
            cs = cs + 1
        End While

        DR.Close()
        Command.Dispose()
        Connection.Close()
        Connection.Dispose()
        Exit Sub
error1:
        Connection.Close()
        Debug.Print("Error! field_read")
        Command.Dispose()
        Connection.Close()
        Connection.Dispose()
    End Sub
    Public hit_count As Integer
    Public serch_skip As Boolean
    '検索用コントロール拾い
    Function FindControl(ByVal hParent As Control, ByVal stName As String) As Control
        On Error GoTo error1

        ' コントロールの一覧を取得し、コントロールを検査する
        Dim ctlChild As Control ' 現在（検査中）の子コントロール
        Dim ctlChildFind As Control ' 現在（検査中）の子コントロール内に目的のコントロールがあった場合に設定
        '
        For Each ctlChild In hParent.Controls
            If ctlChild.HasChildren = True Then
                ' 子コントロールがある場合、子コントロールのチェック(再帰)
                ctlChildFind = FindControl(ctlChild, stName)
                If Not (ctlChildFind Is Nothing) Then
                    ' 目的のコントロールが見つかった場合
                    FindControl = ctlChildFind
                    Exit Function
                End If
            End If
            If ctlChild.Name = stName Then
                ' 目的のコントロールが見つかった場合
                FindControl = ctlChild
                Exit Function
            End If
        Next
        Exit Function
error1:
        Debug.Print("Error! ")
    End Function


    ''' <summary>
    ''' Reads the uninstall subkey names under HKLM and returns True if any name contains one of the
    ''' four fragments. Otherwise it shows a notice and returns False. If OpenSubKey returns
    ''' Nothing, the next call fails into the handler, which shows a message box.
    ''' </summary>
    Function vc_chk()
        On Error GoTo error1

        ' VC++.NET、実行可能を調べる
        Dim r As Boolean
        Dim msg As String
        Dim skr As String() ' サブキー一覧を格納する。
        Dim cx As String
        Dim key As String =
                 "SOFTWARE\Microsoft\Windows\CurrentVersion\Uninstall"
        Dim regkey As Microsoft.Win32.RegistryKey =
                 Microsoft.Win32.Registry.LocalMachine.OpenSubKey(key, False)

        ' サブキー一覧を取得する。
        skr = regkey.GetSubKeyNames()
        regkey.Close()
        ' サブキー一覧を表示する。
        r = False
        For Each cx In skr
            Debug.Print(cx)
            ' IndexOf returns -1 when the fragment is absent, so "Not 0 > index" means found
            ' anywhere in the name. The loop keeps scanning and prints every name.
            If Not 0 > cx.IndexOf("Visual Studio 201") Then r = True
            If Not 0 > cx.IndexOf("Visual Studio 202") Then r = True
            If Not 0 > cx.IndexOf("Visual C++ 201") Then r = True
            If Not 0 > cx.IndexOf("Visual C++ 202") Then r = True

        Next

        If r Then
            Return True
        End If

        vc_chk = False
        msg = "Visual C++ 2010 再頒布可能パッケージ(2010以後)が" & vbCrLf &
           "インストールされていない可能性があります。" & vbCrLf &
           "Microsoftよりダウンロードして下さい。" & vbCrLf &
             "動作不良の可能性があります。"

        Exact_msgc("", msg, 1, False, False, Exact_mbs, 0, "", "", "", clpbn, clk)
        Exit Function

error1:
        Debug.Print("Error! vc_chk")
        MsgBox("Error! vc_chk")

    End Function

End Module
