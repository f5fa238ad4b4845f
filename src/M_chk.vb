''' <summary>
''' Numeric checks: a string counts as numeric when Double.TryParse accepts it with any number
''' style, and the object overload tests the object's ToString text.
''' </summary>
Module M_chk
    Public Class Validation

        ''' <summary>数字に変換できるかチェックする</summary>
        ''' <param name="stTarget">対象とする文字列</param>
        ''' <returns>[true]数値に変換可能,[false]数値に変換不可</returns>
        ''' <remarks>空の文字列、Nothingは[false]が返ります</remarks>
        Public Shared Function IsNumeric(ByVal stTarget As String) As Boolean
            Dim db As Double

            ' A Nothing provider means current-culture number formats apply.
            Return System.Double.TryParse(stTarget, _
                    System.Globalization.NumberStyles.Any, _
                    Nothing, _
                    db)
        End Function
        Public Shared Function IsNumeric(ByVal oTarget As Object) As Boolean

            Return M_chk.Validation.IsNumeric(oTarget.ToString())
        End Function

    End Class

End Module
