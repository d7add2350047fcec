''' <summary>
''' Helper routines for a tool that analyses source code written in one of several languages, chosen
''' by Form1.ILANG (values 1 to 7 have handling here). Statements arrive as 1-based token arrays
''' with a count n. GetTitle, GetMate and PrintForm read the first tokens or all of them to get a
''' unit's name, a partner token or a display line cut to Form1.LenLimit. The remaining routines are
''' small string, file, number and geometry helpers. They share state through Form1: they read
''' ILANG, LenLimit, z, NItem, seq, mline, IBrowser and DR, and they write seq_rev and the Param
''' fields. Estimate reads run.log to predict how long an analysis will run and asks the user to
''' confirm.
''' </summary>
Module Module12

    ''' <summary>
    ''' Cuts x at the first "!" and keeps the part before it, so "y = 1 ! note" becomes "y = 1 ".
    ''' When "!" is the first character (index 1) or is absent, x is left unchanged. A "!" inside a
    ''' quoted string also counts as the cut point.
    ''' </summary>
    Sub TrimOutInlineComment(ByRef x As String)
        Dim m, y As String
        Dim ndx1 As Integer
        m = x
        ndx1 = InStr(m, "!")
        If ndx1 >= 2 Then
            m = Left(x, ndx1 - 1)
        End If
        x = m
    End Sub

    ''' <summary>
    ''' Copies tokens 1..Form1.NItem(i) of row i of Form1.z into A(1..). A must already be
    ''' dimensioned at least that large, and slot 0 is not touched.
    ''' </summary>
    Sub Extract(ByVal i As Integer, ByRef A() As String)
        Dim j As Integer
        For j = 1 To Form1.NItem(i)

            A(j) = Form1.z(i, j)
        Next j
    End Sub

    ''' <summary>
    ''' Picks a token by position, skipping a leading statement label. For ILANG 1 to 4, a leading
    ''' integer label shifts the pick to x(3), a "name :" label shifts it to x(4), and otherwise
    ''' x(2) is taken. For ILANG 5 the pick is always x(3). For any other ILANG value the result is
    ''' never assigned, so the function returns Nothing.
    ''' </summary>
    Function GetMate(ByVal n As Integer, ByVal x() As String) As String
        If Form1.ILANG = 1 OrElse Form1.ILANG = 2 OrElse Form1.ILANG = 3 OrElse Form1.ILANG = 4 Then
            If IntegerQ(x(1)) Then
                GetMate = x(3)
            ElseIf VarQ(x(1)) AndAlso x(2) = ":" Then
                GetMate = x(4)
            Else
                GetMate = x(2)
            End If
        ElseIf Form1.ILANG = 5 Then
            GetMate = x(3)
        End If
    End Function

    ''' <summary>
    ''' Returns the name of the program unit whose header tokens are x(1..n). Each language finds
    ''' the name at a different token position, and some names are built by joining several tokens
    ''' with no spaces between them.
    ''' </summary>
    Function GetTitle(ByVal n As Integer, ByVal x() As String) As String
        Dim i, n1, n2, n3, j, k, m, ndx, ndx1 As Integer

        If Form1.ILANG = 1 OrElse Form1.ILANG = 2 Then
            ' find function name
            If x(1).ToLower = "program" OrElse x(1).ToLower = "subroutine" OrElse x(1).ToLower = "module" Then
                ' A result of 0 means there is no parenthesis, so n1 = n + 1 and the name runs to
                ' the last token. Example: "subroutine foo ( a )" gives "foo", and "program main"
                ' gives "main".
                n1 = NthOccurance(n, x, "(", 1)
                If n1 = 0 Then n1 = n + 1
                GetTitle = ""
                For j = 2 To n1 - 1
                    GetTitle = GetTitle & x(j)
                Next j
            ElseIf x(1).ToLower = "block" Then
                ' For a header starting with "block", the name is tokens 3..n, so "block data
                ' init" gives "init".
                GetTitle = ""
                For j = 3 To n
                    GetTitle = GetTitle & x(j)
                Next j
            Else
                ' Headers such as "real function f ( x )" put the name right after the "function"
                ' token.
                n2 = NthOccurance(n, x, "function", 1)
                If n2 > 0 Then
                    n1 = NthOccurance(n, x, "(", 1)
                    If n1 = 0 Then n1 = n + 1
                    ' A "(" that comes before "function", as in "real ( 8 ) function f ( x )",
                    ' belongs to the type. The second "(" is then used, so the name is still "f".
                    If n1 < n2 Then
                        n1 = NthOccurance(n, x, "(", 2)
                    End If
                    GetTitle = ""
                    For j = n2 + 1 To n1 - 1
                        GetTitle = GetTitle & x(j)
                    Next j
                Else
                    GetTitle = ""
                End If
            End If
        ElseIf Form1.ILANG = 3 Then                       ' vb
            ' InAry compares case-insensitively, so "Sub", "SUB" and "sub" all match. A "sub"
            ' token is searched for before "function". If neither appears, the unit is named
            ' "main".
            n3 = InAry(n, x, "sub")
            If n3 = 0 Then n3 = InAry(n, x, "function")
            If n3 = 0 Then
                GetTitle = "main"
            Else
                GetTitle = x(n3 + 1)
            End If
        ElseIf Form1.ILANG = 4 Then                       ' matlab
            ' Matlab headers with outputs, such as "function [ a ] = f ( x )", put the name after
            ' "=". Without an "=", the name is the second token.
            n1 = InAry(n, x, "=")
            If n1 > 0 Then
                GetTitle = x(n1 + 1)
            Else
                GetTitle = x(2)
            End If
        ElseIf Form1.ILANG = 5 Then                       ' java
            GetTitle = x(1)
        ElseIf Form1.ILANG = 6 Then                       ' tcl
            GetTitle = x(2)
        ElseIf Form1.ILANG = 7 Then
            ' For C the name is the token just before the first "(". This assumes the header
            ' contains a "(" at index 2 or later.
            n1 = NthOccurance(n, x, "(", 1)
            GetTitle = x(n1 - 1)
            ' A destructor written "Foo :: ~ Foo ( )" has "~" two tokens before "(", so the name
            ' becomes "~Foo".
            If x(n1 - 2) = "~" Then GetTitle = "~" & GetTitle
            ' Operator names are replaced by words so the name can be used where symbols are not
            ' wanted, for example "operator + (" gives "plus".
            If GetTitle = "+" Then
                GetTitle = "plus"
            ElseIf GetTitle = "-" Then
                GetTitle = "minus"
            ElseIf GetTitle = "*" Then
                GetTitle = "times"
            ElseIf GetTitle = "/" Then
                GetTitle = "devide"
            ElseIf GetTitle = "+=" Then
                GetTitle = "incr_plus"
            ElseIf GetTitle = "-=" Then
                GetTitle = "incr_minus"
            ElseIf GetTitle = "*=" Then
                GetTitle = "incr_times"
            ElseIf GetTitle = "/=" Then
                GetTitle = "incr_divide"
            End If
        ElseIf Form1.ILANG = 8 Then
            ' C#
            MsgBox("form1.ILANG = 8")
            Stop
        ElseIf Form1.ILANG = 9 Then
            ' jacascript
            MsgBox("form1.ILANG = 9")
            Stop
        ElseIf Form1.ILANG = 10 Then
            ' PHP
            MsgBox("form1.ILANG = 10")
            Stop
        ElseIf Form1.ILANG = 11 Then
            ' NASCII
            MsgBox("form1.ILANG = 11")
            Stop
        ElseIf Form1.ILANG = 12 Then
            ' Gauss
            MsgBox("form1.ILANG = 12")
            Stop
        ElseIf Form1.ILANG = 13 Then
            ' LINDO
            MsgBox("form1.ILANG = 13")
            Stop
        ElseIf Form1.ILANG = 14 Then
            ' Python
            MsgBox("form1.ILANG = 14")
            Stop
        End If
    End Function

    ''' <summary>
    ''' Builds a one-line display form of the statement tokens XLine(1..n), cut to Form1.LenLimit.
    ''' Comment lines pass through whole, and some Tcl forms are rebuilt. Everything else is joined
    ''' with single blanks and then compacted around operators. XLine is passed ByVal, but an array
    ''' still shares its elements, so changing XLine(1) below also changes the caller's element.
    ''' </summary>
    Function PrintForm(ByVal n As Integer, ByVal XLine() As String) As String
        Dim i, j As Integer
        Dim t As Integer
        Dim stmt_rhs, label_rhs As String
        Dim done As Boolean


        PrintForm = ""
        done = False
        ' A single token may be a whole comment line. In that case it is kept as one string, with
        ' "..." replacing the tail when it is longer than LenLimit. For example, with LenLimit 20
        ' a 30-character comment keeps 17 characters and adds "...".
        If n = 1 Then
            If Form1.ILANG = 1 OrElse Form1.ILANG = 2 Then                  ' free format
                If Len(XLine(1)) > Form1.LenLimit Then
                    PrintForm = Left(XLine(1), Form1.LenLimit - 3) & "..."
                Else
                    PrintForm = XLine(1)
                End If
                done = True
            ElseIf Form1.ILANG = 3 Then                               ' vb
                If FirstNoneSpace(XLine(1)) = "'" Then
                    ' The text before the comment mark is dropped. Example: "   ' hi" has length 7
                    ' and t = 4, so Right(..., 4) keeps "' hi".
                    t = InStr(XLine(1), "'")
                    XLine(1) = Right(XLine(1), Len(XLine(1)) - t + 1)

                    If Len(XLine(1)) > Form1.LenLimit Then
                        PrintForm = Left(XLine(1), Form1.LenLimit - 3) & "..."
                    Else
                        PrintForm = XLine(1)
                    End If
                    done = True
                End If
            ElseIf Form1.ILANG = 4 Then                               ' matlab
                If FirstNoneSpace(XLine(1)) = "%" Then
                    t = InStr(XLine(1), "%")
                    XLine(1) = Right(XLine(1), Len(XLine(1)) - t + 1)

                    If Len(XLine(1)) > Form1.LenLimit Then
                        PrintForm = Left(XLine(1), Form1.LenLimit - 3) & "..."
                    Else
                        PrintForm = XLine(1)
                    End If
                    done = True
                End If

            ElseIf Form1.ILANG = 5 Then                               ' java or C++
                If Left(XLine(1), 2) = "$$" OrElse Left(XLine(1), 1) = "%" OrElse Left(XLine(1), 2) = "%%" Then
                    If Len(XLine(1)) > Form1.LenLimit Then
                        PrintForm = Left(XLine(1), Form1.LenLimit - 3) & "..."
                    Else
                        PrintForm = XLine(1)
                    End If
                    done = True
                End If
            ElseIf Form1.ILANG = 6 Then                               ' tcl
                If Left(XLine(1), 1) = "#" Then
                    If Len(XLine(1)) > Form1.LenLimit Then
                        PrintForm = Left(XLine(1), Form1.LenLimit - 3) & "..."
                    Else
                        PrintForm = XLine(1)
                    End If
                    done = True
                End If
            ElseIf Form1.ILANG = 7 Then                               ' C
                If Left(XLine(1), 2) = "/*" OrElse Left(XLine(1), 2) = "//" Then
                    If Len(XLine(1)) > Form1.LenLimit Then
                        PrintForm = Left(XLine(1), Form1.LenLimit - 3) & "..."
                    Else
                        PrintForm = XLine(1)
                    End If
                    done = True
                End If
            ElseIf Form1.ILANG = 8 Then
                ' C#
                MsgBox("form1.ILANG = 8")
                Stop
            ElseIf Form1.ILANG = 9 Then
                ' jacascript
                MsgBox("form1.ILANG = 9")
                Stop
            ElseIf Form1.ILANG = 10 Then
                ' PHP
                MsgBox("form1.ILANG = 10")
                Stop
            ElseIf Form1.ILANG = 11 Then
                ' NASCII
                MsgBox("form1.ILANG = 11")
                Stop
            ElseIf Form1.ILANG = 12 Then
                ' Gauss
                MsgBox("form1.ILANG = 12")
                Stop
            ElseIf Form1.ILANG = 13 Then
                ' LINDO
                MsgBox("form1.ILANG = 13")
                Stop
            ElseIf Form1.ILANG = 14 Then
                ' Python
                MsgBox("form1.ILANG = 14")
                Stop
            End If
        End If

        ' Each Tcl branch below returns at once and so skips the operator compaction at the end.
        ' Comment lines and the general join do go through that compaction.
        If Not done Then
            If Form1.ILANG = 6 AndAlso MatchQx("<<<assignment_StmtQ>>>", n, XLine) Then
                ' form an set or expr statement
                Dim rhs(200), lhs(200) As String
                Dim q, m As Integer
                ' TCL_Parse_Assign splits the statement into q left-hand tokens in lhs and m
                ' right-hand tokens in rhs. The arrays hold 200 slots, so that is the most either
                ' side can carry.
                Call TCL_Parse_Assign(n, XLine, q, lhs, m, rhs)

                PrintForm = XLine(1) & " "
                For i = 1 To q
                    ' Before each token is appended, the check leaves room for the three dots, and
                    ' the function stops with "..." once the next token would reach LenLimit - 3.
                    If Len(PrintForm) + Len(lhs(i)) >= Form1.LenLimit - 3 Then
                        PrintForm = PrintForm & "..."
                        Exit Function

                    End If
                    PrintForm = PrintForm & lhs(i) & " "
                Next i
                PrintForm = PrintForm & " "
                For i = 1 To m
                    If Len(PrintForm) + Len(rhs(i)) >= Form1.LenLimit - 3 Then
                        PrintForm = PrintForm & "..."
                        Exit Function
                    End If
                    PrintForm = PrintForm & rhs(i) & " "
                Next i
                Exit Function
            ElseIf Form1.ILANG = 6 AndAlso MatchQx("<<<DoU_StmtQ>>>", n, XLine) Then
                PrintForm = ""
                For i = 1 To n
                    PrintForm = PrintForm & XLine(i) & " "
                Next i
                Exit Function
            ElseIf Form1.ILANG = 6 AndAlso MatchQx("<<<FunctionWithNoParen>>>", n, XLine) Then
                PrintForm = ""
                For i = 1 To n
                    PrintForm = PrintForm & XLine(i) & " "
                Next i
                Exit Function
            ElseIf Form1.ILANG = 6 AndAlso n = 1 AndAlso XLine(1) = "}" Then
                PrintForm = "  " & XLine(1) & "  "
                Exit Function
            End If

            PrintForm = ""
            For i = 1 To n
                ' Example with LenLimit 20: after "call foo " (9 characters) a 12-character token
                ' gives 21, which is at least 17. The result ends as "call foo ..." and the loop
                ' stops.
                If Len(PrintForm) + Len(XLine(i)) >= Form1.LenLimit - 3 Then
                    PrintForm = PrintForm + "..."
                    Exit For
                End If
                PrintForm = PrintForm + XLine(i) + " "
            Next i
        End If

        ' Each step copies the current result into stmt_rhs and lets RepStrgAll write the replaced
        ' text back into PrintForm, so every step works on the previous step's output.
        stmt_rhs = PrintForm
        Call RepStrgAll(stmt_rhs, " = ", "=", PrintForm)
        stmt_rhs = PrintForm
        Call RepStrgAll(stmt_rhs, " += ", "+=", PrintForm)
        stmt_rhs = PrintForm
        Call RepStrgAll(stmt_rhs, " -= ", "-=", PrintForm)
        stmt_rhs = PrintForm
        Call RepStrgAll(stmt_rhs, " *= ", "*=", PrintForm)
        stmt_rhs = PrintForm
        Call RepStrgAll(stmt_rhs, " /= ", "/=", PrintForm)

        stmt_rhs = PrintForm
        ' Blanks around binary operators are removed, so "a + b" becomes "a+b". Because " = " is
        ' handled first, "x = a + b" ends as "x=a+b".
        Call RepStrgAll(stmt_rhs, " + ", "+", PrintForm)
        stmt_rhs = PrintForm
        Call RepStrgAll(stmt_rhs, " - ", "-", PrintForm)
        stmt_rhs = PrintForm
        Call RepStrgAll(stmt_rhs, " / ", "/", PrintForm)
        stmt_rhs = PrintForm
        Call RepStrgAll(stmt_rhs, " ! ", "!", PrintForm)
        stmt_rhs = PrintForm
        Call RepStrgAll(stmt_rhs, " : ", ":", PrintForm)
        stmt_rhs = PrintForm
        ' After " ! " is collapsed, a "!" still followed by a blank loses that blank too, so "a!
        ' b" becomes "a!b".
        Call RepStrgAll(stmt_rhs, "! ", "!", PrintForm)
        stmt_rhs = PrintForm
        Call RepStrgAll(stmt_rhs, " . ", ".", PrintForm)
        stmt_rhs = PrintForm
        Call RepStrgAll(stmt_rhs, " [ ", "[", PrintForm)
        stmt_rhs = PrintForm
        ' The two-blank form has to run before the one-blank form. Run the other way round, "x  ]
        ' " would become "x ]", whereas this order gives "x]".
        Call RepStrgAll(stmt_rhs, "  ] ", "]", PrintForm)
        stmt_rhs = PrintForm
        Call RepStrgAll(stmt_rhs, " ] ", "]", PrintForm)
        stmt_rhs = PrintForm
        ' These keep the left blank and drop the right one, so "a * b" becomes "a *b" and "f ( x"
        ' becomes "f (x".
        Call RepStrgAll(stmt_rhs, " * ", " *", PrintForm)
        stmt_rhs = PrintForm
        Call RepStrgAll(stmt_rhs, " ( ", " (", PrintForm)
        stmt_rhs = PrintForm
        Call RepStrgAll(stmt_rhs, " < ", " <", PrintForm)
        stmt_rhs = PrintForm
        ' These drop the left blank and keep the right one, so "x ) y" becomes "x) y" and "a , b"
        ' becomes "a, b".
        Call RepStrgAll(stmt_rhs, " ) ", ") ", PrintForm)
        stmt_rhs = PrintForm
        Call RepStrgAll(stmt_rhs, " > ", "> ", PrintForm)
        stmt_rhs = PrintForm
        Call RepStrgAll(stmt_rhs, " , ", ", ", PrintForm)


    End Function

    ''' <summary>
    ''' Builds the same kind of display line as PrintForm, with a different method for the general
    ''' case. Instead of joining tokens with blanks and compacting afterwards, it pads known
    ''' keywords with blanks and joins the tokens with nothing between them. Comment lines and the
    ''' Tcl forms return directly, without any later rewriting.
    ''' </summary>
    Function PrintForm_Backup(ByVal n As Integer, ByVal XLine() As String) As String
        Dim i, j As Integer
        Dim t As Integer
        Dim stmt_rhs, label_rhs As String


        PrintForm_Backup = ""
        If n = 1 Then
            If Form1.ILANG = 1 OrElse Form1.ILANG = 2 Then                  ' free format
                If Len(XLine(1)) > Form1.LenLimit Then
                    PrintForm_Backup = Left(XLine(1), Form1.LenLimit - 3) & "..."
                Else
                    PrintForm_Backup = XLine(1)
                End If
                Exit Function
            ElseIf Form1.ILANG = 3 Then                               ' vb
                If FirstNoneSpace(XLine(1)) = "'" Then
                    t = InStr(XLine(1), "'")
                    XLine(1) = Right(XLine(1), Len(XLine(1)) - t + 1)

                    If Len(XLine(1)) > Form1.LenLimit Then
                        PrintForm_Backup = Left(XLine(1), Form1.LenLimit - 3) & "..."
                    Else
                        PrintForm_Backup = XLine(1)
                    End If
                    Exit Function
                End If
            ElseIf Form1.ILANG = 4 Then                               ' matlab
                If FirstNoneSpace(XLine(1)) = "%" Then
                    t = InStr(XLine(1), "%")
                    XLine(1) = Right(XLine(1), Len(XLine(1)) - t + 1)

                    If Len(XLine(1)) > Form1.LenLimit Then
                        PrintForm_Backup = Left(XLine(1), Form1.LenLimit - 3) & "..."
                    Else
                        PrintForm_Backup = XLine(1)
                    End If
                    Exit Function
                End If
            ElseIf Form1.ILANG = 5 Then                               ' java or C++
                If Left(XLine(1), 2) = "$$" OrElse Left(XLine(1), 1) = "%" OrElse Left(XLine(1), 2) = "%%" Then
                    If Len(XLine(1)) > Form1.LenLimit Then
                        PrintForm_Backup = Left(XLine(1), Form1.LenLimit - 3) & "..."
                    Else
                        PrintForm_Backup = XLine(1)
                    End If
                    Exit Function
                End If
            ElseIf Form1.ILANG = 6 Then                               ' tcl
                If Left(XLine(1), 1) = "#" Then
                    If Len(XLine(1)) > Form1.LenLimit Then
                        PrintForm_Backup = Left(XLine(1), Form1.LenLimit - 3) & "..."
                    Else
                        PrintForm_Backup = XLine(1)
                    End If
                    Exit Function
                End If
            ElseIf Form1.ILANG = 7 Then                               ' C
                If Left(XLine(1), 2) = "/*" OrElse Left(XLine(1), 2) = "//" Then
                    If Len(XLine(1)) > Form1.LenLimit Then
                        PrintForm_Backup = Left(XLine(1), Form1.LenLimit - 3) & "..."
                    Else
                        PrintForm_Backup = XLine(1)
                    End If
                    Exit Function
                End If
            ElseIf Form1.ILANG = 8 Then
                ' C#
                MsgBox("form1.ILANG = 8")
                Stop
            ElseIf Form1.ILANG = 9 Then
                ' jacascript
                MsgBox("form1.ILANG = 9")
                Stop
            ElseIf Form1.ILANG = 10 Then
                ' PHP
                MsgBox("form1.ILANG = 10")
                Stop
            ElseIf Form1.ILANG = 11 Then
                ' NASCII
                MsgBox("form1.ILANG = 11")
                Stop
            ElseIf Form1.ILANG = 12 Then
                ' Gauss
                MsgBox("form1.ILANG = 12")
                Stop
            ElseIf Form1.ILANG = 13 Then
                ' LINDO
                MsgBox("form1.ILANG = 13")
                Stop
            ElseIf Form1.ILANG = 14 Then
                ' Python
                MsgBox("form1.ILANG = 14")
                Stop
            End If
        End If

        ' Unlike PrintForm, these branches fall through to the end of the function instead of
        ' exiting, which gives the same result because nothing runs after the If chain.
        If Form1.ILANG = 6 AndAlso MatchQx("<<<assignment_StmtQ>>>", n, XLine) Then
            ' form an set or expr statement
            Dim rhs(200), lhs(200) As String
            Dim q, m As Integer
            Call TCL_Parse_Assign(n, XLine, q, lhs, m, rhs)

            PrintForm_Backup = XLine(1) & " "
            For i = 1 To q
                If Len(PrintForm_Backup) + Len(lhs(i)) >= Form1.LenLimit - 3 Then
                    PrintForm_Backup = PrintForm_Backup & "..."
                    Exit Function
                End If
                PrintForm_Backup = PrintForm_Backup & lhs(i) & " "
            Next i
            PrintForm_Backup = PrintForm_Backup & " "
            For i = 1 To m
                If Len(PrintForm_Backup) + Len(rhs(i)) >= Form1.LenLimit - 3 Then
                    PrintForm_Backup = PrintForm_Backup & "..."
                    Exit Function
                End If
                PrintForm_Backup = PrintForm_Backup & rhs(i) & " "
            Next i
        ElseIf Form1.ILANG = 6 AndAlso MatchQx("<<<DoU_StmtQ>>>", n, XLine) Then
            PrintForm_Backup = ""
            For i = 1 To n
                PrintForm_Backup = PrintForm_Backup & XLine(i) & " "
            Next i
        ElseIf Form1.ILANG = 6 AndAlso MatchQx("<<<FunctionWithNoParen>>>", n, XLine) Then
            PrintForm_Backup = ""
            For i = 1 To n
                PrintForm_Backup = PrintForm_Backup & XLine(i) & " "
            Next i
        ElseIf Form1.ILANG = 6 AndAlso n = 1 AndAlso XLine(1) = "}" Then
            PrintForm_Backup = "  " & XLine(1) & "  "
        Else
            ' Each check compares the whole token. Once a token has been padded it no longer
            ' equals any later keyword in the same list, so a keyword gets its blanks once. The
            ' padding is written into XLine itself, which is shared with the caller.
            For i = 1 To n
                If Form1.ILANG = 1 OrElse Form1.ILANG = 2 Then       'form
                    If i = 1 AndAlso IntegerQ(XLine(i)) Then XLine(i) = XLine(i) & " "
                    If i = 1 AndAlso XLine(i).ToLower = "program" Then XLine(i) = XLine(i) & " "
                    If XLine(i).ToLower = "subroutine" Then XLine(i) = XLine(i) & " "
                    If XLine(i).ToLower = "function" Then XLine(i) = XLine(i) & " "
                    If XLine(i).ToLower = "implicit" Then XLine(i) = XLine(i) & " "
                    If XLine(i).ToLower = "real" Then XLine(i) = XLine(i) & " "
                    If XLine(i).ToLower = "realtype" Then XLine(i) = XLine(i) & " "
                    If XLine(i).ToLower = "integer" Then XLine(i) = XLine(i) & " "
                    If XLine(i).ToLower = "character" Then XLine(i) = XLine(i) & " "
                    If XLine(i).ToLower = "logical" Then XLine(i) = XLine(i) & " "
                    If XLine(i).ToLower = "complex" Then XLine(i) = XLine(i) & " "
                    If XLine(i).ToLower = "common" Then XLine(i) = XLine(i) & " "
                    If XLine(i).ToLower = "data" Then XLine(i) = XLine(i) & " "
                    If XLine(i).ToLower = "call" Then XLine(i) = XLine(i) & " "
                    If XLine(i).ToLower = "do" Then XLine(i) = XLine(i) & " "
                    If XLine(i).ToLower = "double" Then XLine(i) = XLine(i) & " "
                    If XLine(i).ToLower = "precision" Then XLine(i) = XLine(i) & " "
                    If XLine(i).ToLower = "goto" Then XLine(i) = XLine(i) & " "
                    If XLine(i).ToLower = "end" Then XLine(i) = XLine(i) & " "
                    If XLine(i).ToLower = "use" Then XLine(i) = XLine(i) & " "
                    If XLine(i).ToLower = "module" Then XLine(i) = XLine(i) & " "
                    If XLine(i).ToLower = "program" Then XLine(i) = XLine(i) & " "
                    If XLine(i).ToLower = "type" Then XLine(i) = XLine(i) & " "
                    If XLine(i).ToLower = "interface" Then XLine(i) = XLine(i) & " "
                    If XLine(i).ToLower = "select" Then XLine(i) = XLine(i) & " "
                    If XLine(i).ToLower = "case" Then XLine(i) = XLine(i) & " "
                    If XLine(i).ToLower = "exit" Then XLine(i) = XLine(i) & " "
                    If XLine(i).ToLower = "enddo" Then XLine(i) = XLine(i) & " "
                    If XLine(i).ToLower = "cycle" Then XLine(i) = XLine(i) & " "
                    If XLine(i).ToLower = "recursive" Then XLine(i) = XLine(i) & " "
                    If XLine(i).ToLower = "dimension" Then XLine(i) = XLine(i) & " "
                    If XLine(i).ToLower = "public" Then XLine(i) = XLine(i) & " "
                    If XLine(i).ToLower = "private" Then XLine(i) = XLine(i) & " "
                    If XLine(i).ToLower = "save" Then XLine(i) = XLine(i) & " "
                    If XLine(i).ToLower = "block" Then XLine(i) = XLine(i) & " "
                    If IntegerQ(XLine(i)) Then XLine(i) = XLine(i) & " "
                ElseIf Form1.ILANG = 3 Then                       ' VB
                    If i = 1 AndAlso IntegerQ(XLine(i)) Then XLine(i) = XLine(i) & " "
                    If XLine(i).ToLower = "sub" Then XLine(i) = XLine(i) & " "
                    If XLine(i).ToLower = "function" Then XLine(i) = XLine(i) & " "
                    If XLine(i).ToLower = "dim" Then XLine(i) = XLine(i) & " "
                    If XLine(i).ToLower = "redim" Then XLine(i) = XLine(i) & " "
                    If XLine(i).ToLower = "open" Then XLine(i) = XLine(i) & " "
                    If XLine(i).ToLower = "for" Then XLine(i) = XLine(i) & " "
                    If XLine(i).ToLower = "close" Then XLine(i) = XLine(i) & " "
                    If XLine(i).ToLower = "input" Then XLine(i) = XLine(i) & " "
                    If XLine(i).ToLower = "print" Then XLine(i) = XLine(i) & " "
                    If XLine(i).ToLower = "call" Then XLine(i) = XLine(i) & " "
                    If XLine(i).ToLower = "next" Then XLine(i) = XLine(i) & " "
                    If XLine(i).ToLower = "case" Then XLine(i) = XLine(i) & " "
                    If XLine(i).ToLower = "select" Then XLine(i) = XLine(i) & " "
                    If XLine(i).ToLower = "exit" Then XLine(i) = XLine(i) & " "
                    If XLine(i).ToLower = "do" Then XLine(i) = XLine(i) & " "
                    If XLine(i).ToLower = "until" Then XLine(i) = XLine(i) & " "
                    If XLine(i).ToLower = "while" Then XLine(i) = XLine(i) & " "
                    If XLine(i).ToLower = "set" Then XLine(i) = XLine(i) & " "
                    If XLine(i).ToLower = "on" Then XLine(i) = XLine(i) & " "
                    If XLine(i).ToLower = "with" Then XLine(i) = XLine(i) & " "
                    If XLine(i).ToLower = "private" Then XLine(i) = XLine(i) & " "
                    If XLine(i).ToLower = "public" Then XLine(i) = XLine(i) & " "
                    If XLine(i).ToLower = "loop" Then XLine(i) = XLine(i) & " "
                    If XLine(i).ToLower = "byval" Then XLine(i) = XLine(i) & " "
                    If XLine(i).ToLower = "byref" Then XLine(i) = XLine(i) & " "
                    If XLine(i).ToLower = "not" Then XLine(i) = XLine(i) & " "
                    If XLine(i).ToLower = "structure" Then XLine(i) = XLine(i) & " "
                    If XLine(i).ToLower = "shared" Then XLine(i) = XLine(i) & " "
                    If XLine(i).ToLower = "new" Then XLine(i) = XLine(i) & " "
                    If XLine(i).ToLower = "then" Then XLine(i) = XLine(i) & " "
                    If XLine(i).ToLower = "catch" Then XLine(i) = XLine(i) & " "
                    If XLine(i).ToLower = "exception" Then XLine(i) = XLine(i) & " "
                    If XLine(i).ToLower = "when" Then XLine(i) = XLine(i) & " "
                    If XLine(i).ToLower = "end" Then XLine(i) = XLine(i) & " "
                    If XLine(i).ToLower = "gosub" Then XLine(i) = XLine(i) & " "
                    If XLine(i).ToLower = "resume" Then XLine(i) = XLine(i) & " "
                    If XLine(i).ToLower = "const" Then XLine(i) = XLine(i) & " "
                    If XLine(i).ToLower = "protected" Then XLine(i) = XLine(i) & " "
                    If XLine(i).ToLower = "overrides" Then XLine(i) = XLine(i) & " "
                    If XLine(i).ToLower = "return" Then XLine(i) = XLine(i) & " "


                    ' These words are padded on both sides because they sit between operands, so
                    ' "For i = 1 To n" keeps blanks around "To" even though the tokens are joined
                    ' with nothing between them.
                    If XLine(i).ToLower = "goto" Then XLine(i) = " " & XLine(i) & " "
                    If XLine(i).ToLower = "to" Then XLine(i) = " " & XLine(i) & " "
                    If XLine(i).ToLower = "as" Then XLine(i) = " " & XLine(i) & " "
                    If XLine(i).ToLower = "and" Then XLine(i) = " " & XLine(i) & " "
                    If XLine(i).ToLower = "or" Then XLine(i) = " " & XLine(i) & " "
                    If XLine(i).ToLower = "&" Then XLine(i) = " " & XLine(i) & " "
                    If XLine(i).ToLower = "step" Then XLine(i) = " " & XLine(i) & " "

                ElseIf Form1.ILANG = 4 Then                       ' matlab
                    If XLine(i).ToLower = "for" Then XLine(i) = XLine(i) & " "
                    If XLine(i).ToLower = "while" Then XLine(i) = XLine(i) & " "
                    If XLine(i).ToLower = "function" Then XLine(i) = XLine(i) & " "
                    If XLine(i).ToLower = "switch" Then XLine(i) = XLine(i) & " "
                    If XLine(i).ToLower = "hold" Then XLine(i) = XLine(i) & " "
                    If XLine(i).ToLower = "clear" Then XLine(i) = XLine(i) & " "
                    If XLine(i).ToLower = "close" Then XLine(i) = XLine(i) & " "
                    If XLine(i).ToLower = "format" Then XLine(i) = XLine(i) & " "
                    If XLine(i).ToLower = "persistent" Then XLine(i) = XLine(i) & " "
                ElseIf Form1.ILANG = 5 Then                       ' java or C++
                    If XLine(i).ToLower = "'and'" Then XLine(i) = " " & XLine(i) & " "
                    If XLine(i).ToLower = "'or'" Then XLine(i) = " " & XLine(i) & " "
                    If XLine(i).ToLower = "'eq'" Then XLine(i) = " " & XLine(i) & " "

                ElseIf Form1.ILANG = 6 Then                       ' tcl
                    If XLine(i).ToLower = "set" Then XLine(i) = XLine(i) & " "
                    If XLine(i).ToLower = "expr" Then XLine(i) = XLine(i) & " "
                    If XLine(i).ToLower = "linsert" Then XLine(i) = XLine(i) & " "
                    If XLine(i).ToLower = "lreplace" Then XLine(i) = XLine(i) & " "
                    If XLine(i).ToLower = "lrange" Then XLine(i) = XLine(i) & " "
                    If XLine(i).ToLower = "lappend" Then XLine(i) = XLine(i) & " "
                    If XLine(i).ToLower = "lsearch" Then XLine(i) = XLine(i) & " "
                    If XLine(i).ToLower = "lsorted" Then XLine(i) = XLine(i) & " "
                    If XLine(i).ToLower = "split" Then XLine(i) = XLine(i) & " "
                    If XLine(i).ToLower = "join" Then XLine(i) = XLine(i) & " "
                    If XLine(i).ToLower = "]" Then XLine(i) = XLine(i) & " "
                    If XLine(i).ToLower = "upvar" Then XLine(i) = XLine(i) & " "
                    If XLine(i).ToLower = "uplevel" Then XLine(i) = XLine(i) & " "
                    If XLine(i).ToLower = "puts" Then XLine(i) = XLine(i) & " "
                    If XLine(i).ToLower = "switch" Then XLine(i) = XLine(i) & " "
                    If XLine(i).ToLower = "proc" Then XLine(i) = XLine(i) & " "
                    If XLine(i).ToLower = "return" Then XLine(i) = XLine(i) & " "
                    If XLine(i).ToLower = "-exact" Then XLine(i) = XLine(i) & " "
                    If XLine(i).ToLower = "-glob" Then XLine(i) = XLine(i) & " "
                    If XLine(i).ToLower = "-regexp" Then XLine(i) = XLine(i) & " "
                    If XLine(i).ToLower = "-nocase" Then XLine(i) = XLine(i) & " "
                    If XLine(i).ToLower = "-matchvar" Then XLine(i) = XLine(i) & " "
                    If XLine(i).ToLower = "-indexvar" Then XLine(i) = XLine(i) & " "

                    ' A Tcl "[" or "--" and any "$variable" get a blank in front so they do not
                    ' fuse with the preceding token.
                    If XLine(i).ToLower = "[" Then XLine(i) = " " & XLine(i)
                    If XLine(i).ToLower = "--" Then XLine(i) = " " & XLine(i)


                    If Left(XLine(i), 1) = "$" Then XLine(i) = " " & XLine(i)

                ElseIf Form1.ILANG = 7 Then
                    'C/C++
                    If XLine(i).ToLower = "int" Then XLine(i) = XLine(i) & " "
                    If XLine(i).ToLower = "char" Then XLine(i) = XLine(i) & " "
                    If XLine(i).ToLower = "float" Then XLine(i) = XLine(i) & " "
                    If XLine(i).ToLower = "double" Then XLine(i) = XLine(i) & " "
                    If XLine(i).ToLower = "complex" Then XLine(i) = XLine(i) & " "
                    If XLine(i).ToLower = "long" Then XLine(i) = XLine(i) & " "
                    If XLine(i).ToLower = "short" Then XLine(i) = XLine(i) & " "
                    If XLine(i).ToLower = "register" Then XLine(i) = XLine(i) & " "
                    If XLine(i).ToLower = "static" Then XLine(i) = XLine(i) & " "
                    If XLine(i).ToLower = "extern" Then XLine(i) = XLine(i) & " "
                    If XLine(i).ToLower = "const" Then XLine(i) = XLine(i) & " "
                    If XLine(i).ToLower = "enum" Then XLine(i) = XLine(i) & " "
                    If XLine(i).ToLower = "return" Then XLine(i) = XLine(i) & " "
                    If XLine(i).ToLower = "typedef" Then XLine(i) = XLine(i) & " "
                    If XLine(i).ToLower = "unsigned" Then XLine(i) = XLine(i) & " "
                    If XLine(i).ToLower = "struct" Then XLine(i) = XLine(i) & " "
                    If XLine(i).ToLower = "case" Then XLine(i) = XLine(i) & " "
                    If XLine(i).ToLower = "goto" Then XLine(i) = XLine(i) & " "
                    If XLine(i).ToLower = "void" Then XLine(i) = XLine(i) & " "
                    If XLine(i).ToLower = "time_t" Then XLine(i) = XLine(i) & " "
                    If XLine(i).ToLower = "winapi" Then XLine(i) = XLine(i) & " "
                    If XLine(i).ToLower = "using" Then XLine(i) = XLine(i) & " "
                    If XLine(i).ToLower = "namespace" Then XLine(i) = XLine(i) & " "
                    If XLine(i).ToLower = "bool" Then XLine(i) = XLine(i) & " "
                    If XLine(i).ToLower = "vector" Then XLine(i) = XLine(i) & " "
                    If XLine(i).ToLower = "string" Then XLine(i) = XLine(i) & " "
                    If XLine(i).ToLower = "ifstream" Then XLine(i) = XLine(i) & " "
                    If XLine(i).ToLower = "ofstream" Then XLine(i) = XLine(i) & " "
                    If XLine(i).ToLower = "inline" Then XLine(i) = XLine(i) & " "
                    If XLine(i).ToLower = "class" Then XLine(i) = XLine(i) & " "
                    If XLine(i).ToLower = "public" Then XLine(i) = XLine(i) & " "
                    If XLine(i).ToLower = "virtual" Then XLine(i) = XLine(i) & " "
                    If XLine(i).ToLower = "new" Then XLine(i) = XLine(i) & " "
                    If XLine(i).ToLower = "#include" Then XLine(i) = XLine(i) & " "
                    If XLine(i).ToLower = "#define" Then XLine(i) = XLine(i) & " "
                    If XLine(i).ToLower = "#ifndef" Then XLine(i) = XLine(i) & " "
                    If XLine(i).ToLower = "#ifdef" Then XLine(i) = XLine(i) & " "
                    If XLine(i).ToLower = "#undef" Then XLine(i) = XLine(i) & " "
                    If XLine(i).ToLower = "#else" Then XLine(i) = XLine(i) & " "
                ElseIf Form1.ILANG = 8 Then
                    ' C#
                    MsgBox("form1.ILANG = 8")
                    Stop
                ElseIf Form1.ILANG = 9 Then
                    ' jacascript
                    MsgBox("form1.ILANG = 9")
                    Stop
                ElseIf Form1.ILANG = 10 Then
                    ' PHP
                    MsgBox("form1.ILANG = 10")
                    Stop
                ElseIf Form1.ILANG = 11 Then
                    ' NASCII
                    MsgBox("form1.ILANG = 11")
                    Stop
                ElseIf Form1.ILANG = 12 Then
                    ' Gauss
                    MsgBox("form1.ILANG = 12")
                    Stop
                ElseIf Form1.ILANG = 13 Then
                    ' LINDO
                    MsgBox("form1.ILANG = 13")
                    Stop
                ElseIf Form1.ILANG = 14 Then
                    ' Python
                    MsgBox("form1.ILANG = 14")
                    Stop
                End If

                ' This uses the same cut-off rule as PrintForm: "..." is appended once the next
                ' token would reach LenLimit - 3.
                If Len(PrintForm_Backup) + Len(XLine(i)) >= Form1.LenLimit - 3 Then
                    PrintForm_Backup = PrintForm_Backup + "..."
                    Exit Function
                End If
                PrintForm_Backup = PrintForm_Backup + XLine(i)
            Next i
        End If
    End Function

    ''' <summary>
    ''' Returns the smaller of x and y. On a tie it returns x, and maxi returns y, which is the same
    ''' value.
    ''' </summary>
    Function mini(ByVal x As Single, ByVal y As Single) As Single
        If x <= y Then
            mini = x
        Else
            mini = y
        End If
    End Function
    Function maxi(ByVal x As Single, ByVal y As Single) As Single
        If x <= y Then
            maxi = y
        Else
            maxi = x
        End If
    End Function

    ''' <summary>
    ''' Because both ends are sorted with mini and maxi, the order of the endpoints does not matter,
    ''' and touching ends count as inside. Example: [2,5] against [6,1] gives 2 &gt;= 1 and 5 &lt;=
    ''' 6, so the result is 1.
    ''' </summary>
    Function Belongs(ByVal xa As Single, ByVal xb As Single, ByVal xc As Single, ByVal xd As Single) As Integer
        'Return 1, if [xa,xb] in [xc,xd]
        'else returns 0

        If mini(xa, xb) >= mini(xc, xd) AndAlso maxi(xa, xb) <= maxi(xc, xd) Then
            Belongs = 1
        Else
            Belongs = 0
        End If
    End Function

    ''' <summary>
    ''' Maps n onto a cycle of seven color codes by n Mod 7, so 0 and 7 both give 2. VB's Mod keeps
    ''' the sign of n, so a negative n matches no branch and the result is 0.
    ''' </summary>
    Function LColor(ByVal n As Integer) As Integer
        Dim m As Integer
        m = n Mod 7
        If m = 0 Then
            LColor = 2
        ElseIf m = 1 Then
            LColor = 29
        ElseIf m = 2 Then
            LColor = 5
        ElseIf m = 3 Then
            LColor = 3
        ElseIf m = 4 Then
            LColor = 4
        ElseIf m = 5 Then
            LColor = 27
        ElseIf m = 6 Then
            LColor = 28
        End If
    End Function

    ''' <summary>
    ''' Pads x with blanks up to length n. A string that is already n characters or longer is
    ''' returned as is, not cut.
    ''' </summary>
    Function AddTrailingBlank(ByVal x As String, ByVal n As Integer) As String
        If Len(x) < n Then
            AddTrailingBlank = x & Space(n - Len(x))
        Else
            AddTrailingBlank = x
        End If
    End Function

    ''' <summary>
    ''' Fills Form1's Param1 to Param16 with fixed numbers and message fragments that other code
    ''' reads.
    ''' </summary>
    Sub VTL()
        Form1.Param1 = 300
        Form1.Param2 = "Invalid Ke" & "y file, Exiting !!!"
        Form1.Param3 = "This is demo version !!!" & Chr(13) & Chr(10) & "Ther" & "efore, Only the first three modules" & Chr(13) & Chr(10) & "(program, subroutine, function) are analysed"
        Form1.Param4 = "aa"
        Form1.Param5 = 1
        Form1.Param6 = "This is demo version" & Chr(10) & "therefore, module longer than" & Chr(10) & "150 lines is not analyzed"
        Form1.Param7 = 2
        Form1.Param8 = 20
        Form1.Param9 = 0
        Form1.Param10 = "ase chop the file into several smaller pi"
        Form1.Param11 = 6
        Form1.Param12 = 0
        Form1.Param13 = 0
        Form1.Param14 = "uld not exceed 10000 lines, "
        Form1.Param15 = "uld not exceed 450 lines, "
        Form1.Param16 = "uld not exceed 20000 lines, "
    End Sub

    ''' <summary>
    ''' Builds an ordinal suffix string. Str puts a leading blank before non-negative numbers, so
    ''' the results look like " 1st", " 4th" or " 22nd". From 10 up, 11 to 13 modulo 100 always take
    ''' "th", so 111 gives " 111th" but 101 gives " 101st". The last-digit tests compare a
    ''' one-character string with a number, which relies on VB's implicit conversion.
    ''' </summary>
    Function Cardinal(ByVal n As Integer) As String
        If n <= 9 Then
            If n = 1 Then
                Cardinal = " 1st"
            ElseIf n = 2 Then
                Cardinal = " 2nd"
            ElseIf n = 3 Then
                Cardinal = " 3rd"
            Else
                Cardinal = Str(n) & "th"
            End If
        Else
            If n Mod 100 = 11 Then
                Cardinal = Str(n) & "th"
            ElseIf n Mod 100 = 12 Then
                Cardinal = Str(n) & "th"
            ElseIf n Mod 100 = 13 Then
                Cardinal = Str(n) & "th"
            Else
                If Right(Str(n), 1) = 1 Then
                    Cardinal = Str(n) & "st"
                ElseIf Right(Str(n), 1) = 2 Then
                    Cardinal = Str(n) & "nd"
                ElseIf Right(Str(n), 1) = 3 Then
                    Cardinal = Str(n) & "rd"
                Else
                    Cardinal = Str(n) & "th"
                End If
            End If
        End If
    End Function

    ''' <summary>
    ''' Decides whether position n of txt lies inside a quoted string by counting quote characters
    ''' in positions 1..n-1. The answer is True only when one kind of quote is absent and the other
    ''' kind occurs an odd number of times. Example: "x = 'a" with n = 7 sees one single quote and
    ''' no double quotes, so it returns True. When both kinds occur, or n &lt;= 1, the result is
    ''' False.
    ''' </summary>
    Function InStringQ(ByVal n As Integer, ByVal txt As String) As Boolean
        Dim i, k, k1, k2 As Integer
        k1 = 0
        k2 = 0
        InStringQ = False

        For i = 1 To n - 1
            If Mid(txt, i, 1) = Chr(39) Then
                k1 = k1 + 1
            End If
            If Mid(txt, i, 1) = Chr(34) Then
                k2 = k2 + 1
            End If
        Next
        If k2 = 0 Then
            If OddQ(k1) Then InStringQ = True
        End If
        If k1 = 0 Then
            If OddQ(k2) Then InStringQ = True
        End If
    End Function

    ' determine if it is even
    Function EvenQ(ByVal n As Integer) As Boolean
        ' Int rounds down, so negative numbers work too. For -3, Int(-1.5) = -2, and 2 * -2 = -4
        ' is not -3, so -3 is not even.
        EvenQ = (2 * Int(n / 2) = n)
    End Function

    ' determine if it is odd
    Function OddQ(ByVal n As Integer) As Boolean
        OddQ = Not EvenQ(n)
    End Function

    ''' <summary>
    ''' Replaces the part after the last "." with an extension that depends on Form1.IBrowser: "xls"
    ''' for 1 and "DAT" for 3. For any other value the result is Nothing. Without a dot, k1 stays 0
    ''' and the result is the bare extension.
    ''' </summary>
    Function REPlaceX(ByVal x As String) As String
        Dim n, k1 As Integer
        For n = Len(x) To 1 Step -1
            If Mid(x, n, 1) = "." Then
                k1 = n
                Exit For
            End If
        Next
        If Form1.IBrowser = 1 Then
            REPlaceX = Mid(x, 1, k1) & "xls"
        ElseIf Form1.IBrowser = 3 Then
            REPlaceX = Mid(x, 1, k1) & "DAT"
        End If

    End Function

    ''' <summary>
    ''' Dir$ returns "" when nothing matches the path, so a wildcard pattern counts as existing if
    ''' any file matches it.
    ''' </summary>
    Function FileExist(ByVal FileName As String) As Boolean
        Dim str As String

        str = Dir$(FileName)
        FileExist = str <> ""

    End Function

    Function DirExist(ByVal DirName As String) As Boolean
        Dim str As String

        ' Passing FileAttribute.Directory lets Dir$ report directories as well as files.
        str = Dir$(DirName, Microsoft.VisualBasic.FileAttribute.Directory)
        DirExist = str <> ""

    End Function

    ''' <summary>
    ''' Wraps x in double quote characters.
    ''' </summary>
    Function Qt(ByVal x As String) As String
        Qt = Chr(34) + x + Chr(34)
    End Function
    ''' <summary>
    ''' Returns in ExtractName the text after the last "~" and returns in ndx1 the number of tildes
    ''' found. Example: "a~~mod" gives "mod" with ndx1 = 2. With no tilde, x comes back unchanged
    ''' and ndx1 = 0.
    ''' </summary>
    Sub ExtractName(ByVal x As String, ByRef ExtractName As String, ByRef ndx1 As Integer)
        'extract the name between ~~ and ~~ from a string of the form ~~module~~
        Dim n, k, i1 As Integer


        n = Len(x)
        ndx1 = 0
        For k = 1 To n
            If Mid(x, k, 1) = "~" Then ndx1 = ndx1 + 1
        Next k
        If ndx1 > 0 Then
            For k = n To 1 Step -1
                If Mid(x, k, 1) = "~" Then
                    i1 = k
                    Exit For
                End If
            Next k
            ExtractName = Mid(x, i1 + 1, n - i1)
        Else
            ExtractName = x
        End If
    End Sub
    ''' <summary>
    ''' Builds the inverse of Form1.seq over 1..Form1.mline, so seq_rev(seq(i)) = i. The loop runs
    ''' downward, so if seq holds a value twice, the smallest i is written last and is the one kept.
    ''' </summary>
    Sub ReverseSeq()
        Dim i As Integer
        For i = Form1.mline To 1 Step -1
            Form1.seq_rev(Form1.seq(i)) = i
        Next
    End Sub

    ''' <summary>
    ''' Formats i as a bracketed tag five characters wide, padded with dots. For example, 7 gives
    ''' "[....7] " and 42 gives "[...42] ". Right(x, n - 1) removes the leading blank that Str adds.
    ''' Values above 99999 match no branch and return Nothing.
    ''' </summary>
    Function TAG(ByVal i As Integer) As String
        Dim n As Integer
        Dim x As String
        x = Str(i)
        n = Len(x)
        x = Right(x, n - 1)
        If i <= 9 Then
            TAG = "[...." & x & "] "
        ElseIf i <= 99 Then
            TAG = "[..." & x & "] "
        ElseIf i <= 999 Then
            TAG = "[.." & x & "] "
        ElseIf i <= 9999 Then
            TAG = "[." & x & "] "
        ElseIf i <= 99999 Then
            TAG = "[" & x & "] "
        End If

    End Function

    ''' <summary>
    ''' The search covers only array(1..n), ignores case and returns the first match, so with "Sub"
    ''' at 2 and "sub" at 5 the result is 2.
    ''' </summary>
    Function InAry(ByVal n As Integer, ByVal array() As String, ByVal elem As String) As Integer
        'return the index of "elem"
        'return k, if array(k) = elem
        Dim k, ndx As Integer
        ndx = 0
        For k = 1 To n
            If elem.ToLower = array(k).ToLower Then
                ndx = k
                Exit For
            End If
        Next
        InAry = ndx
    End Function
    ''' <summary>
    ''' Splits a packed ARGB integer into its red, green and blue bytes, each 0 to 255, and drops
    ''' the alpha byte.
    ''' </summary>
    Sub ARGB2RGB(ByVal argb As Integer, ByRef r As Integer, ByRef g As Integer, ByRef b As Integer)
        Dim c1 As System.Drawing.Color
        c1 = System.Drawing.Color.FromArgb(argb)
        r = c1.R
        g = c1.G
        b = c1.B
    End Sub
    ''' <summary>
    ''' Splits at the first "=" only, so " X = a=b " gives lhs "x" and rhs "a=b". Both sides are
    ''' trimmed, and only lhs is lowercased. Without any "=", both come back empty.
    ''' </summary>
    Sub SplitPart(ByVal xxx As String, ByRef lhs As String, ByRef rhs As String)
        Dim ndx As Integer
        ndx = InStr(xxx, "=")
        If ndx = 0 Then
            lhs = ""
            rhs = ""
        Else
            lhs = Left(xxx, ndx - 1)
            rhs = Right(xxx, Len(xxx) - ndx)
            RemoveLeadingBlank(lhs)
            RemoveTrailingBlank(lhs)
            RemoveLeadingBlank(rhs)
            RemoveTrailingBlank(rhs)
            lhs = lhs.ToLower
        End If

    End Sub
    ''' <summary>
    ''' Tests the angle at point b between the legs to a and c. The threshold cos &gt; sqrt(2)/2
    ''' means the angle must be under 45 degrees, not just under 90. Example: a = (1,0), b = (0,0),
    ''' c = (2,1) gives cos = 2 / sqrt(5), about 0.894, so the result is True. A zero-length leg
    ''' makes the cosine NaN, and the comparison is then False.
    ''' </summary>
    Function AcuteAngleQ(ByVal xa As Single, ByVal ya As Single, ByVal xb As Single, ByVal yb As Single, ByVal xc As Single, ByVal yc As Single) As Boolean
        Dim v As Single
        Dim x1, y1, x2, y2 As Single
        x1 = xa - xb
        y1 = ya - yb
        x2 = xc - xb
        y2 = yc - yb
        v = x1 * x2 + y1 * y2
        Dim d1, d2 As Single
        d1 = Math.Sqrt(x1 * x1 + y1 * y1)
        d2 = Math.Sqrt(x2 * x2 + y2 * y2)
        Dim cosQ As Single
        cosQ = v / (d1 * d2)
        If cosQ > 0.5 * Math.Sqrt(2) Then
            AcuteAngleQ = True
        Else
            AcuteAngleQ = False
        End If
    End Function

    ''' <summary>
    ''' Estimates the analysis time in minutes as slope * n. The slope comes from a least-squares
    ''' line through the origin, fitted to the (a, b) pairs stored in DR\run.log. Ans returns the
    ''' user's OK or Cancel choice from the message box.
    ''' </summary>
    Sub Estimate(ByVal n As Integer, ByVal nmodule As Integer, ByRef Ans As Integer)
        Dim ss(20000) As String
        Dim cdir, filename2 As String
        Dim i, count1 As Integer
        Dim fs2 As System.IO.FileStream
        Dim ps2 As System.IO.StreamReader
        Dim k As Integer
        Dim intercept, sumxy, sumxx, slope As Single
        Dim time1 As Integer
        Dim msg As String
        Dim a(20000), b(20000) As Integer
        cdir = System.Environment.CurrentDirectory
        filename2 = Form1.DR & "\run.log"
        ' FileMode.Open throws if run.log is missing. FileShare.None keeps other writers out while
        ' the file is read.
        fs2 = New System.IO.FileStream(filename2, _
                    System.IO.FileMode.Open, _
                      System.IO.FileAccess.Read, _
                     System.IO.FileShare.None)
        ps2 = New System.IO.StreamReader(fs2)
        i = 1
        Do While ps2.Peek <> -1
            ss(i) = ps2.ReadLine
            ' i stops growing at 20000, so the file can have more lines than that without
            ' overrunning ss; each further line is written into slot 20000.
            If (i < 20000) Then i = i + 1
        Loop
        count1 = i - 1
        If count1 > 20000 Then count1 = 20000
        ps2.Close()
        fs2.Close()

        For k = 1 To count1
            Call ext(ss(k), a(k), b(k))
        Next k

        sumxy = 0
        sumxx = 0
        For k = 1 To count1
            sumxy = sumxy + a(k) * b(k)
            sumxx = sumxx + a(k) * a(k)
        Next k
        ' slope = sum(a*b) / sum(a*a). Example: pairs (100,2) and (200,4) give 1000 / 50000 =
        ' 0.02, so n = 1500 yields 30 minutes. With no usable data, slope stays 0 and time1 is
        ' raised to 1.
        If sumxx > 0 Then slope = sumxy / sumxx
        ' Math.Round uses banker's rounding, so 2.5 rounds to 2.
        time1 = Math.Round(slope * n)
        If time1 < 1 Then
            time1 = 1
        End If
        msg = "Source code analysis is a computationally intensive task," & Chr(13) & Chr(10) & _
        "therefore, depending the hardware configuration," & Chr(13) & Chr(10) & _
        "the actual analysis time may varies from few minutes to few hours." & Chr(13) & Chr(10) & _
        "Based on previous execution experience of the current analysis software" & Chr(13) & Chr(10) & _
        "and linear regression analysis, we provide the estimated analysis time" & Chr(13) & Chr(10) & _
        "for your reference." & Chr(13) & Chr(10) & _
        "  " & Chr(13) & Chr(10) & _
         "Total program units to be analyzed = " & Str(nmodule) & Chr(13) & Chr(10) & _
         "The estimated analysis time is " & Str(time1) & " minutes "
        Ans = MsgBox(msg, MsgBoxStyle.OKCancel, "Estimated Analysis Time")

    End Sub

    ''' <summary>
    ''' Reads x from the text between the first and second commas and y from the text after the
    ''' second comma, so "r,100,2" gives x = 100 and y = 2. Val returns 0 for non-numeric text. A
    ''' line of two characters or fewer gives (1,1). Lines longer than that need two commas.
    ''' </summary>
    Sub ext(ByVal a As String, ByRef x As Integer, ByRef y As Integer)
        Dim n1, n2 As Integer
        If Len(a) > 2 Then
            n1 = InStr(a, ",")  ' find first "," in string a
            n2 = InStr(n1 + 1, a, ",") 'find second "," in string a
            x = Val(Mid(a, n1 + 1, n2 - n1 - 1)) 'extract x
            y = Val(Mid(a, n2 + 1, Len(a) - n2))    'extract y
        Else
            x = 1
            y = 1
        End If
    End Sub

    ''' <summary>
    ''' Replaces everything after the last "." with "log", so "run.txt" becomes "run.log". A name
    ''' without a dot gives just "log".
    ''' </summary>
    Function ToLogFile(ByVal x As String) As String
        Dim n, k1, k2 As Integer

        n = Len(x)
        For k1 = n To 1 Step -1
            If Mid(x, k1, 1) = "." Then
                k2 = k1
                Exit For
            End If
        Next
        ToLogFile = Left(x, k2) & "log"

    End Function

    ''' <summary>
    ''' Concatenates n copies of x, and n &lt;= 0 gives "".
    ''' </summary>
    Function rpt(ByVal x As String, ByVal n As Integer) As String
        Dim k As Integer
        rpt = ""
        For k = 1 To n
            rpt = rpt & x
        Next k
    End Function

    ''' <summary>
    ''' Returns the text before the first blank or colon, after leading blanks are removed, so "
    ''' loop: x" gives "loop". RemoveLeadingBlank changes only the local copy, because x is ByVal.
    ''' </summary>
    Function FirstWord(ByVal x As String) As String
        Dim n, n1, k As Integer
        RemoveLeadingBlank(x)

        n = Len(x)
        n1 = 0
        For k = 1 To n
            If Mid(x, k, 1) = " " OrElse Mid(x, k, 1) = ":" Then
                n1 = k
                Exit For
            End If
        Next
        If n1 > 0 Then
            FirstWord = Left(x, n1 - 1)
        Else
            FirstWord = x
        End If
    End Function

    ''' <summary>
    ''' Neutralises doubled quotes so later quote counting does not treat them as string ends.
    ''' </summary>
    Sub QuoteHandling(ByRef x As String)
        Dim y As String
        If Form1.ILANG = 1 OrElse Form1.ILANG = 2 Then
            If InStr(x, "''") > 0 Then
                ' Each QuoteHandling1 pass blanks at most one "''" pair, so the loop repeats until
                ' a pass changes nothing.
                Do
                    y = x
                    Call QuoteHandling1(y, x)
                Loop While y <> x
            End If
        ElseIf Form1.ILANG = 3 Then
            If InStr(x, """""") > 0 Then
                y = x
                ' For VB, every "" is rewritten as quote-blank-quote, which makes the string one
                ' character longer per pair.
                RepStrgAll(y, """""", """ """, x)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Looks at each '' in x in turn. The first one with an odd number of quotes before it lies
    ''' inside a string and is overwritten with two blanks, which keeps the length and all later
    ''' positions unchanged. Example: 'it''s' becomes 'it  s'.
    ''' </summary>
    Sub QuoteHandling1(ByVal x As String, ByRef y As String)
        Dim k As Integer
        Dim before As String
        Dim ndx1, nquote As Integer
        y = x
        ndx1 = InStr(x, "''")
        If ndx1 = 0 Then
            y = x
            Exit Sub
        End If
        Do While ndx1 > 0
            before = Left(x, ndx1 - 1)
            nquote = 0
            For k = 1 To Len(before)
                If Mid(x, k, 1) = "'" Then nquote = nquote + 1
            Next k
            If OddQ(nquote) Then
                Mid(y, ndx1, 2) = "  "
                Exit Sub
            End If
            ' The search resumes two characters on, so in "'''" the overlapping pair starting at
            ' position 2 is not examined.
            ndx1 = InStr(ndx1 + 2, x, "''")
        Loop

    End Sub

    ''' <summary>
    ''' Marks "label:" statements by overwriting their first colon with Chr(174). This happens only
    ''' when the text before the colon, with trailing blanks removed, matches as a variable name or
    ''' an integer. The caller must pass text that contains a colon, since Left with a negative
    ''' length throws. ndx is a String holding the InStr result and is converted back implicitly
    ''' where it is used.
    ''' </summary>
    Sub CheckIfLabel(ByRef x As String)
        Dim ndx As String
        Dim xxx As String
        ndx = InStr(x, ":")
        xxx = Left(x, ndx - 1)
        RemoveTrailingBlank(xxx)
        Dim tmp(1) As String
        tmp(1) = xxx
        If MatchQx("<<<VarQ>>>", 1, tmp) OrElse MatchQx("<<<IntegerQ>>>", 1, tmp) Then
            Mid(x, ndx, 1) = Chr(174)
        End If
    End Sub

    ''' <summary>
    ''' Returns characters a to b inclusive, so ("abcdef", 2, 4) gives "bcd".
    ''' </summary>
    Function MID1(ByVal x As String, ByVal a As Integer, ByVal b As Integer) As String
        MID1 = Mid(x, a, b - a + 1)
    End Function
    ''' <summary>
    ''' Steps back k words from position n and returns that word. Word boundaries are found in y1 =
    ''' bk(y), but the word is cut from y, so the positions found in y1 are applied to y. Example
    ''' with y1 = y = "a bc de " and n = 8, k = 1: the end is found at 7, where "e" is followed by a
    ''' blank, and the start at 6, so the result is "de".
    ''' </summary>
    Function LastWord(ByVal y As String, ByVal n As Integer, ByVal k As Integer) As String
        Dim y1 As String
        Dim last, pos As Integer
        Dim i, j As Integer
        y1 = bk(y)
        i = n
        For j = 1 To k
            For pos = i - 1 To 1 Step -1
                ' A word end is a non-blank character followed by a blank, so the word must be
                ' followed by at least one blank before position n.
                If Mid(y1, pos, 1) <> " " AndAlso Mid(y1, pos + 1, 1) = " " Then
                    last = pos
                    Exit For
                End If
            Next pos
            ' A one-character word at the very start has no blank before it, so it is returned
            ' directly.
            If last = 1 Then
                LastWord = Mid(y1, 1, 1)
                Exit Function
            End If
            For pos = last - 1 To 1 Step -1
                If pos = 1 AndAlso Mid(y1, pos, 1) <> " " Then
                    i = 1
                    Exit For
                End If
                If Mid(y1, pos, 1) = " " AndAlso Mid(y1, pos + 1, 1) <> " " Then
                    i = pos + 1
                    Exit For
                End If
            Next pos
        Next j
        If last > 0 Then
            LastWord = Mid(y, i, last - i + 1)
        Else
            LastWord = ""
        End If
    End Function

    ''' <summary>
    ''' True only for a token list of the form "[[[", one or more tokens, "]]]", where no "]]]"
    ''' appears among x(2)..x(n-1). An empty "[[[ ]]]" with n = 2 gives False, and "[[[ a b ]]]"
    ''' gives True.
    ''' </summary>
    Function OptionExpr(ByVal n As Integer, ByVal x() As String) As Boolean
        Dim i As Integer
        If x(1) <> "[[[" Then
            OptionExpr = False
            Exit Function
        End If
        If x(n) <> "]]]" Then
            OptionExpr = False
            Exit Function
        End If
        If x(2) = "]]]" Then
            OptionExpr = False
        Else
            OptionExpr = True
        End If
        ' Once a "]]]" is found inside the list, the value stays False for the rest of the loop.
        For i = 3 To n - 1
            If OptionExpr AndAlso x(i) <> "]]]" Then
                OptionExpr = True
            Else
                OptionExpr = False
            End If
        Next i
        Exit Function

    End Function
    ''' <summary>
    ''' Removes every blank from x. The function has no As clause, so it returns Object holding the
    ''' string.
    ''' </summary>
    Function BlankRemoved(ByVal x As String)
        Dim y, tmp As String
        y = x
        Call RepStrgAll(y, " ", "", tmp)
        BlankRemoved = tmp
    End Function
End Module
