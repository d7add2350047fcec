' Fills the NCL rule table held in shared arrays on Form1, then the Type II and Type III block
' tables. NCL_BNF_BLK writes 89 rules, one row per rule: the rule's name goes in BNF_head, its
' token count in NBNF, and its tokens, left to right, in BNF. Rules refer to one another only by
' their <<<name>>> text. Marker tokens "|||", "[[[" … "]]]" and "{{{" … ",,," … "}}}" carry the
' pseudo-BNF notation shown in the comments. The routine only assigns values and reads nothing
' back, so calling it again rewrites the same cells with the same contents.
Option Strict Off
Option Explicit On 
Module NCL
	
	''' <summary>
	''' Each rule row i gets three kinds of write: BNF_head(i) for the name, NBNF(i) for the count,
	''' and BNF(i, 1) to BNF(i, NBNF(i)) for the tokens. The statements run in a fixed order, so the
	''' table is complete only once the last Type III assignment at the end has run.
	''' </summary>
	Public Sub NCL_BNF_BLK()
        '~~~~~~~~~~~~~~~~~~~~~~~~~~   Specific to <<<NCL>>>
        '  Fortran BNF                 pseudo-BNF
        '  subroutine  hdr             <<<Function_StmtQ>>>
		Form1.N_BNF_Item = 89
		Form1.BNF_head(1) = "<<<Function_StmtQ>>>"
		' NBNF(i) must equal the last BNF column filled for row i. Every row here keeps that rule.
		' For example, row 63 fills columns 1 to 37 and sets NBNF(63) = 37.
		Form1.NBNF(1) = 1
		Form1.BNF(1, 1) = "<<<Not_Yet>>>"
        ''  <<<label>>>               label:
		Form1.BNF_head(2) = "<<<label>>>"
		Form1.NBNF(2) = 2
		' A label is two tokens, a name and then ":". For example, LOOP1: splits into <<<VarQ>>>
		' LOOP1 and the colon.
		Form1.BNF(2, 1) = "<<<VarQ>>>"
		Form1.BNF(2, 2) = ":"
        ''  <<<TitleQ>>>               title or desc
		Form1.BNF_head(3) = "<<<TitleQ>>>"
		Form1.NBNF(3) = 1
		' TitleQ has no tokens of its own. Its single token names row 5, so a title line takes
		' whatever shape <<<Subroutine_StmtQ>>> gives.
		Form1.BNF(3, 1) = "<<<Subroutine_StmtQ>>>"
        ''  <<<CommentQ>>>               comment
		Form1.BNF_head(4) = "<<<CommentQ>>>"
		Form1.NBNF(4) = 1
		Form1.BNF(4, 1) = "<<<CommentStrg>>>"
        ''  subroutine  hdr             <<<Subroutine_StmtQ>>>
		Form1.BNF_head(5) = "<<<Subroutine_StmtQ>>>"
		Form1.NBNF(5) = 4
		' The row holds exactly the four strings assigned here, in this order: a name, "=", the
		' word "macro", and then <<<Anything>>> for the rest of the line.
		Form1.BNF(5, 1) = "<<<VarQ>>>"
        '              "sbnam"               "="
		Form1.BNF(5, 2) = "="
        '              "="               "fitool"
		Form1.BNF(5, 3) = "macro"
        '              "sbnam"               <<<VarQ>>>
		Form1.BNF(5, 4) = "<<<Anything>>>"
        ''  <<<end_subroutine_Stmt>>>                    end_subroutine_stmt
		Form1.BNF_head(6) = "<<<end_subroutine_StmtQ>>>"
		Form1.NBNF(6) = 1
		' A single word, "termac", makes up the whole of this rule.
		Form1.BNF(6, 1) = "termac"
        ''  <<<ExeQ>>>                  Exe. statements
		Form1.BNF_head(7) = "<<<ExeQ>>>"
		' Eleven tokens encode six alternatives separated by five "|||" markers: assignment, call,
		' method, label, NCL comment and <<<NCL>>>. NBNF counts the separators too, so adding one
		' more alternative raises it by two.
		Form1.NBNF(7) = 11
		Form1.BNF(7, 1) = "<<<assignment_StmtQ>>>"
		Form1.BNF(7, 2) = "|||"
		Form1.BNF(7, 3) = "<<<call_StmtQ>>>"
		Form1.BNF(7, 4) = "|||"
		Form1.BNF(7, 5) = "<<<MethodQ>>>"
		Form1.BNF(7, 6) = "|||"
		Form1.BNF(7, 7) = "<<<label>>>"
		Form1.BNF(7, 8) = "|||"
		Form1.BNF(7, 9) = "<<<NCLCommentQ>>>"
		Form1.BNF(7, 10) = "|||"
		Form1.BNF(7, 11) = "<<<NCL>>>"
        '  end
		Form1.BNF_head(8) = "<<<NCLCommentQ>>>"
		Form1.NBNF(8) = 1
		Form1.BNF(8, 1) = "<<<NCLCommentStrg>>>"
		Form1.BNF_head(9) = "<<<exit_StmtQ>>>"
		Form1.NBNF(9) = 1
		Form1.BNF(9, 1) = "<<<not_yet>>>"
		Form1.BNF_head(10) = "<<<Cycle_StmtQ>>>"
		Form1.NBNF(10) = 1
		Form1.BNF(10, 1) = "<<<Not_Yet>>>"
		Form1.BNF_head(11) = "<<<call_StmtQ>>>"
		Form1.NBNF(11) = 6
		Form1.BNF(11, 1) = "[[["
		Form1.BNF(11, 2) = "<<<label>>>"
		Form1.BNF(11, 3) = "]]]"
		' The label prefix here is three tokens, "[[[", "<<<label>>>" and "]]]". The same prefix
		' opens many rows below. After it come the word "call", "/" and <<<Anything>>>.
		Form1.BNF(11, 4) = "call"
		Form1.BNF(11, 5) = "/"
		Form1.BNF(11, 6) = "<<<Anything>>>"
        ''  <<<MethodQ>>>
        ''  [[[<<<label>>>]]]<<<varQ>>>{{,<<<label>>>,<<<varQ>>>,...}}(/,,,/,)<<<Anything>>>
		Form1.BNF_head(12) = "<<<MethodQ>>>"
		Form1.NBNF(12) = 15
		' Two alternatives split by the "|||" in column 5. The first is a bracketed label and a
		' bare name. The second is a bracketed label, a name, then a choice set in columns 10 to
		' 14 offering "/" or ",", and finally <<<Anything>>>. Inside a choice set, ",,," separates
		' the options and "{{{" and "}}}" enclose them.
		Form1.BNF(12, 1) = "[[["
		Form1.BNF(12, 2) = "<<<label>>>"
		Form1.BNF(12, 3) = "]]]"
		Form1.BNF(12, 4) = "<<<VarQ>>>"
		Form1.BNF(12, 5) = "|||"
		Form1.BNF(12, 6) = "[[["
		Form1.BNF(12, 7) = "<<<label>>>"
		Form1.BNF(12, 8) = "]]]"
		Form1.BNF(12, 9) = "<<<VarQ>>>"
		Form1.BNF(12, 10) = "{{{"
		Form1.BNF(12, 11) = "/"
		Form1.BNF(12, 12) = ",,,"
		Form1.BNF(12, 13) = ","
		Form1.BNF(12, 14) = "}}}"
		Form1.BNF(12, 15) = "<<<Anything>>>"
        '  <<<Input_Stmt>>>      Input statement (partial )
		Form1.BNF_head(13) = "<<<Input_StmtQ>>>"
		Form1.NBNF(13) = 1
		' Input has one option, row 14, which is the word "read", then "/", then <<<Anything>>>.
		Form1.BNF(13, 1) = "<<<read_StmtQ>>>"
		Form1.BNF_head(14) = "<<<read_StmtQ>>>"
		Form1.NBNF(14) = 3
		Form1.BNF(14, 1) = "read"
		Form1.BNF(14, 2) = "/"
		Form1.BNF(14, 3) = "<<<Anything>>>"
        ''  <<<Output_StmtQ>>>
        ''  {{{<<<print_Stmt>>>,,,<<<Insert_StmtQ>>>}}}
		Form1.BNF_head(15) = "<<<Output_StmtQ>>>"
		Form1.NBNF(15) = 5
		' The whole row is one choice set of <<<print_StmtQ>>> or <<<Insert_StmtQ>>>. It uses no
		' "|||".
		Form1.BNF(15, 1) = "{{{"
		Form1.BNF(15, 2) = "<<<print_StmtQ>>>"
		Form1.BNF(15, 3) = ",,,"
		Form1.BNF(15, 4) = "<<<Insert_StmtQ>>>"
		Form1.BNF(15, 5) = "}}}"
		Form1.BNF_head(16) = "<<<print_StmtQ>>>"
		Form1.NBNF(16) = 2
		' "pprint" is followed directly by <<<Anything>>>, with no "/" between them as there is in
		' the read and call rows.
		Form1.BNF(16, 1) = "pprint"
		Form1.BNF(16, 2) = "<<<Anything>>>"
		Form1.BNF_head(17) = "<<<MiscIO>>>"
		Form1.NBNF(17) = 1
		Form1.BNF(17, 1) = "<<<not_yet>>>"
        '  <<<If_HeaderQ>>>    if statement (partial )
        '  [[[<<<label>>>]]]if('('<<<LExprQ>>>')'){'then'}
		Form1.BNF_head(18) = "<<<If_HeaderQ>>>"
		' Eight tokens: the bracketed label, "if", "(", <<<LExprQ>>>, ")" and "then". The
		' condition goes through row 65 here, whereas row 28 accepts <<<Anything>>> between the
		' same parentheses.
		Form1.NBNF(18) = 8
		Form1.BNF(18, 1) = "[[["
		Form1.BNF(18, 2) = "<<<label>>>"
		Form1.BNF(18, 3) = "]]]"
		Form1.BNF(18, 4) = "if"
		Form1.BNF(18, 5) = "("
		Form1.BNF(18, 6) = "<<<LExprQ>>>"
		Form1.BNF(18, 7) = ")"
		Form1.BNF(18, 8) = "then"
        ''  <<<ElseIf_StmtQ>>>
        '  elseif   <<<LExprQ>>> then{then}
		Form1.BNF_head(19) = "<<<ElseIf_StmtQ>>>"
		Form1.NBNF(19) = 5
		' Unlike the if header, the elseif row starts with its keyword and has no bracketed label
		' prefix.
		Form1.BNF(19, 1) = "elseif"
		Form1.BNF(19, 2) = "("
		Form1.BNF(19, 3) = "<<<LExprQ>>>"
		Form1.BNF(19, 4) = ")"
		Form1.BNF(19, 5) = "then"
        ''  <<<Else_StmtQ>>>
        '  'else'
		Form1.BNF_head(20) = "<<<Else_StmtQ>>>"
		Form1.NBNF(20) = 1
		Form1.BNF(20, 1) = "else"
        '"endif"               "endif"
		Form1.BNF_head(21) = "<<<EndIf_StmtQ>>>"
		Form1.NBNF(21) = 4
		Form1.BNF(21, 1) = "[[["
		Form1.BNF(21, 2) = "<<<label>>>"
		Form1.BNF(21, 3) = "]]]"
		Form1.BNF(21, 4) = "endif"
		Form1.BNF_head(22) = "<<<Select_Case_StmtQ>>>"
		Form1.NBNF(22) = 1
		Form1.BNF(22, 1) = "<<<not_yet>>>"
		Form1.BNF_head(23) = "<<<Case_StmtQ>>>"
		Form1.NBNF(23) = 1
		Form1.BNF(23, 1) = "<<<not_yet>>>"
		Form1.BNF_head(24) = "<<<End_Case_StmtQ>>>"
		Form1.NBNF(24) = 1
		Form1.BNF(24, 1) = "<<<not_yet>>>"
		Form1.BNF_head(25) = "<<<End_Select_StmtQ>>>"
		Form1.NBNF(25) = 1
		Form1.BNF(25, 1) = "<<<not_yet>>>"
        '  <<<goto_StmtQ>>>
		Form1.BNF_head(26) = "<<<goto_StmtQ>>>"
		' Two alternatives: "jumpto", "/" and a name, or "_#" followed by a name.
		Form1.NBNF(26) = 6
		Form1.BNF(26, 1) = "jumpto"
		Form1.BNF(26, 2) = "/"
		Form1.BNF(26, 3) = "<<<VarQ>>>"
		Form1.BNF(26, 4) = "|||"
		Form1.BNF(26, 5) = "_#"
        '              "go"              <<<VarQ>>>
		Form1.BNF(26, 6) = "<<<VarQ>>>"
        ''  <<<format_StmtQ>>>
		Form1.BNF_head(27) = "<<<format_StmtQ>>>"
		Form1.NBNF(27) = 1
		Form1.BNF(27, 1) = "<<<not_yet>>>"
        '  Fortran BNF                pseudo-BNF
		Form1.BNF_head(28) = "<<<if_StmtQ>>>"
		' The arithmetic IF of row 29 is the first alternative. The second takes any text inside
		' the parentheses and then an <<<If_ClauseQ>>> from row 30. So rows 28 and 18 share the
		' prefix up to ")" and differ only in what follows it.
		Form1.NBNF(28) = 10
		Form1.BNF(28, 1) = "<<<arithmetic_if_StmtQ>>>"
		Form1.BNF(28, 2) = "|||"
		Form1.BNF(28, 3) = "[[["
		Form1.BNF(28, 4) = "<<<label>>>"
		Form1.BNF(28, 5) = "]]]"
		Form1.BNF(28, 6) = "if"
		Form1.BNF(28, 7) = "("
		Form1.BNF(28, 8) = "<<<Anything>>>"
		Form1.BNF(28, 9) = ")"
		Form1.BNF(28, 10) = "<<<If_ClauseQ>>>"
        '  <<<arithmetic_if_StmtQ>>>
        '  1  if (expression)  label, label, label
		Form1.BNF_head(29) = "<<<arithmetic_if_StmtQ>>>"
		' Twelve tokens: the label prefix, "if", a parenthesized <<<Anything>>>, and three
		' <<<IntegerQ>>> tokens separated by two commas. With the example above, IF (X) 10,20,30
		' puts X in column 6 and 10, 20 and 30 in columns 8, 10 and 12.
		Form1.NBNF(29) = 12
		Form1.BNF(29, 1) = "[[["
		Form1.BNF(29, 2) = "<<<label>>>"
		Form1.BNF(29, 3) = "]]]"
		Form1.BNF(29, 4) = "if"
		Form1.BNF(29, 5) = "("
		Form1.BNF(29, 6) = "<<<Anything>>>"
		Form1.BNF(29, 7) = ")"
		Form1.BNF(29, 8) = "<<<IntegerQ>>>"
		Form1.BNF(29, 9) = ","
		Form1.BNF(29, 10) = "<<<IntegerQ>>>"
		Form1.BNF(29, 11) = ","
		Form1.BNF(29, 12) = "<<<IntegerQ>>>"
		Form1.BNF_head(30) = "<<<If_ClauseQ>>>"
		' The clause after the condition is a name, a method, or an assignment.
		Form1.NBNF(30) = 5
		Form1.BNF(30, 1) = "<<<VarQ>>>"
		Form1.BNF(30, 2) = "|||"
		Form1.BNF(30, 3) = "<<<MethodQ>>>"
		Form1.BNF(30, 4) = "|||"
		Form1.BNF(30, 5) = "<<<assignment_StmtQ>>>"
        '  <<<Type_II_Block>>>   EXE-STMTs + IO cycle
		Form1.BNF_head(31) = "<<<Type_II_Blocks>>>"
		Form1.NBNF(31) = 1
		Form1.BNF(31, 1) = "<<<not_yet>>>"
		Form1.BNF_head(32) = "<<<goto_StmtQ>>>"
		Form1.NBNF(32) = 1
		Form1.BNF(32, 1) = "<<<not_yet>>>"
		Form1.BNF_head(33) = "<<<return_StmtQ>>>"
		Form1.NBNF(33) = 1
		Form1.BNF(33, 1) = "<<<not_yet>>>"
		Form1.BNF_head(34) = "<<<end_program_StmtQ>>>"
		Form1.NBNF(34) = 1
		Form1.BNF(34, 1) = "<<<not_yet>>>"
		Form1.BNF_head(35) = "<<<end_module_StmtQ>>>"
		Form1.NBNF(35) = 1
		Form1.BNF(35, 1) = "<<<not_yet>>>"
		Form1.BNF_head(36) = "<<<end_function_StmtQ>>>"
		Form1.NBNF(36) = 1
		Form1.BNF(36, 1) = "<<<not_yet>>>"
		Form1.BNF_head(37) = "<<<ImpliedDoQ>>>"
		Form1.NBNF(37) = 1
		Form1.BNF(37, 1) = "<<<Not_Yet>>>"
		Form1.BNF_head(38) = "<<<continue_StmtQ>>>"
		' <<<label>>> appears here without "[[[" and "]]]". The row is therefore a label followed
		' directly by "contin".
		Form1.NBNF(38) = 2
		Form1.BNF(38, 1) = "<<<label>>>"
		Form1.BNF(38, 2) = "contin"
		Form1.BNF_head(39) = "<<<assignment_StmtQ>>>"
		' Fourteen tokens. After the label prefix comes a choice of <<<MTermQ>>> or <<<STermQ>>>
		' for the target, then a choice of "=" or "=>", then <<<Anything>>> for the value. For
		' example, X = A+1 lines up as X, "=" and A+1.
		Form1.NBNF(39) = 14
		Form1.BNF(39, 1) = "[[["
		Form1.BNF(39, 2) = "<<<label>>>"
		Form1.BNF(39, 3) = "]]]"
		Form1.BNF(39, 4) = "{{{"
		Form1.BNF(39, 5) = "<<<MTermQ>>>"
		Form1.BNF(39, 6) = ",,,"
		Form1.BNF(39, 7) = "<<<STermQ>>>"
		Form1.BNF(39, 8) = "}}}"
		Form1.BNF(39, 9) = "{{{"
		Form1.BNF(39, 10) = "="
		Form1.BNF(39, 11) = ",,,"
		Form1.BNF(39, 12) = "=>"
		Form1.BNF(39, 13) = "}}}"
		Form1.BNF(39, 14) = "<<<Anything>>>"
		Form1.BNF_head(40) = "<<<DoLbl_StmtQ>>>"
		' Columns 4 to 10 run "do", "/", <<<Any_One>>>, ",", <<<Any_One>>>, "=" and
		' <<<Anything>>>. For example, DO/10,I=1,5 lines up as DO, /, 10, the comma, I, = and 1,5.
		Form1.NBNF(40) = 10
		Form1.BNF(40, 1) = "[[["
		Form1.BNF(40, 2) = "<<<label>>>"
		Form1.BNF(40, 3) = "]]]"
		Form1.BNF(40, 4) = "do"
		Form1.BNF(40, 5) = "/"
		Form1.BNF(40, 6) = "<<<Any_One>>>"
		Form1.BNF(40, 7) = ","
		Form1.BNF(40, 8) = "<<<Any_One>>>"
		Form1.BNF(40, 9) = "="
		Form1.BNF(40, 10) = "<<<Anything>>>"
        
		Form1.BNF_head(41) = "<<<DoU_StmtQ>>>"
		' Rows 41 and 42 are the label prefix followed by one word, "loopst" and "loopnd"
		' respectively.
		Form1.NBNF(41) = 4
		Form1.BNF(41, 1) = "[[["
		Form1.BNF(41, 2) = "<<<label>>>"
		Form1.BNF(41, 3) = "]]]"
		Form1.BNF(41, 4) = "loopst"
		Form1.BNF_head(42) = "<<<EndDo_StmtQ>>>"
		Form1.NBNF(42) = 4
		Form1.BNF(42, 1) = "[[["
		Form1.BNF(42, 2) = "<<<label>>>"
		Form1.BNF(42, 3) = "]]]"
		Form1.BNF(42, 4) = "loopnd"
		Form1.BNF_head(43) = "<<<Try_StmtQ>>>"
		Form1.NBNF(43) = 1
		Form1.BNF(43, 1) = "<<<not_yet>>>"
		Form1.BNF_head(44) = "<<<Catch_StmtQ>>>"
		Form1.NBNF(44) = 1
		Form1.BNF(44, 1) = "<<<not_yet>>>"
		Form1.BNF_head(45) = "<<<Finally_StmtQ>>>"
		Form1.NBNF(45) = 1
		Form1.BNF(45, 1) = "<<<not_yet>>>"
		Form1.BNF_head(46) = "<<<End_Try_StmtQ>>>"
		Form1.NBNF(46) = 1
		Form1.BNF(46, 1) = "<<<not_yet>>>"
        
		Form1.BNF_head(47) = "<<<Structure_StmtQ>>>"
		Form1.NBNF(47) = 1
		Form1.BNF(47, 1) = "<<<not_yet>>>"
		Form1.BNF_head(48) = "<<<Interface_DefQ>>>"
		Form1.NBNF(48) = 1
		Form1.BNF(48, 1) = "<<<not_yet>>>"
		Form1.BNF_head(49) = "<<<derived_type_def>>>"
		Form1.NBNF(49) = 1
		Form1.BNF(49, 1) = "<<<not_yet>>>"
		Form1.BNF_head(50) = "<<<where_blk_hdr>>>"
		Form1.NBNF(50) = 1
		Form1.BNF(50, 1) = "<<<not_yet>>>"
		Form1.BNF_head(51) = "<<<stop_StmtQ>>>"
		Form1.NBNF(51) = 5
		Form1.BNF(51, 1) = "[[["
		Form1.BNF(51, 2) = "<<<label>>>"
		Form1.BNF(51, 3) = "]]]"
		Form1.BNF(51, 4) = "stop"
		Form1.BNF(51, 5) = "<<<Anything>>>"
		Form1.BNF_head(52) = "<<<headerq>>>"
		Form1.NBNF(52) = 1
		Form1.BNF(52, 1) = "<<<not_yet>>>"
		Form1.BNF_head(53) = "<<<Type_Decl>>>"
		Form1.NBNF(53) = 1
		Form1.BNF(53, 1) = "<<<not_yet>>>"
		Form1.BNF_head(54) = "<<<Block_Data_StmtQ>>>"
		Form1.NBNF(54) = 1
		Form1.BNF(54, 1) = "<<<Not_Yet>>>"
		Form1.BNF_head(55) = "<<<Include_Stmt>>>"
		Form1.NBNF(55) = 1
		Form1.BNF(55, 1) = "<<<Not_Yet>>>"
		Form1.BNF_head(56) = "<<<ObjectQ>>>"
		Form1.NBNF(56) = 1
		Form1.BNF(56, 1) = "<<<Not_Yet>>>"
		Form1.BNF_head(57) = "<<<SingleLineQ>>>"
		' Four alternatives separated by three "|||" markers: continue, title, end of subroutine,
		' and the one-line if of row 28.
		Form1.NBNF(57) = 7
		Form1.BNF(57, 1) = "<<<continue_StmtQ>>>"
		Form1.BNF(57, 2) = "|||"
		Form1.BNF(57, 3) = "<<<TitleQ>>>"
		Form1.BNF(57, 4) = "|||"
		Form1.BNF(57, 5) = "<<<end_subroutine_StmtQ>>>"
		Form1.BNF(57, 6) = "|||"
		Form1.BNF(57, 7) = "<<<if_StmtQ>>>"
		Form1.BNF_head(58) = "<<<Type_III_Blocks>>>"
		' The six alternatives here are the same names, in the same order, that are copied into
		' Type3Strg at the end. Changing one list needs the same change in the other to keep the
		' two matching.
		Form1.NBNF(58) = 11
		Form1.BNF(58, 1) = "<<<ExeQ>>>"
		Form1.BNF(58, 2) = "|||"
		Form1.BNF(58, 3) = "<<<call_StmtQ>>>"
		Form1.BNF(58, 4) = "|||"
		Form1.BNF(58, 5) = "<<<Input_StmtQ>>>"
		Form1.BNF(58, 6) = "|||"
		Form1.BNF(58, 7) = "<<<Output_StmtQ>>>"
		Form1.BNF(58, 8) = "|||"
		Form1.BNF(58, 9) = "<<<NCLCommentQ>>>"
		Form1.BNF(58, 10) = "|||"
		Form1.BNF(58, 11) = "<<<CommentQ>>>"
        '  '<<<NCL>>>
		Form1.BNF_head(59) = "<<<NCL>>>"
		' Either "**" followed by <<<Anything>>>, or "*" followed by <<<Anything>>>. The
		' two-character form is listed first.
		Form1.NBNF(59) = 5
		Form1.BNF(59, 1) = "**"
		Form1.BNF(59, 2) = "<<<Anything>>>"
		Form1.BNF(59, 3) = "|||"
		Form1.BNF(59, 4) = "*"
		Form1.BNF(59, 5) = "<<<Anything>>>"
        ''  insert <<<anything>>>
        '  <<<Insert_Stmt>>>            insert vericut cmds
		Form1.BNF_head(60) = "<<<Insert_StmtQ>>>"
		Form1.NBNF(60) = 2
		Form1.BNF(60, 1) = "insert"
		Form1.BNF(60, 2) = "<<<Anything>>>"
        '  <<<ExprQ>>>  X-qualifier
		Form1.BNF_head(61) = "<<<ExprQ>>>"
		' An expression is a logical, relational or arithmetic one, defined by rows 65, 64 and 62.
		Form1.NBNF(61) = 5
		Form1.BNF(61, 1) = "<<<LExprQ>>>"
		Form1.BNF(61, 2) = "|||"
		Form1.BNF(61, 3) = "<<<RExprQ>>>"
		Form1.BNF(61, 4) = "|||"
		Form1.BNF(61, 5) = "<<<MExprQ>>>"
        '  <<<MExprQ>>>
		Form1.BNF_head(62) = "<<<MExprQ>>>"
		' Nine tokens in two alternatives: an <<<MTermQ>>>, then a "+" or "-" choice, then
		' <<<MExprQ>>> again; or a lone <<<MTermQ>>>. Because the recursion sits on the right,
		' A+B-C splits into A, "+", and B-C as the nested <<<MExprQ>>>.
		Form1.NBNF(62) = 9
        '                    <<<MTermQ>>>{,+,-,<<<MTermQ>>>}...
		Form1.BNF(62, 1) = "<<<MTermQ>>>"
		Form1.BNF(62, 2) = "{{{"
		Form1.BNF(62, 3) = "+"
		Form1.BNF(62, 4) = ",,,"
		Form1.BNF(62, 5) = "-"
		Form1.BNF(62, 6) = "}}}"
		Form1.BNF(62, 7) = "<<<MExprQ>>>"
		Form1.BNF(62, 8) = "|||"
		Form1.BNF(62, 9) = "<<<MTermQ>>>"
        '  <<<MTermQ>>>
		Form1.BNF_head(63) = "<<<MTermQ>>>"
		' Thirty-seven tokens encode seven alternatives, split by the "|||" markers at columns 2,
		' 9, 17, 21, 25 and 29. They are: an atom, a signed term, two terms joined by "*" or "/",
		' two terms joined by "**", a parenthesized MExprQ, a name with empty "()", and a name
		' with a list or single item in parentheses.
		Form1.NBNF(63) = 37
		Form1.BNF(63, 1) = "<<<AtomQ>>>"
		Form1.BNF(63, 2) = "|||"
		Form1.BNF(63, 3) = "{{{"
		Form1.BNF(63, 4) = "+"
		Form1.BNF(63, 5) = ",,,"
		Form1.BNF(63, 6) = "-"
		Form1.BNF(63, 7) = "}}}"
		Form1.BNF(63, 8) = "<<<MTermQ>>>"
		Form1.BNF(63, 9) = "|||"
        '                  |<<<MTermQ>>>{,*,/,**,<<<MTermQ>>>}...
		Form1.BNF(63, 10) = "<<<MTermQ>>>"
		Form1.BNF(63, 11) = "{{{"
		Form1.BNF(63, 12) = "*"
		Form1.BNF(63, 13) = ",,,"
		Form1.BNF(63, 14) = "/"
		Form1.BNF(63, 15) = "}}}"
		Form1.BNF(63, 16) = "<<<MTermQ>>>"
		Form1.BNF(63, 17) = "|||"
		Form1.BNF(63, 18) = "<<<MTermQ>>>"
		' "**" is its own alternative, outside the "*"/"/" choice set. It is stored as one
		' two-character token, not as two "*" tokens.
		Form1.BNF(63, 19) = "**"
		Form1.BNF(63, 20) = "<<<MTermQ>>>"
		Form1.BNF(63, 21) = "|||"
        '                  |'('<<<MExprQ>>>')'
		Form1.BNF(63, 22) = "("
		Form1.BNF(63, 23) = "<<<MExprQ>>>"
		Form1.BNF(63, 24) = ")"
		Form1.BNF(63, 25) = "|||"
        '                  |'('{{<<<MExprQ>>>|'<<<ListQ>>>'}}')'
        '                  |'('<<<Triplet>>>,')'
        '                  |'('<<<Triplet>>>{,,,<<<Triplet>>>}...,')'
        '                  |<<<VarQ>>>'('...')' for matrices
        '                  |<<<VarQ>>>'('<<ListQ>>')' for functn.calls
		Form1.BNF(63, 26) = "<<<VarQ>>>"
		Form1.BNF(63, 27) = "("
		Form1.BNF(63, 28) = ")"
		Form1.BNF(63, 29) = "|||"
        '                  |'('{{<<<MExprQ>>>|<<<ListQ>>>'}}')'
		Form1.BNF(63, 30) = "<<<VarQ>>>"
		Form1.BNF(63, 31) = "("
		Form1.BNF(63, 32) = "{{{"
		Form1.BNF(63, 33) = "<<<ListQ>>>"
		Form1.BNF(63, 34) = ",,,"
		Form1.BNF(63, 35) = "<<<ListItemQ>>>"
		Form1.BNF(63, 36) = "}}}"
		Form1.BNF(63, 37) = ")"
        '  <<<RExprQ>>>
		Form1.BNF_head(64) = "<<<RExprQ>>>"
		' The comparison operators are stored with their quote characters, so the token text is
		' 'LT' including the quotes. Six operators need fifteen tokens, because the five ",,,"
		' separators and the two braces are counted too.
		Form1.NBNF(64) = 15
		Form1.BNF(64, 1) = "<<<MExprQ>>>"
		Form1.BNF(64, 2) = "{{{"
		Form1.BNF(64, 3) = "'LT'"
		Form1.BNF(64, 4) = ",,,"
		Form1.BNF(64, 5) = "'LE'"
		Form1.BNF(64, 6) = ",,,"
		Form1.BNF(64, 7) = "'EQ'"
		Form1.BNF(64, 8) = ",,,"
		Form1.BNF(64, 9) = "'NE'"
		Form1.BNF(64, 10) = ",,,"
		Form1.BNF(64, 11) = "'GE'"
		Form1.BNF(64, 12) = ",,,"
		Form1.BNF(64, 13) = "'GT'"
		Form1.BNF(64, 14) = "}}}"
		Form1.BNF(64, 15) = "<<<MExprQ>>>"
        '  <<<LExprQ>>>
		Form1.BNF_head(65) = "<<<LExprQ>>>"
		' Same shape as row 62, with the choice set 'AND' or 'OR' and recursion on <<<LExprQ>>> to
		' the right.
		Form1.NBNF(65) = 9
		Form1.BNF(65, 1) = "<<<LTermQ>>>"
		Form1.BNF(65, 2) = "{{{"
		Form1.BNF(65, 3) = "'AND'"
		Form1.BNF(65, 4) = ",,,"
		Form1.BNF(65, 5) = "'OR'"
		Form1.BNF(65, 6) = "}}}"
		Form1.BNF(65, 7) = "<<<LExprQ>>>"
		Form1.BNF(65, 8) = "|||"
		Form1.BNF(65, 9) = "<<<LTermQ>>>"
        '  <<<LTermQ>>>
		Form1.BNF_head(66) = "<<<LTermQ>>>"
		' Six alternatives: a parenthesized LExprQ; 'NOT' before an LTermQ, an AtomQ or a FunQ; a
		' bare RExprQ; or a bare MTermQ. 'NOT' carries its quotes, as the operators in rows 64 and
		' 65 do.
		Form1.NBNF(66) = 16
		Form1.BNF(66, 1) = "("
		Form1.BNF(66, 2) = "<<<LExprQ>>>"
		Form1.BNF(66, 3) = ")"
		Form1.BNF(66, 4) = "|||"
		Form1.BNF(66, 5) = "'NOT'"
		Form1.BNF(66, 6) = "<<<LTermQ>>>"
		Form1.BNF(66, 7) = "|||"
		Form1.BNF(66, 8) = "'NOT'"
		Form1.BNF(66, 9) = "<<<AtomQ>>>"
		Form1.BNF(66, 10) = "|||"
		Form1.BNF(66, 11) = "'NOT'"
		Form1.BNF(66, 12) = "<<<FunQ>>>"
		Form1.BNF(66, 13) = "|||"
		Form1.BNF(66, 14) = "<<<RExprQ>>>"
		Form1.BNF(66, 15) = "|||"
		Form1.BNF(66, 16) = "<<<MTermQ>>>"
        '  <<<STermQ>>>                string terms
        '                              string expression
		Form1.BNF_head(67) = "<<<STermQ>>>"
		Form1.NBNF(67) = 1
		Form1.BNF(67, 1) = "<<<Not_Yet>>>"
		Form1.BNF_head(68) = "<<<SExprQ>>>"
		Form1.NBNF(68) = 1
		Form1.BNF(68, 1) = "<<<Not_Yet>>>"
        '   "}}}"               "}}}"
		Form1.BNF_head(69) = "<<<ListQ>>>"
		' A list needs at least two items: an item, ",", and then a further list or a final item.
		' For example, 1,0,0 reads as item 1, ",", and then the nested list 0,0, which is item 0,
		' ",", item 0.
		Form1.NBNF(69) = 7
		Form1.BNF(69, 1) = "<<<ListItemQ>>>"
		Form1.BNF(69, 2) = ","
		Form1.BNF(69, 3) = "{{{"
		Form1.BNF(69, 4) = "<<<ListQ>>>"
		Form1.BNF(69, 5) = ",,,"
		Form1.BNF(69, 6) = "<<<ListItemQ>>>"
		Form1.BNF(69, 7) = "}}}"
		Form1.BNF_head(70) = "<<<ListItemQ>>>"
		Form1.NBNF(70) = 1
		' A list entry is a whole <<<ExprQ>>>, so any expression from row 61 may appear between
		' the commas.
		Form1.BNF(70, 1) = "<<<ExprQ>>>"
		Form1.BNF_head(71) = "<<<Triplet>>>"
		Form1.NBNF(71) = 1
		Form1.BNF(71, 1) = "<<<Not_Yet>>>"
		Form1.BNF_head(72) = "<<<RangeQ>>>"
		Form1.NBNF(72) = 1
		Form1.BNF(72, 1) = "<<<Not_Yet>>>"
		Form1.BNF_head(73) = "<<<AtomQ>>>"
		Form1.NBNF(73) = 3
		Form1.BNF(73, 1) = "<<<VarQ>>>"
		Form1.BNF(73, 2) = "|||"
		Form1.BNF(73, 3) = "<<<NumberQ>>>"
		Form1.BNF_head(74) = "<<<NumberQ>>>"
		Form1.NBNF(74) = 5
		Form1.BNF(74, 1) = "<<<IntegerQ>>>"
		Form1.BNF(74, 2) = "|||"
		Form1.BNF(74, 3) = "<<<ReaLQ>>>"
		Form1.BNF(74, 4) = "|||"
		Form1.BNF(74, 5) = "<<<RealExpQ>>>"
		Form1.BNF_head(75) = "<<<MulTermQ>>>"
		Form1.NBNF(75) = 3
		Form1.BNF(75, 1) = "<<<ExprQ>>>"
		Form1.BNF(75, 2) = "*"
		Form1.BNF(75, 3) = "<<<ExprQ>>>"
		Form1.BNF_head(76) = "<<<DivTermQ>>>"
		' The division choice set offers both "/" and the backslash "\".
		Form1.NBNF(76) = 7
		Form1.BNF(76, 1) = "<<<ExprQ>>>"
		Form1.BNF(76, 2) = "{{{"
		Form1.BNF(76, 3) = "/"
		Form1.BNF(76, 4) = ",,,"
		Form1.BNF(76, 5) = "\"
		Form1.BNF(76, 6) = "}}}"
		Form1.BNF(76, 7) = "<<<ExprQ>>>"
		Form1.BNF_head(77) = "<<<ParenTermQ>>>"
		Form1.NBNF(77) = 3
		Form1.BNF(77, 1) = "("
		Form1.BNF(77, 2) = "<<<ExprQ>>>"
		Form1.BNF(77, 3) = ")"
		Form1.BNF_head(78) = "<<<SqrtTermQ>>>"
		' Thirty-four tokens in three alternatives. The first is "sqr" with a parenthesized
		' expression. The second and third are a parenthesized MExprQ, or an MTermQ, raised with
		' "^" to one of a choice set. The third option in that set spans five tokens, "(" "1" "/"
		' "2" ")", so a single option may be several tokens long. For example, (X)^(1/2) lines up
		' with the second alternative.
		Form1.NBNF(78) = 34
		Form1.BNF(78, 1) = "sqr"
		Form1.BNF(78, 2) = "("
		Form1.BNF(78, 3) = "<<<ExprQ>>>"
		Form1.BNF(78, 4) = ")"
		Form1.BNF(78, 5) = "|||"
		Form1.BNF(78, 6) = "("
		Form1.BNF(78, 7) = "<<<MExprQ>>>"
		Form1.BNF(78, 8) = ")"
		Form1.BNF(78, 9) = "^"
		Form1.BNF(78, 10) = "{{{"
		Form1.BNF(78, 11) = "0.5"
		Form1.BNF(78, 12) = ",,,"
		Form1.BNF(78, 13) = ".5"
		Form1.BNF(78, 14) = ",,,"
		Form1.BNF(78, 15) = "("
		Form1.BNF(78, 16) = "1"
		Form1.BNF(78, 17) = "/"
		Form1.BNF(78, 18) = "2"
		Form1.BNF(78, 19) = ")"
		Form1.BNF(78, 20) = "}}}"
		Form1.BNF(78, 21) = "|||"
		Form1.BNF(78, 22) = "<<<MTermQ>>>"
		Form1.BNF(78, 23) = "^"
		Form1.BNF(78, 24) = "{{{"
		Form1.BNF(78, 25) = "0.5"
		Form1.BNF(78, 26) = ",,,"
		Form1.BNF(78, 27) = ".5"
		Form1.BNF(78, 28) = ",,,"
		Form1.BNF(78, 29) = "("
		Form1.BNF(78, 30) = "1"
		Form1.BNF(78, 31) = "/"
		Form1.BNF(78, 32) = "2"
		Form1.BNF(78, 33) = ")"
		Form1.BNF(78, 34) = "}}}"
		Form1.BNF_head(79) = "<<<AbsTermQ>>>"
		Form1.NBNF(79) = 4
		Form1.BNF(79, 1) = "abs"
		Form1.BNF(79, 2) = "("
		Form1.BNF(79, 3) = "<<<ExprQ>>>"
		Form1.BNF(79, 4) = ")"
		Form1.BNF_head(80) = "<<<ExpnTermQ>>>"
		Form1.NBNF(80) = 3
		Form1.BNF(80, 1) = "<<<ExprQ>>>"
		Form1.BNF(80, 2) = "^"
		Form1.BNF(80, 3) = "<<<ExprQ>>>"
		Form1.BNF_head(81) = "<<<ModExprQ>>>"
		' "mod" sits between two arithmetic expressions, as in A mod B.
		Form1.NBNF(81) = 3
		Form1.BNF(81, 1) = "<<<MExprQ>>>"
		Form1.BNF(81, 2) = "mod"
		Form1.BNF(81, 3) = "<<<MExprQ>>>"
		Form1.BNF_head(82) = "<<<With_StmtQ>>>"
		Form1.NBNF(82) = 1
		Form1.BNF(82, 1) = "<<<not_yet>>>"
		Form1.BNF_head(83) = "<<<EndDo_StmtQ1>>>"
		Form1.NBNF(83) = 1
		Form1.BNF(83, 1) = "<<<Not_Yet>>>"
		Form1.BNF_head(84) = "<<<Class_StmtQ>>>"
		Form1.NBNF(84) = 1
		Form1.BNF(84, 1) = "<<<Not_Yet>>>"
		Form1.BNF_head(85) = "<<<NameSpace_StmtQ>>>"
		Form1.NBNF(85) = 1
		Form1.BNF(85, 1) = "<<<Not_Yet>>>"
		' A function call, as in SQRTF(J), with or without arguments.
		Form1.BNF_head(86) = "<<<FunQ>>>"
		' Inside the parentheses, a single argument goes through <<<ListItemQ>>> and two or more
		' through <<<ListQ>>>, because a list needs at least two items. The second alternative
		' covers an empty "()".
		Form1.NBNF(86) = 12
		Form1.BNF(86, 1) = "<<<VarQ>>>"
		Form1.BNF(86, 2) = "("
		Form1.BNF(86, 3) = "{{{"
		Form1.BNF(86, 4) = "<<<ListQ>>>"
		Form1.BNF(86, 5) = ",,,"
		Form1.BNF(86, 6) = "<<<ListItemQ>>>"
		Form1.BNF(86, 7) = "}}}"
		Form1.BNF(86, 8) = ")"
		Form1.BNF(86, 9) = "|||"
		Form1.BNF(86, 10) = "<<<VarQ>>>"
		Form1.BNF(86, 11) = "("
		Form1.BNF(86, 12) = ")"
		' A vector given by its components, as in VECTOR/1,0,0.
		Form1.BNF_head(87) = "<<<VectorQ>>>"
		Form1.NBNF(87) = 3
		Form1.BNF(87, 1) = "vector"
		Form1.BNF(87, 2) = "/"
		Form1.BNF(87, 3) = "<<<ListQ>>>"
		' A name, or an array element such as A(I).
		Form1.BNF_head(88) = "<<<ObjectSingleQ>>>"
		' Same argument layout as row 86, with a bare name added as the first alternative.
		Form1.NBNF(88) = 10
		Form1.BNF(88, 1) = "<<<VarQ>>>"
		Form1.BNF(88, 2) = "|||"
		Form1.BNF(88, 3) = "<<<VarQ>>>"
		Form1.BNF(88, 4) = "("
		Form1.BNF(88, 5) = "{{{"
		Form1.BNF(88, 6) = "<<<ListQ>>>"
		Form1.BNF(88, 7) = ",,,"
		Form1.BNF(88, 8) = "<<<ListItemQ>>>"
		Form1.BNF(88, 9) = "}}}"
		Form1.BNF(88, 10) = ")"
		Form1.BNF_head(89) = "<<<SpecialForm1>>>"
		Form1.NBNF(89) = 1
		Form1.BNF(89, 1) = "<<<Not_Yet>>>"
        '  '********************************************************
        '  '      Block Type II:
        '  '********************************************************
		Form1.NType2 = 1
		Form1.Type2StrgA(1) = "<<<A>>>"
		Form1.Type2StrgB(1) = "<<<End_A>>>"
        '  '********************************************************
        '  '        Block Type III:
        '  '********************************************************
		Form1.NType3 = 2
		Form1.Type3Strg(1, 1) = "<<<ExeQ>>>"
		Form1.Type3Strg(1, 2) = "<<<call_StmtQ>>>"
		Form1.Type3Strg(1, 3) = "<<<Input_StmtQ>>>"
		Form1.Type3Strg(1, 4) = "<<<Output_StmtQ>>>"
		Form1.Type3Strg(1, 5) = "<<<NCLCommentQ>>>"
		Form1.Type3Strg(2, 1) = "<<<CommentQ>>>"
		' Columns 2 to 5 of row 2 are set explicitly, so all ten slots across the two rows receive
		' a value from this routine.
		Form1.Type3Strg(2, 2) = ""
		Form1.Type3Strg(2, 3) = ""
		Form1.Type3Strg(2, 4) = ""
		Form1.Type3Strg(2, 5) = ""
		
	End Sub
End Module
