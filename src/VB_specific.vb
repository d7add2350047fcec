Imports System.Text.RegularExpressions

Module VB_specific

    ''' <summary>
    ''' Arrays are 1-based: x(1..nline) goes in and y(1..Form1.mline) comes out, with Form1.seq(j)
    ''' giving the original line number of y(j). s and digitseq hold indices up to 20000, so line
    ''' counts must not exceed that.
    ''' </summary>
    Public Sub VB_pre1(ByVal nline As Integer, ByVal x() As String, ByRef y() As String)
        'handle line  continuation
        '& separate lines by : , separate comments, remove CR
        Dim i, j, k, p, n As Integer
        Dim flag As Boolean
        Dim stringtype, hold, hold2 As String
        Dim s() As String
        Dim count2() As Integer
        Dim digitseq() As Integer
        Dim CommentPos As Integer
        Dim CommnetString, CodeString As String
        Dim Z() As String
        Dim ncount As Integer
        Dim k1 As Integer
        Dim s5() As String

        Dim SW As Boolean

        Dim nn() As Integer

        ReDim s(20000)
        ReDim digitseq(20000)

        i = 1

        While i <= nline
            RemoveTrailingBlank(x(i))
            RemoveLeadingBlank(x(i))
            If InStr(x(i), ":") > 0 Then CheckIfLabel(x(i))

            s(i) = x(i) ' Copy x(I) to s(i) to keep x(i) unaltered
            digitseq(i) = i

            j = 0

            'now handle continuation line
            Dim X1(1) As String : X1(1) = x(i)

            ' Blank and divider lines become "" and are dropped in the compaction pass.
            If DividerQ(x(i)) Or EmptyQ(x(i)) Then
                s(i) = ""
            ElseIf CommentStrgQ(1, X1) Then
                'do nothing
            ElseIf Right$(x(i), 2) = " _" Then
                'remove line continuation sign
                s(i) = Left$(x(i), Len(x(i)) - 1)
                j = 1

                Do
                    If EmptyQ(x(i + j)) Then
                        'do nothing
                    ElseIf Right$(x(i + j), 2) = " _" Then
                        'remove line continuation sign
                        hold = Left$(x(i + j), Len(x(i + j)) - 1)
                        s(i) = s(i) & hold
                    Else
                        s(i) = s(i) & x(i + j)
                    End If
                    j = j + 1
                Loop While Right$(x(i + j - 1), 2) = " _" Or EmptyQ(x(i + j - 1))
            ElseIf IntegerQ(x(i)) Then

                ' a line of the form [integer value]  assignment
                j = 1
                flag = False
                Do
                    If EmptyQ(x(i + j)) Then
                        'do nothing
                    ElseIf Right$(x(i + j), 2) = " _" Then
                        hold = Left$(x(i + j), Len(x(i + j)) - 1)
                        s(i) = s(i) & " " & hold
                    Else
                        hold2 = x(i + j)
                        RemoveLeadingBlank(hold2)
                        If Left$(hold2.ToLower, 4) <> "else" Then
                            s(i) = s(i) & " " & x(i + j)
                        Else
                            flag = True
                        End If
                        'make sure the code is not a if statement combined with else or else if
                    End If
                    j = j + 1
                Loop While Right$(x(i + j - 1), 2) = " _" Or EmptyQ(x(i + j - 1))
            End If
            If j >= 1 Then
                If flag Then
                    ' When the line after a numbered line starts with Else, flag is set and i
                    ' steps back one so that Else line is processed on its own instead of being
                    ' merged. For example, j = 2 leaves i unchanged before the increment.
                    i = i + j - 2
                    flag = False
                Else
                    ' Skip the j - 1 lines already merged into s(i).
                    i = i + j - 1
                End If
            End If

            i = i + 1

        End While


        'record total number of lines after combination
        If j >= 1 Then
            k = i - 3 + j
        Else
            k = i - 1
        End If


        'remove empty lines and update seq array
        j = 0
        For i = 1 To k
            If s(i) <> "" Then
                j = j + 1
                y(j) = s(i)
                Form1.seq(j) = digitseq(i) ' Keep track of original line # (empty lines are combined(blank line, line comments)

            End If
        Next i

        Form1.mline = j

        'now update the s(n))
        k = Form1.mline
        For i = 1 To k
            s(i) = y(i)
            digitseq(i) = Form1.seq(i)
        Next i

        'convert " to "'" since " in VB has special meanning
        For i = 1 To k
            ' The three-character literal "'" becomes Chr(39) so its apostrophe is not taken as a
            ' comment start by the quote scan and the split below.
            RepStrg(s(i), """'""", "Chr(39)", y(i))
            s(i) = y(i)

        Next i

        'remove comments from code line

        For i = 1 To k
            ReDim count2(200) ' start positions of quoted strings
            ReDim nn(200) ' end positions of quoted strings

            n = 0
            SW = False
            For p = 1 To Len(s(i))

                ' Both ' and " open a span that closes at the next identical character, so the '
                ' of a comment opens a span that never closes.
                If Mid(s(i), p, 1) = "'" Or Mid(s(i), p, 1) = """" Then
                    ' start of a quoted string
                    If SW = False Then
                        n = n + 1
                        count2(n) = p


                        SW = True
                        stringtype = Mid(s(i), p, 1)
                        ' Skip the closing test for the opening character itself.
                        Continue For
                    End If
                End If
                If Mid(s(i), p, 1) = stringtype Then
                    If SW = True Then
                        ' end of the quoted string
                        nn(n) = p
                        SW = False
                        stringtype = ""
                    End If

                End If


            Next p

            For p = 1 To Len(s(i))

                If Mid(s(i), p, 1) = "'" Or Mid(s(i), p, 1) = ":" Then

                    For k1 = 1 To n
                        ' Only characters strictly inside a closed quoted span are blanked, so a '
                        ' or : within a string no longer reads as a comment start or statement
                        ' separator. An unclosed span keeps nn(n) at 0 and blanks nothing.
                        If count2(k1) < p And p < nn(k1) Then

                            Mid(s(i), p, 1) = " "

                        End If

                    Next k1
                End If

            Next p
        Next i

        'separate comment to line ahead
        j = 0
        Dim X2() As String
        For i = 1 To k

            ReDim X2(1)
            X2(1) = s(i)
            'CommentStrgQ returns true if the current line is a comment line
            If CommentStrgQ(1, X2) Then
                j = j + 1
                y(j) = s(i)
                Form1.seq(j) = digitseq(i)
            Else
                'return the position of the comment (i.e., '), 0 -> no comment
                CommentPos = InStr(s(i), "'")
                If CommentPos = 0 Then
                    'no comment
                    j = j + 1
                    y(j) = s(i)
                    Form1.seq(j) = digitseq(i)
                Else
                    CodeString = Left$(s(i), CommentPos - 1)
                    CommnetString = Right$(s(i), Len(s(i)) - CommentPos + 1)
                    RemoveLeadingBlank(CodeString)
                    RemoveTrailingBlank(CodeString)
                    RemoveLeadingBlank(CommnetString)
                    RemoveTrailingBlank(CommnetString)
                    ' Case lines, or all lines when Form1.CommentAfter is set, emit code then
                    ' comment; otherwise the comment goes first. Both lines keep the same original
                    ' line number.
                    If Left$(CodeString, 4).ToLower = "case" Or Form1.CommentAfter Then
                        '
                        ' IN "case 'comment" form where the comment needs to sit right after the case
                        '
                        j = j + 1
                        y(j) = CodeString
                        Form1.seq(j) = digitseq(i)

                        j = j + 1
                        y(j) = CommnetString
                        Form1.seq(j) = digitseq(i)
                    Else
                        '
                        ' Normal code 'comment case
                        '
                        j = j + 1
                        y(j) = CommnetString
                        Form1.seq(j) = digitseq(i)
                        j = j + 1
                        y(j) = CodeString
                        Form1.seq(j) = digitseq(i)
                    End If
                End If
            End If


        Next i

        Form1.mline = j
        'now update s()
        k = Form1.mline
        For i = 1 To k
            s(i) = y(i)
            digitseq(i) = Form1.seq(i)
        Next i


        'separate multi statement line
        j = 0
        For i = 1 To k
            'is a comment line
            ReDim s5(1)
            s5(1) = s(i)
            If CommentStrgQ(1, s5) Then
                j = j + 1
                y(j) = s(i)
                Form1.seq(j) = digitseq(i)
            Else
                ' Protect := from being split as a statement separator
                If Form1.ILANG = 3 Then
                    ' With ILANG = 3, := is masked as two Chr(174) so BreakLine does not split
                    ' named arguments at their colon. Each piece is unmasked below.
                    RepStrgAll(s(i), ":=", (Chr(174) & Chr(174)), s5(1))
                    s(i) = s5(1)
                End If

                ReDim Z(50)
                Call BreakLine(s(i), ":", ncount, Z)

                For p = 1 To ncount
                    '
                    ' Restore the protected :=
                    '
                    If Form1.ILANG = 3 Then
                        RepStrgAll(Z(p), Chr(174) & Chr(174), ":=", s5(1))
                        Z(p) = s5(1)
                    End If
                    j = j + 1
                    y(j) = Z(p)
                    ' All statements split from one line map to the same original line number.
                    Form1.seq(j) = digitseq(i)
                Next p
            End If
        Next i
        ' Final count of lines in y; the earlier values of mline are intermediate.
        Form1.mline = j

        'erase arrays s(), digitseq()
        Erase s
        Erase digitseq

    End Sub
    '================================================================================
    ' Comments:     -Handles pre-processing of source file
    '               -Replace TABs with blanks
    '================================================================================
    '
    Public Sub VB_Conditioning()
        Dim m As Integer
        Dim Temp As String
        For m = 1 To Form1.NTXT
            ' Each tab becomes six spaces, and lines that are then blank are stored as "".
            Call RepStrgAll(Form1.InTxt(m), Chr(9), "      ", Temp)
            If EmptyQ(Temp) Then
                Temp = ""
            End If
            Form1.InTxt(m) = Temp
        Next m

    End Sub
    ''' <summary>
    ''' Writes each procedure to Form1.DR\tmpN with N from 1 and returns the file count in ICNT.
    ''' </summary>
    Public Sub VB_Split(ByRef ICNT As Integer)
        'processing .cls file, The file is partitioned into microunits
        Dim nbegin, n, i, j As Integer
        Dim flag As Boolean
        Dim lfilename As String
        ICNT = 0
        n = 0
        flag = False
        For i = 1 To Form1.NTXT 'INPUT LINE NUMBER
            ' While flag is set inside a Public Type block, no start or end is detected, so End
            ' Type cannot close a unit.
            If CodeUnitStart(Form1.InTxt(i)) And flag = False Then
                nbegin = i
            ElseIf CodeUnitEnd(Form1.InTxt(i)) And nbegin > 0 And flag = False Then

                ICNT = ICNT + 1

                ' Str gives a leading space for positive numbers, so ICNT = 3 yields "tmp3" rather
                ' than "tmp 3".
                lfilename = Form1.DR + "\tmp" + Str(ICNT).TrimStart(" "c)
                Dim ntxtfile As New System.IO.FileStream(lfilename, IO.FileMode.Create, IO.FileAccess.Write, IO.FileShare.None)
                Dim stmin As New System.IO.StreamWriter(ntxtfile)

                ' Lines between the previous unit's end and this start are kept as comments, so
                ' the unit file holds no code outside the procedure.
                For j = n + 1 To nbegin - 1
                    If FirstNoneSpace(Form1.InTxt(j)) = "'" Then
                        stmin.WriteLine(Form1.InTxt(j))
                    Else
                        stmin.WriteLine("' " & Form1.InTxt(j))
                    End If

                Next


                For j = nbegin To i
                    stmin.WriteLine(Form1.InTxt(j))
                Next j
                stmin.Close()
                ntxtfile.Close()

                ' The next unit's leading lines start right after this end.
                n = i
                nbegin = 0
            ElseIf FirstWord(Form1.InTxt(i)).ToLower = "public" And Regex.IsMatch(Form1.InTxt(i), "^\s*public\s+type(\s|$)", RegexOptions.IgnoreCase) Then
                ' Skip whole type declaration block
                '
                flag = True
            ElseIf FirstWord(Form1.InTxt(i)).ToLower = "end" And InStr(Form1.InTxt(i).ToLower, "type") > 0 Then
                flag = False
            End If


        Next i
        'Pack last lines
        If ICNT = 0 Then  ' In case without any sub xxx or function xxx
            ICNT = 1
            Dim ntxtfile As New System.IO.FileStream(Form1.DR + "\tmp" & ICNT, IO.FileMode.Create, IO.FileAccess.Write, IO.FileShare.None)
            Dim stmin As New System.IO.StreamWriter(ntxtfile)

            For i = 1 To Form1.NTXT
                stmin.WriteLine(Form1.InTxt(i))
            Next i
            stmin.Close()
            ntxtfile.Close()
        End If

    End Sub

    Public Function CodeUnitEnd(ByVal x As String) As Boolean
        ' Search the string 'end' close to the end Procedures such as Property procedures


        Dim KK As Boolean = False
        Dim Z As Integer = 0

        If Left$(x.ToLower, 4) = "end " Then
            Z = 1
        ElseIf InStr(x.ToLower, " end ") > 0 Then
            Z = InStr(x.ToLower, " end ")
            Z = Z + 1
        End If

        Dim PS As Integer

        PS = InStr(x, "'")
        ' Any apostrophe before End is taken as a comment containing it, and below, any double
        ' quote before End as a string containing it.
        If Z > PS And PS > 0 Then
            ' the End keyword sits inside a comment

            KK = False

        Else

            PS = InStr(x, Chr(34))
            If Z > PS And PS > 0 Then
                ' the End keyword sits inside a string
                KK = False
            ElseIf Z > 0 Then


                ' Drops "end " and keeps the rest. For "End Sub", Z = 1 and Len = 7, so TS =
                ' "Sub".
                Dim TS As String = Right$(x, Len(x) - Z - 3)
                RemoveLeadingBlank(TS)
                ' Block closers and a trailing comment are not unit ends; End Sub, End Function
                ' and any other word are. End Type also passes here, and VB_Split handles it
                ' through its flag.
                If Left$(TS, 2).ToLower = "if" Or Left$(TS, 6).ToLower = "select" Or Left$(TS, 4).ToLower = "with" _
                    Or Left$(TS, 4).ToLower = "enum" Or Left$(TS, 3).ToLower = "get" Or Left$(TS, 9).ToLower = "interface" _
                                Or Left$(TS, 8).ToLower = "property" Or Left$(TS, 3).ToLower = "set" Or Left$(TS, 5).ToLower = "while" _
                                Or Left$(TS, 3).ToLower = "try" _
                                Or Left$(TS, 6).ToLower = "module" Or Left$(TS, 5).ToLower = "class" _
                                Or Left$(TS, 9).ToLower = "structure" _
                                Or Left$(TS, 1).ToLower = "'" Then
                    ' 'End If' statement is to end a if statement
                    '
                    KK = False
                Else
                    KK = True
                End If


            Else

                KK = False

            End If

        End If

        CodeUnitEnd = KK

    End Function


    Public Function CodeUnitStart(x As String) As Boolean

        Dim KK As Boolean

        ' x is passed ByVal by default, so the trim does not alter the caller's line.
        RemoveLeadingBlank(x)
        ' Matching is by substring, and a line naming an external Lib followed by a string, in
        ' any case, is never a start.
        KK = (FirstWord(x).ToLower = "sub" Or FirstWord(x).ToLower = "function")
        If Not KK Then
            KK = (InStr(x.ToLower, "private") > 0 Or InStr(x.ToLower, "public") > 0 Or InStr(x.ToLower, "shared") > 0) _
            And (InStr(x.ToLower, "sub ") > 0 Or InStr(x.ToLower, "function ") > 0)
        End If
        If Not KK Then
            KK = (InStr(x.ToLower, "protected") > 0 And InStr(x.ToLower, "overrides") > 0) _
            And (InStr(x.ToLower, "sub ") > 0 Or InStr(x.ToLower, "function ") > 0)
        End If

        'Dec, 2006, necessary to add this extra check.
        If Regex.IsMatch(x, "\slib\s+""", RegexOptions.IgnoreCase) Then KK = False
        CodeUnitStart = KK

    End Function
    Public Sub Parse_try_cons(ByVal RangeA As Integer, ByVal RangeB As Integer, ByRef BS As Integer, ByRef BE As Integer)
        ' The body starts on the line after RangeA and ends at the mark StopMark_Group records for
        ' that line.
        BS = RangeA + 1
        BE = Form1.StopMark_Group(BS)
    End Sub

    Public Sub Parse_try_cons_header(ByVal n As Integer, ByVal x() As String, ByRef NA As Integer, ByRef A() As String)
        ' Sample form
        '
        ' Try
        '   Do
        '   If X Then
        '       xxx
        '   Else
        '       yyy
        '   End if
        ' Loop
        ' Catch [EX]
        '   xxx
        ' Catch [EX2]
        '   xxx
        ' Finally
        '   xxx
        ' End Try
        ' Copy the header lines

        NA = n
        ' A must have room for indices up to n.
        For i As Integer = 1 To NA
            A(i) = x(i)
        Next i

    End Sub
End Module
