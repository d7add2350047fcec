''' <summary>
''' Fills the grammar tables kept on Form1 with a pattern grammar for Visual Basic source lines.
''' Each numbered rule stores its name in BNF_head, its token count in NBNF and its tokens in
''' BNF(rule, position), and rules refer to each other by the &lt;&lt;&lt;Name&gt;&gt;&gt; form.
''' Within a rule, [[[ ]]] wraps an optional group, {{{ }}} with ,,, between alternatives offers a
''' choice of one, and ||| separates whole alternatives of the rule. After the rules,
''' Type2StrgA/Type2StrgB pair each block-opening rule with its closing rule, and Type3Strg repeats
''' the six alternatives of rule 74. The arrays on Form1 are the only output, so they hold this
''' grammar only after VB_BNF_BLK has run, and running it again rewrites the same cells.
''' </summary>
Module VB
   ' Define Visual-Basic Parsing Logic Here
   Public Sub VB_BNF_BLK()
      ' Matches the 104 rows filled below; adding a rule means filling row 105 and raising this to
      ' 105, otherwise the new row lies outside the counted range.
      Form1.N_BNF_Item = 104

      ' Class header: an optional attribute block in angle brackets, an optional partial, then
      ' class and the name. For "partial class Report" the first optional group is skipped because
      ' no "<" comes first, the second group takes partial, and <<<VarQ>>> takes Report.
      Form1.BNF_head(1) = "<<<Class_StmtQ>>>"
      ' NBNF counts every token in the row, markers included: the 10 here is five for the
      ' attribute group ([[[, <, <<<Anything>>>, >, ]]]), three for the partial group, plus class
      ' and <<<VarQ>>>. A count that is too small hides the tail of a rule; one too large reaches
      ' cells this call never writes.
      Form1.NBNF(1) = 10
      Form1.BNF(1, 1) = "[[["
      Form1.BNF(1, 2) = "<"
      Form1.BNF(1, 3) = "<<<Anything>>>"
      Form1.BNF(1, 4) = ">"
      Form1.BNF(1, 5) = "]]]"
      Form1.BNF(1, 6) = "[[["
      Form1.BNF(1, 7) = "partial"
      Form1.BNF(1, 8) = "]]]"
      Form1.BNF(1, 9) = "class"
      Form1.BNF(1, 10) = "<<<VarQ>>>"

      Form1.BNF_head(2) = "<<<End_Class_StmtQ>>>"
      Form1.NBNF(2) = 2
      Form1.BNF(2, 1) = "End"
      Form1.BNF(2, 2) = "Class"

      ' Either a Sub header or a Function header satisfies this rule; ||| splits it into two
      ' one-token alternatives, which is why the count is 3 rather than 2.
      Form1.BNF_head(3) = "<<<TitleQ>>>"
      Form1.NBNF(3) = 3
      Form1.BNF(3, 1) = "<<<Subroutine_StmtQ>>>"
      Form1.BNF(3, 2) = "|||"
      Form1.BNF(3, 3) = "<<<Function_StmtQ>>>"

      ' Optional modifiers from <<<SubHead>>>, then sub, then everything left on the line as one
      ' <<<Anything>>>, so parameters and any return clause are not broken down here. Rule 5 below
      ' has the same shape with function in place of sub.
      Form1.BNF_head(4) = "<<<Subroutine_StmtQ>>>"
      Form1.NBNF(4) = 5
      Form1.BNF(4, 1) = "[[["
      Form1.BNF(4, 2) = "<<<SubHead>>>"
      Form1.BNF(4, 3) = "]]]"
      Form1.BNF(4, 4) = "sub"
      Form1.BNF(4, 5) = "<<<Anything>>>"

      Form1.BNF_head(5) = "<<<Function_StmtQ>>>"
      Form1.NBNF(5) = 5
      Form1.BNF(5, 1) = "[[["
      Form1.BNF(5, 2) = "<<<SubHead>>>"
      Form1.BNF(5, 3) = "]]]"
      Form1.BNF(5, 4) = "function"
      Form1.BNF(5, 5) = "<<<Anything>>>"

      ' Two optional groups in a fixed order, each a choice of one: access modifier first, then
      ' inheritance or sharing. "Public Overrides" fits both groups, while "Overrides Public" lets
      ' group two take Overrides and then fails, because rules 4 and 5 expect sub or function
      ' next, not Public.
      Form1.BNF_head(6) = "<<<SubHead>>>"
      Form1.NBNF(6) = 34
      Form1.BNF(6, 1) = "[[["
      Form1.BNF(6, 2) = "{{{"
      Form1.BNF(6, 3) = "Public"
      Form1.BNF(6, 4) = ",,,"
      Form1.BNF(6, 5) = "Protected"
      Form1.BNF(6, 6) = ",,,"
      Form1.BNF(6, 7) = "Friend"
      Form1.BNF(6, 8) = ",,,"
      ' Tokens between two ,,, separators form one alternative, so positions 57 and 58 together
      ' are the single choice Protected Friend, not two choices; Overloads Overrides at positions
      ' 69 and 70 works the same way.
      Form1.BNF(6, 9) = "Protected"
      Form1.BNF(6, 10) = "Friend"
      Form1.BNF(6, 11) = ",,,"
      Form1.BNF(6, 12) = "Private"
      Form1.BNF(6, 13) = "}}}"
      Form1.BNF(6, 14) = "]]]"
      Form1.BNF(6, 15) = "[[["
      Form1.BNF(6, 16) = "{{{"
      Form1.BNF(6, 17) = "Overloads"
      Form1.BNF(6, 18) = ",,,"
      Form1.BNF(6, 19) = "Overrides"
      Form1.BNF(6, 20) = ",,,"
      Form1.BNF(6, 21) = "Overloads"
      Form1.BNF(6, 22) = "Overrides"
      Form1.BNF(6, 23) = ",,,"
      Form1.BNF(6, 24) = "Overridable"
      Form1.BNF(6, 25) = ",,,"
      Form1.BNF(6, 26) = "NotOverridable"
      Form1.BNF(6, 27) = ",,,"
      Form1.BNF(6, 28) = "MustOverride"
      Form1.BNF(6, 29) = ",,,"
      Form1.BNF(6, 30) = "Shadows"
      Form1.BNF(6, 31) = ",,,"
      Form1.BNF(6, 32) = "Shared"
      Form1.BNF(6, 33) = "}}}"
      Form1.BNF(6, 34) = "]]]"

      Form1.BNF_head(7) = "<<<NameSpace_StmtQ>>>"
      Form1.NBNF(7) = 1
      Form1.BNF(7, 1) = "<<<Not_Yet>>>"

      ' Either a declaration line or a comment line counts as header material; rule 74 lists this
      ' rule as one of its six alternatives.
      Form1.BNF_head(8) = "<<<HeaderQ>>>"
      Form1.NBNF(8) = 3
      Form1.BNF(8, 1) = "<<<Type_Decl>>>"
      Form1.BNF(8, 2) = "|||"
      Form1.BNF(8, 3) = "<<<CommentQ>>>"

      ' Three alternatives, split by ||| at positions 18 and 34: a dim, redim or const line with
      ' an as clause, the same without one, and a public shared line with an as clause. Each may
      ' open with a label and may end with = and an initial value in an optional group.
      Form1.BNF_head(9) = "<<<Type_Decl>>>"
      Form1.NBNF(9) = 48
      Form1.BNF(9, 1) = "[[["
      Form1.BNF(9, 2) = "<<<label>>>"
      Form1.BNF(9, 3) = "]]]"
      Form1.BNF(9, 4) = "{{{"
      Form1.BNF(9, 5) = "dim"
      Form1.BNF(9, 6) = ",,,"
      Form1.BNF(9, 7) = "redim"
      Form1.BNF(9, 8) = ",,,"
      Form1.BNF(9, 9) = "const"
      Form1.BNF(9, 10) = "}}}"
      ' Everything between the keyword and as is one <<<Anything>>>, so "dim count as Integer = 0"
      ' can be read with count here, Integer in the second <<<Anything>>>, and "= 0" taken by the
      ' optional group.
      Form1.BNF(9, 11) = "<<<Anything>>>"
      Form1.BNF(9, 12) = "as"
      Form1.BNF(9, 13) = "<<<Anything>>>"
      Form1.BNF(9, 14) = "[[["
      Form1.BNF(9, 15) = "="
      Form1.BNF(9, 16) = "<<<Anything>>>"
      Form1.BNF(9, 17) = "]]]"
      Form1.BNF(9, 18) = "|||"
      ' Global_declaration:
      Form1.BNF(9, 19) = "[[["
      Form1.BNF(9, 20) = "<<<label>>>"
      Form1.BNF(9, 21) = "]]]"
      Form1.BNF(9, 22) = "{{{"
      Form1.BNF(9, 23) = "dim"
      Form1.BNF(9, 24) = ",,,"
      Form1.BNF(9, 25) = "redim"
      Form1.BNF(9, 26) = ",,,"
      Form1.BNF(9, 27) = "const"
      Form1.BNF(9, 28) = "}}}"
      ' This alternative has no as token, so "const Max = 10" fits here and not the first
      ' alternative, which requires as after the name.
      Form1.BNF(9, 29) = "<<<Anything>>>"
      Form1.BNF(9, 30) = "[[["
      Form1.BNF(9, 31) = "="
      Form1.BNF(9, 32) = "<<<Anything>>>"
      Form1.BNF(9, 33) = "]]]"
      Form1.BNF(9, 34) = "|||"
      ' Class_Declaration:
      Form1.BNF(9, 35) = "[[["
      Form1.BNF(9, 36) = "<<<label>>>"
      Form1.BNF(9, 37) = "]]]"
      ' This choice holds a single two-token alternative with no ,,, inside, so public and shared
      ' must both appear in that order; "shared x as Integer" alone does not fit the third
      ' alternative.
      Form1.BNF(9, 38) = "{{{"
      Form1.BNF(9, 39) = "public"
      Form1.BNF(9, 40) = "shared"
      Form1.BNF(9, 41) = "}}}"
      Form1.BNF(9, 42) = "<<<Anything>>>"
      Form1.BNF(9, 43) = "as"
      Form1.BNF(9, 44) = "<<<Anything>>>"
      Form1.BNF(9, 45) = "[[["
      Form1.BNF(9, 46) = "="
      Form1.BNF(9, 47) = "<<<Anything>>>"
      Form1.BNF(9, 48) = "]]]"

      ' A comment line is the single <<<CommentStrg>>> token; this rule is reached through
      ' <<<HeaderQ>>> and is also the first entry of Type3Strg at the end.
      Form1.BNF_head(10) = "<<<CommentQ>>>"
      Form1.NBNF(10) = 1
      Form1.BNF(10, 1) = "<<<CommentStrg>>>"

      ' A thin wrapper whose only token is the Structure rule defined next.
      Form1.BNF_head(11) = "<<<struct_Decl>>>"
      Form1.NBNF(11) = 1
      Form1.BNF(11, 1) = "<<<Structure_StmtQ>>>"

      ' An optional private or public, then Structure and <<<Any_One>>>. Rule 13 holds the
      ' matching End Structure line, and the two are paired again as Type2StrgA(1) and
      ' Type2StrgB(1) at the end.
      Form1.BNF_head(12) = "<<<Structure_StmtQ>>>"
      Form1.NBNF(12) = 9
      Form1.BNF(12, 1) = "[[["
      Form1.BNF(12, 2) = "{{{"
      Form1.BNF(12, 3) = "private"
      Form1.BNF(12, 4) = ",,,"
      Form1.BNF(12, 5) = "public"
      Form1.BNF(12, 6) = "}}}"
      Form1.BNF(12, 7) = "]]]"
      Form1.BNF(12, 8) = "Structure"
      Form1.BNF(12, 9) = "<<<Any_One>>>"

      Form1.BNF_head(13) = "<<<End_Structure_StmtQ>>>"
      Form1.NBNF(13) = 2
      Form1.BNF(13, 1) = "End"
      Form1.BNF(13, 2) = "Structure"

      ' type plus <<<Any_One>>> opens a block that rule 15's End Type closes; Type2StrgA(2) and
      ' Type2StrgB(2) hold the same pair.
      Form1.BNF_head(14) = "<<<derived_type_def>>>"
      Form1.NBNF(14) = 2
      Form1.BNF(14, 1) = "type"
      Form1.BNF(14, 2) = "<<<Any_One>>>"

      Form1.BNF_head(15) = "<<<end_derived_type_def>>>"
      Form1.NBNF(15) = 2
      Form1.BNF(15, 1) = "End"
      Form1.BNF(15, 2) = "Type"

      ' A label is either a name with a required colon or an integer with an optional colon, so
      ' "Retry:", "100" and "100:" fit but a bare "Retry" does not. Many statement rules begin
      ' with an optional <<<label>>>, so these prefixes are allowed on them.
      Form1.BNF_head(16) = "<<<label>>>"
      Form1.NBNF(16) = 7
      Form1.BNF(16, 1) = "<<<VarQ>>>"
      Form1.BNF(16, 2) = ":"
      Form1.BNF(16, 3) = "|||"
      Form1.BNF(16, 4) = "<<<IntegerQ>>>"
      Form1.BNF(16, 5) = "[[["
      Form1.BNF(16, 6) = ":"
      Form1.BNF(16, 7) = "]]]"

      ' Five kinds of executable line, each defined as its own rule below. <<<If_ClauseQ>>>
      ' includes this rule, so a single-line if can carry any of these after then.
      Form1.BNF_head(17) = "<<<ExeQ>>>"
      Form1.NBNF(17) = 9
      Form1.BNF(17, 1) = "<<<assignment_StmtQ>>>"
      Form1.BNF(17, 2) = "|||"
      Form1.BNF(17, 3) = "<<<call_StmtQ>>>"
      Form1.BNF(17, 4) = "|||"
      Form1.BNF(17, 5) = "<<<exit_StmtQ>>>"
      Form1.BNF(17, 6) = "|||"
      Form1.BNF(17, 7) = "<<<goto_StmtQ>>>"
      Form1.BNF(17, 8) = "|||"
      Form1.BNF(17, 9) = "<<<MethodQ>>>"

      ' Two alternatives: a target, one of eleven assignment operators and the value; or the set
      ' form, which allows only a plain =. For "total += price" the target is total, += is taken
      ' from the operator choice, and price is the <<<Anything>>>.
      Form1.BNF_head(18) = "<<<assignment_StmtQ>>>"
      Form1.NBNF(18) = 44
      Form1.BNF(18, 1) = "[[["
      Form1.BNF(18, 2) = "<<<label>>>"
      Form1.BNF(18, 3) = "]]]"
      ' The target may be a dotted path through <<<ObjectQ>>> or a single name or indexed item
      ' through <<<ObjectSingleQ>>>, as in "Me.Caption" or "arr(i)".
      Form1.BNF(18, 4) = "{{{"
      Form1.BNF(18, 5) = "<<<ObjectQ>>>"
      Form1.BNF(18, 6) = ",,,"
      Form1.BNF(18, 7) = "<<<ObjectSingleQ>>>"
      Form1.BNF(18, 8) = "}}}"
      Form1.BNF(18, 9) = "{{{"
      Form1.BNF(18, 10) = "="
      Form1.BNF(18, 11) = ",,,"
      Form1.BNF(18, 12) = ":="
      Form1.BNF(18, 13) = ",,,"
      Form1.BNF(18, 14) = "+="
      Form1.BNF(18, 15) = ",,,"
      Form1.BNF(18, 16) = "-="
      Form1.BNF(18, 17) = ",,,"
      Form1.BNF(18, 18) = "*="
      Form1.BNF(18, 19) = ",,,"
      Form1.BNF(18, 20) = "/="
      Form1.BNF(18, 21) = ",,,"
      Form1.BNF(18, 22) = "\="
      Form1.BNF(18, 23) = ",,,"
      Form1.BNF(18, 24) = "^="
      Form1.BNF(18, 25) = ",,,"
      Form1.BNF(18, 26) = "<<="
      Form1.BNF(18, 27) = ",,,"
      Form1.BNF(18, 28) = ">>="
      Form1.BNF(18, 29) = ",,,"
      Form1.BNF(18, 30) = "&="
      Form1.BNF(18, 31) = "}}}"
      Form1.BNF(18, 32) = "<<<Anything>>>"
      Form1.BNF(18, 33) = "|||"
      Form1.BNF(18, 34) = "[[["
      Form1.BNF(18, 35) = "<<<label>>>"
      Form1.BNF(18, 36) = "]]]"
      ' The second alternative starts after the ||| at position 33: optional label, set, target, =
      ' and value, so "set obj = New Thing" fits here.
      Form1.BNF(18, 37) = "set"
      Form1.BNF(18, 38) = "{{{"
      Form1.BNF(18, 39) = "<<<ObjectQ>>>"
      Form1.BNF(18, 40) = ",,,"
      Form1.BNF(18, 41) = "<<<ObjectSingleQ>>>"
      Form1.BNF(18, 42) = "}}}"
      Form1.BNF(18, 43) = "="
      Form1.BNF(18, 44) = "<<<Anything>>>"

      ' call followed by a dotted or single object; any arguments come through
      ' <<<ObjectSingleQ>>>'s parenthesis forms, as in "call Log(msg)".
      Form1.BNF_head(19) = "<<<call_StmtQ>>>"
      Form1.NBNF(19) = 9
      Form1.BNF(19, 1) = "[[["
      Form1.BNF(19, 2) = "<<<label>>>"
      Form1.BNF(19, 3) = "]]]"
      Form1.BNF(19, 4) = "call"
      Form1.BNF(19, 5) = "{{{"
      Form1.BNF(19, 6) = "<<<ObjectQ>>>"
      Form1.BNF(19, 7) = ",,,"
      Form1.BNF(19, 8) = "<<<ObjectSingleQ>>>"
      Form1.BNF(19, 9) = "}}}"

      ' exit with sub, function, for or if in the first alternative, or exit do in the second;
      ' "exit while" fits neither.
      Form1.BNF_head(20) = "<<<exit_StmtQ>>>"
      Form1.NBNF(20) = 16
      Form1.BNF(20, 1) = "[[["
      Form1.BNF(20, 2) = "<<<label>>>"
      Form1.BNF(20, 3) = "]]]"
      Form1.BNF(20, 4) = "exit"
      Form1.BNF(20, 5) = "{{{"
      Form1.BNF(20, 6) = "sub"
      Form1.BNF(20, 7) = ",,,"
      Form1.BNF(20, 8) = "function"
      Form1.BNF(20, 9) = ",,,"
      Form1.BNF(20, 10) = "for"
      Form1.BNF(20, 11) = ",,,"
      Form1.BNF(20, 12) = "if"
      Form1.BNF(20, 13) = "}}}"
      Form1.BNF(20, 14) = "|||"
      Form1.BNF(20, 15) = "exit"
      Form1.BNF(20, 16) = "do"

      ' goto takes either a name or an integer, the same two shapes that rule 16 allows for a
      ' label.
      Form1.BNF_head(21) = "<<<goto_StmtQ>>>"
      Form1.NBNF(21) = 9
      Form1.BNF(21, 1) = "[[["
      Form1.BNF(21, 2) = "<<<label>>>"
      Form1.BNF(21, 3) = "]]]"
      Form1.BNF(21, 4) = "goto"
      Form1.BNF(21, 5) = "{{{"
      Form1.BNF(21, 6) = "<<<VarQ>>>"
      Form1.BNF(21, 7) = ",,,"
      Form1.BNF(21, 8) = "<<<IntegerQ>>>"
      Form1.BNF(21, 9) = "}}}"

      ' A bare dotted or single object used as a whole statement, as in "list.Clear()"; the second
      ' alternative tries <<<FunctionWithNoParen>>> after the same optional label.
      Form1.BNF_head(22) = "<<<MethodQ>>>"
      Form1.NBNF(22) = 13
      Form1.BNF(22, 1) = "[[["
      Form1.BNF(22, 2) = "<<<label>>>"
      Form1.BNF(22, 3) = "]]]"
      Form1.BNF(22, 4) = "{{{"
      Form1.BNF(22, 5) = "<<<ObjectQ>>>"
      Form1.BNF(22, 6) = ",,,"
      Form1.BNF(22, 7) = "<<<ObjectSingleQ>>>"
      Form1.BNF(22, 8) = "}}}"
      Form1.BNF(22, 9) = "|||"
      Form1.BNF(22, 10) = "[[["
      Form1.BNF(22, 11) = "<<<label>>>"
      Form1.BNF(22, 12) = "]]]"
      Form1.BNF(22, 13) = "<<<FunctionWithNoParen>>>"

      Form1.BNF_head(23) = "<<<Prototypes>>>"
      Form1.NBNF(23) = 1
      Form1.BNF(23, 1) = "<<<Not_Yet>>>"

      ' Eleven alternatives for reading input: input and line input statements, LineInput and
      ' InputString assignments with and without outer parentheses, get, fileget and filegetobject
      ' calls, a FileStream opened for Read or ReadWrite, a StreamReader declaration, and a .read
      ' or .readline call.
      Form1.BNF_head(24) = "<<<Input_StmtQ>>>"
      Form1.NBNF(24) = 134
      ' READ
      Form1.BNF(24, 1) = "[[["
      Form1.BNF(24, 2) = "<<<label>>>"
      Form1.BNF(24, 3) = "]]]"
      Form1.BNF(24, 4) = "input"
      Form1.BNF(24, 5) = "<<<Anything>>>"
      Form1.BNF(24, 6) = "|||"
      Form1.BNF(24, 7) = "[[["
      Form1.BNF(24, 8) = "<<<label>>>"
      Form1.BNF(24, 9) = "]]]"
      ' line and input are two separate tokens here, so this alternative covers "line input #1, s"
      ' written with a space; LineInput as one word belongs to the alternatives that follow.
      Form1.BNF(24, 10) = "line"
      Form1.BNF(24, 11) = "input"
      Form1.BNF(24, 12) = "<<<Anything>>>"
      Form1.BNF(24, 13) = "|||"
      Form1.BNF(24, 14) = "[[["
      Form1.BNF(24, 15) = "<<<label>>>"
      Form1.BNF(24, 16) = "]]]"
      Form1.BNF(24, 17) = "<<<ObjectQ>>>"
      Form1.BNF(24, 18) = "="
      Form1.BNF(24, 19) = "LineInput"
      Form1.BNF(24, 20) = "("
      Form1.BNF(24, 21) = "<<<Anything>>>"
      Form1.BNF(24, 22) = ")"
      Form1.BNF(24, 23) = "|||"

      Form1.BNF(24, 24) = "[[["
      Form1.BNF(24, 25) = "<<<label>>>"
      Form1.BNF(24, 26) = "]]]"
      Form1.BNF(24, 27) = "<<<ObjectQ>>>"
      Form1.BNF(24, 28) = "="
      ' The same as the previous alternative but with an extra pair of parentheses around the
      ' call. Each alternative fixes its parenthesis tokens, so "s = (LineInput(1))" fits only
      ' this one.
      Form1.BNF(24, 29) = "("
      Form1.BNF(24, 30) = "LineInput"
      Form1.BNF(24, 31) = "("
      Form1.BNF(24, 32) = "<<<Anything>>>"
      Form1.BNF(24, 33) = ")"
      Form1.BNF(24, 34) = ")"
      Form1.BNF(24, 35) = "|||"

      Form1.BNF(24, 36) = "[[["
      Form1.BNF(24, 37) = "<<<label>>>"
      Form1.BNF(24, 38) = "]]]"
      Form1.BNF(24, 39) = "<<<ObjectQ>>>"
      Form1.BNF(24, 40) = "="
      Form1.BNF(24, 41) = "InputString"
      Form1.BNF(24, 42) = "("
      Form1.BNF(24, 43) = "<<<Anything>>>"
      Form1.BNF(24, 44) = ")"
      Form1.BNF(24, 45) = "|||"

      Form1.BNF(24, 46) = "[[["
      Form1.BNF(24, 47) = "<<<label>>>"
      Form1.BNF(24, 48) = "]]]"
      Form1.BNF(24, 49) = "<<<ObjectQ>>>"
      Form1.BNF(24, 50) = "="
      Form1.BNF(24, 51) = "("
      Form1.BNF(24, 52) = "InputString"
      Form1.BNF(24, 53) = "("
      Form1.BNF(24, 54) = "<<<Anything>>>"
      Form1.BNF(24, 55) = ")"
      Form1.BNF(24, 56) = ")"
      Form1.BNF(24, 57) = "|||"

      ' Get
      Form1.BNF(24, 58) = "[[["
      Form1.BNF(24, 59) = "<<<label>>>"
      Form1.BNF(24, 60) = "]]]"
      ' get, a first argument, a comma and the rest, as in "get #1, 1, rec".
      Form1.BNF(24, 61) = "get"
      Form1.BNF(24, 62) = "<<<Anything>>>"
      Form1.BNF(24, 63) = ","
      Form1.BNF(24, 64) = "<<<Anything>>>"
      Form1.BNF(24, 65) = "|||"

      Form1.BNF(24, 66) = "[[["
      Form1.BNF(24, 67) = "<<<label>>>"
      Form1.BNF(24, 68) = "]]]"
      ' The optional prefix ending in "." lets both "fileget(1, rec)" and "FileSystem.fileget(1,
      ' rec)" fit.
      Form1.BNF(24, 69) = "[[["
      Form1.BNF(24, 70) = "<<<Anything>>>"
      Form1.BNF(24, 71) = "."
      Form1.BNF(24, 72) = "]]]"
      Form1.BNF(24, 73) = "{{{"
      Form1.BNF(24, 74) = "fileget"
      Form1.BNF(24, 75) = ",,,"
      Form1.BNF(24, 76) = "filegetobject"
      Form1.BNF(24, 77) = "}}}"
      Form1.BNF(24, 78) = "("
      Form1.BNF(24, 79) = "<<<Anything>>>"
      Form1.BNF(24, 80) = ")"
      Form1.BNF(24, 81) = "|||"
      ' OpenRead:
      Form1.BNF(24, 82) = "[[["
      Form1.BNF(24, 83) = "<<<label>>>"
      Form1.BNF(24, 84) = "]]]"
      ' A FileStream declaration counts as input only when FileAccess.Read or FileAccess.ReadWrite
      ' is followed by a comma and one more argument. "Dim fs As New IO.FileStream(p,
      ' FileMode.Open, FileAccess.Read, FileShare.None)" fits, while a call that ends at
      ' FileAccess.Read does not. ReadWrite also appears in rule 25's FileStream alternative, so a
      ' ReadWrite line fits both the input and the output rule.
      Form1.BNF(24, 85) = "Dim"
      Form1.BNF(24, 86) = "<<<Anything>>>"
      Form1.BNF(24, 87) = "As"
      ' New is optional, but the IO and "." tokens are required, so the type must be written with
      ' the IO. prefix to fit.
      Form1.BNF(24, 88) = "[[["
      Form1.BNF(24, 89) = "New"
      Form1.BNF(24, 90) = "]]]"
      Form1.BNF(24, 91) = "IO"
      Form1.BNF(24, 92) = "."
      Form1.BNF(24, 93) = "FileStream"
      Form1.BNF(24, 94) = "("
      Form1.BNF(24, 95) = "<<<Anything>>>"
      Form1.BNF(24, 96) = "FileAccess"
      Form1.BNF(24, 97) = "."
      Form1.BNF(24, 98) = "{{{"
      Form1.BNF(24, 99) = "Read"
      Form1.BNF(24, 100) = ",,,"
      Form1.BNF(24, 101) = "ReadWrite"
      Form1.BNF(24, 102) = "}}}"
      Form1.BNF(24, 103) = ","
      Form1.BNF(24, 104) = "<<<Anything>>>"
      Form1.BNF(24, 105) = ")"
      Form1.BNF(24, 106) = "|||"
      'OpenRead
      Form1.BNF(24, 107) = "[[["
      Form1.BNF(24, 108) = "<<<label>>>"
      Form1.BNF(24, 109) = "]]]"
      Form1.BNF(24, 110) = "Dim"
      Form1.BNF(24, 111) = "<<<Anything>>>"
      Form1.BNF(24, 112) = "As"
      Form1.BNF(24, 113) = "[[["
      Form1.BNF(24, 114) = "New"
      Form1.BNF(24, 115) = "]]]"
      Form1.BNF(24, 116) = "IO"
      Form1.BNF(24, 117) = "."
      Form1.BNF(24, 118) = "StreamReader"
      Form1.BNF(24, 119) = "("
      Form1.BNF(24, 120) = "<<<Anything>>>"
      Form1.BNF(24, 121) = ")"
      Form1.BNF(24, 122) = "|||"
      ' The last alternative has no leading keyword: an assignment whose right side ends in .read
      ' or .readline, as in "line = sr.readline".
      Form1.BNF(24, 123) = "[[["
      Form1.BNF(24, 124) = "<<<label>>>"
      Form1.BNF(24, 125) = "]]]"
      Form1.BNF(24, 126) = "<<<Anything>>>"
      Form1.BNF(24, 127) = "="
      Form1.BNF(24, 128) = "<<<Anything>>>"
      Form1.BNF(24, 129) = "."
      Form1.BNF(24, 130) = "{{{"
      Form1.BNF(24, 131) = "read"
      Form1.BNF(24, 132) = ",,,"
      Form1.BNF(24, 133) = "readline"
      Form1.BNF(24, 134) = "}}}"

      ' Seven alternatives for output: print- and write-style keywords with one argument part or
      ' with a comma-separated pair, a FileStream opened for Write or ReadWrite, a StreamWriter
      ' declaration, put, a .write or .writeline call in parentheses, and msgbox with an optional
      ' assignment in front.
      Form1.BNF_head(25) = "<<<Output_StmtQ>>>"
      Form1.NBNF(25) = 116
      ' Statement
      Form1.BNF(25, 1) = "[[["
      Form1.BNF(25, 2) = "<<<label>>>"
      Form1.BNF(25, 3) = "]]]"
      ' The optional <<<Anything>>> before the keyword takes a qualifier, so "Debug.print x" and
      ' "print x" both fit the first alternative.
      Form1.BNF(25, 4) = "[[["
      Form1.BNF(25, 5) = "<<<Anything>>>"
      Form1.BNF(25, 6) = "]]]"
      Form1.BNF(25, 7) = "{{{"
      Form1.BNF(25, 8) = "print"
      Form1.BNF(25, 9) = ",,,"
      Form1.BNF(25, 10) = "printline"
      Form1.BNF(25, 11) = ",,,"
      Form1.BNF(25, 12) = "write"
      Form1.BNF(25, 13) = ",,,"
      Form1.BNF(25, 14) = "writeline"
      Form1.BNF(25, 15) = ",,,"
      Form1.BNF(25, 16) = "FilePut"
      Form1.BNF(25, 17) = ",,,"
      Form1.BNF(25, 18) = "FilePutObject"
      Form1.BNF(25, 19) = "}}}"
      Form1.BNF(25, 20) = "<<<Anything>>>"
      Form1.BNF(25, 21) = "|||"

      ' The same keywords as the first alternative, followed by a comma and a second
      ' <<<Anything>>>, as in "print #1, total".
      Form1.BNF(25, 22) = "[[["
      Form1.BNF(25, 23) = "<<<label>>>"
      Form1.BNF(25, 24) = "]]]"
      Form1.BNF(25, 25) = "[[["
      Form1.BNF(25, 26) = "<<<Anything>>>"
      Form1.BNF(25, 27) = "]]]"
      Form1.BNF(25, 28) = "{{{"
      Form1.BNF(25, 29) = "print"
      Form1.BNF(25, 30) = ",,,"
      Form1.BNF(25, 31) = "printline"
      Form1.BNF(25, 32) = ",,,"
      Form1.BNF(25, 33) = "write"
      Form1.BNF(25, 34) = ",,,"
      Form1.BNF(25, 35) = "writeline"
      Form1.BNF(25, 36) = ",,,"
      Form1.BNF(25, 37) = "FilePut"
      Form1.BNF(25, 38) = ",,,"
      Form1.BNF(25, 39) = "FilePutObject"
      Form1.BNF(25, 40) = "}}}"
      Form1.BNF(25, 41) = "<<<Anything>>>"
      Form1.BNF(25, 42) = ","
      Form1.BNF(25, 43) = "<<<Anything>>>"
      Form1.BNF(25, 44) = "|||"

      Form1.BNF(25, 45) = "[[["
      Form1.BNF(25, 46) = "<<<label>>>"
      Form1.BNF(25, 47) = "]]]"
      Form1.BNF(25, 48) = "Dim"
      Form1.BNF(25, 49) = "<<<Anything>>>"
      Form1.BNF(25, 50) = "As"
      Form1.BNF(25, 51) = "[[["
      Form1.BNF(25, 52) = "New"
      Form1.BNF(25, 53) = "]]]"
      Form1.BNF(25, 54) = "IO"
      Form1.BNF(25, 55) = "."
      Form1.BNF(25, 56) = "FileStream"
      Form1.BNF(25, 57) = "("
      Form1.BNF(25, 58) = "<<<Anything>>>"
      Form1.BNF(25, 59) = "FileAccess"
      Form1.BNF(25, 60) = "."
      Form1.BNF(25, 61) = "{{{"
      Form1.BNF(25, 62) = "Write"
      Form1.BNF(25, 63) = ",,,"
      Form1.BNF(25, 64) = "ReadWrite"
      Form1.BNF(25, 65) = "}}}"
      Form1.BNF(25, 66) = ","
      Form1.BNF(25, 67) = "<<<Anything>>>"
      Form1.BNF(25, 68) = ")"
      Form1.BNF(25, 69) = "|||"
      'OpenWrite
      Form1.BNF(25, 70) = "[[["
      Form1.BNF(25, 71) = "<<<label>>>"
      Form1.BNF(25, 72) = "]]]"
      ' The StreamWriter form needs no FileAccess argument; whatever sits inside the parentheses
      ' is one <<<Anything>>>.
      Form1.BNF(25, 73) = "Dim"
      Form1.BNF(25, 74) = "<<<Anything>>>"
      Form1.BNF(25, 75) = "As"
      Form1.BNF(25, 76) = "[[["
      Form1.BNF(25, 77) = "New"
      Form1.BNF(25, 78) = "]]]"
      Form1.BNF(25, 79) = "IO"
      Form1.BNF(25, 80) = "."
      Form1.BNF(25, 81) = "Streamwriter"
      Form1.BNF(25, 82) = "("
      Form1.BNF(25, 83) = "<<<Anything>>>"
      Form1.BNF(25, 84) = ")"
      Form1.BNF(25, 85) = "|||"

      Form1.BNF(25, 86) = "[[["
      Form1.BNF(25, 87) = "<<<label>>>"
      Form1.BNF(25, 88) = "]]]"
      ' put has the same shape as get in rule 24: put, one argument, a comma and the rest.
      Form1.BNF(25, 89) = "put"
      Form1.BNF(25, 90) = "<<<Anything>>>"
      Form1.BNF(25, 91) = ","
      Form1.BNF(25, 92) = "<<<Anything>>>"
      Form1.BNF(25, 93) = "|||"

      Form1.BNF(25, 94) = "[[["
      Form1.BNF(25, 95) = "<<<label>>>"
      Form1.BNF(25, 96) = "]]]"
      ' Unlike the first two alternatives, this form needs a "." before write or writeline and
      ' parentheses after it, so "sw.writeline(s)" fits here.
      Form1.BNF(25, 97) = "<<<Anything>>>"
      Form1.BNF(25, 98) = "."
      Form1.BNF(25, 99) = "{{{"
      Form1.BNF(25, 100) = "write"
      Form1.BNF(25, 101) = ",,,"
      Form1.BNF(25, 102) = "writeline"
      Form1.BNF(25, 103) = "}}}"
      Form1.BNF(25, 104) = "("
      Form1.BNF(25, 105) = "<<<Anything>>>"
      Form1.BNF(25, 106) = ")"
      Form1.BNF(25, 107) = "|||"

      Form1.BNF(25, 108) = "[[["
      Form1.BNF(25, 109) = "<<<label>>>"
      Form1.BNF(25, 110) = "]]]"
      ' The optional "<<<Anything>>> =" prefix takes an assigned result, so both "msgbox prompt"
      ' and "r = msgbox(prompt)" fit.
      Form1.BNF(25, 111) = "[[["
      Form1.BNF(25, 112) = "<<<Anything>>>"
      Form1.BNF(25, 113) = "="
      Form1.BNF(25, 114) = "]]]"
      Form1.BNF(25, 115) = "msgbox"
      Form1.BNF(25, 116) = "<<<Anything>>>"

      ' Three alternatives: an open statement, a close statement, or seek with a first argument, a
      ' comma and the rest. Rule 74 lists this rule, so open, close and seek lines are grouped
      ' together there.
      Form1.BNF_head(26) = "<<<MiscIO>>>"
      Form1.NBNF(26) = 8
      Form1.BNF(26, 1) = "<<<open_StmtQ>>>"
      Form1.BNF(26, 2) = "|||"
      Form1.BNF(26, 3) = "<<<close_StmtQ>>>"
      Form1.BNF(26, 4) = "|||"
      Form1.BNF(26, 5) = "seek"
      Form1.BNF(26, 6) = "<<<Any_One>>>"
      Form1.BNF(26, 7) = ","
      Form1.BNF(26, 8) = "<<<Anything>>>"

      ' The optional label sits only here; rules 29 and 30 have no label slot of their own, so a
      ' labelled open line reaches them through this rule.
      Form1.BNF_head(27) = "<<<open_StmtQ>>>"
      Form1.NBNF(27) = 8
      Form1.BNF(27, 1) = "[[["
      Form1.BNF(27, 2) = "<<<label>>>"
      Form1.BNF(27, 3) = "]]]"
      Form1.BNF(27, 4) = "{{{"
      Form1.BNF(27, 5) = "<<<open_i_StmtQ>>>"
      Form1.BNF(27, 6) = ",,,"
      Form1.BNF(27, 7) = "<<<open_o_StmtQ>>>"
      Form1.BNF(27, 8) = "}}}"

      ' Four alternatives: close with anything after it, FileClose(...) with an optional qualifier
      ' in front, reset, and a method call ending in .close. In the last one the whole object
      ' before "." is one <<<Anything>>>, so "sr.close()" and "writer.close" both fit.
      Form1.BNF_head(28) = "<<<close_StmtQ>>>"
      Form1.NBNF(28) = 29
      Form1.BNF(28, 1) = "[[["
      Form1.BNF(28, 2) = "<<<label>>>"
      Form1.BNF(28, 3) = "]]]"
      Form1.BNF(28, 4) = "close"
      Form1.BNF(28, 5) = "<<<Anything>>>"
      Form1.BNF(28, 6) = "|||"

      Form1.BNF(28, 7) = "[[["
      Form1.BNF(28, 8) = "<<<Anything>>>"
      Form1.BNF(28, 9) = "]]]"
      Form1.BNF(28, 10) = "FileClose"
      Form1.BNF(28, 11) = "("
      Form1.BNF(28, 12) = "<<<Anything>>>"
      Form1.BNF(28, 13) = ")"
      Form1.BNF(28, 14) = "|||"
      ' Reset
      Form1.BNF(28, 15) = "[[["
      Form1.BNF(28, 16) = "<<<label>>>"
      Form1.BNF(28, 17) = "]]]"
      Form1.BNF(28, 18) = "reset"
      Form1.BNF(28, 19) = "<<<Anything>>>"
      Form1.BNF(28, 20) = "|||"
      Form1.BNF(28, 21) = "[[["
      Form1.BNF(28, 22) = "<<<label>>>"
      Form1.BNF(28, 23) = "]]]"
      Form1.BNF(28, 24) = "<<<Anything>>>"
      Form1.BNF(28, 25) = "."
      Form1.BNF(28, 26) = "close"
      Form1.BNF(28, 27) = "[[["
      Form1.BNF(28, 28) = "<<<Anything>>>"
      Form1.BNF(28, 29) = "]]]"

      ' Three input-open forms: the classic open ... for ... as statement, FileOpen(...) with
      ' Input or random after a ".", and the same call behind a qualifier that ends in ".".
      Form1.BNF_head(29) = "<<<open_i_StmtQ>>>"
      Form1.NBNF(29) = 58

      Form1.BNF(29, 1) = "open"
      Form1.BNF(29, 2) = "<<<Anything>>>"
      Form1.BNF(29, 3) = "for"
      ' The optional group takes a mode plus access, and the required choice after it takes the
      ' access word. For "open f for input as #1" no access token follows input, so the group is
      ' skipped and input fills the required choice. For "open f for binary access read as #2" the
      ' group takes "binary access" and read fills the choice.
      Form1.BNF(29, 4) = "[[["
      Form1.BNF(29, 5) = "{{{"
      Form1.BNF(29, 6) = "input"
      Form1.BNF(29, 7) = ",,,"
      Form1.BNF(29, 8) = "binary"
      Form1.BNF(29, 9) = ",,,"
      Form1.BNF(29, 10) = "random"
      Form1.BNF(29, 11) = "}}}"
      Form1.BNF(29, 12) = "access"
      Form1.BNF(29, 13) = "]]]"
      Form1.BNF(29, 14) = "{{{"
      Form1.BNF(29, 15) = "read"
      Form1.BNF(29, 16) = ",,,"
      Form1.BNF(29, 17) = "Input"
      Form1.BNF(29, 18) = ",,,"
      Form1.BNF(29, 19) = "random"
      Form1.BNF(29, 20) = ",,,"
      Form1.BNF(29, 21) = "binary"
      Form1.BNF(29, 22) = "}}}"
      Form1.BNF(29, 23) = "[[["
      Form1.BNF(29, 24) = "Shared"
      Form1.BNF(29, 25) = "]]]"
      Form1.BNF(29, 26) = "as"
      Form1.BNF(29, 27) = "<<<Anything>>>"
      ' An optional "len = n" record-length clause may end the classic form.
      Form1.BNF(29, 28) = "[[["
      Form1.BNF(29, 29) = "len"
      Form1.BNF(29, 30) = "="
      Form1.BNF(29, 31) = "<<<Anything>>>"
      Form1.BNF(29, 32) = "]]]"
      Form1.BNF(29, 33) = "|||"

      ' The mode must follow a "." inside the parentheses, as in "FileOpen(1, path,
      ' OpenMode.Input)", where "1, path, OpenMode" is the first <<<Anything>>>. Binary is not a
      ' choice here, though rule 30's FileOpen forms accept it. random is in both, so a
      ' random-mode FileOpen fits rule 29 and rule 30 alike.
      Form1.BNF(29, 34) = "FileOpen"
      Form1.BNF(29, 35) = "("
      Form1.BNF(29, 36) = "<<<Anything>>>"
      Form1.BNF(29, 37) = "."
      Form1.BNF(29, 38) = "{{{"
      Form1.BNF(29, 39) = "Input"
      Form1.BNF(29, 40) = ",,,"
      Form1.BNF(29, 41) = "random"
      Form1.BNF(29, 42) = "}}}"
      Form1.BNF(29, 43) = "<<<Anything>>>"
      Form1.BNF(29, 44) = ")"
      Form1.BNF(29, 45) = "|||"
      Form1.BNF(29, 46) = "<<<Anything>>>"
      Form1.BNF(29, 47) = "."
      Form1.BNF(29, 48) = "FileOpen"
      Form1.BNF(29, 49) = "("
      Form1.BNF(29, 50) = "<<<Anything>>>"
      Form1.BNF(29, 51) = "."
      Form1.BNF(29, 52) = "{{{"
      Form1.BNF(29, 53) = "Input"
      Form1.BNF(29, 54) = ",,,"
      Form1.BNF(29, 55) = "random"
      Form1.BNF(29, 56) = "}}}"
      Form1.BNF(29, 57) = "<<<Anything>>>"
      Form1.BNF(29, 58) = ")"

      ' Output-open forms: open ... for output, random or append, then FileOpen with Output,
      ' Binary, random or Append, either directly or behind a qualifier. Unlike rule 29, the
      ' classic form here has no access clause and no len clause.
      Form1.BNF_head(30) = "<<<open_o_StmtQ>>>"
      Form1.NBNF(30) = 49

      Form1.BNF(30, 1) = "open"
      Form1.BNF(30, 2) = "<<<Anything>>>"
      Form1.BNF(30, 3) = "for"
      Form1.BNF(30, 4) = "{{{"
      Form1.BNF(30, 5) = "output"
      Form1.BNF(30, 6) = ",,,"
      Form1.BNF(30, 7) = "random"
      Form1.BNF(30, 8) = ",,,"
      Form1.BNF(30, 9) = "append"
      Form1.BNF(30, 10) = "}}}"
      Form1.BNF(30, 11) = "[[["
      Form1.BNF(30, 12) = "Shared"
      Form1.BNF(30, 13) = "]]]"
      Form1.BNF(30, 14) = "as"
      Form1.BNF(30, 15) = "<<<Anything>>>"

      Form1.BNF(30, 16) = "|||"
      Form1.BNF(30, 17) = "FileOpen"
      Form1.BNF(30, 18) = "("
      Form1.BNF(30, 19) = "<<<Anything>>>"
      Form1.BNF(30, 20) = "."
      Form1.BNF(30, 21) = "{{{"
      Form1.BNF(30, 22) = "Output"
      Form1.BNF(30, 23) = ",,,"
      Form1.BNF(30, 24) = "Binary"
      Form1.BNF(30, 25) = ",,,"
      Form1.BNF(30, 26) = "random"
      Form1.BNF(30, 27) = ",,,"
      Form1.BNF(30, 28) = "Append"
      Form1.BNF(30, 29) = "}}}"
      Form1.BNF(30, 30) = "<<<Anything>>>"
      Form1.BNF(30, 31) = ")"
      Form1.BNF(30, 32) = "|||"
      Form1.BNF(30, 33) = "<<<Anything>>>"
      Form1.BNF(30, 34) = "."
      Form1.BNF(30, 35) = "FileOpen"
      Form1.BNF(30, 36) = "("
      Form1.BNF(30, 37) = "<<<Anything>>>"
      Form1.BNF(30, 38) = "."
      Form1.BNF(30, 39) = "{{{"
      Form1.BNF(30, 40) = "Output"
      Form1.BNF(30, 41) = ",,,"
      Form1.BNF(30, 42) = "Binary"
      Form1.BNF(30, 43) = ",,,"
      Form1.BNF(30, 44) = "random"
      Form1.BNF(30, 45) = ",,,"
      Form1.BNF(30, 46) = "Append"
      Form1.BNF(30, 47) = "}}}"
      Form1.BNF(30, 48) = "<<<Anything>>>"
      Form1.BNF(30, 49) = ")"

      Form1.BNF_head(31) = "<<<DoLbl_StmtQ>>>"
      Form1.NBNF(31) = 1
      Form1.BNF(31, 1) = "False"

      ' Five loop openers split by |||: for ... to with optional as and step clauses, a bare do,
      ' do with an optional while or until, for each, and while.
      Form1.BNF_head(32) = "<<<DoU_StmtQ>>>"
      Form1.NBNF(32) = 48
      Form1.BNF(32, 1) = "[[["
      Form1.BNF(32, 2) = "<<<label>>>"
      Form1.BNF(32, 3) = "]]]"
      ' The "as" type clause after the loop variable is optional, as in "For i As Integer = 1 To
      ' 10 Step 1", and so is the Step clause, as in "For i = 1 To 10".
      Form1.BNF(32, 4) = "for"
      Form1.BNF(32, 5) = "<<<VarQ>>>"
      Form1.BNF(32, 6) = "[[["
      Form1.BNF(32, 7) = "as"
      Form1.BNF(32, 8) = "<<<VarQ>>>"
      Form1.BNF(32, 9) = "]]]"
      Form1.BNF(32, 10) = "="
      Form1.BNF(32, 11) = "<<<Anything>>>"
      Form1.BNF(32, 12) = "to"
      Form1.BNF(32, 13) = "<<<Anything>>>"
      Form1.BNF(32, 14) = "[[["
      Form1.BNF(32, 15) = "step"
      Form1.BNF(32, 16) = "<<<Anything>>>"
      Form1.BNF(32, 17) = "]]]"
      Form1.BNF(32, 18) = "|||"
      Form1.BNF(32, 19) = "[[["
      Form1.BNF(32, 20) = "<<<label>>>"
      Form1.BNF(32, 21) = "]]]"
      Form1.BNF(32, 22) = "do"
      Form1.BNF(32, 23) = "|||"
      Form1.BNF(32, 24) = "[[["
      Form1.BNF(32, 25) = "<<<label>>>"
      Form1.BNF(32, 26) = "]]]"
      ' The third alternative adds an optional while or until, so "do while x < 5" takes while
      ' from the choice and "x < 5" as the <<<Anything>>>.
      Form1.BNF(32, 27) = "do"
      Form1.BNF(32, 28) = "[[["
      Form1.BNF(32, 29) = "{{{"
      Form1.BNF(32, 30) = "while"
      Form1.BNF(32, 31) = ",,,"
      Form1.BNF(32, 32) = "until"
      Form1.BNF(32, 33) = "}}}"
      Form1.BNF(32, 34) = "]]]"
      Form1.BNF(32, 35) = "<<<Anything>>>"
      Form1.BNF(32, 36) = "|||"
      Form1.BNF(32, 37) = "[[["
      Form1.BNF(32, 38) = "<<<label>>>"
      Form1.BNF(32, 39) = "]]]"
      ' for and each are separate tokens, so "for each item in list" reaches this alternative with
      ' "item in list" left to <<<Anything>>>. The first alternative cannot take that line,
      ' because it needs = soon after the loop variable.
      Form1.BNF(32, 40) = "for"
      Form1.BNF(32, 41) = "each"
      Form1.BNF(32, 42) = "<<<Anything>>>"
      Form1.BNF(32, 43) = "|||"
      Form1.BNF(32, 44) = "[[["
      Form1.BNF(32, 45) = "<<<label>>>"
      Form1.BNF(32, 46) = "]]]"
      ' A while loop header; rule 33 accepts both "end while" and "wend" as its closing line.
      Form1.BNF(32, 47) = "while"
      Form1.BNF(32, 48) = "<<<Anything>>>"


      ' Five loop closers for rule 32's openers: next with an optional variable, loop, loop with
      ' while or until and a condition, end while, and wend. This table does not tie a closer to a
      ' particular opener; "next i" fits whatever the loop variable was.
      Form1.BNF_head(33) = "<<<EndDo_StmtQ>>>"
      Form1.NBNF(33) = 36
      Form1.BNF(33, 1) = "[[["
      Form1.BNF(33, 2) = "<<<label>>>"
      Form1.BNF(33, 3) = "]]]"
      Form1.BNF(33, 4) = "next"
      Form1.BNF(33, 5) = "[[["
      Form1.BNF(33, 6) = "<<<VarQ>>>"
      Form1.BNF(33, 7) = "]]]"
      Form1.BNF(33, 8) = "|||"
      Form1.BNF(33, 9) = "[[["
      Form1.BNF(33, 10) = "<<<label>>>"
      Form1.BNF(33, 11) = "]]]"
      Form1.BNF(33, 12) = "loop"
      Form1.BNF(33, 13) = "|||"
      Form1.BNF(33, 14) = "[[["
      Form1.BNF(33, 15) = "<<<label>>>"
      Form1.BNF(33, 16) = "]]]"
      Form1.BNF(33, 17) = "loop"
      Form1.BNF(33, 18) = "[[["
      Form1.BNF(33, 19) = "{{{"
      Form1.BNF(33, 20) = "while"
      Form1.BNF(33, 21) = ",,,"
      Form1.BNF(33, 22) = "until"
      Form1.BNF(33, 23) = "}}}"
      Form1.BNF(33, 24) = "]]]"
      Form1.BNF(33, 25) = "<<<Anything>>>"
      Form1.BNF(33, 26) = "|||"
      Form1.BNF(33, 27) = "[[["
      Form1.BNF(33, 28) = "<<<label>>>"
      Form1.BNF(33, 29) = "]]]"
      Form1.BNF(33, 30) = "end"
      Form1.BNF(33, 31) = "while"
      Form1.BNF(33, 32) = "|||"
      ' While
      Form1.BNF(33, 33) = "[[["
      Form1.BNF(33, 34) = "<<<label>>>"
      Form1.BNF(33, 35) = "]]]"
      Form1.BNF(33, 36) = "wend"

      Form1.BNF_head(34) = "<<<EndDo_StmtQ1>>>"
      Form1.NBNF(34) = 1
      Form1.BNF(34, 1) = "<<<Not_Yet>>>"

      ' A single-line if: the condition is one <<<Anything>>> between if and then, and
      ' <<<If_ClauseQ>>> has to take what follows then. For "if n > 0 then goto 100" the condition
      ' is "n > 0", and the clause resolves through <<<goto_StmtQ>>> to goto plus the integer 100.
      Form1.BNF_head(35) = "<<<if_StmtQ>>>"
      Form1.NBNF(35) = 7
      Form1.BNF(35, 1) = "[[["
      Form1.BNF(35, 2) = "<<<label>>>"
      Form1.BNF(35, 3) = "]]]"
      Form1.BNF(35, 4) = "if"
      Form1.BNF(35, 5) = "<<<Anything>>>"
      Form1.BNF(35, 6) = "then"
      Form1.BNF(35, 7) = "<<<If_ClauseQ>>>"

      ' Ten alternatives for the statement allowed after then on one line; the last is exit with
      ' an optional do.
      Form1.BNF_head(36) = "<<<If_ClauseQ>>>"
      Form1.NBNF(36) = 22
      Form1.BNF(36, 1) = "<<<ExeQ>>>"
      Form1.BNF(36, 2) = "|||"
      Form1.BNF(36, 3) = "<<<goto_StmtQ>>>"
      Form1.BNF(36, 4) = "|||"
      Form1.BNF(36, 5) = "<<<exit_StmtQ>>>"
      Form1.BNF(36, 6) = "|||"
      Form1.BNF(36, 7) = "<<<return_StmtQ>>>"
      Form1.BNF(36, 8) = "|||"
      Form1.BNF(36, 9) = "<<<stop_StmtQ>>>"
      Form1.BNF(36, 10) = "|||"
      Form1.BNF(36, 11) = "<<<resume_StmtQ>>>"
      Form1.BNF(36, 12) = "|||"
      Form1.BNF(36, 13) = "<<<open_StmtQ>>>"
      Form1.BNF(36, 14) = "|||"
      Form1.BNF(36, 15) = "<<<Input_StmtQ>>>"
      Form1.BNF(36, 16) = "|||"
      Form1.BNF(36, 17) = "<<<Output_StmtQ>>>"
      Form1.BNF(36, 18) = "|||"
      Form1.BNF(36, 19) = "exit"
      Form1.BNF(36, 20) = "[[["
      Form1.BNF(36, 21) = "do"
      Form1.BNF(36, 22) = "]]]"

      ' The block form: the same if ... then as rule 35 but with nothing after then. Rules 38 to
      ' 40 supply the elseif, else and endif lines that go with it.
      Form1.BNF_head(37) = "<<<If_HeaderQ>>>"
      Form1.NBNF(37) = 6
      Form1.BNF(37, 1) = "[[["
      Form1.BNF(37, 2) = "<<<label>>>"
      Form1.BNF(37, 3) = "]]]"
      Form1.BNF(37, 4) = "if"
      Form1.BNF(37, 5) = "<<<Anything>>>"
      Form1.BNF(37, 6) = "then"

      Form1.BNF_head(38) = "<<<ElseIf_StmtQ>>>"
      Form1.NBNF(38) = 3
      Form1.BNF(38, 1) = "elseif"
      Form1.BNF(38, 2) = "<<<Anything>>>"
      Form1.BNF(38, 3) = "then"

      Form1.BNF_head(39) = "<<<Else_StmtQ>>>"
      Form1.NBNF(39) = 1
      Form1.BNF(39, 1) = "else"

      ' endif is a single token here and may follow a label.
      Form1.BNF_head(40) = "<<<EndIf_StmtQ>>>"
      Form1.NBNF(40) = 4
      Form1.BNF(40, 1) = "[[["
      Form1.BNF(40, 2) = "<<<label>>>"
      Form1.BNF(40, 3) = "]]]"
      Form1.BNF(40, 4) = "endif"

      ' case is optional, so both "Select Case x" and "Select x" fit; the selector has to match
      ' <<<ObjectQ>>> or <<<ObjectSingleQ>>>.
      Form1.BNF_head(41) = "<<<Select_Case_StmtQ>>>"
      Form1.NBNF(41) = 9
      Form1.BNF(41, 1) = "Select"
      Form1.BNF(41, 2) = "[[["
      Form1.BNF(41, 3) = "case"
      Form1.BNF(41, 4) = "]]]"
      Form1.BNF(41, 5) = "{{{"
      Form1.BNF(41, 6) = "<<<ObjectQ>>>"
      Form1.BNF(41, 7) = ",,,"
      Form1.BNF(41, 8) = "<<<ObjectSingleQ>>>"
      Form1.BNF(41, 9) = "}}}"

      ' Each case line is Case followed by the rest as one <<<Anything>>>, so "Case 1 To 5" and
      ' "Case Else" both fit.
      Form1.BNF_head(42) = "<<<Case_StmtQ>>>"
      Form1.NBNF(42) = 2
      Form1.BNF(42, 1) = "Case"
      Form1.BNF(42, 2) = "<<<Anything>>>"

      Form1.BNF_head(43) = "<<<End_Case_StmtQ>>>"
      Form1.NBNF(43) = 1
      Form1.BNF(43, 1) = "<<<Not_Yet>>>"

      Form1.BNF_head(44) = "<<<End_Select_StmtQ>>>"
      Form1.NBNF(44) = 2
      Form1.BNF(44, 1) = "End"
      Form1.BNF(44, 2) = "Select"

      Form1.BNF_head(45) = "<<<Conditional>>>"
      Form1.NBNF(45) = 1
      Form1.BNF(45, 1) = "<<<Not_Yet>>>"

      ' return with an optional value after it.
      Form1.BNF_head(46) = "<<<return_StmtQ>>>"
      Form1.NBNF(46) = 4
      Form1.BNF(46, 1) = "return"
      Form1.BNF(46, 2) = "[[["
      Form1.BNF(46, 3) = "<<<Anything>>>"
      Form1.BNF(46, 4) = "]]]"

      Form1.BNF_head(47) = "<<<end_program_StmtQ>>>"
      Form1.NBNF(47) = 1
      Form1.BNF(47, 1) = "<<<Not_Yet>>>"

      ' end and sub as two tokens after an optional label; rule 49 does the same with function.
      Form1.BNF_head(48) = "<<<end_subroutine_StmtQ>>>"
      Form1.NBNF(48) = 5
      Form1.BNF(48, 1) = "[[["
      Form1.BNF(48, 2) = "<<<label>>>"
      Form1.BNF(48, 3) = "]]]"
      Form1.BNF(48, 4) = "end"
      Form1.BNF(48, 5) = "sub"

      Form1.BNF_head(49) = "<<<end_function_StmtQ>>>"
      Form1.NBNF(49) = 5
      Form1.BNF(49, 1) = "[[["
      Form1.BNF(49, 2) = "<<<label>>>"
      Form1.BNF(49, 3) = "]]]"
      Form1.BNF(49, 4) = "end"
      Form1.BNF(49, 5) = "function"

      Form1.BNF_head(50) = "<<<end_module_StmtQ>>>"
      Form1.NBNF(50) = 1
      Form1.BNF(50, 1) = "<<<Not_Yet>>>"

      ' stop and Pause take the rest of the line as <<<Anything>>>, while resume takes
      ' <<<Any_One>>>.
      Form1.BNF_head(51) = "<<<Stop_StmtQ>>>"
      Form1.NBNF(51) = 2
      Form1.BNF(51, 1) = "stop"
      Form1.BNF(51, 2) = "<<<Anything>>>"

      Form1.BNF_head(52) = "<<<Pause_StmtQ>>>"
      Form1.NBNF(52) = 2
      Form1.BNF(52, 1) = "Pause"
      Form1.BNF(52, 2) = "<<<Anything>>>"

      Form1.BNF_head(53) = "<<<Resume_StmtQ>>>"
      Form1.NBNF(53) = 2
      Form1.BNF(53, 1) = "resume"
      Form1.BNF(53, 2) = "<<<Any_One>>>"

      ' with plus a target opens a block that rule 55's end with closes; rule 96's leading-dot
      ' form of <<<ObjectQ>>> covers member references such as ".Text" inside it.
      Form1.BNF_head(54) = "<<<With_StmtQ>>>"
      Form1.NBNF(54) = 2
      Form1.BNF(54, 1) = "with"
      Form1.BNF(54, 2) = "<<<Anything>>>"

      Form1.BNF_head(55) = "<<<EndWith_StmtQ>>>"
      Form1.NBNF(55) = 2
      Form1.BNF(55, 1) = "end"
      Form1.BNF(55, 2) = "with"

      ' Right-recursive: "a := x, b := y" splits into <<<Arg>>> "a := x", the comma, and a nested
      ' <<<ArgList>>> that ends with the lone <<<Arg>>> "b := y". That lone-<<<Arg>>> alternative
      ' is what ends the recursion.
      Form1.BNF_head(56) = "<<<ArgList>>>"
      Form1.NBNF(56) = 5
      Form1.BNF(56, 1) = "<<<Arg>>>"
      Form1.BNF(56, 2) = ","
      Form1.BNF(56, 3) = "<<<ArgList>>>"
      Form1.BNF(56, 4) = "|||"
      Form1.BNF(56, 5) = "<<<Arg>>>"

      ' Only the named form, an object, := and an object, counts as an argument in this rule.
      Form1.BNF_head(57) = "<<<Arg>>>"
      Form1.NBNF(57) = 3
      Form1.BNF(57, 1) = "<<<ObjectQ>>>"
      Form1.BNF(57, 2) = ":="
      Form1.BNF(57, 3) = "<<<ObjectQ>>>"

      ' try, catch and finally open sections and end try closes them; catch carries its exception
      ' clause as <<<Anything>>>, as in "catch ex As Exception".
      Form1.BNF_head(58) = "<<<Try_StmtQ>>>"
      Form1.NBNF(58) = 2
      Form1.BNF(58, 1) = "try"
      Form1.BNF(58, 2) = "<<<Anything>>>"

      Form1.BNF_head(59) = "<<<Catch_StmtQ>>>"
      Form1.NBNF(59) = 2
      Form1.BNF(59, 1) = "catch"
      Form1.BNF(59, 2) = "<<<Anything>>>"

      Form1.BNF_head(60) = "<<<Finally_StmtQ>>>"
      Form1.NBNF(60) = 1
      Form1.BNF(60, 1) = "finally"

      Form1.BNF_head(61) = "<<<End_Try_StmtQ>>>"
      Form1.NBNF(61) = 2
      Form1.BNF(61, 1) = "end"
      Form1.BNF(61, 2) = "try"

      ' on, one token, then goto or the two-token choice "resume next", then an optional name or
      ' integer. "on error goto Handler" takes error as <<<Any_One>>> and Handler as <<<VarQ>>>;
      ' "on error resume next" leaves the optional target out.
      Form1.BNF_head(62) = "<<<On_StmtQ>>>"
      Form1.NBNF(62) = 18
      Form1.BNF(62, 1) = "[[["
      Form1.BNF(62, 2) = "<<<label>>>"
      Form1.BNF(62, 3) = "]]]"
      Form1.BNF(62, 4) = "on"
      Form1.BNF(62, 5) = "<<<Any_One>>>"
      Form1.BNF(62, 6) = "{{{"
      Form1.BNF(62, 7) = "goto"
      Form1.BNF(62, 8) = ",,,"
      Form1.BNF(62, 9) = "resume"
      Form1.BNF(62, 10) = "next"
      Form1.BNF(62, 11) = "}}}"
      Form1.BNF(62, 12) = "[[["
      Form1.BNF(62, 13) = "{{{"
      Form1.BNF(62, 14) = "<<<VarQ>>>"
      Form1.BNF(62, 15) = ",,,"
      Form1.BNF(62, 16) = "<<<IntegerQ>>>"
      Form1.BNF(62, 17) = "}}}"
      Form1.BNF(62, 18) = "]]]"

      Form1.BNF_head(63) = "<<<arithmetic_if_StmtQ>>>"
      Form1.NBNF(63) = 1
      Form1.BNF(63, 1) = "<<<Not_Yet>>>"

      Form1.BNF_head(64) = "<<<Interface_DefQ>>>"
      Form1.NBNF(64) = 1
      Form1.BNF(64, 1) = "<<<Not_Yet>>>"

      Form1.BNF_head(65) = "<<<where_blk_hdr>>>"
      Form1.NBNF(65) = 1
      Form1.BNF(65, 1) = "<<<Not_Yet>>>"

      Form1.BNF_head(66) = "<<<ImpliedDoQ>>>"
      Form1.NBNF(66) = 1
      Form1.BNF(66, 1) = "<<<Not_Yet>>>"

      Form1.BNF_head(67) = "<<<Assign_StmtQ>>>"
      Form1.NBNF(67) = 1
      Form1.BNF(67, 1) = "<<<Not_Yet>>>"

      Form1.BNF_head(68) = "<<<Cycle_StmtQ>>>"
      Form1.NBNF(68) = 1
      Form1.BNF(68, 1) = "<<<Not_Yet>>>"

      Form1.BNF_head(69) = "<<<Block_Data_StmtQ>>>"
      Form1.NBNF(69) = 1
      Form1.BNF(69, 1) = "<<<Not_Yet>>>"

      Form1.BNF_head(70) = "<<<Include_Stmt>>>"
      Form1.NBNF(70) = 1
      Form1.BNF(70, 1) = "<<<Not_Yet>>>"

      Form1.BNF_head(71) = "<<<format_StmtQ>>>"
      Form1.NBNF(71) = 1
      Form1.BNF(71, 1) = "<<<Not_Yet>>>"

      ' Eleven alternatives for lines that stand alone as single statements: procedure headers and
      ' their end lines, if, on, goto, return, stop, resume, and a bare label.
      Form1.BNF_head(72) = "<<<SingleLineQ>>>"
      Form1.NBNF(72) = 21
      Form1.BNF(72, 1) = "<<<Subroutine_StmtQ>>>"
      Form1.BNF(72, 2) = "|||"
      Form1.BNF(72, 3) = "<<<end_subroutine_StmtQ>>>"
      Form1.BNF(72, 4) = "|||"
      Form1.BNF(72, 5) = "<<<Function_StmtQ>>>"
      Form1.BNF(72, 6) = "|||"
      Form1.BNF(72, 7) = "<<<end_function_StmtQ>>>"
      Form1.BNF(72, 8) = "|||"
      Form1.BNF(72, 9) = "<<<If_StmtQ>>>"
      Form1.BNF(72, 10) = "|||"
      Form1.BNF(72, 11) = "<<<On_StmtQ>>>"
      Form1.BNF(72, 12) = "|||"
      Form1.BNF(72, 13) = "<<<goto_StmtQ>>>"
      Form1.BNF(72, 14) = "|||"
      Form1.BNF(72, 15) = "<<<return_StmtQ>>>"
      Form1.BNF(72, 16) = "|||"
      Form1.BNF(72, 17) = "<<<stop_StmtQ>>>"
      Form1.BNF(72, 18) = "|||"
      Form1.BNF(72, 19) = "<<<resume_StmtQ>>>"
      Form1.BNF(72, 20) = "|||"
      Form1.BNF(72, 21) = "<<<label>>>"

      ' The two rules that open paired blocks; Type2StrgA at the end lists the same two in the
      ' same order.
      Form1.BNF_head(73) = "<<<Type_II_Blocks>>>"
      Form1.NBNF(73) = 3
      Form1.BNF(73, 1) = "<<<Structure_StmtQ>>>"
      Form1.BNF(73, 2) = "|||"
      Form1.BNF(73, 3) = "<<<derived_type_def>>>"

      ' One choice group with six alternatives; Type3Strg rows 1 to 6 at the end name the same
      ' rules in the same order.
      Form1.BNF_head(74) = "<<<Type_III_Blocks>>>"
      Form1.NBNF(74) = 13
      Form1.BNF(74, 1) = "{{{"
      Form1.BNF(74, 2) = "<<<CommentQ>>>"
      Form1.BNF(74, 3) = ",,,"
      Form1.BNF(74, 4) = "<<<MiscIO>>>"
      Form1.BNF(74, 5) = ",,,"
      Form1.BNF(74, 6) = "<<<Input_StmtQ>>>"
      Form1.BNF(74, 7) = ",,,"
      Form1.BNF(74, 8) = "<<<Output_StmtQ>>>"
      Form1.BNF(74, 9) = ",,,"
      Form1.BNF(74, 10) = "<<<ExeQ>>>"
      Form1.BNF(74, 11) = ",,,"
      Form1.BNF(74, 12) = "<<<HeaderQ>>>"
      Form1.BNF(74, 13) = "}}}"

      ' Expressions:
      Form1.BNF_head(75) = "<<<ExprQ>>>"
      Form1.NBNF(75) = 11
      Form1.BNF(75, 1) = "<<<LExprQ>>>"
      Form1.BNF(75, 2) = "|||"
      Form1.BNF(75, 3) = "<<<RExprQ>>>"
      Form1.BNF(75, 4) = "|||"
      Form1.BNF(75, 5) = "<<<SExprQ>>>"
      Form1.BNF(75, 6) = "|||"
      Form1.BNF(75, 7) = "<<<MExprQ>>>"
      Form1.BNF(75, 8) = "|||"
      Form1.BNF(75, 9) = "<<<RangeQ>>>"
      Form1.BNF(75, 10) = "|||"
      Form1.BNF(75, 11) = "<<<Assign_StmtQ>>>"

      ' Right-recursive sum: "a - b + c" is read as <<<MTermQ>>> a, the minus, then <<<MExprQ>>>
      ' "b + c", so the tree nests to the right. The lone <<<MTermQ>>> alternative ends the chain.
      Form1.BNF_head(76) = "<<<MExprQ>>>"
      Form1.NBNF(76) = 9
      Form1.BNF(76, 1) = "<<<MTermQ>>>"
      Form1.BNF(76, 2) = "{{{"
      Form1.BNF(76, 3) = "+"
      Form1.BNF(76, 4) = ",,,"
      Form1.BNF(76, 5) = "-"
      Form1.BNF(76, 6) = "}}}"
      Form1.BNF(76, 7) = "<<<MExprQ>>>"
      Form1.BNF(76, 8) = "|||"
      Form1.BNF(76, 9) = "<<<MTermQ>>>"

      ' Seven alternatives: a number, a unary sign, a product or quotient, a power, a
      ' parenthesized sum, a parenthesized list, and an object or name. The product and power
      ' alternatives both begin with <<<MTermQ>>> itself, so "2 * x ^ 2" can be read as a product
      ' whose right side is the power "x ^ 2".
      Form1.BNF_head(77) = "<<<MTermQ>>>"
      Form1.NBNF(77) = 34
      Form1.BNF(77, 1) = "<<<NumberQ>>>"
      Form1.BNF(77, 2) = "|||"
      Form1.BNF(77, 3) = "{{{"
      Form1.BNF(77, 4) = "+"
      Form1.BNF(77, 5) = ",,,"
      Form1.BNF(77, 6) = "-"
      Form1.BNF(77, 7) = "}}}"
      Form1.BNF(77, 8) = "<<<MTermQ>>>"
      Form1.BNF(77, 9) = "|||"
      Form1.BNF(77, 10) = "<<<MTermQ>>>"
      Form1.BNF(77, 11) = "{{{"
      Form1.BNF(77, 12) = "*"
      Form1.BNF(77, 13) = ",,,"
      Form1.BNF(77, 14) = "/"
      Form1.BNF(77, 15) = ",,,"
      Form1.BNF(77, 16) = "\"
      Form1.BNF(77, 17) = "}}}"
      Form1.BNF(77, 18) = "<<<MTermQ>>>"
      Form1.BNF(77, 19) = "|||"
      Form1.BNF(77, 20) = "<<<MTermQ>>>"
      Form1.BNF(77, 21) = "^"
      Form1.BNF(77, 22) = "<<<MTermQ>>>"
      Form1.BNF(77, 23) = "|||"
      Form1.BNF(77, 24) = "("
      Form1.BNF(77, 25) = "<<<MExprQ>>>"
      Form1.BNF(77, 26) = ")"
      Form1.BNF(77, 27) = "|||"
      Form1.BNF(77, 28) = "<<<SpecialForm2>>>"
      Form1.BNF(77, 29) = "|||"
      Form1.BNF(77, 30) = "{{{"
      Form1.BNF(77, 31) = "<<<ObjectQ>>>"
      Form1.BNF(77, 32) = ",,,"
      Form1.BNF(77, 33) = "<<<ObjectSingleQ>>>"
      Form1.BNF(77, 34) = "}}}"

      ' Parentheses around a list, so "(a, b)" is a term in its own right.
      Form1.BNF_head(78) = "<<<SpecialForm2>>>"
      Form1.NBNF(78) = 3
      Form1.BNF(78, 1) = "("
      Form1.BNF(78, 2) = "<<<ListQ>>>"
      Form1.BNF(78, 3) = ")"

      ' List is commas or semi-colons
      Form1.BNF_head(79) = "<<<ListQ>>>"
      Form1.NBNF(79) = 13
      Form1.BNF(79, 1) = "[[["
      Form1.BNF(79, 2) = "<<<ListItemQ>>>"
      Form1.BNF(79, 3) = "]]]"
      Form1.BNF(79, 4) = "{{{"
      Form1.BNF(79, 5) = ","
      Form1.BNF(79, 6) = ",,,"
      Form1.BNF(79, 7) = ";"
      Form1.BNF(79, 8) = "}}}"
      Form1.BNF(79, 9) = "{{{"
      Form1.BNF(79, 10) = "<<<ListQ>>>"
      Form1.BNF(79, 11) = ",,,"
      Form1.BNF(79, 12) = "<<<ListItemQ>>>"
      Form1.BNF(79, 13) = "}}}"

      ' Nine alternatives: a range, an assignment, values between slashes in two shapes, a lone *,
      ' any expression, a repeat count, a parenthesized list, and a byref or byval argument. "3 *
      ' 0" fits the repeat alternative with 3 as <<<IntegerQ>>> and 0 as the repeated item.
      Form1.BNF_head(80) = "<<<ListItemQ>>>"
      Form1.NBNF(80) = 34
      Form1.BNF(80, 1) = "<<<RangeQ>>>"
      Form1.BNF(80, 2) = "|||"
      Form1.BNF(80, 3) = "<<<assignment_StmtQ>>>"
      Form1.BNF(80, 4) = "|||"
      Form1.BNF(80, 5) = "<<<ExprQ>>>"
      Form1.BNF(80, 6) = "/"
      Form1.BNF(80, 7) = "{{{"
      Form1.BNF(80, 8) = "<<<ListQ>>>"
      Form1.BNF(80, 9) = ",,,"
      Form1.BNF(80, 10) = "<<<ListItemQ>>>"
      Form1.BNF(80, 11) = "}}}"
      Form1.BNF(80, 12) = "/"
      Form1.BNF(80, 13) = "|||"
      Form1.BNF(80, 14) = "<<<ExprQ>>>"
      Form1.BNF(80, 15) = "/"
      Form1.BNF(80, 16) = "<<<ExprQ>>>"
      Form1.BNF(80, 17) = "/"
      Form1.BNF(80, 18) = "|||"
      Form1.BNF(80, 19) = "*"
      Form1.BNF(80, 20) = "|||"
      Form1.BNF(80, 21) = "<<<ExprQ>>>"
      Form1.BNF(80, 22) = "|||"
      Form1.BNF(80, 23) = "<<<IntegerQ>>>"
      Form1.BNF(80, 24) = "*"
      Form1.BNF(80, 25) = "<<<ListItemQ>>>"
      Form1.BNF(80, 26) = "|||"
      Form1.BNF(80, 27) = "<<<ParenListQ>>>"
      Form1.BNF(80, 28) = "|||"
      Form1.BNF(80, 29) = "{{{"
      Form1.BNF(80, 30) = "byref"
      Form1.BNF(80, 31) = ",,,"
      Form1.BNF(80, 32) = "byval"
      Form1.BNF(80, 33) = "}}}"
      Form1.BNF(80, 34) = "<<<ExprQ>>>"

      ' A list or a single item in parentheses, used by <<<ListItemQ>>> for nested groups such as
      ' "(1, 2)".
      Form1.BNF_head(81) = "<<<ParenListQ>>>"
      Form1.NBNF(81) = 7
      Form1.BNF(81, 1) = "("
      Form1.BNF(81, 2) = "{{{"
      Form1.BNF(81, 3) = "<<<ListQ>>>"
      Form1.BNF(81, 4) = ",,,"
      Form1.BNF(81, 5) = "<<<ListItemQ>>>"
      Form1.BNF(81, 6) = "}}}"
      Form1.BNF(81, 7) = ")"

      ' Eight alternatives joining operands with & or +: string terms, arithmetic terms and
      ' objects in various pairings, or a lone string term. For name & "items", name is an
      ' <<<MTermQ>>> through its object alternative, & is the operator, and "items" is the
      ' <<<SExprQ>>> that ends in <<<STermQ>>>.
      Form1.BNF_head(82) = "<<<SExprQ>>>"
      Form1.NBNF(82) = 57
      Form1.BNF(82, 1) = "<<<STermQ>>>"
      Form1.BNF(82, 2) = "{{{"
      Form1.BNF(82, 3) = "&"
      Form1.BNF(82, 4) = ",,,"
      Form1.BNF(82, 5) = "+"
      Form1.BNF(82, 6) = "}}}"
      Form1.BNF(82, 7) = "<<<SExprQ>>>"
      Form1.BNF(82, 8) = "|||"
      Form1.BNF(82, 9) = "<<<MTermQ>>>"
      Form1.BNF(82, 10) = "{{{"
      Form1.BNF(82, 11) = "&"
      Form1.BNF(82, 12) = ",,,"
      Form1.BNF(82, 13) = "+"
      Form1.BNF(82, 14) = "}}}"
      Form1.BNF(82, 15) = "<<<SExprQ>>>"
      Form1.BNF(82, 16) = "|||"
      Form1.BNF(82, 17) = "<<<SExprQ>>>"
      Form1.BNF(82, 18) = "{{{"
      Form1.BNF(82, 19) = "&"
      Form1.BNF(82, 20) = ",,,"
      Form1.BNF(82, 21) = "+"
      Form1.BNF(82, 22) = "}}}"
      Form1.BNF(82, 23) = "<<<MTermQ>>>"
      Form1.BNF(82, 24) = "|||"

      Form1.BNF(82, 25) = "<<<ObjectSingleQ>>>"
      Form1.BNF(82, 26) = "{{{"
      Form1.BNF(82, 27) = "&"
      Form1.BNF(82, 28) = ",,,"
      Form1.BNF(82, 29) = "+"
      Form1.BNF(82, 30) = "}}}"
      Form1.BNF(82, 31) = "<<<ObjectSingleQ>>>"
      Form1.BNF(82, 32) = "|||"
      Form1.BNF(82, 33) = "<<<ObjectQ>>>"
      Form1.BNF(82, 34) = "{{{"
      Form1.BNF(82, 35) = "&"
      Form1.BNF(82, 36) = ",,,"
      Form1.BNF(82, 37) = "+"
      Form1.BNF(82, 38) = "}}}"
      Form1.BNF(82, 39) = "<<<ObjectSingleQ>>>"
      Form1.BNF(82, 40) = "|||"
      Form1.BNF(82, 41) = "<<<ObjectSingleQ>>>"
      Form1.BNF(82, 42) = "{{{"
      Form1.BNF(82, 43) = "&"
      Form1.BNF(82, 44) = ",,,"
      Form1.BNF(82, 45) = "+"
      Form1.BNF(82, 46) = "}}}"
      Form1.BNF(82, 47) = "<<<ObjectQ>>>"
      Form1.BNF(82, 48) = "|||"

      Form1.BNF(82, 49) = "<<<ObjectQ>>>"
      Form1.BNF(82, 50) = "{{{"
      Form1.BNF(82, 51) = "&"
      Form1.BNF(82, 52) = ",,,"
      Form1.BNF(82, 53) = "+"
      Form1.BNF(82, 54) = "}}}"
      Form1.BNF(82, 55) = "<<<ObjectQ>>>"
      Form1.BNF(82, 56) = "|||"
      Form1.BNF(82, 57) = "<<<STermQ>>>"

      ' Its only alternative is <<<StrgQ>>>.
      Form1.BNF_head(83) = "<<<STermQ>>>"
      Form1.NBNF(83) = 1
      Form1.BNF(83, 1) = "<<<StrgQ>>>"

      ' Four range shapes: a bare colon, ":n", "n:" and "a:b"; "1:10" takes 1 and 10 as the two
      ' arithmetic parts.
      Form1.BNF_head(84) = "<<<RangeQ>>>"
      Form1.NBNF(84) = 11
      Form1.BNF(84, 1) = ":"
      Form1.BNF(84, 2) = "|||"
      Form1.BNF(84, 3) = ":"
      Form1.BNF(84, 4) = "<<<MexprQ>>>"
      Form1.BNF(84, 5) = "|||"
      Form1.BNF(84, 6) = "<<<MexprQ>>>"
      Form1.BNF(84, 7) = ":"
      Form1.BNF(84, 8) = "|||"
      Form1.BNF(84, 9) = "<<<MexprQ>>>"
      Form1.BNF(84, 10) = ":"
      Form1.BNF(84, 11) = "<<<MexprQ>>>"

      ' Either a parenthesized comparison or two terms joined by one of six comparison operators;
      ' "x <= 10" takes x and 10 as the two terms and <= from the choice.
      Form1.BNF_head(85) = "<<<RExprQ>>>"
      Form1.NBNF(85) = 19
      Form1.BNF(85, 1) = "("
      Form1.BNF(85, 2) = "<<<RExprQ>>>"
      Form1.BNF(85, 3) = ")"
      Form1.BNF(85, 4) = "|||"
      Form1.BNF(85, 5) = "<<<RtermQ>>>"
      Form1.BNF(85, 6) = "{{{"
      Form1.BNF(85, 7) = ">"
      Form1.BNF(85, 8) = ",,,"
      Form1.BNF(85, 9) = ">="
      Form1.BNF(85, 10) = ",,,"
      Form1.BNF(85, 11) = "<"
      Form1.BNF(85, 12) = ",,,"
      Form1.BNF(85, 13) = "<="
      Form1.BNF(85, 14) = ",,,"
      Form1.BNF(85, 15) = "="
      Form1.BNF(85, 16) = ",,,"
      Form1.BNF(85, 17) = "<>"
      Form1.BNF(85, 18) = "}}}"
      Form1.BNF(85, 19) = "<<<RTermQ>>>"

      ' A comparison operand may be arithmetic, a string expression, a parenthesized logical
      ' expression, true or false.
      Form1.BNF_head(86) = "<<<RTermQ>>>"
      Form1.NBNF(86) = 11
      Form1.BNF(86, 1) = "<<<MExprQ>>>"
      Form1.BNF(86, 2) = "|||"
      Form1.BNF(86, 3) = "<<<SExprQ>>>"
      Form1.BNF(86, 4) = "|||"
      Form1.BNF(86, 5) = "("
      Form1.BNF(86, 6) = "<<<LExprQ>>>"
      Form1.BNF(86, 7) = ")"
      Form1.BNF(86, 8) = "|||"
      Form1.BNF(86, 9) = "true"
      Form1.BNF(86, 10) = "|||"
      Form1.BNF(86, 11) = "false"


      ' Right-recursive chain of logical operators. "not done andalso x > 0" splits into
      ' <<<LTermQ>>> "not done", andalso, and <<<LExprQ>>> "x > 0", whose term is reached through
      ' the <<<RExprQ>>> alternative of rule 88.
      Form1.BNF_head(87) = "<<<LExprQ>>>"
      Form1.NBNF(87) = 15
      Form1.BNF(87, 1) = "<<<LTermQ>>>"
      Form1.BNF(87, 2) = "{{{"
      Form1.BNF(87, 3) = "and"
      Form1.BNF(87, 4) = ",,,"
      Form1.BNF(87, 5) = "or"
      Form1.BNF(87, 6) = ",,,"
      Form1.BNF(87, 7) = "xor"
      Form1.BNF(87, 8) = ",,,"
      Form1.BNF(87, 9) = "andalso"
      Form1.BNF(87, 10) = ",,,"
      Form1.BNF(87, 11) = "orelse"
      Form1.BNF(87, 12) = "}}}"
      Form1.BNF(87, 13) = "<<<LExprQ>>>"
      Form1.BNF(87, 14) = "|||"
      Form1.BNF(87, 15) = "<<<LTermQ>>>"

      ' not may precede another logical term, an atom or a function call; the last three
      ' alternatives let a plain name, a comparison or an arithmetic term stand as a logical
      ' value.
      Form1.BNF_head(88) = "<<<LTermQ>>>"
      Form1.NBNF(88) = 22
      Form1.BNF(88, 1) = "true"
      Form1.BNF(88, 2) = "|||"
      Form1.BNF(88, 3) = "false"
      Form1.BNF(88, 4) = "|||"
      Form1.BNF(88, 5) = "("
      Form1.BNF(88, 6) = "<<<LExprQ>>>"
      Form1.BNF(88, 7) = ")"
      Form1.BNF(88, 8) = "|||"
      Form1.BNF(88, 9) = "not"
      Form1.BNF(88, 10) = "<<<LTermQ>>>"
      Form1.BNF(88, 11) = "|||"
      Form1.BNF(88, 12) = "not"
      Form1.BNF(88, 13) = "<<<AtomQ>>>"
      Form1.BNF(88, 14) = "|||"
      Form1.BNF(88, 15) = "not"
      Form1.BNF(88, 16) = "<<<FunQ>>>"
      Form1.BNF(88, 17) = "|||"
      Form1.BNF(88, 18) = "<<<VarQ>>>"
      Form1.BNF(88, 19) = "|||"
      Form1.BNF(88, 20) = "<<<RExprQ>>>"
      Form1.BNF(88, 21) = "|||"
      Form1.BNF(88, 22) = "<<<MTermQ>>>"

      ' A name followed by parentheses holding a list or a single item, as in "Max(a, b)".
      Form1.BNF_head(89) = "<<<FunQ>>>"
      Form1.NBNF(89) = 8
      Form1.BNF(89, 1) = "<<<VarQ>>>"
      Form1.BNF(89, 2) = "("
      Form1.BNF(89, 3) = "{{{"
      Form1.BNF(89, 4) = "<<<ListQ>>>"
      Form1.BNF(89, 5) = ",,,"
      Form1.BNF(89, 6) = "<<<ListItemQ>>>"
      Form1.BNF(89, 7) = "}}}"
      Form1.BNF(89, 8) = ")"

      Form1.BNF_head(90) = "<<<Triplet>>>"
      Form1.NBNF(90) = 1
      Form1.BNF(90, 1) = "<<<Not_Yet>>>"

      Form1.BNF_head(91) = "<<<VectorQ>>>"
      Form1.NBNF(91) = 1
      Form1.BNF(91, 1) = "<<<Not_Yet>>>"

      Form1.BNF_head(92) = "<<<SpecialForm1>>>"
      Form1.NBNF(92) = 1
      Form1.BNF(92, 1) = "<<<Not_Yet>>>"

      ' Atoms are names, numbers, true and false.
      Form1.BNF_head(93) = "<<<AtomQ>>>"
      Form1.NBNF(93) = 7
      Form1.BNF(93, 1) = "<<<VarQ>>>"
      Form1.BNF(93, 2) = "|||"
      Form1.BNF(93, 3) = "<<<NumberQ>>>"
      Form1.BNF(93, 4) = "|||"
      Form1.BNF(93, 5) = "true"
      Form1.BNF(93, 6) = "|||"
      Form1.BNF(93, 7) = "false"

      ' A number matches one of three number shapes: <<<IntegerQ>>>, <<<ReaLQ>>> or
      ' <<<RealExpQ>>>.
      Form1.BNF_head(94) = "<<<NumberQ>>>"
      Form1.NBNF(94) = 5
      Form1.BNF(94, 1) = "<<<IntegerQ>>>"
      Form1.BNF(94, 2) = "|||"
      Form1.BNF(94, 3) = "<<<ReaLQ>>>"
      Form1.BNF(94, 4) = "|||"
      Form1.BNF(94, 5) = "<<<RealExpQ>>>"

      ' Four alternatives: a plain name, a parenthesized object, a call with empty parentheses,
      ' and a call or index with arguments. The last two begin with <<<ObjectSingleQ>>> itself, so
      ' "m(1)(2)" can be read as "m(1)" indexed again by 2.
      Form1.BNF_head(95) = "<<<ObjectSingleQ>>>"
      Form1.NBNF(95) = 18
      Form1.BNF(95, 1) = "<<<VarQx>>>"
      Form1.BNF(95, 2) = "|||"
      Form1.BNF(95, 3) = "("
      Form1.BNF(95, 4) = "<<<ObjectQ>>>"
      Form1.BNF(95, 5) = ")"
      Form1.BNF(95, 6) = "|||"
      Form1.BNF(95, 7) = "<<<ObjectSingleQ>>>"
      Form1.BNF(95, 8) = "("
      Form1.BNF(95, 9) = ")"
      Form1.BNF(95, 10) = "|||"
      Form1.BNF(95, 11) = "<<<ObjectSingleQ>>>"
      Form1.BNF(95, 12) = "("
      Form1.BNF(95, 13) = "{{{"
      Form1.BNF(95, 14) = "<<<ListQ>>>"
      Form1.BNF(95, 15) = ",,,"
      Form1.BNF(95, 16) = "<<<ListItemQ>>>"
      Form1.BNF(95, 17) = "}}}"
      Form1.BNF(95, 18) = ")"

      ' A single object, a dotted chain, or a chain that starts with ".". "Me.txt.Text" splits
      ' into <<<ObjectSingleQ>>> Me, the dot, and <<<ObjectQ>>> "txt.Text", which splits the same
      ' way again.
      Form1.BNF_head(96) = "<<<ObjectQ>>>"
      Form1.NBNF(96) = 16
      Form1.BNF(96, 1) = "<<<ObjectSingleQ>>>"
      Form1.BNF(96, 2) = "|||"
      Form1.BNF(96, 3) = "<<<ObjectSingleQ>>>"
      Form1.BNF(96, 4) = "."
      Form1.BNF(96, 5) = "{{{"
      Form1.BNF(96, 6) = "<<<ObjectQ>>>"
      Form1.BNF(96, 7) = ",,,"
      Form1.BNF(96, 8) = "<<<ObjectSingleQ>>>"
      Form1.BNF(96, 9) = "}}}"
      Form1.BNF(96, 10) = "|||"
      Form1.BNF(96, 11) = "."
      Form1.BNF(96, 12) = "{{{"
      Form1.BNF(96, 13) = "<<<ObjectQ>>>"
      Form1.BNF(96, 14) = ",,,"
      Form1.BNF(96, 15) = "<<<ObjectSingleQ>>>"
      Form1.BNF(96, 16) = "}}}"

      ' The product of two expressions; rule 98 has the same shape with / or \ as the operator.
      Form1.BNF_head(97) = "<<<MulTermQ>>>"
      Form1.NBNF(97) = 3
      Form1.BNF(97, 1) = "<<<ExprQ>>>"
      Form1.BNF(97, 2) = "*"
      Form1.BNF(97, 3) = "<<<ExprQ>>>"

      Form1.BNF_head(98) = "<<<DivTermQ>>>"
      Form1.NBNF(98) = 7
      Form1.BNF(98, 1) = "<<<ExprQ>>>"
      Form1.BNF(98, 2) = "{{{"
      Form1.BNF(98, 3) = "/"
      Form1.BNF(98, 4) = ",,,"
      Form1.BNF(98, 5) = "\"
      Form1.BNF(98, 6) = "}}}"
      Form1.BNF(98, 7) = "<<<ExprQ>>>"

      Form1.BNF_head(99) = "<<<ParenTermQ>>>"
      Form1.NBNF(99) = 3
      Form1.BNF(99, 1) = "("
      Form1.BNF(99, 2) = "<<<ExprQ>>>"
      Form1.BNF(99, 3) = ")"

      ' Square-root shapes: sqr(...), a parenthesized sum raised to 0.5, .5 or (1/2), and any term
      ' raised to those same exponents. The (1/2) choice is five tokens inside one alternative, so
      ' "(a + b) ^ (1 / 2)" fits the second alternative with "a + b" as <<<MExprQ>>>.
      Form1.BNF_head(100) = "<<<SqrtTermQ>>>"
      Form1.NBNF(100) = 34
      Form1.BNF(100, 1) = "sqr"
      Form1.BNF(100, 2) = "("
      Form1.BNF(100, 3) = "<<<ExprQ>>>"
      Form1.BNF(100, 4) = ")"
      Form1.BNF(100, 5) = "|||"
      Form1.BNF(100, 6) = "("
      Form1.BNF(100, 7) = "<<<MExprQ>>>"
      Form1.BNF(100, 8) = ")"
      Form1.BNF(100, 9) = "^"
      Form1.BNF(100, 10) = "{{{"
      Form1.BNF(100, 11) = "0.5"
      Form1.BNF(100, 12) = ",,,"
      Form1.BNF(100, 13) = ".5"
      Form1.BNF(100, 14) = ",,,"
      Form1.BNF(100, 15) = "("
      Form1.BNF(100, 16) = "1"
      Form1.BNF(100, 17) = "/"
      Form1.BNF(100, 18) = "2"
      Form1.BNF(100, 19) = ")"
      Form1.BNF(100, 20) = "}}}"
      Form1.BNF(100, 21) = "|||"
      Form1.BNF(100, 22) = "<<<MTermQ>>>"
      Form1.BNF(100, 23) = "^"
      Form1.BNF(100, 24) = "{{{"
      Form1.BNF(100, 25) = "0.5"
      Form1.BNF(100, 26) = ",,,"
      Form1.BNF(100, 27) = ".5"
      Form1.BNF(100, 28) = ",,,"
      Form1.BNF(100, 29) = "("
      Form1.BNF(100, 30) = "1"
      Form1.BNF(100, 31) = "/"
      Form1.BNF(100, 32) = "2"
      Form1.BNF(100, 33) = ")"
      Form1.BNF(100, 34) = "}}}"


      ' abs with its argument in parentheses.
      Form1.BNF_head(101) = "<<<AbsTermQ>>>"
      Form1.NBNF(101) = 4
      Form1.BNF(101, 1) = "abs"
      Form1.BNF(101, 2) = "("
      Form1.BNF(101, 3) = "<<<ExprQ>>>"
      Form1.BNF(101, 4) = ")"

      ' A power of two expressions; rule 103 has the same shape with mod between two arithmetic
      ' expressions.
      Form1.BNF_head(102) = "<<<ExpnTermQ>>>"
      Form1.NBNF(102) = 3
      Form1.BNF(102, 1) = "<<<ExprQ>>>"
      Form1.BNF(102, 2) = "^"
      Form1.BNF(102, 3) = "<<<ExprQ>>>"

      Form1.BNF_head(103) = "<<<ModExprQ>>>"
      Form1.NBNF(103) = 3
      Form1.BNF(103, 1) = "<<<MExprQ>>>"
      Form1.BNF(103, 2) = "mod"
      Form1.BNF(103, 3) = "<<<MExprQ>>>"

      Form1.BNF_head(104) = "<<<NCL>>>"
      Form1.NBNF(104) = 1
      Form1.BNF(104, 1) = "<<<Not_Yet>>>"

      ' Type2StrgA(n) holds an opening rule name and Type2StrgB(n) its closing rule, so index 1
      ' ties Structure to End Structure and index 2 ties type to End Type. NType2 must equal the
      ' number of pairs filled.
      Form1.NType2 = 2
      Form1.Type2StrgA(1) = "<<<Structure_StmtQ>>>"
      Form1.Type2StrgB(1) = "<<<End_Structure_StmtQ>>>"
      Form1.Type2StrgA(2) = "<<<derived_type_def>>>"
      Form1.Type2StrgB(2) = "<<<end_derived_type_def>>>"


      ' NType3 counts the rows filled below. Column 1 of each row names one of rule 74's six
      ' alternatives, and columns 2 to 5 are assigned in every row, so running the sub again
      ' leaves nothing from before in them.
      Form1.NType3 = 6
      Form1.Type3Strg(1, 1) = "<<<CommentQ>>>"
      Form1.Type3Strg(1, 2) = ""
      Form1.Type3Strg(1, 3) = ""
      Form1.Type3Strg(1, 4) = ""
      Form1.Type3Strg(1, 5) = ""

      Form1.Type3Strg(2, 1) = "<<<MiscIO>>>"
      Form1.Type3Strg(2, 2) = ""
      Form1.Type3Strg(2, 3) = ""
      Form1.Type3Strg(2, 4) = ""
      Form1.Type3Strg(2, 5) = ""

      Form1.Type3Strg(3, 1) = "<<<Input_StmtQ>>>"
      Form1.Type3Strg(3, 2) = ""
      Form1.Type3Strg(3, 3) = ""
      Form1.Type3Strg(3, 4) = ""
      Form1.Type3Strg(3, 5) = ""

      Form1.Type3Strg(4, 1) = "<<<Output_StmtQ>>>"
      Form1.Type3Strg(4, 2) = ""
      Form1.Type3Strg(4, 3) = ""
      Form1.Type3Strg(4, 4) = ""
      Form1.Type3Strg(4, 5) = ""

      Form1.Type3Strg(5, 1) = "<<<ExeQ>>>"
      Form1.Type3Strg(5, 2) = ""
      Form1.Type3Strg(5, 3) = ""
      Form1.Type3Strg(5, 4) = ""
      Form1.Type3Strg(5, 5) = ""

      Form1.Type3Strg(6, 1) = "<<<HeaderQ>>>"
      Form1.Type3Strg(6, 2) = ""
      Form1.Type3Strg(6, 3) = ""
      Form1.Type3Strg(6, 4) = ""
      Form1.Type3Strg(6, 5) = ""
   End Sub
End Module
