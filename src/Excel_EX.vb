Module Excel_EX

    ''' <summary>
    ''' Brings the Excel window that shows the file to the front; nothing when there is none.
    ''' </summary>
    Public Sub Excel_act(ByVal csv_f As String)
        On Error GoTo L0
        For Each myProcess As Process In Process.GetProcessesByName("Excel")
            If myProcess.MainWindowTitle.Contains(IO.Path.GetFileName(csv_f)) Then
                AppActivate(myProcess.MainWindowTitle)
                Exit For
            End If
        Next
        Exit Sub
L0:
        Debug.Print("Error! Excel_act")
    End Sub

End Module
