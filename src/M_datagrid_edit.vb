''' <summary>
''' Turns one DataGridView row into SQL fragments. now_data_get_dg copies the cells of a 1-based row
''' into the shared LB_colxd_dg array, so it must run before the builder functions, which read that
''' array from index 1 to max_columns. In that array a single space marks an empty cell and is
''' written as NULL, and embedded single quotes are doubled.
''' </summary>
Module M_datagrid_edit
    'dbから取得したデータの列名、1からの添え字をいれる 例　Byte から 7のとき６が入る
    Public row_n() As Integer


    Public resultArray() As Integer

    Sub now_data_get_dg(ByVal tmp_n As Integer)
        Dim col_c As Integer = 0
        For col_c = 0 To max_columns
            Try
                ' tmp_n is 1-based, so row 1 reads grid index 0; an out-of-range row or column
                ' lands in the Catch and leaves "" in that slot.
                Dim str As String = Fm_main.DataGridView1.Item(col_c, tmp_n - 1).Value
                ' The single space is the marker the builders turn into NULL.
                If str = "" Then : str = " " : End If
                LB_colxd_dg(col_c) = str
            Catch ex As Exception
                LB_colxd_dg(col_c) = ""
            End Try
        Next
    End Sub


    Function data_edit_code_dg()
        On Error GoTo ErrHandler
        Dim str As Object = ""

        Dim ii As Integer = 1
        Dim qt As String

        ' Index 0 is skipped. Columns 1 to max_columns-1 get a trailing comma and the last one is
        ' appended without it, so with max_columns 3 and values a, blank, c the result is
        ' col1='a',col2=NULL,col3='c' (using the names in col_name).
        Do
            If LB_colxd_dg(ii) = " " Then
                qt = "NULL"
            Else
                qt = "'" & Replace(LB_colxd_dg(ii), "'", "''") & "'"
            End If
            str = str & col_name(ii) & "=" & qt & ","
            ii = ii + 1
        Loop Until ii > max_columns - 1

        If LB_colxd_dg(ii) = " " Then
            qt = "NULL"
        Else
            qt = "'" & Replace(LB_colxd_dg(ii), "'", "''") & "'"
        End If

        str = str & col_name(ii) & "=" & qt
        Return str
ErrHandler:
        Debug.Print("Error! ")
        Return str
    End Function

    Function data_edit_code_dg_ins()
        On Error GoTo ErrHandler
        Dim str As Object = ""

        Dim ii As Integer = 1
        Dim qt As String

        Do
            If LB_colxd_dg(ii) = " " Then
                qt = "NULL"
            Else
                qt = "'" & Replace(LB_colxd_dg(ii), "'", "''") & "'"
            End If
            ' Only values are written, in column order, for a VALUES list, so the result relies on
            ' the table's column order.
            str = str & qt & ","
            ii = ii + 1
        Loop Until ii > max_columns - 1

        If LB_colxd_dg(ii) = " " Then
            qt = "NULL"
        Else
            qt = "'" & Replace(LB_colxd_dg(ii), "'", "''") & "'"
        End If

        str = str & qt
        Return str
ErrHandler:
        Debug.Print("Error! ")
        Return str
    End Function

    Function data_edit_code_dg_memo()
        'メモも考慮した関数
        Dim qt As String
        On Error GoTo ErrHandler
        Dim str As Object = ""

        Dim ii As Integer = 1

        Do

            ' Blank middle columns are left out rather than set to NULL, so an UPDATE built from
            ' this leaves them unchanged; only the last column is still written as NULL.
            If LB_colxd_dg(ii) = " " Then
            Else
                qt = "'" & Replace(LB_colxd_dg(ii), "'", "''") & "'"
                str = str & col_name(ii) & "=" & qt & ","
            End If
            ii = ii + 1
        Loop Until ii > max_columns - 1

        If LB_colxd_dg(ii) = " " Then
            qt = "NULL"
        Else
            qt = "'" & Replace(LB_colxd_dg(ii), "'", "''") & "'"
        End If

        str = str & col_name(ii) & "=" & qt
        Return str
ErrHandler:
        Debug.Print("Error! data_edit_code_dg")
        Return str
    End Function

    Function endd_chk_dg(ByVal di As Integer)
        On Error GoTo ErrHandler
        Dim str As Object
        str = False

        ' Returns True at the first column from di to max_columns holding anything but the blank
        ' marker, and False when all of them are blank.
        For ii As Integer = di To max_columns
            If LB_colxd_dg(ii) = " " Then
            Else : Return True
            End If
        Next

        Return str
ErrHandler:
        Debug.Print("Error! endd_chk_dg")
        Return str
    End Function


End Module
