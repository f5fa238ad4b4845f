''' <summary>
''' Scans the running processes for one named Exact_mas and ends the application with a message when
''' none is found. If the scan throws, the handler asks for a password instead: a match lets the
''' caller continue, and anything else ends the program.
''' </summary>
Module M_EMenu_chk
    'Exact Menuの起動チェック
    'Menuからの起動時のみ動作で、テスト実行では動作しない
    'テスト実行時の起動では、パスワードチェックに変更
    Function exact_mas_chk()
        'プロセスの一覧を取得する
        On Error GoTo ErrHandler

        Dim pass As String
        Dim retval As Object = False

        Dim ps As System.Diagnostics.Process() =
            System.Diagnostics.Process.GetProcesses()

        ' retval stays False unless a matching name is found, so an empty process list also ends
        ' the program.
        For Each p As System.Diagnostics.Process In ps

            If p.ProcessName = "Exact_mas" Then
                retval = True
                Exit For

            End If
        Next

        If Not retval Then
            MsgBox("Quick-SQLを使用するには、Exact Menuの起動が必要です。")
            End
        End If

        ' Returning here keeps the success path from falling into the error handler below.
        Return retval
ErrHandler:
        Debug.Print("Error! exact_mas_chk")
        pass = (InputBox("Exact Menu起動チェックエラーしました！" & vbCrLf _
                         & "パスワードを入力すれば、プログラムは続けて動作可能です。入力して下さい。"))
        If pass = "YOUR_PASSWORD" Then
            Return retval
        Else
            MsgBox("パスワードが違います。")
            End
        End If

        Return retval

    End Function
End Module
