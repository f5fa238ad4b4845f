Imports System.IO
Imports System.Data.SQLite

Module M_db_vup
    'DBのカラムを追加する処理

    Public col_name_add() As String

    Public db_now_path_add As String

    Sub column_add(ByVal dbpath As String)
        ReDim col_name_add(max_columns)
        db_now_path_add = dbpath
        col_dread_add()

        MsgBox("バージョンチェックします。")
        If db_ver_chk_Aadd() = False Then
            Select Case MsgBox("変換を実行しますか？", MsgBoxStyle.YesNo, "変換処理")
                Case MsgBoxResult.Yes
                    If SQL_CMD_add() Then MsgBox("変換しました。")

                    Exit Sub
                Case MsgBoxResult.No
                    Exit Sub
            End Select
        Else
            Exit Sub
        End If
    End Sub

    Function db_ver_chk_Aadd()
        Dim tf As Object = True

        ' NEW_DATA drops to False as soon as an empty name slot shows a missing column.
        NEW_DATA = True
        col_dread_add()

        Dim i As Integer = 0
        Do
            If col_name_add(i) = "" Then
                tf = False
                NEW_DATA = False
                Exit Do

            End If
            i = i + 1
        Loop Until i > max_columns

        If tf = False Then

        Else
            MsgBox("このデータベースファイルは、" & Environment.NewLine _
                   & "新しいバージョンで作成されています。" & Environment.NewLine _
                   & "既に100カラム存在しますので、処理不要です。")
        End If

        Return tf
    End Function

    Sub col_dread_add()
        'データベースを開く
        Dim cn As System.Data.SQLite.SQLiteConnection = New SQLiteConnection()
        ' After ReDim the slots are Nothing, which VB compares equal to "", so a missing file
        ' reads as needing conversion.
        If System.IO.File.Exists(db_now_path_add) = False Then
            Exit Sub
        End If

        cn.ConnectionString = "Version=3;Data Source=" & db_now_path_add & ";New=False;Compress=True;"

        Dim cm As SQLiteCommand
        Dim tran As SQLiteTransaction
        Dim dr As SQLiteDataReader
        Try
            cn.Open()

            Try
                cm = cn.CreateCommand
                cm.CommandText = "PRAGMA table_info(table1)"
                tran = cn.BeginTransaction()
                dr = cm.ExecuteReader

                col_name_cl()
                Dim i As Integer
                While dr.Read()
                    col_name_add(i) = dr.GetString(1)
                    i = i + 1
                End While
            Catch ex As Exception
            Finally
                ' The transaction covers only a read, so committing just ends it. The empty Catch
                ' blocks swallow errors and can leave the array partly filled.
                If tran IsNot Nothing Then tran.Commit()
                If dr IsNot Nothing Then dr.Close()
                cm.Dispose()
                cn.Close()
                cn.Dispose()
            End Try

        Catch ex As Exception
        End Try

    End Sub


    Function SQL_CMD_add()

        Dim cn As System.Data.SQLite.SQLiteConnection = New SQLiteConnection()
        cn.ConnectionString = "Version=3;Data Source=" & db_now_path_add & ";New=False;Compress=True;"

        Try

            cn.Open()
            Try
                Dim cm As SQLite.SQLiteCommand = cn.CreateCommand()

                Dim tran As SQLiteTransaction
                Try

                    tran = cn.BeginTransaction()

                    ' Numbering runs from 50 through max_columns, and each name is FD0 followed by
                    ' the number, so 50 gives FD050 and 100 gives FD0100.
                    Dim i As Integer = 50

                    Do
                        cm.CommandText = "alter table " & "TABLE1" _
                                & " add column FD0" & i
                        ' If one ALTER fails, the loop stops and the columns already added are rolled
                        ' back.
                        cm.ExecuteNonQuery()
                        i = i + 1
                    Loop Until i > max_columns
                    tran.Commit()
                    ' The result is set only after the commit. On any failure the function returns
                    ' its default Nothing, which the If in column_add treats as False.
                    SQL_CMD_add = True

                Catch ex As Exception
                    If tran IsNot Nothing Then tran.Rollback()
                    Exact_msgc("", "エラー！", 1, False, False, Exact_mbs, 0, "", "", "", clpbn, clk)
                Finally
                    cm.Dispose()
                End Try

            Catch ex As Exception
                Exact_msgc("", "エラー！", 1, False, False, Exact_mbs, 0, "", "", "", clpbn, clk)
            Finally
                cn.Close()
                cn.Dispose()
            End Try

        Catch ex As Exception
        Finally
        End Try

    End Function

End Module
