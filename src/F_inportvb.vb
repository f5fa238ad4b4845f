''' <summary>
''' Lets the user drop a text file on T_inportd, shows its contents there decoded as Shift_JIS, and
''' then imports it. DragEnter accepts only existing files, and DragDrop loads each dropped file
''' into the preview, leaving L_path and the line count on the last one. Button1 passes that path
''' through inport_fpath to inport_ex and records success in inport_endf, which Button2 reads to
''' choose between restarting the application and just closing. GetAllControls_ex2 is called with
''' False on load and with True on close.
''' </summary>
Public Class F_inportvb

    Public INP_RDATA_MAX As Double
    ''' <summary>
    ''' Set only after inport_ex returns without raising, because an error jumps past the
    ''' assignment.
    ''' </summary>
    Public inport_endf As Boolean
    Private Sub F_inportvb_FormClosed(sender As Object, e As FormClosedEventArgs) Handles MyBase.FormClosed
        GetAllControls_ex2(True)
    End Sub

    Private Sub F_inportvb_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        On Error GoTo err_
        Me.StartPosition = FormStartPosition.CenterScreen
        col_dread()
        GetAllControls_ex2(False)

        Me.TopMost = True
        T_inportd.Multiline = True
        T_inportd.ScrollBars = ScrollBars.Both
        T_inportd.WordWrap = False

        ' Whichever button the warning gets, the handler ends and the form stays open.
        If Not dbpath_ok_set(True) Then
            Dim mes As String
            mes = "インポート出来ません。"
            If MsgBox(mes, MsgBoxStyle.DefaultButton2 Or MsgBoxStyle.Question Or MsgBoxStyle.OkCancel, "確認") = vbCancel Then
                Exit Sub
            End If
        End If
        Exit Sub
' Any setup error leaves the form maximized instead of centred.
err_:
        Debug.Print("Error! ")
        Me.WindowState = FormWindowState.Maximized

    End Sub

    Private Sub T_inportd_DragDrop(sender As Object, e As DragEventArgs) Handles T_inportd.DragDrop
        On Error GoTo err_

        Dim f_path As String() = CType(e.Data.GetData(DataFormats.FileDrop), String())
        Dim i As Integer
        ' Each file overwrites the preview and L_path in turn, so only the last dropped file stays
        ' shown and chosen.
        For i = 0 To f_path.Length - 1
            L_path.Text = f_path(i)
            data_ini_read(f_path(i))


        Next
        ' Counts lines in the file named by L_path. If the last read failed, L_path is empty and
        ' the count comes back 0.
        L_row_total.Text = GetLinesOfTextFile(L_path.Text)

        Exit Sub
err_:
        Debug.Print("Error! ")

    End Sub

    Private Sub T_inportd_DragEnter(sender As Object, e As DragEventArgs) Handles T_inportd.DragEnter
        On Error GoTo err_

        ' Returning here leaves Effect at None, so the drop is refused.
        If e.Data.GetDataPresent(DataFormats.FileDrop) = False Then
            Exit Sub
        End If

        Dim f_path As String() = CType(e.Data.GetData(DataFormats.FileDrop), String())
        Dim i As Integer
        ' One missing path rejects the whole drop, and a folder also fails File.Exists.
        For i = 0 To f_path.Length - 1
            If IO.File.Exists(f_path(i)) = False Then
                Exit Sub
            End If
        Next i
        e.Effect = DragDropEffects.Copy

        Exit Sub
err_:
        Debug.Print("Error! ")

    End Sub

    Private Sub T_inportd_TextChanged(sender As Object, e As EventArgs) Handles T_inportd.TextChanged

    End Sub

    Private Sub F_inportvb_DragDrop(sender As Object, e As DragEventArgs) Handles Me.DragDrop

    End Sub

    Private Sub F_inportvb_DragEnter(sender As Object, e As DragEventArgs) Handles Me.DragEnter

    End Sub

    Public Sub data_ini_read(ByVal f_path As String)
        On Error GoTo err_

        ' csv-ファイルの読み込み
        Dim fdata As String
        Dim f As String
        f = f_path
        ' ReadWrite sharing lets a file still open in another program be read.
        Dim fs As New System.IO.FileStream(f, System.IO.FileMode.Open, System.IO.FileAccess.Read, System.IO.FileShare.ReadWrite)
        ' read only
        'fieald Windows (Shift_JIS)
        Dim e As System.Text.Encoding
        ' Code page 932 is Shift_JIS, matching the preview's expected source files.
        e = System.Text.Encoding.GetEncoding(932)
        Dim sr As New System.IO.StreamReader(fs, e)
        fdata = sr.ReadToEnd()
        sr.Close()
        T_inportd.Text = fdata

        Exit Sub
err_:
        Debug.Print("Error! ")
        ' Neither the old preview nor the unread file stays chosen for the import.
        T_inportd.Text = ""
        L_path.Text = ""
        Exact_msgc("", "エラー！" & Environment.NewLine & f_path & "　を他のアプリで開いていませんか？閉じて再度実行して下さい。", 1, False, False, Exact_mbs, 0, "", "", "", clpbn, clk)


    End Sub

    Public Sub data_ini_read1(ByVal f_path As String)
        On Error GoTo err_

        ' csv-ファイルの読み込み

        Dim stm As New System.IO.StreamReader(f_path, System.Text.Encoding.Default)    ' Windows only文字が化ける場合もある
        ' If UTF-8 file it is problem on sjis.
        Dim sData As String = String.Empty

        With stm
            While .Peek() >= 0
                Dim sLine1 As String = .ReadLine()
                ' Every line, the last included, gets Environment.NewLine, so "a\nb" becomes
                ' "a\r\nb\r\n".
                sData = sData + sLine1 + Environment.NewLine
            End While
            .Close()
        End With

        T_inportd.Text = sData

        Exit Sub
err_:
        Debug.Print("Error! " + Environment.NewLine + f_path + "　を他のアプリで開いていませんか？閉じて再度実行して下さい。")


    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        On Error GoTo err_
        ' inp_end is also reset by Button2, so a finished import blocks a second one until then.
        If inp_end = True Then
            MsgBox("インポートは完了しています。")
            Exit Sub
        End If

        If MsgBox("インポートしますよろしいですか？", MsgBoxStyle.DefaultButton2 Or MsgBoxStyle.Question Or MsgBoxStyle.OkCancel, "確認") = vbCancel Then
            Exit Sub
        End If

        ' This is the last dropped file's path, or empty after a failed read.
        inport_fpath = L_path.Text
        inport_ex()
        inport_endf = True

        Exit Sub
err_:
        Debug.Print("Error! ")

    End Sub
    ''' <summary>
    ''' Counts ReadLine calls until Peek returns -1. For example, "a\r\nb\r\n" gives 2, and an empty
    ''' file gives 0. An error falls through to the end and returns Integer's default, 0.
    ''' </summary>
    Public Function GetLinesOfTextFile(ByVal FileName As String) As Integer
        On Error GoTo err_

        ' Shared like the preview's reader, so a file still open in another program is counted.
        Dim Rdr As New System.IO.StreamReader(New System.IO.FileStream(FileName, System.IO.FileMode.Open, System.IO.FileAccess.Read, System.IO.FileShare.ReadWrite))
        Dim C As Integer
        While Rdr.Peek >= 0

            Rdr.ReadLine()
            C += 1

        End While
        Rdr.Close()

        Return C

err_:
        Debug.Print("Error! ")

    End Function

    Private Sub CB_frow_CheckedChanged(sender As Object, e As EventArgs) Handles CB_frow.CheckedChanged
        On Error GoTo err_

        If CB_frow.Checked = True Then
            Exit Sub
        End If
        ' Unchecking CB_frow clears CB_coli too.
        CB_coli.Checked = False


        Exit Sub
err_:
        Debug.Print("Error! ")

    End Sub

    Private Sub CB_coli_CheckedChanged(sender As Object, e As EventArgs) Handles CB_coli.CheckedChanged
        On Error GoTo err_

        ' While CB_frow is unchecked, CB_coli is forced back to False, so it can stay checked only
        ' alongside CB_frow. The forced change re-enters this handler once, finds the box already
        ' False, and stops.
        If CB_frow.Checked = True Then
            Exit Sub
        End If
        CB_coli.Checked = False

        Exit Sub
err_:
        Debug.Print("Error! ")


    End Sub

    Private Sub CB_frowc_CheckedChanged(sender As Object, e As EventArgs) Handles CB_frowc.CheckedChanged

    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        On Error GoTo err_

        ' After a completed import the application is relaunched. Otherwise the main form is
        ' maximized and only this form closes.
        If inport_endf Then
            Application.Restart()
        End If

        Fm_main.WindowState = FormWindowState.Maximized
        inp_end = False
        Me.Close()

        Exit Sub
err_:
        Debug.Print("Error! ")
    End Sub


End Class
