' Runs SQL against the SQLite file named by db_now_path, building a fresh connection for each call
' and closing it before returning. DataGridView_put_sql and kensu_get wrap their work between
' BeginT_ori and TransactC_ori. They put results into Fm_main's grid or row-count label, and on
' failure they show a message and return False. sqlc_ex reports failure the same way without that
' wrapper, while tablechk only returns whether a named table exists. ExecuteQuery and
' ExecuteNonQuery rethrow errors instead, and ExecuteNonQuery feeds the module-wide counters that
' the two read-only properties expose.
Option Explicit On

Imports System
Imports System.Data
Imports System.Data.SQLite

Module M_DataAdapter


    ''' <summary>
    ''' Despite the note, ExecuteNonQuery adds the affected-row count it gets back, not 1 per
    ''' statement, and nothing in this module resets it.
    ''' </summary>
    Private _successCount As Integer '成功したSQL文の数
    ''' <summary>
    ''' Grows only in ExecuteNonQuery's SQLiteException handler; n is still -1 whenever the command
    ''' threw, so each such failure adds 1.
    ''' </summary>
    Private _failureCount As Integer '失敗したSQL文の数


    ''' <summary>
    ''' Fills a DataSet from sql_c and shows its first table in Fm_main.DataGridView1, returning
    ''' True on success. It returns False when no path is set or when a stage failed, and shows a
    ''' message naming that stage. If BeginT_ori gives False, the function leaves before opening
    ''' anything and assigns no return value.
    ''' </summary>
    Function DataGridView_put_sql(sql_c As String)

        Dim rtn_f As Boolean
        ' Returning here also skips BeginT_ori, so neither it nor TransactC_ori runs for an unset
        ' path.
        If db_now_path = "" Then
            DataGridView_put_sql = False
            Exit Function
        End If

        Dim openSDB As New SQLite.SQLiteConnection("Version=3" & _
        ";Data Source=" & db_now_path & ";New=False;Compress=True;")


        ' Stays empty on success; each Catch overwrites it with its stage label, and the check
        ' after the Try decides the result from it alone.
        Dim error_memo As String = String.Empty

        rtn_f = BeginT_ori(True)
        If rtn_f = False Then
            Exit Function
        End If
        ' The outer Finally calls TransactC_ori, so once BeginT_ori has succeeded it runs on every
        ' path, including a failed Open.
        Try

            '****************************
            ' ＤＢオープン
            '****************************
            openSDB.Open()

            '★DataSet,★Command取得
            Dim ds As New DataSet
            Try

                Dim sdCMND As SQLite.SQLiteCommand
                sdCMND = openSDB.CreateCommand

                Try
                    '--DataTable定義用アダプタ取得
                    Dim adapter As New SQLite.SQLiteDataAdapter(sql_c, openSDB)

                    '--コマンドビルダー取得
                    '--UpdateCommand等を作成する為に利用
                    Dim cb As New SQLite.SQLiteCommandBuilder(adapter)

                    '--DataTable定義アダプタでDataTableを定義
                    adapter.Fill(ds)
                    ' A statement that returns no result set leaves ds with no tables, so
                    ' Tables(0) throws and the inner Catch reports it as a DataAdapter error.
                    Fm_main.DataGridView1.DataSource = ds.Tables(0).DefaultView
                    ' Set only after the grid was bound, so this function records a statement only
                    ' when it displayed without error.
                    sql_ex_memo = sql_c
                    '--アダプタの破棄
                    cb.Dispose()
                    adapter.Dispose()


                Catch ex As Exception
                    error_memo = "DataGridView_put_sql:DataAdapter処理エラー！"
                Finally
                    sdCMND.Dispose()

                End Try

            Catch ex As Exception
                error_memo = "DataGridView_put_sql:コマンド送信エラー！"

            Finally
                ds.Dispose()
                '***********************************
                'データテーブル破棄
                '***********************************
            End Try
        Catch ex As Exception
            error_memo = "DataGridView_put_sql:オープンエラー！"

        Finally
            ' Order here: TransactC_ori, then close and dispose, then DataGridView_put_after,
            ' which therefore runs even when the fill failed.
            TransactC_ori()
            '****************************
            ' ＤＢクローズ
            '****************************
            openSDB.Close()
            openSDB.Dispose()
            DataGridView_put_after()

        End Try

        ' The message box comes after the connection is closed, so the file is not held open while
        ' the user reads it.
        If error_memo = "" Then
            Return True
        Else
            DataGridView_put_sql = False
            MsgBox(error_memo)
            Exit Function
        End If
    End Function

    ''' <summary>
    ''' Counts the rows of table1 and writes the count to tmp_n, table_rowm and Fm_main.L_rown. It
    ''' returns True on success, or False with a message on failure. An empty path or a False from
    ''' BeginT_ori ends it with tmp_n untouched and no return value assigned.
    ''' </summary>
    Function kensu_get(ByRef tmp_n As Integer)

        Dim rtn_f As Boolean
        If db_now_path = "" Then
            Exit Function
        End If

        Dim openSDB As New SQLite.SQLiteConnection("Version=3" & _
       ";Data Source=" & db_now_path & ";New=False;Compress=True;")

        Dim error_memo As String = String.Empty

        rtn_f = BeginT_ori(True)
        If rtn_f = False Then
            Exit Function
        End If
        Try

            '****************************
            ' ＤＢオープン
            '****************************
            openSDB.Open()

            ' SQLite table names ignore case, so table1 here is the same table as TABLE1 elsewhere
            ' in this module.
            Dim sql_c As String = "select count(*) from table1"

            Dim adapter As New SQLite.SQLiteDataAdapter(sql_c, openSDB)

            Dim ds As New DataSet
            Try
                adapter.Fill(ds, "TABLE1")
                Dim t_str As String = String.Empty
                ' count(*) yields one row with one column, so t_str ends up as the count plus a
                ' trailing space, e.g. "42 ", before CInt converts it.
                For Each dtRow As DataRow In ds.Tables("TABLE1").Rows
                    For Each dtCol As DataColumn In ds.Tables("TABLE1").Columns
                        t_str = t_str + dtRow(dtCol).ToString() + " "
                    Next
                Next
                ' tmp_n is ByRef, so the caller's variable receives the count alongside the True
                ' result.
                tmp_n = CInt(t_str)
                table_rowm = CInt(t_str)
                ' "#,#" adds group separators, e.g. 12345 shows as 12,345; a count of 0 shows as
                ' an empty label, because # places drop a lone zero.
                Fm_main.L_rown.Text = table_rowm.ToString("#,#")
            Catch ex As Exception
                error_memo = "kensu_get:データ取得エラー！"
            Finally
                ' TransactC_ori sits in the inner Finally, after the label update and before the
                ' adapter is disposed; an exception from Open goes straight to the outer Catch
                ' without passing here.
                TransactC_ori()
                adapter.Dispose()
            End Try

        Catch ex As Exception
            error_memo = "kensu_get:オープンエラー！"

        Finally
            '****************************
            ' ＤＢクローズ
            '****************************
            openSDB.Close()
            openSDB.Dispose()
        End Try
        If error_memo = "" Then
            Return True
        Else
            kensu_get = False
            MsgBox(error_memo)
            Exit Function
        End If

    End Function


    ''' <summary>
    ''' Runs sqlc through an adapter Fill, which also executes statements that return no rows, and
    ''' discards whatever is read. It returns True on success, or shows a message and returns False;
    ''' it neither checks db_now_path nor calls BeginT_ori.
    ''' </summary>
    Function sqlc_ex(sqlc As String)

        Dim error_memo As String = String.Empty

        Dim openSDB As New SQLite.SQLiteConnection("Version=3" & _
        ";Data Source=" & db_now_path & ";New=False;Compress=True;")

        Try

            openSDB.Open()

            Try
                Dim adapter As New SQLite.SQLiteDataAdapter(sqlc, openSDB)
                Dim ds As New DataSet
                adapter.Fill(ds, "TABLE1")
                adapter.Dispose()

            Catch ex As Exception
                error_memo = "sqlc_ex:実行エラー！"
            Finally

            End Try

        Catch ex As Exception
            error_memo = "sqlc_ex:オープンエラー！"

        Finally
            '****************************
            ' ＤＢクローズ
            '****************************
            openSDB.Close()
            openSDB.Dispose()
        End Try
        If error_memo = "" Then
            Return True
        Else
            MsgBox(error_memo)
            Return False

        End If

    End Function

    Function tablechk(table_n As String)

        Dim openSDB As New SQLite.SQLiteConnection("Version=3" & _
        ";Data Source=" & db_now_path & ";New=False;Compress=True;")

        Dim error_memo As String = String.Empty
        Dim tabl_data As String = String.Empty

        Try

            '****************************
            ' ＤＢオープン
            '****************************
            openSDB.Open()

            Dim sql_c As String = "select count(*) from sqlite_master " +
            "where type='table' and name=@name"

            Dim adapter As New SQLite.SQLiteDataAdapter(sql_c, openSDB)
            adapter.SelectCommand.Parameters.AddWithValue("@name", table_n)

            Dim ds As New DataSet
            Try
                ' The DataTable is given table_n's name only so it can be looked up again below.
                adapter.Fill(ds, table_n)

                For Each dtRow As DataRow In ds.Tables(table_n).Rows
                    For Each dtCol As DataColumn In ds.Tables(table_n).Columns
                        tabl_data = tabl_data + dtRow(dtCol).ToString() + " "
                    Next
                Next

            Catch ex As Exception
                error_memo = "tablechk:データ取得エラー！"
            Finally
                adapter.Dispose()
            End Try

        Catch ex As Exception
            error_memo = "tablechk:オープンエラー！"

        Finally
            '****************************
            ' ＤＢクローズ
            '****************************
            openSDB.Close()
            openSDB.Dispose()
        End Try

        ' The count comes back as text, so "1 " means found and "0 " or an empty string gives
        ' False.
        If tabl_data = "1 " Then
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Shows one message box per TABLE1 row whose FD001 contains an a (SQLite's LIKE ignores ASCII
    ''' case), each listing the row's values separated by spaces.
    ''' </summary>
    Sub da_search2()

        Dim openSDB As New SQLite.SQLiteConnection("Version=3" & _
        ";Data Source=" & db_now_path & ";New=False;Compress=True;")
        '****************************
        ' ＤＢオープン
        '****************************
        openSDB.Open()

        Dim sql_c As String = "select * from TABLE1 where FD001 like '%a%'"
        Dim adapter As New SQLite.SQLiteDataAdapter(sql_c, openSDB)

        Dim ds As New DataSet
        adapter.Fill(ds, "TABLE1")
        For Each dtRow As DataRow In ds.Tables("TABLE1").Rows
            'データ出力
            Dim t_str As String = String.Empty
            For Each dtCol As DataColumn In ds.Tables("TABLE1").Columns
                t_str = t_str + dtRow(dtCol).ToString() + " "
            Next

            MsgBox(t_str)
        Next
        adapter.Dispose()

        '****************************
        ' ＤＢクローズ
        '****************************
        openSDB.Close()
        openSDB.Dispose()
    End Sub
    ''' <summary>
    ''' Each call shows the message below and returns at once.
    ''' </summary>
    Sub search_all_da(ByVal all_f As Boolean, ByVal d_count As Integer)

        MsgBox("使用禁止")
        Exit Sub

        Dim openSDB As New SQLite.SQLiteConnection("Version=3" & _
        ";Data Source=" & db_now_path & ";New=False;Compress=True;")

        Try

            openSDB.Open()

            Dim ds As New DataSet
            Debug.Print("ds_Clear")
            Debug.Print("ds err_ch")

            Try
                Dim sdCMND As SQLite.SQLiteCommand
                sdCMND = openSDB.CreateCommand

                Dim sql_c As String
                If all_f = True Then
                    sql_c = "select * from TABLE1 " + "where SSID<>100000000"
                Else
                    sql_c = "select * from TABLE1 " + "where SSID<>100000000" + " limit " & d_count
                End If
                Try

                    '--DataTable定義用アダプタ取得
                    Dim adapter As New SQLite.SQLiteDataAdapter(sql_c, openSDB)

                    '--コマンドビルダー取得
                    '--UpdateCommand等を作成する為に利用
                    Dim cb As New SQLite.SQLiteCommandBuilder(adapter)

                    '--DataTable定義アダプタでDataTableを定義
                    adapter.Fill(ds)
                    Fm_main.DataGridView1.DataSource = ds.Tables(0).DefaultView
                    '--アダプタの破棄
                    cb.Dispose()
                    adapter.Dispose()

                Catch ex As Exception
                    '--エラーが発生した場合の捕捉コード
                    MsgBox("DataAdapter処理エラー")
                Finally
                    sdCMND.Dispose()

                End Try

            Catch ex As Exception
                MsgBox("コマンド送信エラー")

            Finally
                '***********************************
                'データテーブル破棄
                '***********************************
                ds.Dispose()
            End Try
        Catch ex As Exception
            MsgBox("オープンエラー")

        Finally
            '****************************
            ' ＤＢクローズ
            '****************************
            openSDB.Close()
            openSDB.Dispose()

            DataGridView_put_after()

        End Try
    End Sub

    Sub da_search1()
        MsgBox("使用禁止")
    End Sub
    ''' <summary>
    ''' Fills and returns a new DataTable from strSQL on a connection made for this call and
    ''' disposed in Finally whatever the outcome. Any failure is rethrown as a plain Exception that
    ''' carries only the original message, so callers cannot catch SQLiteException itself.
    ''' </summary>
    Public Function ExecuteQuery(ByVal strSQL As String) As DataTable

        Dim adapter As New SQLiteDataAdapter()
        Dim dt As New DataTable()
        Dim cn As New SQLiteConnection("Version=3;Data Source=" & db_now_path & ";New=False;Compress=True;")
        Try
            If cn.State <> ConnectionState.Open Then
                cn.Open()
            End If
            adapter = New SQLiteDataAdapter(strSQL, cn)
            adapter.Fill(dt)

        Catch ex As SQLiteException
            Throw New Exception(ex.Message)
        Catch ex As Exception
            Throw New Exception(ex.Message)
        Finally
            cn.Dispose()
        End Try
        Return dt
    End Function
    ' execute SQL statement
    Public Function ExecuteNonQuery(ByVal strSQL As String) As Integer

        ' Starts at -1 so a failed call still adds a nonzero amount to the failure count. On
        ' success it holds the rows affected, e.g. 3 for an UPDATE touching three rows, and that
        ' is returned and added to _successCount.
        Dim n As Integer = -1
        Dim cmd As SQLiteCommand
        Dim cn As New SQLiteConnection("Version=3;Data Source=" & db_now_path & ";New=False;Compress=True;")

        Try
            If cn.State <> ConnectionState.Open Then
                cn.Open()
            End If
            cmd = cn.CreateCommand()
            cmd.CommandText = strSQL
            n = cmd.ExecuteNonQuery()
            _successCount += n
        Catch ex As SQLiteException
            _failureCount += Math.Abs(n)
            Throw New Exception(ex.Message)
        Catch ex As Exception
            ' Non-SQLite exceptions are rethrown the same way but leave both counters unchanged.
            Throw New Exception(ex.Message)
        Finally
            cn.Dispose()
        End Try
        Return n
    End Function

    ' 成功したSQL文の数
    Public ReadOnly Property SuccessCount() As Integer
        Get
            ' A running row total, e.g. two calls affecting 3 and 0 rows give 3.
            Return _successCount
        End Get
    End Property
    ' 正常に終わらなかったSQL文の数
    Public ReadOnly Property FailureCount() As Integer
        Get
            Return _failureCount
        End Get
    End Property

End Module
