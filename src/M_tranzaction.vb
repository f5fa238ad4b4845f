''' <summary>
''' Coordinates use of the database between machines with empty marker files named after each host
''' (host.ts), kept in a folder next to the database that has the database's name plus "_ts".
''' ts_stchk fills the shared ts_files array from that folder, can list and delete markers, and
''' returns True when no marker exists, or with secc set when at most one exists. BeginT_ori creates
''' this host's marker, waits 500–999 ms and checks again with secc. If that check fails it removes
''' the marker, and it tries up to eleven times, pausing retry_t milliseconds between tries.
''' Deletion routines clear read-only attributes first, and most routines report errors only through
''' Debug.Print.
''' </summary>
Module M_tranzaction
    Public ts_files As String()
    Public retry_t As Integer = 1000

    Public Function BeginT_ori(msg_f As Boolean)
        Dim r As New Random
        Dim sleeptime = r.Next(0, 500)
        Dim trans_nag As Boolean
        Dim tc_n = 0
        Do
            Dim ts_new = ts_stchk(False, False)
            If ts_new Then
                ts_fmake()
                Threading.Thread.Sleep(500 + sleeptime)
                If ts_stchk(False, True) Then
                    trans_nag = True
                Else
                    TransactC_ori()
                    trans_nag = False
                End If
            End If
            If trans_nag Then
                BeginT_ori = True
                Exit Do
            End If
            Threading.Thread.Sleep(retry_t)
            tc_n = tc_n + 1
        Loop While tc_n <= 10
        If BeginT_ori = False And msg_f = True Then
            Dim msg = "現在データベースビジーです。(リトライエラー)" & Environment.NewLine & "しばらく待ってから、再実行して下さい。" & Environment.NewLine & Environment.NewLine & "【" & db_now_path & "】"
            Exact_msgc("", msg, 1, False, False, Exact_mbs, 0, "", "", "", clpbn, clk)
        End If
    End Function

    Public Function ts_stchk(msg_f As Boolean, secc As Boolean)
        Dim ts_names As String = ""
        On Error GoTo L0
        ts_files = System.IO.Directory.GetFiles(db_tsf(), "*", System.IO.SearchOption.AllDirectories)
        Dim tmp As String
        If UBound(ts_files) = -1 Or secc And UBound(ts_files) = 0 Then
            ts_stchk = True
            If msg_f Then
                tmp = "アクセス中のパソコンはありません。"
                Exact_msgc("", tmp, 1, False, False, Exact_mbs, 0, "", "", "", clpbn, clk)
            End If
        Else
            If secc And Not UBound(ts_files) = 0 Then
                Return False
            End If
            For ts = 0 To UBound(ts_files)
                tmp = IO.Path.GetFileName(ts_files(ts))
                If Net.Dns.GetHostName & ".ts" = tmp Then
                    tmp = "既にデータベースにアクセス中です。" & Environment.NewLine & Environment.NewLine & "データベースアクセス異常である場合は、取り消し要求が可能です。" & Environment.NewLine & "取り消しますか？"
                    Exact_msgc("", tmp, 2, False, False, True, 0, "", "", "", clpbn, clk)
                    If clpbn = 1 Then
                        tmp = "注意！" & Environment.NewLine & "データベースアクセスに時間のかかる様な処理中の場合は、" & Environment.NewLine & Environment.NewLine & "他のクライアントにもアクセス影響が出る可能性があります。" & Environment.NewLine & "取り消しますか？"
                        Exact_msgc("", tmp, 2, False, False, True, 0, "", "", "", clpbn, clk)
                        If clpbn = 1 Then
                            TransactC_ori()
                            Exact_msgc("", "取り消しました。", 1, False, False, Exact_mbs, 0, "", "", "", clpbn, clk)
                        End If
                    End If
                End If
                tmp = IO.Path.GetFileNameWithoutExtension(ts_files(ts))
                ts_names = ts_names & "【" & tmp & "】" & Environment.NewLine
            Next
            If msg_f Then
                Exact_msgc("", "以下のパソコンが、データベースにアクセス中です。" & Environment.NewLine & Environment.NewLine & ts_names & Environment.NewLine & "アクセス異常時は、基本的に該当パソコンからアクセスの取り消し作業を行って下さい。", 1, False, False, Exact_mbs, 0, "", "", "", clpbn, clk)
                Exact_msgc("", "該当パソコンから取り消し作業が出来ない場合は、" & Environment.NewLine & Environment.NewLine & ts_names & Environment.NewLine & "本操作で取り消しを行う事が出来ます。取り消ししますか？", 2, False, False, True, 0, "", "", "", clpbn, clk)
                If clpbn = 1 Then
                    ' Every listed marker is deleted.
                    For Each ts_file In ts_files
                        TransactC_other(ts_file)
                    Next
                End If
            End If
            Return False
        End If
        Exit Function
L0:
        Debug.Print("Error! ")
    End Function

    Public Function db_tsf()
        On Error GoTo L0
        If db_now_path = "" Then
            Return Nothing
        Else
            Dim ater_path = System.IO.Path.GetDirectoryName(db_now_path)
            Return ater_path & "\" & System.IO.Path.GetFileNameWithoutExtension(db_now_path) & "_ts"
        End If
L0:
        Debug.Print("Error! db_tsf")
        Return ""
    End Function


    Public Sub cc_fchkt()
        On Error GoTo L0
        If db_tsf() = "" Then
        Else
            If System.IO.Directory.Exists(db_tsf()) = False Then
                System.IO.Directory.CreateDirectory(db_tsf())
            End If
        End If
        Exit Sub
L0:
        Debug.Print("Error! cc_fchkt")
    End Sub


    Public Sub ts_fmake()
        Using f As System.IO.FileStream = System.IO.File.Create(me_pason)
        End Using
    End Sub

    Public Function me_pason()
        Return db_tsf() & "\" & Net.Dns.GetHostName & ".ts"
    End Function


    ''' <summary>
    ''' 自分で作成した「*.ts」ファイルを削除します。
    ''' </summary>
    Public Sub TransactC_ori()
        On Error GoTo L0
        Dim fi As New System.IO.FileInfo(me_pason())
        If fi.Exists Then
            If (fi.Attributes And System.IO.FileAttributes.ReadOnly) = System.IO.FileAttributes.ReadOnly Then
                'リードオンリーを解除する
                fi.Attributes = System.IO.FileAttributes.Normal
            End If
            fi.Delete()
        End If
        Exit Sub
L0:
        Debug.Print("Error! ")
    End Sub

    ''' <summary>
    ''' 自分以外の「*.ts」ファイルを削除します。
    ''' </summary>
    Public Sub TransactC_other(o_path As String)
        On Error GoTo L0
        Dim fi As New System.IO.FileInfo(o_path)
        If fi.Exists Then
            If (fi.Attributes And System.IO.FileAttributes.ReadOnly) = System.IO.FileAttributes.ReadOnly Then
                'リードオンリーを解除する
                fi.Attributes = System.IO.FileAttributes.Normal
            End If
            fi.Delete()
        End If
        Exit Sub
L0:
        Debug.Print("Error! ")
    End Sub

    ''' <summary>
    ''' 「ts」フォルダを全て削除します。
    ''' </summary>
    Public Sub tsf_all()
        DeleteDirectory(db_tsf())
        cc_fchkt()
    End Sub

    ''' <summary>
    ''' ディレクトリとその中にあるすべてのファイル
    ''' およびサブディレクトリを削除する
    ''' </summary>
    ''' <param name="dir">削除するディレクトリのパス</param>
    Public Sub DeleteDirectory(ByVal dir As String)
        On Error GoTo L0
        If System.IO.Directory.Exists(dir) Then
            Dim di As New System.IO.DirectoryInfo(dir)
            '読み取り専用を解除する
            RemoveReadonlyAttribute(di)
            '削除する
            di.Delete(True)
        End If
        Exit Sub
L0:
        Debug.Print("Error! ")
    End Sub

    ''' <summary>
    ''' ディレクトリとその中にあるすべてのファイル
    ''' およびサブディレクトリの読み取り専用を解除する
    ''' </summary>
    ''' <param name="dirInfo">読み取り専用を解除するディレクトリのパス</param>
    Public Sub RemoveReadonlyAttribute(ByVal dirInfo As System.IO.DirectoryInfo)
        On Error GoTo L0
        'ディレクトリの属性を変更
        If (dirInfo.Attributes And System.IO.FileAttributes.ReadOnly) = System.IO.FileAttributes.ReadOnly Then
            dirInfo.Attributes = System.IO.FileAttributes.Normal
        End If
        'ディレクトリ内のすべてのファイルの属性を変更
        Dim fi As System.IO.FileInfo
        For Each fi In dirInfo.GetFiles()
            If (fi.Attributes And System.IO.FileAttributes.ReadOnly) = System.IO.FileAttributes.ReadOnly Then
                fi.Attributes = System.IO.FileAttributes.Normal
            End If
        Next fi
        'ディレクトリ内のすべてのディレクトリに対して、再帰的に呼び出す
        Dim di As System.IO.DirectoryInfo
        For Each di In dirInfo.GetDirectories()
            RemoveReadonlyAttribute(di)
        Next di
        Exit Sub
L0:
        Debug.Print("Error! ")
    End Sub
End Module
