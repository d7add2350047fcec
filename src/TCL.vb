Option Strict Off
Option Explicit On
Imports OC.Form1
''' <summary>
''' Holds only the loader for the Tcl/Tk grammar tables, in the form of the other languages'
''' tables: rule i has its name in BNF_head(i), its length in NBNF(i) and its tokens in BNF(i, 1)
''' to BNF(i, NBNF(i)), with ||| between alternatives, {{{ ,,, }}} for a choice and [[[ ]]] for
''' an optional part. The rules read the statements as TCL_Split and TCL_pre1 hand them on:
''' one statement a line, with each brace a token of its own.
''' </summary>
Module TCL
    Sub TCL_BNF_BLK()
        ' Equals the highest rule index filled below.
        N_BNF_Item = 86

        ' A Tcl unit is a proc; its header holds the name and the argument list in braces.
        BNF_head(1) = "<<<TitleQ>>>"
        ' NBNF counts every entry of the row, the markers ||| and the brackets included, so a
        ' one-token rule has a length of 1.
        NBNF(1) = 1
        BNF(1, 1) = "<<<Function_StmtQ>>>"

        BNF_head(2) = "<<<Function_StmtQ>>>"
        ' Two alternatives that differ only in the argument list: proc name {} { for a proc with
        ' no arguments, and proc name { args } { otherwise. The second starts at BNF(2, 7), just
        ' after the ||| at BNF(2, 6).
        NBNF(2) = 12
        BNF(2, 1) = "proc"
        BNF(2, 2) = "<<<VarQ>>>"
        BNF(2, 3) = "{"
        BNF(2, 4) = "}"
        BNF(2, 5) = "{"
        BNF(2, 6) = "|||"
        BNF(2, 7) = "proc"
        BNF(2, 8) = "<<<VarQ>>>"
        BNF(2, 9) = "{"
        BNF(2, 10) = "<<<Anything>>>"
        BNF(2, 11) = "}"
        BNF(2, 12) = "{"

        ' Every Tcl block closes with a lone "}", so the closing rules below all read the same; the engine tells them apart by nesting.
        BNF_head(3) = "<<<end_function_StmtQ>>>"
        NBNF(3) = 1
        BNF(3, 1) = "}"

        BNF_head(4) = "<<<end_subroutine_StmtQ>>>"
        NBNF(4) = 1
        ' Like the other rules whose only token is <<<Not_Yet>>>, this stands for a statement kind
        ' that Tcl does not have; the head keeps its index so the table has the same slots as the
        ' other languages' tables.
        BNF(4, 1) = "<<<Not_Yet>>>"

        BNF_head(5) = "<<<end_program_StmtQ>>>"
        NBNF(5) = 1
        BNF(5, 1) = "<<<Not_Yet>>>"

        BNF_head(6) = "<<<end_module_StmtQ>>>"
        NBNF(6) = 1
        BNF(6, 1) = "<<<Not_Yet>>>"

        BNF_head(7) = "<<<Block_Data_StmtQ>>>"
        NBNF(7) = 1
        BNF(7, 1) = "<<<Not_Yet>>>"

        ' Tcl has no statement labels.
        BNF_head(8) = "<<<label>>>"
        NBNF(8) = 1
        BNF(8, 1) = "<<<Not_Yet>>>"

        BNF_head(9) = "<<<CommentQ>>>"
        NBNF(9) = 1
        ' A comment line is matched as a whole by <<<CommentStrg>>>, with no keyword of its own.
        BNF(9, 1) = "<<<CommentStrg>>>"

        BNF_head(10) = "<<<HeaderQ>>>"
        NBNF(10) = 5
        ' Lines that load other code: package followed by any words, such as package require Tk,
        ' or source followed by a file name.
        BNF(10, 1) = "package"
        BNF(10, 2) = "<<<Anything>>>"
        BNF(10, 3) = "|||"
        BNF(10, 4) = "source"
        BNF(10, 5) = "<<<Anything>>>"

        BNF_head(11) = "<<<Type_Decl>>>"
        NBNF(11) = 1
        BNF(11, 1) = "<<<Not_Yet>>>"

        BNF_head(12) = "<<<ExeQ>>>"
        ' An executable statement is one of four kinds, tried in the order given: assignment,
        ' other command, break or continue.
        NBNF(12) = 7
        BNF(12, 1) = "<<<assignment_StmtQ>>>"
        BNF(12, 2) = "|||"
        BNF(12, 3) = "<<<call_StmtQ>>>"
        BNF(12, 4) = "|||"
        BNF(12, 5) = "<<<Break_StmtQ>>>"
        BNF(12, 6) = "|||"
        BNF(12, 7) = "<<<Continue_StmtQ>>>"

        ' set and expr are the assignments that TCL_Parse_Assign and OmegaMath read.
        BNF_head(13) = "<<<assignment_StmtQ>>>"
        ' set x 5 matches the first alternative and expr $a + 1 the second; everything after the
        ' keyword goes to <<<Anything>>>.
        NBNF(13) = 5
        BNF(13, 1) = "set"
        BNF(13, 2) = "<<<Anything>>>"
        BNF(13, 3) = "|||"
        BNF(13, 4) = "expr"
        BNF(13, 5) = "<<<Anything>>>"

        ' Any other command: a name and its words, or a name alone.
        BNF_head(14) = "<<<call_StmtQ>>>"
        NBNF(14) = 3
        ' The name with its words comes first; a name with no words falls through to the second
        ' alternative, <<<VarQ>>>.
        BNF(14, 1) = "<<<FunctionWithNoParen>>>"
        BNF(14, 2) = "|||"
        BNF(14, 3) = "<<<VarQ>>>"

        BNF_head(15) = "<<<Break_StmtQ>>>"
        NBNF(15) = 1
        BNF(15, 1) = "break"

        BNF_head(16) = "<<<Continue_StmtQ>>>"
        NBNF(16) = 1
        BNF(16, 1) = "continue"

        BNF_head(17) = "<<<Input_StmtQ>>>"
        NBNF(17) = 5
        ' gets and read each take whatever follows as the channel and the rest.
        BNF(17, 1) = "gets"
        BNF(17, 2) = "<<<Anything>>>"
        BNF(17, 3) = "|||"
        BNF(17, 4) = "read"
        BNF(17, 5) = "<<<Anything>>>"

        BNF_head(18) = "<<<Output_StmtQ>>>"
        NBNF(18) = 2
        ' Each puts line counts as output, whatever its channel or text.
        BNF(18, 1) = "puts"
        BNF(18, 2) = "<<<Anything>>>"

        BNF_head(19) = "<<<MiscIO>>>"
        NBNF(19) = 1
        ' close is the only statement in this group for Tcl.
        BNF(19, 1) = "<<<close_StmtQ>>>"

        BNF_head(20) = "<<<close_StmtQ>>>"
        NBNF(20) = 2
        BNF(20, 1) = "close"
        BNF(20, 2) = "<<<Anything>>>"

        BNF_head(21) = "<<<return_StmtQ>>>"
        NBNF(21) = 4
        ' The [[[ ]]] brackets make the value optional, so both a bare return and return $x match.
        BNF(21, 1) = "return"
        BNF(21, 2) = "[[["
        BNF(21, 3) = "<<<Anything>>>"
        BNF(21, 4) = "]]]"

        BNF_head(22) = "<<<stop_StmtQ>>>"
        NBNF(22) = 4
        ' exit, with or without a status, is the Tcl form of the stop statement.
        BNF(22, 1) = "exit"
        BNF(22, 2) = "[[["
        BNF(22, 3) = "<<<Anything>>>"
        BNF(22, 4) = "]]]"

        BNF_head(23) = "<<<exit_StmtQ>>>"
        NBNF(23) = 1
        BNF(23, 1) = "<<<Not_Yet>>>"

        BNF_head(24) = "<<<cycle_StmtQ>>>"
        NBNF(24) = 1
        BNF(24, 1) = "<<<Not_Yet>>>"

        BNF_head(25) = "<<<goto_StmtQ>>>"
        NBNF(25) = 1
        BNF(25, 1) = "<<<Not_Yet>>>"

        BNF_head(26) = "<<<DoLbl_StmtQ>>>"
        NBNF(26) = 1
        BNF(26, 1) = "<<<Not_Yet>>>"

        ' for, foreach and while, each with its body's opening brace.
        BNF_head(27) = "<<<DoU_StmtQ>>>"
        NBNF(27) = 21
        ' The for alternative takes eleven tokens because each of its three clauses is a brace
        ' pair of its own; for {set i 0} {$i < 10} {incr i} { gives for, {, set i 0, }, {, $i <
        ' 10, }, {, incr i, }, {. foreach takes all its words as one <<<Anything>>> before the
        ' brace, and while takes its condition in one brace pair.
        BNF(27, 1) = "for"
        BNF(27, 2) = "{"
        BNF(27, 3) = "<<<Anything>>>"
        BNF(27, 4) = "}"
        BNF(27, 5) = "{"
        BNF(27, 6) = "<<<Anything>>>"
        BNF(27, 7) = "}"
        BNF(27, 8) = "{"
        BNF(27, 9) = "<<<Anything>>>"
        BNF(27, 10) = "}"
        BNF(27, 11) = "{"
        BNF(27, 12) = "|||"
        BNF(27, 13) = "foreach"
        BNF(27, 14) = "<<<Anything>>>"
        BNF(27, 15) = "{"
        BNF(27, 16) = "|||"
        BNF(27, 17) = "while"
        BNF(27, 18) = "{"
        BNF(27, 19) = "<<<Anything>>>"
        BNF(27, 20) = "}"
        BNF(27, 21) = "{"

        BNF_head(28) = "<<<EndDo_StmtQ>>>"
        NBNF(28) = 1
        ' The end of a loop is the same lone brace as every other block end.
        BNF(28, 1) = "}"

        BNF_head(29) = "<<<EndDo_StmtQ1>>>"
        NBNF(29) = 1
        BNF(29, 1) = "<<<Not_Yet>>>"

        BNF_head(30) = "<<<If_HeaderQ>>>"
        NBNF(30) = 5
        ' if { cond } { is five tokens: the condition sits in its own brace pair and the last
        ' brace opens the body.
        BNF(30, 1) = "if"
        BNF(30, 2) = "{"
        BNF(30, 3) = "<<<Anything>>>"
        BNF(30, 4) = "}"
        BNF(30, 5) = "{"

        BNF_head(31) = "<<<ElseIf_StmtQ>>>"
        NBNF(31) = 6
        ' An elseif is written on the line that closes the branch before it, as } elseif { cond }
        ' {, so the rule starts with the closing brace.
        BNF(31, 1) = "}"
        BNF(31, 2) = "elseif"
        BNF(31, 3) = "{"
        BNF(31, 4) = "<<<Anything>>>"
        BNF(31, 5) = "}"
        BNF(31, 6) = "{"

        BNF_head(32) = "<<<Else_StmtQ>>>"
        NBNF(32) = 3
        ' The else line likewise closes the previous branch first: } else {.
        BNF(32, 1) = "}"
        BNF(32, 2) = "else"
        BNF(32, 3) = "{"

        BNF_head(33) = "<<<EndIf_StmtQ>>>"
        NBNF(33) = 1
        BNF(33, 1) = "}"

        BNF_head(34) = "<<<if_StmtQ>>>"
        NBNF(34) = 1
        BNF(34, 1) = "<<<Not_Yet>>>"

        BNF_head(35) = "<<<arithmetic_if_StmtQ>>>"
        NBNF(35) = 1
        BNF(35, 1) = "<<<Not_Yet>>>"

        BNF_head(36) = "<<<If_ClauseQ>>>"
        NBNF(36) = 1
        BNF(36, 1) = "<<<Not_Yet>>>"

        BNF_head(37) = "<<<Select_Case_StmtQ>>>"
        NBNF(37) = 3
        ' switch with its value and the brace that opens the list of cases.
        BNF(37, 1) = "switch"
        BNF(37, 2) = "<<<Anything>>>"
        BNF(37, 3) = "{"

        ' A case is its pattern followed by the brace of its body.
        BNF_head(38) = "<<<Case_StmtQ>>>"
        NBNF(38) = 2
        ' <<<Any_One>>> takes the single pattern word, so default { also matches as a case.
        BNF(38, 1) = "<<<Any_One>>>"
        BNF(38, 2) = "{"

        BNF_head(39) = "<<<End_Case_StmtQ>>>"
        ' Both the end of a case and the end of the switch are a lone }, like rule 3.
        NBNF(39) = 1
        BNF(39, 1) = "}"

        BNF_head(40) = "<<<End_Select_StmtQ>>>"
        NBNF(40) = 1
        BNF(40, 1) = "}"

        BNF_head(41) = "<<<Try_StmtQ>>>"
        NBNF(41) = 1
        BNF(41, 1) = "<<<Not_Yet>>>"

        BNF_head(42) = "<<<Catch_StmtQ>>>"
        NBNF(42) = 1
        BNF(42, 1) = "<<<Not_Yet>>>"

        BNF_head(43) = "<<<Finally_StmtQ>>>"
        NBNF(43) = 1
        BNF(43, 1) = "<<<Not_Yet>>>"

        BNF_head(44) = "<<<End_Try_StmtQ>>>"
        NBNF(44) = 1
        BNF(44, 1) = "<<<Not_Yet>>>"

        BNF_head(45) = "<<<With_StmtQ>>>"
        NBNF(45) = 1
        BNF(45, 1) = "<<<Not_Yet>>>"

        BNF_head(46) = "<<<EndWith_StmtQ>>>"
        NBNF(46) = 1
        BNF(46, 1) = "<<<Not_Yet>>>"

        BNF_head(47) = "<<<Structure_StmtQ>>>"
        NBNF(47) = 1
        BNF(47, 1) = "<<<Not_Yet>>>"

        BNF_head(48) = "<<<End_Structure_StmtQ>>>"
        NBNF(48) = 1
        BNF(48, 1) = "<<<Not_Yet>>>"

        BNF_head(49) = "<<<Type_II_Blocks>>>"
        NBNF(49) = 1
        BNF(49, 1) = "<<<Not_Yet>>>"

        ' Runs of these statements are drawn as one box.
        BNF_head(50) = "<<<Type_III_Blocks>>>"
        NBNF(50) = 11
        ' The comment alternative is listed here, but Type3Strg keeps it in a row of its own.
        BNF(50, 1) = "<<<CommentQ>>>"
        BNF(50, 2) = "|||"
        BNF(50, 3) = "<<<ExeQ>>>"
        BNF(50, 4) = "|||"
        BNF(50, 5) = "<<<Input_StmtQ>>>"
        BNF(50, 6) = "|||"
        BNF(50, 7) = "<<<Output_StmtQ>>>"
        BNF(50, 8) = "|||"
        BNF(50, 9) = "<<<MiscIO>>>"
        BNF(50, 10) = "|||"
        BNF(50, 11) = "<<<HeaderQ>>>"

        BNF_head(51) = "<<<SingleLineQ>>>"
        ' Statements drawn on their own, one line each: the proc header, its closing brace, return
        ' and exit.
        NBNF(51) = 7
        BNF(51, 1) = "<<<TitleQ>>>"
        BNF(51, 2) = "|||"
        BNF(51, 3) = "<<<end_function_StmtQ>>>"
        BNF(51, 4) = "|||"
        BNF(51, 5) = "<<<return_StmtQ>>>"
        BNF(51, 6) = "|||"
        BNF(51, 7) = "<<<stop_StmtQ>>>"

        ' Expressions, as expr reads them; the engine takes ^ as the power operator for Tcl.
        BNF_head(52) = "<<<ExprQ>>>"
        NBNF(52) = 5
        ' The three kinds of expression, listed as logical, relational, then arithmetic.
        BNF(52, 1) = "<<<LExprQ>>>"
        BNF(52, 2) = "|||"
        BNF(52, 3) = "<<<RExprQ>>>"
        BNF(52, 4) = "|||"
        BNF(52, 5) = "<<<MExprQ>>>"

        BNF_head(53) = "<<<MExprQ>>>"
        NBNF(53) = 9
        ' Right-recursive: a term, one sign from the {{{ + ,,, - }}} choice, then the rest of the
        ' sum. So in a - b + c, a is the term and b + c is what follows the minus.
        BNF(53, 1) = "<<<MTermQ>>>"
        BNF(53, 2) = "{{{"
        BNF(53, 3) = "+"
        BNF(53, 4) = ",,,"
        BNF(53, 5) = "-"
        BNF(53, 6) = "}}}"
        BNF(53, 7) = "<<<MExprQ>>>"
        BNF(53, 8) = "|||"
        BNF(53, 9) = "<<<MTermQ>>>"

        BNF_head(54) = "<<<MTermQ>>>"
        ' The row holds nine alternatives split by |||: an atom; a signed term; terms joined by *,
        ' / or %; a power with ^; a bracketed sum; a nested [expr { ... }]; a bracketed command;
        ' and two forms of an array element, name(list) and name(item), such as a(1).
        NBNF(54) = 47
        BNF(54, 1) = "<<<AtomQ>>>"
        BNF(54, 2) = "|||"
        BNF(54, 3) = "{{{"
        BNF(54, 4) = "+"
        BNF(54, 5) = ",,,"
        BNF(54, 6) = "-"
        BNF(54, 7) = "}}}"
        BNF(54, 8) = "<<<MTermQ>>>"
        BNF(54, 9) = "|||"
        BNF(54, 10) = "<<<MTermQ>>>"
        BNF(54, 11) = "{{{"
        BNF(54, 12) = "*"
        BNF(54, 13) = ",,,"
        BNF(54, 14) = "/"
        BNF(54, 15) = ",,,"
        BNF(54, 16) = "%"
        BNF(54, 17) = "}}}"
        BNF(54, 18) = "<<<MTermQ>>>"
        BNF(54, 19) = "|||"
        BNF(54, 20) = "<<<MTermQ>>>"
        BNF(54, 21) = "^"
        BNF(54, 22) = "<<<MTermQ>>>"
        BNF(54, 23) = "|||"
        BNF(54, 24) = "("
        BNF(54, 25) = "<<<MExprQ>>>"
        BNF(54, 26) = ")"
        BNF(54, 27) = "|||"
        BNF(54, 28) = "["
        ' The nested expr form brings back the whole of <<<ExprQ>>>, so comparisons and logic are
        ' allowed inside the braces even though a plain term takes only arithmetic.
        BNF(54, 29) = "expr"
        BNF(54, 30) = "{"
        BNF(54, 31) = "<<<ExprQ>>>"
        BNF(54, 32) = "}"
        BNF(54, 33) = "]"
        BNF(54, 34) = "|||"
        BNF(54, 35) = "["
        BNF(54, 36) = "<<<FunctionWithNoParen>>>"
        BNF(54, 37) = "]"
        BNF(54, 38) = "|||"
        BNF(54, 39) = "<<<VarQ>>>"
        BNF(54, 40) = "("
        BNF(54, 41) = "<<<ListQ>>>"
        BNF(54, 42) = ")"
        BNF(54, 43) = "|||"
        BNF(54, 44) = "<<<VarQ>>>"
        BNF(54, 45) = "("
        BNF(54, 46) = "<<<ListItemQ>>>"
        BNF(54, 47) = ")"

        BNF_head(55) = "<<<RExprQ>>>"
        ' One comparison between two arithmetic expressions with one of six operators; since
        ' <<<MExprQ>>> contains no comparison, a < b < c is not matched by this rule alone.
        NBNF(55) = 15
        BNF(55, 1) = "<<<MExprQ>>>"
        BNF(55, 2) = "{{{"
        BNF(55, 3) = "<"
        BNF(55, 4) = ",,,"
        BNF(55, 5) = "<="
        BNF(55, 6) = ",,,"
        BNF(55, 7) = "=="
        BNF(55, 8) = ",,,"
        BNF(55, 9) = "!="
        BNF(55, 10) = ",,,"
        BNF(55, 11) = ">="
        BNF(55, 12) = ",,,"
        BNF(55, 13) = ">"
        BNF(55, 14) = "}}}"
        BNF(55, 15) = "<<<MExprQ>>>"

        BNF_head(56) = "<<<LExprQ>>>"
        ' Logical expressions: terms joined by && or ||, right-recursive like rule 53.
        NBNF(56) = 9
        BNF(56, 1) = "<<<LTermQ>>>"
        BNF(56, 2) = "{{{"
        BNF(56, 3) = "&&"
        BNF(56, 4) = ",,,"
        BNF(56, 5) = "||"
        BNF(56, 6) = "}}}"
        BNF(56, 7) = "<<<LExprQ>>>"
        BNF(56, 8) = "|||"
        BNF(56, 9) = "<<<LTermQ>>>"

        BNF_head(57) = "<<<LTermQ>>>"
        NBNF(57) = 10
        ' A logical term is a bracketed logical expression, a negation with !, a comparison, or a
        ' plain arithmetic term.
        BNF(57, 1) = "("
        BNF(57, 2) = "<<<LExprQ>>>"
        BNF(57, 3) = ")"
        BNF(57, 4) = "|||"
        BNF(57, 5) = "!"
        BNF(57, 6) = "<<<LTermQ>>>"
        BNF(57, 7) = "|||"
        BNF(57, 8) = "<<<RExprQ>>>"
        BNF(57, 9) = "|||"
        BNF(57, 10) = "<<<MTermQ>>>"

        BNF_head(58) = "<<<STermQ>>>"
        NBNF(58) = 1
        BNF(58, 1) = "<<<Not_Yet>>>"

        BNF_head(59) = "<<<SExprQ>>>"
        NBNF(59) = 1
        BNF(59, 1) = "<<<Not_Yet>>>"

        BNF_head(60) = "<<<ListQ>>>"
        ' A list needs at least one comma: an item, a comma, then a longer list or one more item.
        ' A single argument therefore matches <<<ListItemQ>>> and never <<<ListQ>>>.
        NBNF(60) = 7
        BNF(60, 1) = "<<<ListItemQ>>>"
        BNF(60, 2) = ","
        BNF(60, 3) = "{{{"
        BNF(60, 4) = "<<<ListQ>>>"
        BNF(60, 5) = ",,,"
        BNF(60, 6) = "<<<ListItemQ>>>"
        BNF(60, 7) = "}}}"

        BNF_head(61) = "<<<ListItemQ>>>"
        NBNF(61) = 1
        ' Any expression can be a list item.
        BNF(61, 1) = "<<<ExprQ>>>"

        BNF_head(62) = "<<<Triplet>>>"
        NBNF(62) = 1
        BNF(62, 1) = "<<<Not_Yet>>>"

        BNF_head(63) = "<<<RangeQ>>>"
        NBNF(63) = 1
        BNF(63, 1) = "<<<Not_Yet>>>"

        BNF_head(64) = "<<<AtomQ>>>"
        ' An atom is a variable, a number or a string.
        NBNF(64) = 5
        BNF(64, 1) = "<<<VarQ>>>"
        BNF(64, 2) = "|||"
        BNF(64, 3) = "<<<NumberQ>>>"
        BNF(64, 4) = "|||"
        BNF(64, 5) = "<<<StrgQ>>>"

        BNF_head(65) = "<<<NumberQ>>>"
        NBNF(65) = 5
        ' A number is an integer, a real, or a real with an exponent.
        BNF(65, 1) = "<<<IntegerQ>>>"
        BNF(65, 2) = "|||"
        BNF(65, 3) = "<<<RealQ>>>"
        BNF(65, 4) = "|||"
        BNF(65, 5) = "<<<RealExpQ>>>"

        BNF_head(66) = "<<<MulTermQ>>>"
        NBNF(66) = 3
        BNF(66, 1) = "<<<ExprQ>>>"
        BNF(66, 2) = "*"
        BNF(66, 3) = "<<<ExprQ>>>"

        BNF_head(67) = "<<<DivTermQ>>>"
        NBNF(67) = 3
        BNF(67, 1) = "<<<ExprQ>>>"
        BNF(67, 2) = "/"
        BNF(67, 3) = "<<<ExprQ>>>"

        BNF_head(68) = "<<<ParenTermQ>>>"
        NBNF(68) = 3
        BNF(68, 1) = "("
        BNF(68, 2) = "<<<ExprQ>>>"
        BNF(68, 3) = ")"

        BNF_head(69) = "<<<SqrtTermQ>>>"
        NBNF(69) = 4
        ' sqrt and abs take their argument in parentheses, as functions do inside expr.
        BNF(69, 1) = "sqrt"
        BNF(69, 2) = "("
        BNF(69, 3) = "<<<ExprQ>>>"
        BNF(69, 4) = ")"

        BNF_head(70) = "<<<AbsTermQ>>>"
        NBNF(70) = 4
        BNF(70, 1) = "abs"
        BNF(70, 2) = "("
        BNF(70, 3) = "<<<ExprQ>>>"
        BNF(70, 4) = ")"

        BNF_head(71) = "<<<ExpnTermQ>>>"
        NBNF(71) = 3
        BNF(71, 1) = "<<<ExprQ>>>"
        BNF(71, 2) = "^"
        BNF(71, 3) = "<<<ExprQ>>>"

        BNF_head(72) = "<<<ModExprQ>>>"
        NBNF(72) = 3
        BNF(72, 1) = "<<<MExprQ>>>"
        BNF(72, 2) = "%"
        BNF(72, 3) = "<<<MExprQ>>>"

        BNF_head(73) = "<<<ObjectQ>>>"
        NBNF(73) = 1
        BNF(73, 1) = "<<<Not_Yet>>>"

        ' A command or variable name.
        BNF_head(74) = "<<<ObjectSingleQ>>>"
        NBNF(74) = 1
        BNF(74, 1) = "<<<VarQ>>>"

        BNF_head(75) = "<<<Interface_DefQ>>>"
        NBNF(75) = 1
        BNF(75, 1) = "<<<Not_Yet>>>"

        BNF_head(76) = "<<<derived_type_def>>>"
        NBNF(76) = 1
        BNF(76, 1) = "<<<Not_Yet>>>"

        BNF_head(77) = "<<<where_blk_hdr>>>"
        NBNF(77) = 1
        BNF(77, 1) = "<<<Not_Yet>>>"

        BNF_head(78) = "<<<Class_StmtQ>>>"
        NBNF(78) = 1
        BNF(78, 1) = "<<<Not_Yet>>>"

        BNF_head(79) = "<<<NameSpace_StmtQ>>>"
        NBNF(79) = 1
        BNF(79, 1) = "<<<Not_Yet>>>"

        BNF_head(80) = "<<<FunQ>>>"
        NBNF(80) = 12
        ' A function call: a name with a bracketed list or single item, or a name with empty
        ' parentheses, such as f().
        BNF(80, 1) = "<<<VarQ>>>"
        BNF(80, 2) = "("
        BNF(80, 3) = "{{{"
        BNF(80, 4) = "<<<ListQ>>>"
        BNF(80, 5) = ",,,"
        BNF(80, 6) = "<<<ListItemQ>>>"
        BNF(80, 7) = "}}}"
        BNF(80, 8) = ")"
        BNF(80, 9) = "|||"
        BNF(80, 10) = "<<<VarQ>>>"
        BNF(80, 11) = "("
        BNF(80, 12) = ")"

        BNF_head(81) = "<<<VectorQ>>>"
        NBNF(81) = 1
        BNF(81, 1) = "<<<Not_Yet>>>"

        BNF_head(82) = "<<<SpecialForm1>>>"
        NBNF(82) = 1
        BNF(82, 1) = "<<<Not_Yet>>>"

        BNF_head(83) = "<<<ImpliedDoQ>>>"
        NBNF(83) = 1
        BNF(83, 1) = "<<<Not_Yet>>>"

        BNF_head(84) = "<<<Conditional>>>"
        NBNF(84) = 1
        BNF(84, 1) = "<<<Not_Yet>>>"

        ' The words after a command name, whatever their form.
        BNF_head(85) = "<<<ArgList>>>"
        NBNF(85) = 1
        BNF(85, 1) = "<<<Anything>>>"

        BNF_head(86) = "<<<ParenListQ>>>"
        NBNF(86) = 1
        BNF(86, 1) = "<<<Not_Yet>>>"

        ' Tcl has no blocks of type II; the pair names rules that never match.
        NType2 = 1
        ' Both names are rules that hold only <<<Not_Yet>>>.
        Type2StrgA(1) = "<<<Structure_StmtQ>>>"
        Type2StrgB(1) = "<<<End_Structure_StmtQ>>>"

        ' Row 1 lists the statements that share a box, row 2 the comments, as in <<<Type_III_Blocks>>>.
        NType3 = 2
        ' Row 1 holds the same five kinds as <<<Type_III_Blocks>>> leaves once its comment
        ' alternative is removed; row 2 fills only its first column.
        Type3Strg(1, 1) = "<<<ExeQ>>>"
        Type3Strg(1, 2) = "<<<Input_StmtQ>>>"
        Type3Strg(1, 3) = "<<<Output_StmtQ>>>"
        Type3Strg(1, 4) = "<<<MiscIO>>>"
        Type3Strg(1, 5) = "<<<HeaderQ>>>"
        Type3Strg(2, 1) = "<<<CommentQ>>>"
        Type3Strg(2, 2) = ""
        Type3Strg(2, 3) = ""
        Type3Strg(2, 4) = ""
        Type3Strg(2, 5) = ""
    End Sub
End Module
