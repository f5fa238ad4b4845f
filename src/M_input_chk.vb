' Validates and normalises user-entered text according to a named input kind. input_kd_set fills
' the input_kd table with kind names at fixed slot numbers. input_tchk finds a name in that table
' and uses the slot number to pick one checker. Each checker returns True or False and writes the
' normalised text into ret_d by reference, and input_tchk then reports a failure or a changed
' value through Exact_msgc. input_kd_set must run before input_tchk, because otherwise no name
' matches and every check fails.
Option Explicit On

Module M_input_chk
    ''' <summary>
    ''' Maps slot numbers 0 to 1000 to kind names, with unset slots left as Nothing. The slot
    ''' number, not the name, selects the checker, so a new kind needs both a slot filled here and a
    ''' matching Case in input_tchk.
    ''' </summary>
    Public input_kd(1000) As String
    ''' <summary>
    ''' Fills fixed slots only, so calling it again just rewrites the same values.
    ''' </summary>
    Sub input_kd_set()
        On Error GoTo Error1

        '''1000番単位で種類を分ける
        '''input_kd_setの中に登録する
        '''input_tchkの中に処理を登録する

        '***** 100:数値・電話番号・パスワード *****
        input_kd(101) = "数値"
        input_kd(102) = "桁区切り数値"

        input_kd(111) = "郵便番号"
        input_kd(121) = "メールアドレス"
        input_kd(131) = "URL"
        input_kd(141) = "電話番号"
        input_kd(151) = "パス"

        '***** 160 日付 ******
        input_kd(161) = "Date"
        input_kd(162) = "Time"

        '***** カナ・英数　200 全角　*****
        input_kd(211) = "全角"
        input_kd(212) = "全角大"
        input_kd(213) = "全角小"

        '***** カナ・英数 220: 半角 *****
        input_kd(221) = "半角"
        input_kd(222) = "半角大"
        input_kd(223) = "半角小"

        input_kd(224) = "英数半角"
        input_kd(225) = "英数半角大"
        input_kd(226) = "英数半角小"

        input_kd(231) = "カ全英数半大"
        input_kd(232) = "カ全英数半小"
        input_kd(233) = "カ全"


        Exit Sub
Error1: Debug.Print("Error! ")
    End Sub

    Function input_tchk(ByVal workn As String, ByVal ch_data As String, ByRef ret_d As String)
        '''種類を調べて、文字種のチェックを行う
        On Error GoTo Error1

        Dim i0 As Integer
        Dim no As Integer

        '''文字種別
        For i0 = 100 To 1000 '登録してある入力データの数
            ' Linear scan from slot 100, where the first match wins, so a duplicated name resolves
            ' to the lowest slot. An empty workn equals the unset slot 100 under VB string
            ' comparison, so no becomes 100 and no checker runs. An unknown name leaves no at 0.
            If input_kd(i0) = workn Then
                no = i0
                Exit For
            End If
        Next
        ' Set before dispatch so that a no value without a Case (0, 100 or an unlisted slot) falls
        ' through as a failure.
        input_tchk = False

        Select Case no
            Case 101 : input_tchk = fu_suti(ch_data, ret_d)
            Case 102 : input_tchk = fu_suti3(ch_data, ret_d)

            Case 111 : input_tchk = fu_yubin(ch_data, ret_d)
            Case 121 : input_tchk = fu_madress(ch_data, ret_d)
            Case 131 : input_tchk = fu_url(ch_data, ret_d)
            Case 141 : input_tchk = fu_tel(ch_data, ret_d)
            Case 151 : input_tchk = fu_path(ch_data, ret_d)

            Case 161 : input_tchk = fu_date(ch_data, ret_d)
            Case 162 : input_tchk = fu_date1(ch_data, ret_d)


            Case 211 : input_tchk = fu_zenkaku(ch_data, ret_d)
            Case 212 : input_tchk = fu_zenkaku_l(ch_data, ret_d)
            Case 213 : input_tchk = fu_zenkaku_s(ch_data, ret_d)

            Case 221 : input_tchk = fu_hankaku(ch_data, ret_d)
            Case 222 : input_tchk = fu_hankaku_l(ch_data, ret_d)
            Case 223 : input_tchk = fu_hankaku_s(ch_data, ret_d)

            ' The third argument picks the letter case of the narrowed text: 0 keeps it, 1
            ' upper-cases it and 2 lower-cases it.
            Case 224 : input_tchk = eisu_hankaku(ch_data, ret_d, 0)
            Case 225 : input_tchk = eisu_hankaku(ch_data, ret_d, 1)
            Case 226 : input_tchk = eisu_hankaku(ch_data, ret_d, 2)

            Case 231 : input_tchk = fu_kanadai_l(ch_data, ret_d)
            Case 232 : input_tchk = fu_kanadai_s(ch_data, ret_d)
            Case 233 : input_tchk = fu_kanazen(ch_data, ret_d)

        End Select

        If Not input_tchk Then
            ' The kind name in the message is read from input_kd(no), so for an unknown kind (no =
            ' 0) it is empty.
            Exact_msgc("", "入力したデータは、" & input_kd(no) & "ではありません。", 1, False, False, Exact_mbs, 0, "", "", "", clpbn, clk)
        Else
            ' A correction is reported only when the checker produced a non-empty value that
            ' differs from the input, e.g. postal "1234567" becomes "123-4567". An empty result is
            ' never reported.
            If (Not ret_d = "") And (Not ch_data = ret_d) Then
                Exact_msgc("", "【" & ch_data & "】を【" & ret_d & "】に修正しました。", 1, False, False, Exact_mbs, 0, "", "", "", clpbn, clk)
            End If

        End If

        Exit Function
Error1: Debug.Print("Error! ")
    End Function
    ''' <summary>
    ''' Double.TryParse with default styles uses the current culture and also accepts thousands
    ''' separators and exponents, e.g. "1,000" or "1e3". On success the input is returned unchanged,
    ''' so no correction is reported. On failure ret_d keeps whatever the caller passed in.
    ''' </summary>
    Function fu_suti(ByVal str As String, ByRef ret_d As String)
        On Error GoTo Error1

        Dim d As Double

        ''''数字
        If (Double.TryParse(str, d)) Then
            ret_d = str
            fu_suti = True
        Else
            fu_suti = False
        End If
        Exit Function
Error1: Debug.Print("Error! ")
    End Function
    Function fu_suti3(ByVal str As String, ByRef ret_d As String)
        On Error GoTo Error1

        Dim d As Double

        ''''数字3区切り　Lngとか何でもOK
        If (Double.TryParse(str, d)) Then
            ' "#,0" groups by thousands and drops decimals with rounding: 1234567.8 gives
            ' "1,234,568", and zero gives "0".
            ret_d = d.ToString("#,0")
            fu_suti3 = True
        Else
            fu_suti3 = False
        End If
        Exit Function
Error1: Debug.Print("Error! ")
    End Function

    ''' <summary>
    ''' Accepts two forms. A hyphenated 3-4 code is returned as is, and seven bare digits are
    ''' rewritten with a hyphen.
    ''' </summary>
    Function fu_yubin(ByVal tg_w As String, ByRef ret_d As String)
        On Error GoTo Error1

        '郵便番号を数値で返す

        If System.Text.RegularExpressions.Regex.IsMatch( _
                  tg_w, _
                  "^\d\d\d-\d\d\d\d$", _
                  System.Text.RegularExpressions.RegexOptions.ECMAScript) Then

            Console.WriteLine("郵便番号です")
            ret_d = tg_w
            fu_yubin = True
            Exit Function

        End If

        If tg_w.Length = 7 Then
            If System.Text.RegularExpressions.Regex.IsMatch(tg_w, "^\d{7}$", System.Text.RegularExpressions.RegexOptions.ECMAScript) Then
                ' Splits after the third digit: "1234567" gives "123" & "-" & "4567".
                ret_d = Left(tg_w, 3) & "-" & Mid(tg_w, 4, 4)
                fu_yubin = True
            Else
                ret_d = ""
                fu_yubin = False
            End If
        Else
            ret_d = ""
            fu_yubin = False
        End If

        Exit Function
Error1: Debug.Print("Error! ")
    End Function
    ''' <summary>
    ''' Returns the input unchanged on a match and clears ret_d otherwise, so a match is never
    ''' reported as a correction.
    ''' </summary>
    Function fu_madress(ByVal tg_w As String, ByRef ret_d As String)
        On Error GoTo Error1

        'メールアドレス
        If System.Text.RegularExpressions.Regex.IsMatch( _
                  tg_w, _
                  "^[A-Z0-9._%+-]+@[A-Z0-9.-]+\.[A-Z]{2,4}$", _
                  System.Text.RegularExpressions.RegexOptions.IgnoreCase) Then

            Console.WriteLine("メールアドレスのようです")
            ret_d = tg_w
            fu_madress = True
            Exit Function

        Else
            ret_d = ""
            fu_madress = False
            Exit Function
        End If

        Exit Function
Error1: Debug.Print("Error! ")
    End Function
    Function fu_url(ByVal tg_w As String, ByRef ret_d As String)
        On Error GoTo Error1

        'URL
        If System.Text.RegularExpressions.Regex.IsMatch( _
                          tg_w, _
                          "^s?https?://[-_.!~*'()a-zA-Z0-9;/?:@&=+$,%#]+$") Then

            Console.WriteLine("URLのようです")
            ret_d = tg_w
            fu_url = True
            Exit Function
        Else
            ret_d = ""
            fu_url = False
            Exit Function
        End If

        Exit Function
Error1: Debug.Print("Error! ")
    End Function


    Function fu_tel(ByVal tg_w As String, ByRef ret_d As String)
        On Error GoTo Error1

        '電話番号
        If System.Text.RegularExpressions.Regex.IsMatch( _
                  tg_w, _
                  "^0\d{1,4}-\d{1,4}-\d{4}$") Then

            Console.WriteLine("電話番号のようです")
            ret_d = tg_w
            fu_tel = True
            Exit Function
        Else
            ret_d = ""
            fu_tel = False
            Exit Function
        End If

        Exit Function
Error1: Debug.Print("Error! ")
    End Function
    ''' <summary>
    ''' Two independent tests run in order, and the second can turn a failed first test into
    ''' success.
    ''' </summary>
    Function fu_path(ByVal tg_w As String, ByRef ret_d As String)
        On Error GoTo Error1

        'ファイルパス
        Dim invalidChars As String = _
    New String(System.IO.Path.GetInvalidFileNameChars())
        Dim invalidReStr As String = _
            System.Text.RegularExpressions.Regex.Escape(invalidChars)
        Dim driveReStr As String = "[a-z]:"
        Dim sepReStr As String = _
            System.Text.RegularExpressions.Regex.Escape( _
                System.IO.Path.DirectorySeparatorChar.ToString())

        ' The pattern is a drive like "c:" or a leading separator, then one or more segments, each
        ' a separator followed by characters that are not invalid in file names. For example,
        ' "c:\tmp\a.txt" matches while "c:" alone does not.
        If System.Text.RegularExpressions.Regex.IsMatch( _
            tg_w, _
            String.Format("^(?:{0}|{2})(?:{2}[^{1}]+)+$",
                          driveReStr, invalidReStr, sepReStr),
            System.Text.RegularExpressions.RegexOptions.IgnoreCase) Then

            Console.WriteLine("ファイルパスのようです")
            ret_d = tg_w
            fu_path = True
        Else
            ret_d = ""
            fu_path = False
        End If

        ''追加のパス
        Dim l As String
        ' Runs whatever the regex decided: any input whose first two characters are c: to g: in
        ' either case is accepted and returned unchanged, e.g. "D:" alone. Left copes with inputs
        ' shorter than two characters.
        l = tg_w.ToLower
        l = Left(l, 2)

        If l = "c:" Or l = "d:" Or l = "e:" Or l = "f:" Or l = "g:" Then
            ret_d = tg_w
            fu_path = True
        End If

        Exit Function
Error1: Debug.Print("Error! ")
    End Function

    ''' <summary>
    ''' Parses with the current culture and returns the culture's short date form. An input carrying
    ''' a time or a different layout therefore comes back changed and is reported as corrected.
    ''' </summary>
    Function fu_date(ByVal tg_w As String, ByRef ret_d As String)
        On Error GoTo Error1

        Dim [CDATE] As Date
        ret_d = ""
        If (Date.TryParse(tg_w, [CDATE])) Then
            [CDATE] = Date.Parse(tg_w)
            ret_d = [CDATE].ToShortDateString()
            fu_date = True
        Else
            ret_d = ""
            fu_date = False
        End If

        Exit Function
Error1: Debug.Print("Error! ")
    End Function
    ''' <summary>
    ''' Same parse as fu_date but returns only the short time form. A date-only input parses as
    ''' midnight and yields midnight's time string.
    ''' </summary>
    Function fu_date1(ByVal tg_w As String, ByRef ret_d As String)
        On Error GoTo Error1

        Dim [CDATE] As Date
        ret_d = ""
        If (Date.TryParse(tg_w, [CDATE])) Then
            [CDATE] = Date.Parse(tg_w)
            ret_d = [CDATE].ToShortTimeString()
            fu_date1 = True
        Else
            ret_d = ""
            fu_date1 = False
        End If

        Exit Function
Error1: Debug.Print("Error! ")
    End Function

    ''' <summary>
    ''' StrConv with vbWide widens narrow characters and never fails on text, so kinds 211 to 213
    ''' always succeed. A change is reported when anything was widened.
    ''' </summary>
    Function fu_zenkaku(ByVal str As String, ByRef ret_d As String)
        On Error GoTo Error1

        ret_d = StrConv(str, vbWide)
        fu_zenkaku = True

        Exit Function
Error1: Debug.Print("Error! ")
    End Function
    Function fu_zenkaku_l(ByVal str As String, ByRef ret_d As String)
        On Error GoTo Error1

        ret_d = StrConv(str, vbWide)
        ' Upper-cases after widening. Full-width Latin letters have case mappings, so "ａｂ" becomes
        ' "ＡＢ".
        ret_d = UCase(ret_d)
        fu_zenkaku_l = True

        Exit Function
Error1: Debug.Print("Error! ")
    End Function
    Function fu_zenkaku_s(ByVal str As String, ByRef ret_d As String)
        On Error GoTo Error1

        ret_d = StrConv(str, vbWide)
        ret_d = ret_d.toLOWER
        fu_zenkaku_s = True

        Exit Function
Error1: Debug.Print("Error! ")
    End Function

    Function fu_hankaku(ByVal str As String, ByRef ret_d As String)
        On Error GoTo Error1

        ' Narrowing counterpart of fu_zenkaku, with the same always-True result.
        ret_d = StrConv(str, vbNarrow)
        fu_hankaku = True

        Exit Function
Error1: Debug.Print("Error! ")
    End Function
    Function fu_hankaku_l(ByVal str As String, ByRef ret_d As String)
        On Error GoTo Error1

        ret_d = StrConv(str, vbNarrow)
        ret_d = UCase(ret_d)
        fu_hankaku_l = True

        Exit Function
Error1: Debug.Print("Error! ")
    End Function
    Function fu_hankaku_s(ByVal str As String, ByRef ret_d As String)
        On Error GoTo Error1

        ret_d = StrConv(str, vbNarrow)
        ret_d = ret_d.toLOWER
        fu_hankaku_s = True

        Exit Function
Error1: Debug.Print("Error! ")
    End Function

    ''' <summary>
    ''' Two stages: first narrow and upper-case the alphanumerics, then widen half-width katakana.
    ''' For example, "ｱｲａｂ１" becomes "ABC"-style "AB1" in the first stage and "アイAB1" overall. It
    ''' fails only when the first stage returns empty text.
    ''' </summary>
    Function fu_kanadai_l(ByVal str As String, ByRef ret_d As String)
        On Error GoTo Error1


        Dim str1 As String

        If eisu_hankaku(str, ret_d, 1) Then
            str1 = ret_d
            fu_kanadai_l = True
        Else
            ret_d = ""
            fu_kanadai_l = False
            Exit Function
        End If
        If fu_kanazen(str1, ret_d) Then
            fu_kanadai_l = True
        Else
            ret_d = ""
            fu_kanadai_l = False
        End If


        Exit Function
Error1: Debug.Print("Error! ")
    End Function
    ''' <summary>
    ''' Lower-case counterpart of fu_kanadai_l, using code 2 in the first stage.
    ''' </summary>
    Function fu_kanadai_s(ByVal str As String, ByRef ret_d As String)
        On Error GoTo Error1

        Dim str1 As String
        If eisu_hankaku(str, ret_d, 2) Then
            str1 = ret_d
        Else
            ret_d = ""
            fu_kanadai_s = False
        End If
        If fu_kanazen(str1, ret_d) Then
            fu_kanadai_s = True
        Else
            ret_d = ""
            fu_kanadai_s = False
        End If

        Exit Function
Error1: Debug.Print("Error! ")
    End Function

    Function fu_kanazen(ByVal str As String, ByRef ret_d As String)
        On Error GoTo Error1

        ' TOZENKANA sets True after converting, so this returns False only if that call leaves its
        ' result unset.
        If TOZENKANA(str, ret_d) Then
            fu_kanazen = True
        Else
            ret_d = ""
            fu_kanazen = False
        End If

        Exit Function
Error1: Debug.Print("Error! ")
    End Function

    Function TOZENKANA(ByVal str As String, ByRef ret_d As String)
        On Error GoTo Error1

        Dim s As String
        s = ToZenkakuKana(str)

        ret_d = s
        TOZENKANA = True

        Exit Function
Error1: Debug.Print("Error! ")
    End Function
    ''' <summary>
    ''' Only runs of U+FF61 to U+FF9F are passed to StrConv, so every other character, including
    ''' narrow Latin letters and digits, stays as it is.
    ''' </summary>
    Function ToZenkakuKana(ByVal in_strData As String)
        Return System.Text.RegularExpressions.Regex.Replace(in_strData, "[\uFF61-\uFF9F]+", Function(in_match As System.Text.RegularExpressions.Match) StrConv(in_match.ToString(), VbStrConv.Wide))
    End Function

    Function eisu_hankaku(ByVal input As String, ByRef ret_d As String, ByVal cod As Integer)
        On Error GoTo Error1

        Dim hankaku As String

        ' 関数を呼び出して半角へ変換する
        hankaku = abc123ToHankaku(input)

        ' The converted text is empty only when the input is empty, which is the only failure
        ' here. A cod outside 0 to 2 returns without setting ret_d or a result.
        If Not hankaku = "" Then
            If cod = 0 Then ret_d = hankaku : eisu_hankaku = True
            If cod = 1 Then ret_d = hankaku.ToUpper() : eisu_hankaku = True
            If cod = 2 Then ret_d = hankaku.ToLower() : eisu_hankaku = True
        Else
            ret_d = ""
            eisu_hankaku = False
            Exit Function
        End If

        Exit Function
Error1: Debug.Print("Error! ")
    End Function
    ''' <summary>
    ''' Narrows only full-width digits, Latin letters, colon, comma, hyphen-minus and the
    ''' ideographic space, e.g. "ＡＢ－１２" gives "AB-12". Other characters, such as kana, are left as
    ''' they are.
    ''' </summary>
    Function abc123ToHankaku(ByVal s As String) As String
        On Error GoTo Error1

        Dim reg As New System.Text.RegularExpressions.Regex(
    "[０-９Ａ-Ｚａ-ｚ：，－　]+")

        abc123ToHankaku = reg.Replace(s, AddressOf myReplacer)
        Exit Function
Error1: Debug.Print("Error! ")
    End Function
    ''' <summary>
    ''' Match evaluator for abc123ToHankaku, called once per matched run.
    ''' </summary>
    Public Function myReplacer(ByVal m As System.Text.RegularExpressions.Match) As String
        On Error GoTo Error1

        Return StrConv(m.Value, VbStrConv.Narrow)
Error1: Debug.Print("Error! ")
    End Function

End Module
