Imports System.Data.SQLite
Imports System.IO

''' <summary>
''' Shared state and SQLite routines for a tool that keeps records in one table, TABLE1, and its
''' settings in a second table, SYSTEM. The public arrays are sized by public_ini to slots 0 to
''' max_columns. They carry column names, the current row, widths and input rules between the forms
''' and the database code. The database path comes from an ini key into db_now_path, and each
''' routine opens its own connection from it, runs its statements and closes it again. A column
''' rename or a header import rebuilds TABLE1 through a TABLE1_tmp copy, and an import first copies
''' the database file to a timestamped backup. public_ini must run before any routine indexes the
''' arrays.
''' </summary>
Module MAIN

    '初期設定
    Public NEW_DATA As Boolean
    ''' <summary>
    ''' Holds the rows read for an import, with element 0 treated as the header row; each element is
    ''' indexed as an array of fields. inport_ex clears it before reading.
    ''' </summary>
    Public csvRecords As New System.Collections.ArrayList

    ''' <summary>
    ''' Highest column index. Arrays span 0..99, so there are 100 slots. TABLE1 has SSID plus
    ''' FD001..FD099 (100 columns) and SYSTEM has FD000..FD099 (also 100), so slot n lines up with
    ''' table column n in both.
    ''' </summary>
    Public Const max_columns As Integer = 99

    ''' <summary>
    ''' Filled by menu_show, one index per menu entry: the caption, the help text and the SQL line
    ''' of that entry.
    ''' </summary>
    Public cmd_menu(1000), SQL_C(1000), cmd_help(1000) As String

    Public database_acf As Boolean
    Public kensu_furuikamo_f As Boolean
    ''' <summary>
    ''' Set from the five comma fields of the first line of menu_dcdata, together with pass_d.
    ''' </summary>
    Public s_path, S_ID, S_PW, S_DB As String

    ''' <summary>
    ''' Set by SQL_CMD1 case 111 from the value written, or by case 112 from the SYSTEM 'password'
    ''' row.
    ''' </summary>
    Public ad_password As String
    Public pu_password As String

    Public Const field_nm = 29

    Public select_t As String   '先頭１０件

    Public menu_path As String
    Public menu_path1 As String
    ''' <summary>
    ''' Text parsed line by line by menu_show: one header line, then two lines per menu entry.
    ''' </summary>
    Public menu_dcdata As String

    ''' <summary>
    ''' When False, menu_show turns entries whose line starts with ★ into "[Spare]" placeholders.
    ''' </summary>
    Public admin_md As Boolean
    Public lb_one As Boolean

    Public pass_d As String

    Public ini_f As Boolean

    Public csv_fn As String
    Public dg_pos_x, dg_pos_y As Integer

    Public COLUMN_NAME As String = "列名は、英数字が使用出来ます。記号は使用出来ません。先頭文字は英字である必要があります。【漢字許可モードであれば、漢字等２バイト文字が使用出来ます。】"

    ''' <summary>
    ''' Each array is ReDim'd by public_ini to 0..max_columns. col_name mirrors TABLE1's current
    ''' column names as read by col_dread. col_name_tmp holds the target names for a rebuild.
    ''' LB_colxd holds the current row's values, with " " marking an empty cell.
    ''' </summary>
    Public col_name(), col_name_tmp(), LB_colxd(), LB_colxdm(), LB_colxdn(), LB_colxd_dg(), LB_serchd(), LB_serchd1(), LB_serchd2() As String
    Public int_d(), int_dx() As String
    Public sel_n1 As Integer

    ''' <summary>
    ''' width_d and nkisoku_d receive the whole '列幅設定' and '入力規則' SYSTEM rows, slot n taken from
    ''' column FDnnn. raw_d is filled by kobetu_get.
    ''' </summary>
    Public raw_d(), width_d(), nkisoku_d() As String

    ''' <summary>
    ''' Values for rec_addi: slot n becomes TABLE1 column n, and an empty string becomes NULL.
    ''' </summary>
    Public tmp_inport() As String
    Public inport_fpath As String
    '--
    Public db_now_path As String
    Public db_ini_path As String

    Public serch_ex, inp_end, auto_dbput_one As Boolean
    Public image_memo, sql_ex_memo As String
    Public ex_r_mode, ex_fshow As Integer
    Public ex_csvfn, ex_csvm As String
    Public ex_exit As Integer
    ''' <summary>
    ''' Number of leading grid columns to freeze. It is loaded by SQL_CMD1 282 and applied by
    ''' retukotei_r; 0 means none.
    ''' </summary>
    Public retu_kotein As Integer
    Public fm_main_if As Boolean
    Public edit_ingf As Boolean
    Public LB_coln As Integer
    Public LB_colxn As Integer
    Public LB_serch_d1n As Integer
    Public LB_serchn As Integer
    Public LB_serch_d2n As Integer
    Public fm_main_ie As Boolean
    Public table_rowm As Integer
    Public set_path_mas As String
    ''' <summary>
    ''' Index and name of the column being renamed by col_edit in interactive mode.
    ''' </summary>
    Public LB_col_sn As Integer
    Public LB_col_sna As String

    Public dgn_rec As Integer
    Public form_ini As Boolean
    Public f_active_o As Boolean
    Public oldTopIndex As Integer

    Public coml(50, 50) As String

    ''' <summary>
    ''' Refreshes the main form's path, last-write time and row count. With the "#,#" format, 12345
    ''' shows as "12,345", but 0 shows as an empty string because "#" prints no insignificant zero.
    ''' Any error jumps to L0, which only prints.
    ''' </summary>
    Public Sub db_inf_get()
        On Error GoTo L0
        Fm_main.put_spath()
        Fm_main.L_dbdate.Text = db_date_get()

        Fm_main.L_rown.Text = table_rowm.ToString("#,#")

        ' Cleared only after the labels were refreshed; an error on an earlier line skips this.
        kensu_furuikamo_f = False

        Exit Sub
L0:
        Debug.Print("Error! db_inf_get")
    End Sub
    ''' <summary>
    ''' Returns True and sets db_now_path when the file named by the ini key "L_dbm_path" exists.
    ''' Otherwise it clears db_now_path, returns False and, if err_msg is set, shows one of two
    ''' messages: one for an empty setting and one for a path that does not exist.
    ''' </summary>
    Public Function dbpath_ok_set(ByVal err_msg As Boolean)

        Dim path_ini As String   'データベースパス

        On Error GoTo L0

        path_ini = FM_inifile.get_sql_ini("L_dbm_path")
        If System.IO.File.Exists(path_ini) Then
            db_now_path = path_ini  '同じドライブの場合読み込まれない
            dbpath_ok_set = True
            Exit Function
        End If

        ' With db_now_path empty, every routine that checks it for "" does nothing until a valid
        ' database is chosen.
        db_now_path = ""
        dbpath_ok_set = False

        If err_msg Then
            ' An empty setting means no database was ever chosen, so it gets the "select a
            ' database" text instead of the "path is invalid" text.
            If path_ini <> "" Then
                path_ini = "現在セットされているデータベースパス" & Environment.NewLine & path_ini _
                       & Environment.NewLine & "は異常です。" & Environment.NewLine _
                       & "データベースを再選択して下さい。"
            Else
                path_ini = "データベースが選択されていません。" & Environment.NewLine _
                        & "データベースを選択して下さい。"
            End If
            Exact_msgc("", path_ini, 1, False, False, Exact_mbs, 0, "", "", "", clpbn, clk)
        End If
        Exit Function
L0:
        Debug.Print("Error! ")
    End Function
    ''' <summary>
    ''' Parses menu_dcdata. The first line gives five comma fields. After it, each entry takes two
    ''' lines, "caption,help" and then the SQL text. Example: a header line, "List,shows all" and
    ''' "select * from table1" give cmd_menu(0)="List", cmd_help(0)="shows all" and SQL_C(0) the
    ''' select. A header line with fewer than five fields, or a caption line without a comma, raises
    ''' an index error and stops parsing at the handler.
    ''' </summary>
    Public Sub menu_show()
        Dim sLine As String
        Dim mCnt As Integer
        Dim l_ini As Boolean
        Dim cm(), tmp As String
        Dim reader As IO.StringReader

        On Error GoTo L0

        reader = New IO.StringReader(menu_dcdata)

        ' Starts at -1 because the header pass also increments, so the first menu entry lands at
        ' index 0.
        mCnt = -1

        While reader.Peek() > -1
            sLine = reader.ReadLine()
            cm = sLine.Split(",")
            If l_ini = False Then
                l_ini = True
                s_path = cm(0)
                S_ID = cm(1)
                S_PW = cm(2)
                S_DB = cm(3)
                pass_d = cm(4)
            Else
                tmp = Left(sLine, 1)
                ' For a non-admin, a line that starts with ★ becomes a blank placeholder so the
                ' later menu indexes keep their positions.
                If tmp = "★" And admin_md = False Then
                    SQL_C(mCnt) = " "
                    cmd_menu(mCnt) = "[Spare]"
                    cmd_help(mCnt) = ""
                    ' Reads and discards the entry's SQL line so the two-line pairing stays
                    ' aligned for the next entry.
                    sLine = reader.ReadLine()
                Else
                    cmd_menu(mCnt) = cm(0)
                    cmd_help(mCnt) = cm(1)


                    sLine = reader.ReadLine()
                    SQL_C(mCnt) = sLine
                End If
            End If
            mCnt = mCnt + 1
        End While

        reader.Close()
        Exit Sub
L0:
        Debug.Print("Error! menu_show")
    End Sub
    '列項目クリア
    Public Sub col_name_cl()

        Dim icnt As Integer

        On Error GoTo L0

        ' Blanks every slot so that a table with fewer columns than slots leaves trailing names
        ' empty rather than keeping those of a previously opened database; col_dread calls this
        ' before filling.
        For icnt = 0 To UBound(col_name)
            col_name(icnt) = ""
        Next icnt
        Exit Sub
L0:
        Debug.Print("Error! ")
    End Sub

    ''' <summary>
    ''' Runs one fixed operation picked by CMD_NO against its own short-lived connection. 111/112
    ''' write and read passwords, 121 sets auto_vacuum, 142 reads one TABLE1 row, 151/152 drop and
    ''' create TABLE1, 251/252 drop and create SYSTEM, and the 26x/27x/28x pairs write and read the
    ''' width, input-rule and frozen-column rows. A number not listed only opens and closes the
    ''' connection. The result is "" once the path check passes.
    ''' </summary>
    Public Function SQL_CMD1(ByVal CMD_NO As Integer, ByVal para1 As String, ByVal para2 As String, ByVal para3 As String, ByVal para4 As String)
        Dim Cmd As SQLiteCommand
        Dim SqlDataReader As SQLiteDataReader
        Dim icnt As Integer

        ' This return comes before the result is assigned, so the function yields Nothing here
        ' rather than "".
        If db_now_path = "" Then
            Exit Function
        End If

        SQL_CMD1 = ""

        Dim Conn As New SQLiteConnection
        Dim tx As SQLiteTransaction

        Conn.ConnectionString = "Version=3;Data Source=" _
             & db_now_path & ";New=False;Compress=True;"
        Try
            Conn.Open()
            Try
                Cmd = Conn.CreateCommand()

                Select Case CMD_NO

                    ' para1 is placed into the SQL text as a column name and must be a SYSTEM
                    ' column such as FD001; only para2 is bound as a parameter.
                    Case 111
                        Try
                            Cmd.CommandText =
                                "update SYSTEM set " & para1 & " = @val" & " where FD000 = 'password'"
                            Cmd.Parameters.AddWithValue("@val", para2)
                            tx = Conn.BeginTransaction()
                            Cmd.ExecuteNonQuery()
                            ' Writing FD001 updates the in-memory admin password; any other column
                            ' updates pu_password.
                            If para1 = "FD001" Then
                                ad_password = para2
                            Else
                                pu_password = para2
                            End If


                        Catch ex As Exception
                            Exact_msgc("", "エラー！", 1, False, False, Exact_mbs, 0, "", "", "", clpbn, clk)

                        Finally
                            tx.Commit()
                            Cmd.Dispose()
                        End Try

                    ' Reads FD001 and FD002 of the 'password' row and hands them to M_暗号化1.dec_ex
                    ' together with ad_password and pu_password.
                    Case 112
                        Dim FD001 As String
                        Dim FD002 As String
                        Try
                            Cmd.CommandText = "SELECT * FROM system WHERE FD000='password'"
                            tx = Conn.BeginTransaction()
                            SqlDataReader = Cmd.ExecuteReader()
                            ' Read is called once and its result is ignored. If the 'password' row
                            ' is missing, the indexing below throws and the catch shows the error
                            ' message.
                            SqlDataReader.Read()

                            FD001 = SqlDataReader(1).ToString
                            FD002 = SqlDataReader(2).ToString

                            M_暗号化1.dec_ex(ad_password, FD001)
                            M_暗号化1.dec_ex(pu_password, FD002)
                        Catch ex As Exception
                            Exact_msgc("", "エラー！", 1, False, False, Exact_mbs, 0, "", "", "", clpbn, clk)
                        Finally
                            tx.Commit()
                            SqlDataReader.Close()
                            Cmd.Dispose()
                        End Try

                    Case 121

                        Try

                            Cmd.CommandText = "pragma auto_vacuum = full"
                            tx = Conn.BeginTransaction()
                            Cmd.ExecuteNonQuery()
                            Exact_msgc("", "最適化しました。", 1, False, False, Exact_mbs, 0, "", "", "", clpbn, clk)


                        Catch ex As Exception
                            Exact_msgc("", "エラー！", 1, False, False, Exact_mbs, 0, "", "", "", clpbn, clk)
                        Finally
                            tx.Commit()
                            Cmd.Dispose()
                        End Try

                    Case 142
                        'UPDATE
                        'ssid,col1,col2・・
                        'where ssid =
                        Try

                            ' Fills LB_colxdn(0..99) from the row whose SSID equals para1; slot 0
                            ' receives SSID itself. If no row matches, the loop body never runs
                            ' and LB_colxdn keeps its previous contents.
                            Cmd.CommandText = "SELECT * FROM table1 WHERE SSID=@ssid"
                            Cmd.Parameters.AddWithValue("@ssid", para1)
                            tx = Conn.BeginTransaction()
                            SqlDataReader = Cmd.ExecuteReader()
                            icnt = 0

                            While SqlDataReader.Read
                                ' Reads 100 fields by position, so TABLE1 must have at least
                                ' max_columns+1 columns or the read throws into the catch.
                                For icnt = 0 To max_columns
                                    LB_colxdn(icnt) = SqlDataReader(icnt).ToString
                                Next icnt
                            End While
                        Catch ex As Exception
                            Exact_msgc("", "エラー！", 1, False, False, Exact_mbs, 0, "", "", "", clpbn, clk)
                        Finally
                            tx.Commit()
                            SqlDataReader.Close()
                            Cmd.Dispose()
                        End Try

                    Case 151

                        ' DefaultButton2 makes Cancel the default, so pressing Enter does not drop
                        ' the table.
                        If MsgBox("テーブルを削除します！データは全て失われます宜しいですか？", MsgBoxStyle.Question + _
                                              MsgBoxStyle.OkCancel + MsgBoxStyle.DefaultButton2, "確認") = MsgBoxResult.Ok Then
                            Try

                                Cmd.CommandText = "DROP TABLE TABLE1"
                                tx = Conn.BeginTransaction()
                                Cmd.ExecuteNonQuery()
                                ' Clears the grid's columns so none are left showing for the
                                ' dropped table.
                                Fm_main.DataGridView1.Columns.Clear()
                            Catch ex As Exception
                                Exact_msgc("", "エラー！", 1, False, False, Exact_mbs, 0, "", "", "", clpbn, clk)
                            Finally
                                tx.Commit()
                                Cmd.Dispose()
                            End Try
                            MsgBox("テーブルを削除しました。")
                        End If

                    Case 152
                        If MsgBox("テーブルを作成します！宜しいですか？", MsgBoxStyle.Question + _
                                              MsgBoxStyle.OkCancel + MsgBoxStyle.DefaultButton2, "確認") = MsgBoxResult.Ok Then

                            Try

                                ' COL_MAKE gives SSID as the auto-increment key plus untyped
                                ' FD001..FD099.
                                Cmd.CommandText = "create table TABLE1 (" & COL_MAKE() & ")"
                                tx = Conn.BeginTransaction()
                                Cmd.ExecuteNonQuery()
                                Fm_main.DataGridView1.Columns.Clear()
                            Catch ex As Exception
                                Exact_msgc("", "エラー！", 1, False, False, Exact_mbs, 0, "", "", "", clpbn, clk)
                            Finally
                                tx.Commit()
                                Cmd.Dispose()
                            End Try
                            MsgBox("テーブルを作成しました。")
                        End If


                    ' Drops SYSTEM without a confirmation prompt; callers are expected to follow
                    ' with 252.
                    Case 251
                        Try

                            Cmd.CommandText = "DROP TABLE SYSTEM"
                            tx = Conn.BeginTransaction()
                            Cmd.ExecuteNonQuery()
                            Fm_main.DataGridView1.Columns.Clear()
                        Catch ex As Exception
                            Exact_msgc("", "エラー！", 1, False, False, Exact_mbs, 0, "", "", "", clpbn, clk)
                        Finally
                            tx.Commit()
                            Cmd.Dispose()
                        End Try

                    Case 252
                        Try

                            ' Recreates SYSTEM with the same sixteen keyed rows as database_make.
                            ' The update cases 111, 261, 271 and 281 locate rows by FD000, so
                            ' these key rows must exist before anything is written.
                            Cmd.CommandText = "create table SYSTEM (" & COL_MAKE_s() & ")"
                            tx = Conn.BeginTransaction()
                            Cmd.ExecuteNonQuery()

                            Cmd.CommandText = "INSERT INTO system(FD000) VALUES('main')"
                            Cmd.ExecuteNonQuery()
                            Cmd.CommandText = "INSERT INTO system(FD000) VALUES('password')"
                            Cmd.ExecuteNonQuery()
                            Cmd.CommandText = "INSERT INTO system(FD000) VALUES('入力規則')"
                            Cmd.ExecuteNonQuery()
                            Cmd.CommandText = "INSERT INTO system(FD000) VALUES('入力規則aux')"
                            Cmd.ExecuteNonQuery()
                            Cmd.CommandText = "INSERT INTO system(FD000) VALUES('列幅設定')"
                            Cmd.ExecuteNonQuery()
                            Cmd.CommandText = "INSERT INTO system(FD000) VALUES('列固定')"
                            Cmd.ExecuteNonQuery()
                            Cmd.CommandText = "INSERT INTO system(FD000) VALUES('reserved0')"
                            Cmd.ExecuteNonQuery()
                            Cmd.CommandText = "INSERT INTO system(FD000) VALUES('reserved1')"
                            Cmd.ExecuteNonQuery()
                            Cmd.CommandText = "INSERT INTO system(FD000) VALUES('reserved2')"
                            Cmd.ExecuteNonQuery()
                            Cmd.CommandText = "INSERT INTO system(FD000) VALUES('reserved3')"
                            Cmd.ExecuteNonQuery()
                            Cmd.CommandText = "INSERT INTO system(FD000) VALUES('reserved4')"
                            Cmd.ExecuteNonQuery()
                            Cmd.CommandText = "INSERT INTO system(FD000) VALUES('reserved5')"
                            Cmd.ExecuteNonQuery()
                            Cmd.CommandText = "INSERT INTO system(FD000) VALUES('reserved6')"
                            Cmd.ExecuteNonQuery()
                            Cmd.CommandText = "INSERT INTO system(FD000) VALUES('reserved7')"
                            Cmd.ExecuteNonQuery()
                            Cmd.CommandText = "INSERT INTO system(FD000) VALUES('reserved8')"
                            Cmd.ExecuteNonQuery()
                            Cmd.CommandText = "INSERT INTO system(FD000) VALUES('reserved9')"
                            Cmd.ExecuteNonQuery()



                        Catch ex As Exception
                            Exact_msgc("", "エラー！", 1, False, False, Exact_mbs, 0, "", "", "", clpbn, clk)
                        Finally
                            tx.Commit()
                            Cmd.Dispose()
                        End Try


                    Case 261
                        Try
                            Cmd.CommandText =
                                "update SYSTEM set " & para1 & " = @val" & " where FD000 = '列幅設定'"
                            Cmd.Parameters.AddWithValue("@val", para2)
                            tx = Conn.BeginTransaction()
                            Cmd.ExecuteNonQuery()

                        Catch ex As Exception
                            Exact_msgc("", "エラー！", 1, False, False, Exact_mbs, 0, "", "", "", clpbn, clk)
                        Finally
                            tx.Commit()
                            Cmd.Dispose()
                        End Try

                    Case 262
                        Try

                            ' Column FDnnn of the '列幅設定' row lands in width_d(n), which is matched
                            ' with grid column n by column_width_ex. Slot 0 receives the row's key
                            ' text from FD000.
                            Cmd.CommandText = "SELECT * FROM system WHERE FD000='列幅設定'"

                            tx = Conn.BeginTransaction()
                            SqlDataReader = Cmd.ExecuteReader()

                            While SqlDataReader.Read
                                For icnt = 0 To max_columns
                                    width_d(icnt) = SqlDataReader(icnt).ToString
                                Next icnt
                            End While
                        Catch ex As Exception
                        Finally
                            tx.Commit()
                            SqlDataReader.Close()
                            Cmd.Dispose()
                        End Try

                    Case 271
                        Try
                            Cmd.CommandText =
                                "update SYSTEM set " & para1 & " = @val" & " where FD000 = '入力規則'"
                            Cmd.Parameters.AddWithValue("@val", para2)
                            tx = Conn.BeginTransaction()
                            Cmd.ExecuteNonQuery()

                        Catch ex As Exception
                            Exact_msgc("", "エラー！", 1, False, False, Exact_mbs, 0, "", "", "", clpbn, clk)
                        Finally
                            tx.Commit()
                            Cmd.Dispose()
                        End Try

                    Case 272
                        Try

                            ' Loads the '入力規則' row into nkisoku_d by position, with the same slot
                            ' mapping as width_d. Errors here are also dropped silently.
                            Cmd.CommandText = "SELECT * FROM system WHERE FD000='入力規則'"

                            tx = Conn.BeginTransaction()
                            SqlDataReader = Cmd.ExecuteReader()

                            While SqlDataReader.Read
                                For icnt = 0 To max_columns
                                    nkisoku_d(icnt) = SqlDataReader(icnt).ToString
                                Next icnt
                            End While
                        Catch ex As Exception
                        Finally
                            tx.Commit()
                            SqlDataReader.Close()
                            Cmd.Dispose()
                        End Try

                    Case 281
                        Try
                            Cmd.CommandText =
                                "update SYSTEM set " & para1 & " = @val" & " where FD000 = '列固定'"
                            Cmd.Parameters.AddWithValue("@val", para2)
                            tx = Conn.BeginTransaction()
                            Cmd.ExecuteNonQuery()
                        Catch ex As Exception
                            Exact_msgc("", "エラー！", 1, False, False, Exact_mbs, 0, "", "", "", clpbn, clk)
                        Finally
                            tx.Commit()
                            Cmd.Dispose()
                        End Try

                    Case 282

                        Try

                            Cmd.CommandText = "SELECT * FROM system WHERE FD000='列固定'"
                            tx = Conn.BeginTransaction()
                            SqlDataReader = Cmd.ExecuteReader()

                            Dim tmp As String
                            While SqlDataReader.Read
                                ' Only FD001 of the '列固定' row is used, and with several matching
                                ' rows the last one read wins.
                                tmp = SqlDataReader(1).ToString

                            End While
                            ' An empty value leaves retu_kotein as it was. Non-numeric text makes
                            ' Integer.Parse throw, which shows the error message.
                            If tmp <> "" Then
                                retu_kotein = Integer.Parse(tmp)
                            End If

                        Catch ex As Exception
                            Exact_msgc("", "エラー！", 1, False, False, Exact_mbs, 0, "", "", "", clpbn, clk)
                        Finally
                            tx.Commit()
                            SqlDataReader.Close()
                            Cmd.Dispose()
                        End Try


                End Select

            Catch ex As Exception
                Exact_msgc("", "エラー！", 1, False, False, Exact_mbs, 0, "", "", "", clpbn, clk)
            Finally
                ' The connection is closed and disposed in Finally, whichever case ran.
                Conn.Close()
                Conn.Dispose()
            End Try
        Catch ex As Exception
        End Try


    End Function

    ''' <summary>
    ''' Creates a new database file with SYSTEM (sixteen key rows) and TABLE1 in a single
    ''' transaction. An existing file only triggers a message and returns True without being
    ''' touched. Declining either prompt, for creating the folder or for creating the database,
    ''' returns with the result unset. True is set only after both CREATE TABLE statements and all
    ''' the inserts have run.
    ''' </summary>
    Public Function database_make(ByVal db_path As String)
        Dim Cmd As SQLiteCommand
        Dim db_ini_path1 As String
        Dim Conn As SQLiteConnection
        Dim TX As SQLiteTransaction
        Dim MSG As String

        If System.IO.File.Exists(db_path) = True Then
            MsgBox("既に　" & db_path & "　は存在します。")
            database_make = True
            Exit Function
        End If

        'フォルダがなければ作成する
        db_ini_path1 = System.IO.Path.GetDirectoryName(db_path)

        ' The empty Then branch lets an existing folder fall through to the creation prompt.
        If System.IO.Directory.Exists(db_ini_path1) = True Then

        Else
            If MsgBox("フォルダがありません。作成しますか？", MsgBoxStyle.Question + _
                MsgBoxStyle.OkCancel + MsgBoxStyle.DefaultButton2, "確認") = MsgBoxResult.Cancel Then
                Exit Function
            End If

            System.IO.Directory.CreateDirectory(db_ini_path1)
        End If


        MSG = "新しいデータベース　" & db_path & "　を作成します。" & Environment.NewLine & _
         "よろしいですか？"

        If MsgBox(MSG, MsgBoxStyle.Question + _
                              MsgBoxStyle.OkCancel + MsgBoxStyle.DefaultButton2, "確認") = MsgBoxResult.Cancel Then
            Exit Function
        End If


        ' System.Data.SQLite creates the file when Open is called on a path that does not exist
        ' yet.
        Conn = New SQLiteConnection

        Conn.ConnectionString = "Version=3;Data Source=" _
             & db_path & ";New=False;Compress=True;"
        Try
            Conn.Open()
            Try
                Cmd = Conn.CreateCommand()
                Cmd.CommandText = "create table SYSTEM (" & COL_MAKE_s() & ")"

                TX = Conn.BeginTransaction()
                Cmd.ExecuteNonQuery()


                ' Only the FD000 key is set. The other columns stay NULL until the SQL_CMD1 update
                ' cases fill them.
                Cmd.CommandText = "INSERT INTO system(FD000) VALUES('main')"
                Cmd.ExecuteNonQuery()
                Cmd.CommandText = "INSERT INTO system(FD000) VALUES('password')"
                Cmd.ExecuteNonQuery()
                Cmd.CommandText = "INSERT INTO system(FD000) VALUES('入力規則')"
                Cmd.ExecuteNonQuery()
                Cmd.CommandText = "INSERT INTO system(FD000) VALUES('入力規則aux')"
                Cmd.ExecuteNonQuery()
                Cmd.CommandText = "INSERT INTO system(FD000) VALUES('列幅設定')"
                Cmd.ExecuteNonQuery()
                Cmd.CommandText = "INSERT INTO system(FD000) VALUES('列固定')"
                Cmd.ExecuteNonQuery()
                Cmd.CommandText = "INSERT INTO system(FD000) VALUES('reserved0')"
                Cmd.ExecuteNonQuery()
                Cmd.CommandText = "INSERT INTO system(FD000) VALUES('reserved1')"
                Cmd.ExecuteNonQuery()
                Cmd.CommandText = "INSERT INTO system(FD000) VALUES('reserved2')"
                Cmd.ExecuteNonQuery()
                Cmd.CommandText = "INSERT INTO system(FD000) VALUES('reserved3')"
                Cmd.ExecuteNonQuery()
                Cmd.CommandText = "INSERT INTO system(FD000) VALUES('reserved4')"
                Cmd.ExecuteNonQuery()
                Cmd.CommandText = "INSERT INTO system(FD000) VALUES('reserved5')"
                Cmd.ExecuteNonQuery()
                Cmd.CommandText = "INSERT INTO system(FD000) VALUES('reserved6')"
                Cmd.ExecuteNonQuery()
                Cmd.CommandText = "INSERT INTO system(FD000) VALUES('reserved7')"
                Cmd.ExecuteNonQuery()
                Cmd.CommandText = "INSERT INTO system(FD000) VALUES('reserved8')"
                Cmd.ExecuteNonQuery()
                Cmd.CommandText = "INSERT INTO system(FD000) VALUES('reserved9')"
                Cmd.ExecuteNonQuery()

                ' TABLE1 is created on the same command and inside the same transaction as SYSTEM.
                Cmd.CommandText = "create table TABLE1 (" & COL_MAKE() & ")"

                'コマンドを実行（データベース作成）
                Cmd.ExecuteNonQuery()
                database_make = True
                Exact_msgc("", "データベースを作成しました。", 1, False, False, Exact_mbs, 0, "", "", "", clpbn, clk)
            Catch ex As Exception
            Finally
                TX.Commit()
                Cmd.Dispose()
                Conn.Close()
                Conn.Dispose()
            End Try
        Catch ex As Exception

        End Try


    End Function
    ''' <summary>
    ''' Builds the TABLE1 column list "SSID INTEGER PRIMARY KEY AUTOINCREMENT NOT
    ''' NULL,FD001,...,FD099". The names are zero-padded to three digits, so 7 becomes FD007.
    ''' </summary>
    Public Function COL_MAKE()
        Dim ics As Integer
        Dim sx As String

        On Error GoTo L0

        COL_MAKE = "SSID INTEGER PRIMARY KEY AUTOINCREMENT NOT NULL,"

        For ics = 1 To max_columns - 1
            sx = ics.ToString
            COL_MAKE = COL_MAKE & "FD" & sx.PadLeft(3, "0"c) & ","
        Next ics

        ' When the For loop ends, ics is one past its limit, max_columns = 99, which gives the
        ' final "FD099" without a trailing comma.
        sx = ics.ToString
        COL_MAKE = COL_MAKE & "FD" & sx.PadLeft(3, "0"c)

        Exit Function
L0:
        Debug.Print("Error! ")
    End Function

    ''' <summary>
    ''' Builds "FD000,FD001,...,FD099" for SYSTEM, with no key column; FD000 holds the row key text
    ''' used in the WHERE clauses.
    ''' </summary>
    Public Function COL_MAKE_s()
        Dim ics As Integer
        Dim sx As String

        On Error GoTo L0

        COL_MAKE_s = ""

        For ics = 0 To max_columns - 1
            sx = ics.ToString
            COL_MAKE_s = COL_MAKE_s & "FD" & sx.PadLeft(3, "0"c) & ","
        Next ics

        sx = ics.ToString
        COL_MAKE_s = COL_MAKE_s & "FD" & sx.PadLeft(3, "0"c)

        Exit Function
L0:
        Debug.Print("Error! ")
    End Function

    ''' <summary>
    ''' Lists the current TABLE1 names from col_name, each quoted. With ex_m True, SSID gets its key
    ''' definition so the text can be used in CREATE TABLE; with False, it is a plain column list
    ''' for INSERT or SELECT. Example: col_name(1)="price" gives "SSID,\"price\",..." when ex_m is
    ''' False.
    ''' </summary>
    Public Function COL_MAKE_re(ByVal ex_m As Boolean)
        Dim ics As Integer

        On Error GoTo L0

        If ex_m = True Then     '一時表用
            COL_MAKE_re = "SSID INTEGER PRIMARY KEY AUTOINCREMENT NOT NULL,"
        Else
            COL_MAKE_re = "SSID,"
        End If

        For ics = 1 To max_columns - 1
            COL_MAKE_re = COL_MAKE_re & quote_ident(col_name(ics)) & ","
        Next ics

        COL_MAKE_re = COL_MAKE_re & quote_ident(col_name(ics))

        Exit Function
L0:
        Debug.Print("Error! ")
    End Function
    ''' <summary>
    ''' Same as COL_MAKE_re but takes the target names from col_name_tmp; col_edit uses it for the
    ''' new table's definition and its INSERT column list.
    ''' </summary>
    Public Function COL_MAKE_ret(ByVal ex_m As Boolean)
        Dim ics As Integer

        On Error GoTo L0

        If ex_m = True Then     '一時表用
            COL_MAKE_ret = "SSID INTEGER PRIMARY KEY AUTOINCREMENT NOT NULL,"
        Else
            COL_MAKE_ret = "SSID,"
        End If

        For ics = 1 To max_columns - 1
            COL_MAKE_ret = COL_MAKE_ret & quote_ident(col_name_tmp(ics)) & ","
        Next ics

        COL_MAKE_ret = COL_MAKE_ret & quote_ident(col_name_tmp(ics))

        Exit Function
L0:
        Debug.Print("Error! ")
    End Function

    ''' <summary>
    ''' Wraps a name in double quotes and doubles any embedded quote, so a"b becomes "a""b", which
    ''' is how SQLite quotes an identifier.
    ''' </summary>
    Private Function quote_ident(ByVal name As String) As String
        Return ChrW(34) & Replace(name, ChrW(34), ChrW(34) & ChrW(34)) & ChrW(34)
    End Function

    ''' <summary>
    ''' Builds the VALUES list for inserting LB_colxd into TABLE1. The leading NULL goes to SSID, so
    ''' SQLite assigns the next key, and slot 0 is never read. A slot equal to " " becomes NULL.
    ''' Other values are single-quoted with apostrophes doubled, so O'Neil becomes 'O''Neil'. An
    ''' empty string "" is not treated as blank and is stored as ''.
    ''' </summary>
    Public Function rec_add()
        Dim icnt As Integer
        Dim tmp As String

        On Error GoTo L0

        rec_add = "NULL,"

        For icnt = 1 To max_columns - 1
            If LB_colxd(icnt) = " " Then
                tmp = "NULL"
            Else
                tmp = "'" & Replace(LB_colxd(icnt), "'", "''") & "'"
            End If
            rec_add = rec_add & tmp & ","
        Next icnt

        If LB_colxd(icnt) = " " Then
            tmp = "NULL"
        Else
            tmp = "'" & Replace(LB_colxd(icnt), "'", "''") & "'"
        End If
        rec_add = rec_add & tmp

        Debug.Print("rec_add***")
        Debug.Print(rec_add)

        Exit Function
L0:
        Debug.Print("Error! ")
    End Function

    ''' <summary>
    ''' Same shape as rec_add but reads tmp_inport, where the empty string rather than " " is the
    ''' marker for NULL.
    ''' </summary>
    Public Function rec_addi() As String
        Dim icnt As Integer
        Dim tmp As String

        On Error GoTo L0

        tmp = ""

        rec_addi = "NULL,"

        For icnt = 1 To max_columns - 1
            If tmp_inport(icnt) = "" Then
                tmp = "NULL"
            Else
                tmp = "'" & Replace(tmp_inport(icnt), "'", "''") & "'"
            End If
            rec_addi = rec_addi & tmp & ","
        Next icnt

        If tmp_inport(icnt) = "" Then
            tmp = "NULL"
        Else
            tmp = "'" & Replace(tmp_inport(icnt), "'", "''") & "'"
        End If

        rec_addi = rec_addi & tmp

        Debug.Print("rec_addi***" & rec_addi)
        Exit Function
L0:
        Debug.Print("Error! ")
    End Function


    ''' <summary>
    ''' Builds the SET list for UPDATE, "\"name\"='value',..." for columns 1..99, pairing
    ''' col_name(n) with LB_colxd(n). SSID is excluded, and col_name must match the table's current
    ''' names.
    ''' </summary>
    Public Function data_edit_code()

        Dim icnt As Integer
        Dim tmp As String

        On Error GoTo L0

        data_edit_code = ""

        For icnt = 1 To max_columns - 1
            If LB_colxd(icnt) = " " Then
                tmp = "NULL"
            Else
                tmp = "'" & Replace(LB_colxd(icnt), "'", "''") & "'"
            End If
            data_edit_code = data_edit_code & quote_ident(col_name(icnt)) & "=" & tmp & ","
        Next icnt

        If LB_colxd(icnt) = " " Then
            tmp = "NULL"
        Else
            tmp = "'" & Replace(LB_colxd(icnt), "'", "''") & "'"
        End If

        data_edit_code = data_edit_code & quote_ident(col_name(icnt)) & "=" & tmp
        Exit Function
L0:
        Debug.Print("Error! ")
    End Function

    ''' <summary>
    ''' Returns True as soon as any slot from di to max_columns holds something other than " ".
    ''' Example: with di=5 and only slot 7 filled, the result is True. It returns False when all
    ''' those slots are " ". An empty string counts as filled.
    ''' </summary>
    Public Function endd_chk(ByVal di As Integer)
        Dim i As Integer

        On Error GoTo L0

        endd_chk = False

        For i = di To max_columns
            If LB_colxd(i) <> " " Then
                endd_chk = True
                Exit Function
            End If
        Next i
        Exit Function
L0:
        Debug.Print("Error! ")
    End Function

    Public Sub col_dread()
        Dim Cmd As SQLiteCommand
        Dim SqlDataReader As SQLiteDataReader
        Dim Conn As SQLiteConnection
        Dim icnt As Integer
        Dim tx As SQLiteTransaction

        If db_now_path = "" Then
            Exit Sub
        End If

        Conn = New SQLiteConnection

        If Not System.IO.File.Exists(db_now_path) Then
            Exit Sub
        End If

        Conn.ConnectionString = "Version=3;Data Source=" _
             & db_now_path & ";New=False;Compress=True;"
        Try
            Conn.Open()
            Try
                Cmd = Conn.CreateCommand()
                Cmd.CommandText = "PRAGMA table_info(table1)"
                tx = Conn.BeginTransaction()
                SqlDataReader = Cmd.ExecuteReader()
                col_name_cl()
                icnt = 0

                While SqlDataReader.Read
                    col_name(icnt) = SqlDataReader.GetString(1)
                    icnt = icnt + 1
                End While

            Catch ex As Exception

            Finally
                tx.Commit()
                SqlDataReader.Close()
                Cmd.Dispose()
                Conn.Close()
                Conn.Dispose()
            End Try
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Example: "aあ" is 2 characters but 3 bytes in Shift_JIS, so the result is True; "ab" gives 2
    ''' and 2, so False.
    ''' </summary>
    Public Function IsZenkaku(ByVal Value As String) As Boolean
        Dim ret As Integer

        On Error GoTo L0

        '文字列のバイト数を取得する
        ret = System.Text.Encoding.GetEncoding( _
        "Shift_JIS").GetByteCount(Value)
        '文字数（Len）とバイト数（ret）が <> なら全角
        Return (Len(Value) <> ret)

        Exit Function
L0:
        Debug.Print("Error! ")
    End Function

    ''' <summary>
    ''' Inserts the current LB_colxd row as a new TABLE1 record in its own transaction and returns
    ''' True only after the commit. It proceeds only if BeginT_ori(True) returns True, and
    ''' TransactC_ori runs in Finally on both the success and failure paths.
    ''' </summary>
    Public Function record_add()
        Dim Cmd As SQLiteCommand
        Dim Conn As SQLiteConnection
        Dim tx As SQLiteTransaction

        If db_now_path = "" Then
            Exit Function
        End If
        Conn = New SQLiteConnection


        Conn.ConnectionString = "Version=3;Data Source=" _
             & db_now_path & ";New=False;Compress=True;"

        If Not BeginT_ori(True) Then
            Exit Function
        End If
        Try
            Conn.Open()
            Try
                Cmd = Conn.CreateCommand()
                Cmd.CommandText = "insert into TABLE1 values(" & rec_add() & ")"
                tx = Conn.BeginTransaction()
                Cmd.ExecuteNonQuery()
                tx.Commit()
                record_add = True
            Catch ex As Exception
                If tx IsNot Nothing Then tx.Rollback()
                Exact_msgc("", "エラー！" & Environment.NewLine & ex.Message, 1, False, False, Exact_mbs, 0, "", "", "", clpbn, clk)
            Finally
                TransactC_ori()
                Cmd.Dispose()
                Conn.Close()
                Conn.Dispose()
            End Try
        Catch ex As Exception
        End Try

    End Function
    ''' <summary>
    ''' Writes LB_colxd back over the TABLE1 row whose SSID equals LB_colxd(0), using data_edit_code
    ''' for every column from 1 to 99. A failure rolls back and shows the exception text.
    ''' </summary>
    Public Sub data_edit_ex()

        Dim Cmd As SQLiteCommand
        Dim Conn As SQLiteConnection
        Dim tx As SQLiteTransaction

        If db_now_path = "" Then
            Exit Sub
        End If
        Conn = New SQLiteConnection

        Conn.ConnectionString = "Version=3;Data Source=" _
             & db_now_path & ";New=False;Compress=True;"
        Try
            Conn.Open()
            Try
                Cmd = Conn.CreateCommand()
                Cmd.CommandText = "UPDATE TABLE1 set " & data_edit_code() _
                                  & " where SSID=@ssid"
                Cmd.Parameters.AddWithValue("@ssid", LB_colxd(0))
                tx = Conn.BeginTransaction()
                Cmd.ExecuteNonQuery()
                tx.Commit()
                Exact_msgc("", "編集実行しました。", 1, False, False, Exact_mbs, 0, "", "", "", clpbn, clk)
            Catch ex As Exception
                If tx IsNot Nothing Then tx.Rollback()
                Exact_msgc("", "エラー！" & Environment.NewLine & ex.Message, 1, False, False, Exact_mbs, 0, "", "", "", clpbn, clk)
            Finally
                Cmd.Dispose()
                Conn.Close()
                Conn.Dispose()
            End Try
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Imports the rows read into csvRecords. The steps are: back up the database file, optionally
    ''' rename the columns from the header row, insert every data row in one transaction and commit,
    ''' then offer to open the backup folder. The form checkboxes pick whether row 0 is skipped
    ''' (CB_frow), whether CSV field 0 is the SSID position (CB_frowc) and whether the header row
    ''' renames the columns (CB_coli).
    ''' </summary>
    Public Sub inport_ex()
        Dim Cmd As SQLiteCommand
        Dim Conn As SQLiteConnection
        Dim tx As SQLiteTransaction
        Dim ix, idx, idcn As Integer
        Dim Sql_N, tmp As String
        Dim tmpc As String
        Dim ix_col, ix_colstart, ix_coli As Integer

        If db_now_path = "" Then
            Exit Sub
        End If

        csvRecords.Clear()
        csv_read()

        ' The backup runs before any schema or data change; if it fails, nothing is imported.
        If cchk_fbackup(False) = False Then Exit Sub

        '列の内容をチェック
        If F_inportvb.CB_coli.Checked Then
            If ip_col_chk() = False Then
                Exit Sub
            End If

            ' Maps header fields onto table slots. With CB_frowc checked, CSV field n names slot
            ' n. Unchecked, slot n takes field n-1, so field 0 names column 1 and slot 0 keeps its
            ' previous col_name_tmp value. Slots past the header's width keep the current names.
            For ix = 0 To max_columns
                If F_inportvb.CB_frowc.Checked Then
                    ix_col = ix
                Else
                    ix_col = ix - 1
                End If
                If ix_col <= csvRecords(0).Length - 1 Then

                    If F_inportvb.CB_frowc.Checked = False And ix = 0 Then

                    Else
                        col_name_tmp(ix) = csvRecords(0)(ix_col).Replace("'", "''")
                    End If

                Else
                    col_name_tmp(ix) = col_name(ix)
                End If

            Next ix
            ' cc_mode True skips the interactive rename prompts and rebuilds TABLE1 with the names
            ' just placed in col_name_tmp.
            col_edit(True)
        End If


        Conn = New SQLiteConnection

        ' With CB_frow checked, row 0 is taken as a header and not inserted.
        If F_inportvb.CB_frow.Checked = True Then
            ix_colstart = 1
        Else
            ix_colstart = 0
        End If

        ' Checked uses CSV fields 1..99 and skips field 0; unchecked uses fields 0..98. Either way
        ' 99 values follow the leading NULL, giving the 100 values TABLE1 expects. Example:
        ' unchecked gives idcn=98, which is fields 0..98.
        If F_inportvb.CB_frowc.Checked Then
            ix_coli = 1
            idcn = max_columns
        Else
            ix_coli = 0
            idcn = max_columns - 1
        End If

        Conn.ConnectionString = "Version=3;Data Source=" _
             & db_now_path & ";New=False;Compress=True;"

        Try
            Conn.Open()
            Try
                tx = Conn.BeginTransaction()

                Cmd = Conn.CreateCommand()


                F_inportvb.T_inportd.Text = ""
                For idx = ix_colstart To csvRecords.Count - 1

                    Sql_N = "NULL,"

                    For ix = ix_coli To idcn
                        ' The width test uses the header row. Fields beyond it become null, while
                        ' a data row shorter than the header throws an index error, which rolls
                        ' back the whole import.
                        If ix <= csvRecords(0).length - 1 Then
                            tmp = csvRecords(idx)(ix)
                            ' An empty field becomes SQL NULL rather than an empty string.
                            If tmp = "" Then
                                tmpc = "null"
                            Else
                                tmpc = "'" & csvRecords(idx)(ix).Replace("'", "''") & "'"
                            End If

                        Else
                            tmpc = "null"
                        End If


                        If ix = idcn Then
                            Sql_N = Sql_N & tmpc
                        Else
                            Sql_N = Sql_N & tmpc & ","
                        End If
                    Next ix

                    Cmd.CommandText = "insert into TABLE1 values(" & Sql_N & ")"
                    Cmd.ExecuteNonQuery()
                    ' Shows the 1-based row number; Refresh repaints the form while the loop keeps
                    ' the UI thread busy.
                    F_inportvb.L_row_count.Text = (idx + 1)
                    F_inportvb.Refresh()
                Next idx
                ' All rows are committed together, so the import is kept whole or not at all.
                tx.Commit()
                inp_end = True
                tmpc = "インポートしました。" & Environment.NewLine & _
                       "インポートする前の状態に戻すには、バックアップしたファイルを手操作でもどして下さい。" & Environment.NewLine & _
                       "バックアップファイルを表示しますか？"

                Exact_msgc("", tmpc, 1, False, False, Exact_mbs, 0, "", "", "", clpbn, clk)
                ' When Exact_msg is 1 after the prompt, backup_fo opens the backup folder.
                If Exact_msg = 1 Then
                    backup_fo()
                End If
                Exit Sub
            Catch ex As Exception
                ' The rows inserted before the error are undone: nothing of this import is kept.
                If tx IsNot Nothing Then tx.Rollback()
                Exact_msgc("", "エラー！" & Environment.NewLine & ex.Message, 1, False, False, Exact_mbs, 0, "", "", "", clpbn, clk)
            Finally
                Cmd.Dispose()
            End Try
        Catch ex As Exception

        Finally
            Conn.Close()
            Conn.Dispose()
        End Try

        ' Reached only on a failed import, since a successful one returns from inside the Try.
        Debug.Print("Error! ")
    End Sub
    ''' <summary>
    ''' Checks the header row in place. An empty name becomes FD plus its 1-based position, so a
    ''' blank field 2 becomes FD003; the user is asked once and a refusal returns False. Then every
    ''' name must be unique and, when CB_coli is checked, pass COLUM_NAME_CHK. Names filled this way
    ''' stay in csvRecords(0) for the mapping in inport_ex.
    ''' </summary>
    Public Function ip_col_chk()
        Dim ix, idx As Integer
        Dim msgc As String
        Dim chk_yn As Boolean

        ip_col_chk = True
        For ix = 0 To csvRecords(0).Length - 1

            If csvRecords(0)(ix) = "" Then
                If chk_yn = False Then
                    msgc = "列名が空であるところは、規定名称" & Environment.NewLine & "[FD***]で埋めます。"
                    Exact_msgc("", msgc, 2, False, False, Exact_mbs, 0, "", "", "", clpbn, clk)
                    If clpbn = 1 Then
                        chk_yn = True
                    Else
                        Return False
                    End If
                End If
                csvRecords(0)(ix) = "FD" & (ix + 1).ToString.PadLeft(3, "0"c)
                ' Marks the prompt as already answered so later blank fields are filled without
                ' asking again.
                chk_yn = True
            End If

            ' Compares each name with every other, which also catches a generated FDnnn that
            ' clashes with an existing header name.
            For idx = 0 To csvRecords(0).Length - 1
                If csvRecords(0)(ix) = csvRecords(0)(idx) And ix <> idx Then
                    MsgBox("エラー！" & Environment.NewLine & "列の内容がダブっています。")
                    Return False
                End If
            Next idx

            If F_inportvb.CB_coli.Checked Then
                If COLUM_NAME_CHK(csvRecords(0)(ix), False) = False Then
                    msgc = "エラー！" & Environment.NewLine & _
                    COLUMN_NAME & Environment.NewLine & Environment.NewLine & _
                    "「見出しをインポートします。」のチェックを外してインポートするか、見出しを修正して下さい。"
                    MsgBox(msgc)
                    Return False
                End If
            End If
        Next ix

    End Function
    ''' <summary>
    ''' Converts text to Double, and any conversion error gives 0. Example: "abc" returns 0, and so
    ''' does "" because CDbl throws on it.
    ''' </summary>
    Public Function suti_c(ByVal str_d As String)
        On Error GoTo L0


        suti_c = 0
        suti_c = CDbl(str_d)

        Exit Function
L0:
        Debug.Print("Error! ")
        suti_c = 0
    End Function

    ''' <summary>
    ''' Copies the database to &lt;folder&gt;\&lt;name&gt;_bak\&lt;name&gt;_yyyyMMddHHmmss.db. For
    ''' C:\data\sales.db that is C:\data\sales_bak\sales_&lt;timestamp&gt;.db, and a second copy
    ''' made within the same second overwrites the first. The _bak folder must already exist, which
    ''' cc_fchk ensures. The function returns True after copying and pruning with tmp_fchk; a copy
    ''' failure goes to L0 and returns False.
    ''' </summary>
    Public Function cchk_fbackup(ByVal msg_f As Boolean)
        Dim msgc, fph, bak_fph As String

        On Error GoTo L0

        cchk_fbackup = False

        If Not System.IO.File.Exists(db_now_path) Then
            Exact_msgc("", "バックアップ元の、【" & db_now_path & "】がありません。", 1, False, False, Exact_mbs, 0, "", "", "", clpbn, clk)
            Exit Function
        End If

        msgc = Path.GetFileNameWithoutExtension(db_now_path)

        fph = Path.GetDirectoryName(db_now_path)

        ' backup file
        bak_fph = fph & "\" & dbback_fn() & "\" & msgc & "_" & Now.ToString("yyyyMMddHHmmss") & ".db"

        System.IO.File.Copy(db_now_path, bak_fph, True)

        ' Keeps the backup folder from growing past 30 files, removing at most one file per call.
        tmp_fchk()

        If msg_f Then
            msgc = db_now_path & Environment.NewLine & bak_fph & "　バックアップしました。"
            Exact_msgc("", msgc, 1, False, False, Exact_mbs, 0, "", "", "", clpbn, clk)
        End If

        Return True

        Exit Function
L0:
        Debug.Print("Error! ")
        MsgBox("エラー！　バックアップエラーしました。" & Environment.NewLine & _
        db_now_path & Environment.NewLine & bak_fph & "　バックアップしました。")

        cchk_fbackup = False
    End Function

    ''' <summary>
    ''' Creates the &lt;name&gt;_bak folder next to the database if it is missing, so that
    ''' cchk_fbackup's copy has a target.
    ''' </summary>
    Public Sub cc_fchk()
        Dim cc_fph As String

        On Error GoTo L0

        If db_now_path = "" Then
            Exit Sub
        End If

        cc_fph = Path.GetDirectoryName(db_now_path)

        If cc_fph = "" Then
            Exit Sub
        End If
        If Not System.IO.Directory.Exists(cc_fph & "\" & dbback_fn()) Then

            System.IO.Directory.CreateDirectory(cc_fph & "\" & dbback_fn())
        End If


        Exit Sub
L0:
        Debug.Print("Error! cc_fchk")
    End Sub

    Public Function dbback_fn()
        On Error GoTo L0

        dbback_fn = Path.GetFileNameWithoutExtension(db_now_path) & "_bak"

        Exit Function
L0:
        Debug.Print("Error! ")
        dbback_fn = ""
    End Function

    ''' <summary>
    ''' Enables or disables every control on Fm_main, nested ones included, except the one named
    ''' DataGridView1. GetAllControls_ex2 below does the same for all controls, the grid included.
    ''' </summary>
    Public Sub GetAllControls_ex1(ByVal ex_f As Boolean)

        On Error GoTo L0

        Dim controls As Control() = GetAllControls(Fm_main)

        For Each c As Control In controls
            If c.Name <> "DataGridView1" Then
                If ex_f Then
                    c.Enabled = True
                Else
                    c.Enabled = False
                End If
            End If
        Next
        Exit Sub
L0:
        Debug.Print("Error! ")
    End Sub
    Public Sub GetAllControls_ex2(ByVal ex_f As Boolean)

        On Error GoTo L0

        Dim controls As Control() = GetAllControls(Fm_main)

        For Each c As Control In controls
            If ex_f Then
                c.Enabled = True
            Else
                c.Enabled = False
            End If
        Next
        Exit Sub
L0:
        Debug.Print("Error! ")
    End Sub

    ''' <summary>
    ''' Walks the control tree depth-first, adding each control before its own children, so the
    ''' result lists every descendant of top, not just its direct children.
    ''' </summary>
    Public Function GetAllControls(ByVal top As Control) As Control()
        Dim controls As New System.Collections.ArrayList()

        On Error GoTo L0

        For Each c As Control In top.Controls
            controls.Add(c)
            ' c の下位コントロールを再帰的に取得、追加する
            controls.AddRange(GetAllControls(c))
        Next
        Return DirectCast(controls.ToArray(GetType(Control)), Control())
        Exit Function
L0:
        Debug.Print("Error! ")
    End Function
    ''' <summary>
    ''' Rebuilds TABLE1 under the names in col_name_tmp. With cc_mode False, it first runs an
    ''' interactive rename of the selected column: copy the names, refuse SSID, prompt for the new
    ''' name, validate it, confirm, back up, then set the new name. With cc_mode True, the caller
    ''' has already filled col_name_tmp. The rebuild renames TABLE1 to TABLE1_tmp, creates the new
    ''' TABLE1, copies the data, drops the copy, then runs VACUUM and reloads the list.
    ''' </summary>
    Public Sub col_edit(ByVal cc_mode As Boolean)
        Dim col_cmd, tmp, tmp1 As String
        Dim rdk As Boolean


        On Error GoTo L1

        If db_now_path = "" Then
            Exit Sub
        End If

        If cc_mode = False Then
            col_cop()

            If Fm_main.LB_col.Text = "SSID" Then
                MsgBox("この列名は固定です。編集出来ません。")
                Exit Sub
            End If

            tmp1 = exact_inputbox("列名編集", LB_col_sna, 1, rdk)

            ' An empty answer from the input box ends the rename with nothing changed.
            If tmp1 = "" Then
                Exit Sub
            End If

            If col_nch_ch(LB_col_sna, tmp1) = False Then
                Exit Sub
            End If

            tmp = "【" & LB_col_sna & "】　を　【" & tmp1 & "】　に入れ替えます。"

            If MsgBox(tmp, MsgBoxStyle.Question + MsgBoxStyle.OkCancel + MsgBoxStyle.DefaultButton2, "確認") = MsgBoxResult.Cancel Then
                Exit Sub
            End If

            If cchk_fbackup(False) = False Then Exit Sub

            col_name_tmp(LB_col_sn) = tmp1
        End If

        ' The table rebuild runs only when BeginT_ori(True) returns True.
        If BeginT_ori(True) = False Then
            Exit Sub
        End If

        col_cmd = "ALTER TABLE TABLE1 RENAME TO TABLE1_tmp"
        If sqlc_ex(col_cmd) = False Then Exit Sub
        col_cmd = "CREATE TABLE TABLE1 (" & COL_MAKE_ret(True) & ")"
        ' If the new table cannot be created, the old table is renamed back so TABLE1 still
        ' exists.
        If sqlc_ex(col_cmd) = False Then
            col_cmd = "ALTER TABLE TABLE1_tmp RENAME TO TABLE1"
            sqlc_ex(col_cmd)
            Exit Sub
        End If

        ' The copy is by position: new name n receives the data of old name n. Renaming a column
        ' therefore keeps its data and moves nothing.
        col_cmd = "INSERT INTO TABLE1(" & COL_MAKE_ret(False) & ") SELECT " & COL_MAKE_re(False) & " FROM TABLE1_tmp"
        If sqlc_ex(col_cmd) = False Then
            col_cmd = "ALTER TABLE TABLE1_tmp RENAME TO TABLE1"
            sqlc_ex(col_cmd)
            Exit Sub
        End If
        col_cmd = "DROP TABLE TABLE1_tmp"
        sqlc_ex(col_cmd)

        ' From here on an error goes to L0, whose message points to the _bak folder for restoring
        ' the pre-change copy.
        On Error GoTo L0
        col_cmd = "VACUUM"
        sqlc_ex(col_cmd)
        ' Rereads the names from the database so that col_name and the column list reflect the new
        ' schema.
        colom_lbput()
        TransactC_ori()


        tmp = "列名を変更しました。" & Environment.NewLine & Environment.NewLine & _
              "編集を確認するには、このフォームを表示したまま、メインフォームのメニュー【操作　→　先頭10件表示】等の操作を行う事で可能です。"

        Exact_msgc("", tmp, 1, False, False, Exact_mbs, 0, "", "", "", clpbn, clk)

        ' Reruns the main form's search so the grid picks up the renamed columns.
        Fm_main.sub_serch()

        Exit Sub
L0:
        TransactC_ori()
        MsgBox("エラー！　データベース最適化中エラーが発生しました。" & Environment.NewLine & _
        "データベースが壊れていないかを確認して下さい。" & Environment.NewLine & _
        "壊れている場合、処理実行前のデータが保管されていますので、コピーして名前を戻し、復元して下さい。" _
        & Environment.NewLine & db_now_path & "\" & dbback_fn())

        Exit Sub
L1:
        TransactC_ori()
        Debug.Print("Error! col_edit")
    End Sub

    ''' <summary>
    ''' Copies all 100 names, SSID included, so only the renamed slot differs in col_name_tmp.
    ''' </summary>
    Public Sub col_cop()
        Dim icnt As Integer

        On Error GoTo L0

        For icnt = 0 To max_columns
            col_name_tmp(icnt) = col_name(icnt)
        Next icnt
        Exit Sub
L0:
        Debug.Print("Error! ")
    End Sub

    ''' <summary>
    ''' Returns False when the new name equals the old one, is already used by any column (SSID
    ''' included) or breaks the naming rules. Example: renaming "price" to "cost" while another
    ''' column is already "cost" shows a message and returns False.
    ''' </summary>
    Public Function col_nch_ch(ByVal o_coln As String, ByVal n_coln As String)
        Dim icnt As Integer

        On Error GoTo L0

        col_nch_ch = True
        If o_coln = n_coln Then
            col_nch_ch = False
            Exit Function
        End If
        For icnt = 0 To max_columns
            If col_name(icnt) = n_coln Then
                MsgBox("他の列で　【" & n_coln & "】　は既に使用されています。")
                col_nch_ch = False
                Exit Function
            End If
        Next icnt

        If COLUM_NAME_CHK(n_coln, True) = True Then
            col_nch_ch = True
        Else
            col_nch_ch = False
        End If
        Exit Function
L0:
        Debug.Print("Error! ")
    End Function


    ''' <summary>
    ''' Applies three checks. With the kanji mode box unchecked, only ASCII letters, digits and
    ''' underscore are allowed. kigo_chk's symbol test is applied in both modes. With the box
    ''' unchecked, the first character must also be a letter. Example: "1abc" fails only the
    ''' first-letter test; with the box checked, "売上" passes and "売-上" fails the symbol test. MSG_F
    ''' controls only whether the messages appear.
    ''' </summary>
    Public Function COLUM_NAME_CHK(ByVal s As String, ByVal MSG_F As Boolean)

        Dim s1 As String

        On Error GoTo L0

        COLUM_NAME_CHK = True

        If Not Fm_main.CB_column_am.Checked Then        '半角英数
            Dim r As New System.Text.RegularExpressions.Regex("^[a-zA-Z0-9_]+$")
            If Not r.IsMatch(s) Then
                If MSG_F Then
                    MsgBox("半角英数字以外の文字は使用出来ません。" & Environment.NewLine & Environment.NewLine & _
                           "現在、漢字許可モードになっていません。")
                End If
                Return False
            End If
        End If

        If kigo_chk(s) = False Then
            If MSG_F Then
                MsgBox("記号は使用出来ません。")
                If Fm_main.CB_column_am.Checked Then
                    MsgBox("現在、漢字許可モードになっています。")
                End If
            End If
            Return False
        End If

        If Not Fm_main.CB_column_am.Checked Then        '半角英数
            s1 = Left(s, 1)
            Dim r As New System.Text.RegularExpressions.Regex("^[a-zA-Z]+$")

            If Not r.IsMatch(s1) Then
                If MSG_F Then
                    MsgBox("先頭文字が半角英字以外の文字は使用出来ません。" & Environment.NewLine & Environment.NewLine & _
           "現在、漢字許可モードになっていません。")
                End If
                Return False
            End If
        End If

        Exit Function
L0:
        Debug.Print("Error! ")
    End Function

    ''' <summary>
    ''' Reloads col_name from the database, lists all 100 slots and restores the selection LB_coln.
    ''' </summary>
    Public Sub colom_lbput()

        Dim icnt As Integer
        On Error GoTo L0

        Fm_main.LB_col.Items.Clear()
        col_dread()
        For icnt = 0 To max_columns
            Fm_main.LB_col.Items.Add(col_name(icnt))
        Next icnt

        Fm_main.LB_col.SelectedIndex = LB_coln

        Exit Sub

L0:
        Debug.Print("Error! ")
    End Sub
    Public Sub colom_lbsput()

        Dim icnt As Integer
        Dim tmp As String

        On Error GoTo L0

        Fm_main.LB_serch.Items.Clear()

        For icnt = 0 To max_columns

            ' An empty search slot is shown as a single space.
            If LB_serchd(icnt) = "" Then
                tmp = " "
            Else
                tmp = LB_serchd(icnt)

            End If

            Fm_main.LB_serch.Items.Add(tmp)
        Next icnt

        Fm_main.LB_serch.SelectedIndex = LB_serchn
        Exit Sub

L0:
        Debug.Print("Error! ")
    End Sub
    ''' <summary>
    ''' Copies grid columns 0..99 of the current row into a freshly cleared LB_colxd, turning empty
    ''' text into " ". A cell that does not exist, or whose value cannot be converted to String, is
    ''' caught and leaves its slot Nothing. colom_lbxput then turns that slot into " ", because VB
    ''' compares Nothing equal to "".
    ''' </summary>
    Public Sub now_data_get()
        Dim tmp As String
        Dim i, row_no As Integer

        ReDim LB_colxd(max_columns)

        row_no = Fm_main.DataGridView1.CurrentCell.RowIndex

        Fm_main.LB_colx.Items.Clear()

        For i = 0 To max_columns
            Try
                tmp = Fm_main.DataGridView1(i, row_no).Value
                If tmp = "" Then tmp = " "
                LB_colxd(i) = tmp

            Catch ex As Exception
                If i = max_columns Then
                    Exit For
                End If
            End Try
        Next i

        colom_lbxput()

    End Sub
    ''' <summary>
    ''' Fills the row-values list from LB_colxd and writes " " back into any empty slot, so the
    ''' blank marker used by rec_add, endd_chk and data_edit_code is restored.
    ''' </summary>
    Public Sub colom_lbxput()

        Dim icnt As Integer
        On Error GoTo L0

        Fm_main.LB_colx.Items.Clear()

        For icnt = 0 To max_columns
            If LB_colxd(icnt) = "" Then
                LB_colxd(icnt) = " "
            End If
            Fm_main.LB_colx.Items.Add(LB_colxd(icnt))
        Next icnt

        ' For an Integer, "<> Nothing" means "<> 0", so index 0 is never reselected explicitly.
        If LB_colxn <> Nothing Then
            Fm_main.LB_colx.SelectedIndex = LB_colxn
        End If

        Exit Sub

L0:
        Debug.Print("Error! ")
    End Sub
    ''' <summary>
    ''' Returns False if str contains any entry of the list before the first empty entry, slot 32.
    ''' The underscore is not in the list, so "a_b" passes while "a.b" fails.
    ''' </summary>
    Public Function kigo_chk(ByVal str As String)
        Dim i As Integer
        Dim kigou(100) As String

        On Error GoTo L0

        kigou(0) = "!"
        kigou(1) = """"
        kigou(2) = "#"
        kigou(3) = "$"
        kigou(4) = "%"
        kigou(5) = "&"
        kigou(6) = "'"
        kigou(7) = "("
        kigou(8) = ")"
        kigou(9) = "*"
        kigou(10) = "+"
        kigou(11) = ","
        kigou(12) = "-"
        kigou(13) = "."
        kigou(14) = "/"
        kigou(15) = ":"
        kigou(16) = ";"
        kigou(17) = "<"
        kigou(18) = "="
        kigou(19) = ">"
        kigou(20) = "?"
        kigou(21) = "@"
        kigou(22) = "["
        kigou(23) = "\"
        kigou(24) = "]"
        kigou(25) = "^"
        kigou(26) = "^"
        kigou(27) = "`"
        kigou(28) = "{"
        kigou(29) = "|"
        kigou(30) = "}"
        kigou(31) = "~"
        kigou(32) = ""

        i = 0

        ' Slot 0 is replaced by a comma before the scan, so the scan checks the comma twice and
        ' entries 1 to 31; "!" is not among them.
        kigou(0) = ","

        While kigou(i) <> ""
            If str.Contains(kigou(i)) = True Then
                kigo_chk = False
                Exit Function
            End If
            i = i + 1
        End While
        kigo_chk = True
        Exit Function

L0:
        Debug.Print("Error! ")
    End Function
    ''' <summary>
    ''' Classifies the text as a folder path (11), an e-mail address (21) or a URL (31) and opens it
    ''' through the shell. The tests run in that order, and a later match overwrites ky; text that
    ''' matches none does nothing. Example: "C:\docs\report" matches the path pattern and is opened
    ''' directly, while an address is opened with a "mailto:" prefix.
    ''' </summary>
    Public Sub KIND_CHK(ByVal CHK_DATA As String)
        Dim ky As Integer

        On Error GoTo L0

        'ファイルパス名中に使用できない文字を含んでいるか調べる
        'ファイルパス名ならC:\<>?.js等の振る舞いをする
        Dim invalStr As String = New String(System.IO.Path.GetInvalidFileNameChars())
        invalStr = System.Text.RegularExpressions. _
            Regex.Escape(invalStr)
        'ディレクトリ区切り文字があるか調べる
        'Win:/ \  Unix:/
        Dim seStr As String = System.IO.Path.DirectorySeparatorChar.ToString()
        seStr = System.Text.RegularExpressions. _
            Regex.Escape(seStr)
        'フォルダパス
        '例: C:\dir\fileName.txt  \tmp\work\obj.c
        If System.Text.RegularExpressions.Regex.IsMatch(CHK_DATA, _
                String.Format("^(?:[a-z]:|{1})(?:{1}[^{0}]+)+$", invalStr, seStr), _
                    System.Text.RegularExpressions.RegexOptions.IgnoreCase) Then
            ky = 11
        End If

        'メールアドレス
        '例: name@example.org
        If System.Text.RegularExpressions.Regex.IsMatch(CHK_DATA, "^[A-Z0-9._%+-]+@[A-Z0-9.-]+\.[A-Z]{2,4}$", _
                System.Text.RegularExpressions.RegexOptions.IgnoreCase) Then
            ky = 21
        End If

        'URL
        '例: http://www.example.com/
        If System.Text.RegularExpressions.Regex.IsMatch(CHK_DATA, _
                "^s?https?://[-_.!~*'()a-zA-Z0-9;/?:@&=+$,%#]+$") Then
            ky = 31
        End If


        Select Case ky
            Case 11
                'フォルダパス
                Process.Start(CHK_DATA)
            Case 21
                'メールアドレス
                Process.Start("mailto:" & CHK_DATA)
            Case 31
                'URL
                Process.Start(CHK_DATA)
        End Select
        Exit Sub
L0:
        Debug.Print("Error! ")
    End Sub

    ''' <summary>
    ''' Opens the &lt;name&gt;_bak folder next to the current database in the shell.
    ''' </summary>
    Public Sub backup_fo()
        Dim tmp_path, tmp_fn As String

        On Error GoTo L0
        tmp_path = Path.GetDirectoryName(db_now_path)
        tmp_fn = tmp_path & "\" & dbback_fn()
        Process.Start(tmp_fn)
        Exit Sub
L0:
        Debug.Print("Error! ")
    End Sub

    ''' <summary>
    ''' True only when every character takes two Shift-JIS bytes. Example: "あい" gives 4 = 2×2, so
    ''' True; "あa" gives 3 ≠ 4, so False. An empty string gives 0 = 0 and returns True.
    ''' </summary>
    Public Function Zenkaku_Check(ByVal s As String) As Boolean
        On Error GoTo L0

        Dim enc As System.Text.Encoding = _
            System.Text.Encoding.GetEncoding("Shift-JIS")

        If enc.GetByteCount(s) = s.Length * 2 Then
            'すべて全角
            Return True
        Else
            '全角でない文字が混ざっている
            Return False
        End If
        Exit Function
L0:
        Debug.Print("Error! ")
    End Function

    ''' <summary>
    ''' The "+" needs at least one character, so an empty string returns False; an underscore also
    ''' fails here, unlike in COLUM_NAME_CHK.
    ''' </summary>
    Public Function eshankaku_ch(ByVal s As String)    'true 半角英数  false その他
        Dim reg As System.Text.RegularExpressions.Regex
        On Error GoTo L0

        reg = New System.Text.RegularExpressions.Regex("^[a-zA-Z0-9]+$")

        Return reg.IsMatch(s)

        Exit Function
L0:
        Debug.Print("Error! ")
    End Function
    Public Function table_row()

        MsgBox("使用禁止")

    End Function
    ''' <summary>
    ''' Reads each column by its current name from the reader into raw_d(0..99). A name the reader
    ''' does not have throws into L0 and stops the loop, leaving the later slots with their old
    ''' values. The function result is always "".
    ''' </summary>
    Public Function kobetu_get(ByVal DataReader) As Object
        Dim idc As Integer

        kobetu_get = ""

        On Error GoTo L0
        For idc = 0 To max_columns - 1
            raw_d(idc) = DataReader.Item(col_name(idc)).ToString

        Next idc

        raw_d(idc) = DataReader.Item(col_name(idc)).ToString
        Exit Function
L0:
        Debug.Print("Error! ")
    End Function
    ''' <summary>
    ''' Repairs a rebuild left part-way. If both TABLE1 and TABLE1_tmp exist, the copy is dropped
    ''' and TABLE1 is kept. If only TABLE1_tmp exists, it is renamed back to TABLE1. Otherwise
    ''' nothing changes.
    ''' </summary>
    Public Sub retable()
        Dim rt_f, b_f As Boolean
        Dim col_cmd As String

        On Error GoTo L0

        col_cmd = String.Empty

        If tablechk("TABLE1") Then
            rt_f = True
        End If
        If tablechk("TABLE1_tmp") Then
            b_f = True
        End If

        If rt_f And b_f Then
            col_cmd = "DROP TABLE TABLE1_tmp"
            sqlc_ex(col_cmd)
        End If

        If Not rt_f And b_f Then
            col_cmd = "ALTER TABLE TABLE1_tmp RENAME TO TABLE1"
            sqlc_ex(col_cmd)
        End If

        Exit Sub
L0:
        On Error Resume Next
        Debug.Print("Error! ")
    End Sub
    ''' <summary>
    ''' For each grid column, a numeric width above 0 from width_d sets a fixed pixel width;
    ''' example: width_d(3)="120" makes column 3 120 wide. Anything else switches that column to
    ''' sizing by its displayed cells. A grid with fewer than 100 columns throws at the first
    ''' missing index and skips the rest.
    ''' </summary>
    Public Sub column_width_ex()
        Dim fwidth As Integer

        On Error GoTo L0

        For i As Integer = 0 To max_columns
            If Validation.IsNumeric(width_d(i)) Then
                fwidth = Integer.Parse(width_d(i))
            Else
                fwidth = 0
            End If

            If fwidth > 0 Then
                Fm_main.DataGridView1.Columns(i).Width = fwidth
            Else
                Fm_main.DataGridView1.Columns(i).AutoSizeMode = _
                        DataGridViewAutoSizeColumnMode.DisplayedCells
            End If

        Next
        Exit Sub
L0:
        Debug.Print("Error! ")
    End Sub
    ''' <summary>
    ''' Skips grids with no rows. It first unfreezes every column, then freezes column
    ''' retu_kotein-1; DataGridView also freezes the columns to its left. Example: retu_kotein=3
    ''' fixes columns 0, 1 and 2, and 0 freezes nothing.
    ''' </summary>
    Public Sub retukotei_r()
        Dim kosu As Integer

        On Error GoTo L0

        kosu = Fm_main.DataGridView1.BindingContext.Item(Fm_main.DataGridView1.DataSource, _
                Fm_main.DataGridView1.DataMember).Count
        If kosu = 0 Then
            Exit Sub
        End If


        retukotei_reset()

        If retu_kotein <> Nothing Then
            Fm_main.DataGridView1.Columns(retu_kotein - 1).Frozen = True
        Else
        End If
        Exit Sub
L0:
        Debug.Print("Error! ")

    End Sub
    ''' <summary>
    ''' Unfreezes columns 0..99 only while fm_main_ie is True and the grid has rows.
    ''' </summary>
    Public Sub retukotei_reset()
        Dim i, kosu As Integer
        On Error GoTo L0
        If fm_main_ie Then
            kosu = Fm_main.DataGridView1.BindingContext.Item(Fm_main.DataGridView1.DataSource, _
                                                 Fm_main.DataGridView1.DataMember).Count

            If kosu = 0 Then
                Exit Sub
            End If
            For i = 0 To max_columns
                Fm_main.DataGridView1.Columns(i).Frozen = False
            Next i
        End If
        Exit Sub
L0:
        Debug.Print("Error! ")
    End Sub
    ''' <summary>
    ''' Widths are applied before the freeze so the frozen columns have their final widths.
    ''' </summary>
    Public Sub DataGridView_put_after()
        'ライトグリーン
        Fm_main.DataGridView1.AlternatingRowsDefaultCellStyle.BackColor = Color.LightGreen

        '列の自動幅調整
        column_width_ex()
        retukotei_r()
    End Sub

    ''' <summary>
    ''' Sizes every shared column array to 0..max_columns. ReDim without Preserve also empties them,
    ''' so calling this again wipes the names and values already loaded.
    ''' </summary>
    Public Sub public_ini()
        On Error GoTo L0
        ReDim col_name(max_columns)
        ReDim col_name_tmp(max_columns)
        ReDim LB_colxd(max_columns)
        ReDim LB_colxdm(max_columns)
        ReDim LB_colxdn(max_columns)
        ReDim LB_colxd_dg(max_columns)
        ReDim LB_serchd(max_columns)
        ReDim LB_serchd1(max_columns)
        ReDim LB_serchd2(max_columns)
        ReDim int_d(max_columns)
        ReDim int_dx(max_columns)
        ReDim tmp_inport(max_columns)
        ReDim raw_d(max_columns)
        ReDim width_d(max_columns)
        ReDim nkisoku_d(max_columns)
        Exit Sub
L0:
        Debug.Print("Error! ")
    End Sub
    Public Sub tmp_fchk_MSG()

        On Error GoTo L0

        Dim fileinfo() As String = System.IO.Directory.GetFiles _
            (Application.StartupPath & "\csv", "*.csv", System.IO.SearchOption.AllDirectories)

        ' UBound is the count minus 1, so the prompt appears from 51 files on. The search also
        ' counts subfolders, while Kill removes only the *.csv files directly in the csv folder;
        ' the folder is opened whether or not the user deleted.
        If UBound(fileinfo) >= 50 Then
            Dim msgc As String
            msgc = "検索結果の一時保存ファイル　*.csv　が50個を越えました。" & Environment.NewLine & _
            "全削除して良いですか？" & Environment.NewLine & _
            "または、フォルダを開きますので、手操作で削除して下さい。"

            If MsgBox(msgc, MsgBoxStyle.Question + _
        MsgBoxStyle.OkCancel + MsgBoxStyle.DefaultButton2, "確認") = MsgBoxResult.Cancel Then

            Else
                Kill(Application.StartupPath & "\csv\*.csv")
                MsgBox("削除しました。")
            End If

            System.Diagnostics.Process.Start(Application.StartupPath & "\csv")

        End If
        Exit Sub
L0:
        Debug.Print("Error! tmp_fchk")
    End Sub
    ''' <summary>
    ''' Counts every file under the backup folder and, when there are more than 30, deletes the
    ''' first path GetFiles returns, one file per call.
    ''' </summary>
    Public Sub tmp_fchk()

        On Error GoTo L0

        Dim m_db_path As String
        m_db_path = System.IO.Path.GetDirectoryName(db_now_path)
        Dim fileinfo() As String = System.IO.Directory.GetFiles _
            (m_db_path & "\" & dbback_fn(), "*", System.IO.SearchOption.AllDirectories)

        If (UBound(fileinfo) + 1) > 30 Then
            System.IO.File.Delete(fileinfo(0))
        End If

        Exit Sub
L0:
        Debug.Print("Error! ")

    End Sub
    ''' <summary>
    ''' Returns the file's last write time, or Nothing when the file does not exist.
    ''' </summary>
    Public Function db_date_get() As Object
        On Error GoTo L0

        If System.IO.File.Exists(db_now_path) Then
            db_date_get = System.IO.File.GetLastWriteTime(db_now_path)
        End If

        Exit Function

L0:
        Debug.Print("Error! ")

    End Function

End Module
