''' <summary>
''' Prepares Tcl-style source held in Form1.InTxt for per-statement processing. TCL_Split tidies the
''' blanks around braces and semicolons on each line and joins the lines into Form1.TxtAll with
''' Chr(174) as the statement separator, recording the source line of every character. It then
''' writes each proc, with any text before it, and any trailing code into a pair of temp files: one
''' with the text, one with a line number per character. TCL_pre1 runs the proc, if, for, foreach,
''' while and switch rewrites, which split headers, bodies and closing braces into separate
''' statements while keeping each character at its position. dp_calc supplies the nesting depth that
''' every brace search relies on, and TCL_ChopCode turns a text plus its line map back into
''' Form1.InTxt lines.
''' </summary>
Module TCL_Spec

    Sub TCL_Conditioning()
        Dim rline As String
        For j = 1 To Form1.NTXT
            RepStrgAll(Form1.InTxt(j), vbTab, " ", rline)
            Form1.InTxt(j) = rline
        Next j
    End Sub

    ''' <summary>
    ''' ICNT returns the number of unit file pairs written. Each unit runs from the end of the
    ''' previous one through the closing brace of the next proc, so text before a proc travels with
    ''' it. Code after the last proc forms a final unit only if it holds a brace, letter or digit.
    ''' </summary>
    Sub TCL_Split(ByRef ICNT As Integer)

        ' True when the previous line ended in a backslash, making this line a continuation.
        Dim doit As Boolean = False

        ' One entry per character plus one per line separator, so the joined text must fit in
        ' 90000 positions.
        Dim tabkey(90000) As Integer
        ' Maps each position of Form1.TxtAll to its source line; filled in the second pass as
        ' characters are copied or dropped.
        Dim tabkey1() As Integer
        Dim ool1() As Short
        Dim ch As String
        Dim tabcnt As Long = 0
        Dim iset As Integer
        Dim jlp, klp, llp, mlp, nlp As Integer
        Dim jfrom As Integer
        Dim L_txt As Integer

        Dim Oholder As String
        ' All lines joined, each followed by a Chr(174) separator; its positions match tabkey.
        Dim holder As String = ""

        For i = 1 To Form1.NTXT

            ' Leading blanks are stripped only when the previous line did not end in a backslash;
            ' doit is then updated for the next line.
            If Not doit Then
                RemoveLeadingBlank(Form1.InTxt(i))
            End If
            RemoveTrailingBlank(Form1.InTxt(i))
            If (Right(Form1.InTxt(i), 1) = "\") Then
                doit = True
            Else
                doit = False
            End If

            ' A trailing minus is padded to the exact '  -   ' spelling that TCL_CASE_treatment
            ' searches for.
            If (Right(Form1.InTxt(i), 1) = "-") Then
                L_txt = Len(Form1.InTxt(i))
                Oholder = Left(Form1.InTxt(i), L_txt - 1)
                Form1.InTxt(i) = Oholder + "  -   "
            End If

            ' On a line starting with switch, every blank becomes three blanks, in two steps
            ' through the '&&&' placeholder; TCL_SWITCH_treatment later looks for this three-blank
            ' gap after the switch's first argument.
            If Left(Form1.InTxt(i).ToLower, 6) = "switch" Then
                RepStrgAll(Form1.InTxt(i), " ", "&&&", Oholder)
                RepStrgAll(Oholder, "&&&", "   ", Form1.InTxt(i))
            End If

            ' Each loop repeats until the line stops changing, so a whole run of blanks next to a
            ' semicolon or brace is removed, however much one RepStrgAll pass takes; for example
            ' 'x   ;' ends as 'x;'.
            Do
                Oholder = Form1.InTxt(i)
                RepStrgAll(Oholder, " ;", ";", Form1.InTxt(i))
            Loop Until Form1.InTxt(i) = Oholder

            Do
                Oholder = Form1.InTxt(i)
                RepStrgAll(Oholder, "; ", ";", Form1.InTxt(i))
            Loop Until Form1.InTxt(i) = Oholder

            Do
                Oholder = Form1.InTxt(i)
                RepStrgAll(Oholder, "{ ", "{", Form1.InTxt(i))
            Loop Until Form1.InTxt(i) = Oholder

            Do
                Oholder = Form1.InTxt(i)
                RepStrgAll(Oholder, " {", "{", Form1.InTxt(i))
            Loop Until Form1.InTxt(i) = Oholder

            Do
                Oholder = Form1.InTxt(i)
                RepStrgAll(Oholder, " }", "}", Form1.InTxt(i))
            Loop Until Form1.InTxt(i) = Oholder

            Do
                Oholder = Form1.InTxt(i)
                RepStrgAll(Oholder, "} ", "}", Form1.InTxt(i))
            Loop Until Form1.InTxt(i) = Oholder

            ' With all blanks around braces gone, each '}' becomes ' }   ' and each '{' becomes '
            ' { ', so every brace has exactly one blank on its inner side. For example 'if {$a} {'
            ' ends as 'if { $a }    { '. The rewrites later replace that blank with a separator,
            ' which keeps positions.
            Oholder = Form1.InTxt(i)
            RepStrgAll(Oholder, "}", " }   ", Form1.InTxt(i))

            Oholder = Form1.InTxt(i)
            RepStrgAll(Oholder, "{", " { ", Form1.InTxt(i))

            ' When Form1.ILANG is 6, lines starting with '#' get 'if' and 'switch' reversed, so
            ' the keyword searches in the rewrites do not match them.
            If Form1.ILANG = 6 Then
                If Left(Form1.InTxt(i), 1) = "#" Then
                    Oholder = Form1.InTxt(i)
                    RepStrgAll(Oholder, "if", "fi", Form1.InTxt(i))
                    Oholder = Form1.InTxt(i)
                    RepStrgAll(Oholder, "switch", "hctiws", Form1.InTxt(i))
                End If
            End If

            ' Every character of line i, and its separator, records line i in tabkey at the same
            ' position it takes in holder.
            For j = 1 To Len(Form1.InTxt(i))
                tabcnt = tabcnt + 1
                tabkey(tabcnt) = i
            Next j

            tabcnt = tabcnt + 1
            tabkey(tabcnt) = i

            holder = holder + Form1.InTxt(i) + Chr(174)

        Next i

        ' The output buffer is pre-filled with blanks and written in place with Mid; the unused
        ' tail is trimmed after the copy.
        Form1.TxtAll = Space(Len(holder) + 1000)

        ReDim tabkey1(90000)
        Dim Squote As Boolean = False
        tabcnt = 0
        Dim SemiColon As Boolean = False
        ' The copy works as follows. Chr(34) toggles Squote. A backslash before a separator drops
        ' both and joins the lines. An unquoted ';' becomes a separator. A run of line-end
        ' separators collapses to one. tabkey1 keeps the source line of each character that is
        ' kept.
        For i = 1 To Len(holder)
            If (Mid(holder, i, 1) = Chr(34) AndAlso Not Squote) Then

                Squote = True
                tabcnt = tabcnt + 1
                Mid(Form1.TxtAll, tabcnt, 1) = Mid(holder, i, 1)
                tabkey1(tabcnt) = tabkey(i)

            ElseIf (Mid(holder, i, 1) = Chr(34) AndAlso Squote) Then

                Squote = False
                tabcnt = tabcnt + 1
                Mid(Form1.TxtAll, tabcnt, 1) = Mid(holder, i, 1)
                tabkey1(tabcnt) = tabkey(i)

            ElseIf (Mid(holder, i, 2) = "\" + Chr(174)) Then
                ' Together with the loop's own step this skips the backslash and the separator, so
                ' the next line continues the same statement; this check comes before the quote
                ' test for ';' and applies inside quotes as well.
                i = i + 1

            ElseIf (Not Squote AndAlso (Mid(holder, i, 1) = ";")) Then
                tabcnt = tabcnt + 1
                Mid(Form1.TxtAll, tabcnt, 1) = Chr(174)
                tabkey1(tabcnt) = tabkey(i)

            ElseIf Mid(holder, i, 1) = Chr(174) AndAlso Not SemiColon Then
                SemiColon = True
                tabcnt = tabcnt + 1
                Mid(Form1.TxtAll, tabcnt, 1) = Chr(174)
                tabkey1(tabcnt) = tabkey(i)

            ElseIf (Mid(holder, i, 1) <> Chr(174) OrElse Not SemiColon) Then
                If (Mid(holder, i, 1) <> Chr(174) AndAlso SemiColon) Then
                    SemiColon = False
                    tabcnt = tabcnt + 1
                    Mid(Form1.TxtAll, tabcnt, 1) = Mid(holder, i, 1)
                    tabkey1(tabcnt) = tabkey(i)
                Else
                    tabcnt = tabcnt + 1
                    Mid(Form1.TxtAll, tabcnt, 1) = Mid(holder, i, 1)
                    tabkey1(tabcnt) = tabkey(i)
                End If
            End If
        Next i

        ' Removes the unused blank padding; blanks at the real end of the text are removed with
        ' it.
        RemoveTrailingBlank(Form1.TxtAll)

        ' Depths of TxtAll; the brace searches below accept only braces at depth 1, the top level.
        ReDim ool1(Len(Form1.TxtAll))
        dp_calc(Form1.TxtAll, ool1)
        ICNT = 0
        iset = 1
        Do

            jfrom = iset
            ' The search is case-insensitive and starts after the previous unit, so iset also
            ' marks where the next unit's text begins.
            jlp = InStr(jfrom, Form1.TxtAll.ToLower, "proc ")
            If (jlp = 0) Then
                ' No proc remains. The rest becomes the last unit only if it holds a brace or a
                ' letter or digit; otherwise control reaches the Exit Do below with nothing more
                ' written.
                If InStr(jfrom, Form1.TxtAll.ToLower, "{") > 0 OrElse Something(jfrom, Form1.TxtAll) Then
                    ICNT = ICNT + 1
                    ' Each unit is a file pair named from OC.BODY1(ICNT): the 'tmp' file holds the
                    ' text, and the 'tmptmp' file holds one source line number per character of
                    ' that text.
                    ch = "tmp" & OC.BODY1(ICNT)
                    Dim fs1 As New System.IO.FileStream(ch, IO.FileMode.Create, IO.FileAccess.Write, IO.FileShare.None)
                    Dim sw1 As New System.IO.StreamWriter(fs1)
                    sw1.WriteLine(MID1(Form1.TxtAll, iset, Len(Form1.TxtAll)))
                    sw1.Close()
                    fs1.Close()


                    ch = "tmptmp" & OC.BODY1(ICNT)
                    Dim fs As New System.IO.FileStream(ch, IO.FileMode.Create, IO.FileAccess.Write, IO.FileShare.None)
                    Dim sw As New System.IO.StreamWriter(fs)
                    For j = iset To Len(Form1.TxtAll)
                        sw.WriteLine(tabkey1(j))
                    Next j

                    sw.Close()
                    fs.Close()

                    Exit Sub
                End If
            End If

            If jlp > 0 Then
                ICNT = ICNT + 1
                ch = "tmp" & OC.BODY1(ICNT)
                ' Three searches at depth 1: the close of a braced argument list, the open of the
                ' body and the close of the body. With an unbraced argument name, the first brace
                ' opens the body.
                klp = InStr(jlp + 1, Form1.TxtAll, "{")
                jfrom = klp + 1

                ' More than two words before the first brace means the argument list is not
                ' braced, so that brace opens the body. For example, 'proc f a {' gives proc, f
                ' and a. 'proc f { a } {' gives only proc and f, so the braced-list searches run.
                If klp > jlp AndAlso Mid(Form1.TxtAll, jlp, klp - jlp).Split(New Char() {" "c, Chr(174)}, StringSplitOptions.RemoveEmptyEntries).Length > 2 Then
                    mlp = klp
                Else
                    ' dp_calc gives a '{' and its matching '}' the same depth, so the first '}' at
                    ' depth 1 after the opening brace is its partner.
                    Do
                        llp = InStr(jfrom, Form1.TxtAll, "}")
                        jfrom = llp + 1
                    Loop Until (ool1(llp) = 1)

                    Do
                        mlp = InStr(jfrom, Form1.TxtAll, "{")
                        jfrom = mlp + 1
                    Loop Until (ool1(mlp) = 1)
                End If

                Do
                    nlp = InStr(jfrom, Form1.TxtAll, "}")
                    jfrom = nlp + 1
                Loop Until (ool1(nlp) = 1)

                Dim fs1 As New System.IO.FileStream(ch, IO.FileMode.Create, IO.FileAccess.Write, IO.FileShare.None)
                Dim sw1 As New System.IO.StreamWriter(fs1)
                ' The unit runs from iset, which may include statements before the proc, through
                ' the body's closing brace.
                sw1.WriteLine(MID1(Form1.TxtAll, iset, nlp))
                sw1.Close()
                fs1.Close()
                ch = "tmptmp" & OC.BODY1(ICNT)
                Dim fs As New System.IO.FileStream(ch, IO.FileMode.Create, IO.FileAccess.Write, IO.FileShare.None)
                Dim sw As New System.IO.StreamWriter(fs)
                For j = iset To nlp
                    sw.WriteLine(tabkey1(j))
                Next j

                sw.Close()
                fs.Close()

                ' The next unit starts right after this proc's closing brace.
                iset = nlp + 1

            Else
                Exit Do
            End If

        Loop

    End Sub


    Function TCLCodeUnitStart(ByVal x As String) As Boolean

    End Function

    Function TCLCodeUnitEnd(ByVal x As String) As Boolean

    End Function


    ''' <summary>
    ''' txt1 is a unit's text and cnt1 holds its source line per position. Each rewrite keeps every
    ''' character it returns at its original position, replacing the single blank beside a brace
    ''' with a separator, so cnt1 still indexes the rewritten text. Statements that are not blank go
    ''' into y(1..Form1.mline), with their line in Form1.seq.
    ''' </summary>
    Sub TCL_pre1(ByVal txt1 As String, ByVal cnt1() As Integer, ByRef y() As String)
        ' This Sub has a few pre-processing functionality

        Dim buf As String
        Dim x(20000) As String
        Dim kkcnt(20000) As Integer
        buf = TCL_PROC_treatment(txt1)
        txt1 = buf
        buf = TCL_IF_treatment(txt1)
        txt1 = buf
        buf = TCL_FOR_treatment(txt1)
        txt1 = buf
        buf = TCL_FOREACH_treatment(txt1)
        txt1 = buf
        buf = TCL_WHILE_treatment(txt1)
        txt1 = buf
        ' Switch runs last, starting at level 1; TCL_CASE_treatment hands arm bodies back to it
        ' for nested switches.
        buf = TCL_SWITCH_treatment(txt1, 1)
        txt1 = buf

        Dim icnt As Integer = 1
        Dim jfrom As Integer = 1
        Dim jto As Integer
        ' The text is cut at each separator. A piece takes its line from its first character, or
        ' from the next one when it starts with a blank. A piece after the last separator is
        ' closed at the final character.
        For j = 1 To Len(txt1)
            If Mid(txt1, j, 1) = Chr(174) Then
                jto = j - 1
                x(icnt) = MID1(txt1, jfrom, jto)
                RemoveLeadingBlank(x(icnt))
                RemoveTrailingBlank(x(icnt))
                If Mid(txt1, jfrom, 1) = " " Then
                    kkcnt(icnt) = cnt1(jfrom + 1)
                Else
                    kkcnt(icnt) = cnt1(jfrom)
                End If
                icnt = icnt + 1
                jfrom = j + 1
            ElseIf j = Len(txt1) Then
                jto = j
                x(icnt) = MID1(txt1, jfrom, jto)
                RemoveLeadingBlank(x(icnt))
                RemoveTrailingBlank(x(icnt))
                If Mid(txt1, jfrom, 1) = " " Then
                    kkcnt(icnt) = cnt1(jfrom + 1)
                Else
                    kkcnt(icnt) = cnt1(jfrom)
                End If

            End If
        Next j

        ' Empty and all-blank pieces are dropped, including the empty slot left when the text ends
        ' with a separator, so y and seq are filled densely from 1.
        Form1.mline = 0
        For j = 1 To icnt
            If x(j) <> "" AndAlso x(j) <> Space(Len(x(j))) Then
                Form1.mline = Form1.mline + 1
                y(Form1.mline) = x(j)
                Form1.seq(Form1.mline) = kkcnt(j)
            End If

        Next j

    End Sub


    ''' <summary>
    ''' x(1..n) holds one statement's words. Both counts are 0 when there is only one word or the
    ''' first word is neither 'set' nor 'expr'; the comparison is case-sensitive.
    ''' </summary>
    Sub TCL_Parse_Assign(ByVal n As Integer, ByVal x() As String, ByRef n1 As Integer, ByRef x1() As String, ByRef n2 As Integer, ByRef x2() As String)

        If n <= 1 Then
            n1 = 0
            n2 = 0
            Exit Sub
        End If
        If Not (x(1) = "set" Or x(1) = "expr") Then
            n1 = 0
            n2 = 0
            Exit Sub
        End If

        ' For expr, n1 is 0 and words 2..n are extracted into x2.
        If x(1) = "expr" Then
            n1 = 0
            EXTRT(n, x, 2, n, n2, x2)
            Exit Sub
        End If


        ' Words 2..i are tried for growing i until MatchQx accepts them; x2 then gets the
        ' remaining words i+1..n. With no match, n1 and x1 hold words 2..n from the last try, and
        ' n2 and x2 are left as the caller passed them.
        If x(1) = "set" Then
            For i = 2 To n
                EXTRT(n, x, 2, i, n1, x1)
                If MatchQx("<<<ExprQ>>>", n1, x1) Then
                    EXTRT(n, x, i + 1, n, n2, x2)
                    Exit For
                End If
            Next i
        End If

    End Sub


    ''' <summary>
    ''' Rewrites the first qualifying if. The header up to the body's '{' becomes one statement, its
    ''' separators blanked by bk. The body becomes its own run of statements, and '}' stands alone.
    ''' elseif and else branches get the same layout, each header starting at the previous branch's
    ''' '}'. Recursion on the bodies and on the text after the construct reaches nested and later
    ''' ifs.
    ''' </summary>
    Function TCL_IF_treatment(ByVal txt As String) As String

        Dim depth_IF As Short

        Dim k, jl1, k1, kl1, kl2, kl3, kl4, kl5, llq1 As Integer
        Dim ool1(Len(txt)) As Short

        Dim ElseIfC1 As Integer

        Dim bb(), bb1(), bc(), bc1() As Integer
        Dim ElseIfPair As Integer

        Dim MatchElse As Integer

        dp_calc(txt, ool1)

        ElseIfPair = 0
        ReDim bb(200), bb1(200), bc(200), bc1(200)
        MatchElse = 0

        ' A match counts only outside comments and strings (depth not 0), and only when it is
        ' preceded by a blank, a separator or '[', or sits at the start; this skips the 'if '
        ' inside 'elseif '.
        jl1 = InStr(txt.ToLower, "if ")
        Do While jl1 > 0 AndAlso (ool1(jl1) = 0 OrElse (jl1 > 1 AndAlso Mid(txt, jl1 - 1, 1) <> " " AndAlso Mid(txt, jl1 - 1, 1) <> Chr(174) AndAlso Mid(txt, jl1 - 1, 1) <> "["))
            jl1 = InStr(jl1 + 1, txt.ToLower, "if ")
        Loop

        If (jl1 = 0) Then
            TCL_IF_treatment = txt
            Exit Function
        End If

        ' A closing brace is the first '}' after the opening one that has the if keyword's depth,
        ' so the opening brace must sit at that depth too.
        depth_IF = ool1(jl1)
        k1 = InStr(jl1 + 1, txt, "{")
        llq1 = k1 + 1
        Do
            kl1 = InStr(llq1, txt, "}")
            llq1 = kl1 + 1
        Loop Until ool1(kl1) = depth_IF

        ' In 'if { ' the brace sits three characters after the keyword. A larger gap means an
        ' unbraced condition, as in 'if $a { ', whose first brace opens the body; only this one
        ' branch is rewritten, and the rest of the text goes back through the function.
        If (k1 - jl1) > 3 Then

            TCL_IF_treatment = Left(txt, jl1 - 1) + bk(MID1(txt, jl1, k1)) + Chr(174) + _
            TCL_IF_treatment(MID1(txt, k1 + 2, kl1 - 2)) + Chr(174) + "}" + TCL_IF_treatment(MID1(txt, kl1 + 1, Len(txt)))

            GoTo skip15

        End If
        ' Braced condition: kl1 closes it, kl2 opens the body and kl3 closes the body.
        Do
            kl2 = InStr(llq1, txt, "{")
            llq1 = kl2 + 1
        Loop Until ool1(kl2) = depth_IF

        Do
            kl3 = InStr(llq1, txt, "}")
            llq1 = kl3 + 1
        Loop Until ool1(kl3) = depth_IF

        k = kl3

        ' Each elseif is recognised right at the previous branch's '}' in the spacing TCL_Split
        ' produces, with or without a separator before the keyword or before its '{'. bb/bb1 bound
        ' its condition and bc/bc1 its body; up to 200 branches fit the arrays.
        Do
            If Mid(txt, k, 12).ToLower <> "}   elseif {" _
            AndAlso Mid(txt, k, 13).ToLower <> "}   " + Chr(174) + "elseif {" _
            AndAlso Mid(txt, k, 14).ToLower <> "}   " + Chr(174) + "elseif" + Chr(174) + " {" _
            AndAlso Mid(txt, k, 13).ToLower <> "}   elseif" + Chr(174) + " {" Then
                Exit Do
            End If
            ElseIfPair = ElseIfPair + 1

            bb(ElseIfPair) = InStr(k, txt, "{")
            llq1 = bb(ElseIfPair) + 1
            Do
                bb1(ElseIfPair) = InStr(llq1, txt, "}")
                llq1 = bb1(ElseIfPair) + 1
            Loop Until ool1(bb1(ElseIfPair)) = depth_IF

            Do
                bc(ElseIfPair) = InStr(llq1, txt, "{")
                llq1 = bc(ElseIfPair) + 1
            Loop Until ool1(bc(ElseIfPair)) = depth_IF

            Do
                bc1(ElseIfPair) = InStr(llq1, txt, "}")
                llq1 = bc1(ElseIfPair) + 1
            Loop Until ool1(bc1(ElseIfPair)) = depth_IF

            k = bc1(ElseIfPair)

        Loop


        ' The same check for a final else; kl4 and kl5 bound its body. Without an else, the GoTo
        ' leaves MatchElse at 0.
        If Mid(txt, k, 10).ToLower <> "}   else {" _
        AndAlso Mid(txt, k, 11).ToLower <> "}   " + Chr(174) + "else {" _
        AndAlso Mid(txt, k, 11).ToLower <> "}   else" + Chr(174) + " {" _
        AndAlso Mid(txt, k, 12).ToLower <> "}   " + Chr(174) + "else" + Chr(174) + " {" Then
            GoTo skip10
        End If
        MatchElse = 1

        kl4 = InStr(k, txt, "{")
        llq1 = kl4 + 1
        Do
            kl5 = InStr(llq1, txt, "}")
            llq1 = kl5 + 1
        Loop Until ool1(kl5) = depth_IF

skip10:
        ' Positions are kept: the blank after '{' at kl2+1 and the blank before '}' at kl3-1
        ' become separators, and the body kl2+2..kl3-2 is rewritten recursively.
        TCL_IF_treatment = Left(txt, jl1 - 1) + bk(MID1(txt, jl1, kl2)) + Chr(174) _
          + TCL_IF_treatment(MID1(txt, kl2 + 2, kl3 - 2)) + Chr(174)

        If ElseIfPair = 0 AndAlso MatchElse = 0 Then

            TCL_IF_treatment = TCL_IF_treatment + "}" + TCL_IF_treatment(MID1(txt, kl3 + 1, Len(txt)))

        Else

            If ElseIfPair >= 1 Then

                For ElseIfC1 = 1 To ElseIfPair

                    If ElseIfC1 = 1 Then
                        jl1 = kl3
                    Else
                        jl1 = bc1(ElseIfC1 - 1)
                    End If

                    ' An elseif header spans from the previous branch's '}' to its own body '{',
                    ' so that '}' is blanked into the header instead of standing alone.
                    TCL_IF_treatment = TCL_IF_treatment + _
        bk(MID1(txt, jl1, bc(ElseIfC1))) + Chr(174) + TCL_IF_treatment(MID1(txt, bc(ElseIfC1) + 2, bc1(ElseIfC1) - 2)) + Chr(174)

                Next ElseIfC1

            End If

            If MatchElse = 0 Then

                ' With no else, the last elseif body's '}' closes the construct, and the text
                ' after it is rewritten recursively.
                TCL_IF_treatment = TCL_IF_treatment + "}" + TCL_IF_treatment(MID1(txt, bc1(ElseIfPair) + 1, Len(txt)))

            ElseIf MatchElse > 0 Then

                If ElseIfPair = 0 Then
                    jl1 = kl3
                Else
                    jl1 = bc1(ElseIfPair)
                End If

                TCL_IF_treatment = TCL_IF_treatment + _
       bk(MID1(txt, jl1, kl4)) + Chr(174) _
       + TCL_IF_treatment(MID1(txt, kl4 + 2, kl5 - 2)) + Chr(174) _
        + "}" + TCL_IF_treatment(MID1(txt, kl5 + 1, Len(txt)))

            End If

        End If

skip15:

    End Function


    ''' <summary>
    ''' Handles 'for {'. kl1..kl2, kl3..kl4 and kl5..kl6 are the three braced arguments and kl7..kl8
    ''' is the body, each '}' being the first at the keyword's depth. The header through kl7 becomes
    ''' one statement, the body is recursed, and '}' stands alone before the rest is processed.
    ''' </summary>
    Function TCL_FOR_treatment(ByVal txt As String) As String

        Dim tcl_paren As Short
        Dim ool1(Len(txt)) As Short

        Dim jl1, kl1, kl2, kl3, kl4, kl5, kl6, kl7, kl8, llq1 As Integer

        dp_calc(txt, ool1)
        jl1 = InStr(txt.ToLower, "for {")

        If (jl1 = 0) Then
            TCL_FOR_treatment = txt
            Exit Function
        End If

        tcl_paren = ool1(jl1)
        kl1 = InStr(jl1 + 1, txt, "{")
        llq1 = kl1 + 1
        Do
            kl2 = InStr(llq1, txt, "}")
            llq1 = kl2 + 1
        Loop Until ool1(kl2) = tcl_paren

        Do
            kl3 = InStr(llq1, txt, "{")
            llq1 = kl3 + 1
        Loop Until ool1(kl3) = tcl_paren

        Do
            kl4 = InStr(llq1, txt, "}")
            llq1 = kl4 + 1
        Loop Until ool1(kl4) = tcl_paren

        Do
            kl5 = InStr(llq1, txt, "{")
            llq1 = kl5 + 1
        Loop Until ool1(kl5) = tcl_paren

        Do
            kl6 = InStr(llq1, txt, "}")
            llq1 = kl6 + 1
        Loop Until ool1(kl6) = tcl_paren

        Do
            kl7 = InStr(llq1, txt, "{")
            llq1 = kl7 + 1
        Loop Until ool1(kl7) = tcl_paren

        Do
            kl8 = InStr(llq1, txt, "}")
            llq1 = kl8 + 1
        Loop Until ool1(kl8) = tcl_paren

        TCL_FOR_treatment = Left(txt, jl1 - 1) + bk(MID1(txt, jl1, kl7)) + Chr(174) + _
        TCL_FOR_treatment(MID1(txt, kl7 + 2, kl8 - 2)) + Chr(174) + "}" + _
        TCL_FOR_treatment(MID1(txt, kl8 + 1, Len(txt)))

    End Function

    ''' <summary>
    ''' Handles 'while {': kl1..kl2 is the braced test and kl3..kl4 the body, rewritten in the same
    ''' position-keeping layout as for.
    ''' </summary>
    Function TCL_WHILE_treatment(ByVal txt As String) As String

        Dim while_paren As Short
        Dim ool1(Len(txt)) As Short

        Dim jl1, kl1, kl2, kl3, kl4, llq1 As Integer

        dp_calc(txt, ool1)
        jl1 = InStr(txt.ToLower, "while {")

        If (jl1 = 0) Then
            TCL_WHILE_treatment = txt
            Exit Function
        End If

        while_paren = ool1(jl1)
        kl1 = InStr(jl1 + 1, txt, "{")
        llq1 = kl1 + 1
        Do
            kl2 = InStr(llq1, txt, "}")
            llq1 = kl2 + 1
        Loop Until ool1(kl2) = while_paren

        Do
            kl3 = InStr(llq1, txt, "{")
            llq1 = kl3 + 1
        Loop Until ool1(kl3) = while_paren

        Do
            kl4 = InStr(llq1, txt, "}")
            llq1 = kl4 + 1
        Loop Until ool1(kl4) = while_paren

        TCL_WHILE_treatment = Left(txt, jl1 - 1) + _
        bk(MID1(txt, jl1, kl3)) + Chr(174) + _
        TCL_WHILE_treatment(MID1(txt, kl3 + 2, kl4 - 2)) + Chr(174) + _
        "}" + TCL_WHILE_treatment(MID1(txt, kl4 + 1, Len(txt)))

    End Function

    ''' <summary>
    ''' Handles the first 'proc ': kl1..kl2 is the braced argument list and kl3..kl4 the body.
    ''' Unlike the other rewrites, the body is returned unchanged for the later passes, and nothing
    ''' after the closing brace kl4 is part of the result.
    ''' </summary>
    Function TCL_PROC_treatment(ByVal txt As String) As String

        Dim proc_paren As Short
        Dim ool1(Len(txt)) As Short

        Dim jl1, kl1, kl2, kl3, kl4, llq1 As Integer

        dp_calc(txt, ool1)
        jl1 = InStr(txt.ToLower, "proc ")

        If (jl1 = 0) Then
            TCL_PROC_treatment = txt
            Exit Function
        End If

        proc_paren = ool1(jl1)
        kl1 = InStr(jl1 + 1, txt, "{")
        llq1 = kl1 + 1
        Do
            kl2 = InStr(llq1, txt, "}")
            llq1 = kl2 + 1
        Loop Until ool1(kl2) = proc_paren

        Do
            kl3 = InStr(llq1, txt, "{")
            llq1 = kl3 + 1
        Loop Until ool1(kl3) = proc_paren

        Do
            kl4 = InStr(llq1, txt, "}")
            llq1 = kl4 + 1
        Loop Until ool1(kl4) = proc_paren

        TCL_PROC_treatment = Left(txt, jl1 - 1) + _
        bk(MID1(txt, jl1, kl3)) + Chr(174) + _
        MID1(txt, kl3 + 2, kl4 - 2) + Chr(174) + "}"

    End Function

    Function TCL_FOREACH_treatment(ByVal txt As String) As String

        Dim foreach_paren As Short
        Dim ool1(Len(txt)) As Short

        Dim jl1, kl1, kl2, kl3, kl4, llq1 As Integer

        dp_calc(txt, ool1)
        jl1 = InStr(txt.ToLower, "foreach ")

        If (jl1 = 0) Then
            TCL_FOREACH_treatment = txt
            Exit Function
        End If

        ' The last brace pair of the statement, the body, is the one split into statements.
        foreach_paren = ool1(jl1)
        ' The walk goes through brace groups starting at the first '{'. After each group's '}',
        ' the next '{' continues the walk only if it exists, lies at the keyword's depth and comes
        ' before any separator. For 'foreach { a } { 1 2 } { body }' the walk ends on the third
        ' group; for 'foreach x $l { ' the first brace is already the body.
        kl1 = InStr(jl1 + 1, txt, "{")
        Do
            llq1 = kl1 + 1
            Do
                kl2 = InStr(llq1, txt, "}")
                llq1 = kl2 + 1
            Loop Until ool1(kl2) = foreach_paren
            kl3 = InStr(llq1, txt, "{")
            kl4 = InStr(llq1, txt, Chr(174))
            If kl3 = 0 OrElse ool1(kl3) <> foreach_paren OrElse (0 < kl4 AndAlso kl4 < kl3) Then Exit Do
            kl1 = kl3
        Loop

        TCL_FOREACH_treatment = Left(txt, jl1 - 1) + _
        bk(MID1(txt, jl1, kl1)) + Chr(174) + _
        TCL_FOREACH_treatment(MID1(txt, kl1 + 2, kl2 - 2)) + Chr(174) + _
        "}" + TCL_FOREACH_treatment(MID1(txt, kl2 + 1, Len(txt)))

    End Function

    ''' <summary>
    ''' LVL is only passed on, one higher, to nested calls. The search for 'switch' has no trailing
    ''' blank. [char] is the first non-blank after the keyword and decides how the arm block is
    ''' found.
    ''' </summary>
    Function TCL_SWITCH_treatment(ByVal txt As String, ByVal LVL As Integer) As String

        Dim switch_paren As Short
        Dim ool1(Len(txt)) As Short
        Dim jl1, kl1, kl2, kl3, kl4, llq1 As Integer
        Dim [char] As Char

        Dim i As Integer
        Dim m, m1 As Integer
        Dim Holder1() As String

        dp_calc(txt, ool1)
        jl1 = InStr(txt.ToLower, "switch")

        If (jl1 = 0) Then
            TCL_SWITCH_treatment = txt
            Exit Function
        End If

        For i = jl1 + 6 To Len(txt)
            If Mid(txt, i, 1) <> " " Then
                [char] = Mid(txt, i, 1)
                Exit For
            End If
        Next i

        switch_paren = ool1(jl1)
        kl1 = InStr(jl1 + 1, txt, "{")

        ' A lone minus before the first brace means the arms are not braced. The text is edited in
        ' place, keeping its length. A '{' goes in the middle of the three-blank gap after the
        ' switch's first argument, a '}' two places before the first separator after the minus,
        ' and a separator right after the minus. The result is then processed again.
        kl4 = StandAloneMinus(txt)

        If 0 < kl4 AndAlso kl4 < kl1 Then

            m = 0
            For i = jl1 + 6 To Len(txt)
                If Mid(txt, i, 1) <> " " Then
                    m = i
                    Exit For
                End If
            Next i


            m1 = InStr(m, txt, "   ")
            Mid(txt, m1 + 1, 1) = "{"
            'set end of arm to 1-minus position
            For i = kl4 + 1 To Len(txt)
                If Mid(txt, i, 1) = Chr(174) Then
                    Mid(txt, i - 2, 1) = "}"
                    Exit For
                End If
            Next i

            Mid(txt, kl4 + 1, 1) = Chr(174)

            TCL_SWITCH_treatment = TCL_SWITCH_treatment(txt, LVL + 1)


        ElseIf [char] = "{" Then

            llq1 = kl1 + 1
            Do
                kl2 = InStr(llq1, txt, "}")
                llq1 = kl2 + 1
            Loop Until ool1(kl2) = switch_paren

            Do
                kl3 = InStr(llq1, txt, "{")
                llq1 = kl3 + 1
            Loop Until ool1(kl3) = switch_paren

            Do
                kl4 = InStr(llq1, txt, "}")
                llq1 = kl4 + 1
            Loop Until ool1(kl4) = switch_paren

            ' When text follows the arm block, the blank after its '}' at kl4+1 becomes a
            ' separator, and the rest from kl4+2 is searched for further switches.
            If kl4 < Len(txt) Then
                ReDim Holder1(7)
                Holder1(0) = Left(txt, jl1 - 1)
                Holder1(1) = bk(MID1(txt, jl1, kl3))
                Holder1(2) = Chr(174)
                Holder1(3) = TCL_CASE_treatment(MID1(txt, kl3 + 2, kl4 - 2), LVL + 1)
                Holder1(4) = Chr(174)
                Holder1(5) = "}"
                Holder1(6) = Chr(174)
                Holder1(7) = TCL_SWITCH_treatment(MID1(txt, kl4 + 2, Len(txt)), LVL + 1)
                TCL_SWITCH_treatment = Join(Holder1, "")
            Else
                ReDim Holder1(5)
                Holder1(0) = Left(txt, jl1 - 1)
                Holder1(1) = bk(MID1(txt, jl1, kl3))
                Holder1(2) = Chr(174)
                Holder1(3) = TCL_CASE_treatment(MID1(txt, kl3 + 2, kl4 - 2), LVL + 1)
                Holder1(4) = Chr(174)
                Holder1(5) = "}"
                TCL_SWITCH_treatment = Join(Holder1, "")
            End If

        Else

            llq1 = kl1 + 1
            Do
                kl2 = InStr(llq1, txt, "}")
                llq1 = kl2 + 1
            Loop Until ool1(kl2) = switch_paren

            If kl2 < Len(txt) Then
                ReDim Holder1(7)
                Holder1(0) = Left(txt, jl1 - 1)
                Holder1(1) = bk(MID1(txt, jl1, kl1))
                Holder1(2) = Chr(174)
                Holder1(3) = TCL_CASE_treatment(MID1(txt, kl1 + 2, kl2 - 2), LVL + 1)
                Holder1(4) = Chr(174)
                Holder1(5) = "}"
                Holder1(6) = Chr(174)
                Holder1(7) = TCL_SWITCH_treatment(MID1(txt, kl2 + 2, Len(txt)), LVL + 1)
                TCL_SWITCH_treatment = Join(Holder1, "")
            Else
                ReDim Holder1(5)
                Holder1(0) = Left(txt, jl1 - 1)
                Holder1(1) = bk(MID1(txt, jl1, kl1))
                Holder1(2) = Chr(174)
                Holder1(3) = TCL_CASE_treatment(MID1(txt, kl1 + 2, kl2 - 2), LVL + 1)
                Holder1(4) = Chr(174)
                Holder1(5) = "}"
                TCL_SWITCH_treatment = Join(Holder1, "")
            End If

        End If

    End Function


    ''' <summary>
    ''' The parameters are untyped, so they bind late; dpth must allow index Len(txt). '{' and '('
    ''' take the current depth and then raise it, while '}' and ')' lower it first, so a bracket and
    ''' its partner share a value; 'a{b(c)}d' gives 1 1 2 2 3 2 1 1. Characters in comments or
    ''' strings get 0.
    ''' </summary>
    Sub dp_calc(ByVal txt, ByRef dpth)
        ' To compute depth for every character in the string
        Dim cnt As Short = 1
        Dim i As Integer
        Dim Ccomment, Fcomment, doubleQ As Boolean
        Dim flag01 As Boolean
        Dim holder, holder1, holder2 As String

        Ccomment = False
        Fcomment = False
        doubleQ = False
        For i = 1 To Len(txt)
            ' A '//' outside a string starts a comment that lasts to the next separator.
            If Mid(txt, i, 2) = "//" And Not Ccomment And Not doubleQ Then
                Ccomment = True
            ElseIf (Mid(txt, i, 1) = Chr(174) And Ccomment) Then
                Ccomment = False
            End If

            If Not Ccomment Then
                ' The Chr(47)+Chr(42) opener counts only when a Chr(42)+Chr(47) closer follows
                ' later in the text; characters from the opener up to that closer get 0.
                If Mid(txt, i, 2) = Chr(47) + Chr(42) And Not Fcomment And InStr(i + 2, txt, Chr(42) + Chr(47)) > 0 Then
                    Fcomment = True
                ElseIf Mid(txt, i, 2) = Chr(42) + Chr(47) And Fcomment Then
                    Fcomment = False
                End If

                If Not Fcomment Then
                    ' The opening Chr(34) gets 0 and the closing one gets the current depth,
                    ' because the flag is toggled before the character is marked.
                    If Mid(txt, i, 1) = Chr(34) And Not doubleQ Then
                        doubleQ = True
                    ElseIf Mid(txt, i, 1) = Chr(34) And doubleQ Then
                        doubleQ = False
                    End If

                    If Not doubleQ Then
                        If Mid(txt, i, 1) = "{" Then

                            ' A '{' does not raise the depth when 'class' or 'namespace' appears
                            ' within the 100 characters up to it and LastWord with 2 or 5 returns
                            ' that word.
                            If i > 100 Then
                                holder = MID1(txt, i - 100, i)
                            Else
                                holder = Left(txt, i)
                            End If

                            If InStr(holder, "class") = 0 And InStr(holder, "namespace") = 0 Then
                                flag01 = False
                            Else
                                holder1 = LastWord(txt, i, 2)
                                holder2 = LastWord(txt, i, 5)
                                flag01 = ( _
                                holder1 = "class" _
                                OrElse holder1 = "namespace" _
                                OrElse holder2 = "class" _
                                OrElse holder2 = "namespace")
                            End If

                            If Not flag01 Then
                                dpth(i) = cnt
                                cnt = cnt + 1
                            Else
                                dpth(i) = cnt
                            End If

                        ElseIf (Mid(txt, i, 1) = "(") Then
                            dpth(i) = cnt
                            cnt = cnt + 1

                        ElseIf cnt >= 2 AndAlso (Mid(txt, i, 1) = "}") Then
                            cnt = cnt - 1
                            dpth(i) = cnt

                        ElseIf (Mid(txt, i, 1) = ")") Then
                            cnt = cnt - 1
                            dpth(i) = cnt

                        Else
                            dpth(i) = cnt
                        End If
                    Else
                        dpth(i) = 0
                    End If
                Else
                    dpth(i) = 0
                End If
            Else
                dpth(i) = 0
            End If
        Next i
    End Sub


    ''' <summary>
    ''' Same depth scheme as dp_calc, with these differences: every '{' raises the depth, '}' has no
    ''' lower bound, '//' starts a comment even inside a string, and the Chr(47)+Chr(42) opener
    ''' needs no later closer.
    ''' </summary>
    Sub dp_calcX(ByVal txt, ByRef dpth)
        ' To compute depth for { and ( in the string
        Dim cnt As Short = 1
        Dim i As Integer
        Dim Ccomment, Fcomment, doubleQ As Boolean

        Ccomment = False
        Fcomment = False
        doubleQ = False
        For i = 1 To Len(txt)
            If Mid(txt, i, 2) = "//" And Not Ccomment Then
                Ccomment = True
            ElseIf (Mid(txt, i, 1) = Chr(174) And Ccomment) Then
                Ccomment = False
            End If

            If Not Ccomment Then
                If Mid(txt, i, 2) = Chr(47) + Chr(42) And Not Fcomment Then
                    Fcomment = True
                ElseIf Mid(txt, i, 2) = Chr(42) + Chr(47) And Fcomment Then
                    Fcomment = False
                End If

                If Not Fcomment Then
                    If Mid(txt, i, 1) = Chr(34) And Not doubleQ Then
                        doubleQ = True
                    ElseIf Mid(txt, i, 1) = Chr(34) And doubleQ Then
                        doubleQ = False
                    End If

                    If Not doubleQ Then
                        If (Mid(txt, i, 1) = "{") OrElse (Mid(txt, i, 1) = "(") Then
                            dpth(i) = cnt
                            cnt = cnt + 1
                        ElseIf (Mid(txt, i, 1) = "}") OrElse (Mid(txt, i, 1) = ")") Then
                            cnt = cnt - 1
                            dpth(i) = cnt
                        Else
                            dpth(i) = cnt
                        End If
                    Else
                        dpth(i) = 0
                    End If
                Else
                    dpth(i) = 0
                End If
            Else
                dpth(i) = 0
            End If
        Next i
    End Sub


    ''' <summary>
    ''' Returns x with each Chr(174) separator turned into a blank at the same length, so a
    ''' multi-line header becomes one statement without shifting positions.
    ''' </summary>
    Function bk(ByVal x As String) As String
        bk = x
        For i = 1 To Len(x)
            If Mid(x, i, 1) = Chr(174) Then Mid(bk, i, 1) = " "
        Next i
    End Function

    ''' <summary>
    ''' txt is the text inside a switch's arm block. An arm whose '  -   ' comes before the next '{'
    ''' is rewritten as its pattern followed by '{', sep, '-', sep, '}', sep, exactly the six
    ''' characters it replaces. An arm with a body gives its pattern, then the body run through
    ''' TCL_SWITCH_treatment, then a lone '}'. Text with neither only has its separators blanked.
    ''' </summary>
    Function TCL_CASE_treatment(ByVal txt As String, ByVal LVL As Integer) As String

        Dim case_paren As Short
        Dim ool1(Len(txt)) As Short

        Dim jl1, jl2, kl1, llq1 As Integer

        dp_calc(txt, ool1)
        jl1 = InStr(txt, "{")
        ' jl2 is moved onto the minus itself, two past the start of the padding; the pattern ends
        ' at jl2-3 and the rest resumes at jl2+4.
        jl2 = InStr(txt, "  -   ")
        If jl2 > 0 Then jl2 = jl2 + 2

        If jl1 = 0 AndAlso jl2 = 0 Then
            TCL_CASE_treatment = bk(txt)
            Exit Function
        ElseIf 0 < jl2 AndAlso jl2 < jl1 Then
            TCL_CASE_treatment = bk(MID1(txt, 1, jl2 - 3)) + "{" + Chr(174) + "-" + Chr(174) + "}" + Chr(174) _
           + TCL_CASE_treatment(MID1(txt, jl2 + 4, Len(txt)), LVL + 1)
            Exit Function
        End If


        case_paren = ool1(jl1)
        llq1 = jl1 + 1
        Do
            kl1 = InStr(llq1, txt, "}")
            llq1 = kl1 + 1
        Loop Until ool1(kl1) = case_paren

        ' As in TCL_SWITCH_treatment, the blank after the arm's '}' becomes a separator when more
        ' arms follow.
        If kl1 < Len(txt) Then
            TCL_CASE_treatment = bk(Left(txt, jl1)) + Chr(174) + TCL_SWITCH_treatment(MID1(txt, jl1 + 2, kl1 - 2), LVL + 1) + Chr(174) + "}" + Chr(174) _
           + TCL_CASE_treatment(MID1(txt, kl1 + 2, Len(txt)), LVL + 1)
        Else
            TCL_CASE_treatment = bk(Left(txt, jl1)) + Chr(174) + TCL_SWITCH_treatment(MID1(txt, jl1 + 2, kl1 - 2), LVL + 1) + Chr(174) + "}"
        End If

    End Function

    ''' <summary>
    ''' Returns the position of the first '-' that is not part of '--' or of the listed switch
    ''' options, or 0 if there is none. Every replacement keeps the length, so the position is valid
    ''' in the caller's text, which is passed by value and left unchanged. The search covers the
    ''' whole text, not just the switch's arguments.
    ''' </summary>
    Function StandAloneMinus(ByVal txt As String) As Integer
        Dim holder As String

        RepStrg(txt, "--", "  ", holder)
        RepStrg(holder, "-exact", " exact", txt)
        RepStrg(txt, "-glob", " glob", holder)
        RepStrg(holder, "-regexp", " regexp", txt)
        RepStrg(txt, "-nocase", " nocase", holder)
        RepStrg(holder, "-matchvar", " matchvar", txt)
        RepStrg(txt, "-indexvar", " indexvar", holder)

        StandAloneMinus = (InStr(holder, "-"))

    End Function

    ''' <summary>
    ''' cnt1 gives the source line per position of txt1. A new entry is cut wherever the line number
    ''' rises between neighbouring characters. A rise of more than 1 adds one ' ' entry per skipped
    ''' line, so gaps survive; numbers 3, 3, 5 cut after position 2 and add one blank entry.
    ''' Separators are removed and leading blanks trimmed.
    ''' </summary>
    Sub TCL_ChopCode(ByVal txt1 As String, ByVal cnt1() As Integer)

        Dim jfrom, jto, ll, j, j1 As Integer
        Dim Oholder As String

        Form1.NTXT = 0
        jfrom = 1
        For j = 1 To Len(txt1)

            If j = Len(txt1) Then
                jto = j
                Form1.NTXT = Form1.NTXT + 1
                Oholder = MID1(txt1, jfrom, jto)
                RemoveLeadingBlank(Oholder)
                RepStrgAll(Oholder, Chr(174), "", Form1.InTxt(Form1.NTXT))

            Else
                ll = cnt1(j + 1) - cnt1(j)
                If ll > 0 Then
                    jto = j
                    Form1.NTXT = Form1.NTXT + 1
                    Oholder = MID1(txt1, jfrom, jto)
                    RemoveLeadingBlank(Oholder)
                    RepStrgAll(Oholder, Chr(174), "", Form1.InTxt(Form1.NTXT))

                    If ll > 1 Then
                        For j1 = 1 To ll - 1
                            Form1.NTXT = Form1.NTXT + 1
                            Form1.InTxt(Form1.NTXT) = " "
                        Next j1
                    End If
                    jfrom = j + 1
                End If
            End If

        Next j

    End Sub

    ''' <summary>
    ''' True when x, from Start onward, holds any letter a-z or digit, checked case-insensitively;
    ''' TCL_Split uses it to decide whether leftover text gets a final unit.
    ''' </summary>
    Function Something(ByVal Start As Integer, ByVal x As String) As Boolean

        x = x.ToLower

        Dim holder As Integer
        If (InStr(Start, x, "a") = 0 AndAlso
        InStr(Start, x, "b") = 0 AndAlso
        InStr(Start, x, "c") = 0 AndAlso
        InStr(Start, x, "d") = 0 AndAlso
        InStr(Start, x, "e") = 0 AndAlso
        InStr(Start, x, "f") = 0 AndAlso
        InStr(Start, x, "g") = 0 AndAlso
        InStr(Start, x, "h") = 0 AndAlso
        InStr(Start, x, "i") = 0 AndAlso
        InStr(Start, x, "j") = 0 AndAlso
        InStr(Start, x, "k") = 0 AndAlso
        InStr(Start, x, "l") = 0 AndAlso
        InStr(Start, x, "m") = 0 AndAlso
        InStr(Start, x, "n") = 0 AndAlso
        InStr(Start, x, "o") = 0 AndAlso
        InStr(Start, x, "p") = 0 AndAlso
        InStr(Start, x, "q") = 0 AndAlso
        InStr(Start, x, "r") = 0 AndAlso
        InStr(Start, x, "s") = 0 AndAlso
        InStr(Start, x, "t") = 0 AndAlso
        InStr(Start, x, "u") = 0 AndAlso
        InStr(Start, x, "v") = 0 AndAlso
        InStr(Start, x, "w") = 0 AndAlso
        InStr(Start, x, "x") = 0 AndAlso
        InStr(Start, x, "y") = 0 AndAlso
        InStr(Start, x, "z") = 0 AndAlso
        InStr(Start, x, "0") = 0 AndAlso
        InStr(Start, x, "1") = 0 AndAlso
        InStr(Start, x, "2") = 0 AndAlso
        InStr(Start, x, "3") = 0 AndAlso
        InStr(Start, x, "4") = 0 AndAlso
        InStr(Start, x, "5") = 0 AndAlso
        InStr(Start, x, "6") = 0 AndAlso
        InStr(Start, x, "7") = 0 AndAlso
        InStr(Start, x, "8") = 0 AndAlso
        InStr(Start, x, "9") = 0) Then holder = 0 Else holder = 1

        Something = (holder <> 0)

    End Function

End Module
