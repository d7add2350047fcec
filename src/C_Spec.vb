''' <summary>
''' Rewrites C-family source text into a flat list of statements for later analysis. C_Split
''' normalises spacing in Form1.InTxt and masks punctuation in comments, strings and preprocessor
''' lines. It then joins all lines into Form1.TxtAll, with Chr(&amp;HAE) acting as the statement
''' separator, and writes each top-level brace block and its source-line map to temporary files.
''' C_pre1 runs a fixed chain of treatment functions that give class, namespace, procedure, loop,
''' switch, try and if blocks the shape "header through '{', separator, body, separator, '}'", then
''' cuts the result into Form1's statement and line arrays. Most treatments find a keyword, match
''' parentheses and braces by comparing the per-position levels filled by dp_calc, and recurse into
''' the body and the remaining text. Several of them overwrite the fixed blank padding that C_Split
''' leaves around brackets and semicolons, which keeps every character position unchanged.
''' </summary>
Module C_Spec
    ''' <summary>
    ''' Replaces every tab in Form1.InTxt(1..NTXT) with a blank, so the keyword searches elsewhere
    ''' in the module, which look for keywords framed by blanks such as " if ", also find
    ''' tab-indented code.
    ''' </summary>
    Sub C_Conditioning()
        Dim i As Integer
        Dim ttx As String

        For i = 1 To Form1.NTXT
            ' RepStrgAll writes its result into the fourth argument, so the converted text is
            ' copied back into the line explicitly.
            RepStrgAll(Form1.InTxt(i), vbTab, " ", ttx)
            Form1.InTxt(i) = ttx
        Next i

    End Sub

    ''' <summary>
    ''' Turns one chunk of joined text into numbered statements. txt1 is the chunk, cnt1 maps each
    ''' character position of it to a source line, and y receives the statements. The treatment
    ''' order matters: comments and strings are masked first, so keywords inside them are not
    ''' restructured. Loops, switch and try get their braces before C_IF_treatment runs, because an
    ''' unbraced if body that is such a construct is wrapped by counting that construct's own
    ''' braces.
    ''' </summary>
    Sub C_pre1(ByVal txt1 As String, ByVal cnt1() As Integer, ByRef y() As String)
        Dim i, i1, i2, S As Integer
        Dim Z() As String
        Dim seq1() As Integer

        txt1 = C_RemoveComment_treatment(txt1) 'Added 2005.04
        txt1 = C_Comment_treatment(txt1)
        ' C_STRING_treatment lowercases the whole chunk and hides each ':' inside a string literal
        ' as Chr(&HAF). These are turned back into ':' only after the switch pass, so
        ' C_CASE_treatment never splits a string at a colon.
        txt1 = C_STRING_treatment(txt1)
        txt1 = C_CLASS_treatment(txt1)
        txt1 = C_NameSpace_treatment(txt1)
        txt1 = C_PROC_treatment(txt1)
        txt1 = C_STRUCT_treatment(txt1)
        txt1 = C_UNION_treatment(txt1)
        txt1 = C_FOR_treatment(txt1)
        ' Do-while runs before while. It renames the trailing while of each do loop to whiel, so
        ' C_WHILE_treatment does not take it for a loop header; C_WHILE_treatment then restores
        ' the spelling.
        txt1 = C_DOWHILE_treatment(txt1)
        txt1 = C_WHILE_treatment(txt1)
        RepStrgAll(C_SWITCH_treatment(txt1, 1), Chr(&HAF), ":", txt1)
        txt1 = C_TRY_treatment(txt1)
        txt1 = C_IF_treatment(txt1)

        ' Room for 200000 pieces. S counts the pieces cut at each Chr(&HAE), and seq1 keeps the
        ' source line of each piece.
        ReDim Z(200000)
        ReDim seq1(200000)

        S = 1
        i2 = 1
        ' Cuts txt1 at every Chr(&HAE). i2 marks where the current piece starts. The last piece
        ' has no separator after it, so it is taken when the loop reaches the final character.
        For i = 1 To Len(txt1)
            If Mid$(txt1, i, 1) = Chr(&HAE) Then
                i1 = i - 1
                Z(S) = MID1(txt1, i2, i1)
                RemoveLeadingBlank(Z(S))
                RemoveTrailingBlank(Z(S))
                ' A piece's line number is the line of its first character, skipping one leading
                ' blank. For example, a piece that starts at position 40 with a blank takes
                ' cnt1(41).
                If Mid$(txt1, i2, 1) = " " Then
                    seq1(S) = cnt1(i2 + 1)
                Else
                    seq1(S) = cnt1(i2)
                End If
                S = S + 1
                i2 = i + 1
            ElseIf i = Len(txt1) Then
                i1 = i
                Z(S) = MID1(txt1, i2, i1)
                RemoveLeadingBlank(Z(S))
                RemoveTrailingBlank(Z(S))
                If Mid$(txt1, i2, 1) = " " Then
                    seq1(S) = cnt1(i2 + 1)
                Else
                    seq1(S) = cnt1(i2)
                End If
            End If
        Next i
        ' Only pieces that are neither empty nor all blanks become statements. Chr(&HB2), which
        ' C_Split writes in place of a continuation backslash, becomes a blank here. Form1.seq
        ' receives each statement's source line at the same index as y.
        Form1.mline = 0
        For i = 1 To S
            If Z(i) <> "" And Z(i) <> Space(Len(Z(i))) Then
                Form1.mline = Form1.mline + 1
                RepStrgAll(Z(i), Chr(&HB2), " ", y(Form1.mline))
                Form1.seq(Form1.mline) = seq1(i)
            End If
        Next i

        Erase Z
    End Sub

    ''' <summary>
    ''' Normalises every line of Form1.InTxt, joins the lines into Form1.TxtAll, and writes each
    ''' top-level brace block to a pair of files. "tmp" plus BODY1(n) holds the block text, and
    ''' "tmptmp" plus BODY1(n) holds one source line number per character of it. ICNT returns the
    ''' number of blocks written. A text with no '{' at all is written whole as tmp1 and tmptmp1.
    ''' </summary>
    Sub C_Split(ByRef ICNT As Integer)
        ' called by "SourceReduction_Split"

        Dim Lcnt() As Integer
        ' Lcnt maps each character of the joined text to its source line. This array and the other
        ' position arrays here are sized for 400000 characters.
        ReDim Lcnt(400000)
        Dim i, j As Integer
        Dim DeepCopy As Boolean
        ' Check the End of Current Line (DeepCopy = True if the end is '\'

        Dim ColumnV() As Integer
        Dim DeepParen() As Short
        Dim k1, k2, k3, i1 As Integer
        Dim i3 As Long
        Dim Status As Boolean
        Dim TxtLine_3Terms As String
        Dim k As Integer
        Dim i0 As Integer
        Dim test1 As Boolean ' if True, It is in C++ Comment
        Dim test2 As Boolean ' if True, It is in  /*  */ Comment
        Dim Z1 As String

        Dim TempII As String
        Dim iDLI As Boolean

        Dim f1, f2 As IO.FileStream
        Dim objWriter, objWriter1 As IO.StreamWriter

        Dim LNG As Integer

        TxtLine_3Terms = ""
        i3 = 0
        LNG = 0
        test2 = False

        ' First pass, one line at a time: trim the line, remove blanks around punctuation, then
        ' re-pad it in a fixed layout that the treatments depend on.
        For i = 1 To Form1.NTXT
            ' At this point DeepCopy still holds the previous line's result. When that line ended
            ' in a backslash, this line continues it, so the preprocessor flag and the leading
            ' blanks are carried over instead of being recomputed.
            If Not DeepCopy Then
                If Left(Form1.InTxt(i), 1) = "#" Then
                    iDLI = True
                Else
                    iDLI = False
                End If
            End If
            If Not DeepCopy Then
                RemoveLeadingBlank(Form1.InTxt(i))
            End If
            RemoveTrailingBlank(Form1.InTxt(i))
            ' A trailing backslash marks a continued line. This sets DeepCopy for the next
            ' iteration.
            If Right(Form1.InTxt(i), 1) = "\" Then
                DeepCopy = True
            Else
                DeepCopy = False
            End If
            ' On preprocessor lines and their continuations, ';' becomes a blank, and braces and
            ' parentheses become Chr(&HB0), Chr(&HB1), '$' and '%'. As a result, no later search
            ' reads them as statement ends or blocks.
            If iDLI Then
                RepStrgAll(Form1.InTxt(i), ";", " ", Z1)
                Form1.InTxt(i) = Z1

                RepStrgAll(Form1.InTxt(i), "{", Chr(&HB0), Z1)
                Form1.InTxt(i) = Z1
                RepStrgAll(Form1.InTxt(i), "}", Chr(&HB1), Z1)
                Form1.InTxt(i) = Z1
                RepStrgAll(Form1.InTxt(i), "(", "$", Z1)
                Form1.InTxt(i) = Z1
                RepStrgAll(Form1.InTxt(i), ")", "%", Z1)
                Form1.InTxt(i) = Z1


            End If
            ' Each collapse repeats until the line stops changing, so a run of blanks of any
            ' length is removed. For example, "a   ;" ends as "a;".
            Do
                Z1 = Form1.InTxt(i)
                RepStrgAll(Z1, " ;", ";", Form1.InTxt(i))
            Loop While Form1.InTxt(i) <> Z1
            Do
                Z1 = Form1.InTxt(i)
                RepStrgAll(Z1, "; ", ";", Form1.InTxt(i))
            Loop While Form1.InTxt(i) <> Z1
            Do
                Z1 = Form1.InTxt(i)
                RepStrgAll(Z1, " :", ":", Form1.InTxt(i))
            Loop While Form1.InTxt(i) <> Z1
            Do
                Z1 = Form1.InTxt(i)
                RepStrgAll(Z1, ": ", ":", Form1.InTxt(i))
            Loop While Form1.InTxt(i) <> Z1

            Do
                Z1 = Form1.InTxt(i)
                RepStrgAll(Z1, "{ ", "{", Form1.InTxt(i))
            Loop While Form1.InTxt(i) <> Z1

            Do
                Z1 = Form1.InTxt(i)
                RepStrgAll(Z1, " {", "{", Form1.InTxt(i))
            Loop While Form1.InTxt(i) <> Z1
            Do
                Z1 = Form1.InTxt(i)
                RepStrgAll(Z1, " }", "}", Form1.InTxt(i))
            Loop While Form1.InTxt(i) <> Z1

            Do
                Z1 = Form1.InTxt(i)
                RepStrgAll(Z1, "} ", "}", Form1.InTxt(i))
            Loop While Form1.InTxt(i) <> Z1

            ' Once the blanks around braces are gone, each brace is re-padded to a fixed width:
            ' '}' gets one blank before it and three after, and '{' gets one on each side.
            ' C_TRY_treatment looks for the exact text "}   catch (" built from this padding, and
            ' the wrapping steps overwrite these blanks in place.
            Z1 = Form1.InTxt(i)
            RepStrgAll(Z1, "}", " }   ", Form1.InTxt(i))
            Z1 = Form1.InTxt(i)
            RepStrgAll(Z1, "{", " { ", Form1.InTxt(i))
            Do
                Z1 = Form1.InTxt(i)
                RepStrgAll(Z1, "( ", "(", Form1.InTxt(i))
            Loop While Form1.InTxt(i) <> Z1
            Do
                Z1 = Form1.InTxt(i)
                RepStrgAll(Z1, " (", "(", Form1.InTxt(i))
            Loop While Form1.InTxt(i) <> Z1
            Do
                Z1 = Form1.InTxt(i)
                RepStrgAll(Z1, " )", ")", Form1.InTxt(i))
            Loop While Form1.InTxt(i) <> Z1
            Do
                Z1 = Form1.InTxt(i)
                RepStrgAll(Z1, ") ", ")", Form1.InTxt(i))
            Loop While Form1.InTxt(i) <> Z1


            Do
                Z1 = Form1.InTxt(i)
                RepStrgAll(Z1, "# ", "#", Form1.InTxt(i))
            Loop While Form1.InTxt(i) <> Z1

            ' After this, ')' is followed by five blanks and ';' is padded to "  ;  ".
            ' C_FOR_treatment, C_WHILE_treatment and C_IF_treatment overwrite two of these blanks
            ' with '{' and a separator before an unbraced body, and with a separator and '}'
            ' before its end, so no position shifts.
            Z1 = Form1.InTxt(i)
            RepStrgAll(Z1, ")", " )     ", Form1.InTxt(i))
            Z1 = Form1.InTxt(i)
            RepStrgAll(Z1, "(", " ( ", Form1.InTxt(i))
            Z1 = Form1.InTxt(i)
            RepStrgAll(Z1, ":", " :  ", Form1.InTxt(i))
            Z1 = Form1.InTxt(i)
            ' The regex pads every whole-word else with two blanks on each side. The replacements
            ' that follow join an else and an if that were originally separated by one to three
            ' blanks into the single word elseif. For example, "else if" becomes "  else   if" and
            ' then "   elseif ", so later searches for " if " do not stop on it.
            Form1.InTxt(i) = System.Text.RegularExpressions.Regex.Replace(Z1, "\belse\b", "  else  ")

            Z1 = Form1.InTxt(i)
            RepStrgAll(Z1, "else if", " elseif ", Form1.InTxt(i))

            Z1 = Form1.InTxt(i)
            RepStrgAll(Z1, "else  if", " elseif ", Form1.InTxt(i))
            Z1 = Form1.InTxt(i)
            RepStrgAll(Z1, "else   if", " elseif ", Form1.InTxt(i))
            Z1 = Form1.InTxt(i)
            RepStrgAll(Z1, "else    if", " elseif ", Form1.InTxt(i))
            Z1 = Form1.InTxt(i)
            RepStrgAll(Z1, "else     if", " elseif ", Form1.InTxt(i))
            Z1 = Form1.InTxt(i)
            RepStrgAll(Z1, "*/", "*/" + Chr(&HAE), Form1.InTxt(i))
            Z1 = Form1.InTxt(i)
            RepStrgAll(Z1, "//", Chr(&HAE) + "//", Form1.InTxt(i))
            Z1 = Form1.InTxt(i)
            RepStrgAll(Z1, "//*", Chr(&HAE) + "//  *", Form1.InTxt(i))
            Z1 = Form1.InTxt(i)
            RepStrgAll(Z1, "/*", Chr(&HAE) + "/*", Form1.InTxt(i))
            Z1 = Form1.InTxt(i)
            RepStrgAll(Z1, ";", "  ;  ", Form1.InTxt(i))

            Z1 = Form1.InTxt(i)
            ' A backslash-quote pair becomes backslash-apostrophe before quotes are counted, so
            ' escaped quotes neither open nor close a string.
            RepStrgAll(Z1, "\" + Chr(34), "\'", Form1.InTxt(i))
            If Form1.ILANG = 7 Then 'C
                ' If the line has exactly one quote, that quote becomes two apostrophes. If it has
                ' any other odd count, a quote is appended. Either way, DoubleQuoteProcessing only
                ' sees complete pairs of quotes.
                j = NumberOccurance_Txt(Form1.InTxt(i), Chr(34))
                If j = 1 Then
                    Z1 = Form1.InTxt(i)
                    RepStrgAll(Z1, Chr(34), "''", Form1.InTxt(i))
                ElseIf OddQ(j) Then
                    Console.WriteLine("Odd number of double quote in line " + Str(i) + " of source code")
                    Form1.InTxt(i) = Form1.InTxt(i) + Chr(34)
                End If
                Z1 = Form1.InTxt(i)
                Form1.InTxt(i) = DoubleQuoteProcessing(Z1)
            End If


            If Form1.ILANG = 7 Then 'C

                Dim test1_1 As Integer
                Dim test2_1 As Integer
                test1_1 = 0
                test2_1 = 0
                ' For "//", the text after the two slashes is masked (Len - test1_1 - 1 starts
                ' just past them), and "//" is put back between the two halves.
                test1_1 = InStr(Form1.InTxt(i), "//")
                If test1_1 > 0 Then
                    Dim s_1, s_2 As String
                    s_1 = Left(Form1.InTxt(i), test1_1 - 1)
                    s_2 = Right(Form1.InTxt(i), Len(Form1.InTxt(i)) - test1_1 - 1)
                    RepStrgAll(s_2, "{", Chr(&HB0), Z1)
                    s_2 = Z1
                    RepStrgAll(s_2, "}", Chr(&HB1), Z1)
                    s_2 = Z1
                    RepStrgAll(s_2, "(", "$", Z1)
                    s_2 = Z1
                    RepStrgAll(s_2, ")", "%", Z1)
                    s_2 = Z1
                    RepStrgAll(s_2, ";", " ", Z1)
                    s_2 = Z1
                    RepStrgAll(s_2, "+", Chr(&HB4), Z1)
                    s_2 = Z1
                    RepStrgAll(s_2, "-", Chr(&HB5), Z1)
                    s_2 = Z1
                    RepStrgAll(s_2, "*", Chr(&HB6), Z1)
                    s_2 = Z1
                    RepStrgAll(s_2, "/", Chr(&HB7), Z1)
                    s_2 = Z1
                    RepStrgAll(s_2, Chr(34), Chr(&HB8), Z1)
                    s_2 = Z1
                    Form1.InTxt(i) = s_1 + "//" + s_2
                End If
                test1_1 = InStr(1, Form1.InTxt(i), "/*")
                test2_1 = InStr(test1_1 + 1, Form1.InTxt(i), "*/")
                If test1_1 > 0 And test2_1 > 0 And Not test2 Then
                    Dim s_1, s_2, s_3 As String
                    s_1 = Left(Form1.InTxt(i), test1_1 + 1)
                    s_3 = MID1(Form1.InTxt(i), test1_1 + 2, test2_1 - 1)
                    s_2 = Right(Form1.InTxt(i), Len(Form1.InTxt(i)) - test2_1 + 1)
                    RepStrgAll(s_3, "{", Chr(&HB0), Z1)
                    s_3 = Z1
                    RepStrgAll(s_3, "}", Chr(&HB1), Z1)
                    s_3 = Z1
                    RepStrgAll(s_3, "(", "$", Z1)
                    s_3 = Z1
                    RepStrgAll(s_3, ")", "%", Z1)
                    s_3 = Z1
                    RepStrgAll(s_3, ";", " ", Z1)
                    s_3 = Z1
                    RepStrgAll(s_3, "+", Chr(&HB4), Z1)
                    s_3 = Z1
                    RepStrgAll(s_3, "-", Chr(&HB5), Z1)
                    s_3 = Z1
                    RepStrgAll(s_3, "*", Chr(&HB6), Z1)
                    s_3 = Z1
                    RepStrgAll(s_3, "/", Chr(&HB7), Z1)
                    s_3 = Z1
                    RepStrgAll(s_3, Chr(34), Chr(&HB8), Z1)
                    s_3 = Z1
                    Form1.InTxt(i) = s_1 + s_3 + s_2
                ElseIf test1_1 > 0 And test2_1 = 0 And Not test2 Then
                    Dim s_1, s_2 As String
                    s_1 = Left(Form1.InTxt(i), test1_1 - 1)
                    s_2 = Right(Form1.InTxt(i), Len(Form1.InTxt(i)) - test1_1 - 1)
                    RepStrgAll(s_2, "{", Chr(&HB0), Z1)
                    s_2 = Z1
                    RepStrgAll(s_2, "}", Chr(&HB1), Z1)
                    s_2 = Z1
                    RepStrgAll(s_2, "(", "$", Z1)
                    s_2 = Z1
                    RepStrgAll(s_2, ")", "%", Z1)
                    s_2 = Z1
                    RepStrgAll(s_2, ";", " ", Z1)
                    s_2 = Z1
                    RepStrgAll(s_2, "+", Chr(&HB4), Z1)
                    s_2 = Z1
                    RepStrgAll(s_2, "-", Chr(&HB5), Z1)
                    s_2 = Z1
                    RepStrgAll(s_2, "*", Chr(&HB6), Z1)
                    s_2 = Z1
                    RepStrgAll(s_2, "/", Chr(&HB7), Z1)
                    s_2 = Z1
                    RepStrgAll(s_2, Chr(34), Chr(&HB8), Z1)
                    s_2 = Z1
                    Form1.InTxt(i) = s_1 + "/*" + s_2
                    test2 = True
                ElseIf test1_1 = 0 And test2_1 > 0 And test2 <> Nothing Then
                    Dim s_1, s_2 As String
                    s_1 = Left(Form1.InTxt(i), test2_1 - 1)
                    s_2 = Right(Form1.InTxt(i), Len(Form1.InTxt(i)) - test2_1 - 1)
                    RepStrgAll(s_1, "{", Chr(&HB0), Z1)
                    s_1 = Z1
                    RepStrgAll(s_1, "}", Chr(&HB1), Z1)
                    s_1 = Z1
                    RepStrgAll(s_1, "(", "$", Z1)
                    s_1 = Z1
                    RepStrgAll(s_1, ")", "%", Z1)
                    s_1 = Z1
                    RepStrgAll(s_1, ";", " ", Z1)
                    s_1 = Z1
                    RepStrgAll(s_1, "+", Chr(&HB4), Z1)
                    s_1 = Z1
                    RepStrgAll(s_1, "-", Chr(&HB5), Z1)
                    s_1 = Z1
                    RepStrgAll(s_1, "*", Chr(&HB6), Z1)
                    s_1 = Z1
                    RepStrgAll(s_1, "/", Chr(&HB7), Z1)
                    s_1 = Z1
                    RepStrgAll(s_1, Chr(34), Chr(&HB8), Z1)
                    s_1 = Z1
                    Form1.InTxt(i) = s_1 + "*/" + s_2
                    test2 = False
                ElseIf test1_1 = 0 And test2_1 = 0 Then
                    If test2 Then
                        Z1 = Form1.InTxt(i)
                        RepStrgAll(Z1, "{", Chr(&HB0), Form1.InTxt(i))
                        Z1 = Form1.InTxt(i)
                        RepStrgAll(Z1, "}", Chr(&HB1), Form1.InTxt(i))
                        Z1 = Form1.InTxt(i)
                        RepStrgAll(Z1, "(", "$", Form1.InTxt(i))
                        Z1 = Form1.InTxt(i)
                        RepStrgAll(Z1, ")", "%", Form1.InTxt(i))
                        Z1 = Form1.InTxt(i)
                        RepStrgAll(Z1, ";", " ", Form1.InTxt(i))
                        Z1 = Form1.InTxt(i)
                        RepStrgAll(Z1, "+", Chr(&HB4), Form1.InTxt(i))
                        Z1 = Form1.InTxt(i)
                        RepStrgAll(Z1, "-", Chr(&HB5), Form1.InTxt(i))
                        Z1 = Form1.InTxt(i)
                        RepStrgAll(Z1, "*", Chr(&HB6), Form1.InTxt(i))
                        Z1 = Form1.InTxt(i)
                        RepStrgAll(Z1, "/", Chr(&HB7), Form1.InTxt(i))
                        Z1 = Form1.InTxt(i)
                        RepStrgAll(Z1, Chr(34), Chr(&HB8), Form1.InTxt(i))
                    End If
                End If
            End If
        Next
        ' Second pass, for C only. A line gets " \" appended when it ends in an operator or a
        ' comma, or when the next line starts with an operator, "<<" or a digit. It also gets one
        ' when it ends in a colon that is not an access label and the next line does not end in a
        ' colon. The character loop below turns this mark into a join.
        For i = 1 To Form1.NTXT
            If Form1.ILANG = 7 Then 'C
                Dim b1, b2 As String
                b1 = Form1.InTxt(i)
                b2 = Form1.InTxt(i + 1)
                RemoveTrailingBlank(b1)
                RemoveTrailingBlank(b2)
                Dim lastWd As String = LastWord(b1, Len(b1), 1)
                Dim structFollows As Boolean
                ' structFollows is True for a line such as "point:" followed by "int x". It is
                ' False for "public:", and False when both lines end with a colon.
                If (Right(b1, 1) = ":" And Right(b2, 1) <> ":" And lastWd.ToLower <> "public" And lastWd.ToLower <> "protected" And lastWd.ToLower <> "private") Then structFollows = 1 Else structFollows = 0
                If Right(b1, 1) = "+" Or Right(b1, 1) = "-" Or Right(b1, 1) = "*" Or (Right(b1, 1) = "/" And Right(b1, 2) <> "*/" And Right(b1, 2) <> "//") Or Right(b1, 1) = "," Or structFollows Then
                    Form1.InTxt(i) = Form1.InTxt(i) + " \"
                End If
                RemoveLeadingBlank(b2)
                ' And binds tighter than Or, so the '/' test only requires that the line does not
                ' begin a comment, while "<<" and a leading digit count on their own.
                If Left(b2, 1) = "+" Or Left(b2, 1) = "-" Or (Left(b2, 1) = "*" And InStr(b2, "=") = 0) Or (Left(b2, 1) = "/" And Left(b2, 2) <> "//" And Left(b2, 2) <> "/*" Or Left(b2, 2) = "<<" Or Left(b2, 1) = "0" Or Left(b2, 1) = "1" Or Left(b2, 1) = "2" Or Left(b2, 1) = "3" Or Left(b2, 1) = "4" Or Left(b2, 1) = "5" Or Left(b2, 1) = "6" Or Left(b2, 1) = "7" Or Left(b2, 1) = "8" Or Left(b2, 1) = "9") Then
                    Form1.InTxt(i) = Form1.InTxt(i) + " \"
                End If
            End If
            For j = 1 To Len(Form1.InTxt(i))
                i3 += 1
                Lcnt(i3) = i
            Next j

            i3 += 1
            Lcnt(i3) = i  'The first blank of this added line
            i3 += 1
            Lcnt(i3) = i  '2nd blank)
            i3 += 1
            Lcnt(i3) = i  '3rd blank)
            ' Each line ends in two blanks and a separator. A line that ends in " \" therefore
            ' ends with the four characters that the join test in the character loop looks for.
            TxtLine_3Terms += Form1.InTxt(i) + "  " + Chr(&HAE)

        Next
        ' TxtAll gets spare room. Below, each input character yields exactly one output character,
        ' so TxtAll and ColumnV stay aligned position for position with TxtLine_3Terms. The
        ' comment skips further down rely on this alignment.
        Form1.TxtAll = Space(Len(TxtLine_3Terms) + 1000)
        ColumnV = New Integer(400000) {}

        Status = False
        i3 = 0
        test1 = False

        Console.WriteLine("==========")
        Console.WriteLine(Len(TxtLine_3Terms))
        Console.WriteLine("==========")

        ' Status is True inside a double-quoted string, where ';' is copied unchanged. Outside a
        ' string, ';' becomes the separator.
        For i = 1 To Len(TxtLine_3Terms)
            If Mid$(TxtLine_3Terms, i, 1) = """" And Status = 0 Then
                Status = True
                i3 += 1
                Mid$(Form1.TxtAll, i3, 1) = Mid$(TxtLine_3Terms, i, 1)

                ColumnV(i3) = Lcnt(i)
            ElseIf Mid$(TxtLine_3Terms, i, 1) = """" And Status <> 0 Then
                Status = False
                i3 += 1
                Mid$(Form1.TxtAll, i3, 1) = Mid$(TxtLine_3Terms, i, 1)

                ColumnV(i3) = Lcnt(i)
            ElseIf Mid$(TxtLine_3Terms, i, 4) = "\" + "  " + Chr(&HAE) Then
                i3 += 1
                Mid$(Form1.TxtAll, i3, 1) = Chr(&HB2)


                ColumnV(i3) = Lcnt(i)
                i += 1
                i3 += 1
                Mid$(Form1.TxtAll, i3, 1) = " "

                ColumnV(i3) = Lcnt(i)
                i += 1
                i3 += 1
                Mid$(Form1.TxtAll, i3, 1) = " "

                ColumnV(i3) = Lcnt(i)
                i += 1
                i3 += 1
                Mid$(Form1.TxtAll, i3, 1) = " "

                ColumnV(i3) = Lcnt(i)
            ElseIf Status = 0 And Mid$(TxtLine_3Terms, i, 1) = ";" Then
                i3 += 1
                Mid$(Form1.TxtAll, i3, 1) = Chr(&HAE)

                ColumnV(i3) = Lcnt(i)

            ElseIf Mid$(TxtLine_3Terms, i, 1) = Chr(&HAE) And test1 = 0 Then
                test1 = True
                i3 += 1
                Mid$(Form1.TxtAll, i3, 1) = Chr(&HAE)

                ColumnV(i3) = Lcnt(i)
            ElseIf Mid$(TxtLine_3Terms, i, 1) = Chr(&HAE) And test1 <> 0 Then
                i3 += 1
                Mid$(Form1.TxtAll, i3, 1) = " "

                ColumnV(i3) = Lcnt(i)
            ElseIf Mid$(TxtLine_3Terms, i, 1) <> Chr(&HAE) And test1 <> 0 Then
                test1 = False
                i3 += 1
                Mid$(Form1.TxtAll, i3, 1) = Mid$(TxtLine_3Terms, i, 1)

                ColumnV(i3) = Lcnt(i)
            Else
                i3 += 1
                Mid$(Form1.TxtAll, i3, 1) = Mid$(TxtLine_3Terms, i, 1)

                ColumnV(i3) = Lcnt(i)

            End If
        Next
        RemoveTrailingBlank(Form1.TxtAll)
        ' DeepParen holds dp_calc's level for every position of TxtAll. The loop below treats a
        ' '}' with level 1 as the end of a top-level block.
        DeepParen = New Short(400000) {}
        Call dp_calc(Form1.TxtAll, DeepParen)
        ICNT = 0

        i = 1

        ' Each round writes one block. It runs from i, just after the previous block, through the
        ' '}' that closes the next accepted top-level '{'. If the first significant character of a
        ' round is a '}', that brace is blanked.
        Do

            i1 = i

            j = NextSignificantChar(i1, Form1.TxtAll)
            If j > 0 Then
                If Mid$(Form1.TxtAll, j, 1) = "}" Then
                    Mid$(Form1.TxtAll, j, 1) = " "
                End If
            End If
            Do
                k1 = InStr(i1, Form1.TxtAll, "{")
                k2 = InStr(i1, Form1.TxtAll, "/*")
                k3 = InStr(i1, Form1.TxtAll, "//")
                If k2 > 0 Then
                    If k3 = 0 Or k2 < k3 Then
                        If k2 < k1 Then
                            i0 = InStr(k2, TxtLine_3Terms, "*/")
                            i1 = i0 + 1
                            Continue Do
                        End If
                    End If
                End If
                If k3 > 0 Then
                    If k2 = 0 Or k3 < k2 Then
                        If k3 < k1 Then
                            i0 = InStr(k3, TxtLine_3Terms, Chr(&HAE))
                            i1 = i0 + 1
                            Continue Do
                        End If
                    End If
                End If
                ' When no further '{' is found, the split ends. The remaining text is saved as
                ' tmp1 only if nothing has been written yet; otherwise text after the last block
                ' is not written.
                If k1 = 0 Then

                    If ICNT > 0 Then
                        Exit Sub
                    End If
                    ICNT = 1
                    TempII = "tmp1"

                    f1 = New IO.FileStream(TempII, IO.FileMode.Create, IO.FileAccess.Write, IO.FileShare.None)
                    objWriter = New IO.StreamWriter(f1)
                    objWriter.WriteLine(MID1(Form1.TxtAll, i, Len(Form1.TxtAll)))
                    objWriter.Close()
                    f1.Close()

                    TempII = "tmptmp1"
                    f2 = New IO.FileStream(TempII, IO.FileMode.Create, IO.FileAccess.Write, IO.FileShare.None)
                    objWriter1 = New IO.StreamWriter(f2)
                    For k = i To Len(Form1.TxtAll)
                        objWriter1.WriteLine(ColumnV(k))

                    Next k
                    objWriter1.Close()
                    f2.Close()
                    Exit Sub
                End If

                i1 = k1 + 1

                ' Finds the closing '}' at level 1. If there is none, the block runs to the end of
                ' TxtAll.
                Do

                    j = InStr(i1, Form1.TxtAll, "}")
                    i1 = j + 1
                Loop Until DeepParen(j) = 1 Or j = 0
                If j = 0 Then j = Len(Form1.TxtAll)
                ' A brace is not a split point when LastWord before it, with 1 or 2, gives '=',
                ' struct or union. In that case the search continues after the brace's closing
                ' '}', so that text stays inside the current block.
                If LastWord(Form1.TxtAll, k1 - 1, 1) = "=" Or LastWord(Form1.TxtAll, k1 - 1, 1).ToLower = "struct" Or LastWord(Form1.TxtAll, k1 - 1, 2).ToLower = "struct" Or LastWord(Form1.TxtAll, k1 - 1, 1).ToLower = "union" Or LastWord(Form1.TxtAll, k1 - 1, 2).ToLower = "union" Then
                    Console.WriteLine("skipped")
                    i1 = j + 1
                Else
                    Exit Do
                End If
            Loop
            ICNT = ICNT + 1
            ' File names take BODY1(ICNT) as a suffix. The companion file lists ColumnV for each
            ' character of the block, one value per line.
            TempII = "tmp" + BODY1(ICNT)

            f1 = New IO.FileStream(TempII, IO.FileMode.Create, IO.FileAccess.Write, IO.FileShare.None)
            objWriter = New IO.StreamWriter(f1)
            objWriter.WriteLine(MID1(Form1.TxtAll, i, j))
            objWriter.Close()
            f1.Close()
            TempII = "tmptmp" + BODY1(ICNT)
            f2 = New IO.FileStream(TempII, IO.FileMode.Create, IO.FileAccess.Write, IO.FileShare.None)
            objWriter1 = New IO.StreamWriter(f2)
            For k = i To j
                objWriter1.WriteLine(ColumnV(k))
            Next k
            objWriter1.Close()
            f2.Close()
            ' The next round starts right after the '}' of the block just written.
            i = j + 1
        Loop
    End Sub

    ''' <summary>
    ''' Restructures the first if statement in txt, together with its elseif and else branches, and
    ''' recurses on every body and on the text after the statement. Unbraced bodies are first
    ''' wrapped in place, and the search then restarts at label 1900 with fresh levels. Each
    ''' branch's closing brace stays at the start of the next branch's header, so only the last '}'
    ''' stands alone.
    ''' </summary>
    Public Function C_IF_treatment(ByVal txt As String) As String
        Dim k, k1, k2, k3, LVL, e0 As Integer
        Dim ttx, ittx, ittx2, ttxE As String
        Dim DeepParen() As Short
        Dim ICELSE(), ICELSER(), IBCLS1(), IBCLE1() As Integer
        Dim jj, iif, iok, iok3, ie2 As Integer
        Dim iBS, iBE, iBS2, iBE2, i1, i2 As Integer
        Dim iElseBS, iElseBE, iSwEnd, iSwEnd2, iDoEnd, iterminator As Integer
        Dim term, txt1 As String

        k = 0
        ' Positions for up to 200 elseif branches. k counts elseif branches, and LVL becomes 1
        ' once an else branch has been found.
        ReDim ICELSE(200), ICELSER(200), IBCLS1(200), IBCLE1(200) ' iElse Begin Close Left, iElse End Close Right, If Begin Close Left, If End Close Right
        LVL = 0
        k1 = 1
1900:

        ' Levels are recomputed on every restart because the wrapping steps move braces and so
        ' change the nesting.
        DeepParen = New Short(200000) {}
        Call dp_calc(txt, DeepParen)

        ' The earliest of " if " and separator-plus-"if " wins, and k2 is moved onto its 'i'. The
        ' lowercased copy is used only for searching.
        k2 = InStr(k1, txt.ToLower, " if ")
        k3 = InStr(k1, txt.ToLower, Chr(&HAE) + "if ")
        If k2 = 0 And k3 > 0 Then
            k2 = k3 + 1
        ElseIf k2 > 0 And k3 = 0 Then
            k2 = k2 + 1

        ElseIf k2 > 0 And k3 > 0 Then
            If k2 < k3 Then
                k2 = k2 + 1
            ElseIf k3 < k2 Then
                k2 = k3 + 1
            End If
        End If
        If k2 = 0 Then
            C_IF_treatment = txt
            GoTo 9990
        ElseIf k2 > 1 AndAlso Mid(txt, k2 - 1, 1) = "#" Then
            k1 = k2 + 1
            GoTo 1900
        ElseIf k2 > 3 AndAlso Mid(txt, k2 - 3, 3) = "#el" Then
            k1 = k2 + 1
            GoTo 1900
        ElseIf k2 > 4 AndAlso Mid(txt, k2 - 4, 4) = "#end" Then
            k1 = k2 + 1
            GoTo 1900
        End If
        ' iif is the level of the if keyword. The condition's ')' and the if's braces are the
        ' first ones after it at this same level.
        iif = DeepParen(k2)

        ' find "(" and  ")" of "if"
        iBS = InStr(k2 + 1, txt, "(")
        k1 = iBS + 1
        Do
            iBE = InStr(k1, txt, ")")
            k1 = iBE + 1
        Loop Until DeepParen(iBE) = iif
        ' When the first '(' lies more than four characters past "if", that parenthesised span is
        ' emitted as the block in place of braces.
        If iBS - k2 > 4 Then
            C_IF_treatment = Left(txt, k2 - 1) & bk(MID1(txt, k2, iBS)) & Chr(&HAE) & C_IF_treatment(MID1(txt, iBS + 2, iBE - 2)) & Chr(&HAE) & "}" & C_IF_treatment(MID1(txt, iBE + 1, Len(txt)))
            GoTo 9990
        End If
        i2 = NextSignificantChar(iBE + 1, txt)
        term = Mid(txt, i2, 1)

        ' A comment between ')' and '{' is moved behind the brace. The brace and the character
        ' after it are written where the comment began, and the comment text follows them, so the
        ' brace directly follows the condition and the length is unchanged.
        If term = "/" Then
            k3 = InStr(iBE, txt, term)

            i1 = InStr(k3, txt, "{")
            ttx = MID1(txt, k3, i1 - 1)
            txt1 = MID1(txt, i1, i1 + 1)
            Mid(txt, k3, 2) = txt1
            Mid(txt, k3 + 2, Len(ttx)) = ttx
        Else
            ' An unbraced body is wrapped in place and the scan restarts from the beginning. A
            ' nested switch, while or for already has braces, so counting braces finds its closing
            ' '}'. The separator and '}' then go two and three characters after it, into the
            ' blanks that follow every '}'.
            If term <> "{" AndAlso term <> Chr(&HAE) Then
                If Mid(txt.ToLower, i2, 6) = "switch" OrElse Mid(txt.ToLower, i2, 5) = "while" OrElse Mid(txt.ToLower, i2, 3) = "for" Then
                    Mid(txt, i2 - 2, 1) = "{"
                    Mid(txt, i2 - 1, 1) = Chr(&HAE)
                    iok = 0
                    For iBS = i2 To Len(txt)
                        If Mid(txt, iBS, 1) = "{" Then
                            iok = iok + 1
                        ElseIf iok = 1 AndAlso Mid(txt, iBS, 1) = "}" Then
                            iSwEnd = iBS
                            Exit For
                        ElseIf Mid(txt, iBS, 1) = "}" Then
                            iok = iok - 1
                        End If
                    Next
                    Mid(txt, iSwEnd + 2, 1) = Chr(&HAE)
                    Mid(txt, iSwEnd + 3, 1) = "}"
                    k1 = 1
                    GoTo 1900
                ElseIf Mid(txt.ToLower, i2, 2) = "do" Then
                    Mid(txt, i2 - 2, 1) = "{"
                    Mid(txt, i2 - 1, 1) = Chr(&HAE)
                    iBS = InStr(i2, txt, "{")
                    For i1 = i2 To Len(txt)
                        If Mid(txt, i1, 1) = "}" AndAlso DeepParen(i1) = DeepParen(iBS) Then

                            iBS = i1
                            Exit For
                        End If
                    Next
                    jj = 0
                    For i1 = iBS To Len(txt)
                        If Mid(txt, i1, 1) = "(" Then
                            jj = jj + 1
                        ElseIf jj = 1 AndAlso Mid(txt, i1, 1) = ")" Then
                            iDoEnd = i1

                            Exit For
                        ElseIf Mid(txt, i1, 1) = ")" Then
                            jj = jj - 1
                        End If
                    Next
                    Mid(txt, iDoEnd + 2, 1) = Chr(&HAE)
                    Mid(txt, iDoEnd + 3, 1) = "}"
                    k1 = 1
                    GoTo 1900
                Else
                    Mid(txt, i2 - 2, 1) = "{"
                    Mid(txt, i2 - 1, 1) = Chr(&HAE)

                    iBE = InStr(i2, txt, Chr(&HAE))


                    Mid(txt, iBE - 2, 1) = Chr(&HAE)
                    Mid(txt, iBE - 1, 1) = "}"
                    k1 = 1
                    GoTo 1900
                End If
            End If
        End If

        ' find "{" and  "}" of "if"

        Do
            iBS = InStr(k1, txt, "{")

            k1 = iBS + 1
        Loop Until DeepParen(iBS) = iif

        Do
            iBE = InStr(k1, txt, "}")
            k1 = iBE + 1
        Loop Until DeepParen(iBE) = iif

        e0 = iBE ' initial
1888:
        ' find the end point of "if" conditions
        i2 = NextSignificantChar(e0 + 1, txt)
        If i2 = 0 Then
            GoTo 2101
        End If
        term = Mid(txt, i2, 1)

        ' A comment between '}' and else is handled by moving the '}' to just before else and
        ' restarting, unless the text in between contains "if". For example, "} // c else" becomes
        ' " // c }else".
        If term = "/" Then

            iok = InStr(e0, txt, "else")
            If iok = 0 Then
                GoTo 2101
            End If
            ittx = MID1(txt, e0 + 1, iok - 1)
            If InStr(ittx, "if") > 0 Then
                GoTo 2101
            End If
            ittx2 = Left(txt, e0 - 1) + MID1(txt, e0 + 1, iok - 1) + "}" + Right(txt, Len(txt) - iok + 1)
            txt = ittx2
            k = 0
            k1 = 1
            GoTo 1900
        Else
            iBE2 = InStr(e0, txt, "(")
            If iBE2 = 0 Then
                iBE2 = e0
            End If
            iBS2 = InStr(e0, txt, "{")
            If iBS2 = 0 Then
                iBS2 = e0
            End If
            ie2 = InStr(e0, txt, "else ")
            If ie2 = 0 Then
                ie2 = e0
            End If
            ' Branches are recognised with blanks removed. "}elseif(" records an elseif: a comment
            ' before its '{' is moved as for the if and the scan restarts; otherwise its braces
            ' are recorded. "}else{" records a braced else.
            If BlankRemoved(TCL_Spec.bk(MID1(txt, e0, iBE2))) = "}elseif(" Then
                k = k + 1
                ICELSE(k) = InStr(e0, txt, "(")
                k1 = ICELSE(k) + 1
                Do
                    ICELSER(k) = InStr(k1, txt, ")")
                    k1 = ICELSER(k) + 1
                Loop Until DeepParen(ICELSER(k)) = iif
                ' Look for Comment
                iok = NextSignificantChar(ICELSER(k) + 1, txt)
                term = Mid(txt, iok, 1)
                If term = "/" Then
                    iok3 = InStr(ICELSER(k), txt, term)
                    i1 = InStr(iok3, txt, "{")
                    ttx = MID1(txt, iok3, i1 - 1)

                    txt1 = MID1(txt, i1, i1 + 1)
                    Mid(txt, iok3, 2) = txt1
                    Mid(txt, iok3 + 2, Len(ttx)) = ttx
                    k1 = 1
                    k = 0
                    GoTo 1900
                End If
                Do
                    IBCLS1(k) = InStr(k1, txt, "{")
                    k1 = IBCLS1(k) + 1
                Loop Until DeepParen(IBCLS1(k)) = iif
                Do
                    IBCLE1(k) = InStr(k1, txt, "}")
                    k1 = IBCLE1(k) + 1
                Loop Until DeepParen(IBCLE1(k)) = iif
                ' The search continues at label 1888 from this elseif's closing brace, so a chain
                ' of elseif branches is collected one at a time.
                e0 = IBCLE1(k)
                GoTo 1888
            ElseIf BlankRemoved(TCL_Spec.bk(MID1(txt, e0, iBS2))) = "}else{" Then
                LVL = 1
                iElseBS = InStr(e0 + 1, txt, "{")
                k1 = iElseBS + 1
                Do
                    iElseBE = InStr(k1, txt, "}")
                    k1 = iElseBE + 1
                Loop Until DeepParen(iElseBE) = iif
                GoTo 2101
            ElseIf BlankRemoved(TCL_Spec.bk(MID1(txt, e0, ie2 + 3))) = "}else" Then
                LVL = 1
                i1 = NextSignificantChar(ie2 + 4, txt)
                If Mid(txt, i1, 1) = "/" Then
                    iok3 = InStr(i1, txt, "{")
                    ttx = MID1(txt, i1, iok3 - 1)
                    txt1 = MID1(txt, iok3, iok3 + 1)
                    Mid(txt, i1, 2) = txt1
                    Mid(txt, i1 + 2, Len(ttx)) = ttx
                    k1 = 1
                Else
                    If Mid(txt, i1, 6).ToLower = "switch" OrElse Mid(txt, i1, 5).ToLower = "while" OrElse Mid(txt, i1, 3).ToLower = "for" Then
                        Mid(txt, i1 - 2, 1) = "{"
                        Mid(txt, i1 - 1, 1) = Chr(&HAE)
                        iok = 0
                        For iBS = i1 To Len(txt)
                            If Mid(txt, iBS, 1) = "{" Then
                                iok = iok + 1
                            ElseIf iok = 1 AndAlso Mid(txt, iBS, 1) = "}" Then
                                iSwEnd2 = iBS
                                Exit For
                            ElseIf Mid(txt, iBS, 1) = "}" Then
                                iok = iok - 1
                            End If
                        Next
                        Mid(txt, iSwEnd2 + 2, 1) = Chr(&HAE)
                        Mid(txt, iSwEnd2 + 3, 1) = "}"
                        k1 = 1
                    ElseIf Mid(txt, i1, 2).ToLower = "do" Then
                        Mid(txt, i1 - 2, 1) = "{"
                        Mid(txt, i1 - 1, 1) = Chr(&HAE)
                        iBS = InStr(i1, txt, "{")
                        For iok3 = i1 To Len(txt)
                            If Mid(txt, iok3, 1) = "}" AndAlso DeepParen(iok3) = DeepParen(iBS) Then
                                iBS = iok3
                                Exit For
                            End If
                        Next
                        jj = 0
                        For iok3 = iBS To Len(txt)
                            If Mid(txt, iok3, 1) = "(" Then
                                jj = jj + 1
                            ElseIf jj = 1 AndAlso Mid(txt, iok3, 1) = ")" Then
                                iterminator = iok3
                                Exit For
                            ElseIf Mid(txt, iok3, 1) = ")" Then
                                jj = jj - 1
                            End If
                        Next
                        Console.WriteLine("iterminator=" + Str(iterminator))
                        Mid(txt, iterminator + 2, 1) = Chr(&HAE)
                        Mid(txt, iterminator + 3, 1) = "}"
                        k1 = 1
                    Else
                        GoTo 2222
                    End If

                End If

                GoTo 1900
            Else
                ' Any other text goes to label 2220, which handles an else written directly after
                ' '}' without the usual padding.
                GoTo 2220
            End If
        End If
        GoTo 2101
2222:
        ' Wraps the single statement after else. i2 moves past the four letters of "else", '{' and
        ' a separator go two characters before the statement, and a separator and '}' go just
        ' before the statement's ending separator.
        i2 = NextSignificantChar(i2 + 4, txt)
        i1 = InStr(i2, txt, Chr(&HAE))

        term = bk(MID1(txt, i2, i1))
        Mid(txt, i2 - 2, 2) = "{" + Chr(&HAE)
        Mid(txt, i1 - 2, 2) = Chr(&HAE) + "}"
        iElseBS = i2 - 2
        iElseBE = i1 - 1
        GoTo 2101
2220:
        ' Overwrites "}else" and the two following characters with "}else{" and a separator. The
        ' body is then closed before the next separator; one blank-only segment and one comment
        ' are skipped first.
        If Mid(txt, e0, 5).ToLower = "}else" Then
            LVL = 1
            Mid(txt, e0, 7) = "}else{" + Chr(&HAE)
            i1 = InStr(e0 + 7, txt, Chr(&HAE))
            ttxE = bk(MID1(txt, e0 + 7, i1))
            If ttxE = Space(Len(ttxE)) Then
                i1 = InStr(i1 + 1, txt, Chr(&HAE))
            End If
            i2 = NextSignificantChar(i1, txt)
            If Mid(txt, i2, 1) = "/" Then
                i1 = InStr(i2 + 1, txt, Chr(&HAE))
            End If
            Mid(txt, i1 - 2, 2) = Chr(&HAE) + "}"
            iElseBS = e0 + 5
            iElseBE = i1 - 1
        End If
2101:
        ' Emission starts with the if header and the treated body. Each elseif follows, spanning
        ' from the previous closing brace through its '{'. The else, if any, spans from the last
        ' closing brace through its '{'. A lone '}' and the recursively treated remainder come
        ' last.
        C_IF_treatment = Left(txt, k2 - 1) & bk(MID1(txt, k2, iBS)) & Chr(&HAE) & C_IF_treatment(MID1(txt, iBS + 2, iBE - 2)) & Chr(&HAE)
        If k = 0 And LVL = 0 Then
            C_IF_treatment = C_IF_treatment & "}" & C_IF_treatment(MID1(txt, iBE + 1, Len(txt)))
        Else
            If k >= 1 Then
                ' For the first elseif the header starts at the if's '}', and for each later one
                ' at the previous elseif's '}'.
                For jj = 1 To k
                    If jj = 1 Then
                        e0 = iBE
                    Else
                        e0 = IBCLE1(jj - 1)
                    End If
                    C_IF_treatment = C_IF_treatment & bk(MID1(txt, e0, IBCLS1(jj))) & Chr(&HAE) & C_IF_treatment(MID1(txt, IBCLS1(jj) + 2, IBCLE1(jj) - 2)) & Chr(&HAE)
                Next jj
            End If
            If LVL = 0 Then
                C_IF_treatment = C_IF_treatment & "}" & C_IF_treatment(MID1(txt, IBCLE1(k) + 1, Len(txt)))
            ElseIf LVL > 0 Then
                If k = 0 Then
                    e0 = iBE
                Else
                    e0 = IBCLE1(k)
                End If
                C_IF_treatment = C_IF_treatment & bk(MID1(txt, e0, iElseBS)) & Chr(&HAE) & C_IF_treatment(MID1(txt, iElseBS + 2, iElseBE - 2)) & Chr(&HAE) & "}" & C_IF_treatment(MID1(txt, iElseBE + 1, Len(txt)))
            End If
        End If
9990:

    End Function

    ''' <summary>
    ''' Gives every for loop the block shape. A braced body is emitted as the header through '{', a
    ''' separator, the treated body, a separator and '}', and the text after it is treated
    ''' recursively. An unbraced body is first wrapped in place, and the scan restarts from position
    ''' 1 with new levels.
    ''' </summary>
    Public Function C_FOR_treatment(ByVal txt As String) As String
        Dim k, k1, k2, k3, i1, i2, ip1, j, jn As Integer
        Dim term As String
        Dim DeepParen() As Short
        'Called by C_Spec_Split

        k1 = 1
8000:
        DeepParen = New Short(200000) {}
        Call dp_calc(txt, DeepParen)

        ' Uses the same earliest-match rule as C_IF_treatment, and k2 ends on the 'f' of "for".
        k2 = InStr(k1, txt.ToLower, " for ")
        k3 = InStr(k1, txt.ToLower, Chr(&HAE) + "for ")
        If k2 = 0 And k3 > 0 Then
            k2 = k3 + 1
        ElseIf k2 > 0 And k3 = 0 Then
            k2 = k2 + 1
        ElseIf k2 > 0 And k3 > 0 Then
            If k2 < k3 Then
                k2 = k2 + 1
            ElseIf k3 < k2 Then
                k2 = k3 + 1
            End If
        End If

        If k2 = 0 Then
            C_FOR_treatment = txt
            GoTo 209
        End If

        ip1 = InStr(k2 + 1, txt, "(")
        k1 = ip1 + 1

        ' The closing ')' is the first one after '(' that has the same level as that '('.
        Do
            i2 = InStr(k1, txt, ")")
            k1 = i2 + 1
        Loop Until DeepParen(i2) = DeepParen(ip1)

        jn = NextSignificantChar(i2 + 1, txt)

        If jn = 0 Then
            GoTo 201
        End If

        term = Mid(txt, jn, 1)
        ' A brace or separator right after ')' means the body is already a block. Otherwise, once
        ' ';' has become a separator, "for ( i )     x  ;  " becomes "for ( i )   {", a separator,
        ' "x", a separator, and "}", followed by the original separator.
        If term = "{" OrElse term = Chr(&HAE) Then
            GoTo 202
        End If
        Mid(txt, jn - 2, 2) = "{" & Chr(&HAE)
        k = InStr(jn, txt, Chr(&HAE))
        Mid(txt, k - 2, 2) = Chr(&HAE) & "}"
        k1 = 1
        GoTo 8000

202:
        ' '{' and '}' are taken at the level of the for keyword itself.
        Do
            i1 = InStr(k1, txt, "{")
            k1 = i1 + 1
        Loop Until DeepParen(i1) = DeepParen(k2)
        Do
            j = InStr(k1, txt, "}")
            k1 = j + 1
        Loop Until DeepParen(j) = DeepParen(k2)
201:
        Dim ttxb(6) As String

        ttxb(0) = Left(txt, k2 - 1)
        ttxb(1) = bk(MID1(txt, k2, i1))
        ttxb(2) = Chr(&HAE)
        ' Recursing on the body handles nested for loops, and recursing on the rest handles later
        ' ones.
        ttxb(3) = C_FOR_treatment(MID1(txt, i1 + 2, j - 2))
        ttxb(4) = Chr(&HAE)
        ttxb(5) = "}"
        ttxb(6) = C_FOR_treatment(MID1(txt, j + 1, Len(txt)))

        C_FOR_treatment = ttxb(0) & ttxb(1) & ttxb(2) & ttxb(3) & ttxb(4) & ttxb(5) & ttxb(6)
209:
    End Function

    ''' <summary>
    ''' Applies the same block shaping to while loops, plus two extras. A comment between ')' and
    ''' '{' is moved behind the brace, and a gap text that CommentStrgQx accepts is kept after an
    ''' inserted brace. The spelling whiel left by C_DOWHILE_treatment is turned back into while on
    ''' both exit paths.
    ''' </summary>
    Public Function C_WHILE_treatment(ByVal txt As String) As String
        'Called by C_Spec_Split
        Dim k, k1, k2, k3, i0, j, ii_while As Integer
        Dim ttx As String
        Dim DeepParen() As Short
        Dim Cond, Cond1, term As String
        Dim i0To As Integer
        Dim ii2, ii3, iterm_while, iterm_whileE As Integer
        k1 = 1
9000:
        DeepParen = New Short(200000) {}
        Call dp_calc(txt, DeepParen)
        k2 = 0
        i0 = 0
        i0To = 0
        iterm_while = 0
        iterm_whileE = 0

        k2 = InStr(k1, txt.ToLower, " while ")
        k3 = InStr(k1, txt.ToLower, Chr(&HAE) + "while ")
        If k2 = 0 And k3 > 0 Then
            k2 = k3 + 1
        ElseIf k2 > 0 And k3 = 0 Then
            k2 = k2 + 1
        ElseIf k2 > 0 And k3 > 0 Then
            If k2 < k3 Then
                k2 = k2 + 1
            ElseIf k3 < k2 Then
                k2 = k3 + 1
            End If
        End If
        If k2 = 0 Then
            RepStrgAll(txt, "whiel", "while", ttx)

            C_WHILE_treatment = ttx
            GoTo 209
        End If
        ' k is the level of the keyword. The condition's ')' and the body braces are matched at
        ' this level.
        k = DeepParen(k2)

        i0 = InStr(k2 + 1, txt, "(")

        k1 = i0 + 1
        Do
            i0To = InStr(k1, txt, ")")
            k1 = i0To + 1
        Loop Until DeepParen(i0To) = k
        j = NextSignificantChar(i0To + 1, txt)

        If j = 0 Then
            Cond = ""
            GoTo 201
        End If


        term = Mid(txt, j, 1)

        If term = "{" OrElse term = Chr(&HAE) Then
            GoTo 202
        End If
        ' An unbraced body is wrapped the same way as in C_FOR_treatment, then the scan restarts.
        Mid(txt, j - 2, 2) = "{" & Chr(&HAE)
        ii_while = InStr(j, txt, Chr(&HAE))
        Mid(txt, ii_while - 2, 2) = Chr(&HAE) & "}"

        k1 = 1
        GoTo 9000

202:
        Do

            iterm_while = InStr(k1, txt, "{")
            k1 = iterm_while + 1
        Loop Until DeepParen(iterm_while) = k
        If iterm_while < i0To Then
            k1 = i0To + 1
            GoTo 9000
        End If
        ' Cond is the trimmed text between the condition's ')' and the body's '{'.
        Cond = bk(MID1(txt, i0To + 1, iterm_while - 1))
        RemoveLeadingBlank(Cond)
        RemoveTrailingBlank(Cond)
201:
        If Left(Cond, 1) = "/" Then
            ii2 = InStr(i0To, txt, Left(Cond, 1))
            ii3 = InStr(ii2, txt, "{")

            Cond = MID1(txt, ii2, ii3 - 1)
            Cond1 = MID1(txt, ii3, ii3 + 1)

            Mid(txt, ii2, 2) = Cond1
            Mid(txt, ii2 + 2, Len(Cond)) = Cond

        End If

        Do

            iterm_whileE = InStr(k1, txt, "}")
            k1 = iterm_whileE + 1
        Loop Until DeepParen(iterm_whileE) = k


        ' An empty or separator-only Cond gives the plain block form. A Cond accepted by
        ' CommentStrgQx keeps its text after the inserted brace. Any other Cond leaves txt
        ' unchanged.
        If Cond = "" OrElse Cond = Chr(&HAE) Then
            C_WHILE_treatment = Left(txt, k2 - 1) + bk(MID1(txt, k2, iterm_while)) + Chr(&HAE) + C_WHILE_treatment(MID1(txt, iterm_while + 2, iterm_whileE - 2)) + Chr(&HAE) + "}" + C_WHILE_treatment(MID1(txt, iterm_whileE + 1, Len(txt)))
        ElseIf CommentStrgQx(Cond) Then
            C_WHILE_treatment = Left(txt, k2 - 1) + bk(MID1(txt, k2, i0To + 1)) + "{" + Chr(&HAE) + MID1(txt, i0To + 2, iterm_while - 1) + C_WHILE_treatment(MID1(txt, iterm_while + 2, iterm_whileE - 2)) + Chr(&HAE) + "}" + C_WHILE_treatment(MID1(txt, iterm_whileE + 1, Len(txt)))
        Else
            C_WHILE_treatment = txt
        End If
        RepStrgAll(C_WHILE_treatment, "whiel", "while", ttx)
        C_WHILE_treatment = ttx

209:
    End Function

    ''' <summary>
    ''' Finds the first procedure body in txt: a ')' followed by a '{' at the same level, where only
    ''' const, nothing, or a separator lies between them. It emits ')' through '{', a separator, the
    ''' body, a separator and '}', then recurses on the rest. The body is copied without further
    ''' treatment.
    ''' </summary>
    Public Function C_PROC_treatment(ByVal txt As String) As String

        'Called by C_Spec_Split
        Dim BopenD, BopenC, BopenP, BcloseP, BcloseC, k1, i1, i2, i3 As Integer

        Dim ttx, txt1 As String
        Dim DeepParen() As Short
201:
        ' Any closing brace that comes before the first '{' is blanked, one per pass, before
        ' levels are computed.
        BopenD = InStr(1, txt, "}")
        BopenC = InStr(1, txt, "{")
        If 0 < BopenD AndAlso BopenD < BopenC Then
            txt = Space(BopenD) + Right(txt, Len(txt) - BopenD)
            GoTo 201
        End If

        DeepParen = New Short(200000) {}
        Call dp_calc(txt, DeepParen)
        ' locate the fisrt "(" followed by ")" and
        k1 = 1
        Do
            BopenP = InStr(k1, txt, "(")

            If BopenP = 0 Then
                C_PROC_treatment = txt
                GoTo 809
            End If ' no further "(" was found
            i1 = InStr(k1, txt, "/*")
            i2 = InStr(k1, txt, "//")

            If 0 < i1 AndAlso (i2 = 0 OrElse i1 < i2) AndAlso i1 < BopenP Then
                i3 = InStr(i1, txt, "*/")
                k1 = i3 + 1
                Continue Do
            End If

            If 0 < i2 AndAlso (i1 = 0 OrElse i2 < i1) AndAlso i2 < BopenP Then
                i3 = InStr(i2, txt, Chr(&HAE))
                k1 = i3 + 1
                Continue Do
            End If


            k1 = BopenP + 1

            Do
                BcloseP = InStr(k1, txt, ")")
                k1 = BcloseP + 1
            Loop Until DeepParen(BcloseP) = DeepParen(BopenP)

            i2 = NextSignificantChar(BcloseP + 1, txt)
            ' A ')' followed by '=' is not a procedure header, so the search moves on.
            If Mid(txt, i2, 1) = "=" Then
                k1 = BcloseP + 1
            Else


                Do
                    BopenC = InStr(k1, txt, "{")
                    k1 = BopenC + 1
                Loop Until (DeepParen(BopenC) = DeepParen(BopenP) Or BopenC = 0)
                If BopenC = 0 Then
                    k1 = BcloseP + 1
                Else
                    Do
                        BcloseC = InStr(k1, txt, "}")
                        k1 = BcloseC + 1
                    Loop Until (DeepParen(BcloseC) = DeepParen(BopenP) Or BcloseC = 0)

                    txt1 = bk(MID1(txt, BcloseP + 1, BopenC - 1))
                    RemoveLeadingBlank(txt1)
                    RemoveTrailingBlank(txt1)
                    ' The text between ')' and '{' decides the case. Parentheses or "class" mean
                    ' another construct, so the search moves on. A leading comment is moved so
                    ' that the three characters around '{' directly follow ")" plus two
                    ' characters, and the scan restarts. const, nothing or a separator confirm a
                    ' body.
                    If (0 < InStr(txt1, "(") AndAlso 0 < InStr(txt1, ")")) OrElse (0 < InStr(txt1, "class")) Then
                        k1 = BcloseP + 1
                    ElseIf Left(txt1, 2) = "/*" OrElse Left(txt1, 2) = "//" Then
                        ttx = Left(txt, BcloseP + 2) + MID1(txt, BopenC - 1, BopenC + 1) + MID1(txt, BcloseP + 3, BopenC - 2) + Right(txt, Len(txt) - BopenC - 1)

                        txt = ttx
                        k1 = 1
                        GoTo 201
                    ElseIf txt1.ToLower = "const" OrElse txt1 = "" OrElse txt1 = Chr(&HAE) Then
                        Exit Do
                    Else
                        k1 = BcloseP + 1
                    End If
                End If
            End If
        Loop

        ' When the '}' is the last character, there is no remainder to treat.
        If BcloseC < Len(txt) Then
            C_PROC_treatment = Left(txt, BcloseP - 1) + bk(MID1(txt, BcloseP, BopenC)) + Chr(&HAE) + MID1(txt, BopenC + 2, BcloseC - 2) + Chr(&HAE) + "}" + C_PROC_treatment(Right(txt, Len(txt) - BcloseC))
        Else
            C_PROC_treatment = Left(txt, BcloseP - 1) + bk(MID1(txt, BcloseP, BopenC)) + Chr(&HAE) + MID1(txt, BopenC + 2, BcloseC - 2) + Chr(&HAE) + "}"
        End If
809:
    End Function

    ''' <summary>
    ''' Shapes the first switch as the header through '{', a separator, the case-treated body, a
    ''' separator, '}' and a separator, then treats the text after it. LVL is only passed on, one
    ''' higher at each call.
    ''' </summary>
    Public Function C_SWITCH_treatment(ByVal txt As String, ByVal LVL As Integer) As String
        'Called by C_Spec_Split
        Dim k, k1, k2, k3, i1 As Integer
        Dim Y() As Short
        Y = New Short(200000) {}

        Call dp_calc(txt, Y)
        ' Search "switch" and "{"
        i1 = 1
        k1 = InStr(i1, txt.ToLower, " switch ")
        k2 = InStr(i1, txt.ToLower, Chr(&HAE) + "switch ")
        If k1 = 0 And k2 > 0 Then
            k1 = k2 + 1
        ElseIf k1 > 0 And k2 = 0 Then
            k1 = k1 + 1
        ElseIf k1 > 0 And k2 > 0 Then
            If k1 < k2 Then
                k1 = k1 + 1
            ElseIf k2 < k1 Then
                k1 = k2 + 1
            End If
        End If
        If k1 = 0 Then
            C_SWITCH_treatment = txt
            GoTo 809
        End If
        ' The condition's ')' and the body braces are matched at the level of the switch keyword.
        k = Y(k1)
        '   loocate "{" and "}"
        k2 = InStr(k1 + 1, txt, "(")

        i1 = k2 + 1
        Do
            k3 = InStr(i1, txt, ")")
            i1 = k3 + 1
        Loop Until Y(k3) = k
        Do
            k3 = InStr(i1, txt, "{")
            i1 = k3 + 1
        Loop Until Y(k3) = k
        Do
            k2 = InStr(i1, txt, "}")
            i1 = k2 + 1
        Loop Until Y(k2) = k

        If k2 < Len(txt) Then
            Dim ttxb(7) As String

            ttxb(0) = Left(txt, k1 - 1)
            ttxb(1) = bk(MID1(txt, k1, k3))
            ttxb(2) = Chr(&HAE)
            ttxb(3) = C_CASE_treatment(MID1(txt, k3 + 2, k2 - 2), LVL + 1)
            ttxb(4) = Chr(&HAE)
            ttxb(5) = "}"
            ttxb(6) = Chr(&HAE)
            ' The remainder starts two characters past '}', which skips the blank that follows it.
            ttxb(7) = C_SWITCH_treatment(MID1(txt, k2 + 2, Len(txt)), LVL + 1)
            C_SWITCH_treatment = ttxb(0) & ttxb(1) & ttxb(2) & ttxb(3) & ttxb(4) & ttxb(5) & ttxb(6) & ttxb(7)
        Else
            Dim ttxb(5) As String

            ttxb(0) = Left(txt, k1 - 1)
            ttxb(1) = bk(MID1(txt, k1, k3))
            ttxb(2) = Chr(&HAE)
            ttxb(3) = C_CASE_treatment(MID1(txt, k3 + 2, k2 - 2), LVL + 1)
            ttxb(4) = Chr(&HAE)
            ttxb(5) = "}"
            C_SWITCH_treatment = ttxb(0) & ttxb(1) & ttxb(2) & ttxb(3) & ttxb(4) & ttxb(5)

        End If
809:
    End Function

    ''' <summary>
    ''' Ends each case label as a statement by turning ": " into ':' plus a separator, and removes
    ''' braces that wrap a case body. It then passes the result to C_SWITCH_treatment so nested
    ''' switches are shaped too. String colons are still hidden as Chr(&amp;HAF) at this point, so
    ''' they are not split.
    ''' </summary>
    Public Function C_CASE_treatment(ByVal txt As String, ByVal LVL As Integer) As String
        'Called by C_Spec_Split
        Dim tx1, tx2 As String

        RepStrgAll(txt, ": ", ":" + Chr(&HAE), tx1)
        tx2 = RemoveParen(tx1)
        C_CASE_treatment = C_SWITCH_treatment(tx2, LVL + 1) ' recur. limited to "switch" situation
    End Function

    Public Function C_Comment_treatment(ByVal txt As String) As String

        'Called by C_Spec
        Dim j0, j1 As Integer

        Dim ttx, ttx1 As String

        j0 = InStr(txt.ToLower, "/*")
        If j0 = 0 Then
            C_Comment_treatment = txt
        Else
            j1 = InStr(j0 + 1, txt, "*/")
            ttx = bk(MID1(txt, j0, j1 + 1)).ToLower
            RepStrgAll(ttx, "switch", "hctiws", ttx1)
            ttx = ttx1
            RepStrgAll(ttx, "while", "elihw", ttx1)
            ttx = ttx1
            RepStrgAll(ttx, "struct", "tcurts", ttx1)
            ttx = ttx1
            RepStrgAll(ttx, "union", "noinu", ttx1)
            ttx = ttx1
            RepStrgAll(ttx, "class", "ssalc", ttx1)
            ttx = ttx1
            RepStrgAll(ttx, "namespace", "ecapseman", ttx1)
            ttx = ttx1
            RepStrgAll(ttx, "for", "rof", ttx1)
            ttx = ttx1
            RepStrgAll(ttx, "else", "esle", ttx1)
            ttx = ttx1
            RepStrgAll(ttx, "try", "yrt", ttx1)
            ttx = ttx1
            RepStrgAll(ttx, "if", "fi", ttx1)
            ttx = ttx1
            RepStrgAll(ttx, "do", "od", ttx1)
            ttx = ttx1
            RepStrgAll(ttx, ";", " ", ttx1)
            ttx = ttx1
            RepStrgAll(ttx, "{", Chr(&HB0), ttx1)
            ttx = ttx1
            RepStrgAll(ttx, "}", Chr(&HB1), ttx1)
            ttx = ttx1
            RepStrgAll(ttx, "(", "$", ttx1)
            ttx = ttx1
            RepStrgAll(ttx, ")", "%", ttx1)
            ttx = ttx1
            RepStrgAll(ttx, Chr(34), Chr(&HB8), ttx1)
            ttx = ttx1

            C_Comment_treatment = Left(txt, j0 - 1) & ttx & C_Comment_treatment(MID1(txt, j1 + 2, Len(txt)))
        End If
        txt = C_Comment_treatment
        j0 = InStr(txt.ToLower, "//")

        If j0 = 0 Then
            C_Comment_treatment = txt
        Else
            ' A // comment ends at the next separator, which C_Split placed at every line end.
            j1 = InStr(j0 + 1, txt, Chr(&HAE))

            ttx = MID1(txt, j0, j1).ToLower
            RepStrgAll(ttx, "switch", "hctiws", ttx1)
            ttx = ttx1
            RepStrgAll(ttx, "while", "elihw", ttx1)
            ttx = ttx1
            RepStrgAll(ttx, "struct", "tcurts", ttx1)
            ttx = ttx1
            RepStrgAll(ttx, "union", "noinu", ttx1)
            ttx = ttx1
            RepStrgAll(ttx, "class", "ssalc", ttx1)
            ttx = ttx1
            RepStrgAll(ttx, "namespace", "ecapseman", ttx1)
            ttx = ttx1
            RepStrgAll(ttx, "for", "rof", ttx1)
            ttx = ttx1
            RepStrgAll(ttx, "else", "esle", ttx1)
            ttx = ttx1
            RepStrgAll(ttx, "try", "yrt", ttx1)
            ttx = ttx1
            RepStrgAll(ttx, "if", "fi", ttx1)
            ttx = ttx1
            RepStrgAll(ttx, "do", "od", ttx1)
            ttx = ttx1

            C_Comment_treatment = Left(txt, j0 - 1) & ttx & C_Comment_treatment(MID1(txt, j1 + 1, Len(txt)))
        End If

    End Function

    ''' <summary>
    ''' Handles the first struct whose tag, the text between the keyword and '{', is empty or
    ''' accepted by Match.VarQ. The span from struct through the first following '}' is passed
    ''' through bk with no separators added, and the rest is treated recursively. If the first
    ''' struct has any other tag, the whole text is returned unchanged.
    ''' </summary>
    Public Function C_STRUCT_treatment(ByVal txt As String) As String
        'Called by C_Spec_Split
        Dim k, k3 As Integer
        Dim ttx As String
        k = InStr(txt.ToLower, " struct ")
        If k > 0 Then
            k = k + 1
        ElseIf k = 0 Then
            k = InStr(txt.ToLower, Chr(&HAE) + "struct ")
            If k > 0 Then
                k = k + 1

            End If
        End If
        If k = 0 Then
            C_STRUCT_treatment = txt
            GoTo 809
        End If
        k3 = InStr(k + 1, txt, "{")
        If k3 = 0 Then
            C_STRUCT_treatment = txt

            GoTo 809
        End If

        ' k + 7 skips "struct" and the blank after it, so ttx is the tag text.
        ttx = bk(MID1(txt, k + 7, k3 - 1))
        RemoveLeadingBlank(ttx)
        RemoveTrailingBlank(ttx)

        If Not Match.VarQ(ttx) AndAlso ttx <> "" Then
            C_STRUCT_treatment = txt
            GoTo 809
        End If
        ' The end is the first '}' after the '{', found without comparing levels.
        Dim k2 As Integer = InStr(k3 + 1, txt, "}")
        C_STRUCT_treatment = Left(txt, k - 1) & bk(MID1(txt, k, k2)) & C_STRUCT_treatment(MID1(txt, k2 + 1, Len(txt)))
809:

    End Function

    ''' <summary>
    ''' Works like C_STRUCT_treatment, but for union.
    ''' </summary>
    Public Function C_UNION_treatment(ByVal txt As String) As String
        'Called by C_Spec_Split
        Dim k, k3 As Integer
        Dim ttx As String
        k = InStr(txt.ToLower, " union ")
        If k > 0 Then
            k = k + 1
        ElseIf k = 0 Then
            k = InStr(txt.ToLower, Chr(&HAE) + "union ")
            If k > 0 Then
                k = k + 1

            End If
        End If
        If k = 0 Then
            C_UNION_treatment = txt
            GoTo 809
        End If
        k3 = InStr(k + 1, txt, "{")
        If k3 = 0 Then
            C_UNION_treatment = txt

            GoTo 809
        End If

        ' k + 6 skips "union" and its blank.
        ttx = bk(MID1(txt, k + 6, k3 - 1))
        RemoveLeadingBlank(ttx)
        RemoveTrailingBlank(ttx)

        If Not Match.VarQ(ttx) AndAlso ttx <> "" Then
            C_UNION_treatment = txt
            GoTo 809
        End If
        Dim k2 As Integer = InStr(k3 + 1, txt, "}")
        C_UNION_treatment = Left(txt, k - 1) & bk(MID1(txt, k, k2)) & C_UNION_treatment(MID1(txt, k2 + 1, Len(txt)))
809:

    End Function

    ''' <summary>
    ''' Shapes the first do loop written as "do { } while ( )" with only blanks or separators
    ''' between its parts. The output is the header, a separator, the treated body, a separator,
    ''' '}', then the trailing condition with while renamed to whiel so C_WHILE_treatment skips it.
    ''' Any other layout leaves txt unchanged.
    ''' </summary>
    Public Function C_DOWHILE_treatment(ByVal txt As String) As String
        Dim k, k1, k2, k3, i0, i1, i2, i3, i4 As Integer
        Dim DeepParen() As Short
        Dim ttx1, ttx2, ttx3 As String
        DeepParen = New Short(200000) {}
        Call dp_calc(txt, DeepParen)
        k1 = 1
        k2 = InStr(k1, txt.ToLower, " do ")
        k3 = InStr(k1, txt.ToLower, Chr(&HAE) + "do ")
        If k2 = 0 And k3 > 0 Then
            k2 = k3 + 1
        ElseIf k2 > 0 And k3 = 0 Then
            k2 = k2 + 1
        ElseIf k2 > 0 And k3 > 0 Then
            If k2 < k3 Then
                k2 = k2 + 1
            ElseIf k3 < k2 Then
                k2 = k3 + 1
            End If
        End If
        If k2 = 0 Then
            C_DOWHILE_treatment = txt

            GoTo 809
        End If
        k = DeepParen(k2)

        i0 = InStr(k2 + 1, txt, "{")

        k1 = i0 + 1
        ' The body's '}', the trailing while, and its '(' and ')' are each the first found at the
        ' level of the do keyword.
        Do
            i1 = InStr(k1, txt, "}")
            k1 = i1 + 1
        Loop Until DeepParen(i1) = k
        Do
            i2 = InStr(k1, txt, "while")
            k1 = i2 + 1
        Loop Until DeepParen(i2) = k
        Do
            i3 = InStr(k1, txt, "(")
            k1 = i3 + 1
        Loop Until DeepParen(i3) = k
        Do
            i4 = InStr(k1, txt, ")")
            k1 = i4 + 1
        Loop Until DeepParen(i4) = k
        ttx1 = MID1(txt, k2 + 2, i0 - 1)
        ttx2 = MID1(txt, i1 + 1, i2 - 1)
        ttx3 = MID1(txt, i2 + 5, i3 - 1)
        RemoveLeadingBlank(ttx1) : RemoveTrailingBlank(ttx1)
        RemoveLeadingBlank(ttx2) : RemoveTrailingBlank(ttx2)
        RemoveLeadingBlank(ttx3) : RemoveTrailingBlank(ttx3)
        ' ttx1, ttx2 and ttx3 are the gaps between do and '{', between '}' and while, and between
        ' while and '('. Anything other than blanks or a separator in them means a different
        ' construct.
        If (ttx1 <> "" AndAlso ttx1 <> Chr(&HAE)) OrElse (ttx2 <> "" AndAlso ttx2 <> Chr(&HAE) OrElse (ttx3 <> "" AndAlso ttx3 <> Chr(&HAE))) Then
            C_DOWHILE_treatment = txt
            GoTo 809
        End If
        Dim ttxb(7) As String

        ttxb(0) = Left(txt, k2 - 1)
        ttxb(1) = bk(MID1(txt, k2, i0))
        ttxb(2) = Chr(&HAE)
        ttxb(3) = C_DOWHILE_treatment(MID1(txt, i0 + 2, i1 - 2))
        ttxb(4) = Chr(&HAE)
        ttxb(5) = "}"
        ttxb(6) = While2Whiel(bk(MID1(txt, i1 + 1, i4)))
        ttxb(7) = C_DOWHILE_treatment(MID1(txt, i4 + 1, Len(txt)))

        C_DOWHILE_treatment = ttxb(0) & ttxb(1) & ttxb(2) & ttxb(3) & ttxb(4) & ttxb(5) & ttxb(6) & ttxb(7)

809:


    End Function

    ''' <summary>
    ''' Lowercases all of txt, then masks each quoted string. Keywords are spelled backwards, ';'
    ''' becomes a blank, braces and parentheses are replaced, separator-plus-"//" becomes " //", and
    ''' ':' becomes Chr(&amp;HAF). Recursion continues after the closing quote, and an unmatched
    ''' quote ends processing. Every later treatment therefore works on lowercase text.
    ''' </summary>
    Public Function C_STRING_treatment(ByVal txt As String) As String

        Dim k, k1 As Integer

        ' Replace string bby Chr(&HAF) ( It is an indicator of ":")

        txt = txt.ToLower
        k = InStr(txt, Chr(34))
        If k = 0 Then
            C_STRING_treatment = txt
            GoTo 999
        End If
        k1 = InStr(k + 1, txt, Chr(34))
        If k1 = 0 Then
            C_STRING_treatment = txt
            GoTo 999
        End If
        Dim x As String = Left(txt, k - 1)
        Dim y As String = MID1(txt, k, k1)
        Dim z As String = Right(txt, Len(txt) - k1)
        Dim y1 As String

        RepStrgAll(y, "switch", "hctiws", y1)
        y = y1
        RepStrgAll(y, "while", "elihw", y1)
        y = y1
        RepStrgAll(y, "struct", "tcurts", y1)
        y = y1
        RepStrgAll(y, "union", "noinu", y1)
        y = y1
        RepStrgAll(y, "class", "ssalc", y1)
        y = y1
        RepStrgAll(y, "namespace", "ecapseman", y1)
        y = y1
        RepStrgAll(y, "for", "rof", y1)
        y = y1
        RepStrgAll(y, "try", "yrt", y1)
        y = y1
        RepStrgAll(y, "if", "fi", y1)
        y = y1
        RepStrgAll(y, "do", "od", y1)
        y = y1
        RepStrgAll(y, ";", " ", y1)

        y = y1
        RepStrgAll(y, "{", Chr(&HB0), y1)
        y = y1
        RepStrgAll(y, "}", Chr(&HB1), y1)
        y = y1
        RepStrgAll(y, "(", "$", y1)
        y = y1
        RepStrgAll(y, ")", "%", y1)
        y = y1
        RepStrgAll(y, Chr(&HAE) + "//", " //", y1)
        y = y1

        RepStrgAll(y, ":", Chr(&HAF), y1) 'y1 <- y

        C_STRING_treatment = x + y1 + C_STRING_treatment(z)
999:

    End Function

    ''' <summary>
    ''' Returns the first non-blank character at or after StartingPosition. If there is none, the
    ''' function ends without an assignment and returns Nothing.
    ''' </summary>
    Public Function NextNoneSpaceChar(ByVal x As String, ByVal StartingPosition As Integer) As String
        Dim i As Integer
        Dim ttx As String

        For i = StartingPosition To Len(x)
            ttx = Mid(x, i, 1)
            If ttx <> " " Then
                NextNoneSpaceChar = ttx
                Exit For
            End If

        Next i

    End Function

    ''' <summary>
    ''' Returns the first character that is neither a blank nor a separator. If there is none, the
    ''' Char default value, code 0, is returned.
    ''' </summary>
    Public Function FirstSignificantChar(ByVal x) As Char
        Dim i As Integer
        Dim ttx As Char

        For i = 1 To Len(x)
            ttx = CType(Mid(x, i, 1), Char)
            If ttx <> " " AndAlso ttx <> (Chr(&HAE)) Then
                FirstSignificantChar = ttx
                Exit For
            End If

        Next i

    End Function

    ''' <summary>
    ''' Returns the position of the first character from istart onward that is neither a blank nor
    ''' Chr(&amp;HAE), or 0 when there is none; callers test for 0 to detect the end. For example,
    ''' istart 3 on "ab " plus a separator plus "c" returns 5.
    ''' </summary>
    Public Function NextSignificantChar(ByVal istart As Integer, ByVal x As String) As Integer

        Dim i As Integer
        Dim ttx As Char

        For i = istart To Len(x)
            ttx = CType(Mid(x, i, 1), Char)
            If ttx <> " " AndAlso ttx <> Chr(&HAE) Then
                NextSignificantChar = i
                Exit For
            End If

        Next i

    End Function

    ''' <summary>
    ''' Shapes the first try together with its catch clauses. The output is the try header, a
    ''' separator, the treated body and a separator. Each catch then adds the text from the previous
    ''' '}' through its '{', a separator, the treated body and a separator. A final '}' and the
    ''' treated remainder close it. Up to 200 catch clauses are recorded.
    ''' </summary>
    Public Function C_TRY_treatment(ByVal txt As String) As String
        Dim k, k1, k2, k3, ib, j, j1, MM As Integer 'MM = size of "catch"
        Dim DeepParen() As Short
        Dim CatchP(), CatchPC(), CatchPS(), CatchPE() As Integer
        DeepParen = New Short(200000) {}
        Call dp_calc(txt, DeepParen)


        MM = 0
        ReDim CatchP(200), CatchPC(200), CatchPS(200), CatchPE(200)
        Dim catchs() As String
        Dim MM1 As Integer
        MM1 = 0
        k1 = 1
        ' Unlike the other searches, " try " is used whenever it is present. The separator form is
        ' looked for only when it is absent.
        k2 = InStr(k1, txt.ToLower, " try ")
        If k2 > 0 Then
            k2 = k2 + 1
        ElseIf k2 = 0 Then
            k2 = InStr(txt.ToLower, Chr(&HAE) + "try ")
            If k2 > 0 Then
                k2 = k2 + 1

            End If
        End If
        If k2 = 0 Then
            C_TRY_treatment = txt
            GoTo 9009
        End If
        k = DeepParen(k2)


        k3 = InStr(k2 + 1, txt, "{")

        k1 = k3 + 1
        Do
            ib = InStr(k1, txt, "}")
            k1 = ib + 1
        Loop Until DeepParen(ib) = k
        j = ib
        Do
            ' A catch is recognised only in the exact layouts C_Split produces after a '}': three
            ' blanks then "catch (", or five blanks, a separator and "catch (". Any other spacing
            ' ends the list.
            If Mid(txt, j, 11).ToLower <> "}   catch (" AndAlso Mid(txt, j, 14).ToLower <> "}     " + Chr(&HAE) + "catch (" Then
                Exit Do
            End If

            MM += 1
            CatchP(MM) = InStr(j, txt, "(")
            k1 = CatchP(MM) + 1
            Do
                CatchPC(MM) = InStr(k1, txt, ")")
                k1 = CatchPC(MM) + 1
            Loop Until DeepParen(CatchPC(MM)) = k
            Do
                CatchPS(MM) = InStr(k1, txt, "{")
                k1 = CatchPS(MM) + 1
            Loop Until DeepParen(CatchPS(MM)) = k
            Do
                CatchPE(MM) = InStr(k1, txt, "}")
                k1 = CatchPE(MM) + 1
            Loop Until DeepParen(CatchPE(MM)) = k

            j = CatchPE(MM)
        Loop

        ReDim catchs(4)

        catchs(0) = Left(txt, k2 - 1)
        catchs(1) = bk(MID1(txt, k2, k3))
        catchs(2) = Chr(&HAE)

        catchs(3) = C_TRY_treatment(MID1(txt, k3 + 2, ib - 2))

        catchs(4) = Chr(&HAE)

        C_TRY_treatment = catchs(0) & catchs(1) & catchs(2) & catchs(3) & catchs(4)

        ' With no catch clauses, the try body's own '}' is emitted alone.
        If MM = 0 Then
            C_TRY_treatment = C_TRY_treatment & "}" & C_TRY_treatment(MID1(txt, ib + 1, Len(txt)))
            GoTo 9009
        End If

        If MM >= 1 Then
            For MM1 = 1 To MM
                If MM1 = 1 Then
                    j1 = ib
                Else
                    j1 = CatchPE(MM1 - 1)
                End If
                ReDim catchs(4)
                catchs(0) = C_TRY_treatment
                catchs(1) = bk(MID1(txt, j1, CatchPS(MM1)))
                catchs(2) = Chr(&HAE)
                catchs(3) = C_TRY_treatment(MID1(txt, CatchPS(MM1) + 2, CatchPE(MM1) - 2))
                catchs(4) = Chr(&HAE)

                C_TRY_treatment = catchs(0) & catchs(1) & catchs(2) & catchs(3) & catchs(4)

            Next MM1

        End If
        ' The last catch's '}' is the only closing brace that stands alone. Each earlier one opens
        ' the next catch header.
        C_TRY_treatment = C_TRY_treatment & "}" & C_TRY_treatment(MID1(txt, CatchPE(MM) + 1, Len(txt)))
9009:

    End Function

    ''' <summary>
    ''' Shapes class blocks as the header through '{', a separator, the body copied unchanged, a
    ''' separator and '}', then recurses on the rest. A class whose separator-bounded statement
    ''' InTemplate accepts is skipped, and the search resumes after that statement. Levels come from
    ''' dp_calcX.
    ''' </summary>
    Public Function C_CLASS_treatment(ByVal txt As String) As String
        ' Called by C_Spec_Split
        Dim k, k1, i4, j, j1, j2, i1, i2, i3 As Integer
        Dim Y() As Short
        Dim ClsTempInfo, ClassTemplate As String
        Y = New Short(200000) {}
        Call dp_calcX(txt, Y)
        k1 = 1

1234:
        k = InStr(k1, txt.ToLower, " class ")

        i4 = InStr(k1, txt.ToLower, Chr(&HAE) + "class ")
        If k = 0 And i4 > 0 Then
            k = i4 + 1
        ElseIf k > 0 And i4 = 0 Then
            k = k + 1
        ElseIf k > 0 And i4 > 0 Then
            If k < i4 Then
                k = k + 1
            ElseIf i4 < k Then
                k = i4 + 1
            End If
        End If
        If k = 0 Then
            C_CLASS_treatment = txt
            GoTo 200
        End If

        ' j1 and j2 are the separators on each side of the match. They bound the statement that
        ' InTemplate checks.
        For j = k To 1 Step -1
            If Mid(txt, j, 1) = Chr(&HAE) Then
                j1 = j
                Exit For
            End If
        Next j
        For j = k To Len(txt)
            If Mid(txt, j, 1) = Chr(&HAE) Then
                j2 = j
                Exit For
            End If
        Next j

        ClassTemplate = MID1(txt, j1 + 1, j2 - 1)    ' Temporary Place

        If InTemplate(ClassTemplate) Then
            k1 = j2
            GoTo 1234
        End If
        k1 = k + 1

        'Find out the next terminator '{'
        Do
            ' The class's '{' is the first one after the keyword at the keyword's level.
            i1 = InStr(k1, txt, "{")
            k1 = i1 + 1
        Loop Until Y(i1) = Y(k)
        ClsTempInfo = bk(MID1(txt, k + 5, i1 - 1))
        'Find out the last class name
        i3 = InStr(k + 1, txt, "class")

        ' If "class" appears again before '{', k moves to the last occurrence, so the emitted
        ' header starts there.
        While i3 > 0 AndAlso i3 < i1
            k = i3
            i3 = InStr(k + 1, txt, "class")

        End While

        Do
            i2 = InStr(k1, txt, "}")
            k1 = i2 + 1
        Loop Until (Y(i2) = Y(k) Or i2 = 0)
        ' Note Syntax error if "}" is not found
        If i2 = 0 Then
            ' Without a matching '}', only the header is separated and the rest is copied.
            C_CLASS_treatment = Left(txt, k - 1) & bk(MID1(txt, k, i1)) & Chr(&HAE) & MID1(txt, i1 + 2, Len(txt))
        ElseIf i2 < Len(txt) Then
            Dim ttxb(6) As String


            ttxb(0) = Left(txt, k - 1)
            ttxb(1) = bk(MID1(txt, k, i1))
            ttxb(2) = Chr(&HAE)
            ' i1 + 2 and i2 - 2 drop the blank after '{' and the blank before '}' left by
            ' C_Split's padding.
            ttxb(3) = MID1(txt, i1 + 2, i2 - 2)
            ttxb(4) = Chr(&HAE)
            ttxb(5) = "}"
            ttxb(6) = C_CLASS_treatment(Right(txt, Len(txt) - i2))

            C_CLASS_treatment = ttxb(0) & ttxb(1) & ttxb(2) & ttxb(3) & ttxb(4) & ttxb(5) & ttxb(6)

        Else
            Dim ttxb(5) As String


            ttxb(0) = Left(txt, k - 1)
            ttxb(1) = bk(MID1(txt, k, i1))
            ttxb(2) = Chr(&HAE)
            ttxb(3) = MID1(txt, i1 + 2, i2 - 2)
            ttxb(4) = Chr(&HAE)
            ttxb(5) = "}"

            C_CLASS_treatment = ttxb(0) & ttxb(1) & ttxb(2) & ttxb(3) & ttxb(4) & ttxb(5)

        End If

200:
    End Function

    ''' <summary>
    ''' Applies the same shaping as C_CLASS_treatment to namespace blocks, without the template
    ''' check.
    ''' </summary>
    Public Function C_NameSpace_treatment(ByVal txt As String) As String
        ' Called by C_Spec_Split
        Dim k, k1, i2, i1, ClsC As Integer
        Dim Y() As Short
        Y = New Short(200000) {}
        Call dp_calcX(txt, Y)
        k1 = 1
        k = InStr(k1, txt.ToLower, " namespace ")

        If k > 0 Then
            k = k + 1
        ElseIf k = 0 Then
            k = InStr(txt.ToLower, Chr(&HAE) + "namespace ")
            If k > 0 Then
                k = k + 1

            End If
        End If
        ' A text that begins with "namespace " has no blank or separator in front, so it is
        ' matched at position 1.
        If Left(txt.ToLower, 10) = "namespace " Then k = 1
        If k = 0 Then
            C_NameSpace_treatment = txt
            GoTo 9001
        End If
        ClsC = Y(k)

        k1 = k + 1

        'Find out the next terminator '{'
        Do
            i1 = InStr(k1, txt, "{")
            k1 = i1 + 1
        Loop Until Y(i1) = ClsC

        Do
            i2 = InStr(k1, txt, "}")
            k1 = i2 + 1
        Loop Until (Y(i2) = ClsC Or i2 = 0)
        ' Note Syntax error if "}" is not found
        If i2 = 0 Then
            C_NameSpace_treatment = Left(txt, k - 1) & bk(MID1(txt, k, i1)) & Chr(&HAE) & MID1(txt, i1 + 2, Len(txt))
        ElseIf i2 < Len(txt) Then
            Dim ttxb(6) As String

            ttxb(0) = Left(txt, k - 1)
            ttxb(1) = bk(MID1(txt, k, i1))
            ttxb(2) = Chr(&HAE)
            ttxb(3) = MID1(txt, i1 + 2, i2 - 2)
            ttxb(4) = Chr(&HAE)
            ttxb(5) = "}"
            ttxb(6) = C_NameSpace_treatment(Right(txt, Len(txt) - i2))

            C_NameSpace_treatment = ttxb(0) & ttxb(1) & ttxb(2) & ttxb(3) & ttxb(4) & ttxb(5) & ttxb(6)

        Else
            Dim ttxb(5) As String

            ttxb(0) = Left(txt, k - 1)
            ttxb(1) = bk(MID1(txt, k, i1))
            ttxb(2) = Chr(&HAE)
            ttxb(3) = MID1(txt, i1 + 2, i2 - 2)
            ttxb(4) = Chr(&HAE)
            ttxb(5) = "}"

            C_NameSpace_treatment = ttxb(0) & ttxb(1) & ttxb(2) & ttxb(3) & ttxb(4) & ttxb(5)

        End If
9001:
    End Function

    ''' <summary>
    ''' Removes braces that wrap a case body. Working backwards from the last case or default label,
    ''' if the first significant character after the label's ':' is '{', that brace and the last '}'
    ''' in the same segment are blanked. For example, in "case 1:{ a } case 2: b", "case 2: b" is
    ''' left alone and both braces of the first segment are blanked.
    ''' </summary>
    Public Function RemoveParen$(ByVal x As String)

        'this subroutine removes the braces {} which appear after the "case :" phrase
        Dim i, kk, kk1 As Integer
        Dim x1, x2 As String

        For i = Len(x) To 1 Step -1
            If Mid(x.ToLower, i, 7) = "default" Then
                kk = i
                Exit For
            ElseIf Mid(x.ToLower, i, 4) = "case" Then
                kk = i
                Exit For
            End If
        Next i

        ' With no label left, the text is returned unchanged, which ends the recursion.
        If kk = 0 Then
            RemoveParen = x
            Exit Function

        End If

        x1 = Left(x, kk - 1)
        x2 = Right(x, Len(x) - kk + 1)
        kk = InStr(x2, ":")

        kk1 = NextSignificantChar(kk + 1, x2)
        If Mid(x2, kk1, 1) = "{" Then
            Mid(x2, kk1, 1) = " "
            For i = Len(x2) To 1 Step -1
                If Mid(x2, i, 1) = "}" Then
                    Mid(x2, i, 1) = " "
                    Exit For
                End If
            Next i
        End If

        RemoveParen = RemoveParen(x1) & x2

    End Function

    ''' <summary>
    ''' Blanks comments that sit inside parentheses. For each '(' outside a comment, the text up to
    ''' its matching ')' is passed through bk and then RR, and the text after ')' is treated
    ''' recursively.
    ''' </summary>
    Public Function C_RemoveComment_treatment(ByVal txt As String) As String

        Dim txt1 As String
        Dim k1, k1N, k2, k2N, k3, i0 As Integer
        Dim Y() As Short
        k1 = 1
        Y = New Short(200000) {}

        Call dp_calc(txt, Y)
301:

        k1N = InStr(k1, txt, "(")
        If k1N = 0 Then
            C_RemoveComment_treatment = txt
            GoTo 990
        End If
        k2N = InStr(k1, txt, "/*")
        k3 = InStr(k1, txt, "//")
        If 0 < k2N AndAlso (k3 = 0 OrElse k2N < k3) AndAlso k2N < k1N Then
            i0 = InStr(k2N, txt, "*/")
            k1 = i0 + 1
            GoTo 301
        End If

        If 0 < k3 AndAlso (k2N = 0 OrElse k3 < k2N) AndAlso k3 < k1N Then
            i0 = InStr(k3, txt, Chr(&HAE))
            k1 = i0 + 1

            GoTo 301
        End If

        k2 = k1N + 1

        Do
            k3 = InStr(k2, txt, ")")

            ' Stops at the ')' whose level equals that of the '(', or when no ')' is left.
            k2 = k3 + 1
        Loop Until Y(k3) = Y(k1N) Or k3 = 0 ' no further ")" was found


        txt1 = MID1(txt, k1N + 1, k3 - 1)

        C_RemoveComment_treatment = Left(txt, k1N) + RR(bk(txt1)) + ")" + C_RemoveComment_treatment(Right(txt, Len(txt) - k3))
990:

    End Function

    Public Function RR(ByVal txt As String) As String
        Dim j0, j1 As Integer

        j0 = InStr(1, txt, "/")
        If j0 = 0 Then
            RR = txt
            GoTo ENDN

        End If

        If Mid(txt, j0, 2) = "//" Then
            j1 = InStr(j0, txt, Chr(&HAE))
            If j1 = 0 Then
                j1 = InStr(j0, txt, Chr(&HB2))
            End If
        ElseIf Mid(txt, j0, 2) = "/*" Then
            j1 = InStr(j0, txt, "*/")
            j1 = j1 + 1
        Else
            RR = Left(txt, j0) + RR(Right(txt, Len(txt) - j0))
            GoTo ENDN
        End If
        If j1 = 0 Then
            RR = txt
            GoTo ENDN
        End If
        RR = Left(txt, j0 - 1) + Space(j1 - j0 + 1) + RR(Right(txt, Len(txt) - j1))

ENDN:
    End Function

    ''' <summary>
    ''' Inside each quoted pair, removes the separator that C_Split put before "//", then turns each
    ''' "//" into one blank, so slashes inside a string are not read as a comment. Text outside
    ''' quotes is kept. C_Split makes the quote count even before calling this.
    ''' </summary>
    Public Function DoubleQuoteProcessing(ByRef x As String)

        Dim j1, j2 As Integer

        Dim y, y1 As String

        j1 = InStr(1, x, Chr(34))
        If 0 = j1 Then
            DoubleQuoteProcessing = x
        Else

            j2 = InStr(j1 + 1, x, Chr(34))
            y = MID1(x, j1 + 1, j2 - 1)
            RepStrgAll(y, Chr(&HAE) + "//", "//", y1)
            y = y1
            RepStrgAll(y, "//", " ", y1)
            y = y1
            DoubleQuoteProcessing = MID1(x, 1, j1) & y & Chr(34) & DoubleQuoteProcessing(Right(x, Len(x) - j2))

        End If


    End Function

    ''' <summary>
    ''' Returns True only when x contains "template" and its first "class" lies between a '&lt;'
    ''' before it and a '&gt;' after it. For example, "template &lt;class t&gt;" has '&lt;' at 10,
    ''' class at 11 and '&gt;' at 18, so the result is True. With no "class", jc is 0 and the result
    ''' is False.
    ''' </summary>
    Public Function InTemplate(ByVal x As String) As Boolean
        Dim j0, j1, j, jc As Integer
        InTemplate = InStr(x.ToLower, "template") > 0
        jc = InStr(x.ToLower, "class")

        j0 = 0
        j1 = 0
        For j = jc To 1 Step -1
            If Mid(x, j, 1) = "<" Then
                j0 = j
                Exit For
            End If
        Next j
        For j = jc To Len(x)
            If Mid(x, j, 1) = ">" Then
                j1 = j
                Exit For
            End If
        Next j
        If InTemplate AndAlso 0 < j0 AndAlso j0 < jc AndAlso jc < j1 Then
            InTemplate = True
        Else
            InTemplate = False
        End If

    End Function

    ''' <summary>
    ''' Lowercases x and renames while to whiel using RepStrg, which hides a do loop's trailing
    ''' while from C_WHILE_treatment; that function renames it back.
    ''' </summary>
    Public Function While2Whiel(ByVal x As String) As String
        Dim y As String
        RepStrg(x.ToLower, "while", "whiel", y)
        While2Whiel = y
    End Function

End Module
