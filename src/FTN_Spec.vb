' Splits IF statements, block-IF headers and "?:" conditionals into token ranges, and prepares the
' source lines held in form1.InTxt before they are split into files. Each parse routine takes a
' 1-based token array x(1..n) and branches on form1.ILANG. Unhandled ILANG values show a MsgBox
' and then hit Stop. FTN_Conditioning rewrites each line in place: it truncates the line, removes
' tabs and puts a space before "!". FTN_Split should run after that: it walks the same lines with
' a set of state flags and writes each program unit or contained procedure to its own numbered tmp
' file under form1.DR.
Imports System.IO

Module FTN_Spec

    Sub Parse_if_stmt(ByVal n As Integer, ByVal x As String(), _
                                      ByRef NA As Integer, ByRef A As String(), _
                                      ByRef NB As Integer, ByRef B As String())
        '---
        Dim LineDepthArr(5000) As Integer
        ' Both markers stay 0 if no "if" appears in the first three tokens or no closing token is
        ' found at the right depth. The counts then come out wrong: NA is negative and B receives
        ' almost the whole line.
        Dim ContinueMark As Integer
        Dim LineNoContinue As Integer
        Dim i As Integer
        '---
        LineDepth(n, x, LineDepthArr)
        '---
        If form1.ILANG = 1 OrElse form1.ILANG = 2 Then
            If x(1).ToLower = "if" Then
                ' A leading label can push "if" to the second or third token. All later offsets
                ' are measured from this position.
                LineNoContinue = 1
            ElseIf x(2).ToLower = "if" Then
                LineNoContinue = 2
            ElseIf x(3).ToLower = "if" Then
                LineNoContinue = 3
            End If
            '---
            For i = LineNoContinue + 1 To n
                ' Example: for "if ( a > b ) x = 1" (n = 9) the matching ")" is token 6. That
                ' gives NA = 6 - 1 - 2 = 3, so A = "a > b", and NB = 9 - 6 = 3, so B = "x = 1".
                If x(i) = ")" Then
                    If LineDepthArr(i) = LineDepthArr(LineNoContinue) Then
                        ContinueMark = i
                        Exit For
                    End If
                End If
            Next i
            '---
            NA = ContinueMark - LineNoContinue - 2
            For i = LineNoContinue + 2 To ContinueMark - 1
                A(i - LineNoContinue - 1) = x(i)
            Next i
            '---
            NB = n - ContinueMark
            For i = ContinueMark + 1 To n
                B(i - ContinueMark) = x(i)
            Next i
            '---
        ElseIf form1.ILANG = 3 Then
            If x(1).ToLower = "if" Then
                LineNoContinue = 1
            ElseIf x(2).ToLower = "if" Then
                LineNoContinue = 2
            ElseIf x(3).ToLower = "if" Then
                LineNoContinue = 3
            End If
            '---
            For i = 1 To n
                ' Here the condition ends at a "then" at the same depth as "if", not at a
                ' parenthesis. The search starts at token 1, not after the keyword.
                If x(i).ToLower = "then" Then
                    If LineDepthArr(i) = LineDepthArr(LineNoContinue) Then
                        ContinueMark = i
                        Exit For
                    End If
                End If
            Next i
            '---
            NA = ContinueMark - LineNoContinue - 1
            For i = LineNoContinue + 1 To ContinueMark - 1
                A(i - LineNoContinue) = x(i)
            Next i
            '---
            NB = n - ContinueMark
            For i = ContinueMark + 1 To n
                B(i - ContinueMark) = x(i)
            Next i
            '---
        ElseIf form1.ILANG = 4 Then
            ' Stop suspends execution when a debugger is attached. The MsgBox shows which ILANG
            ' value reached this branch.
            MsgBox("form1.ILANG = 4")
            Stop
        ElseIf form1.ILANG = 5 Then
            ' In this mode "if" is looked for only at token 1 or token 3.
            If x(1).ToLower = "if" Then
                LineNoContinue = 1
            ElseIf x(3).ToLower = "if" Then
                LineNoContinue = 3
            End If
            '---
            For i = LineNoContinue + 1 To n
                ' The test order differs from ILANG 1 and 2, but the token found is the same: the
                ' first ")" at the depth of "if".
                If LineDepthArr(i) = LineDepthArr(LineNoContinue) Then
                    If x(i) = ")" Then
                        ContinueMark = i
                        Exit For
                    End If
                End If
            Next i
            '---
            NA = ContinueMark - LineNoContinue - 2
            For i = LineNoContinue + 2 To ContinueMark - 1
                A(i - LineNoContinue - 1) = x(i)
            Next i
            '---
            NB = n - ContinueMark
            For i = ContinueMark + 1 To n
                B(i - ContinueMark) = x(i)
            Next i
            '---
        ElseIf form1.ILANG = 6 Then
            MsgBox("form1.ILANG = 6")
            Stop
        ElseIf form1.ILANG = 7 Then
            '---
        ElseIf form1.ILANG = 8 Then
            MsgBox("form1.ILANG = 8")
            Stop
        ElseIf form1.ILANG = 9 Then
            MsgBox("form1.ILANG = 9")
            Stop
        ElseIf form1.ILANG = 10 Then
            MsgBox("form1.ILANG = 10")
            Stop
        ElseIf form1.ILANG = 11 Then
            MsgBox("form1.ILANG = 11")
            Stop
        ElseIf form1.ILANG = 12 Then
            MsgBox("form1.ILANG = 12")
            Stop
        ElseIf form1.ILANG = 13 Then
            MsgBox("form1.ILANG = 13")
            Stop
        ElseIf form1.ILANG = 14 Then
            MsgBox("form1.ILANG = 14")
            Stop
        End If
        '---
        Erase LineDepthArr
        Exit Sub
        '---
    End Sub

    Sub Parse_if_cons_header(ByVal n As Integer, ByVal x As String(), _
                                      ByRef NA As Integer, ByRef A As String())
        ' Each branch below passes EXTRT a start and end token index that bound the condition of a
        ' block-IF header. When a header does not match the expected shape, NA and A are left
        ' untouched.
        If form1.ILANG = 1 OrElse form1.ILANG = 2 Then
            '[ 10001 if test then ]
            If IntegerQ(x(1)) Then
                If (x(2).ToLower = "if" OrElse x(2).ToLower = "elseif") Then
                    If (x(3) = "(" AndAlso x(n - 1) = ")" AndAlso x(n).ToLower = "then") Then
                        EXTRT(n, x, 4, n - 2, NA, A)
                    End If
                End If
                '[ xxx: if test then ]
            ElseIf (VarQ(x(1)) AndAlso x(2) = ":") Then
                If (x(3).ToLower = "if" AndAlso x(4) = "(" AndAlso x(n - 1) = ")" AndAlso x(n).ToLower = "then") Then
                    EXTRT(n, x, 5, n - 2, NA, A)
                End If
                '[ ...  if test then ]
            ElseIf (x(1).ToLower = "if" OrElse x(1).ToLower = "elseif") Then
                ' Unlabelled form, which also accepts "elseif". The range 3..n-2 drops the
                ' parentheses and "then".
                If (x(2) = "(" AndAlso x(n - 1) = ")" AndAlso x(n).ToLower = "then") Then
                    EXTRT(n, x, 3, n - 2, NA, A)
                End If
            End If
            '---
        ElseIf form1.ILANG = 3 Then
            '[ [999:]  if-test  then ]
            '[ 999: if test then ]
            '[  if test then ]
            '[ if-test  then ]
            If (VarQ(x(1)) OrElse IntegerQ(x(1))) AndAlso x(2) = ":" Then
                If x(3).ToLower = "if" AndAlso x(n).ToLower = "then" Then
                    EXTRT(n, x, 4, n - 1, NA, A)
                End If
                '---
            ElseIf IntegerQ(x(1)) Then
                ' A bare numeric label without a colon moves the start to token 3.
                If (x(2).ToLower = "if" AndAlso x(n).ToLower = "then") Then
                    EXTRT(n, x, 3, n - 1, NA, A)
                End If
                '---
            Else
                If (x(1).ToLower = "if" OrElse x(1).ToLower = "elseif") Then
                    If (x(n).ToLower = "then") Then
                        ' Everything between the keyword and "then" is the condition.
                        EXTRT(n, x, 2, n - 1, NA, A)
                    End If
                End If
            End If
            '---
        ElseIf form1.ILANG = 4 Then
            '---
            EXTRT(n, x, 2, n, NA, A)
            '---
        ElseIf form1.ILANG = 5 Then
            '[ [999:]  if-test  then ]
            '[ 999: if test then ]
            '[  if test then ]
            '[ if-test then ]
            If (VarQ(x(1)) OrElse IntegerQ(x(1))) AndAlso x(2) = ":" Then
                If x(3).ToLower = "if" AndAlso x(n).ToLower = "then" Then
                    EXTRT(n, x, 5, n - 2, NA, A)
                End If
                '---
            ElseIf IntegerQ(x(1)) Then
                If (x(2).ToLower = "if" AndAlso x(n).ToLower = "then") Then
                    EXTRT(n, x, 4, n - 2, NA, A)
                End If
                '---
            Else
                If (x(1).ToLower = "if" OrElse x(1).ToLower = "elseif") Then
                    If ((x(n).ToLower = "then")) Then
                        EXTRT(n, x, 3, n - 2, NA, A)
                    End If
                End If
            End If
            '---
        ElseIf form1.ILANG = 6 Then
            ' A header that opens with "{" starts its condition at token 4. A "then" in the
            ' second-to-last position moves the end from n-2 to n-3. The console writes report
            ' which of the two cases was taken.
            If (x(1) = "{") Then
                If ((x(n - 1)).ToLower = "then") Then
                    System.Console.WriteLine("AA")
                    EXTRT(n, x, 4, n - 3, NA, A)
                Else
                    System.Console.WriteLine("BB")
                    EXTRT(n, x, 4, n - 2, NA, A)
                End If
                '---
            Else
                Dim NumberLeftBrackets As Integer
                ' Two "{" tokens in the header move the condition start from token 2 to token 3.
                ' The "then" test decides whether the end is one or two tokens further left.
                NumberLeftBrackets = NumberOccurance(n, x, "{")
                '---
                If ((x(n - 1)).ToLower = "then") Then
                    If NumberLeftBrackets = 2 Then
                        EXTRT(n, x, 3, n - 3, NA, A)
                    Else
                        EXTRT(n, x, 2, n - 2, NA, A)
                    End If
                Else
                    If NumberLeftBrackets = 2 Then
                        EXTRT(n, x, 3, n - 2, NA, A)
                    Else
                        EXTRT(n, x, 2, n - 1, NA, A)
                    End If
                End If
            End If
            '---
        ElseIf form1.ILANG = 7 Then
            Dim k As Integer
            ' The condition starts right after the first "(" and ends two tokens before the end of
            ' the list.
            k = NthOccurance(n, x, "(", 1)
            EXTRT(n, x, k + 1, n - 2, NA, A)
        ElseIf form1.ILANG = 8 Then
            MsgBox("form1.ILANG = 8")
            Stop
        ElseIf form1.ILANG = 9 Then
            MsgBox("form1.ILANG = 9")
            Stop
        ElseIf form1.ILANG = 10 Then
            MsgBox("form1.ILANG = 10")
            Stop
        ElseIf form1.ILANG = 11 Then
            MsgBox("form1.ILANG = 11")
            Stop
        ElseIf form1.ILANG = 12 Then
            MsgBox("form1.ILANG = 12")
            Stop
        ElseIf form1.ILANG = 13 Then
            MsgBox("form1.ILANG = 13")
            Stop
        ElseIf form1.ILANG = 14 Then
            MsgBox("form1.ILANG = 14")
            Stop
        End If
        '---
    End Sub


    Sub Parse_if_cons(ByVal RangeA As Integer, ByVal RangeB As Integer, _
                        ByRef BS As Integer, ByRef BE As Integer)

        ' The body starts on the line after the header at RangeA. Its end is looked up in
        ' form1.StopMark_Group using that start line.
        BS = RangeA + 1
        BE = form1.StopMark_Group(BS)

    End Sub

    ' FTN_Conditioning is the subroutine to treatment some
    ' special condition:
    ' (1) Truncate to the an acceptable line-length
    ' (2) Tab treatment at the beginning of line 
    ' (3) Notification if line length is longer than acceptable limit
    '---------------------------------------------------------------------
    Sub FTN_Conditioning()

        ' Lines are processed in order because handling a leading tab depends on the already
        ' processed previous line.
        Dim i As Integer
        Dim msg, temp As String
        Dim LongLIST As String = ""
        Dim ret As MsgBoxResult
        '---
        For i = 1 To form1.NTXT
            ' Notification if line length is longer than acceptable limit
            If Len(form1.InTxt(i)) > form1.ITruncate - 1 Then
                ' Str$ puts a blank before each positive number, so the list reads like " 3  17 ".
                LongLIST = LongLIST + Str$(i) + " "
            End If
            ' Truncation
            form1.InTxt(i) = Left(form1.InTxt(i), form1.ITruncate - 1)
            '---
            RepStrgAll(form1.InTxt(i), "     " + Chr(9), Chr(9), temp)
            form1.InTxt(i) = temp
            '---
            RepStrgAll(form1.InTxt(i), "    " + Chr(9), Chr(9), temp)
            form1.InTxt(i) = temp
            '---
            RepStrgAll(form1.InTxt(i), "   " + Chr(9), Chr(9), temp)
            form1.InTxt(i) = temp
            '---
            RepStrgAll(form1.InTxt(i), "  " + Chr(9), Chr(9), temp)
            form1.InTxt(i) = temp
            '---
            RepStrgAll(form1.InTxt(i), " " + Chr(9), Chr(9), temp)
            form1.InTxt(i) = temp
            '---
            If i >= 2 Then
                If Left(form1.InTxt(i), 1) = Chr(9) Then
                    FTN_Spec.HandlingFirstTab(form1.InTxt(i), form1.InTxt(i - 1), temp)
                    form1.InTxt(i) = temp
                End If
            End If
            '---
            RepStrgAll(form1.InTxt(i), Chr(9), "      ", temp)
            form1.InTxt(i) = temp
            '---
            Exclamation_Treatment(form1.InTxt(i), temp)
            form1.InTxt(i) = temp
            '---
        Next i
        '---
        If LongLIST <> "" Then
            ' The list is capped at 1000 characters to keep the message box a manageable size.
            LongLIST = Left(LongLIST, 1000)
            msg = "The following lines have legnth longer than " & Str$(form1.ITruncate - 1) & " characters" + Chr(10)
            msg = msg & "these lines will be truncated to length of " & Str$(form1.ITruncate - 1) & " characters" + Chr(10)
            msg = msg + Chr(10)
            msg = msg & LongLIST
            msg = msg & Chr(10) & Chr(10) & "Do you want to continue ?"
            ret = MsgBox(msg, MsgBoxStyle.YesNo)
            ' Any answer other than Yes ends the whole program immediately through End.
            If ret <> MsgBoxResult.Yes Then
                End
            End If
        End If
        '---
    End Sub

    Sub HandlingFirstTab(ByVal a As String, ByVal aprev As String, ByRef b As String)
        ' With trailing blanks stripped, the Right(aprev, 1) checks below see the last visible
        ' character of the previous line.
        RemoveTrailingBlank(aprev)
        Dim flagA, flagB, flagC As Boolean
        '---
        If Left(aprev, 1).ToLower = "c" OrElse FirstNoneSpace(aprev) = "!" Then
            flagA = True
        Else
            flagA = False
        End If
        '---
        If Mid(a, 3, 1) = " " OrElse Mid(a, 3, 1) = Chr(9) Then
            flagB = True
        Else
            flagB = False
        End If
        '---
        If flagB = False Then
            If flagA = True Then
                flagC = False
            ElseIf Right(aprev, 1) = "," _
                OrElse Right(aprev, 1) = "+" _
                OrElse Right(aprev, 1) = "-" _
                OrElse Right(aprev, 1) = "*" _
                OrElse Right(aprev, 1) = "/" Then
                flagC = True
            Else
                flagC = False
            End If
            '---
        Else
            flagC = True
        End If
        '---
        Dim LenB As Integer
        ' Right(a, LenB - 1) drops the leading tab. Five blanks put the next character in column
        ' 6, and six blanks put it in column 7. Example: a tab plus "call f" after a line ending
        ' in "," becomes "     call f".
        LenB = Len(a)
        '---
        If flagC = True Then
            b = "     " + Right(a, LenB - 1)
        Else
            b = "      " + Right(a, LenB - 1)
        End If
        '---        
    End Sub

    Sub Exclamation_Treatment(ByVal a As String, ByRef b As String)

        ' Lines without "!" are returned unchanged. Otherwise a blank is inserted between the
        ' keywords end, function, program, module or subroutine and a "!" that directly follows
        ' them, so later tokenizing sees the keyword and the comment separately.
        If InStr(a, "!") = 0 Then
            b = a
        Else
            RepStrg(a, "end!", "end !", b)
            RepStrg(b, "function!", "function !", b)
            RepStrg(b, "program!", "program !", b)
            RepStrg(b, "module!", "module !", b)
            RepStrg(b, "subroutine!", "subroutine !", b)
        End If

    End Sub

    '==================================================================
    Sub FTN_Split(ByRef idx As Integer)
    '==================================================================
        '---
        Dim istart As Integer
        ' The flags form a state machine. ProgramNameQ means a top-level unit is open and
        ' ContainsQ means its "contains" has been seen. FunctionNameQ1 means a contained procedure
        ' is open and SubModuleContainsQ means that procedure has its own "contains".
        ' FunctionNameQ2 means a second-level procedure is open. EndModeQ is set inside an
        ' interface block.
        Dim ProgramNameQ As Boolean
        Dim FunctionNameQ1 As Boolean
        Dim FunctionNameQ2 As Boolean
        Dim EndModeQ As Boolean
        Dim iT As Integer
        Dim k As Integer
        '---
        Dim FunctionName, FunctionName1, FunctionName2 As String
        Dim position, ip As Integer
        Dim TxtTitle, MtchPtn, part2, temp As String
        Dim ContainsQ, SubModuleContainsQ As Boolean
        ' Token buffer filled by SingleLine, with ip as the token count. It only holds what the
        ' current line produced.
        Dim ISYM(1000) As String
        Dim FTN_BlockData_Q As Boolean
        '---
        ' idx starts with 1
        '---
        istart = 1
        ' istart is the first line of the segment not yet written. idx is always the number of the
        ' next file to create, so it ends one past the count of files written.
        idx = 1
        ProgramNameQ = False
        FunctionNameQ1 = False
        FunctionNameQ2 = False
        ContainsQ = False
        SubModuleContainsQ = False
        TxtTitle = ""
        FunctionName = ""
        '---
        Dim filename As String
        Dim LineTxt As String
        Dim fs As FileStream
        Dim sw As StreamWriter
        ' When searching the keyword, not sensitive to the character case
        filename = form1.DR + "\tmp" + Str$(idx).TrimStart(" ")
        EndModeQ = False
        '---
        For iT = 1 To form1.NTXT
            '---
            LineTxt = form1.InTxt(iT)
            ' Only this trimmed copy is used for the keyword tests. The files receive the
            ' untrimmed form1.InTxt lines.
            Util.RemoveLeadingBlank(LineTxt)
            Util.RemoveTrailingBlank(LineTxt)
            '---
            If LCase(Left(LineTxt, 10)) <> "block data" _
               AndAlso LCase(Left(LineTxt, 11)) <> "block  data" _
               AndAlso LCase(Left(LineTxt, 12)) <> "block   data" _
               AndAlso LCase(Left(LineTxt, 13)) <> "block    data" _
               AndAlso LCase(Left(LineTxt, 14)) <> "block     data" _
               AndAlso LCase(Left(LineTxt, 15)) <> "block      data" Then
                ' Accepts one to six blanks between "block" and "data".
                FTN_BlockData_Q = False
            Else
                FTN_BlockData_Q = True
            End If

            ' Type keywords are included so typed headers such as "integer function f" are
            ' tokenized. Any other line resets TxtTitle and sets ip to 0, which disables the
            ' "contains" branches, because they need ip >= 1.
            If LCase(Left(LineTxt, 7)) = "program" _
                OrElse LCase(Left(LineTxt, 10)) = "subroutine" _
                OrElse LCase(Left(LineTxt, 8)) = "function" _
                OrElse LCase(Left(LineTxt, 6)) = "module" _
                OrElse LCase(Left(LineTxt, 9)) = "recursive" _
                OrElse LCase(Left(LineTxt, 7)) = "integer" _
                OrElse LCase(Left(LineTxt, 4)) = "real" _
                OrElse LCase(Left(LineTxt, 8)) = "realtype" _
                OrElse LCase(Left(LineTxt, 7)) = "complex" _
                OrElse LCase(Left(LineTxt, 9)) = "character" _
                OrElse LCase(Left(LineTxt, 7)) = "logical" _
                OrElse LCase(Left(LineTxt, 6)) = "double" _
                OrElse FTN_BlockData_Q _
                OrElse EndLineQ(LineTxt) _
                OrElse LCase(Left(LineTxt, 8)) = "contains" Then
                '---
                Call addspace(form1.InTxt(iT), temp)
                ' Inline comments are removed before tokenizing so that a "!" comment cannot alter
                ' the title or the end-statement matches.
                TrimOutInlineComment(temp)
                '----------------------------------
                Call SingleLine(temp, ip, ISYM) 'ip and Is
                MtchPtn = GetTitle(ip, ISYM)
                ' A title of "procedure" leaves TxtTitle as it was.
                If LCase(MtchPtn) <> "procedure" Then
                    TxtTitle = MtchPtn
                End If
                '---
            Else
                '---
                TxtTitle = ""
                ip = 0
            End If
            '---
            If TxtTitle <> "" _
                AndAlso ProgramNameQ = False _
                AndAlso FunctionNameQ1 = False _
                AndAlso FunctionNameQ2 = False _
                AndAlso ContainsQ = False _
                AndAlso SubModuleContainsQ = False _
                AndAlso EndModeQ = False Then
                '---
                FunctionName = TxtTitle
                ' The branches are tested in order and the first match wins. This one opens a
                ' top-level unit and keeps its title for renaming contained procedures.
                ProgramNameQ = True
                '---
            ElseIf (MatchQx("<<<end_subroutine_StmtQ>>>", ip, ISYM) _
                OrElse MatchQx("<<<end_function_StmtQ>>>", ip, ISYM) _
                OrElse MatchQx("<<<end_program_StmtQ>>>", ip, ISYM) _
                OrElse MatchQx("<<<end_module_StmtQ>>>", ip, ISYM) _
                OrElse MatchQx("<<<end_block_StmtQ>>>", ip, ISYM)) _
                AndAlso ProgramNameQ = True _
                AndAlso FunctionNameQ1 = False _
                AndAlso FunctionNameQ2 = False _
                AndAlso ContainsQ = False _
                AndAlso SubModuleContainsQ = False _
                AndAlso EndModeQ = False Then
                '---
                fs = New FileStream(filename, FileMode.Create, FileAccess.Write, FileShare.None)
                sw = New StreamWriter(fs)
                For k = istart To iT
                    sw.WriteLine(form1.InTxt(k))
                Next k
                sw.Close()
                fs.Close()
                '---
                istart = iT + 1
                idx = idx + 1
                filename = form1.DR + "\tmp" + Right(Str$(idx), Len(Str(idx)) - 1)
                ProgramNameQ = False
                '
                ' make a file for program only
                ' and assign a new file name
                '---
            ElseIf ip >= 1 _
                AndAlso LCase(ISYM(1)) = "contains" _
                AndAlso ProgramNameQ <> False _
                AndAlso FunctionNameQ1 = False _
                AndAlso FunctionNameQ2 = False _
                AndAlso ContainsQ = False _
                AndAlso SubModuleContainsQ = False Then
                '---
                fs = New FileStream(filename, FileMode.Create, FileAccess.Write, FileShare.None)
                sw = New StreamWriter(fs)
                For k = istart To iT - 1
                    sw.WriteLine(form1.InTxt(k))
                Next k
                sw.WriteLine("       end")
                sw.Close()
                fs.Close()
                '---
                istart = iT + 1 ' start a new segment
                idx = idx + 1
                filename = form1.DR + "\tmp" + Right(Str$(idx), Len(Str(idx)) - 1)
                '-----------------------------------
                ContainsQ = True
                '
            ElseIf TxtTitle <> "" _
                    AndAlso ProgramNameQ <> False _
                    AndAlso FunctionNameQ1 = False _
                    AndAlso FunctionNameQ2 = False _
                    AndAlso ContainsQ <> False _
                    AndAlso SubModuleContainsQ = False _
                    AndAlso EndModeQ = False Then
                '-----------------------------------
                If FunctionName = "" Then
                    FunctionName = "main"
                End If
                '---find the index where function(or subroutine) name
                '   was declared

                position = InStr(form1.InTxt(iT), "function")
                ' If neither keyword is found, InStr returns 0 and position ends up at 9, so the
                ' first nine characters are kept as they are.
                If position > 0 Then
                    position = position + 7
                    part2 = Right(form1.InTxt(iT), Len(form1.InTxt(iT)) - position)
                Else
                    position = InStr(form1.InTxt(iT), "subroutine")
                    position = position + 9
                    part2 = Right(form1.InTxt(iT), Len(form1.InTxt(iT)) - position)
                End If
                '---
                FunctionName1 = FunctionName + "~" + TxtTitle
                Call RepStrg(part2, TxtTitle, FunctionName1, temp)
                form1.InTxt(iT) = Left(form1.InTxt(iT), position) + temp
                '-----------------------------------

                FunctionNameQ1 = True
                '-----------------------------------

            ElseIf (MatchQx("<<<end_subroutine_StmtQ>>>", ip, ISYM) _
                OrElse MatchQx("<<<end_function_StmtQ>>>", ip, ISYM) _
                OrElse MatchQx("<<<end_program_StmtQ>>>", ip, ISYM)) _
                AndAlso ProgramNameQ = True _
                AndAlso FunctionNameQ1 <> False _
                AndAlso FunctionNameQ2 = False _
                AndAlso ContainsQ <> False _
                AndAlso SubModuleContainsQ = False _
                AndAlso EndModeQ = False Then
                '---  
                fs = New FileStream(filename, FileMode.Create, FileAccess.Write, FileShare.None)

                sw = New StreamWriter(fs)
                For k = istart To iT
                    sw.WriteLine(form1.InTxt(k))
                Next k
                sw.Close()
                fs.Close()
                '---
                istart = iT + 1
                idx = idx + 1
                filename = form1.DR + "\tmp" + Right(Str$(idx), Len(Str(idx)) - 1)
                FunctionNameQ1 = False
                '---
            ElseIf (MatchQx("<<<end_subroutine_StmtQ>>>", ip, ISYM) _
               OrElse MatchQx("<<<end_function_StmtQ>>>", ip, ISYM) _
               OrElse MatchQx("<<<end_module_StmtQ>>>", ip, ISYM) _
               OrElse MatchQx("<<<end_program_StmtQ>>>", ip, ISYM)) _
                AndAlso ProgramNameQ = True _
                AndAlso FunctionNameQ1 = False _
                AndAlso FunctionNameQ2 = False _
                AndAlso ContainsQ <> False _
                AndAlso SubModuleContainsQ = False _
                AndAlso EndModeQ = False Then
                '---
                istart = iT + 1
                ProgramNameQ = False
                ContainsQ = False
                FunctionName = "main"
                '---
            ElseIf ip >= 1 _
                AndAlso LCase(ISYM(1)) = "contains" _
                AndAlso ProgramNameQ <> False _
                AndAlso FunctionNameQ1 <> False _
                AndAlso FunctionNameQ2 = False _
                AndAlso ContainsQ <> False _
                AndAlso SubModuleContainsQ = False Then
                '-----------------------------------
                fs = New FileStream(filename, FileMode.Create, FileAccess.Write, FileShare.None)
                sw = New StreamWriter(fs)
                For k = istart To iT - 1
                    sw.WriteLine(form1.InTxt(k))
                Next k
                sw.WriteLine("       end")
                sw.Close()
                fs.Close()
                '---
                istart = iT + 1 ' start a new segment
                idx = idx + 1
                filename = form1.DR + "\tmp" + Right(Str$(idx), Len(Str(idx)) - 1)
                '
                SubModuleContainsQ = True
                '-----------------------------------
            ElseIf TxtTitle <> "" _
                AndAlso ProgramNameQ <> False _
                AndAlso FunctionNameQ1 <> False _
                AndAlso FunctionNameQ2 = False _
                AndAlso ContainsQ <> False _
                AndAlso SubModuleContainsQ <> False _
                AndAlso EndModeQ = False Then
                '---
                position = InStr(form1.InTxt(iT), "function")
                If position > 0 Then
                    position = position + 7
                    part2 = Right(form1.InTxt(iT), Len(form1.InTxt(iT)) - position)
                Else
                    position = InStr(form1.InTxt(iT), "subroutine")
                    position = position + 9
                    part2 = Right(form1.InTxt(iT), Len(form1.InTxt(iT)) - position)
                End If
                '---
                FunctionName2 = FunctionName1 + "~" + TxtTitle
                Call RepStrg(part2, TxtTitle, FunctionName2, temp)
                form1.InTxt(iT) = Left(form1.InTxt(iT), position) + temp

                FunctionNameQ2 = True
            ElseIf (MatchQx("<<<end_subroutine_StmtQ>>>", ip, ISYM) _
                OrElse MatchQx("<<<end_function_StmtQ>>>", ip, ISYM) _
                OrElse MatchQx("<<<end_program_StmtQ>>>", ip, ISYM)) _
                AndAlso ProgramNameQ = True _
                AndAlso FunctionNameQ1 <> False _
                AndAlso FunctionNameQ2 <> False _
                AndAlso ContainsQ <> False _
                AndAlso SubModuleContainsQ <> False _
                AndAlso EndModeQ = False Then
                '---
                fs = New FileStream(filename, FileMode.Create, FileAccess.Write, FileShare.None)
                sw = New StreamWriter(fs)

                For k = istart To iT
                    sw.WriteLine(form1.InTxt(k))
                Next k
                sw.Close()
                fs.Close()

                '---
                istart = iT + 1
                idx = idx + 1
                filename = form1.DR + "\tmp" + Right(Str$(idx), Len(Str(idx)) - 1)
                FunctionNameQ2 = False
                '---
            ElseIf (MatchQx("<<<end_subroutine_StmtQ>>>", ip, ISYM) _
               OrElse MatchQx("<<<end_function_StmtQ>>>", ip, ISYM) _
               OrElse MatchQx("<<<end_program_StmtQ>>>", ip, ISYM)) _
                AndAlso ProgramNameQ = True _
                AndAlso FunctionNameQ1 <> False _
                AndAlso FunctionNameQ2 = False _
                AndAlso ContainsQ <> False _
                AndAlso SubModuleContainsQ <> False _
                AndAlso EndModeQ = False Then
                '---
                istart = iT + 1
                FunctionNameQ1 = False
                SubModuleContainsQ = False
                '---
            ' This is the watcher code for EndMode = end interface
            '-----------------------------------------
            ElseIf FirstWord(LineTxt.ToLower) = "end" _
               AndAlso InStr(LineTxt.ToLower, "interface") > 0 Then
                EndModeQ = False
            ElseIf FirstWord(LineTxt.ToLower) = "interface" Then
                EndModeQ = True
            End If
        Next iT
        '---
        idx = idx - 1
        If idx = 0 Then
            idx = 1
            filename = form1.DR + "\tmp1"
            fs = New FileStream(filename, FileMode.Create, FileAccess.Write, FileShare.None)
            sw = New StreamWriter(fs)
            For k = 1 To form1.NTXT
                sw.WriteLine(form1.InTxt(k))
            Next k
            sw.Close()
            fs.Close()

        End If
        '---
    End Sub
    '=====================================================
    Public Function EndLineQ(ByVal TxtLine As String) As Boolean
        '=====================================================
        Dim n As Integer
        ' n is set to the 1-based position of "end" in the line. The word after it then decides:
        ' "if" or "select" means a block end, not a unit end. Example: "end if" gives temp "if"
        ' and returns False, while "end subroutine foo" returns True. "endif" matches none of the
        ' tests and returns False.
        Dim temp As String
        n = 0
        '---
        If TxtLine.ToLower = "end" Then
            EndLineQ = True
            Exit Function
        ElseIf Left(TxtLine.ToLower, 4) = "end " Then
            n = 1
        ElseIf InStr(TxtLine.ToLower, " end ") > 0 Then
            ' The +1 steps past the leading blank of " end ", so n points at the "e". Example: "10
            ' end do" gives n = 4, and temp becomes "do", which returns True.
            n = InStr(TxtLine.ToLower, " end ")
            n = n + 1
        ElseIf InStr(TxtLine.ToLower, " end") > 0 Then
            EndLineQ = True
            ' A " end" not followed by a blank, such as the tail of "10 end", returns True without
            ' checking the next word.
            GoTo SpecialCase
        End If
        '---
        If n > 0 Then
            ' Taking Len - n - 3 characters from the right drops everything up to and including
            ' "end".
            temp = Right(TxtLine, Len(TxtLine) - n - 3)
            RemoveLeadingBlank(temp)
            If Left(temp, 2).ToLower = "if" OrElse Left(temp, 6).ToLower = "select" Then
                EndLineQ = False

            Else
                EndLineQ = True
            End If
            '---
        Else
            EndLineQ = False
        End If
        '---
SpecialCase:
    End Function
    '===============================================================
    Sub Parse_Conditional( _
          ByVal n As Integer, ByVal x As String(), _
          ByRef n1 As Integer, ByRef x1 As String(), _
          ByRef n2 As Integer, ByRef x2 As String(), _
          ByRef n3 As Integer, ByRef x3 As String())
        '===============================================================
        Dim LineDepthArr(5000) As Integer
        Dim i, k1, k2 As Integer

        LineDepth(n, x, LineDepthArr)
        '---
        For i = 1 To n
            If x(i) = "?" Then
                ' If no depth-0 "?" exists, k1 stays 0 and the ":" search starts at token 1.
                If LineDepthArr(i) = 0 Then
                    k1 = i
                    Exit For
                End If
            End If
        Next i

        For i = k1 + 1 To n
            If x(i) = ":" Then
                If LineDepthArr(i) = 0 Then
                    k2 = i
                    Exit For
                End If
            End If
        Next i
        '---
        Call EXTRT(n, x, 1, k1 - 1, n1, x1)
        Call EXTRT(n, x, k1 + 1, k2 - 1, n2, x2)
        Call EXTRT(n, x, k2 + 1, n, n3, x3)
    End Sub
End Module
