''' <summary>
''' The program's own message window: the message on yellow, one to three buttons and no close box,
''' so that a button always answers.
''' </summary>
Module z_M_msgb
    ''' <summary>
    ''' True: only a click answers. False: a button also answers when the pointer enters it.
    ''' </summary>
    Public Exact_mbs As Boolean
    ''' <summary>
    ''' After each window, Exact_msgc sets clpbn and Exact_msg to the button number of the answer,
    ''' counted from 1.
    ''' </summary>
    Public clpbn As Integer
    Public clk As Boolean
    Public Exact_msg As Integer
    ''' <summary>
    ''' Set by Exact_msgc to True for any answer but button 1.
    ''' </summary>
    Public Eb_cb1_r As Boolean

    Public Sub Exact_msgc(ByVal title As String, ByVal message As String, ByVal buttons As Integer, ByVal flag1 As Boolean, ByVal flag2 As Boolean, ByVal mbs As Boolean, ByVal n As Integer, ByVal caption1 As String, ByVal caption2 As String, ByVal caption3 As String, ByRef pressed As Integer, ByRef clicked As Boolean)
        Dim captions() As String = {caption1, caption2, caption3}
        Dim answer As Integer
        Using f As New Form
            ' An empty title falls back to the assembly name.
            f.Text = If(title = "", My.Application.Info.AssemblyName, title)
            f.ControlBox = False
            f.FormBorderStyle = FormBorderStyle.FixedDialog
            f.StartPosition = FormStartPosition.CenterScreen
            f.TopMost = True
            f.BackColor = Color.Yellow

            Dim l As New Label
            l.AutoSize = True
            l.MaximumSize = New Size(600, 0)
            l.Padding = New Padding(12)
            l.Text = message
            f.Controls.Add(l)

            Dim bar As New FlowLayoutPanel
            bar.AutoSize = True
            ' The bar starts below the label's preferred height, which already includes the
            ' 12-pixel padding above and below the text.
            bar.Location = New Point(12, l.PreferredSize.Height + 8)
            f.Controls.Add(bar)

            ' Button i takes caption i, so caption1 goes on button 1; an empty caption becomes OK
            ' on the first button and キャンセル on any other.
            For i As Integer = 1 To buttons
                Dim b As New Button
                b.Tag = i
                b.BackColor = SystemColors.Control
                b.AutoSize = True
                If captions(i - 1) <> "" Then
                    b.Text = captions(i - 1)
                Else
                    b.Text = If(i = 1, "OK", "キャンセル")
                End If
                ' The closure stores the button's Tag in the local answer and closes the form,
                ' which ends ShowDialog below.
                AddHandler b.Click, Sub(s, e)
                                        answer = CInt(CType(s, Button).Tag)
                                        f.Close()
                                    End Sub
                If Not mbs Then
                    ' PerformClick runs the same Click handler, so entering a button answers
                    ' exactly as clicking it would.
                    AddHandler b.MouseEnter, Sub(s, e) CType(s, Button).PerformClick()
                End If
                bar.Controls.Add(b)
            Next
            ' The width is the larger of the label and the button bar plus 24, so neither is cut
            ' off; the height ends 12 below the bar.
            f.ClientSize = New Size(Math.Max(l.PreferredSize.Width, bar.PreferredSize.Width + 24), bar.Bottom + 12)
            f.ShowDialog()
        End Using

        ' The answer goes both to the ByRef result and to the module fields, so callers can read
        ' it either way; e.g. answer 2 sets Eb_cb1_r True.
        pressed = answer
        clpbn = answer
        Exact_msg = answer
        Eb_cb1_r = (answer <> 1)
        clicked = True
    End Sub

End Module
