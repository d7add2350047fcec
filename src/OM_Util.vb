''' <summary>
''' Helpers that pick apart one tokenised statement, held as a 1-based string array x(1..n) with its
''' count n. Most routines find an operator, bracket or separator at nesting depth 0 and copy the
''' tokens on each side into caller-supplied arrays with EXTRT; a zero count is how most of them
''' report "no split". Depth comes either from a dpth array the caller passes in or from a local
''' array filled by LineDepth. Form1.ILANG selects the language-specific operators and rules, and
''' where a split is ambiguous a MatchQx pattern check decides it. Get_ArrayName and Get_ArrayName1
''' append declared names to the shared Form1.ArrayName/NArray list, which ArrayMemberQ later
''' searches, so declarations must be scanned before lookups can succeed.
''' </summary>
Module OM_Util

    ''' <summary>
    ''' Case-insensitive linear search of Form1.ArrayName(1..NArray) that stops at the first hit;
    ''' the result starts as False, so an empty list (NArray = 0) skips the loop and returns False.
    ''' </summary>
    Public Function ArrayMemberQ(ByVal v As String) As Boolean

        Dim k As Integer
        ArrayMemberQ = False
        For k = 1 To Form1.NArray
            If v.ToLower = Form1.ArrayName(k).ToLower Then
                ArrayMemberQ = True
                Exit For
            End If
        Next k

    End Function

    ''' <summary>
    ''' Records names declared in one tokenised statement by appending them to Form1.ArrayName and
    ''' raising NArray. Nothing checks for names already in the list, so a name declared twice is
    ''' stored twice. Only tokens at the same depth as the first token are considered, which keeps
    ''' bound expressions inside parentheses from being taken as names.
    ''' </summary>
    Public Sub Get_ArrayName(ByVal n As Integer, ByVal x() As String)

        Dim index1 As Integer
        Dim startNo As Integer
        Dim depthNo(5000) As Integer
        Dim i As Integer

        ' get depth
        LineDepth(n, x, depthNo)

        ' ILANG 1 and 2: when a "::" token is present, names are taken only if the statement also
        ' contains "dimension", and every qualifying name on the line is recorded, excluding the
        ' type and attribute keywords listed below.
        If Form1.ILANG = 1 OrElse Form1.ILANG = 2 Then
            'fortran
            If InAry(n, x, "::") > 0 Then

                If InAry(n, x, "dimension") > 0 Then
                    For index1 = 2 To n
                        ' depthNo(1) is the reference level; a token such as a bound inside
                        ' "dimension(10)" sits deeper and is skipped.
                        If depthNo(index1) = depthNo(1) Then
                            If VarQ(x(index1)) = True AndAlso _
                                x(index1) <> "integer" AndAlso _
                                x(index1) <> "real" AndAlso _
                                x(index1) <> "realtype" AndAlso _
                                x(index1) <> "complex" AndAlso _
                                x(index1) <> "logical" AndAlso _
                                x(index1) <> "character" AndAlso _
                                x(index1) <> "kind" AndAlso _
                                x(index1) <> "dimension" AndAlso _
                                x(index1) <> "allocatable" AndAlso _
                                x(index1) <> "intent" AndAlso _
                                x(index1) <> "optional" AndAlso _
                                x(index1) <> "pointer" AndAlso _
                                x(index1) <> "parameter" AndAlso _
                                x(index1) <> "private" AndAlso _
                                x(index1) <> "public" AndAlso _
                                x(index1) <> "save" AndAlso _
                                x(index1) <> "target" Then
                                Form1.NArray = Form1.NArray + 1
                                Form1.ArrayName(Form1.NArray) = x(index1)
                            End If
                        End If
                    Next
                End If

            Else
                ' Without "::", a name counts as an array only when the next token is "(" and it
                ' is not one of the type keywords, e.g. "real a(10), b" records a but not real or
                ' b.
                For index1 = 2 To n
                    If depthNo(index1) = depthNo(1) Then
                        If VarQ(x(index1)) = True Then
                            ' x(index1 + 1) is read even when index1 = n, so x must hold an
                            ' element past n.
                            If x(index1 + 1) <> "(" _
                                    OrElse x(index1) = "integer" _
                                    OrElse x(index1) = "real" _
                                    OrElse x(index1) = "realtype" _
                                    OrElse x(index1) = "complex" _
                                    OrElse x(index1) = "logical" _
                                    OrElse x(index1) = "character" _
                                        Then
                                'donothing
                            Else
                                Form1.NArray = Form1.NArray + 1
                                Form1.ArrayName(Form1.NArray) = x(index1)
                            End If
                        End If
                    End If
                Next
            End If

        ElseIf Form1.ILANG = 3 Then

            ' ILANG 3: the result is used as the position of the first "="; when it is positive,
            ' only names before that "=" that are followed by "(" are recorded, so indexed names
            ' on the right-hand side are not taken.
            startNo = NthOccurance(n, x, "=", 1)
            If startNo > 0 Then
                For index1 = 2 To n
                    If depthNo(index1) = depthNo(1) Then
                        If VarQ(x(index1)) = True Then
                            If x(index1 + 1) = "(" AndAlso index1 < startNo Then

                                Form1.NArray = Form1.NArray + 1

                                Form1.ArrayName(Form1.NArray) = x(index1)

                            End If
                        End If
                    End If
                Next
            Else
                For index1 = 2 To n
                    If depthNo(index1) = depthNo(1) Then
                        If VarQ(x(index1)) = True Then
                            If x(index1 + 1) = "(" Then

                                Form1.NArray = Form1.NArray + 1

                                Form1.ArrayName(Form1.NArray) = x(index1)

                            End If
                        End If
                    End If
                Next
            End If

        ElseIf Form1.ILANG = 4 OrElse Form1.ILANG = 5 Then

        End If

        Exit Sub

    End Sub

    ''' <summary>
    ''' Same idea as the general branch of Get_ArrayName, but it looks one level deeper than the
    ''' first token, so only names directly inside the statement's outer brackets that are followed
    ''' by "(" are recorded.
    ''' </summary>
    Public Sub Get_ArrayName1(ByVal n As Integer, ByVal x() As String)

        Dim index1 As Integer
        Dim depthNo(5000) As Integer

        ' get depth
        LineDepth(n, x, depthNo)

        For index1 = 2 To n
            If depthNo(index1) = depthNo(1) + 1 Then
                If VarQ(x(index1)) = True Then
                    If x(index1 + 1) = "(" Then

                        Form1.NArray = Form1.NArray + 1
                        Form1.ArrayName(Form1.NArray) = x(index1)

                    End If
                End If
            End If
        Next

    End Sub

    ''' <summary>
    ''' Splits a form like head ( a ) ( b ) into three parts: the tokens before the first top-level
    ''' "(", the tokens inside that first pair, and the tokens inside the next "(" after it. With
    ''' bracket tokens at depth 0, "f ( a ) ( b )" gives bn = 2, be = 4, cn = 5, ce = 7, so x1 = f,
    ''' x2 = a, x3 = b.
    ''' </summary>
    Public Sub GetSpecialForm1(ByVal n As Integer, ByVal x() As String, ByVal dpth() As Integer, _
                         ByRef n1 As Integer, ByVal x1() As String, _
                         ByRef n2 As Integer, ByVal x2() As String, _
                         ByRef n3 As Integer, ByVal x3() As String)

        Dim index As Integer
        Dim bn As Integer = 0
        Dim be As Integer = 0
        Dim cn As Integer = 0
        Dim ce As Integer = 0

        For index = 1 To n
            If dpth(index) = 0 Then
                If x(index) = "(" Then
                    bn = index
                    Exit For
                End If
            End If
        Next

        For index = bn + 1 To n
            If dpth(index) = 0 Then
                If x(index) = ")" Then
                    be = index
                    Exit For
                End If
            End If
        Next

        For index = be + 1 To n
            If dpth(index) = 0 Then
                If x(index) = "(" Then
                    cn = index
                    Exit For
                End If
            End If
        Next

        ' This search also starts after be rather than after cn, so ce is the first top-level ")"
        ' following the first group.
        For index = be + 1 To n
            If dpth(index) = 0 Then
                If x(index) = ")" Then
                    ce = index
                    Exit For
                End If
            End If
        Next

        ' If no top-level "(" exists, bn stays 0 and this first range runs from 1 to -1.
        Call EXTRT(n, x, 1, bn - 1, n1, x1)

        Call EXTRT(n, x, bn + 1, be - 1, n2, x2)

        Call EXTRT(n, x, cn + 1, ce - 1, n3, x3)

    End Sub

    ''' <summary>
    ''' True only when both lists have the same length and match token by token with case-sensitive
    ''' comparison; two empty lists compare equal. Once the result is False, AndAlso skips the
    ''' remaining x2 reads, so a longer x1 never indexes x2 past a mismatch.
    ''' </summary>
    Public Function SameExpr(ByVal n1 As Integer, ByVal x1() As String, _
                                ByVal n2 As Integer, ByVal x2() As String) As Boolean

        Dim index As Integer

        SameExpr = (n1 = n2)
        For index = 1 To n1
            SameExpr = SameExpr AndAlso (x1(index) = x2(index))
        Next

    End Function

    ''' <summary>
    ''' Divides an assignment statement into target and value tokens. ILANG 6 handles the "expr" and
    ''' "set" word forms; every other language skips any leading label and "set" and splits at the
    ''' first assignment operator. Under ILANG 6, a statement that begins with neither word leaves
    ''' nLHS and nRHS unchanged.
    ''' </summary>
    Public Sub Split_Assign_Stmt(ByVal n As Integer, ByVal x() As String, _
                            ByRef nLHS As Integer, ByVal xLHS() As String, _
                            ByRef nRHS As Integer, ByVal xRHS() As String)

        Dim eqSignPos As Integer
        Dim index As Integer
        Dim startPos As Integer
        Dim j As Integer

        If Form1.ILANG = 6 Then

            If x(1) = "expr" Then

                nLHS = 1
                xLHS(1) = "expr"

                ' A braced body such as "expr { a + 1 }" loses the braces, giving RHS a + 1;
                ' without them everything after "expr" is taken.
                If x(2) = "{" AndAlso x(n) = "}" Then
                    Call EXTRT(n, x, 3, n - 1, nRHS, xRHS)
                Else
                    Call EXTRT(n, x, 2, n, nRHS, xRHS)
                End If


            ElseIf x(1) = "set" Then

                ' eqSignPos here holds the position of the first "[", not of an "=".
                eqSignPos = 0
                For index = 1 To n
                    If x(index) = "[" Then
                        eqSignPos = index
                        Exit For
                    End If
                Next

                ' With no bracket, "set a 5" gives LHS a (only token 2) and RHS 5 (tokens 3..n).
                If eqSignPos = 0 Then

                    Call EXTRT(n, x, 2, 2, nLHS, xLHS)
                    Call EXTRT(n, x, 3, n, nRHS, xRHS)

                Else

                    Call EXTRT(n, x, 2, eqSignPos - 1, nLHS, xLHS)

                    ' Example: "set a [ expr { b + 1 } ]" has n = 10 and "[" at 3; token 4 is expr
                    ' and token 10 is "]", and tokens 5 and 9 are braces, so the RHS is tokens
                    ' 6..8, b + 1, and the LHS is a.
                    If x(eqSignPos + 1).ToLower = "expr" AndAlso x(n).ToLower = "]" Then


                        If x(eqSignPos + 2).ToLower = "{" AndAlso x(n - 1).ToLower = "}" Then

                            Call EXTRT(n, x, eqSignPos + 3, n - 2, nRHS, xRHS)

                        Else

                            Call EXTRT(n, x, eqSignPos + 2, n - 1, nRHS, xRHS)

                        End If

                    Else
                        ' Any other bracketed value keeps the "[" and everything after it as the
                        ' RHS.
                        Call EXTRT(n, x, eqSignPos, n, nRHS, xRHS)

                    End If

                End If

            End If

        Else

            ' Label handling: "10 : x = 1" or "L : set x = 1" start the target after the colon
            ' (and after "set"), "10 set x = 1" starts at 3, a bare "set x = 1" starts at 2.
            If (IntegerQ(x(1)) OrElse VarQ(x(1))) AndAlso x(2) = ":" Then
                If x(3).ToLower = "set" Then
                    startPos = 4
                Else
                    startPos = 3
                End If
            ElseIf IntegerQ(x(1)) Then
                If x(2).ToLower = "set" Then
                    startPos = 3
                Else
                    startPos = 2
                End If
            ElseIf x(1).ToLower = "set" Then
                startPos = 2
            Else
                startPos = 1
            End If


            ' The first "=", "=>", "+=" or "-=" is taken regardless of depth; if none is found
            ' eqSignPos stays 0, so the LHS range is startPos..-1 and the RHS is the whole
            ' statement.
            For index = 1 To n
                If x(index) = "=" OrElse x(index) = "=>" OrElse x(index) = "+=" OrElse x(index) = "-=" Then
                    eqSignPos = index
                    Exit For
                End If
            Next

            Call EXTRT(n, x, startPos, eqSignPos - 1, nLHS, xLHS)

            Call EXTRT(n, x, eqSignPos + 1, n, nRHS, xRHS)

        End If

        Exit Sub

    End Sub

    ''' <summary>
    ''' Splits an implied-do list, including its enclosing tokens, such as "( a ( i ) , i = 1 , n
    ''' )", into the item tokens xa, the loop variable var, the start tokens xb and the remaining
    ''' tokens xc, dropping the first and last tokens. No depth is used: commas are tried left to
    ''' right, and the MExprQ pattern check decides which comma ends the item list.
    ''' </summary>
    Public Sub Separate_ImpliedDo(ByVal n As Integer, ByVal x() As String, _
                        ByRef na As Integer, ByRef xa() As String, _
                        ByRef var As String, _
                        ByRef nb As Integer, ByRef xb() As String, _
                        ByRef nc As Integer, ByRef xc() As String)

        Dim cpos As Integer
        Dim eqSignCount As Integer
        Dim index As Integer
        Dim index2 As Integer
        Dim eqSignPos As Integer
        Dim commaPos As Integer
        Dim j As Integer

        ' na and xa are rewritten at every comma tried, and var is set as soon as "name ="
        ' follows; if no split succeeds they keep the last attempt.
        For cpos = 2 To n - 1
            If x(cpos) = "," Then
                na = cpos - 2
                For index = 1 To na
                    xa(index) = x(index + 1)
                Next
                If MatchQx("<<<MExprQ>>>", na, xa) AndAlso VarQ(x(cpos + 1)) _
                        AndAlso x(cpos + 2) = "=" Then
                    var = x(cpos + 1)
                    For j = cpos + 3 To n - 1
                        If x(j) = "," Then
                            nb = j - cpos - 3
                            For index2 = 1 To nb
                                xb(index2) = x(cpos + 2 + index2)
                            Next
                            If MatchQx("<<<MExprQ>>>", nb, xb) Then
                                ' Example: the 12 tokens above put the first comma at 6, so na = 4
                                ' (a ( i )) and var = i; the next comma is at 10, so nb = 1 (token
                                ' 9, "1") and nc = 12 - 10 - 1 = 1 (token 11, "n").
                                nc = n - j - 1
                                For index2 = 1 To nc
                                    xc(index2) = x(j + index2)
                                Next
                                Exit Sub
                            End If
                        End If
                    Next
                End If
            End If
        Next

        Exit Sub

    End Sub

    ''' <summary>
    ''' Splits a range "lo : hi" into lower and upper token lists. An open end leaves that side's
    ''' count at 0: ": b" gives only x2 = b, "a :" gives only x1 = a, and a lone ":" gives both
    ''' counts 0.
    ''' </summary>
    Public Sub Split_Range(ByVal n As Integer, ByVal x() As String, _
                ByRef n1 As Integer, ByVal x1() As String, _
                ByRef n2 As Integer, ByVal x2() As String)


        ' find colon pos

        Dim index As Integer
        Dim index2 As Integer
        Dim cPos As Integer
        Dim colonCount As Integer
        Dim j As Integer

        If x(1) = ":" Then
            n1 = 0
            n2 = n - 1
            For index = 1 To n2
                x2(index) = x(index + 1)
            Next
        ElseIf x(n) = ":" Then
            n1 = n - 1
            n2 = 0
            For index = 1 To n1
                x1(index) = x(index)
            Next
        Else
            n1 = 0
            n2 = 0
            ' Colons are tried from the right, and the first one whose left part passes the MExprQ
            ' check wins; "a : b" takes the colon at 2 and gives x1 = a, x2 = b.
            For index = n To 1 Step -1
                If x(index) = ":" Then
                    cPos = index
                    n1 = cPos - 1
                    For index2 = 1 To n1
                        x1(index2) = x(index2)
                    Next
                    If MatchQx("<<<MExprQ>>>", n1, x1) Then
                        n2 = n - cPos
                        For index2 = 1 To n2
                            x2(index2) = x(cPos + index2)
                        Next
                        Exit For
                    End If
                End If
            Next
            ' If no colon gives a valid left part, n2 is still 0, and n1 is cleared so the caller
            ' sees no split at all.
            If n2 = 0 Then n1 = 0
        End If

        Exit Sub

    End Sub

    ''' <summary>
    ''' Splits a section or triplet at depth-0 colons into three lists, with a count of 0 for each
    ''' missing part. A top-level "::" takes precedence and always leaves the middle part empty.
    ''' </summary>
    Public Sub Split_Triplet(ByVal n As Integer, ByVal x() As String, _
                ByRef n1 As Integer, ByVal x1() As String, _
                ByRef n2 As Integer, ByVal x2() As String, _
                ByRef n3 As Integer, ByVal x3() As String)

        Dim depthNo() As Integer
        Dim index As Integer
        Dim cPos As Integer = 0
        Dim cPos2 As Integer = 0
        Dim dcolonPos As Integer
        Dim cCount As Integer
        Dim j As Integer

        depthNo = New Integer(5000) {}

        ' get depth
        LineDepth(n, x, depthNo)

        'count number of ":" at the depthNo 0
        cCount = 0
        ' cPos ends on the last top-level "::" and cCount counts them; any count above zero uses
        ' the "::" branch below.
        For index = 1 To n
            If x(index) = "::" AndAlso depthNo(index) = 0 Then
                cPos = index
                cCount = cCount + 1
            End If
        Next
        If cCount = 0 Then
            ' cPos keeps the first top-level ":" and cPos2 is overwritten by each later one, so it
            ' ends on the last; with fewer than two colons cPos2 stays 0.
            For index = 1 To n
                If x(index) = ":" AndAlso depthNo(index) = 0 Then
                    If cCount = 0 Then
                        cPos = index
                    Else
                        cPos2 = index
                    End If
                    cCount = cCount + 1
                End If
            Next

            ' Example: "a : b : c" (n = 5) gives cPos = 2 and cPos2 = 4, so x1 = a, x2 = b, x3 =
            ' c; ": b :" gives only x2 = b.
            If cPos = 1 AndAlso cPos2 = n Then
                n1 = 0
                Call EXTRT(n, x, cPos + 1, cPos2 - 1, n2, x2)
                n3 = 0
            ElseIf cPos = 1 Then
                n1 = 0
                Call EXTRT(n, x, cPos + 1, cPos2 - 1, n2, x2)
                Call EXTRT(n, x, cPos2 + 1, n, n3, x3)
            ElseIf cPos2 = n Then
                Call EXTRT(n, x, 1, cPos - 1, n1, x1)
                Call EXTRT(n, x, cPos + 1, cPos2 - 1, n2, x2)
                n3 = 0
            Else
                Call EXTRT(n, x, 1, cPos - 1, n1, x1)
                Call EXTRT(n, x, cPos + 1, cPos2 - 1, n2, x2)
                Call EXTRT(n, x, cPos2 + 1, n, n3, x3)
            End If
        Else
            ' "a :: c" gives x1 = a and x3 = c; a leading "::" gives everything after it in x3,
            ' and a trailing one gives everything before it in x1.
            If cPos = 1 Then
                n1 = 0
                n2 = 0
                Call EXTRT(n, x, 2, n, n3, x3)
            ElseIf cPos = n Then
                Call EXTRT(n, x, 1, n - 1, n1, x1)
                n2 = 0
                n3 = 0
            Else
                Call EXTRT(n, x, 1, cPos - 1, n1, x1)
                n2 = 0
                Call EXTRT(n, x, cPos + 1, n, n3, x3)
            End If
        End If

        Exit Sub

    End Sub

    ''' <summary>
    ''' Splits "name ( args )" at the first top-level "(" into the head x1 and the argument tokens
    ''' x2. The last token is assumed to be the closing ")", or the token before a trailing ' or .'
    ''' token, which is also dropped. For "A ( i , j )" this gives x1 = A and x2 = i , j; with no
    ''' top-level "(" both counts are 0.
    ''' </summary>
    Public Sub Take_ArrayHead(ByVal n As Integer, ByVal x() As String, ByVal dpth() As Integer, _
                                ByRef n1 As Integer, ByVal x1() As String, _
                                ByRef n2 As Integer, ByVal x2() As String)

        Dim kk As Integer
        Dim pp As Integer = 0
        Dim j As Integer

        For kk = 1 To n
            If dpth(kk) = 0 Then
                If x(kk) = "(" Then
                    pp = kk
                    Exit For
                End If
            End If
        Next

        If pp = 0 Then
            n1 = 0
            n2 = 0
            Exit Sub
        End If

        Call EXTRT(n, x, 1, pp - 1, n1, x1)

        If x(n) = "'" OrElse x(n) = ".'" Then
            Call EXTRT(n, x, pp + 1, n - 2, n2, x2)
        Else
            Call EXTRT(n, x, pp + 1, n - 1, n2, x2)
        End If

        Exit Sub

    End Sub

    ''' <summary>
    ''' Splits a power expression at the first top-level power operator into base x1 and exponent
    ''' x2; "a ** b ** c" gives base a and exponent b ** c. ILANG 1, 2 and 5 use "**", ILANG 3 and 4
    ''' use "^", and ILANG 4 also accepts ".^".
    ''' </summary>
    Public Sub Take_Base(ByVal n As Integer, ByVal x() As String, ByVal dpth() As Integer, _
                            ByRef n1 As Integer, ByVal x1() As String, _
                            ByRef n2 As Integer, ByVal x2() As String)

        Dim kk As Integer
        Dim pp As Integer = 0
        Dim SymOpe As String
        Dim j As Integer

        If Form1.ILANG = 1 OrElse Form1.ILANG = 2 Then
            SymOpe = "**"
        ElseIf Form1.ILANG = 3 Then
            SymOpe = "^"
        ElseIf Form1.ILANG = 4 Then
            SymOpe = "^"
        ElseIf Form1.ILANG = 5 Then
            SymOpe = "**"
        End If

        For kk = 1 To n
            If dpth(kk) = 0 Then
                If x(kk) = SymOpe Then
                    pp = kk
                    Exit For
                ElseIf Form1.ILANG = 4 AndAlso x(kk) = ".^" Then
                    pp = kk
                    Exit For
                End If
            End If
        Next

        If pp = 0 Then
            n1 = 0
            n2 = 0
            Exit Sub
        End If

        Call EXTRT(n, x, 1, pp - 1, n1, x1)


        Call EXTRT(n, x, pp + 1, n, n2, x2)

        ' An exponent of exactly ".5", "0.5" or "( 1 / 2 )" cancels the split and returns both
        ' counts as 0, so a power of one half is not reported as a base/exponent pair.
        If n2 = 1 Then
            If x2(1) = ".5" OrElse x2(1) = "0.5" Then
                n1 = 0
                n2 = 0
                Exit Sub
            End If
        ElseIf n2 = 5 Then
            If x2(1) = "(" AndAlso x2(2) = "1" AndAlso x2(3) = "/" AndAlso x2(4) = "2" AndAlso x2(5) = ")" Then
                n1 = 0
                n2 = 0
                Exit Sub
            End If
        End If


        Exit Sub

    End Sub

    ''' <summary>
    ''' Same split as Take_ArrayHead, but the argument count is forced to 0 when the "(" is the last
    ''' token, so no reversed range is passed to EXTRT.
    ''' </summary>
    Public Sub Take_FunHead(ByVal n As Integer, ByVal x() As String, ByVal dpth() As Integer, _
                            ByRef n1 As Integer, ByVal x1() As String, _
                            ByRef n2 As Integer, ByVal x2() As String)

        Dim kk As Integer
        Dim pp As Integer = 0
        Dim j As Integer

        For kk = 1 To n
            If dpth(kk) = 0 Then
                If x(kk) = "(" Then
                    pp = kk
                    Exit For
                End If
            End If
        Next

        If pp = 0 Then
            n1 = 0
            n2 = 0
            Exit Sub
        End If

        Call EXTRT(n, x, 1, pp - 1, n1, x1)

        If x(n) = "'" OrElse x(n) = ".'" Then
            Call EXTRT(n, x, pp + 1, n - 2, n2, x2)
        ElseIf n > pp Then
            Call EXTRT(n, x, pp + 1, n - 1, n2, x2)
        Else
            n2 = 0
        End If

        Exit Sub

    End Sub

    ''' <summary>
    ''' Splits at the rightmost top-level multiplicative operator (*, /, \, their dotted forms, or
    ''' %), so the left part keeps left-to-right grouping: "a / b * c" gives x1 = a / b and x2 = c.
    ''' The operator itself is in neither part; it sits at position n1 + 1 of x.
    ''' </summary>
    Public Sub Take_First_Factor(ByVal n As Integer, ByVal x() As String, ByVal dpth() As Integer, _
                                ByRef n1 As Integer, ByVal x1() As String, _
                                ByRef n2 As Integer, ByVal x2() As String)

        Dim kk As Integer
        Dim pp As Integer = 0
        Dim j As Integer

        For kk = n To 1 Step -1
            If dpth(kk) = 0 Then
                If x(kk) = "*" OrElse x(kk) = "/" OrElse x(kk) = "\" OrElse _
                    x(kk) = ".*" OrElse x(kk) = "./" OrElse x(kk) = ".\" OrElse x(kk) = "%" Then
                    pp = kk
                    Exit For
                End If
            End If
        Next

        If pp = 0 Then
            n1 = 0
            n2 = 0
        Else
            Call EXTRT(n, x, 1, pp - 1, n1, x1)
            Call EXTRT(n, x, pp + 1, n, n2, x2)
        End If

    End Sub

    ''' <summary>
    ''' Strips one pair of enclosing parentheses only when the "(" at the start is matched by the
    ''' last token. "( a + b )" gives a + b, while "( a ) * ( b )" finds its first top-level ")" at
    ''' 3, which is before n, and returns 0. pp starts at 0, so finding no ")" also returns 0.
    ''' </summary>
    Public Sub Take_Interior(ByVal n As Integer, ByVal x() As String, ByVal dpth() As Integer, _
                                ByRef n1 As Integer, ByVal x1() As String)

        Dim i As Integer
        Dim pp As Integer
        Dim j As Integer

        If x(1) <> "(" Then
            n1 = 0
            Exit Sub
        End If

        For i = 2 To n
            If x(i) = ")" AndAlso dpth(i) = 0 Then
                pp = i
                Exit For
            End If
        Next

        If pp < n Then
            n1 = 0
            Exit Sub
        End If

        n1 = n - 2

        For i = 1 To n1
            x1(i) = x(i + 1)
        Next

        Exit Sub

    End Sub
    ''' <summary>
    ''' Square-bracket counterpart of Take_Interior: "[ a , b ]" gives a , b only if the first
    ''' top-level "]" is the last token.
    ''' </summary>
    Public Sub Take_InteriorX(ByVal n As Integer, ByVal x() As String, ByVal dpth() As Integer, _
                                ByRef n1 As Integer, ByVal x1() As String)

        Dim i As Integer
        Dim pp As Integer

        If x(1) <> "[" Then
            n1 = 0
            Exit Sub
        End If

        For i = 2 To n
            If x(i) = "]" AndAlso dpth(i) = 0 Then
                pp = i
                Exit For
            End If
        Next

        If pp < n Then
            n1 = 0
            Exit Sub
        End If

        n1 = n - 2

        For i = 1 To n1
            x1(i) = x(i + 1)
        Next

        Exit Sub

    End Sub

    ''' <summary>
    ''' Splits at the leftmost top-level logical and/or operator of the current language, with the
    ''' token lowercased, so "a .AND. b .or. c" gives x1 = a and x2 = b .or. c; "and" and "or" are
    ''' not ranked against each other. ILANG 4 also accepts "&amp;&amp;" and "||".
    ''' </summary>
    Public Sub Take_First_Logical(ByVal n As Integer, ByVal x() As String, ByVal dpth() As Integer, _
                                  ByRef n1 As Integer, ByVal x1() As String, _
                                  ByRef n2 As Integer, ByVal x2() As String)


        Dim kk As Integer
        Dim pp As Integer = 0
        Dim SymOpe1 As String
        Dim SymOpe2 As String
        Dim SymOpe3 As String
        Dim SymOpe4 As String
        Dim j As Integer

        ' get the boolean operator and R.H.S pos
        '  ---- find the lowest level of boolean operator
        If Form1.ILANG = 1 OrElse Form1.ILANG = 2 Then
            SymOpe1 = ".and." : SymOpe2 = ".or." : SymOpe3 = "" : SymOpe4 = ""
        ElseIf Form1.ILANG = 3 Then
            SymOpe1 = "and" : SymOpe2 = "or" : SymOpe3 = "" : SymOpe4 = ""
        ElseIf Form1.ILANG = 4 Then
            SymOpe1 = "&" : SymOpe2 = "|" : SymOpe3 = "&&" : SymOpe4 = "||"
        ElseIf Form1.ILANG = 5 Then
            SymOpe1 = "'and'" : SymOpe2 = "'or'" : SymOpe3 = "" : SymOpe4 = ""
        ElseIf Form1.ILANG = 6 Then
            SymOpe1 = "&&" : SymOpe2 = "||" : SymOpe3 = "" : SymOpe4 = ""
        ElseIf Form1.ILANG = 7 Then
            SymOpe1 = "&&" : SymOpe2 = "||" : SymOpe3 = "" : SymOpe4 = ""
        ElseIf Form1.ILANG = 8 Then
            ' ILANG 8 to 14 have no operator set; each shows a message box and reaches Stop before
            ' any scanning.
            MsgBox("form1.ILANG = 12")
            Stop
        ElseIf Form1.ILANG = 9 Then
            MsgBox("form1.ILANG = 12")
            Stop
        ElseIf Form1.ILANG = 10 Then
            MsgBox("form1.ILANG = 12")
            Stop
        ElseIf Form1.ILANG = 11 Then
            MsgBox("form1.ILANG = 12")
            Stop
        ElseIf Form1.ILANG = 12 Then
            MsgBox("form1.ILANG = 12")
            Stop
        ElseIf Form1.ILANG = 13 Then
            MsgBox("form1.ILANG = 13")
            Stop
        ElseIf Form1.ILANG = 14 Then
            MsgBox("form1.ILANG = 14")
            Stop
        End If

        ' Only the first match at depth 0 is used; operators inside parentheses are left for a
        ' later call on the inner tokens.
        For kk = 1 To n
            If dpth(kk) = 0 Then

                If x(kk).ToLower = SymOpe1 OrElse x(kk).ToLower = SymOpe2 _
                        OrElse x(kk).ToLower = SymOpe3 OrElse x(kk).ToLower = SymOpe4 Then
                    pp = kk
                    Exit For
                End If
            End If
        Next

        If pp = 0 Then
            n1 = 0
            n2 = 0
        Else
            Call EXTRT(n, x, 1, pp - 1, n1, x1)
            Call EXTRT(n, x, pp + 1, n, n2, x2)
        End If

        Exit Sub

    End Sub

    ''' <summary>
    ''' Splits off the first additive term at a top-level "+" or "-", for example "- a + b" gives x1
    ''' = - a and x2 = b. The operator is in neither part, so the caller reads it at position n1 + 1
    ''' of x to learn the sign of x2.
    ''' </summary>
    Public Sub Take_First_Term(ByVal n As Integer, ByVal x() As String, ByVal dpth() As Integer, _
                ByRef n1 As Integer, ByVal x1() As String, _
                ByRef n2 As Integer, ByVal x2() As String)


        Dim kk As Integer
        Dim pp As Integer = 0
        Dim j As Integer

        ' A leading sign belongs to the first term, so the search starts at token 2 and no
        ' previous token is examined.
        If x(1) = "+" OrElse x(1) = "-" Then
            For kk = 2 To n
                If dpth(kk) = 0 Then
                    If x(kk) = "+" OrElse x(kk) = "-" Then
                        pp = kk
                        Exit For
                    End If
                End If
            Next
        Else
            For kk = 1 To n
                If dpth(kk) = 0 Then
                    If x(kk) = "+" OrElse x(kk) = "-" Then
                        ' A sign right after a multiply, divide or power operator is unary, as in
                        ' "a * - b", and is not a term boundary. In this branch token 1 is never
                        ' "+" or "-", so x(kk - 1) is read only from kk = 2 on.
                        If x(kk - 1) <> "*" AndAlso x(kk - 1) <> ".*" AndAlso _
                                 x(kk - 1) <> "/" AndAlso x(kk - 1) <> "\" AndAlso _
                                 x(kk - 1) <> "./" AndAlso x(kk - 1) <> ".\" AndAlso _
                                 x(kk - 1) <> "^" AndAlso x(kk - 1) <> ".^" Then
                            pp = kk
                            Exit For
                        End If
                    End If
                End If
            Next
        End If

        If pp = 0 Then
            n1 = 0
            n2 = 0
        Else
            Call EXTRT(n, x, 1, pp - 1, n1, x1)
            Call EXTRT(n, x, pp + 1, n, n2, x2)
        End If

        Exit Sub

    End Sub

    ''' <summary>
    ''' Splits a string concatenation at its first top-level operator, "//" for ILANG 1 and 2 and
    ''' "&amp;" for ILANG 3, so "a // b // c" gives x1 = a and x2 = b // c.
    ''' </summary>
    Public Sub Take_First_Strg(ByVal n As Integer, ByVal x() As String, ByVal dpth() As Integer, _
                                ByRef n1 As Integer, ByVal x1() As String, _
                                ByRef n2 As Integer, ByVal x2() As String)

        Dim kk As Integer
        Dim pp As Integer = 0
        Dim SymOpe As String
        Dim j As Integer


        ' ILANG 3 also splits at +. ILANG 4 and 5 return at once with only n1 cleared, so n2 keeps the
        ' caller's value.
        If Form1.ILANG = 1 OrElse Form1.ILANG = 2 Then
            SymOpe = "//"
        ElseIf Form1.ILANG = 3 Then
            SymOpe = "&"
        ElseIf Form1.ILANG = 4 OrElse Form1.ILANG = 5 Then
            n1 = 0
            Exit Sub
        End If

        For kk = 1 To n
            If dpth(kk) = 0 Then
                If x(kk) = SymOpe OrElse (Form1.ILANG = 3 AndAlso x(kk) = "+") Then
                    pp = kk
                    Exit For
                End If
            End If
        Next

        If pp = 0 Then
            n1 = 0
            n2 = 0
        Else
            Call EXTRT(n, x, 1, pp - 1, n1, x1)
            Call EXTRT(n, x, pp + 1, n, n2, x2)
        End If

        Exit Sub

    End Sub

    ''' <summary>
    ''' Splits a comparison at its first top-level relational operator, in either the dotted form
    ''' (matched case-insensitively) or the symbol form, so "a + 1 .le. b" gives x1 = a + 1 and x2 =
    ''' b. eqSignPos starts at 0, so a statement with no such operator returns both counts as 0.
    ''' </summary>
    Public Sub Take_LHS(ByVal n As Integer, ByVal x() As String, ByVal dpth() As Integer, _
                                ByRef n1 As Integer, ByVal x1() As String, _
                                ByRef n2 As Integer, ByVal x2() As String)


        Dim index As Integer
        Dim eqSignPos As Integer
        Dim j As Integer

        For index = 1 To n
            If dpth(index) = 0 Then
                If LCase(x(index)) = ".gt." OrElse LCase(x(index)) = ".ge." OrElse _
                        LCase(x(index)) = ".lt." OrElse LCase(x(index)) = ".le." OrElse _
                        LCase(x(index)) = ".eq." OrElse LCase(x(index)) = ".ne." OrElse _
                        x(index) = "<" OrElse x(index) = ">" OrElse _
                        x(index) = "==" OrElse x(index) = "<>" OrElse _
                        x(index) = "<=" OrElse x(index) = ">=" OrElse _
                        x(index) = "/=" OrElse x(index) = "~=" Then
                    eqSignPos = index
                    Exit For
                End If
            End If
        Next

        If eqSignPos = 0 Then
            n1 = 0
            n2 = 0
        Else
            Call EXTRT(n, x, 1, eqSignPos - 1, n1, x1)
            Call EXTRT(n, x, eqSignPos + 1, n, n2, x2)
        End If

        Exit Sub

    End Sub

    ''' <summary>
    ''' Splits at the first top-level "mod" token in any letter case; "a mod b" gives x1 = a and x2
    ''' = b, and the absence of "mod" gives both counts 0.
    ''' </summary>
    Public Sub SplitModExpr(ByVal n As Integer, ByVal x() As String, ByVal dpth() As Integer, _
                        ByRef n1 As Integer, ByVal x1() As String, _
                        ByRef n2 As Integer, ByVal x2() As String)

        Dim index As Integer
        Dim modPos As Integer
        Dim j As Integer

        modPos = 0
        For index = 1 To n
            If dpth(index) = 0 Then
                If x(index).ToLower = "mod" Then
                    modPos = index
                    Exit For
                End If
            End If
        Next

        If modPos = 0 Then
            n1 = 0
            n2 = 0
        Else
            Call EXTRT(n, x, 1, modPos - 1, n1, x1)
            Call EXTRT(n, x, modPos + 1, n, n2, x2)
        End If

        Exit Sub

    End Sub

    ''' <summary>
    ''' Finds the longest leading run of tokens that the ObjectQ pattern accepts and puts the rest
    ''' in x2. The full length n is never tried, so a successful split always leaves at least one
    ''' token in x2.
    ''' </summary>
    Public Sub Take_First_Object(ByVal n As Integer, ByVal x() As String, ByRef n1 As Integer, ByVal x1() As String, _
                        ByRef n2 As Integer, ByVal x2() As String)

        Dim k As Integer

        ' Prefixes are tried longest first; after the loop runs out, k is 0. When n = 1 the loop
        ' body never runs and k is also 0.
        For k = n - 1 To 1 Step -1
            Call EXTRT(n, x, 1, k, n1, x1)
            If MatchQx("<<<ObjectQ>>>", n1, x1) = True Then
                Exit For
            End If
        Next

        ' On failure only n1 is cleared; x1 holds the last prefix tried and n2 keeps the caller's
        ' value.
        If k = 0 Then
            ' if RHS not found
            n1 = 0
        Else
            ' if RHS found

            Dim x21(500) As String

            Call EXTRT(n, x, k + 1, n, n2, x2)
        End If

    End Sub

    ''' <summary>
    ''' Divides a list into items at top-level "," or ";" and reports each item's start index and
    ''' length in x rather than copying tokens. Example: "a , f ( b , c ) ; d" (n = 10) gives starts
    ''' 1, 3, 10 and lengths 1, 6, 1, because the comma at 6 is nested.
    ''' </summary>
    Public Sub ListItem(ByVal Lvl As Integer, ByVal n As Integer, ByVal x() As String, ByRef NItem As Integer, _
                            ByRef NStart() As Integer, ByRef NLength() As Integer)

        'tidy up function arguements

        Dim s() As String = New String(1000) {}
        Dim ws() As String = New String(1000) {}
        Dim s1() As Integer = New Integer(1000) {}

        Dim index As Integer
        Dim dpth() As Integer
        Dim ns As Integer


        dpth = New Integer(1000) {}

        ' A list with no separator anywhere is one item covering all n tokens.
        If NthOccurance(n, x, ",", 1) = 0 AndAlso NthOccurance(n, x, ";", 1) = 0 Then
            NItem = 1
            NStart(1) = 1
            NLength(1) = n
            Exit Sub
        End If

        ' A whole expression that matches MTermQ or STermQ is kept as one item, even if it
        ' contains commas, unless it also matches FunctionWithNoParen.
        If MatchQx("<<<MTermQ>>>", n, x) = True OrElse _
                MatchQx("<<<STermQ>>>", n, x) = True Then
            If MatchQx("<<<FunctionWithNoParen>>>", n, x) = False Then
                NItem = 1
                NStart(1) = 1
                NLength(1) = n
                Exit Sub
            End If
        End If

        ' get depth
        Dim depthNo(5000) As Integer
        LineDepth(n, x, depthNo)

        NItem = 1
        NStart(NItem) = 1
        ' Each top-level separator closes the current item (length = separator position minus
        ' start) and opens the next one at the following token; the last item's length is set when
        ' index reaches n.
        For index = 1 To n
            If depthNo(index) = 0 Then
                If x(index) = "," OrElse x(index) = ";" Then
                    NLength(NItem) = index - NStart(NItem)
                    NItem = NItem + 1
                    NStart(NItem) = index + 1
                    ' GoTo skips the end-of-list length step, so a separator as the last token
                    ' opens an item starting at n + 1 whose length is never written.
                    GoTo getN
                End If
            End If
            If index = n Then
                NLength(NItem) = index - NStart(NItem) + 1
            End If
getN:
        Next

        Exit Sub

    End Sub

    ''' <summary>
    ''' Splits at the first top-level bitwise or shift operator, with the same left/right layout as
    ''' the other Take_First routines; the operator is in neither part.
    ''' </summary>
    Public Sub Take_First_BitOP(ByVal n As Integer, ByVal x() As String, ByVal dpth() As Integer, _
                                        ByRef n1 As Integer, ByVal x1() As String, _
                                        ByRef n2 As Integer, ByVal x2() As String)


        Dim kk As Integer
        Dim pp As Integer
        Dim SymOpe1 As String = ""
        Dim SymOpe2 As String = ""
        Dim SymOpe3 As String = ""
        Dim SymOpe4 As String = ""
        Dim SymOpe5 As String = ""
        Dim j As Integer

        ' get the boolean operator and R.H.S pos
        '  ---- find the lowest level of boolean operator
        If Form1.ILANG = 1 OrElse Form1.ILANG = 2 OrElse Form1.ILANG = 3 _
            OrElse Form1.ILANG = 4 OrElse Form1.ILANG = 5 OrElse Form1.ILANG = 6 Then

        ElseIf Form1.ILANG = 7 Then
            ' Only ILANG 7 sets operators (&, |, <<, >>, ^); ILANG 8 to 14 show a message box and
            ' reach Stop.
            SymOpe1 = "&"
            SymOpe2 = "|"
            SymOpe3 = "<<"
            SymOpe4 = ">>"
            SymOpe5 = "^"
        ElseIf Form1.ILANG = 8 Then
            MsgBox("form1.ILANG = 12")
            Stop
        ElseIf Form1.ILANG = 9 Then
            MsgBox("form1.ILANG = 12")
            Stop
        ElseIf Form1.ILANG = 10 Then
            MsgBox("form1.ILANG = 12")
            Stop
        ElseIf Form1.ILANG = 11 Then
            MsgBox("form1.ILANG = 12")
            Stop
        ElseIf Form1.ILANG = 12 Then
            MsgBox("form1.ILANG = 12")
            Stop
        ElseIf Form1.ILANG = 13 Then
            MsgBox("form1.ILANG = 13")
            Stop
        ElseIf Form1.ILANG = 14 Then
            MsgBox("form1.ILANG = 14")
            Stop
        End If

        pp = 0

        ' The leftmost depth-0 match wins, so "a & b | c" gives x1 = a and x2 = b | c.
        For kk = 1 To n
            If dpth(kk) = 0 Then
                If x(kk).ToLower = SymOpe1 OrElse x(kk).ToLower = SymOpe2 _
                        OrElse x(kk).ToLower = SymOpe3 OrElse x(kk).ToLower = SymOpe4 _
                        OrElse x(kk).ToLower = SymOpe5 Then
                    pp = kk
                    Exit For
                End If
            End If
        Next

        If pp = 0 Then
            n1 = 0
            n2 = 0
        Else
            Call EXTRT(n, x, 1, pp - 1, n1, x1)
            Call EXTRT(n, x, pp + 1, n, n2, x2)
        End If

        Exit Sub

    End Sub

End Module
