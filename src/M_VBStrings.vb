Imports System.Text

Public Class z_VBStrings1
    Public Shared Function LenB(stTarget As String) As Integer
        Return Encoding.GetEncoding("Shift_JIS").GetByteCount(stTarget)
    End Function

End Class
Public Class VBStrings
    ''' <summary>
    ''' Left returns the first iLength characters, or the whole string when iLength is longer; e.g.
    ''' Left("abcde", 9) gives "abcde".
    ''' </summary>
    Public Shared Function Left(stTarget As String, iLength As Integer) As String
        If iLength <= stTarget.Length Then
            Return stTarget.Substring(0, iLength)
        Else
            Return stTarget
        End If
    End Function

    ''' <summary>
    ''' Mid uses VB's 1-based start, hence iStart - 1 for Substring; Mid("abcde", 3) gives "cde",
    ''' and a start past the end gives an empty string.
    ''' </summary>
    Public Shared Function Mid(stTarget As String, iStart As Integer) As String
        If iStart <= stTarget.Length Then
            Return stTarget.Substring(iStart - 1)
        Else
            Return String.Empty
        End If
    End Function

    Public Shared Function Mid(stTarget As String, iStart As Integer, iLength As Integer) As String
        If iStart <= stTarget.Length Then
            ' A length running past the end is clipped: Mid("abcde", 4, 5) has 4 + 5 - 1 = 8 > 5,
            ' so it returns Substring(3) = "de".
            If ((iStart + iLength) - 1) <= stTarget.Length Then
                Return stTarget.Substring(iStart - 1, iLength)
            Else
                Return stTarget.Substring(iStart - 1)
            End If
        Else
            Return String.Empty
        End If
    End Function

    Public Shared Function Right(stTarget As String, iLength As Integer) As String
        If iLength <= stTarget.Length Then
            ' Right("abcde", 2) takes Substring(5 - 2) = "de"; a length beyond the string returns
            ' it whole.
            Return stTarget.Substring(stTarget.Length - iLength)
        Else
            Return stTarget
        End If
    End Function
End Class
