''' <summary>
''' Turns raw MATLAB source lines into one statement per entry, each tagged with the source line it
''' came from. MATLAB_pre1 trims lines, joins "..." continuations, drops blank and divider lines and
''' checks single-quote counts. It then blanks separators inside quotes and joins everything with
''' Chr(174) markers, keeping a per-character array of source line numbers. ChopHead then cuts that
''' text into statements, using shift to keep the line-number array aligned. ProcessArray and
''' RemoveArrayBlank rewrite bracketed arrays through chgd, with StrgCoding marking quoted
''' characters. MAT_Split and MAT_Conditioning work separately on Form1.InTxt: MAT_Split writes one
''' file per function chunk and MAT_Conditioning expands tabs.
''' </summary>
Module MATLAB_Spec
    ''' <summary>
    ''' Reads x(1..nline) and leaves statements in y(1..Form1.mline), with Form1.seq holding each
    ''' statement's source line number; all arrays are used from index 1.
    ''' </summary>
    Sub MATLAB_pre1(ByVal nline As Integer, ByRef x() As String, ByRef y() As String, ByVal LogWtr As System.IO.StreamWriter)
        ' Fixed buffers: more than 20000 lines would index past tmp and itmp.
        Dim tmp(20000) As String
        Dim itmp(20000) As Integer
        Dim tmp0(1) As String
        Dim L() As Integer
        Dim B() As Integer
        ' Stays "main" when no line starts with "function"; head is only used in log and message
        ' text.
        Dim head As String = "main"
        Dim I, IK, J, K, L1, LEN1 As Integer
        Dim ch, s, stmp, yall As String
        Dim inQuote As Boolean
        Dim t, NL, NR, p1, p2 As Integer
        Dim QuoteCode() As Integer
        Dim QuoteAhead() As Integer
        For I = 1 To nline
            RepStrgAll(x(I), Chr(9), Chr(32) & Chr(32) & Chr(32) & Chr(32) & Chr(32) & Chr(32), stmp)
            x(I) = stmp
            RemoveTrailingBlank(x(I))
            RemoveLeadingBlank(x(I))
            ' Function name extraction: "function foo(a)" gives p1=0, p2=13, Mid(x,10,3)="foo";
            ' "function y = foo(a)" gives p1=12, p2=17, Mid(x,13,4)=" foo", trimmed to "foo". A
            ' "(" before "=" only shows a message and keeps the previous head.
            If Left(x(I), 8).ToLower = "function" Then
                p1 = InStr(x(I), "=") : p2 = InStr(x(I), "(")
                If p1 = 0 AndAlso p2 > 0 Then
                    head = Mid(x(I), 10, p2 - 10)
                    RemoveTrailingBlank(head) : RemoveLeadingBlank(head)
                ElseIf p2 > p1 AndAlso p1 > 0 Then
                    head = Mid(x(I), p1 + 1, p2 - p1 - 1)
                    RemoveTrailingBlank(head) : RemoveLeadingBlank(head)
                ElseIf p2 = 0 Then
                    If p1 > 0 Then head = Mid(x(I), p1 + 1) Else head = Mid(x(I), 10)
                    RemoveTrailingBlank(head) : RemoveLeadingBlank(head)
                Else
                    MsgBox("from Matlab spec.")
                End If
            End If
            ' Runs before the continuation test so that "..." placed after an unquoted % is
            ' blanked and the comment line is not joined to the next one.
            ThreeDotProc(x(I))
            tmp(I) = x(I)
            ' itmp keeps the original line number of each surviving line through the compaction
            ' below.
            itmp(I) = I
            ' CommentStrgQ takes an index and an array, so the line is wrapped in the one-element
            ' tmp0.
            tmp0(1) = x(I)
            K = 0
            If DividerQ(x(I)) OrElse EmptyQ(x(I)) Then
                tmp(I) = ""
            ElseIf CommentStrgQ(1, tmp0) Then
            ElseIf Right(x(I), 3) = "..." Then
                ' Continuation: the "..." is dropped and following lines are appended until one
                ' neither ends in "..." nor is empty; empty lines in between are skipped but do
                ' not stop the join.
                tmp(I) = Left(x(I), Len(x(I)) - 3)
                Do
                    K = K + 1
                    If Not EmptyQ(x(I + K)) Then
                        If Right(x(I + K), 3) = "..." Then
                            s = Left(x(I + K), Len(x(I + K)) - 3)
                            tmp(I) = tmp(I) & s
                        Else
                            tmp(I) = tmp(I) & x(I + K)
                        End If
                    End If
                Loop While Right(x(I + K), 3) = "..." OrElse EmptyQ(x(I + K))
            End If
            ' Moving the For variable skips the absorbed lines; their tmp slots stay Nothing,
            ' which VB compares equal to "", so the compaction below drops them.
            If K >= 1 Then I = I + K
        Next I
        NL = I - 1
        K = 0
        Dim mylog As String
        For I = 1 To NL
            If tmp(I) <> "" Then
                K = K + 1
                y(K) = tmp(I) : Form1.seq(K) = itmp(I)
            End If
        Next I
        Form1.mline = K

        mylog = ""
        ' Lines with three or more quotes are only logged, by original line number; the odd-count
        ' check below is the one that stops the program.
        For I = 1 To Form1.mline
            t = CountOccurance(y(I), "'")
            If t >= 3 Then mylog = mylog & Str(Form1.seq(I))
        Next I
        If mylog <> "" Then
            LogWtr.WriteLine("  * The following lines in the module " & Qt(head) & " has more than two (2) single quotes (" & "'" & ").")
            LogWtr.WriteLine("    These lines MAY cause problems with OmegaChart")
            LogWtr.WriteLine("    Please make sure you are OK with these lines. ( please refer to the user manual, section ??? , for explanation )")
            LogWtr.WriteLine("")
            LogWtr.WriteLine("    " & mylog)
            LogWtr.WriteLine("")
            LogWtr.WriteLine("")
        End If

        NL = Form1.mline
        For I = 1 To NL
            tmp(I) = y(I) : itmp(I) = Form1.seq(I)
            NR = CountOccurance(tmp(I), "'")
            ' An odd count of at least 3 ends the whole application via End, while a lone quote
            ' passes.
            If NR >= 2 AndAlso OddQ(NR) Then
                mylog = "On the" & Cardinal(itmp(I)) & " line of module " & head & ", There are odd number of single quote (" & "'" & ")." & vbLf & _
                             vbLf & "program terminated !" & vbLf & vbLf & tmp(I)
                MsgBox(mylog)
                End
            End If
            ' Appends a Chr(174) marker after "else ", and ChopHead treats a depth-0 marker as a
            ' statement break. The four calls pass the text back and forth between y and tmp, so
            ' the final text is in tmp(I).
            RepStrgAll(tmp(I), "else ", "else" & Chr(174), y(I))
            RepStrgAll(y(I), ";   ,", ";,", tmp(I))
            RepStrgAll(tmp(I), ";  ,", ";,", y(I))
            RepStrgAll(y(I), "; ,", ";,", tmp(I))
        Next I
        ' For each line, records where each quoted span opens and closes, then blanks any %, ; or
        ' , inside a span so it cannot start a comment or split a statement. For example,
        ' "disp('a;b')" has quotes at 6 and 10, so the ";" at 8 becomes a space.
        For I = 1 To NL
            ' Up to 200 quoted spans per line.
            ReDim QuoteCode(200) : ReDim QuoteAhead(200)
            K = 0 : inQuote = False
            For J = 1 To Len(tmp(I))
                If Mid(tmp(I), J, 1) = "'" AndAlso inQuote = False Then
                    K = K + 1 : QuoteCode(K) = J : inQuote = True : ch = Mid(tmp(I), J, 1)
                ElseIf Mid(tmp(I), J, 1) = ch Then
                    ' ch holds "'" only while inside a quote, so only a quote inside a span can
                    ' close it.
                    If inQuote Then QuoteAhead(K) = J : inQuote = False : ch = ""
                End If
            Next J
            ' An unclosed final quote is dropped from the span list, so nothing after it is
            ' blanked.
            If inQuote Then K = K - 1
            For J = 1 To Len(tmp(I))
                If Mid(tmp(I), J, 1) = "%" OrElse Mid(tmp(I), J, 1) = ";" OrElse Mid(tmp(I), J, 1) = "," Then
                    If K > 0 Then
                        For L1 = 1 To K
                            If QuoteCode(L1) < J AndAlso J < QuoteAhead(L1) Then Mid(tmp(I), J, 1) = " "
                        Next L1
                    End If
                End If
            Next J
        Next
        'chopping off an array
        ReDim L(200000)
        ReDim B(10000)
        B(1) = Len(tmp(1)) : yall = tmp(1)
        For I = 2 To NL
            B(I) = Len(tmp(I))
            yall = yall & Chr(174) & tmp(I)
        Next I
        J = 0
        For I = 1 To NL
            LEN1 = J + 1
            For K = LEN1 To J + B(I) + 1
                L(K) = itmp(I)
            Next K
            J = J + B(I) + 1
        Next I
        ' A marker right after "[" or before "]" becomes a space, so an array opened or closed at
        ' a line break is not cut there; markers deeper inside brackets are left for ProcessArray
        ' to turn into ";". tmp(0) is scratch space.
        RepStrgAll(yall, "[" & Chr(174), "[ ", tmp(0))
        RepStrgAll(tmp(0), Chr(174) & "]", " ]", yall)
        I = 0
        ' Each ChopHead call removes one leading statement from yall and returns its source line
        ' in IK. The loop always produces at least one entry.
        Do
            ChopHead(yall, L, stmp, IK)
            I = I + 1 : y(I) = stmp : Form1.seq(I) = IK
        Loop While yall <> ""
        Form1.mline = I
        ' Lines starting with % are kept as ProcessArray left them; all others also go through
        ' RemoveArrayBlank.
        For I = 1 To Form1.mline
            ProcessArray(y(I), tmp(0))
            If Left(tmp(0), 1) = "%" Then
                y(I) = tmp(0)
            Else
                RemoveArrayBlank(tmp(0), y(I))
            End If
        Next I
    End Sub

    ''' <summary>
    ''' Finds the first unquoted "[" (K2) and the first later "]" with StrgDepth depth 0 (LEN2),
    ''' rewrites that bracket through chgd, then recurses on the text after LEN2.
    ''' </summary>
    Sub RemoveArrayBlank(ByVal x As String, ByRef y As String)
        RemoveTrailingBlank(x)
        Dim K, LEN2 As Integer
        Dim k1, K2 As Integer
        Dim s, s1, s2, stmp1, stmp2 As String
        Dim code(5000) As Byte
        StrgCoding(x, code)
        Dim DEPTH(5000) As Integer : StrgDepth(x, DEPTH)
        For k1 = 1 To Len(x)
            If Mid(x, k1, 1) = "[" AndAlso code(k1) = 0 Then K2 = k1 : Exit For
        Next k1
        ' After a lone quote StrgCoding marks every later character 1, so requiring code 0 here
        ' would find no "]"; the quote test is dropped in that case.
        If CountOccurance(x, "'") = 1 Then
            For k1 = K2 + 1 To Len(x)
                If Mid(x, k1, 1) = "]" AndAlso DEPTH(k1) = 0 Then LEN2 = k1 : Exit For
            Next k1
        Else
            For k1 = K2 + 1 To Len(x)
                If Mid(x, k1, 1) = "]" AndAlso DEPTH(k1) = 0 AndAlso code(k1) = 0 Then LEN2 = k1 : Exit For
            Next k1
        End If

        ' With no unquoted "[", the text is returned unchanged.
        If K2 = 0 Then
            y = x
        Else
            For k1 = 1 To Len(x)
                ' Quoted spaces are parked as Chr(174) so chgd cannot turn them into commas; the
                ' loop at the end restores them.
                If Mid(x, k1, 1) = " " AndAlso code(k1) = 1 Then Mid(x, k1, 1) = Chr(174)
            Next k1
            If Len(x) = LEN2 Then
                s1 = x : s2 = ""
            Else
                s1 = Left(x, LEN2) : s2 = Right(x, Len(x) - LEN2)
            End If
            ' s runs from "[" to its "]", and only that part of s1 is replaced.
            s = Mid(x, K2, LEN2 - K2 + 1)
            RepStrg(s1, s, chgd(s), stmp1)
            If s2 <> "" Then
                RemoveArrayBlank(s2, stmp2)
                y = stmp1 & stmp2
            Else
                y = stmp1
            End If
            For K = 1 To Len(y)
                If Mid(y, K, 1) = Chr(174) Then Mid(y, K, 1) = Chr(32)
            Next K
        End If
    End Sub

    Function chgd(ByVal x As String) As String
        Dim tmp As String
        ' Collapses blank runs in stages, from ten spaces down to two, and strips blanks around
        ' "," and ";". Single blanks then become commas: "[1  2 ,3]" becomes "[1 2,3]" and then
        ' "[1,2,3]".
        RepStrgAll(x, Chr(32) & Chr(32) & Chr(32) & Chr(32) & Chr(32) & Chr(32) & Chr(32) & Chr(32) & Chr(32) & Chr(32), Chr(32), tmp) : x = tmp
        RepStrgAll(x, Chr(32) & Chr(32) & Chr(32) & Chr(32) & Chr(32) & Chr(32), Chr(32), tmp) : x = tmp
        RepStrgAll(x, Chr(32) & Chr(32) & Chr(32) & Chr(32) & Chr(32), Chr(32), tmp) : x = tmp
        RepStrgAll(x, Chr(32) & Chr(32) & Chr(32) & Chr(32), Chr(32), tmp) : x = tmp
        RepStrgAll(x, Chr(32) & Chr(32) & Chr(32), Chr(32), tmp) : x = tmp
        RepStrgAll(x, Chr(32) & Chr(32), Chr(32), tmp) : x = tmp
        RepStrgAll(x, Chr(32) & ",", ",", tmp) : x = tmp
        RepStrgAll(x, "," & Chr(32), ",", tmp) : x = tmp
        RepStrgAll(x, Chr(32) & ";", ";", tmp) : x = tmp
        RepStrgAll(x, ";" & Chr(32), ";", tmp) : x = tmp

        ' Blanks around these operators are removed first, so "[1 + 2]" becomes "[1+2]" instead of
        ' "[1,+,2]".
        For Each op As String In New String() {"+", "-", "*", "/", "^", ".*", "./", ".^"}
            RepStrgAll(x, Chr(32) & op & Chr(32), op, tmp) : x = tmp
        Next op
        RepStrgAll(x, Chr(32), ",", tmp) : x = tmp
        ' Clears the stray commas that the blank-to-comma step leaves next to ";" and the
        ' brackets.
        RepStrgAll(x, ",;", ";", tmp) : x = tmp
        RepStrgAll(x, ";,", ";", tmp) : x = tmp
        RepStrgAll(x, "[,", "[", tmp) : x = tmp
        RepStrgAll(x, ",]", "]", tmp) : x = tmp
        Return tmp
    End Function

    ''' <summary>
    ''' Keeps a bracket depth, ignoring quotes, and turns every Chr(174) marker at depth 1 or more
    ''' into ";", so a line break inside an array becomes a row separator.
    ''' </summary>
    Sub ProcessArray(ByVal x As String, ByRef y As String)
        y = x
        Dim I, npar As Integer
        npar = 0
        For I = 1 To Len(x)
            If Mid(x, I, 1) = "[" Then
                npar = npar + 1
            ElseIf Mid(x, I, 1) = "]" Then
                npar = npar - 1
            ElseIf npar > 0 AndAlso Mid(x, I, 1) = Chr(174) Then
                Mid(y, I, 1) = ";"
            End If
        Next I
    End Sub

    ''' <summary>
    ''' Writes Form1.InTxt into files Form1.DR\tmp1, tmp2, …, cutting before each "function" line
    ''' after the first; ICNT returns the number of files.
    ''' </summary>
    Sub MAT_Split(ByRef ICNT As Integer)
        ICNT = 0 : Dim qt As Boolean = False
        Dim k, j, Start, Edd As Integer
        Dim x As String
        Dim fs As System.IO.FileStream
        Dim s As System.IO.StreamWriter
        'mark all function
        Start = 1
        For k = 1 To Form1.NTXT
            RemoveLeadingBlank(Form1.InTxt(k))
            If Left(Form1.InTxt(k), 8).ToLower = "function" Then
                If qt = False Then
                    qt = True
                Else
                    Edd = k - 1 'EDD is not the entire last function, but a chunk before the 'new function !
                    ICNT = ICNT + 1
                    ' Str adds a leading space for positive numbers, so Str(3)=" 3" is trimmed to
                    ' give "tmp3".
                    x = Form1.DR & "\tmp" & Str(ICNT).TrimStart(" "c)
                    fs = New System.IO.FileStream(x, IO.FileMode.Create, IO.FileAccess.Write, IO.FileShare.None)
                    s = New IO.StreamWriter(fs)
                    For j = Start To Edd
                        s.WriteLine(Form1.InTxt(j))
                    Next j
                    s.Close() : fs.Close()
                    ' The next chunk starts at the function line that closed this one.
                    Start = k
                End If
            ElseIf k = Form1.NTXT Then
                Edd = k
                ICNT = ICNT + 1
                x = Form1.DR & "\tmp" & Str(ICNT).TrimStart(" "c)
                fs = New System.IO.FileStream(x, IO.FileMode.Create, IO.FileAccess.Write, IO.FileShare.None)
                s = New IO.StreamWriter(fs)
                For j = Start To Edd
                    s.WriteLine(Form1.InTxt(j))
                Next j
                s.Close() : fs.Close()
            End If
        Next k
        ' Fallback when no chunk was written: the whole text goes to tmp1.
        If ICNT = 0 Then
            ICNT = 1
            x = Form1.DR & "\tmp1"
            fs = New System.IO.FileStream(x, IO.FileMode.Create, IO.FileAccess.Write, IO.FileShare.None)
            s = New IO.StreamWriter(fs)
            For k = 1 To Form1.NTXT
                s.WriteLine(Form1.InTxt(k))
            Next k
            s.Close() : fs.Close()
        End If
    End Sub
    ''' <summary>
    ''' HEAD receives the leading statement of x and k its source line, taken from itmp(1); x keeps
    ''' the remainder. itmp is shifted so itmp(1) always matches x's first character. For example,
    ''' "a=1;®b=2" yields HEAD "a=1;" and x "b=2", with a shift of 5.
    ''' </summary>
    Sub ChopHead(ByRef x As String, ByRef itmp() As Integer, ByRef HEAD As String, ByRef k As Integer)
        'fdsaf(2 : end   ,5)     % comment part
        'x(i(5,2) :  cbac(dfd))  % comment part
        Dim I, J, KL, NLEN, NPAR As Integer
        Dim s As String
        NLEN = Len(x)
        Dim xtmp As String = x
        RemoveLeadingBlank(x)
        ' Shifts by the number of blanks removed; NLEN still holds the longer length, so all live
        ' entries move.
        shift(NLEN, itmp, Len(xtmp) - Len(x))
        ' Up to two leading markers, each with its blanks, are dropped before scanning.
        If Left(x, 1) = Chr(174) Then
            NLEN = Len(x)
            s = Right(x, NLEN - 1)
            x = s
            shift(NLEN, itmp, 1)
        End If
        xtmp = x
        RemoveLeadingBlank(x)
        shift(NLEN, itmp, Len(xtmp) - Len(x))
        If Left(x, 1) = Chr(174) Then
            NLEN = Len(x)
            s = Right(x, NLEN - 1)
            x = s
            shift(NLEN, itmp, 1)
        End If
        RemoveTrailingBlank(x)
        NLEN = Len(x) : NPAR = 0
        For I = 1 To NLEN
            ' At the last character the rest of x becomes HEAD if brackets balance; otherwise a
            ' message is shown and execution hits Stop.
            If I = NLEN Then
                If Mid(x, I, 1) = "[" Then
                    MsgBox("Error (1) !") : Stop
                ElseIf Mid(x, I, 1) = "]" OrElse Mid(x, I, 1) = ")" OrElse Mid(x, I, 1) = "}" Then
                    NPAR = NPAR - 1
                    If NPAR = 0 Then HEAD = x : k = itmp(1) : x = "" : Exit For
                    MsgBox("Error (2) !") : Stop
                Else
                    If NPAR = 0 Then HEAD = x : k = itmp(1) : x = "" : Exit For
                    MsgBox("LVL=" & Str(NPAR)) : MsgBox("Error (3) !") : Stop
                End If
            ElseIf I = 1 AndAlso Mid(x, I, 1) = "%" Then
                ' A line starting with % becomes a comment HEAD up to the next marker.
                For J = 2 To NLEN
                    If J = NLEN Then
                        HEAD = x : k = itmp(1) : x = "" : Exit Sub
                    ElseIf Mid(x, J, 1) = Chr(174) Then
                        HEAD = Left(x, J - 1) : k = itmp(1) : x = Right(x, NLEN - J)
                        shift(NLEN, itmp, Len(HEAD) + 1)
                        Exit Sub
                    End If
                Next J
            ElseIf Mid(x, I, 1) = "%" Then
                For J = I + 1 To NLEN
                    If J = NLEN Then
                        ' A comment running to the end is returned first and x keeps the code
                        ' before it; that code's itmp positions are unchanged.
                        HEAD = Right(x, NLEN - I + 1) : k = itmp(I) : x = Left(x, I - 1) : Exit Sub
                    ElseIf Mid(x, J, 1) = Chr(174) Then
                        ' When CommentAfter is False, the comment (from % to the marker) is
                        ' returned now with its own line itmp(I), and the code before it stays in
                        ' x to follow.
                        If Form1.CommentAfter = False Then
                            HEAD = Mid(x, I, J - I) : k = itmp(I) : s = Left(x, I - 1) & Right(x, NLEN - J + 1) : x = s
                            ' Closes the gap left by the removed comment, so itmp again matches x
                            ' position by position.
                            For KL = J To NLEN
                                itmp(KL - J + I) = itmp(KL)
                            Next KL
                            Exit Sub
                        Else
                            ' When CommentAfter is True, the code before % is returned first and
                            ' the comment stays at the front of x.
                            HEAD = Left(x, I - 1) : k = itmp(1) : x = Right(x, NLEN - I + 1) : shift(NLEN, itmp, Len(HEAD))
                            Exit Sub
                        End If
                    End If
                Next J
            ElseIf Mid(x, I, 1) = "[" OrElse Mid(x, I, 1) = "(" OrElse Mid(x, I, 1) = "{" Then
                NPAR = NPAR + 1
            ElseIf Mid(x, I, 1) = "]" OrElse Mid(x, I, 1) = ")" OrElse Mid(x, I, 1) = "}" Then
                NPAR = NPAR - 1
            ElseIf Mid(x, I, 2) = ";" & Chr(174) OrElse Mid(x, I, 2) = "," & Chr(174) Then
                If NPAR = 0 Then
                    ' ";" or "," followed by a marker consumes both characters, hence the shift of
                    ' Len(HEAD)+1; inside brackets the marker becomes a blank and the statement
                    ' continues.
                    HEAD = Left(x, I) : x = Right(x, NLEN - I - 1) : k = itmp(1) : shift(NLEN, itmp, Len(HEAD) + 1) : Exit For
                Else
                    Mid(x, I + 1, 1) = Chr(32)
                End If
            ElseIf Mid(x, I, 2) = ";," Then
                ' The ";," form produced by MATLAB_pre1 ends the statement too, dropping the
                ' comma.
                If NPAR = 0 Then
                    HEAD = Left(x, I) : x = Right(x, NLEN - I - 1) : k = itmp(1) : shift(NLEN, itmp, Len(HEAD) + 1) : Exit For
                End If
            ElseIf NPAR = 0 AndAlso Mid(x, I, 1) = ";" Then
                ' A depth-0 ";" stays in HEAD.
                HEAD = Left(x, I) : x = Right(x, NLEN - I) : k = itmp(1) : shift(NLEN, itmp, Len(HEAD)) : Exit For
            ElseIf NPAR = 0 AndAlso Mid(x, I, 1) = Chr(174) Then
                ' A depth-0 marker ends the statement and is not kept in HEAD.
                HEAD = Left(x, I - 1) : x = Right(x, NLEN - I) : k = itmp(1) : shift(NLEN, itmp, Len(HEAD) + 1) : Exit For
            ElseIf NPAR = 0 AndAlso (Mid(x, I, 1) = "," OrElse Mid(x, I, 1) = ";") Then
                ' A depth-0 comma ends the statement but, unlike ";", is not kept in HEAD.
                HEAD = Left(x, I - 1) : x = Right(x, NLEN - I) : k = itmp(1) : shift(NLEN, itmp, Len(HEAD) + 1) : Exit For
            End If
        Next I
    End Sub

    ''' <summary>
    ''' Moves entries left by ishift, so x(1) takes x(ishift+1); the last ishift slots keep their
    ''' old values, and a zero or negative shift does nothing.
    ''' </summary>
    Sub shift(ByRef n As Integer, ByRef x() As Integer, ByVal ishift As Integer)
        Dim k As Integer
        If ishift > 0 Then
            For k = ishift + 1 To n
                x(k - ishift) = x(k)
            Next k
        End If
    End Sub

    ''' <summary>
    ''' Blanks a trailing "..." only when an unquoted % comes before it: "x = 1 % note..." loses its
    ''' dots, while "x = [1 ..." keeps them for joining.
    ''' </summary>
    Sub ThreeDotProc(ByRef x As String)
        If Right(x, 3) = "..." Then
            Dim J1, J2 As Integer
            Dim code(Len(x)) As Byte
            StrgCoding(x, code)
            J1 = 0
            For J2 = 1 To Len(x)
                If Mid(x, J2, 1) = "%" AndAlso code(J2) = 0 Then J1 = J2 : Exit For
            Next J2
            J2 = Len(x) - 2
            If J1 > 0 AndAlso J2 > J1 Then Mid(x, J2, 3) = "   "
        End If
    End Sub

    ''' <summary>
    ''' Expands tabs to six spaces in Form1.InTxt and turns lines that EmptyQ accepts into "".
    ''' </summary>
    Sub MAT_Conditioning()
        Dim I As Integer
        Dim tmp As String
        For I = 1 To Form1.NTXT
            RepStrgAll(Form1.InTxt(I), Chr(9), Chr(32) & Chr(32) & Chr(32) & Chr(32) & Chr(32) & Chr(32), tmp)
            If EmptyQ(tmp) Then tmp = ""
            Form1.InTxt(I) = tmp
        Next I
    End Sub

    ''' <summary>
    ''' Quote characters themselves get 0: "a'b c'd" codes as 0 0 1 1 1 0 0. After an unmatched
    ''' quote every later character gets 1.
    ''' </summary>
    Sub StrgCoding(ByVal x As String, ByRef code() As Byte)
        'inside ('s : 1
        'outside   : 0
        Dim J As Integer
        Dim qt As Boolean = False
        For J = 1 To Len(x)
            If qt = False Then
                If Mid(x, J, 1) = "'" Then
                    qt = True : code(J) = 0
                Else
                    code(J) = 0
                End If
            ElseIf qt Then
                If Mid(x, J, 1) = "'" Then
                    qt = False : code(J) = 0
                Else
                    code(J) = 1
                End If
            End If
        Next J
    End Sub
End Module
