' Computes bracket nesting depths for token arrays and strings. For a numbered list of parsed
' statements, it gives each statement a nesting level in Form1.DepthData. It then splits statement
' ranges into blocks and sections, recorded in Form1.NBlock_GROUP, StopMark_Group, StopMark_Block
' and StopMark_Section. DepthCalc and Analysis both walk a range, load each statement's tokens
' with Extract and classify the statement with MatchQx against named patterns, then find the
' matching closing statement and recurse on the enclosed body. Analysis pairs openers with closers
' by requiring equal DepthData values, so DepthCalc must have filled DepthData for those
' statements first. Behaviour also varies with Form1.ILANG, and an unmatched If or an unrecognised
' statement ends the application after a message box.
Option Strict Off
Option Explicit On
Imports System
Imports System.text
Imports System.Math
Module Module7
    ''' <summary>
    ''' Tokens are read from index 1 to n, so index 0 is never used. An opener records the depth
    ''' outside it and then raises the count, while a closer lowers the count first, so each matched
    ''' pair shares one depth and its contents sit one deeper. Example: tokens f ( a [ b ] ) give
    ''' 0,0,1,1,2,1,0. dpth needs at least n+1 slots, and an unmatched closer drives the depth below
    ''' zero.
    ''' </summary>
    Sub LineDepth(ByVal n As Integer, ByVal x() As String, ByRef dpth() As Integer)
        Dim a As Integer
        Dim m As Integer = 0
        Dim j As Integer = 1
        For a = j To n
            If (x(a) = "(" OrElse x(a) = "[" OrElse x(a) = "{") Then
                dpth(a) = m
                m = m + 1
            ElseIf (x(a) = ")" OrElse x(a) = "]" OrElse x(a) = "}") Then
                m = m - 1
                dpth(a) = m
            Else
                dpth(a) = m
            End If
        Next a
    End Sub
    ''' <summary>
    ''' Applies the same rule as LineDepth, one character at a time and with square brackets only.
    ''' Positions are 1-based to match Mid, so dpth needs Len(x)+1 slots. Example: "a[b]c" gives
    ''' 0,0,1,0,0.
    ''' </summary>
    Sub StrgDepth(ByVal x As String, ByRef dpth() As Integer)
        Dim a As Integer
        Dim m As Integer = 0
        Dim z As String
        Dim j As Integer = 1
        For a = j To Len(x)
            z = Mid(x, a, 1)
            If (z = "[") Then
                dpth(a) = m
                m = m + 1
            ElseIf (z = "]") Then
                m = m - 1
                dpth(a) = m
            Else
                dpth(a) = m
            End If
        Next a
    End Sub
    ''' <summary>
    ''' Every statement from IBegin to IEnd gets BaseLevel. Once a construct's closer is found, its
    ''' body is handled by a recursive call at BaseLevel+1, while the opener, the closer and the
    ''' section markers (ElseIf, Else, Catch, Finally) stay at BaseLevel. The loop index i is then
    ''' set to the closer, so Next i resumes just past the construct. An empty range with IBegin
    ''' greater than IEnd does nothing.
    ''' </summary>
    Sub DepthCalc(ByVal IBegin As Integer, ByVal IEnd As Integer, ByVal BaseLevel As Integer)

        Dim i As Integer
        ' These token buffers are local to each call, so a recursive call cannot overwrite the
        ' caller's tokens. x holds the current statement, y each candidate closer, and z the
        ' terminator search for a labelled loop nested inside a Do.
        Dim x(1000) As String, y(1000) As String, z(1000) As String
        Dim Found As Boolean
        Dim p As Integer
        Dim k As Integer
        Dim Label As String
        Dim DoLabel As String
        Dim First As Object
        Dim n As Integer
        Dim m As Integer
        Dim r As Integer

        For i = IBegin To IEnd
            ' x is cleared before each Extract so that tokens from a longer earlier statement are
            ' not left past the end of this one.
            ReDim x(1000)
            Call Extract(i, x)

            ReDim y(1000), z(1000)

            ' For a labelled loop, the terminator is the first later statement whose first token
            ' equals the label taken from this statement.
            If (MatchQx("<<<DoLbl_StmtQ>>>", (Form1.NItem(i)), x)) Then

                Found = False
                Form1.DepthData(i) = BaseLevel

                If (Form1.ILANG = 1 OrElse Form1.ILANG = 2 OrElse Form1.ILANG = 3 OrElse Form1.ILANG = 4) Then

                    ' For ILANG 1 to 4 the label is one token further right when the first token
                    ' passes IntegerQ. For ILANG 5 the label is always the third token.
                    If (IntegerQ((x(1)))) Then
                        Label = x(3)
                    Else
                        Label = x(2)
                    End If

                ElseIf (Form1.ILANG = 5) Then

                    Label = x(3)

                ElseIf (Form1.ILANG = 6) Then
                    MsgBox("form1.ILANG = 6")
                    Stop
                End If

                ' When the terminator is found at p, it gets BaseLevel, lines i+1 to p-1 are
                ' recursed at BaseLevel+1, and GoTo 10 moves i to p.
                For p = i + 1 To IEnd
                    Call Extract(p, y)

                    If (y(1) = Label) Then
                        Form1.DepthData(p) = BaseLevel
                        DepthCalc(i + 1, p - 1, BaseLevel + 1)
                        Found = True
                        GoTo 10
                    End If
                Next p

                ' With no terminator, everything from the opener to IEnd is nested one level. The
                ' completed For leaves p at IEnd+1, so i = p ends the outer loop.
                If (Found = False) Then
                    DepthCalc(i + 1, IEnd, BaseLevel + 1)
                End If

10:             i = p

            ElseIf (Form1.ILANG = 6 AndAlso MatchQx("<<<Function_StmtQ>>>", (Form1.NItem(i)), x)) Then

                ' In ILANG 6 a function statement treats IEnd as its closer, and its body is
                ' recursed at the same BaseLevel rather than one deeper. Exit Sub is needed
                ' because that recursive call has already covered the rest of the range.
                Form1.DepthData(i) = BaseLevel
                Form1.DepthData(IEnd) = BaseLevel
                Call DepthCalc(i + 1, IEnd - 1, BaseLevel)
                Exit Sub

            ElseIf (MatchQx("<<<DoU_StmtQ>>>", (Form1.NItem(i)), x)) Then

                Form1.DepthData(i) = BaseLevel
                ' k counts the constructs open since this Do; the EndDo seen while k is 1 is the
                ' closer.
                k = 1

                For p = i + 1 To IEnd
                    Call Extract(p, y)

                    ' In ILANG 4, and in 6 and 7 below, the listed openers raise k and skip the
                    ' remaining tests for this line through Continue For.
                    If (Form1.ILANG = 4) Then
                        If ((MatchQx("<<<If_HeaderQ>>>", (Form1.NItem(p)), y)) _
                            OrElse (MatchQx("<<<Select_Case_StmtQ>>>", (Form1.NItem(p)), y)) _
                            OrElse (MatchQx("<<<Try_StmtQ>>>", (Form1.NItem(p)), y))) Then

                            k = k + 1
                            Continue For

                        End If
                    End If

                    If (Form1.ILANG = 6) Then
                        If ((MatchQx("<<<If_HeaderQ>>>", (Form1.NItem(p)), y)) _
                            OrElse (MatchQx("<<<Select_Case_StmtQ>>>", (Form1.NItem(p)), y)) _
                            OrElse (MatchQx("<<<Case_StmtQ>>>", (Form1.NItem(p)), y))) Then

                            k = k + 1
                            Continue For

                        End If
                    End If

                    If (Form1.ILANG = 7) Then
                        If ((MatchQx("<<<If_HeaderQ>>>", (Form1.NItem(p)), y)) _
                            OrElse (MatchQx("<<<Select_Case_StmtQ>>>", (Form1.NItem(p)), y)) _
                            OrElse (MatchQx("<<<Try_StmtQ>>>", (Form1.NItem(p)), y))) Then

                            k = k + 1
                            Continue For

                        End If
                    End If

                    If (MatchQx("<<<DoU_StmtQ>>>", (Form1.NItem(p)), y)) Then

                        k = k + 1

                    ElseIf (MatchQx("<<<EndDo_StmtQ>>>", (Form1.NItem(p)), y)) Then

                        If (k = 1) Then
                            Form1.DepthData(p) = BaseLevel
                            DepthCalc(i + 1, p - 1, BaseLevel + 1)
                            GoTo 50
                        End If

                        k = k - 1

                    ElseIf (MatchQx("<<<DoLbl_StmtQ>>>", (Form1.NItem(p)), y)) Then

                        ' A labelled loop inside the Do is given its own range p to r at
                        ' BaseLevel+1, and p jumps to its terminator r so those lines are not
                        ' rescanned here. The body recursion at the closing EndDo later assigns
                        ' these lines again. If no terminator exists, r ends at IEnd+1 and the
                        ' scan stops.
                        DoLabel = y(2)

                        For r = p + 1 To IEnd
                            Call Extract(r, z)

                            If (z(1) = DoLabel) Then
                                Call DepthCalc(p, r, BaseLevel + 1)
                                GoTo 30
                            End If

                        Next r

30:                     p = r

                    End If
                Next p

50:             i = p

            ElseIf (MatchQx("<<<If_HeaderQ>>>", (Form1.NItem(i)), x) _
                   OrElse MatchQx("<<<ElseIf_StmtQ>>>", (Form1.NItem(i)), x) _
                OrElse MatchQx("<<<Else_StmtQ>>>", (Form1.NItem(i)), x)) Then

                ' For an If, ElseIf or Else opener, First marks the start of the current section.
                ' The statements between consecutive markers become one recursive range at
                ' BaseLevel+1.
                Form1.DepthData(i) = BaseLevel
                k = 1
                First = i
                First = i


                For p = i + 1 To IEnd
                    Call Extract(p, y)

                    ' In ILANG 4, 6 and 7 these other openers raise k and jump to label 40, so
                    ' only the end-of-range check runs for them.
                    If (Form1.ILANG = 4) Then
                        If ((MatchQx("<<<DoU_StmtQ>>>", (Form1.NItem(p)), y)) _
                            OrElse (MatchQx("<<<Select_Case_StmtQ>>>", (Form1.NItem(p)), y)) _
                            OrElse (MatchQx("<<<Try_StmtQ>>>", (Form1.NItem(p)), y))) Then
                            k = k + 1
                            GoTo 40
                        End If
                    End If

                    If (Form1.ILANG = 6) Then
                        If ((MatchQx("<<<DoU_StmtQ>>>", (Form1.NItem(p)), y)) _
                            OrElse (MatchQx("<<<Select_Case_StmtQ>>>", (Form1.NItem(p)), y)) _
                            OrElse (MatchQx("<<<Case_StmtQ>>>", (Form1.NItem(p)), y))) Then

                            k = k + 1
                            GoTo 40
                        End If
                    End If

                    If (Form1.ILANG = 7) Then
                        If ((MatchQx("<<<DoU_StmtQ>>>", (Form1.NItem(p)), y)) _
                            OrElse (MatchQx("<<<Select_Case_StmtQ>>>", (Form1.NItem(p)), y)) _
                            OrElse (MatchQx("<<<Try_StmtQ>>>", (Form1.NItem(p)), y))) Then

                            k = k + 1
                            GoTo 40
                        End If
                    End If


                    ' A nested If header raises k, and a line matching EndDo_StmtQ1 lowers it.
                    If (MatchQx("<<<If_HeaderQ>>>", (Form1.NItem(p)), y)) Then

                        k = k + 1

                    ElseIf (MatchQx("<<<EndDo_StmtQ1>>>", (Form1.NItem(p)), y)) Then
                        k = k - 1

                    ElseIf (MatchQx("<<<EndIf_StmtQ>>>", (Form1.NItem(p)), y)) Then

                        ' An EndIf seen while k is 1 closes the chain. The last section, from
                        ' First+1 to p-1, is recursed only when the closer does not immediately
                        ' follow i. i is then set to the EndIf so Next i continues after it.
                        If (k = 1) Then

                            Form1.DepthData(p) = BaseLevel

                            If (p > (i + 1)) Then

                                Call DepthCalc(First + 1, p - 1, BaseLevel + 1)

                                i = p - 1

                            End If

                            i = p
                            Exit For

                        End If

                        k = k - 1

                    ElseIf (MatchQx("<<<ElseIf_StmtQ>>>", (Form1.NItem(p)), y) _
                        OrElse MatchQx("<<<Else_StmtQ>>>", (Form1.NItem(p)), y)) Then

                        If (k = 1) Then

                            Form1.DepthData(p) = BaseLevel

                            If (p > (i + 1)) Then
                                Call DepthCalc(First + 1, p - 1, BaseLevel + 1)

                                i = p - 1
                            End If

                            First = p

                        End If

                    End If

40:
                    ' This check runs after every scanned line, including those that jumped to
                    ' label 40. If the range's last line is reached and is not an EndIf, the
                    ' opener's source line from Form1.seq is reported and End terminates the
                    ' application; an ElseIf or Else on that last line also triggers it.
                    If ((p = IEnd) AndAlso (Not MatchQx("<<<EndIf_StmtQ>>>", (Form1.NItem(p)), y))) Then

                        Console.WriteLine("^^^^ i=" & Str(i))
                        Console.WriteLine("^^^^ im=" & Str(Form1.seq(i)))
                        MsgBox("Can not find the matching 'endif' for line" & Str(Form1.seq(i)))
                        End

                    End If
                Next p

            ElseIf (MatchQx("<<<Select_Case_StmtQ>>>", (Form1.NItem(i)), x)) Then

                ' n counts nested Select statements, and the End_Select seen while n is 1 closes
                ' this one. Case lines in the body are split into sections by the Case branch
                ' inside the recursive call.
                Form1.DepthData(i) = BaseLevel
                n = 1

                For p = i + 1 To IEnd
                    Call Extract(p, y)

                    If (Form1.ILANG = 4) Then
                        If ((MatchQx("<<<DoU_StmtQ>>>", (Form1.NItem(p)), y)) _
                            OrElse (MatchQx("<<<If_HeaderQ>>>", (Form1.NItem(p)), y)) _
                            OrElse (MatchQx("<<<Try_StmtQ>>>", (Form1.NItem(p)), y))) Then

                            n = n + 1
                            Continue For

                        End If
                    End If

                    If (Form1.ILANG = 6) Then
                        If ((MatchQx("<<<DoU_StmtQ>>>", (Form1.NItem(p)), y)) _
                            OrElse (MatchQx("<<<If_HeaderQ>>>", (Form1.NItem(p)), y)) _
                            OrElse (MatchQx("<<<Case_StmtQ>>>", (Form1.NItem(p)), y))) Then

                            n = n + 1
                            Continue For

                        End If
                    End If

                    If (Form1.ILANG = 7) Then
                        If ((MatchQx("<<<DoU_StmtQ>>>", (Form1.NItem(p)), y)) _
                            OrElse (MatchQx("<<<If_HeaderQ>>>", (Form1.NItem(p)), y)) _
                            OrElse (MatchQx("<<<Try_StmtQ>>>", (Form1.NItem(p)), y))) Then

                            n = n + 1
                            Continue For

                        End If
                    End If

                    If (MatchQx("<<<Select_Case_StmtQ>>>", (Form1.NItem(p)), y)) Then

                        n = n + 1

                    ElseIf (MatchQx("<<<End_Select_StmtQ>>>", (Form1.NItem(p)), y)) Then

                        If (n = 1) Then
                            Form1.DepthData(p) = BaseLevel
                            DepthCalc(i + 1, p - 1, BaseLevel + 1)
                            i = p
                            Exit For
                        End If
                        n = n - 1

                    End If
                Next p

            ElseIf (MatchQx("<<<Case_StmtQ>>>", (Form1.NItem(i)), x)) Then

                Form1.DepthData(i) = BaseLevel
                m = 1

                For p = i + 1 To IEnd
                    Call Extract(p, y)

                    ' Reaching IEnd is tested first, so the body i+1 to IEnd includes the last
                    ' line even when that line is itself a Case.
                    If (p = IEnd) Then
                        DepthCalc(i + 1, IEnd, BaseLevel + 1)
                        i = p
                        Exit For


                    End If

                    If ((Form1.ILANG = 6) AndAlso (MatchQx("<<<End_Case_StmtQ>>>", (Form1.NItem(p)), y)) _
                        AndAlso (m = 1)) Then

                        DepthCalc(i + 1, p, BaseLevel + 1)
                        i = p
                        Exit For

                    End If

                    If ((MatchQx("<<<Case_StmtQ>>>", (Form1.NItem(p)), y)) AndAlso (m = 1)) Then

                        Call DepthCalc(i + 1, p - 1, BaseLevel + 1)
                        i = p - 1
                        Exit For

                    End If

                    If (Form1.ILANG = 4) Then
                        If ((MatchQx("<<<DoU_StmtQ>>>", (Form1.NItem(p)), y)) _
                            OrElse (MatchQx("<<<If_HeaderQ>>>", (Form1.NItem(p)), y)) _
                            OrElse (MatchQx("<<<Try_StmtQ>>>", (Form1.NItem(p)), y))) Then

                            m = m + 1
                            Continue For

                        End If
                    End If

                    If (Form1.ILANG = 6) Then
                        If ((MatchQx("<<<DoU_StmtQ>>>", (Form1.NItem(p)), y)) _
                            OrElse (MatchQx("<<<If_HeaderQ>>>", (Form1.NItem(p)), y))) Then

                            m = m + 1
                            Continue For

                        End If
                    End If

                    If (Form1.ILANG = 7) Then
                        If ((MatchQx("<<<DoU_StmtQ>>>", (Form1.NItem(p)), y)) _
                            OrElse (MatchQx("<<<If_HeaderQ>>>", (Form1.NItem(p)), y)) _
                            OrElse (MatchQx("<<<Try_StmtQ>>>", (Form1.NItem(p)), y))) Then

                            m = m + 1
                            Continue For

                        End If
                    End If

                    ' A nested Select raises m, so its own Case lines do not end this section;
                    ' End_Select lowers m again.
                    If (MatchQx("<<<Select_Case_StmtQ>>>", (Form1.NItem(p)), y)) Then

                        m = m + 1

                    ElseIf (MatchQx("<<<End_Select_StmtQ>>>", (Form1.NItem(p)), y)) Then

                        m = m - 1

                    End If
                Next p

            ElseIf (MatchQx("<<<With_StmtQ>>>", (Form1.NItem(i)), x)) Then

                ' r counts nested With statements, and the EndWith seen while r is 1 closes this
                ' one. If none is found, p ends at IEnd+1 and label 100 ends the outer loop.
                Form1.DepthData(i) = BaseLevel
                r = 1

                For p = i + 1 To IEnd
                    Call Extract(p, y)

                    If (MatchQx("<<<EndWith_StmtQ>>>", (Form1.NItem(p)), y)) Then

                        If (r = 1) Then
                            Form1.DepthData(p) = BaseLevel
                            DepthCalc(i + 1, p - 1, BaseLevel + 1)
                            GoTo 100
                        End If

                        r = r - 1

                    ElseIf (MatchQx("<<<With_StmtQ>>>", (Form1.NItem(p)), y)) Then

                        r = r + 1

                    End If
                Next p

100:            i = p

            ElseIf (MatchQx("<<<Try_StmtQ>>>", (Form1.NItem(i)), x)) Then

                ' The Try, each Catch and the Finally each open a section whose body is recursed
                ' at BaseLevel+1, while the markers stay at BaseLevel. First is the marker of the
                ' current section.
                Form1.DepthData(i) = BaseLevel
                n = 1
                First = i
                First = i

                For p = i + 1 To IEnd
                    Call Extract(p, y)

                    If (Form1.ILANG = 4) Then
                        If ((MatchQx("<<<DoU_StmtQ>>>", (Form1.NItem(p)), y)) _
                            OrElse (MatchQx("<<<If_HeaderQ>>>", (Form1.NItem(p)), y)) _
                            OrElse (MatchQx("<<<Select_Case_StmtQ>>>", (Form1.NItem(p)), y))) Then

                            n = n + 1
                            Continue For

                        End If
                    End If

                    If (Form1.ILANG = 7) Then
                        If ((MatchQx("<<<DoU_StmtQ>>>", (Form1.NItem(p)), y)) _
                            OrElse (MatchQx("<<<If_HeaderQ>>>", (Form1.NItem(p)), y)) _
                            OrElse (MatchQx("<<<Select_Case_StmtQ>>>", (Form1.NItem(p)), y))) Then

                            n = n + 1
                            Continue For

                        End If
                    End If

                    ' Catch and Finally count only while n is 1, so those belonging to nested Try
                    ' blocks stay inside the body.
                    If ((MatchQx("<<<Catch_StmtQ>>>", (Form1.NItem(p)), y) _
                        OrElse MatchQx("<<<Finally_StmtQ>>>", (Form1.NItem(p)), y)) AndAlso (n = 1)) Then

                        Form1.DepthData(p) = BaseLevel
                        DepthCalc(First + 1, p - 1, BaseLevel + 1)
                        First = p

                    ElseIf (MatchQx("<<<End_Try_StmtQ>>>", (Form1.NItem(p)), y)) Then

                        ' The End_Try seen while n is 1 closes the last section; an End_Try seen
                        ' while n is above 1 lowers n instead.
                        If (n = 1) Then
                            Form1.DepthData(p) = BaseLevel
                            DepthCalc(First + 1, p - 1, BaseLevel + 1)
                            i = p
                            Exit For
                        End If

                        n = n - 1

                    ElseIf (MatchQx("<<<Try_StmtQ>>>", (Form1.NItem(p)), y)) Then

                        n = n + 1

                    End If
                Next p

            Else

                ' Any statement not matched above sits at BaseLevel.
                Form1.DepthData(i) = BaseLevel
            End If

        Next i

    End Sub

    ''' <summary>
    ''' Splits RangeA to RangeB into a group of blocks. NBlock_GROUP(RangeA) counts the blocks,
    ''' StopMark_Group(RangeA) is RangeB, StopMark_Block of a block's first line is its last line,
    ''' and StopMark_Section of a section marker is where that section ends. Compound blocks call
    ''' Analysis recursively on each body with DEPTH+1. When RangeB is less than RangeA, nothing is
    ''' recorded.
    ''' </summary>
    Sub Analysis(ByVal RangeA As Integer, ByVal RangeB As Integer, ByVal DEPTH As Integer, ByVal ProgramUnitName As String)

        Dim i As Integer
        Dim x(1000) As String, y(1000) As String
        Dim j As Integer
        Dim k As Integer
        Dim m As Integer
        Dim label1 As String
        Dim label2 As String
        Dim strg As String
        Dim n As Integer
        Dim mm As Integer
        Dim q As Integer
        Dim Found As Boolean

        Call Extract(RangeA, x)
        Call Extract(RangeB, y)

        If (RangeB >= RangeA) Then

            ' A single line of one of these simple kinds forms a group of one block that ends on
            ' itself, and GoTo 20 skips the scan.
            If (RangeB = RangeA) Then

                If (MatchQx("<<<CommentQ>>>", (Form1.NItem(RangeA)), x) _
                OrElse MatchQx("<<<Input_StmtQ>>>", (Form1.NItem(RangeA)), x) _
                OrElse MatchQx("<<<Output_StmtQ>>>", (Form1.NItem(RangeA)), x) _
                OrElse MatchQx("<<<Call_StmtQ>>>", (Form1.NItem(RangeA)), x) _
                OrElse MatchQx("<<<ExeQ>>>", (Form1.NItem(RangeA)), x) _
                OrElse MatchQx("<<<assignment_StmtQ>>>", (Form1.NItem(RangeA)), x) _
                OrElse MatchQx("<<<EndIf_StmtQ>>>", (Form1.NItem(RangeA)), x)) Then

                    Form1.NBlock_GROUP(RangeA) = 1
                    Form1.StopMark_Group(RangeA) = RangeB
                    Form1.StopMark_Block(RangeA) = RangeB

                    GoTo 20

                End If
            End If
            ' An Else directly followed by its EndIf, which is an empty Else body, is likewise
            ' recorded as one block.
            If (RangeB = RangeA + 1) Then
                If (MatchQx("<<<Else_StmtQ>>>", (Form1.NItem(RangeA)), x) _
                    AndAlso MatchQx("<<<EndIf_StmtQ>>>", (Form1.NItem(RangeB)), y)) Then
                    Form1.NBlock_GROUP(RangeA) = 1
                    Form1.StopMark_Group(RangeA) = RangeB
                    Form1.StopMark_Block(RangeA) = RangeB
                    GoTo 20
                End If
            End If
            ' NBlock_GROUP starts at 0 because each branch below adds one block as it is
            ' recognised.
            Form1.StopMark_Group(RangeA) = RangeB
            Form1.NBlock_GROUP(RangeA) = 0
            strg = ""


            ' Each branch that finds a closer sets i to it, so Next i resumes on the line after
            ' the block.
            For i = RangeA To RangeB

                Call Extract(i, x)

                ' mm is the current section's marker. A Catch or Finally at the Try's depth closes
                ' the previous section and analyses its body, and End_Try closes the last section
                ' and the block. Example: a Try at 30, a Catch at 34 and an End Try at 37 give
                ' sections 30 to 34 (body 31 to 33) and 34 to 37 (body 35 to 36), with
                ' StopMark_Block(30) = 37.
                If (MatchQx("<<<Try_StmtQ>>>", (Form1.NItem(i)), x)) Then

                    Form1.NBlock_GROUP(RangeA) = Form1.NBlock_GROUP(RangeA) + 1
                    mm = i

                    For j = i + 1 To RangeB
                        If (Form1.DepthData(j) = Form1.DepthData(i)) Then
                            Call Extract(j, y)

                            If ((MatchQx("<<<Catch_StmtQ>>>", (Form1.NItem(j)), y)) _
                            OrElse (MatchQx("<<<Finally_StmtQ>>>", (Form1.NItem(j)), y))) Then
                                Form1.StopMark_Section(mm) = j
                                Analysis(mm + 1, j - 1, DEPTH + 1, ProgramUnitName)
                                mm = j

                            ElseIf (MatchQx("<<<End_Try_StmtQ>>>", (Form1.NItem(j)), y)) Then
                                Form1.StopMark_Block(i) = j
                                Form1.StopMark_Section(mm) = j
                                Analysis(mm + 1, j - 1, DEPTH + 1, ProgramUnitName)
                                i = j
                                Exit For

                            End If
                        End If
                    Next j

                ElseIf (MatchQx("<<<DoLbl_StmtQ>>>", (Form1.NItem(i)), x)) Then
                    ' label1 is GetMate's result for this statement. Found records whether any
                    ' later labelled Do in the range gives the same result.
                    label1 = GetMate(Form1.NItem(i), x)
                    Found = False

                    For j = i + 1 To RangeB

                        Call Extract(j, y)

                        If (MatchQx("<<<DoLbl_StmtQ>>>", (Form1.NItem(j)), y)) Then
                            label2 = GetMate(Form1.NItem(j), y)

                            If (label1 = label2) Then
                                Found = True
                            End If

                        End If
                    Next j

                    Form1.NBlock_GROUP(RangeA) = Form1.NBlock_GROUP(RangeA) + 1

                    ' The terminator is the first later line whose first token equals label1. A
                    ' Continue or EndDo terminator is included in the body only when the label is
                    ' shared, so that the inner labelled Do analysed there can still reach it; any
                    ' other labelled terminator is always included. If no terminator is found, the
                    ' block is still counted but no StopMark_Block is set.
                    For j = i + 1 To RangeB

                        Call Extract(j, y)

                        If (y(1) = label1) Then
                            If (MatchQx("<<<Continue_StmtQ>>>", (Form1.NItem(j)), y) _
                            OrElse MatchQx("<<<Enddo_StmtQ>>>", (Form1.NItem(j)), y)) Then

                                If (Found) Then
                                    Analysis(i + 1, j, DEPTH + 1, ProgramUnitName)
                                Else
                                    Analysis(i + 1, j - 1, DEPTH + 1, ProgramUnitName)
                                End If
                            Else
                                Analysis(i + 1, j, DEPTH + 1, ProgramUnitName)
                            End If
                            Form1.StopMark_Block(i) = j
                            i = j
                            Exit For
                        End If

                    Next j

                ElseIf (MatchQx("<<<DoU_StmtQ>>>", (Form1.NItem(i)), x)) Then

                    Form1.NBlock_GROUP(RangeA) = Form1.NBlock_GROUP(RangeA) + 1

                    For j = i + 1 To RangeB

                        Call Extract(j, y)

                        ' The closer is the first EndDo with the same DepthData as the Do, so
                        ' EndDo lines of nested loops are passed over.
                        If (MatchQx("<<<EndDo_StmtQ>>>", (Form1.NItem(j)), y)) Then

                            If (Form1.DepthData(j) = Form1.DepthData(i)) Then
                                Form1.StopMark_Block(i) = j
                                Analysis(i + 1, j - 1, DEPTH + 1, ProgramUnitName)
                                i = j
                                Exit For
                            End If
                        End If
                    Next j

                ElseIf ((MatchQx("<<<If_HeaderQ>>>", (Form1.NItem(i)), x))) Then

                    ' m is the current section's marker. An Elseif or Else at the If's depth ends
                    ' the previous section on that marker, and Endif ends the last section and the
                    ' block. Example: an If at 10, an Else at 14 and an EndIf at 17 give
                    ' StopMark_Section(10) = 14, StopMark_Section(14) = 17 and StopMark_Block(10)
                    ' = 17, with bodies 11 to 13 and 15 to 16.
                    Form1.NBlock_GROUP(RangeA) = Form1.NBlock_GROUP(RangeA) + 1
                    m = i

                    For j = i + 1 To RangeB

                        If (Form1.DepthData(j) = Form1.DepthData(i)) Then
                            Call Extract(j, y)

                            If ((MatchQx("<<<Elseif_StmtQ>>>", (Form1.NItem(j)), y)) OrElse MatchQx("<<<Else_StmtQ>>>", (Form1.NItem(j)), y)) Then
                                Form1.StopMark_Section(m) = j
                                Analysis(m + 1, j - 1, DEPTH + 1, ProgramUnitName)
                                m = j

                            ElseIf (MatchQx("<<<Endif_StmtQ>>>", (Form1.NItem(j)), y)) Then
                                Form1.StopMark_Block(i) = j
                                Form1.StopMark_Section(m) = j
                                Analysis(m + 1, j - 1, DEPTH + 1, ProgramUnitName)
                                i = j
                                Exit For

                            End If
                        End If
                    Next j

                ElseIf (MatchQx("<<<Select_Case_StmtQ>>>", (Form1.NItem(i)), x)) Then

                    ' The whole interior of the Select is analysed as one range, where its Case
                    ' lines fall to the Case branch.
                    Form1.NBlock_GROUP(RangeA) = Form1.NBlock_GROUP(RangeA) + 1

                    For j = i + 1 To RangeB

                        Call Extract(j, y)

                        If (Form1.DepthData(j) = Form1.DepthData(i)) Then
                            If (MatchQx("<<<End_Select_StmtQ>>>", (Form1.NItem(j)), y)) Then
                                Form1.StopMark_Block(i) = j
                                Analysis(i + 1, j - 1, DEPTH + 1, ProgramUnitName)
                                i = j
                                Exit For
                            End If
                        End If
                    Next j

                ElseIf (MatchQx("<<<Case_StmtQ>>>", (Form1.NItem(i)), x)) Then

                    ' A Case run consumes the rest of the range and counts as one block. Each
                    ' later Case at the same depth ends the previous section one line before
                    ' itself, unlike If sections, which end on the next marker. The last section
                    ' runs to RangeB, and i = RangeB then ends the loop. Example: Case lines at 40
                    ' and 43 with RangeB 46 give StopMark_Section(40) = 42, StopMark_Section(43) =
                    ' 46 and StopMark_Block(40) = 46.
                    Form1.NBlock_GROUP(RangeA) = Form1.NBlock_GROUP(RangeA) + 1
                    mm = i

                    For j = i + 1 To RangeB

                        Call Extract(j, y)

                        If ((Form1.DepthData(j) = Form1.DepthData(i)) AndAlso (MatchQx("<<<Case_StmtQ>>>", (Form1.NItem(j)), y))) Then

                            Form1.StopMark_Section(mm) = (j - 1)
                            Analysis(mm + 1, j - 1, DEPTH + 1, ProgramUnitName)
                            mm = j

                        ElseIf (j = RangeB) Then

                            Form1.StopMark_Section(mm) = j
                            Form1.StopMark_Block(i) = j
                            Analysis(mm + 1, j, DEPTH + 1, ProgramUnitName)

                        End If
                    Next j
                    i = RangeB

                ElseIf (MatchQx("<<<With_StmtQ>>>", (Form1.NItem(i)), x)) Then

                    ' The closer is the first EndWith with the same DepthData as the With.
                    Form1.NBlock_GROUP(RangeA) = Form1.NBlock_GROUP(RangeA) + 1

                    For j = i + 1 To RangeB

                        Call Extract(j, y)

                        If (MatchQx("<<<EndWith_StmtQ>>>", (Form1.NItem(j)), y)) Then

                            If (Form1.DepthData(j) = Form1.DepthData(i)) Then
                                Form1.StopMark_Block(i) = j
                                Analysis(i + 1, j - 1, DEPTH + 1, ProgramUnitName)
                                i = j
                                Exit For
                            End If
                        End If
                    Next j

                ElseIf (MatchQx("<<<SingleLineQ>>>", (Form1.NItem(i)), x)) Then

                    ' A single-line statement is a one-line block.
                    Form1.NBlock_GROUP(RangeA) = Form1.NBlock_GROUP(RangeA) + 1
                    Form1.StopMark_Block(i) = i

                ElseIf (MatchQx("<<<Type_III_Blocks>>>", Form1.NItem(i), x)) Then

                    ' A Type III block is a run of consecutive lines of one kind. n is the first
                    ' group in Form1.Type3Strg with a pattern, read along k up to the first empty
                    ' entry, that matches line i. A Type III line at RangeB is a block by itself.
                    Form1.NBlock_GROUP(RangeA) = Form1.NBlock_GROUP(RangeA) + 1

                    If (i = RangeB) Then
                        Form1.StopMark_Block(i) = i
                    Else
                        For j = 1 To Form1.NType3
                            k = 1
                            While (Form1.Type3Strg(j, k) <> "")
                                If (MatchQx(Form1.Type3Strg(j, k), Form1.NItem(i), x)) Then
                                    n = j

                                    GoTo 390
                                End If
                                k = k + 1
                            End While
                        Next j
390:
                        ' A line joins the run when it matches any pattern of group n and its
                        ' first token is not "with". Once Found is true it stays true for the
                        ' remaining patterns.
                        For j = i + 1 To RangeB

                            Call Extract(j, y)

                            Found = False
                            k = 1

                            While (Form1.Type3Strg(n, k) <> "")
                                If (Found = False) Then
                                    If ((MatchQx(Form1.Type3Strg(n, k), Form1.NItem(j), y) = False) OrElse (y(1) = "with")) Then
                                        q = 0
                                    Else
                                        q = 1
                                    End If
                                Else
                                    q = 1
                                End If
                                Found = (q <> 0)
                                k = k + 1
                            End While

                            If (Found) Then

                                ' Found is cleared by an input, output or MiscIO line only for
                                ' these ILANG and group pairs. A Select_Case or DoU line clears it
                                ' in every language, because that test is joined by OrElse outside
                                ' the ILANG conditions.
                                If (((Form1.ILANG = 1) AndAlso (n = 1) OrElse (Form1.ILANG = 2) AndAlso (n = 1) OrElse (Form1.ILANG = 3) AndAlso (n = 5) OrElse (Form1.ILANG = 4) AndAlso (n = 5) OrElse (Form1.ILANG = 5) AndAlso (n = 2)) _
                                    AndAlso (MatchQx("<<<MiscIO>>>", Form1.NItem(j), y) OrElse MatchQx("<<<Input_StmtQ>>>", Form1.NItem(j), y) OrElse MatchQx("<<<Output_StmtQ>>>", Form1.NItem(j), y))) _
                                    OrElse (MatchQx("<<<Select_Case_StmtQ>>>", Form1.NItem(j), y) OrElse MatchQx("<<<DoU_StmtQ>>>", Form1.NItem(j), y)) Then

                                    Found = False

                                End If
                            End If

                            If (Found) Then
                                If ((Form1.ILANG = 7) AndAlso (n = 6) _
                                    AndAlso (MatchQx("<<<MiscIO>>>", Form1.NItem(j), y) OrElse MatchQx("<<<Input_StmtQ>>>", Form1.NItem(j), y) OrElse MatchQx("<<<Output_StmtQ>>>", Form1.NItem(j), y))) _
                                    OrElse (MatchQx("<<<Select_Case_StmtQ>>>", Form1.NItem(j), y) OrElse MatchQx("<<<DoU_StmtQ>>>", (Form1.NItem(j)), y)) Then
                                    Found = False
                                End If
                            End If

                            ' A single-line statement always ends the run.
                            If (MatchQx("<<<SingleLineQ>>>", (Form1.NItem(j)), y)) Then
                                Found = False
                            End If

                            ' The first two tokens are copied into x2 for a label test. For ILANG
                            ' 1 and 2, a label in either token ends the run unless the line is a
                            ' format statement. For ILANG 3, 5 and 7, a label in the second token
                            ' ends it. ILANG 4 and 6 keep the line, and ILANG 8 to 14 halt with
                            ' Stop.
                            If (Found = True) Then
                                If (Form1.NItem(j) >= 2) Then
                                    Dim x2(2) As String
                                    x2(1) = y(1)
                                    x2(2) = y(2)

                                    If ((Form1.ILANG = 1) OrElse (Form1.ILANG = 2)) Then
                                        If (MatchQx("<<<label>>>", 1, x2) OrElse MatchQx("<<<label>>>", 2, x2)) Then
                                            If (MatchQx("<<<format_stmtq>>>", (Form1.NItem(j)), y) = False) Then
                                                Found = False
                                            End If
                                        End If
                                    ElseIf (Form1.ILANG = 3) Then
                                        If (MatchQx("<<<label>>>", 2, x2)) Then
                                            Found = False
                                        End If

                                    ElseIf (Form1.ILANG = 4) Then
                                        Found = True
                                    ElseIf (Form1.ILANG = 5) Then
                                        If (MatchQx("<<<label>>>", 2, x2)) Then
                                            Found = False
                                        End If

                                    ElseIf (Form1.ILANG = 6) Then
                                        Found = True
                                    ElseIf (Form1.ILANG = 7) Then
                                        If (MatchQx("<<<label>>>", 2, x2)) Then
                                            Found = False
                                        End If
                                    ElseIf (Form1.ILANG = 8) Then
                                        MsgBox("form1.ILANG = 8")
                                        Stop
                                    ElseIf (Form1.ILANG = 9) Then
                                        MsgBox("form1.ILANG = 9")
                                        Stop

                                    ElseIf (Form1.ILANG = 10) Then
                                        MsgBox("form1.ILANG = 10")
                                        Stop
                                    ElseIf (Form1.ILANG = 11) Then
                                        MsgBox("form1.ILANG = 11")
                                        Stop
                                    ElseIf (Form1.ILANG = 12) Then
                                        MsgBox("form1.ILANG = 12")
                                        Stop
                                    ElseIf (Form1.ILANG = 13) Then
                                        MsgBox("form1.ILANG = 13")
                                        Stop
                                    ElseIf (Form1.ILANG = 14) Then
                                        MsgBox("form1.ILANG = 14")
                                        Stop
                                    End If
                                End If
                            End If


                            ' The end tests run in order. A goto line outside the run ends the
                            ' block just before it, while a goto line inside the run is included
                            ' as its last line. Reaching RangeB with Found true ends the block at
                            ' RangeB. Otherwise the first line that does not fit ends the block at
                            ' j-1, and i = j-1 makes Next i start the next block on that line.
                            ' Example: matching lines at 20 and 21 followed by an If header at 22
                            ' give StopMark_Block(20) = 21.
                            If ((Not (Found)) AndAlso MatchQx("<<<goto_StmtQ>>>", (Form1.NItem(j)), y)) Then
                                Form1.StopMark_Block(i) = j - 1
                                i = j - 1
                                Exit For
                            End If

                            If (MatchQx("<<<goto_StmtQ>>>", (Form1.NItem(j)), y)) Then
                                Form1.StopMark_Block(i) = j
                                i = j
                                Exit For
                            End If

                            If (j = RangeB) Then
                                If (Found = True) Then
                                    Form1.StopMark_Block(i) = j
                                    i = j
                                    Exit For
                                End If
                            End If

                            If (Not (Found)) Then
                                Form1.StopMark_Block(i) = j - 1
                                i = j - 1
                                Exit For
                            End If
                        Next j
                    End If

                ElseIf (MatchQx("<<<Type_II_Blocks>>>", Form1.NItem(i), x)) Then

                    ' n is the first index from 1 to 200 whose Type2StrgA pattern matches the
                    ' opener. The block ends at the first later line at the same depth that
                    ' matches the paired Type2StrgB(n). The body is not analysed recursively.
                    Form1.NBlock_GROUP(RangeA) = Form1.NBlock_GROUP(RangeA) + 1


                    For j = 1 To 200
                        If (MatchQx(Form1.Type2StrgA(j), Form1.NItem(i), x)) Then
                            n = j
                            Exit For

                        End If
                    Next j

                    For j = i + 1 To RangeB
                        Call Extract(j, y)

                        If ((MatchQx(Form1.Type2StrgB(n), Form1.NItem(j), y)) AndAlso (Form1.DepthData(j) = Form1.DepthData(i))) Then
                            Form1.StopMark_Block(i) = j
                            i = j
                            Exit For
                        End If
                    Next j

                ElseIf (MatchQx("<<<Conditional>>>", (Form1.NItem(i)), x)) Then

                    ' A conditional statement is a one-line block.
                    Form1.NBlock_GROUP(RangeA) = Form1.NBlock_GROUP(RangeA) + 1
                    Form1.StopMark_Block(i) = i

                Else

                    ' An unrecognised line has its tokens echoed to the console and shown in a
                    ' system-modal box. The box gives the ordinal source line from
                    ' Cardinal(Form1.seq(i)) and the quoted unit name, and End then terminates the
                    ' application.
                    Console.WriteLine("<><><><><><><><><>")
                    strg = ""
                    For j = 1 To Form1.NItem(i)

                        strg = strg + x(j) + " "
                        Console.WriteLine(x(j))

                    Next j
                    Console.WriteLine("<><><><><><><><><>")

                    MsgBox(" The following statement is not recognized." & vbLf & _
                    " Please check to see if it complies the language standard !!!" & vbLf & _
                    " or contact support@flowtool.example for support !!!" & vbLf & vbLf & _
                    "This error occured at the " & Cardinal(Form1.seq(i)) & " line of module " & _
                     Qt(ProgramUnitName) & " in the source code" & vbLf & _
                     vbLf & strg, MsgBoxStyle.SystemModal + MsgBoxStyle.OkOnly)
                    End
                End If

            Next i

        End If

20:     Erase x, y
    End Sub

End Module
