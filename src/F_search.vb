''' <summary>
''' Builds thirty buttons at load, each with a caption label above it, in three columns of ten, and
''' wires them all to one click handler that shows the clicked button's name. The search button
''' rewrites the text of the control named Button5, found through M_sqlite_main.FindControl, which
''' relies on the names given at load. elabel holds only the most recently created label.
''' </summary>
Public Class F_search
    Dim WithEvents elabel As Label
    Dim testButtons() As Button

    Private Sub F_serch_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' An error jumps to MEET, which only prints to debug output; labels already added stay on
        ' the form, while buttons are added only after the loop finishes.
        On Error GoTo MEET
        Me.TopMost = True
        Me.AutoSize = True
        Me.SuspendLayout()

        Dim ix As Integer
        Dim iy As Integer
        Dim xp As Integer = 20
        Dim yp As Integer = 70
        Dim wd As Integer = 200
        Dim he As Integer = 19
        Dim n1 As Integer
        Dim fx As Integer


        ReDim testButtons(29)
        For ix = 0 To 29
            testButtons(ix) = New Button
            ' The row offset reads the new button's default height before SetBounds resizes it;
            ' with a height of 23 and n1 = 1, 23 * 1 * 2.3 + 70 = 122.9, which converts to 123,
            ' and the label then sits 15 pixels higher at 108.
            iy = testButtons(ix).Height * n1 * 2.3 + yp
            testButtons(ix).SetBounds(xp + fx, iy, wd, he)
            testButtons(ix).Name = "Button" & CType(ix, String)
            AddHandler testButtons(ix).Click, AddressOf testButtons_Click
            elabel = New Label
            Me.Controls.Add(elabel)
            iy = iy - 15
            elabel.SetBounds(xp + fx, iy, wd, he)
            ' ix = 12 gives "No.12(1012)".
            elabel.Text = "No." & CType(ix, String) & "(" & CType(1000 + ix, String) & ")"
            elabel.Name = "lf_field" & CType(ix, String)
            ' After the tenth row n1 restarts and the column moves 250 pixels right, so the
            ' columns start at x = 20, 270 and 520.
            If n1 = 9 Then
                n1 = 0
                fx = fx + 250
            Else
                n1 = n1 + 1
            End If
        Next
        Me.Controls.AddRange(testButtons)
        ' Passing False ends the suspension without forcing an immediate layout pass.
        Me.ResumeLayout(False)

        Exit Sub
MEET:
        Debug.Print("Error! ")
    End Sub
    Private Sub testButtons_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        ' All generated buttons share this handler, so the sender tells which one was clicked, for
        ' example "Button5".
        MessageBox.Show(CType(sender, Button).Name)

    End Sub

    Private Sub B_serch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles B_serch.Click

        Call testxx()
     
    End Sub

    Public Sub testxx()
        Dim sg As Integer

        ' Repeats the lookup until FindControl returns a control, then sets its text and leaves;
        ' sg counts the passes.
        Do
            'display cont no.5
            Dim ctlX As Control

            ctlX = M_sqlite_main.FindControl(Me, "Button" & 5)
            If (ctlX IsNot Nothing) Then

                ctlX.Text = "zzzzz"
                Exit Do
            End If

            sg = sg + 1
        Loop
    End Sub

    ''' <summary>
    ''' An earlier form of F_serch_Load, kept but not run at load.
    ''' </summary>
    Private Sub F_input_Load_bak(ByVal sender As System.Object, ByVal e As System.EventArgs)
        On Error GoTo MEET
        Me.TopMost = True
        Me.AutoSize = True
        Me.SuspendLayout()

        Dim ix As Integer
        Dim iy As Integer
        Dim xp As Integer = 20
        Dim yp As Integer = 70
        Dim wd As Integer = 200
        Dim he As Integer = 19
        Dim n1 As Integer
        Dim fx As Integer


        ReDim testButtons(29)
        For ix = 0 To 29
            ' Unlike the load routine, no click handler is attached and the label text is "test "
            ' plus the index.
            testButtons(ix) = New Button
            iy = testButtons(ix).Height * n1 * 2.3 + yp
            testButtons(ix).SetBounds(xp + fx, iy, wd, he)
            testButtons(ix).Name = "Button" & CType(ix, String)
            elabel = New Label
            Me.Controls.Add(elabel)
            iy = iy - 15
            elabel.SetBounds(xp + fx, iy, wd, he)
            elabel.Text = "test " & CType(ix, String)
            elabel.Name = "lf_field" & CType(ix, String)
            If n1 = 9 Then
                n1 = 0
                fx = fx + 250
            Else
                n1 = n1 + 1
            End If
        Next
        Me.ResumeLayout()
        
        Exit Sub
MEET:
        Debug.Print("Error! ")
    End Sub


    Private Sub B_close_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles B_close.Click
        Me.Close()
    End Sub
End Class
