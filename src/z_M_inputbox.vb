''' <summary>
''' The program's own input window: a prompt, a text box holding the default, OK and キャンセル.
''' </summary>
Module z_M_inputbox

    ''' <summary>
    ''' OK returns the text with cancelled False; キャンセル returns "" with cancelled True.
    ''' </summary>
    Public Function exact_inputbox(ByVal prompt As String, ByVal default_d As String, ByVal mode As Integer, ByRef cancelled As Boolean) As String
        Using f As New Form
            f.Text = My.Application.Info.AssemblyName
            f.FormBorderStyle = FormBorderStyle.FixedDialog
            f.StartPosition = FormStartPosition.CenterScreen
            f.TopMost = True
            f.MinimizeBox = False
            f.MaximizeBox = False

            Dim l As New Label
            l.AutoSize = True
            ' A MaximumSize height of 0 caps the label at 500 pixels wide but lets it grow
            ' downward, so a long prompt wraps instead of widening the window.
            l.MaximumSize = New Size(500, 0)
            l.Location = New Point(12, 12)
            l.Text = prompt
            f.Controls.Add(l)

            Dim tb As New TextBox
            ' Each control is placed under the Bottom of the one before, so the label must get its
            ' text and size before the text box and buttons are positioned.
            tb.Location = New Point(12, l.Bottom + 8)
            tb.Width = 400
            tb.Text = default_d
            f.Controls.Add(tb)

            Dim ok As New Button
            ok.Text = "OK"
            ok.DialogResult = DialogResult.OK
            ok.Location = New Point(12, tb.Bottom + 8)
            f.Controls.Add(ok)

            Dim cancel As New Button
            cancel.Text = "キャンセル"
            cancel.DialogResult = DialogResult.Cancel
            cancel.Location = New Point(ok.Right + 8, tb.Bottom + 8)
            f.Controls.Add(cancel)

            ' The width follows whichever of label or text box reaches further right, plus a
            ' 12-pixel margin; e.g. a label ending at 312 and the 400-wide box starting at 12 give
            ' 412 + 12 = 424.
            f.ClientSize = New Size(Math.Max(l.Right, tb.Right) + 12, ok.Bottom + 12)
            f.AcceptButton = ok
            f.CancelButton = cancel
            ' Esc or the close box also ends the dialog with a result other than OK, so those take
            ' the cancelled branch too.
            If f.ShowDialog() = DialogResult.OK Then
                cancelled = False
                ' The text is read while still inside Using, before the form and its text box are
                ' disposed.
                Return tb.Text
            End If
            cancelled = True
            Return ""
        End Using
    End Function

End Module
