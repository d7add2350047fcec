' Decides whether a token list B(1..NB) fits a grammar pattern A(1..NA) made of literal tokens and
' markers such as <<<name>>> rule references, ||| and &&& splits, a leading ~~~ negation, {{{ ,,,
' }}} choice groups and [[[ ]]] optional groups. MatchQ is the recursive core: it runs shape
' filters for some rule names and resolves a lone <<<name>>> through the rule table on Form1
' (BNF_head, NBNF, BNF). It splits patterns at operators and peels matching leading tokens or
' bracket groups off both lists before recursing on what remains. The token predicates (VarQ,
' IntegerQ, ReaLQ, RealExpQ, StrgQ, the comment tests, FunctionWithNoParen) answer the built-in
' names, and FunctionWithNoParen calls back into MatchQx, so rules and predicates recurse into
' each other. Many branches read the shared Form1.ILANG setting, and the rule table must be filled
' before a <<<name>>> is matched.
Option Strict Off
Option Explicit On

Module Match
    ''' <summary>
    ''' Wraps one pattern string in a one-element array (index 0 unused) and matches B against it.
    ''' Level is only handed on, one higher per recursive call, and no branch of MatchQ reads it, so
    ''' starting &lt;&lt;&lt;label&gt;&gt;&gt; at 1000 instead of 1 marks those calls apart without
    ''' changing the result.
    ''' </summary>
    Function MatchQx(ByVal Strg As String, ByVal NB As Integer, ByVal B() As String) As Boolean
        Dim A(1) As String

        A(1) = Strg
        If Strg.ToLower = "<<<label>>>" Then
            MatchQx = MatchQ(1, A, NB, B, 1000)
        Else
            MatchQx = MatchQ(1, A, NB, B, 1)
        End If
    End Function
    ''' <summary>
    ''' Returns True when B(1..NB) fits pattern A(1..NA); both arrays are used from index 1. Empty
    ''' lists are settled first, then filters keyed on the pattern name can reject B early. From
    ''' MatchPattern on, the result comes from one branch chosen by the shape of A: a single token
    ''' (built-in predicate, rule lookup or literal) or a multi-token pattern (operators, groups,
    ''' typed leading token, &lt;&lt;&lt;name&gt;&gt;&gt; followed by a separator, or equal literal
    ''' heads). Branches recurse on smaller slices copied out by EXTRT, so nesting depth grows with
    ''' pattern and input length.
    ''' </summary>
    Public Function MatchQ(ByVal NA As Integer, ByVal A() As String, ByVal NB As Integer, ByVal B() As String, ByVal Level As Integer) As Boolean
        Dim i As Integer
        Dim j As Integer
        Dim iBNF As Integer
        ' Scratch buffer for the sub-pattern passed to the next recursive call. It is refilled
        ' before each use, and the callee works in its own locals, so refilling it after a call
        ' returns does not disturb an outer level.
        Dim BNF_strg(1000) As String '21-JUN-2005
        Dim MExprStrgQ As Boolean
        Dim kk As Integer
        Dim NLterm As Integer
        Dim index As Integer
        Dim NRterm As Integer
        Dim DepthSbef As Integer
        Dim DepthSaft As Integer
        Dim DepthS1 As Integer
        Dim M As Integer
        Dim MM As Integer
        Dim B1 As Integer
        Dim B2 As Integer
        Dim S As String
        ' DepthA holds the nesting depth LineDepth gives each token of A, and T the same for B; a
        ' value of 0 marks a token at top level, which is how top-level commas, operators and
        ' closing brackets are recognised below.
        Dim DepthA(5000) As Integer
        Dim T() As Integer
        Dim nincr As Integer
        Dim Nnext As Integer
        Dim nexpr As Integer
        Dim Nif As Integer
        Dim NL As Integer
        Dim L As String
        Dim NS As Integer
        Dim NA1 As Integer
        Dim NS1 As Integer
        Dim NB1 As Integer
        Dim NT As Integer
        Dim BB As Integer
        Dim AA As Integer
        Dim NLL As Integer
        Dim NRL As Integer
        Dim NL1 As Integer
        Dim NR1 As Integer
        Dim LL() As String
        Dim LR() As String
        Dim NL2 As Integer
        Dim NR2 As Integer
        Dim AAA() As String
        Dim BBB() As String
        Dim NL3 As Integer
        Dim NR3 As Integer
        Dim NA2 As Integer
        Dim NB2 As Integer
        Dim TA() As String
        Dim TB() As String
        Dim NATA As Integer
        Dim NBTB As Integer
        Dim AAAA() As String
        Dim BBBB() As String
        Dim iLast As Integer
        Dim NA3 As Integer
        Dim NB3 As Integer
        Dim AAAAA() As String
        Dim BBBBB() As String

        'A(1..NA) and B(1..NB) must match according to rules specifed here

        If NB = 0 Then
            ' An empty B matches an empty pattern, <<<Anything>>>, or a pattern that OptionExpr
            ' accepts; tails left empty by the slicing branches below end up here, for example
            ' after a call pattern has consumed all of B.
            If NA = 0 Then
                MatchQ = True
                Exit Function
            Else
                If A(1) = "<<<Anything>>>" OrElse OptionExpr(NA, A) Then
                    MatchQ = True
                    Exit Function
                Else
                    MatchQ = False
                    Exit Function
                End If
            End If
        ElseIf NA <= 0 OrElse NB <= 0 Then
            ' With B non-empty, an empty pattern (or a negative count) cannot match.
            MatchQ = False
            Exit Function
        Else
            ' T is sized before LineDepth fills it; later filters and the group-matching branches
            ' read T(i) = 0 as B(i) being at top level.
            ReDim T(5000)
            LineDepth(NB, B, T)

            If NA = 1 Then
                ' Expression-like rules need balanced parentheses in B and no top-level comma.
                ' Example: "a ) + ( b" drops to depth -1 at the second token and fails at once; "f
                ' ( a , b )" passes because its comma sits inside the parentheses, while "a , b"
                ' is rejected by the second loop.
                If A(1) = "<<<MExprQ>>>" OrElse A(1) = "<<<MTermQ>>>" OrElse A(1) = "<<<STermQ>>>" Then
                    DepthSbef = 0
                    For index = 1 To NB
                        If B(index) = "(" Then
                            DepthSbef = DepthSbef + 1
                        ElseIf B(index) = ")" Then
                            DepthSbef = DepthSbef - 1
                        End If
                        If DepthSbef = -1 Then
                            MatchQ = False
                            Exit Function
                        End If
                    Next
                    If DepthSbef <> 0 Then
                        MatchQ = False
                        Exit Function
                    End If
                    For index = 1 To NB
                        If T(index) = 0 Then
                            If B(index) = "," Then
                                MatchQ = False
                                Exit Function
                            End If
                        End If
                    Next
                End If
            End If
            '27-APR-2009
            If NA = 1 AndAlso A(1) = "<<<MTermQ>>>" Then  '03-APR-2009
                ' Picks the power operator token for the current Form1.ILANG; settings 8 to 14
                ' show the value in a message box and break into the debugger instead.
                Select Case Form1.ILANG
                    Case 1, 2
                        S = "**"
                    Case 3
                        S = "^"
                    Case 4
                        S = "^"
                    Case 5
                        S = "**"
                    Case 6
                        S = "^"
                    Case 7
                        S = "pow"
                    Case 8
                        MsgBox("form1.ILANG = 8")
                        System.Diagnostics.Debugger.Break()
                    Case 9
                        MsgBox("form1.ILANG = 9")
                        System.Diagnostics.Debugger.Break()
                    Case 10
                        MsgBox("form1.ILANG = 10")
                        System.Diagnostics.Debugger.Break()
                    Case 11
                        MsgBox("form1.ILANG = 11")
                        System.Diagnostics.Debugger.Break()
                    Case 12
                        MsgBox("form1.ILANG = 12")
                        System.Diagnostics.Debugger.Break()
                    Case 13
                        MsgBox("form1.ILANG = 13")
                        System.Diagnostics.Debugger.Break()
                    Case 14
                        MsgBox("form1.ILANG = 14")
                        System.Diagnostics.Debugger.Break()
                End Select
                ' In <<<MTermQ>>> a top-level + or - is allowed only as the sign of an exponent,
                ' directly after the power operator (or ".^" when ILANG is 4), as in "x ** - 2".
                ' The scan starts at index 2, so a leading sign passes, and the first signed
                ' exponent jumps straight to MatchPattern, skipping the filters that follow; any
                ' other top-level + or - rejects B, for example "a + b".
                For index = 2 To NB
                    If T(index) = 0 Then
                        If B(index) = "+" OrElse B(index) = "-" Then
                            If B(index - 1) = S OrElse (Form1.ILANG = 4 AndAlso B(index - 1) = ".^") Then
                                GoTo MatchPattern
                            Else
                                MatchQ = False
                                Exit Function
                            End If
                        End If
                    End If
                Next
            End If

            If NA = 1 Then
                ' A multi-token B that starts with "if", in any case, is not a term.
                If A(1) = "<<<MTermQ>>>" OrElse A(1) = "<<<STermQ>>>" Then
                    If NB > 1 Then
                        If B(1).ToLower = "if" Then
                            MatchQ = False
                            Exit Function
                        End If
                    End If
                End If
            End If

            ' A single object may not contain one of the listed logical, comparison, additive or
            ' division operators at top level; the comparison is exact, so only these lowercase
            ' spellings are caught.
            If NA = 1 AndAlso A(1) = "<<<ObjectSingleQ>>>" Then
                For index = 1 To NB
                    If T(index) = 0 Then
                        If B(index) = "and" OrElse B(index) = "or" OrElse B(index) = "xor" OrElse _
                                    B(index) = "and" OrElse B(index) = "andalso" OrElse B(index) = "or" OrElse B(index) = "orelse" OrElse B(index) = ">=" OrElse B(index) = "<=" OrElse B(index) = "=" OrElse B(index) = "<>" OrElse B(index) = "/" OrElse B(index) = "\" OrElse B(index) = "+" OrElse B(index) = "-" Then
                            MatchQ = False
                            Exit Function
                        End If
                    End If
                Next
            End If

            ' Exclusions by full sub-match: B that also parses as <<<Output_StmtQ>>> is not a
            ' <<<methodq>>>, and B that parses as <<<If_HeaderQ>>> is not an <<<exeq>>>. Each
            ' check runs a whole extra match before the main one, and A(1) is compared in lower
            ' case, so the rule head may be spelled in any case.
            If NA = 1 AndAlso A(1).ToLower = "<<<methodq>>>" AndAlso MatchQx("<<<Output_StmtQ>>>", NB, B) Then
                MatchQ = False
                Exit Function
            End If
            If NA = 1 AndAlso A(1).ToLower = "<<<exeq>>>" AndAlso MatchQx("<<<If_HeaderQ>>>", NB, B) Then
                MatchQ = False
                Exit Function
            End If
            ' A lone "if", "elseif" or "while" token is not an <<<ObjectSingleQ>>>, even though
            ' VarQ accepts "if" when ILANG is 1 or 2.
            If NA = 1 AndAlso A(1).ToLower = "<<<objectsingleq>>>" AndAlso NB = 1 Then
                If B(1).ToLower = "if" OrElse B(1).ToLower = "elseif" OrElse B(1).ToLower = "while" Then
                    MatchQ = False
                    Exit Function
                End If
            End If
            ' A list item may not begin with a "." token; B(1) exists here because NB is positive.
            If NA = 1 AndAlso A(1).ToLower = "<<<listitemq>>>" AndAlso B(1) = "." Then
                MatchQ = False
                Exit Function
            End If

MatchPattern:
            ' Reached directly or through the GoTo above. MatchQ is reset to False, so branches
            ' that assign nothing (a failed VarQ or VarQx head, a bracket group with no usable
            ' closer in B) return False.
            ReDim BNF_strg(1000) ' 21-JUN-2005
            MatchQ = False
            ' One-token pattern: built-in names are tested first with SAME, then any other token
            ' starting with "<<<" is looked up as a rule head, and anything else is a literal that
            ' must equal B's single token.
            If NA = 1 Then
                If SAME(A(1), "<<<Anything>>>") Then
                    MatchQ = True
                ElseIf SAME(A(1), "<<<Any_One>>>") Then
                    MatchQ = NB = 1
                ElseIf SAME(A(1), "<<<Not_Yet>>>") Then
                    ' <<<Not_Yet>>> matches nothing, so an alternative written with it is never
                    ' chosen.
                    MatchQ = False
                ElseIf SAME(A(1), "<<<VarQ>>>") Then
                    ' Token predicates need B to be exactly one token; a name split into three
                    ' tokens such as "x . y" fails here even though VarQ accepts "x.y".
                    MatchQ = NB = 1 AndAlso VarQ(B(1))
                ElseIf SAME(A(1), "<<<VarQx>>>") Then
                    MatchQ = NB = 1 AndAlso VarQx(B(1))
                ElseIf SAME(A(1), "<<<IntegerQ>>>") Then
                    MatchQ = NB = 1 AndAlso IntegerQ(B(1))
                ElseIf SAME(A(1), "<<<RealQ>>>") Then
                    MatchQ = NB = 1 AndAlso ReaLQ(B(1))
                ElseIf SAME(A(1), "<<<RealExpQ>>>") Then
                    MatchQ = NB = 1 AndAlso RealExpQ(B(1))
                ElseIf SAME(A(1), "<<<StrgQ>>>") Then
                    MatchQ = NB = 1 AndAlso StrgQ(B(1))
                ElseIf SAME(A(1), "<<<CommentStrg>>>") Then
                    ' The comment, meta-command and no-paren tests receive the whole list, because
                    ' they decide for themselves how many tokens they take.
                    MatchQ = CommentStrgQ(NB, B)
                ElseIf SAME(A(1), "<<<MetaCommandQ>>>") Then
                    MatchQ = MetaCommandQ(NB, B)
                ElseIf SAME(A(1), "<<<NCLCommentStrg>>>") Then
                    MatchQ = NCLCommentStrgQ(NB, B)
                ElseIf SAME(A(1), "<<<FunctionWithNoParen>>>") Then
                    MatchQ = FunctionWithNoParen(NB, B)
                ElseIf Left(A(1), 3) = "<<<" Then
                    'find i where BNF_head(i) matches A(1)
                    For i = 1 To Form1.N_BNF_Item
                        ' The first head that SAME equates with A(1) wins; iBNF stays 0 when none
                        ' does.
                        If SAME(A(1), Form1.BNF_head(i)) Then
                            iBNF = i
                            Exit For
                        End If
                    Next
                    If iBNF > 0 Then
                        ' The rule body is copied line by line into BNF_strg and matched as a
                        ' pattern in its own right, so a body such as "a ||| b" is handled by the
                        ' operator branch below.
                        kk = Form1.NBNF(iBNF) 'kk is the number of lines in the i-th BNF definition
                        For j = 1 To kk
                            BNF_strg(j) = Form1.BNF(iBNF, j)
                        Next
                        MatchQ = MatchQ(kk, BNF_strg, NB, B, Level + 1)
                    Else
                        ' An unknown rule name is fatal: after the message box, End terminates the
                        ' whole application, so every <<<name>>> a pattern can reach must be
                        ' defined in the table.
                        S = "BNF definition not found ! (" & A(1) & "). program exit !!!"
                        MsgBox(S)
                        End
                    End If
                Else
                    ' not a BNF - if both A[1] and B[1] are single lines - they must match!
                    If NB = 1 AndAlso SAME(A(1), B(1)) Then
                        MatchQ = True
                    Else
                        MatchQ = False
                    End If
                    Exit Function
                End If
            Else
                ' Multi-token pattern. NthOccurance(..., 1) is used as the position of the first
                ' ||| or &&& token, with 0 meaning there is none.
                NLterm = NthOccurance(NA, A, "|||", 1)
                NRterm = NthOccurance(NA, A, "&&&", 1)
                ' Patterns where the ||| operator are at TOP level can be treated 'LOGICALLY'
                ' As they are OR operations - eg
                ' <<<xxx>>> ::= a1 ||| a2 ||| a3 ||| a4
                ' and ||| is found at topmost level - just match B to a1, or a2, or a3 or a4
                If A(1) = "~~~" Then
                    ' A leading ~~~ negates everything after it, operators included: "~~~ a ||| b"
                    ' matches B exactly when "a ||| b" does not.
                    Call EXTRT(NA, A, 2, NA, NA1, BNF_strg)
                    MatchQ = Not MatchQ(NA1, BNF_strg, NB, B, Level + 1)
                ElseIf NLterm = 0 AndAlso NRterm > 0 Then
                    ' Only &&&: B must match both the part before and the part after the first
                    ' &&&; the right part is tried only when the left succeeded, and further &&&
                    ' splits in it are handled by the recursive call.
                    Call EXTRT(NA, A, 1, NRterm - 1, NA1, BNF_strg)
                    MatchQ = MatchQ(NA1, BNF_strg, NB, B, Level + 1)
                    If MatchQ Then
                        Call EXTRT(NA, A, NRterm + 1, NA, NA1, BNF_strg)
                        MatchQ = MatchQ(NA1, BNF_strg, NB, B, Level + 1)
                    End If
                ElseIf NLterm > 0 AndAlso NRterm = 0 Then
                    ' Only |||: the left alternative is tried first and the remainder only if it
                    ' fails, so "a ||| b ||| c" becomes a, else "b ||| c".
                    Call EXTRT(NA, A, 1, NLterm - 1, NA1, BNF_strg)
                    MatchQ = MatchQ(NA1, BNF_strg, NB, B, Level + 1)
                    If MatchQ = False Then
                        Call EXTRT(NA, A, NLterm + 1, NA, NA1, BNF_strg)
                        MatchQ = MatchQ(NA1, BNF_strg, NB, B, Level + 1)
                    End If
                ElseIf NLterm > 0 AndAlso NRterm > 0 Then
                    ' With both operators, whichever comes first splits A. "a ||| b &&& c" means
                    ' a, or else b and c; "a &&& b ||| c" means a and (b or c), so the earlier
                    ' operator binds loosest.
                    If NLterm < NRterm Then
                        Call EXTRT(NA, A, 1, NLterm - 1, NA1, BNF_strg)
                        MatchQ = MatchQ(NA1, BNF_strg, NB, B, Level + 1)
                        If MatchQ = False Then
                            Call EXTRT(NA, A, NLterm + 1, NA, NA1, BNF_strg)
                            MatchQ = MatchQ(NA1, BNF_strg, NB, B, Level + 1)
                        End If
                    Else
                        Call EXTRT(NA, A, 1, NRterm - 1, NA1, BNF_strg)
                        MatchQ = MatchQ(NA1, BNF_strg, NB, B, Level + 1)
                        If MatchQ Then
                            Call EXTRT(NA, A, NRterm + 1, NA, NA1, BNF_strg)
                            MatchQ = MatchQ(NA1, BNF_strg, NB, B, Level + 1)
                        End If
                    End If
                Else
                    ' LL and LR hold the left and right pieces that JoinList splices into a new
                    ' pattern in BNF_strg.
                    ReDim LL(2000)
                    ReDim LR(2000) '21-JUN-2005
                    ' A {{{ ... }}} group is a choice of alternatives separated by ,,, with each
                    ' alternative followed by the rest of A after }}}. Example: "{{{ x ,,, y }}}
                    ' z" first tries "x z"; on failure it rebuilds "{{{ y }}} z", whose group has
                    ' no ,,, and so becomes "y z". An empty "{{{ }}}" fails.
                    If A(1) = "{{{" Then
                        NRterm = NthOccurance(NA, A, "}}}", 1)
                        If NRterm = 2 Then
                            MatchQ = False
                            Exit Function
                        End If
                        NLL = NthOccurance(NA, A, ",,,", 1)
                        ' No ,,, before }}} (an NLL beyond NRterm belongs to the rest of A): the
                        ' group is unwrapped and its contents matched followed by the tail.
                        If NLL = 0 OrElse NLL >= NRterm Then
                            Call EXTRT(NA, A, 2, NRterm - 1, NL1, LL)
                            Call EXTRT(NA, A, NRterm + 1, NA, NR1, LR)
                            Call JoinList(NL1, LL, NR1, LR, NA1, BNF_strg)
                            MatchQ = MatchQ(NA1, BNF_strg, NB, B, Level + 1)
                        Else
                            Call EXTRT(NA, A, 2, NLL - 1, NL1, LL)
                            Call EXTRT(NA, A, NRterm + 1, NA, NR1, LR)
                            Call JoinList(NL1, LL, NR1, LR, NA1, BNF_strg)
                            MatchQ = MatchQ(NA1, BNF_strg, NB, B, Level + 1)
                            ' The first alternative failed: "{{{" is kept and joined to the rest
                            ' of A from after the first ,,, so the recursive call tries the next
                            ' alternative.
                            If MatchQ = False Then
                                NL1 = 1
                                LL(1) = "{{{"
                                Call EXTRT(NA, A, NLL + 1, NA, NR1, LR)
                                Call JoinList(NL1, LL, NR1, LR, NA1, BNF_strg)
                                MatchQ = MatchQ(NA1, BNF_strg, NB, B, Level + 1)
                            End If
                        End If
                    ElseIf A(1) = "[[[" Then
                        ' A [[[ ... ]]] group is optional: A without it (the tokens after ]]]) is
                        ' tried first, then the contents spliced in front of that tail. Example:
                        ' "[[[ , x ]]] y" tries "y", then ", x y".
                        NRterm = NthOccurance(NA, A, "]]]", 1)
                        Call EXTRT(NA, A, NRterm + 1, NA, NA1, BNF_strg)
                        MatchQ = MatchQ(NA1, BNF_strg, NB, B, Level + 1)
                        If MatchQ = False Then
                            Call EXTRT(NA, A, 2, NRterm - 1, NL1, LL)
                            Call EXTRT(NA, A, NRterm + 1, NA, NR1, LR)
                            Call JoinList(NL1, LL, NR1, LR, NA1, BNF_strg)
                            MatchQ = MatchQ(NA1, BNF_strg, NB, B, Level + 1)
                        End If
                    ElseIf A(1) = "<<<Any_One>>>" Then
                        ' Inside a longer pattern <<<Any_One>>> consumes B(1) whatever it is, and
                        ' the rest of A must match B(2..NB).
                        Call EXTRT(NA, A, 2, NA, NL2, LL)
                        Call EXTRT(NB, B, 2, NB, NR2, LR)
                        MatchQ = MatchQ(NL2, LL, NR2, LR, Level + 1)
                    ElseIf A(1) = "<<<label>>>" Then
                        ' A leading <<<label>>> requires a label at the start of B: Nif counts the
                        ' B tokens it took (1 or 2), and 0 makes the match fail. Settings 1 and 2
                        ' test one token against <<<old_label>>> before two against
                        ' <<<new_label>>>; 3 and 7 try two tokens before one and need NB >= 2, so
                        ' a label with nothing after it fails; 5 accepts only a two-token label.
                        ' Each probe is a one-token pattern, so it goes through the rule lookup
                        ' and not back into this branch.
                        Nif = 0
                        If Form1.ILANG = 1 OrElse Form1.ILANG = 2 Then
                            Call EXTRT(NB, B, 1, 1, NR2, LR)
                            If MatchQx("<<<old_label>>>", NR2, LR) Then
                                Nif = 1
                            ElseIf NB >= 2 Then
                                Call EXTRT(NB, B, 1, 2, NR2, LR)
                                If MatchQx("<<<new_label>>>", NR2, LR) Then
                                    Nif = 2
                                End If
                            Else
                                Nif = 0
                            End If
                        ElseIf Form1.ILANG = 3 Then
                            ' VB code <<<label>>> can occur at start of line - so if it exists it must be followed by something
                            If NB >= 2 Then
                                Call EXTRT(NB, B, 1, 2, NR2, LR)
                                If MatchQx("<<<label>>>", NR2, LR) Then
                                    Nif = 2
                                End If
                                If Nif = 0 Then
                                    Call EXTRT(NB, B, 1, 1, NR2, LR)
                                    If MatchQx("<<<label>>>", NR2, LR) Then
                                        Nif = 1
                                    End If
                                End If
                            Else
                                Nif = 0
                            End If
                        ElseIf Form1.ILANG = 4 Then
                            MsgBox("form1.ILANG = 4")
                            System.Diagnostics.Debugger.Break()
                        ElseIf Form1.ILANG = 5 Then
                            ' <<<label>>> can occur ONLY at end of B (as B is reversed)
                            ' See /* interESStrg header */ where <<<label>>> is explicitly present in header as it is present in source code
                            ' And /* interexestrg exebody */ where <<<label>>> is at start of list
                            If NB >= 2 Then
                                Call EXTRT(NB, B, 1, 2, NR2, LR)
                                If MatchQx("<<<label>>>", NR2, LR) Then
                                    Nif = 2
                                End If
                            End If
                        ElseIf Form1.ILANG = 6 Then
                            MsgBox("form1.ILANG = 6")
                            System.Diagnostics.Debugger.Break()
                        ElseIf Form1.ILANG = 7 Then
                            If NB >= 2 Then
                                Call EXTRT(NB, B, 1, 2, NR2, LR)
                                If MatchQx("<<<label>>>", NR2, LR) Then
                                    Nif = 2
                                End If
                                If Nif = 0 Then
                                    Call EXTRT(NB, B, 1, 1, NR2, LR)
                                    If MatchQx("<<<label>>>", NR2, LR) Then
                                        Nif = 1
                                    End If
                                End If
                            Else
                                Nif = 0
                            End If
                        ElseIf Form1.ILANG = 8 Then
                            MsgBox("form1.ILANG = 8")
                            System.Diagnostics.Debugger.Break()
                        ElseIf Form1.ILANG = 9 Then
                            MsgBox("form1.ILANG = 9")
                            System.Diagnostics.Debugger.Break()
                        ElseIf Form1.ILANG = 10 Then
                            MsgBox("form1.ILANG = 10")
                            System.Diagnostics.Debugger.Break()
                        ElseIf Form1.ILANG = 11 Then
                            MsgBox("form1.ILANG = 11")
                            System.Diagnostics.Debugger.Break()
                        ElseIf Form1.ILANG = 12 Then
                            MsgBox("form1.ILANG = 12")
                            System.Diagnostics.Debugger.Break()
                        ElseIf Form1.ILANG = 13 Then
                            MsgBox("form1.ILANG = 13")
                            System.Diagnostics.Debugger.Break()
                        ElseIf Form1.ILANG = 14 Then
                            MsgBox("form1.ILANG = 14")
                            System.Diagnostics.Debugger.Break()
                        End If
                        ' B resumes after the label tokens: B(2..NB) after one, B(3..NB) after
                        ' two.
                        If Nif = 1 Then
                            'A(2..NA) with B(2..NB)
                            Call EXTRT(NA, A, 2, NA, NL2, LL)
                            Call EXTRT(NB, B, 2, NB, NR2, LR)
                            MatchQ = MatchQ(NL2, LL, NR2, LR, Level + 1)
                        ElseIf Nif = 2 Then
                            'A(2..NA) with B(3..NB)
                            Call EXTRT(NA, A, 2, NA, NL2, LL)
                            Call EXTRT(NB, B, 3, NB, NR2, LR)
                            MatchQ = MatchQ(NL2, LL, NR2, LR, Level + 1)
                        Else
                            MatchQ = False
                        End If
                    ElseIf A(1) = "<<<IntegerQ>>>" Then
                        ' Typed head: B(1) must pass the predicate named by A(1), and the rest of
                        ' A must match the rest of B; AndAlso skips the recursive match when the
                        ' head test fails.
                        Call EXTRT(NA, A, 2, NA, NL2, LL)
                        Call EXTRT(NB, B, 2, NB, NR2, LR)
                        MatchQ = IntegerQ(B(1)) AndAlso MatchQ(NL2, LL, NR2, LR, Level + 1)
                    ElseIf A(1) = "<<<RealQ>>>" Then
                        Call EXTRT(NA, A, 2, NA, NL2, LL)
                        Call EXTRT(NB, B, 2, NB, NR2, LR)
                        MatchQ = ReaLQ(B(1)) AndAlso MatchQ(NL2, LL, NR2, LR, Level + 1)
                    ElseIf A(1) = "<<<RealExpQ>>>" Then
                        Call EXTRT(NA, A, 2, NA, NL2, LL)
                        Call EXTRT(NB, B, 2, NB, NR2, LR)
                        MatchQ = RealExpQ(B(1)) AndAlso MatchQ(NL2, LL, NR2, LR, Level + 1)
                    ElseIf A(1) = "<<<StrgQ>>>" Then
                        Call EXTRT(NA, A, 2, NA, NL2, LL)
                        Call EXTRT(NB, B, 2, NB, NR2, LR)
                        MatchQ = StrgQ(B(1)) AndAlso MatchQ(NL2, LL, NR2, LR, Level + 1)
                    ElseIf A(1) = "<<<CommentStrg>>>" Then
                        ' CommentStrgQ is given all of B and is False unless NB = 1, so this
                        ' branch succeeds only for a single comment token, with the rest of A then
                        ' matched against an empty list through the NB = 0 rules.
                        Call EXTRT(NA, A, 2, NA, NL2, LL)
                        Call EXTRT(NB, B, 2, NB, NR2, LR)
                        MatchQ = CommentStrgQ(NB, B) AndAlso MatchQ(NL2, LL, NR2, LR, Level + 1)
                    ElseIf A(1) = "<<<VarQ>>>" Then
                        ' No Else: when B(1) is not a variable, MatchQ keeps the False set at
                        ' MatchPattern.
                        If VarQ(B(1)) Then
                            Call EXTRT(NA, A, 2, NA, NL2, LL)
                            Call EXTRT(NB, B, 2, NB, NR2, LR)
                            MatchQ = MatchQ(NL2, LL, NR2, LR, Level + 1)
                        End If
                    ElseIf A(1) = "<<<VarQx>>>" Then
                        If VarQx(B(1)) Then
                            Call EXTRT(NA, A, 2, NA, NL2, LL)
                            Call EXTRT(NB, B, 2, NB, NR2, LR)
                            MatchQ = MatchQ(NL2, LL, NR2, LR, Level + 1)
                        End If
                    ElseIf A(1) = "(" Then
                        ' A starts with "(" and so must B. NLterm becomes the first ")" in A at
                        ' depth 0, taken as the partner of A(1). If that closer ends A, B must end
                        ' with ")" and the insides are matched; otherwise B's first top-level ")"
                        ' closes its group, the insides are matched, then the tails after the two
                        ' closers.
                        If SAME(A(1), B(1)) Then
                            ReDim DepthA(5000)
                            LineDepth(NA, A, DepthA)
                            For i = 1 To NA
                                If A(i) = ")" AndAlso DepthA(i) = 0 Then
                                    NLterm = i
                                    Exit For
                                End If
                            Next
                            If NLterm = NA Then
                                If B(NB) = ")" Then
                                    Call EXTRT(NA, A, 2, NA - 1, NL2, LL)
                                    Call EXTRT(NB, B, 2, NB - 1, NR2, LR)
                                    MatchQ = MatchQ(NL2, LL, NR2, LR, Level + 1)
                                Else
                                    MatchQ = False
                                End If
                            Else
                                ' Only B's first top-level ")" is tried here, whereas the "[" and
                                ' "{" branches go on to later top-level closers when a split
                                ' fails.
                                For i = 1 To NB
                                    If B(i) = ")" AndAlso T(i) = 0 Then
                                        NRterm = i
                                        Exit For
                                    End If
                                Next
                                ' B's group ends B while A still has tokens after its closer: this
                                ' is accepted only when those tokens are a [[[ ... ]]] option, and
                                ' then without matching the group contents.
                                If NRterm = NB Then
                                    If A(NLterm + 1) = "[[[" AndAlso A(NA) = "]]]" Then
                                        'this case happens because of the rame used in <<<ASSIGNList>>>
                                        MatchQ = True
                                    Else
                                        MatchQ = False
                                    End If
                                Else
                                    MatchQ = False
                                    Call EXTRT(NA, A, 2, NLterm - 1, NL2, LL)
                                    Call EXTRT(NB, B, 2, NRterm - 1, NR2, LR)
                                    If MatchQ(NL2, LL, NR2, LR, Level + 1) Then
                                        Call EXTRT(NA, A, NLterm + 1, NA, NL2, LL)
                                        Call EXTRT(NB, B, NRterm + 1, NB, NR2, LR)
                                        If MatchQ(NL2, LL, NR2, LR, Level + 1) Then
                                            MatchQ = True
                                        End If
                                    End If
                                End If
                            End If
                        Else
                            MatchQ = False
                        End If
                    ElseIf A(1) = "[" Then 'A is an OPTION
                        If SAME(A(1), B(1)) Then 'A and B should be both optional; therefore they must BOTH begin with [
                            ReDim DepthA(5000)
                            LineDepth(NA, A, DepthA)
                            For i = 1 To NA ' need to find the first occurrence of "]" in A where the "depth" of "]" is 0
                                If A(i) = "]" AndAlso DepthA(i) = 0 Then
                                    NLterm = i
                                    Exit For
                                End If
                            Next
                            ' A's group is all of A: B's last token must be "]" and the insides
                            ' are compared; B's closer is taken to be B(NB) rather than searched
                            ' for.
                            If NLterm = NA Then
                                If B(NB) = "]" Then
                                    Call EXTRT(NA, A, 2, NA - 1, NL2, LL)
                                    Call EXTRT(NB, B, 2, NB - 1, NR2, LR)
                                    MatchQ = MatchQ(NL2, LL, NR2, LR, Level + 1)
                                Else
                                    MatchQ = False
                                End If
                            Else
                                'find the first occurrence of "]" in B where the depth of "]" is 0
                                For i = 1 To NB
                                    ' Top-level "]" tokens in B are tried in order as the partner
                                    ' of B(1): a split that fails on the insides or on the tails
                                    ' moves on to the next one, and the loop stops at the first
                                    ' success or when the candidate is B(NB).
                                    If B(i) = "]" AndAlso T(i) = 0 Then
                                        NRterm = i
                                        If NRterm = NB Then
                                            'this implies that the right bracket is the last symbol in B
                                            If A(NLterm + 1) = "[[[" AndAlso A(NA) = "]]]" Then
                                                'this case happens because of the rame used in <<<ASSIGNList>>>
                                                MatchQ = True
                                                Exit For
                                            Else
                                                MatchQ = False
                                                Exit For
                                            End If
                                        Else
                                            ' first match left and right of brackets
                                            MatchQ = False
                                            Call EXTRT(NA, A, 2, NLterm - 1, NL2, LL)
                                            Call EXTRT(NB, B, 2, NRterm - 1, NR2, LR)
                                            If MatchQ(NL2, LL, NR2, LR, Level + 1) Then
                                                Call EXTRT(NA, A, NLterm + 1, NA, NL2, LL)
                                                Call EXTRT(NB, B, NRterm + 1, NB, NR2, LR)
                                                If MatchQ(NL2, LL, NR2, LR, Level + 1) Then
                                                    MatchQ = True
                                                    Exit For
                                                End If
                                            End If
                                        End If
                                    End If
                                Next i
                            End If
                        Else
                            MatchQ = False
                        End If
                    ElseIf A(1) = "{" Then
                        ' Same scheme as the "[" branch for brace groups, including the [[[ ]]]
                        ' case when B's closer is its last token.
                        If SAME(A(1), B(1)) Then
                            ReDim DepthA(5000)
                            LineDepth(NA, A, DepthA)
                            For i = 1 To NA
                                If A(i) = "}" AndAlso DepthA(i) = 0 Then
                                    NLterm = i
                                    Exit For
                                End If
                            Next

                            If NLterm = NA Then
                                If B(NB) = "}" Then
                                    Call EXTRT(NA, A, 2, NA - 1, NL2, LL)
                                    Call EXTRT(NB, B, 2, NB - 1, NR2, LR)
                                    MatchQ = MatchQ(NL2, LL, NR2, LR, Level + 1)
                                Else
                                    MatchQ = False
                                End If
                            Else
                                For i = 1 To NB
                                    If B(i) = "}" AndAlso T(i) = 0 Then
                                        NRterm = i
                                        If NRterm = NB Then
                                            If A(NLterm + 1) = "[[[" AndAlso A(NA) = "]]]" Then
                                                MatchQ = True
                                                Exit For
                                            Else
                                                MatchQ = False
                                                Exit For
                                            End If
                                        Else
                                            MatchQ = False
                                            Call EXTRT(NA, A, 2, NLterm - 1, NL2, LL)
                                            Call EXTRT(NB, B, 2, NRterm - 1, NR2, LR)
                                            If MatchQ(NL2, LL, NR2, LR, Level + 1) Then
                                                Call EXTRT(NA, A, NLterm + 1, NA, NL2, LL)
                                                Call EXTRT(NB, B, NRterm + 1, NB, NR2, LR)
                                                If MatchQ(NL2, LL, NR2, LR, Level + 1) Then
                                                    MatchQ = True
                                                    Exit For
                                                End If
                                            End If
                                        End If
                                    End If
                                Next i
                            End If
                        Else
                            MatchQ = False
                        End If
                    Else
                        ' A starts with a rule name followed by more tokens, so the code must
                        ' decide how many B tokens the name consumes; it finds a split point in B
                        ' according to what A(2) is.
                        If Left(A(1), 3) = "<<<" Then
                            If A(2) = "{{{" Then
                                ' A(2) opens a choice group: only the first token of the first
                                ' alternative is used, as the literal after the name, giving "name
                                ' token rest". Example: "<<<X>>> {{{ ; ,,, , }}} <<<Y>>>" tries
                                ' "<<<X>>> ; <<<Y>>>", then "<<<X>>> {{{ , }}} <<<Y>>>", whose
                                ' single alternative yields "<<<X>>> , <<<Y>>>".
                                S = A(3)
                                NRterm = NthOccurance(NA, A, "}}}", 1)
                                Call EXTRT(NA, A, NRterm + 1, NA, NR2, LR)
                                NL3 = 2
                                LL(1) = A(1)
                                LL(2) = S
                                Call JoinList(NL3, LL, NR2, LR, NA1, BNF_strg)
                                MatchQ = MatchQ(NA1, BNF_strg, NB, B, Level + 1)
                                If MatchQ = False Then
                                    NLL = NthOccurance(NA, A, ",,,", 1)
                                    If NLL > 0 AndAlso NLL < NRterm Then
                                        Call EXTRT(NA, A, NLL + 1, NA, NR2, LR)
                                        NL3 = 2
                                        LL(1) = A(1)
                                        LL(2) = "{{{"
                                        Call JoinList(NL3, LL, NR2, LR, NA1, BNF_strg)
                                        MatchQ = MatchQ(NA1, BNF_strg, NB, B, Level + 1)
                                    End If
                                End If
                            ElseIf A(2) = "[[[" Then
                                ' Optional group after the name: "name rest" is tried first (just
                                ' "name" when ]]] ends A, with NR2 = 0), then "name contents
                                ' rest". Example: "<<<X>>> [[[ , <<<Y>>> ]]]" has NRterm = 5,
                                ' tries "<<<X>>>", then "<<<X>>> , <<<Y>>>" with NL3 = 3.
                                NRterm = NthOccurance(NA, A, "]]]", 1)
                                If NRterm = NA Then
                                    NR2 = 0
                                Else
                                    Call EXTRT(NA, A, NRterm + 1, NA, NR2, LR)
                                End If
                                NL3 = 1
                                LL(1) = A(1)
                                Call JoinList(NL3, LL, NR2, LR, NA1, BNF_strg)
                                MatchQ = MatchQ(NA1, BNF_strg, NB, B, Level + 1)
                                If MatchQ = False Then
                                    NL3 = NRterm - 2
                                    For i = 3 To NRterm - 1
                                        LL(i - 1) = A(i)
                                    Next i
                                    Call JoinList(NL3, LL, NR2, LR, NA1, BNF_strg)
                                    MatchQ = MatchQ(NA1, BNF_strg, NB, B, Level + 1)
                                End If
                            ElseIf A(2) = "(" Then
                                S = "("
                                NL3 = 1
                                LL(1) = A(1)
                                ' NumberOccurance is evaluated once when the loop starts; the
                                ' check at the top of the body ends the loop as soon as a split
                                ' has succeeded.
                                For i = 1 To NumberOccurance(NB, B, S)
                                    If MatchQ Then
                                        Exit For
                                    End If
                                    NRterm = NthOccurance(NB, B, S, i)
                                    If NRterm >= 2 AndAlso T(NRterm) = 0 Then
                                        Call EXTRT(NB, B, 1, NRterm - 1, NR3, LR)
                                        If MatchQ(NL3, LL, NR3, LR, Level + 1) Then
                                            ' A's closer is the first ")" from index 3 with no
                                            ' depth check, so the pattern's contents here must not
                                            ' contain a ")" token.
                                            For j = 3 To NA
                                                If A(j) = ")" Then
                                                    NLterm = j
                                                    Exit For
                                                End If
                                            Next
                                            ReDim AAA(2000), BBB(2000)
                                            Call EXTRT(NA, A, 3, NLterm - 1, NA2, AAA)
                                            ' NRL is the first top-level ")" after the chosen "("
                                            ' in B.
                                            For j = NRterm + 1 To NB
                                                If B(j) = ")" AndAlso T(j) = 0 Then
                                                    NRL = j
                                                    Exit For
                                                End If
                                            Next
                                            ReDim AAAA(2000), BBBB(2000)
                                            Call EXTRT(NB, B, NRterm + 1, NRL - 1, NB2, BBB)

                                            ' Worked case: A = "<<<F>>> ( <<<E>>> )" and B = "f (
                                            ' x )" with both parentheses at top level: the "(" at
                                            ' 2 splits, "f" is matched to <<<F>>>, "x" to <<<E>>>,
                                            ' and NLterm = NA with NRL = NB gives True; a B with
                                            ' more tokens after its ")" fails against this A.
                                            If MatchQ(NA2, AAA, NB2, BBB, Level + 1) Then
                                                If NLterm = NA Then
                                                    If NRL = NB Then
                                                        MatchQ = True
                                                    ElseIf NRL <> NB Then
                                                        MatchQ = False
                                                    End If
                                                ElseIf NLterm <> NA Then
                                                    Call EXTRT(NA, A, NLterm + 1, NA, NA3, AAAA)
                                                    If NRL = NB Then
                                                        ' B has nothing after its ")" but A does: A's tail
                                                        ' is matched against an empty list, which succeeds
                                                        ' only through the NB = 0 rules.
                                                        NB3 = 0
                                                        BBBB(1) = ""
                                                    ElseIf NRL <> NB Then
                                                        Call EXTRT(NB, B, NRL + 1, NB, NB3, BBBB)
                                                    End If
                                                    MatchQ = MatchQ(NA3, AAAA, NB3, BBBB, Level + 1)
                                                End If
                                            End If
                                        End If
                                    End If
                                Next
                            Else
                                ' Any other A(2) is a separator: its occurrences in B, leftmost
                                ' first, at top level and not at position 1, are tried as the end
                                ' of the name's tokens until one succeeds. Example: A = "<<<X>>> =
                                ' <<<Y>>>" and B = "a = b + c" split at the "=": "a" must match
                                ' <<<X>>> and "b + c" must match <<<Y>>>.
                                S = A(2)
                                NL3 = 1
                                LL(1) = A(1)
                                For i = 1 To NumberOccurance(NB, B, S)
                                    If MatchQ Then
                                        Exit For
                                    End If
                                    NRterm = NthOccurance(NB, B, S, i)
                                    If NRterm >= 2 AndAlso T(NRterm) = 0 Then
                                        Call EXTRT(NB, B, 1, NRterm - 1, NR3, LR)
                                        If MatchQ(NL3, LL, NR3, LR, Level + 1) Then
                                            If NA <= 2 AndAlso NRterm = NB Then
                                                'for the case A = {{{xxx}}} ==> B = {xxxx} (MATCH)
                                                'or A = Add_Statement_Number{{{(...)}}} ==> B = AddStatementNumber{(...)} (MATCH)
                                                MatchQ = True
                                            ElseIf NA <= 2 AndAlso NRterm < NB Then
                                                'for the case A = {{{xxx}}} ==> B = {xxxx}*{yyyy} (MISMATCH)
                                                MatchQ = False
                                            Else
                                                ' The separator is consumed on both sides: A(3..NA)
                                                ' is matched against the part of B after it.
                                                ReDim AAAAA(2000), BBBBB(2000)
                                                Call EXTRT(NA, A, 3, NA, iLast, AAAAA)
                                                Call EXTRT(NB, B, NRterm + 1, NB, NB3, BBBBB)
                                                MatchQ = MatchQ(iLast, AAAAA, NB3, BBBBB, Level + 1)
                                            End If
                                        End If
                                    End If
                                Next
                            End If
                        ElseIf SAME(A(1), B(1)) Then
                            ' Literal head: equal first tokens (by SAME) are consumed and the
                            ' tails compared; unequal heads fail.
                            Call EXTRT(NA, A, 2, NA, NL3, LL)
                            Call EXTRT(NB, B, 2, NB, NR3, LR)
                            MatchQ = MatchQ(NL3, LL, NR3, LR, Level + 1)
                        Else
                            MatchQ = False
                        End If
                    End If
                End If
            End If
        End If
    End Function
    ''' <summary>
    ''' Identifier test, in an order that matters: empty fails; for ILANG 1 and 2 "if" is accepted
    ''' before the keyword check could reject it; other keywords fail; a single character must be a
    ''' letter; dotted names are split; "then" is rejected; finally the first and following
    ''' characters are checked against per-setting character sets.
    ''' </summary>
    Function VarQ(ByVal x As String) As Boolean
        Dim length As Integer
        ' Dim A, S As String makes both strings, so A holds the character code as text; with
        ' Option Strict Off the comparisons with 65, 90 and so on convert it back to a number.
        Dim A, S As String
        Dim i As Integer
        Dim bAlpha As Boolean
        Dim bAlNum As Boolean
        Dim IDOT As Integer

        length = Len(x) 'length=0 for NULL string
        If length = 0 Then
            VarQ = False
            Exit Function
        End If
        If (Form1.ILANG = 1 OrElse Form1.ILANG = 2) Then
            If x.ToLower = "if" Then
                VarQ = True
                Exit Function
            End If
        End If
        If KeyWordsQ(x) Then
            VarQ = False
            Exit Function
        End If

        ' Single letter A..Z or a..z is a Variable (for 'older' variable naming conventions)

        If length = 1 Then
            A = Asc(Mid(x, 1, 1)) 'single letter is Asc(65..90) or Asc(97..122)
            VarQ = (65 <= A AndAlso A <= 90) OrElse (97 <= A AndAlso A <= 122)
            Exit Function
        End If

        ' Dotted names: a leading dot is stripped and the rest rechecked, as in ".Name"; otherwise
        ' x is split at its first dot and both sides must pass, recursively, so "a.b.c" checks "a"
        ' and then "b.c". A trailing dot fails because the right side is empty.
        If Left(x, 1) = "." AndAlso Right(x, Len(x)) = "." Then
            VarQ = False
            Exit Function
        ElseIf Left(x, 1) = "." Then
            IDOT = Len(x)
            VarQ = VarQ(Right(x, IDOT - 1))
            Exit Function
        ElseIf InStr(x, ".") > 0 Then
            IDOT = InStr(x, ".")
            VarQ = VarQ(Left(x, IDOT - 1)) AndAlso VarQ(Right(x, Len(x) - IDOT))
            Exit Function
        End If
        If x.ToLower = "then" Then
            VarQ = False
            Exit Function
        End If

        ' The first character may be a letter or a digit, plus "@" for settings 1 and 2, "#" for 5
        ' and "$" for 6.
        A = Asc(Mid(x, 1, 1))
        bAlpha = (65 <= A AndAlso A <= 90) OrElse (97 <= A AndAlso A <= 122)
        bAlpha = bAlpha OrElse (48 <= A AndAlso A <= 57)
        If Form1.ILANG = 1 OrElse Form1.ILANG = 2 Then
            bAlpha = bAlpha OrElse (A = 64)  '@ allowed as the first symbol
        End If
        If Form1.ILANG = 5 Then
            bAlpha = bAlpha OrElse (A = 35)  '# allowed as the first symbol
        End If
        If Form1.ILANG = 6 Then
            bAlpha = bAlpha OrElse (A = 36)  '$ allowed as the first symbol
        End If
        ' Later characters may be letters, digits, "_", "$" or "%", plus "&" and "!" for setting 3
        ' and "@" for 1 and 2. bAlpha stays False once a character fails, so "x_1" passes while
        ' "a-b" fails at "-".
        For i = 2 To length
            A = Asc(Mid(x, i, 1))
            bAlNum = (48 <= A AndAlso A <= 57) OrElse (65 <= A AndAlso A <= 90) OrElse (97 <= A AndAlso A <= 122) OrElse _
                        (A = 95) OrElse (A = 36) OrElse (A = 37) 'A-Z  or a-z or 0-9 or _ or $ or % also allowed
            If Form1.ILANG = 3 Then
                bAlNum = bAlNum OrElse (A = 38)  '& also allowed
            End If
            If Form1.ILANG = 3 Then
                bAlNum = bAlNum OrElse (A = 33)  '! also allowed
            End If
            If Form1.ILANG = 1 OrElse Form1.ILANG = 2 Then
                bAlNum = bAlNum OrElse (A = 64) ' @ allowed
            End If

            bAlpha = bAlpha AndAlso bAlNum
        Next
        VarQ = bAlpha
    End Function
    ''' <summary>
    ''' Looser identifier test: no keyword check and no special cases for "if" or "then", but the
    ''' first character must be a letter (or "_" when ILANG is 7) and "@" is not accepted. Dotted
    ''' parts are checked with VarQ, so keywords still fail there. Example: "do" passes VarQx for
    ''' any setting, while VarQ rejects it through KeyWordsQ.
    ''' </summary>
    Function VarQx(ByVal x As String) As Boolean
        Dim length As Integer
        Dim A, S As String
        Dim i As Integer
        Dim bAlpha As Boolean
        Dim bAlNum As Boolean
        Dim IDOT As Integer

        length = Len(x) 'length=0 for NULL string
        If length = 0 Then
            VarQx = False
            Exit Function
        End If

        ' Single letter A..Z or a..z is a Variable (for 'older' variable naming conventions)

        If length = 1 Then
            A = Asc(Mid(x, 1, 1)) 'single letter is Asc(65..90) or Asc(97..122)
            VarQx = (65 <= A AndAlso A <= 90) OrElse (97 <= A AndAlso A <= 122)
            Exit Function
        End If

        If Left(x, 1) = "." AndAlso Right(x, Len(x)) = "." Then
            VarQx = False
            Exit Function
        ElseIf Left(x, 1) = "." Then
            IDOT = Len(x)
            VarQx = VarQ(Right(x, IDOT - 1))
            Exit Function
        ElseIf InStr(x, ".") > 0 Then
            IDOT = InStr(x, ".")
            VarQx = VarQ(Left(x, IDOT - 1)) AndAlso VarQ(Right(x, Len(x) - IDOT))
            Exit Function
        End If

        A = Asc(Mid(x, 1, 1))
        bAlpha = (65 <= A AndAlso A <= 90) OrElse (97 <= A AndAlso A <= 122) OrElse (Form1.ILANG = 7 AndAlso A = 95)

        ' Same character set as VarQ for later characters, except that "@" is not added.
        For i = 2 To length
            A = Asc(Mid(x, i, 1))
            bAlNum = (48 <= A AndAlso A <= 57) OrElse (65 <= A AndAlso A <= 90) OrElse _
                        (97 <= A AndAlso A <= 122) OrElse (A = 95) OrElse (A = 36) OrElse (A = 37) 'A-Z  or a-z or 0-9 or _ or $ or % also allowed
            If Form1.ILANG = 3 Then
                bAlNum = bAlNum OrElse (A = 38)  '& also allowed (VB ref params)
            End If
            If Form1.ILANG = 3 Then
                bAlNum = bAlNum OrElse (A = 33)  '! also allowed (VB objects)
            End If

            bAlpha = bAlpha AndAlso bAlNum
        Next
        VarQx = bAlpha

    End Function

    ''' <summary>
    ''' Integer literal test covering hexadecimal "&amp;H..." with or without a trailing "&amp;", a
    ''' trailing "%" or "&amp;" type suffix, plain digit runs, and an "_" kind suffix such as
    ''' "263_12". A sign is not part of the token, so "-5" fails.
    ''' </summary>
    Function IntegerQ(ByVal x As String) As Boolean
        Dim i, j As Integer
        Dim A As Integer
        Dim bNumer As Boolean
        Dim lenString As Integer
        Dim bDEC As Boolean
        Dim bHEX As Boolean
        Dim bOCT As Boolean
        Dim S1, S2 As String
        Dim jj As Integer
        Dim AA As Integer

        '   HexaDecimal numbers are of the form &Hnnnn&
        '   Integer constants may end in % or & if need be.

        If Len(x) = 0 Then
            IntegerQ = False
            Exit Function
        End If
        ' Asc reads only the first character of what Mid returns, so each pass tests the character
        ' at position i. Hex digits must be 0-9, uppercase A-F or "_": "&H1F&" passes, "&H1f&"
        ' fails.
        If Left(x, 2) = "&H" AndAlso Right(x, 1) = "&" Then
            lenString = Len(x)
            IntegerQ = True
            For i = 3 To lenString - 1
                A = Asc(Mid(x, i, i))
                If (48 <= A AndAlso A <= 57) OrElse (65 <= A AndAlso A <= 70) OrElse (A = 95) Then    ' A..F or _
                    bHEX = True
                Else
                    bHEX = False
                End If
                IntegerQ = IntegerQ AndAlso bHEX
            Next

        ElseIf Left(x, 2) = "&H" Then
            ' Same test without a closing "&", so every character from position 3 to the end is
            ' checked.
            lenString = Len(x)
            IntegerQ = True
            For i = 3 To lenString
                AA = Asc(Mid(x, i, i))
                If (48 <= AA AndAlso AA <= 57) OrElse (65 <= AA AndAlso AA <= 70) OrElse (AA = 95) Then    ' A..F or _
                    bOCT = True
                Else
                    bOCT = False
                End If
                IntegerQ = IntegerQ AndAlso bOCT
            Next
        ElseIf Right(x, 1) = "%" OrElse Right(x, 1) = "&" Then
            ' The suffix is removed and the rest rechecked: "23456%" and "23456&" both reduce to
            ' "23456".
            lenString = Len(x)
            '23456% VB '23456&
            IntegerQ = IntegerQ(Left(x, lenString - 1))
        Else
            IntegerQ = True
            lenString = Len(x)
            ' 263674389
            jj = InStr(x, "_")
            ' No "_" in x: each character must be a digit (code 95 cannot occur on this path).
            If jj = 0 Then ' no _ 
                For i = 1 To lenString
                    A = Asc(Mid(x, i, i))
                    If (48 <= A AndAlso A <= 57) OrElse (A = 95) Then
                        bNumer = True
                    Else
                        bNumer = False
                    End If
                    IntegerQ = IntegerQ AndAlso bNumer
                Next
            ElseIf jj = 1 OrElse jj = lenString Then
                IntegerQ = False
            Else
                ' contains _; 263_12
                S1 = Left(x, jj - 1)
                ' The first "_" splits off a kind: the left part must be an integer and the right
                ' part an integer or a variable name, so "263_12" and "1_dp" pass, while "_" at
                ' either end fails.
                S2 = Right(x, lenString - jj)
                ' assume 263_kk;  264_m; (1 <= kk <= m) S1 must be an integer and S2 must be an integer
                IntegerQ = IntegerQ(S1) AndAlso (VarQ(S2) OrElse IntegerQ(S2))
            End If
        End If
    End Function

    ''' <summary>
    ''' Real literal test without exponent: "123#", ".45", "123.", "12.5" and "12.5#" pass, while a
    ''' plain "123" with no "#" or dot fails and is left to IntegerQ. Digits before and after the
    ''' dot are each checked with IntegerQ, so an exponent part makes it fail and "0.6291E-6" is
    ''' left to RealExpQ.
    ''' </summary>
    Function ReaLQ(ByVal x As String) As Boolean
        Dim lenString As Integer
        Dim S1, S2, s3 As String
        Dim iUSC As Integer
        Dim iDOT As Integer

        lenString = Len(x)
        '123# '346.6# not float; they are double precision floats - vbDouble '12.5 '0.6291E-6
        iUSC = InStr(x, "_")
        If iUSC = 0 Then
            iDOT = InStr(x, ".")
            ' Without a dot the first # must be the last character and an integer must precede
            ' it, as in "123#".
            If iDOT = 0 Then
                If lenString > 0 AndAlso InStr(x, "#") = lenString Then
                    ReaLQ = IntegerQ(Left(x, lenString - 1))
                Else
                    ReaLQ = False
                End If
                Exit Function
            End If

            ' A lone "." is not a number.
            If iDOT = 1 AndAlso lenString = 1 Then
                ReaLQ = False
            ElseIf iDOT = 1 AndAlso lenString > 1 Then
                S2 = Right(x, lenString - iDOT) '.45   '.45m  '0.5#
                If InStr(S2, "#") = Len(S2) Then
                    ReaLQ = IntegerQ(Left(S2, Len(S2) - 1))
                Else
                    ReaLQ = IntegerQ(S2)
                End If
            ElseIf iDOT > 1 AndAlso iDOT = lenString Then
                S1 = Left(x, iDOT - 1)  ' 123.kk with NO # sign
                ReaLQ = IntegerQ(S1)
                Exit Function
            Else
                S1 = Left(x, iDOT - 1) ' 123.321 or 123.321 or 46.566E-6
                S2 = Right(x, lenString - iDOT)

                If InStr(S2, "#") = Len(S2) Then
                    ' 123.456# and can  have '# since there is a '.' in string
                    ReaLQ = IntegerQ(S1) AndAlso IntegerQ(Left(S2, Len(S2) - 1))
                Else
                    ReaLQ = IntegerQ(S1) AndAlso IntegerQ(S2)
                End If
            End If
        ElseIf iUSC = 1 OrElse iUSC = lenString Then
            ReaLQ = False  'x_  - not a real; _x - is the name of a Variable, NOT A REAL!!!
        Else
            ' Kind suffix: the part before the first "_" must itself be real and the part after a
            ' name or an integer, as in "1.5_dp"; "_" at either end fails.
            S1 = Left(x, iUSC - 1)  '1234.234_math
            S2 = Right(x, lenString - iUSC)
            ReaLQ = ReaLQ(S1) AndAlso (VarQ(S2) OrElse IntegerQ(S2)) ' allow 1.2_3 and 1.2_ab
        End If


    End Function

    ''' <summary>
    ''' Exponent literal test. The exponent letter is found by searching "d", "D", "e", "E" in that
    ''' order and taking the first letter that occurs; the mantissa before it must be an integer or
    ''' a real, and the exponent after it an optionally signed integer. Example: "1.23D+6" gives
    ''' "1.23" and "6"; "57E-6" gives "57" and "6"; "E5" fails because the letter comes first.
    ''' </summary>
    Function RealExpQ(ByVal x As String) As Boolean
        Dim lenString As Integer
        Dim S1, S2 As String
        Dim iUSC As Integer
        Dim iD As Integer

        lenString = Len(x)
        iD = 0
        ' 1.23D+6; 15.6E-34; 57E-6; 346d5; 44E-9
        iUSC = InStr(x, "_")
        If iUSC = 0 Then
            iD = InStr(x, "d")
            If iD = 0 Then
                iD = InStr(x, "D")
            End If
            If iD = 0 Then
                iD = InStr(x, "e")
            End If
            If iD = 0 Then
                iD = InStr(x, "E")
            End If

            If iD = 0 Then
                RealExpQ = False
                Exit Function
            End If

            If iD = 1 Then
                RealExpQ = False
                Exit Function
            Else
                ' 1234.34567E-4
                S1 = Left(x, iD - 1)
                S2 = Right(x, lenString - iD)
                ' A leading + or - on the exponent is dropped before the integer test.
                If Left(S2, 1) = "+" OrElse Left(S2, 1) = "-" Then
                    S2 = Right(S2, Len(S2) - 1)
                End If
                RealExpQ = (IntegerQ(S1) OrElse ReaLQ(S1)) AndAlso IntegerQ(S2)
            End If

        ElseIf iUSC = 1 OrElse iUSC = lenString Then
            RealExpQ = False  'x_  - not a real; _x - is the name of a Variable, NOT A REAL!!!
            Exit Function
        Else
            ' Kind suffix after the number, as in "1.0E3_dp": the part before the first "_" is
            ' rechecked as an exponent literal.
            S1 = Left(x, iUSC - 1)  '1234.234_math
            S2 = Right(x, lenString - iUSC)
            RealExpQ = RealExpQ(S1) AndAlso (VarQ(S2) OrElse IntegerQ(S2)) ' allow 1.2_3 and 1.2_ab
        End If
    End Function
    ''' <summary>
    ''' A quoted token: first and last characters are both ' or both ".
    ''' </summary>
    Function StrgQ(ByVal x As String) As Boolean
        ' Character strings "xyz" etc
        StrgQ = ((Left(x, 1) = "'" AndAlso Right(x, 1) = "'") OrElse (Left(x, 1) = """" AndAlso Right(x, 1) = """"))
    End Function
    ''' <summary>
    ''' Only setting 7 can give True, and only x(1) is tested; other settings return the default
    ''' False.
    ''' </summary>
    Function MetaCommandQ(ByVal n As Integer, ByVal x() As String) As Boolean
        ' All # test lines are metaCommands.
        If Form1.ILANG = 7 Then
            MetaCommandQ = Left(x(1), 1) = "#"
        End If
    End Function
    Function CommentStrgQ(ByVal n As Integer, ByVal x() As String) As Boolean
        ' In C they start with "//" or "/*" and end in "*/"
        If n = 1 Then
            If (Form1.ILANG = 1 OrElse Form1.ILANG = 2) Then
                CommentStrgQ = Left(x(1), 1).ToLower = "c" OrElse Left(x(1), 1) = "*" OrElse FirstNoneSpace(x(1)) = "!"
            ElseIf Form1.ILANG = 3 Then
                CommentStrgQ = FirstNoneSpace(x(1)) = "'"
            ElseIf Form1.ILANG = 4 Then
                CommentStrgQ = FirstNoneSpace(x(1)) = "%"
            ElseIf Form1.ILANG = 5 Then
                CommentStrgQ = Left(x(1), 2) = "%%"
            ElseIf Form1.ILANG = 6 Then
                CommentStrgQ = Left(x(1), 1) = "#"
            ElseIf Form1.ILANG = 7 Then
                CommentStrgQ = Left(x(1), 2) = "/*" OrElse Left(x(1), 2) = "//"

            ElseIf Form1.ILANG = 8 Then
                MsgBox("form1.ILANG = 8")
                System.Diagnostics.Debugger.Break()
            ElseIf Form1.ILANG = 9 Then
                MsgBox("form1.ILANG = 9")
                System.Diagnostics.Debugger.Break()
            ElseIf Form1.ILANG = 10 Then
                MsgBox("form1.ILANG = 10")
                System.Diagnostics.Debugger.Break()
            ElseIf Form1.ILANG = 11 Then
                MsgBox("form1.ILANG = 11")
                System.Diagnostics.Debugger.Break()
            ElseIf Form1.ILANG = 12 Then
                MsgBox("form1.ILANG = 12")
                System.Diagnostics.Debugger.Break()
            ElseIf Form1.ILANG = 13 Then
                MsgBox("form1.ILANG = 13")
                System.Diagnostics.Debugger.Break()
            ElseIf Form1.ILANG = 14 Then
                MsgBox("form1.ILANG = 14")
                System.Diagnostics.Debugger.Break()
            End If
        Else
            CommentStrgQ = False
        End If
    End Function
    Function CommentStrgQx(ByVal x As String) As Boolean
        Dim mid1Ans As String

        ' x[] must be START WITH "/*" - END WITH "*/" - and have nothing else in between
        If Left(x, 2) <> "/*" Then
            CommentStrgQx = False
        ElseIf Right(x, 2) <> "*/" Then
            CommentStrgQx = False
        Else
            mid1Ans = MID1(x, 3, Len(x) - 2)
            If InStr(mid1Ans, "/*") > 0 OrElse InStr(mid1Ans, "*/") > 0 Then
                CommentStrgQx = False
            Else
                CommentStrgQx = True
            End If
        End If
    End Function
    ''' <summary>
    ''' Setting 5 only: a "$$" prefix, or a single "%" not followed by a second "%", so the "%%"
    ''' comments CommentStrgQ accepts for setting 5 are not counted here.
    ''' </summary>
    Function NCLCommentStrgQ(ByVal n As Integer, ByVal x() As String) As Boolean
        If n = 1 Then
            If Form1.ILANG = 5 Then
                NCLCommentStrgQ = (Left(x(1), 2) = "$$") OrElse ((Left(x(1), 1) = "%") AndAlso (Mid(x(1), 2, 1) <> "%"))
            End If
        Else
            NCLCommentStrgQ = False
        End If
    End Function
    ''' <summary>
    ''' A sign is a separate token for all three tests, so NumberQ("-1") is False.
    ''' </summary>
    Function NumberQ(ByVal x As String) As Boolean
        ' Is <x> any kind of recognized number?
        NumberQ = IntegerQ(x) OrElse ReaLQ(x) OrElse RealExpQ(x)
    End Function
    ' Check if variable is a keyword
    Function KeyWordsQ(ByVal x As String) As Boolean
        ' True when x, lowercased, is in the list for the current ILANG or in the shared list
        ' below. x is ByVal, so lowercasing it leaves the caller's string unchanged, and settings
        ' 4, 5 and 6 have no list of their own.
        Dim n As Integer

        x = x.ToLower
        If Form1.ILANG = 1 OrElse Form1.ILANG = 2 Then
            KeyWordsQ = x = "use" OrElse x = "include" OrElse x = "data" OrElse x = "equivalence" OrElse x = "external" OrElse x = "goto"
        ElseIf Form1.ILANG = 3 Then
            KeyWordsQ = x = "on" OrElse x = "next" OrElse x = "dim" OrElse x = "input" OrElse x = "sub" OrElse x = "goto"
        ElseIf Form1.ILANG = 4 OrElse Form1.ILANG = 5 OrElse Form1.ILANG = 6 Then
        ElseIf Form1.ILANG = 7 Then
            KeyWordsQ = x = "float" OrElse x = "char" OrElse x = "int" OrElse x = "double"

        ElseIf Form1.ILANG = 8 Then
            MsgBox("form1.ILANG = 8")
            System.Diagnostics.Debugger.Break()
        ElseIf Form1.ILANG = 9 Then
            MsgBox("form1.ILANG = 9")
            System.Diagnostics.Debugger.Break()
        ElseIf Form1.ILANG = 10 Then
            MsgBox("form1.ILANG = 10")
            System.Diagnostics.Debugger.Break()
        ElseIf Form1.ILANG = 11 Then
            MsgBox("form1.ILANG = 11")
            System.Diagnostics.Debugger.Break()
        ElseIf Form1.ILANG = 12 Then
            MsgBox("form1.ILANG = 12")
            System.Diagnostics.Debugger.Break()
        ElseIf Form1.ILANG = 13 Then
            MsgBox("form1.ILANG = 13")
            System.Diagnostics.Debugger.Break()

        ElseIf Form1.ILANG = 14 Then
            MsgBox("form1.ILANG = 14")
            System.Diagnostics.Debugger.Break()
        End If

        'Universal keywords
        If Not KeyWordsQ AndAlso x <> "function" _
        AndAlso x <> "if" AndAlso x <> "elseif" AndAlso x <> "else" AndAlso x <> "endif" AndAlso x <> "do" AndAlso x <> "for" AndAlso x <> "loop" AndAlso x <> "call" AndAlso x <> "with" _
               AndAlso x <> "structure" AndAlso x <> "fileopen" AndAlso x <> "fileclose" AndAlso x <> "open" AndAlso x <> "close" AndAlso x <> "inputstring" AndAlso x <> "read" _
               AndAlso x <> "print" AndAlso x <> "write" AndAlso x <> "fileget" AndAlso x <> "filegetobject" AndAlso x <> "fileput" AndAlso x <> "fileputobject" AndAlso x <> "encode" AndAlso x <> "decode" _
               AndAlso x <> "try" AndAlso x <> "catch" AndAlso x <> "finally" AndAlso x <> "return" Then
            ' Neither the per-setting nor the shared list holds x.
            KeyWordsQ = False
        Else
            KeyWordsQ = True
        End If
    End Function
    ''' <summary>
    ''' Recognises a call written without parentheses around its arguments, as "name args". After
    ''' rejecting keywords, some setting-7 words, comment tokens and "end", it looks for the split
    ''' between name and arguments, then requires the name part to match
    ''' &lt;&lt;&lt;ObjectQ&gt;&gt;&gt; or &lt;&lt;&lt;ObjectSingleQ&gt;&gt;&gt; and the argument
    ''' part one of the list rules. Each rule name used here must exist, since MatchQ ends the
    ''' program on an unknown name.
    ''' </summary>
    Function FunctionWithNoParen(ByVal n As Integer, ByVal x() As String) As Boolean
        Dim j, j1, j2 As Integer
        Dim Lower, Upper As Integer
        Dim depth(5000) As Integer
        Dim j3 As Integer
        Dim k As Integer

        ' eg: f(x)**6, e^f(x,y), b*g_Z(x)
        ' x cannot be a comment

        If KeyWordsQ(x(1)) Then
            FunctionWithNoParen = False
        Else

            ' void x(a,b) function or void x{a|->b} function
            ' void x = f(x,y)
            If Form1.ILANG = 7 AndAlso (x(1).ToLower = "void" OrElse x(1).ToLower = "display" OrElse x(1).ToLower = "scanf" OrElse _
            x(1).ToLower = "printf" OrElse x(1).ToLower = "gets" OrElse x(1).ToLower = "puts" OrElse x(1).ToLower = "strcpy" OrElse x(1).ToLower = "strncpy") Then
                FunctionWithNoParen = False
                Exit Function
            End If

            ' A full <<<CommentQ>>> match runs before the split search, so this rule must be in
            ' the table as well.
            If MatchQx("<<<CommentQ>>>", n, x) Then
                FunctionWithNoParen = False
            ElseIf x(1).ToLower = "end" Then
                FunctionWithNoParen = False
            Else
                ' depth is refilled by LineDepth so that split points below are taken at top level
                ' only.
                ReDim depth(5000)
                LineDepth(n, x, depth)

                ' Upper is the last token of the name. Split rules are tried in priority order,
                ' each scanning the whole list at top level: name then variable, name then number,
                ' name then string, ")" then variable, ")" then string, ")" then "(". A later rule
                ' is used only if no earlier rule found a position, even where it would hit an
                ' earlier one. Example: "foo x , y" splits at 1 by the first rule, giving name
                ' "foo" and arguments "x , y".
                Upper = 0
                For j = 1 To n - 1
                    If depth(j) = 0 AndAlso VarQx(x(j)) AndAlso VarQ(x(j + 1)) Then
                        Upper = j
                        Exit For
                    End If
                Next
                If Upper = 0 Then
                    For j = 1 To n - 1
                        If depth(j) = 0 AndAlso VarQx(x(j)) AndAlso NumberQ(x(j + 1)) Then
                            Upper = j
                            Exit For
                        End If
                    Next
                End If

                If Upper = 0 Then
                    For j = 1 To n - 1
                        If depth(j) = 0 AndAlso VarQx(x(j)) AndAlso StrgQ(x(j + 1)) Then
                            Upper = j
                            Exit For
                        End If
                    Next
                End If

                If Upper = 0 Then
                    For j = 1 To n - 1
                        If depth(j) = 0 AndAlso x(j) = ")" AndAlso VarQ(x(j + 1)) Then
                            Upper = j
                            Exit For
                        End If
                    Next
                End If
                If Upper = 0 Then
                    For j = 1 To n - 1
                        If depth(j) = 0 AndAlso x(j) = ")" AndAlso StrgQ(x(j + 1)) Then
                            Upper = j
                            Exit For
                        End If
                    Next
                End If
                If Upper = 0 Then
                    For j = 1 To n - 1
                        If depth(j) = 0 AndAlso x(j) = ")" AndAlso x(j + 1) = "(" Then
                            Upper = j
                            Exit For
                        End If
                    Next
                End If

                If Upper = 0 Then
                    FunctionWithNoParen = False
                    Exit Function
                Else
                    ' found Upper; the function name will be x(1..Upper), the arg List will be
                    ' x(Upper+1)...x(n)

                    Dim x1(500) As String
                    ' x1 and x2 hold up to 500 tokens each; EXTRT fills them with the name part
                    ' and the argument part.
                    Dim x1len As Integer
                    Dim x2(500) As String
                    Dim x2len As Integer

                    Call EXTRT(n, x, 1, Upper, x1len, x1)
                    Call EXTRT(n, x, Upper + 1, n, x2len, x2)

                    ' Both halves must pass: the name as an object, and the arguments as a
                    ' parenthesised list, a list item, a list or an argument list.
                    FunctionWithNoParen = (MatchQx("<<<ObjectQ>>>", x1len, x1) OrElse MatchQx("<<<ObjectSingleQ>>>", x1len, x1)) AndAlso _
                                            (MatchQx("<<<ParenListQ>>>", x2len, x2) OrElse MatchQx("<<<ListItemQ>>>", x2len, x2) OrElse MatchQx("<<<ListQ>>>", x2len, x2) OrElse MatchQx("<<<ArgList>>>", x2len, x2))
                End If
            End If
        End If
    End Function
End Module
