Imports System.Threading

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Runs the tests on one window thread, answers the program's modal dialogs as a user would, and
''' starts the program once.
''' </summary>
Public Module UI
    ''' <summary>The text of every dialog answered, in order.</summary>
    Public ReadOnly Seen As New List(Of String)
    ''' <summary>Dialogs that no queued answer fitted; each was closed with its last button.</summary>
    Public ReadOnly Unexpected As New List(Of String)
    Private ReadOnly answers As New Queue(Of String)
    Private host As Form
    Private waited As Integer

    Private Sub StartThread()
        Dim ready As New ManualResetEvent(False)
        Dim t As New Thread(Sub()
                                host = New Form
                                Dim h = host.Handle
                                Dim clicker As New Windows.Forms.Timer With {.Interval = 100}
                                AddHandler clicker.Tick, AddressOf Tick
                                clicker.Start()
                                ready.Set()
                                Application.Run()
                            End Sub)
        t.SetApartmentState(ApartmentState.STA)
        t.IsBackground = True
        t.Start()
        ready.WaitOne()
    End Sub

    ''' <summary>Runs body on the window thread; queued answers left over fail the test.</summary>
    Public Sub Run(body As Action)
        If host Is Nothing Then StartThread()
        Dim err As Exception = Nothing
        host.Invoke(Sub()
                        Try
                            answers.Clear()
                            Seen.Clear()
                            Unexpected.Clear()
                            body()
                        Catch ex As Exception
                            err = ex
                        End Try
                    End Sub)
        If err IsNot Nothing Then Throw New Exception(err.Message & vbLf & "Dialogs: " & String.Join(" / ", Seen) & vbLf & "Unexpected: " & String.Join(" / ", Unexpected), err)
    End Sub

    ''' <summary>
    ''' Queues answers for the next dialogs: a button caption clicks that button, "~caption" only
    ''' moves the pointer onto it; "=text" first types text into the dialog's text box.
    ''' </summary>
    Public Sub Answer(ParamArray steps() As String)
        For Each s In steps
            answers.Enqueue(s)
        Next
    End Sub

    Public Function Pending() As Integer
        Return answers.Count
    End Function

    Private Iterator Function All(c As Control) As IEnumerable(Of Control)
        For Each child As Control In c.Controls
            Yield child
            For Each grand In All(child)
                Yield grand
            Next
        Next
    End Function

    Private Sub Tick(sender As Object, e As EventArgs)
        Dim dialog As Form = Nothing
        For Each f As Form In Application.OpenForms
            If f.Modal Then dialog = f
        Next
        If dialog Is Nothing Then Return
        Dim controls = All(dialog).ToList()
        Dim text = String.Join(" ", controls.OfType(Of Label).Select(Function(l) l.Text))
        If answers.Count > 0 AndAlso answers.Peek.StartsWith("=") Then
            controls.OfType(Of TextBox).First().Text = answers.Dequeue().Substring(1)
        End If
        Dim b As Button = Nothing
        Dim hover = answers.Count > 0 AndAlso answers.Peek.StartsWith("~")
        If answers.Count > 0 Then b = controls.OfType(Of Button).FirstOrDefault(Function(x) x.Text = answers.Peek.TrimStart("~"c))
        If b Is Nothing Then
            waited += 1
            If waited < 30 Then Return
            b = controls.OfType(Of Button).Last()
            Unexpected.Add(dialog.Text & ": " & text)
        Else
            answers.Dequeue()
        End If
        waited = 0
        Seen.Add(text)
        If hover Then
            GetType(Control).GetMethod("OnMouseEnter", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(b, {EventArgs.Empty})
        Else
            b.PerformClick()
        End If
    End Sub

    ''' <summary>Lets the program's events and timers run until cond holds or seconds pass.</summary>
    Public Function WaitUntil(cond As Func(Of Boolean), Optional seconds As Double = 10) As Boolean
        Dim until = Now.AddSeconds(seconds)
        While Not cond() And Now < until
            Application.DoEvents()
            Thread.Sleep(10)
        End While
        Return cond()
    End Function

    ''' <summary>Drops a file or folder on a control, through the window's own DragDrop handler.</summary>
    Public Sub Drop(window As Form, handler As String, target As Control, path As String)
        window.GetType().GetMethod(handler, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(window,
            {target, New DragEventArgs(New DataObject(DataFormats.FileDrop, {path}), 0, 0, 0, DragDropEffects.Copy, DragDropEffects.Copy)})
    End Sub

    ''' <summary>Lets the program's events and timers run for a while.</summary>
    Public Sub Pump(Optional seconds As Double = 0.5)
        WaitUntil(Function() False, seconds)
    End Sub

    Public ReadOnly Property Fm As Fm_main
        Get
            Return Global.SimpleSQLite.My.MyProject.Forms.Fm_main
        End Get
    End Property

    Public ReadOnly Dir As String = Application.StartupPath
    Public DbPath As String
    Private started As Boolean

    ''' <summary>
    ''' Starts the program once as its users do: a db_list.csv naming one database, the main
    ''' window shown, then that database chosen with 選択実行, which creates it.
    ''' </summary>
    Public Sub Start()
        If started Then
            ' Back to the started program: an empty table, default word settings, no other window.
            For Each f In Application.OpenForms.Cast(Of Form).Where(Function(x) x IsNot Fm AndAlso x IsNot host).ToList()
                f.Close()
            Next
            IO.File.Delete(IO.Path.Combine(sys_path_ac, "Exact_AComp" & gr_n & ".ini"))
            INI_DEF()
            Fm.CB_eq.Checked = False
            Fm.TabControl1.SelectedIndex = 0
            col_dread()
            M_DataAdapter.sqlc_ex("DELETE FROM TABLE1")
            Return
        End If
        started = True
        For Each d In {"sys", "csv", "tmp"}
            If IO.Directory.Exists(IO.Path.Combine(Dir, d)) Then IO.Directory.Delete(IO.Path.Combine(Dir, d), True)
        Next
        IO.File.Delete(IO.Path.Combine(Dir, "SimpleSQLite.ini"))
        Dim folder = IO.Path.Combine(IO.Path.GetTempPath(), "sstest_" & Guid.NewGuid().ToString("N"))
        IO.Directory.CreateDirectory(folder)
        DbPath = IO.Path.Combine(folder, "test.db")
        IO.File.WriteAllText(IO.Path.Combine(Dir, "db_list.csv"), "test," & DbPath & vbCrLf)
        ' メッセージボックスのボタンをクリックレスにしない: the pointer cannot answer a dialog.
        FM_inifile.put_iro("CB_msg_cl", "True")

        ' No database is chosen yet: the start says so twice (Load, then Shown).
        Answer("OK", "OK")
        Fm.Show()
        Pump(1)
        Fm.LB_com.SelectedIndex = 0
        Answer("OK", "OK", "OK", "OK")
        Fm.B_path_set.PerformClick()
        ' As at the next start, with the database chosen.
        Fm.reload()
    End Sub

    ''' <summary>Rows of TABLE1 as the program counts them.</summary>
    Public Function RowCount() As Integer
        Dim n As Integer
        M_DataAdapter.kensu_get(n)
        Return n
    End Function

    ''' <summary>Writes rows straight into TABLE1, as another client would: values for columns 1 onwards.</summary>
    Public Sub Insert(ParamArray rows()() As String)
        For Each r In rows
            Sql("INSERT INTO TABLE1 VALUES(NULL" & String.Concat(Enumerable.Range(1, 99).Select(Function(i) ",@p" & i)) & ")",
                Enumerable.Range(1, 99).Select(Function(i) If(i <= r.Length, CObj(r(i - 1)), DBNull.Value)).ToArray())
        Next
    End Sub

    ''' <summary>Runs body while another client holds the database's write lock.</summary>
    Public Sub Locked(body As Action)
        Using other As New System.Data.SQLite.SQLiteConnection("Data Source=" & db_now_path)
            other.Open()
            Using cmd = other.CreateCommand()
                cmd.CommandText = "BEGIN IMMEDIATE"
                cmd.ExecuteNonQuery()
            End Using
            body()
        End Using
    End Sub

    ''' <summary>Runs SQL straight on the database (@p1, @p2... take the values) and returns the first column of its rows.</summary>
    Public Function Sql(text As String, ParamArray values() As Object) As List(Of String)
        Dim result As New List(Of String)
        Using cn As New System.Data.SQLite.SQLiteConnection("Data Source=" & db_now_path)
            cn.Open()
            Using cmd = cn.CreateCommand()
                cmd.CommandText = text
                For i = 1 To values.Length
                    cmd.Parameters.AddWithValue("@p" & i, values(i - 1))
                Next
                Using r = cmd.ExecuteReader()
                    While r.Read()
                        result.Add(Convert.ToString(r(0)))
                    End While
                End Using
            End Using
        End Using
        Return result
    End Function
End Module
