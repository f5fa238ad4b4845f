' Reads the column names of table1 from the database at db_now_path and adds each one as a String
' column to the local DataTable t0.
Imports System.Data.SQLite
Module M_test
    Public Sub test(speed_f As Boolean)
        Dim com As SQLiteCommand
        Dim conn As SQLiteConnection
        Dim dr As SQLiteDataReader
        Dim t0 As New DataTable
        conn = New SQLiteConnection()
        'コネクションの設定
        conn.ConnectionString = "Version=3;Data Source=" & db_now_path & ";New=False;Compress=True;"

        Try
            'DBオープン
            conn.Open()
            com = conn.CreateCommand
            '変数を使わずにテーブル名を指定する場合（推奨しない）
            com.CommandText = "PRAGMA table_info(table1)"
            Dim tran As SQLiteTransaction = conn.BeginTransaction()
            dr = com.ExecuteReader()

            While dr.Read()
                t0.Columns.Add(dr.GetString(1), GetType(String))
            End While
            dr.Close()
            dr = com.ExecuteReader()
            tran.Commit()
            dr.Close()
            'ガーベージコレクション
            com.Dispose()
            'DBクローズ
            conn.Close()
            'ガーベージコレクション
            conn.Dispose()
        Catch ex0 As Exception
        Finally
            conn.Close()
            'ガーベージコレクション
            conn.Dispose()
        End Try
    End Sub

End Module
