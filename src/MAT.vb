' Fills the grammar tables held in fields of Form1 for a matrix language whose keywords include
' function, for, while, switch, fopen and fprintf. Each of the 102 rows pairs a head name in
' BNF_head with a token sequence in BNF(row, 1..NBNF(row)). A token is one of three kinds: a
' literal keyword or operator, another head in <<< >>> brackets, or one of the marker strings |||,
' {{{, ,,,, }}}, [[[, ]]], &&& and ~~~. Heads name one another and sometimes themselves, so the
' rows refer to each other by name. After the rows, two smaller lists of block heads are filled:
' NType2 with Type2StrgA/B, and NType3 with Type3Strg.
Option Strict Off
Option Explicit On
''' <summary>
''' Declares no fields of its own. Every value written below goes into members reached through
''' Form1, so readers of those members see whatever this sub last wrote.
''' </summary>
Module MAT
	
	
	''' <summary>
	''' Runs straight through with plain assignments and no branches or loops, so a second call
	''' writes the same values again. It writes only the listed cells: columns past NBNF(row) in a
	''' row, and rows past 102, keep whatever they held before. The arrays behind BNF_head, NBNF and
	''' BNF must take row indexes 1 to 102. BNF must also take column indexes up to 94, the width of
	''' the MTermQ row. With fixed arrays, an out-of-range write throws, and every row after it
	''' stays unwritten.
	''' </summary>
	Public Sub MAT_BNF_BLK()
		' Build BNF
		
		Form1.N_BNF_Item = 102
		'******************************************************************************************************
		Form1.BNF_head(1) = "<<<TitleQ>>>"
		' N_BNF_Item is 102 because the heads run from 1 to 102. NBNF(i) always equals the last
		' column written for row i. Keep these counts in step by hand when a row or a token is
		' added or removed, and renumber every later row if a row is deleted.
		Form1.NBNF(1) = 1
		' The title row's only cell is the head of row 2, so it holds nothing but a reference to
		' the function-statement head.
		Form1.BNF(1, 1) = "<<<Function_StmtQ>>>"
		'******************************************************************************************************
		Form1.BNF_head(2) = "<<<Function_StmtQ>>>"
		' Three function headers, separated by ||| at columns 15 and 28. The first has an output
		' before = (columns 1 to 14), the second has a parenthesised argument list but no output
		' (16 to 27), and the third is a bare name (29 to 37). The last form ends at column 37
		' with no trailing |||, which is why the count is 37 and not 38.
		Form1.NBNF(2) = 37
		Form1.BNF(2, 1) = "function"
		Form1.BNF(2, 2) = "<<<Anything>>>"
		Form1.BNF(2, 3) = "="
		Form1.BNF(2, 4) = "<<<VarQ>>>"
		Form1.BNF(2, 5) = "("
		Form1.BNF(2, 6) = "<<<Anything>>>"
		Form1.BNF(2, 7) = ")"
		' Columns 8 to 14 are the seven-cell ending used by most statement rows here: [[[ and ]]]
		' around a {{{ }}} group whose members ; and a comma are split by ,,,. Rows 2, 7, 10, 11,
		' 12, 13, 14, 15, 18, 19, 24, 25, 29, 36, 38 and 39 each write their own copy, so changing
		' it in one row leaves the others as they were.
		Form1.BNF(2, 8) = "[[["
		Form1.BNF(2, 9) = "{{{"
		Form1.BNF(2, 10) = ";"
		Form1.BNF(2, 11) = ",,,"
		Form1.BNF(2, 12) = ","
		Form1.BNF(2, 13) = "}}}"
		Form1.BNF(2, 14) = "]]]"
		Form1.BNF(2, 15) = "|||"
		
		' The second form drops the output and the =, so the keyword is followed directly by the
		' function name. Its arguments are still Anything between literal parentheses.
		Form1.BNF(2, 16) = "function"
		Form1.BNF(2, 17) = "<<<VarQ>>>"
		Form1.BNF(2, 18) = "("
		Form1.BNF(2, 19) = "<<<Anything>>>"
		Form1.BNF(2, 20) = ")"
		Form1.BNF(2, 21) = "[[["
		Form1.BNF(2, 22) = "{{{"
		Form1.BNF(2, 23) = ";"
		Form1.BNF(2, 24) = ",,,"
		Form1.BNF(2, 25) = ","
		Form1.BNF(2, 26) = "}}}"
		Form1.BNF(2, 27) = "]]]"
		Form1.BNF(2, 28) = "|||"
		
		' The third form has no parentheses at all, only the keyword, the name and the seven-cell
		' ending. As the last form it needs no ||| after it.
		Form1.BNF(2, 29) = "function"
		Form1.BNF(2, 30) = "<<<VarQ>>>"
		Form1.BNF(2, 31) = "[[["
		Form1.BNF(2, 32) = "{{{"
		Form1.BNF(2, 33) = ";"
		Form1.BNF(2, 34) = ",,,"
		Form1.BNF(2, 35) = ","
		Form1.BNF(2, 36) = "}}}"
		Form1.BNF(2, 37) = "]]]"
		
		'******************************************************************************************************
		Form1.BNF_head(3) = "<<<HeaderQ>>>"
		' Two alternatives, a comment or a type declaration. One head, one separator and one head
		' give the count of 3.
		Form1.NBNF(3) = 3
		Form1.BNF(3, 1) = "<<<CommentQ>>>"
		Form1.BNF(3, 2) = "|||"
		Form1.BNF(3, 3) = "<<<Type_Decl>>>"
		
		'******************************************************************************************************
		Form1.BNF_head(4) = "<<<CommentQ>>>"
		Form1.NBNF(4) = 1
		Form1.BNF(4, 1) = "<<<CommentStrg>>>"
		
		'******************************************************************************************************
		Form1.BNF_head(5) = "<<<Type_Decl>>>"
		' The three declaration words sit in one {{{ }}} group with ,,, between them: 3 words + 2
		' separators + 2 braces = 7 cells. Anything in column 8 takes the rest, and no seven-cell
		' ending is attached here.
		Form1.NBNF(5) = 8
		Form1.BNF(5, 1) = "{{{"
		Form1.BNF(5, 2) = "persistent"
		Form1.BNF(5, 3) = ",,,"
		Form1.BNF(5, 4) = "global"
		Form1.BNF(5, 5) = ",,,"
		Form1.BNF(5, 6) = "clear"
		Form1.BNF(5, 7) = "}}}"
		Form1.BNF(5, 8) = "<<<Anything>>>"
		
		'******************************************************************************************************
		Form1.BNF_head(6) = "<<<label>>>"
		Form1.NBNF(6) = 1
		' Like many later rows (17, 20, 21, 28, 30 to 33, 37, 40 to 59, 62, 93 to 95, 98 to 102),
		' this row holds the single token <<<Not_Yet>>> with a count of 1.
		Form1.BNF(6, 1) = "<<<Not_Yet>>>"
		
		'******************************************************************************************************
		Form1.BNF_head(7) = "<<<ExeQ>>>"
		' Three statement heads with three ||| (6 cells) come first. Next is a close form whose
		' leading Any_One = sits inside [[[ ]]] at columns 7 to 10. Then come the keyword close,
		' Anything and the seven-cell ending, giving 6 + 4 + 2 + 7 = 19.
		Form1.NBNF(7) = 19
		Form1.BNF(7, 1) = "<<<assignment_StmtQ>>>"
		Form1.BNF(7, 2) = "|||"
		Form1.BNF(7, 3) = "<<<MethodQ>>>"
		Form1.BNF(7, 4) = "|||"
		Form1.BNF(7, 5) = "<<<Break_StmtQ>>>"
		Form1.BNF(7, 6) = "|||"
		Form1.BNF(7, 7) = "[[["
		Form1.BNF(7, 8) = "<<<Any_One>>>"
		Form1.BNF(7, 9) = "="
		Form1.BNF(7, 10) = "]]]"
		Form1.BNF(7, 11) = "close"
		Form1.BNF(7, 12) = "<<<Anything>>>"
		Form1.BNF(7, 13) = "[[["
		Form1.BNF(7, 14) = "{{{"
		Form1.BNF(7, 15) = ";"
		Form1.BNF(7, 16) = ",,,"
		Form1.BNF(7, 17) = ","
		Form1.BNF(7, 18) = "}}}"
		Form1.BNF(7, 19) = "]]]"
		
		'******************************************************************************************************
		Form1.BNF_head(8) = "<<<assignment_StmtQ>>>"
		Form1.NBNF(8) = 4
		' Across the whole table, &&& and ~~~ appear only as an adjacent pair between two heads:
		' once here and twice in row 9. Keep them exactly as written and in this order.
		Form1.BNF(8, 1) = "<<<assignment_StmtQ_Aux>>>"
		Form1.BNF(8, 2) = "&&&"
		Form1.BNF(8, 3) = "~~~"
		
		Form1.BNF(8, 4) = "<<<open_StmtQ>>>"
		'******************************************************************************************************
		Form1.BNF_head(9) = "<<<MethodQ>>>"
		' Three heads joined by two &&& ~~~ pairs give 3 + 2×2 = 7 columns. The method, output and
		' input heads stay in that order.
		Form1.NBNF(9) = 7
		Form1.BNF(9, 1) = "<<<MethodQ_Aux>>>"
		Form1.BNF(9, 2) = "&&&"
		Form1.BNF(9, 3) = "~~~"
		Form1.BNF(9, 4) = "<<<Output_StmtQ>>>"
		Form1.BNF(9, 5) = "&&&"
		Form1.BNF(9, 6) = "~~~"
		Form1.BNF(9, 7) = "<<<Input_StmtQ>>>"
		
		'******************************************************************************************************
		Form1.BNF_head(10) = "<<<MethodQ_Aux>>>"
		' Two forms split by ||| at column 13. The first is a five-cell object group followed by
		' the seven-cell ending (columns 1 to 12). The second is FunctionWithNoParen followed by
		' the same ending (columns 14 to 21).
		Form1.NBNF(10) = 21
		Form1.BNF(10, 1) = "{{{"
		Form1.BNF(10, 2) = "<<<ObjectQ>>>"
		Form1.BNF(10, 3) = ",,,"
		Form1.BNF(10, 4) = "<<<ObjectSingleQ>>>"
		Form1.BNF(10, 5) = "}}}"
		Form1.BNF(10, 6) = "[[["
		Form1.BNF(10, 7) = "{{{"
		Form1.BNF(10, 8) = ";"
		Form1.BNF(10, 9) = ",,,"
		Form1.BNF(10, 10) = ","
		Form1.BNF(10, 11) = "}}}"
		Form1.BNF(10, 12) = "]]]"
		Form1.BNF(10, 13) = "|||"
		Form1.BNF(10, 14) = "<<<FunctionWithNoParen>>>"
		Form1.BNF(10, 15) = "[[["
		Form1.BNF(10, 16) = "{{{"
		Form1.BNF(10, 17) = ";"
		Form1.BNF(10, 18) = ",,,"
		Form1.BNF(10, 19) = ","
		Form1.BNF(10, 20) = "}}}"
		Form1.BNF(10, 21) = "]]]"
		
		'******************************************************************************************************
		Form1.BNF_head(11) = "<<<Break_StmtQ>>>"
		' break followed by the seven-cell ending, 1 + 7 = 8. Row 38 for return has the same shape
		' with a different keyword.
		Form1.NBNF(11) = 8
		Form1.BNF(11, 1) = "break"
		Form1.BNF(11, 2) = "[[["
		Form1.BNF(11, 3) = "{{{"
		Form1.BNF(11, 4) = ";"
		Form1.BNF(11, 5) = ",,,"
		Form1.BNF(11, 6) = ","
		Form1.BNF(11, 7) = "}}}"
		Form1.BNF(11, 8) = "]]]"
		
		'******************************************************************************************************
		Form1.BNF_head(12) = "<<<open_StmtQ>>>"
		' Opening a file: a result, a literal =, fopen, and Anything in parentheses (6 cells),
		' then the ending, for 6 + 7 = 13. Unlike the close row, the result here is not wrapped in
		' [[[ ]]].
		Form1.NBNF(12) = 13
		Form1.BNF(12, 1) = "<<<Any_One>>>"
		Form1.BNF(12, 2) = "="
		Form1.BNF(12, 3) = "fopen"
		Form1.BNF(12, 4) = "("
		Form1.BNF(12, 5) = "<<<Anything>>>"
		Form1.BNF(12, 6) = ")"
		Form1.BNF(12, 7) = "[[["
		Form1.BNF(12, 8) = "{{{"
		Form1.BNF(12, 9) = ";"
		Form1.BNF(12, 10) = ",,,"
		Form1.BNF(12, 11) = ","
		Form1.BNF(12, 12) = "}}}"
		Form1.BNF(12, 13) = "]]]"
		
		Form1.BNF_head(13) = "<<<close_StmtQ>>>"
		' Same shape as the open row, but the result and = are wrapped in [[[ ]]] at columns 1 to
		' 4. That adds the two wrapper cells, giving 4 + 4 + 7 = 15.
		Form1.NBNF(13) = 15
		Form1.BNF(13, 1) = "[[["
		Form1.BNF(13, 2) = "<<<Any_One>>>"
		Form1.BNF(13, 3) = "="
		Form1.BNF(13, 4) = "]]]"
		Form1.BNF(13, 5) = "fclose"
		Form1.BNF(13, 6) = "("
		Form1.BNF(13, 7) = "<<<Anything>>>"
		Form1.BNF(13, 8) = ")"
		Form1.BNF(13, 9) = "[[["
		Form1.BNF(13, 10) = "{{{"
		Form1.BNF(13, 11) = ";"
		Form1.BNF(13, 12) = ",,,"
		Form1.BNF(13, 13) = ","
		Form1.BNF(13, 14) = "}}}"
		Form1.BNF(13, 15) = "]]]"
		
		'******************************************************************************************************
		Form1.BNF_head(14) = "<<<Input_StmtQ>>>"
		' The target group [[[ {{{ ObjectQ ,,, ObjectSingleQ }}} = ]]] fills columns 1 to 8.
		' Twelve read-call names, eleven ,,, and two braces fill columns 9 to 33 (25 cells). The
		' parenthesised Anything takes 34 to 36 and the ending 37 to 43. A thirteenth name would
		' insert two cells before }}}, shift every later column by 2 and make the count 45.
		Form1.NBNF(14) = 43
		Form1.BNF(14, 1) = "[[["
		Form1.BNF(14, 2) = "{{{"
		Form1.BNF(14, 3) = "<<<ObjectQ>>>"
		Form1.BNF(14, 4) = ",,,"
		Form1.BNF(14, 5) = "<<<ObjectSingleQ>>>"
		Form1.BNF(14, 6) = "}}}"
		Form1.BNF(14, 7) = "="
		Form1.BNF(14, 8) = "]]]"
		Form1.BNF(14, 9) = "{{{"
		Form1.BNF(14, 10) = "input"
		Form1.BNF(14, 11) = ",,,"
		Form1.BNF(14, 12) = "menu"
		Form1.BNF(14, 13) = ",,,"
		Form1.BNF(14, 14) = "fread"
		Form1.BNF(14, 15) = ",,,"
		Form1.BNF(14, 16) = "fgetl"
		Form1.BNF(14, 17) = ",,,"
		Form1.BNF(14, 18) = "fgets"
		Form1.BNF(14, 19) = ",,,"
		Form1.BNF(14, 20) = "fscanf"
		Form1.BNF(14, 21) = ",,,"
		Form1.BNF(14, 22) = "dlmread"
		Form1.BNF(14, 23) = ",,,"
		Form1.BNF(14, 24) = "hdfread"
		Form1.BNF(14, 25) = ",,,"
		Form1.BNF(14, 26) = "imread"
		Form1.BNF(14, 27) = ",,,"
		Form1.BNF(14, 28) = "strread"
		Form1.BNF(14, 29) = ",,,"
		Form1.BNF(14, 30) = "textread"
		Form1.BNF(14, 31) = ",,,"
		Form1.BNF(14, 32) = "wk1read"
		Form1.BNF(14, 33) = "}}}"
		Form1.BNF(14, 34) = "("
		Form1.BNF(14, 35) = "<<<Anything>>>"
		Form1.BNF(14, 36) = ")"
		Form1.BNF(14, 37) = "[[["
		Form1.BNF(14, 38) = "{{{"
		Form1.BNF(14, 39) = ";"
		Form1.BNF(14, 40) = ",,,"
		Form1.BNF(14, 41) = ","
		Form1.BNF(14, 42) = "}}}"
		Form1.BNF(14, 43) = "]]]"
		
		'******************************************************************************************************
		Form1.BNF_head(15) = "<<<Output_StmtQ>>>"
		' Built like the input row: 8 cells of target group, then five write-call names with four
		' ,,, and two braces in columns 9 to 19. The parenthesised Anything and the seven-cell
		' ending follow, so 8 + 11 + 3 + 7 = 29.
		Form1.NBNF(15) = 29
		Form1.BNF(15, 1) = "[[["
		Form1.BNF(15, 2) = "{{{"
		Form1.BNF(15, 3) = "<<<ObjectQ>>>"
		Form1.BNF(15, 4) = ",,,"
		Form1.BNF(15, 5) = "<<<ObjectSingleQ>>>"
		Form1.BNF(15, 6) = "}}}"
		Form1.BNF(15, 7) = "="
		Form1.BNF(15, 8) = "]]]"
		Form1.BNF(15, 9) = "{{{"
		Form1.BNF(15, 10) = "fwrite"
		Form1.BNF(15, 11) = ",,,"
		Form1.BNF(15, 12) = "fprintf"
		Form1.BNF(15, 13) = ",,,"
		Form1.BNF(15, 14) = "dlmwrite"
		Form1.BNF(15, 15) = ",,,"
		Form1.BNF(15, 16) = "imwrite"
		Form1.BNF(15, 17) = ",,,"
		Form1.BNF(15, 18) = "wk1write"
		Form1.BNF(15, 19) = "}}}"
		Form1.BNF(15, 20) = "("
		Form1.BNF(15, 21) = "<<<Anything>>>"
		Form1.BNF(15, 22) = ")"
		Form1.BNF(15, 23) = "[[["
		Form1.BNF(15, 24) = "{{{"
		Form1.BNF(15, 25) = ";"
		Form1.BNF(15, 26) = ",,,"
		Form1.BNF(15, 27) = ","
		Form1.BNF(15, 28) = "}}}"
		Form1.BNF(15, 29) = "]]]"
		
		'******************************************************************************************************
		Form1.BNF_head(16) = "<<<MiscIO>>>"
		' Two head references joined by one |||, giving 3 columns.
		Form1.NBNF(16) = 3
		Form1.BNF(16, 1) = "<<<Open_StmtQ>>>"
		Form1.BNF(16, 2) = "|||"
		Form1.BNF(16, 3) = "<<<Close_StmtQ>>>"
		'******************************************************************************************************
		Form1.BNF_head(17) = "<<<DoLbl_StmtQ>>>"
		Form1.NBNF(17) = 1
		Form1.BNF(17, 1) = "<<<Not_Yet>>>"
		'******************************************************************************************************
		Form1.BNF_head(18) = "<<<DoU_StmtQ>>>"
		' Four loop headers, separated by ||| at columns 14, 26 and 42. They are: for with two
		' expressions and a colon (1 to 13), for with one expression (15 to 25), for with three
		' expressions and two colons (27 to 41), and while with Anything (43 to 51). The three for
		' forms share the keyword, the variable and =, and differ only in the MExprQ and : cells
		' after them.
		Form1.NBNF(18) = 51
		Form1.BNF(18, 1) = "for"
		Form1.BNF(18, 2) = "<<<VarQ>>>"
		Form1.BNF(18, 3) = "="
		Form1.BNF(18, 4) = "<<<MExprQ>>>"
		Form1.BNF(18, 5) = ":"
		Form1.BNF(18, 6) = "<<<MExprQ>>>"
		Form1.BNF(18, 7) = "[[["
		Form1.BNF(18, 8) = "{{{"
		Form1.BNF(18, 9) = ";"
		Form1.BNF(18, 10) = ",,,"
		Form1.BNF(18, 11) = ","
		Form1.BNF(18, 12) = "}}}"
		Form1.BNF(18, 13) = "]]]"
		Form1.BNF(18, 14) = "|||"
		
		Form1.BNF(18, 15) = "for"
		Form1.BNF(18, 16) = "<<<VarQ>>>"
		Form1.BNF(18, 17) = "="
		Form1.BNF(18, 18) = "<<<MExprQ>>>"
		Form1.BNF(18, 19) = "[[["
		Form1.BNF(18, 20) = "{{{"
		Form1.BNF(18, 21) = ";"
		Form1.BNF(18, 22) = ",,,"
		Form1.BNF(18, 23) = ","
		Form1.BNF(18, 24) = "}}}"
		Form1.BNF(18, 25) = "]]]"
		Form1.BNF(18, 26) = "|||"
		
		' The three-expression form has 8 cells before the ending, against 6 in the first form, so
		' its block is 15 cells long instead of 13.
		Form1.BNF(18, 27) = "for"
		Form1.BNF(18, 28) = "<<<VarQ>>>"
		Form1.BNF(18, 29) = "="
		Form1.BNF(18, 30) = "<<<MExprQ>>>"
		Form1.BNF(18, 31) = ":"
		Form1.BNF(18, 32) = "<<<MExprQ>>>"
		Form1.BNF(18, 33) = ":"
		Form1.BNF(18, 34) = "<<<MExprQ>>>"
		Form1.BNF(18, 35) = "[[["
		Form1.BNF(18, 36) = "{{{"
		Form1.BNF(18, 37) = ";"
		Form1.BNF(18, 38) = ",,,"
		Form1.BNF(18, 39) = ","
		Form1.BNF(18, 40) = "}}}"
		Form1.BNF(18, 41) = "]]]"
		Form1.BNF(18, 42) = "|||"
		
		' while takes its condition as Anything rather than an expression head. Its 2 + 7 = 9
		' cells fill columns 43 to 51, the end of the row.
		Form1.BNF(18, 43) = "while"
		Form1.BNF(18, 44) = "<<<Anything>>>"
		Form1.BNF(18, 45) = "[[["
		Form1.BNF(18, 46) = "{{{"
		Form1.BNF(18, 47) = ";"
		Form1.BNF(18, 48) = ",,,"
		Form1.BNF(18, 49) = ","
		Form1.BNF(18, 50) = "}}}"
		Form1.BNF(18, 51) = "]]]"
		
		'******************************************************************************************************
		Form1.BNF_head(19) = "<<<EndDo_StmtQ>>>"
		' end plus the seven-cell ending, 8 columns. Rows 25, 29 and 36 hold the identical
		' sequence under other heads, each written separately.
		Form1.NBNF(19) = 8
		Form1.BNF(19, 1) = "end"
		Form1.BNF(19, 2) = "[[["
		Form1.BNF(19, 3) = "{{{"
		Form1.BNF(19, 4) = ";"
		Form1.BNF(19, 5) = ",,,"
		Form1.BNF(19, 6) = ","
		Form1.BNF(19, 7) = "}}}"
		Form1.BNF(19, 8) = "]]]"
		
		'******************************************************************************************************
		Form1.BNF_head(20) = "<<<if_StmtQ>>>"
		Form1.NBNF(20) = 1
		Form1.BNF(20, 1) = "<<<Not_Yet>>>"
		
		'******************************************************************************************************
		Form1.BNF_head(21) = "<<<If_ClauseQ>>>"
		Form1.NBNF(21) = 1
		Form1.BNF(21, 1) = "<<<Not_Yet>>>"
		
		'******************************************************************************************************
		Form1.BNF_head(22) = "<<<If_HeaderQ>>>"
		Form1.NBNF(22) = 2
		' The if and elseif rows (22 and 23) put Anything directly after the keyword and carry no
		' seven-cell ending, unlike else in row 24.
		Form1.BNF(22, 1) = "if"
		Form1.BNF(22, 2) = "<<<Anything>>>"
		
		'******************************************************************************************************
		Form1.BNF_head(23) = "<<<ElseIf_StmtQ>>>"
		Form1.NBNF(23) = 2
		Form1.BNF(23, 1) = "elseif"
		Form1.BNF(23, 2) = "<<<Anything>>>"
		
		'******************************************************************************************************
		Form1.BNF_head(24) = "<<<Else_StmtQ>>>"
		Form1.NBNF(24) = 8
		Form1.BNF(24, 1) = "else"
		Form1.BNF(24, 2) = "[[["
		Form1.BNF(24, 3) = "{{{"
		Form1.BNF(24, 4) = ";"
		Form1.BNF(24, 5) = ",,,"
		Form1.BNF(24, 6) = ","
		Form1.BNF(24, 7) = "}}}"
		Form1.BNF(24, 8) = "]]]"
		
		'******************************************************************************************************
		Form1.BNF_head(25) = "<<<EndIf_StmtQ>>>"
		Form1.NBNF(25) = 8
		Form1.BNF(25, 1) = "end"
		Form1.BNF(25, 2) = "[[["
		Form1.BNF(25, 3) = "{{{"
		Form1.BNF(25, 4) = ";"
		Form1.BNF(25, 5) = ",,,"
		Form1.BNF(25, 6) = ","
		Form1.BNF(25, 7) = "}}}"
		Form1.BNF(25, 8) = "]]]"
		
		'******************************************************************************************************
		Form1.BNF_head(26) = "<<<Select_Case_StmtQ>>>"
		Form1.NBNF(26) = 2
		' switch followed by Anything, 2 columns, with no ending block.
		Form1.BNF(26, 1) = "switch"
		Form1.BNF(26, 2) = "<<<Anything>>>"
		
		'******************************************************************************************************
		Form1.BNF_head(27) = "<<<Case_StmtQ>>>"
		' case and otherwise share one {{{ }}} group, and Anything follows either one: 2 words + 1
		' separator + 2 braces + 1 = 6.
		Form1.NBNF(27) = 6
		Form1.BNF(27, 1) = "{{{"
		Form1.BNF(27, 2) = "case"
		Form1.BNF(27, 3) = ",,,"
		Form1.BNF(27, 4) = "otherwise"
		Form1.BNF(27, 5) = "}}}"
		Form1.BNF(27, 6) = "<<<Anything>>>"
		'******************************************************************************************************
		Form1.BNF_head(28) = "<<<End_Case_StmtQ>>>"
		Form1.NBNF(28) = 1
		Form1.BNF(28, 1) = "<<<Not_Yet>>>"
		
		'******************************************************************************************************
		Form1.BNF_head(29) = "<<<End_Select_StmtQ>>>"
		Form1.NBNF(29) = 8
		Form1.BNF(29, 1) = "end"
		Form1.BNF(29, 2) = "[[["
		Form1.BNF(29, 3) = "{{{"
		Form1.BNF(29, 4) = ";"
		Form1.BNF(29, 5) = ",,,"
		Form1.BNF(29, 6) = ","
		Form1.BNF(29, 7) = "}}}"
		Form1.BNF(29, 8) = "]]]"
		
		'******************************************************************************************************
		Form1.BNF_head(30) = "<<<end_subroutine_StmtQ>>>"
		Form1.NBNF(30) = 1
		Form1.BNF(30, 1) = "<<<Not_Yet>>>"
		
		'******************************************************************************************************
		Form1.BNF_head(31) = "<<<end_function_StmtQ>>>"
		Form1.NBNF(31) = 1
		Form1.BNF(31, 1) = "<<<Not_Yet>>>"
		
		'******************************************************************************************************
		Form1.BNF_head(32) = "<<<end_program_StmtQ>>>"
		Form1.NBNF(32) = 1
		Form1.BNF(32, 1) = "<<<Not_Yet>>>"
		
		'******************************************************************************************************
		Form1.BNF_head(33) = "<<<end_module_StmtQ>>>"
		Form1.NBNF(33) = 1
		Form1.BNF(33, 1) = "<<<Not_Yet>>>"
		
		'******************************************************************************************************
		Form1.BNF_head(34) = "<<<Try_StmtQ>>>"
		Form1.NBNF(34) = 1
		' try here and catch in row 35 are one-token rows with no Anything and no ending block, so
		' each count is 1.
		Form1.BNF(34, 1) = "try"
		
		Form1.BNF_head(35) = "<<<Catch_StmtQ>>>"
		Form1.NBNF(35) = 1
		Form1.BNF(35, 1) = "catch"
		
		Form1.BNF_head(36) = "<<<End_Try_StmtQ>>>"
		' The try block closes with the same end-plus-ending sequence as rows 19, 25 and 29, 8
		' columns.
		Form1.NBNF(36) = 8
		Form1.BNF(36, 1) = "end"
		Form1.BNF(36, 2) = "[[["
		Form1.BNF(36, 3) = "{{{"
		Form1.BNF(36, 4) = ";"
		Form1.BNF(36, 5) = ",,,"
		Form1.BNF(36, 6) = ","
		Form1.BNF(36, 7) = "}}}"
		Form1.BNF(36, 8) = "]]]"
		
		Form1.BNF_head(37) = "<<<Finally_StmtQ>>>"
		Form1.NBNF(37) = 1
		Form1.BNF(37, 1) = "<<<Not_Yet>>>"
		
		'******************************************************************************************************
		Form1.BNF_head(38) = "<<<return_StmtQ>>>"
		Form1.NBNF(38) = 8
		Form1.BNF(38, 1) = "return"
		Form1.BNF(38, 2) = "[[["
		Form1.BNF(38, 3) = "{{{"
		Form1.BNF(38, 4) = ";"
		Form1.BNF(38, 5) = ",,,"
		Form1.BNF(38, 6) = ","
		Form1.BNF(38, 7) = "}}}"
		Form1.BNF(38, 8) = "]]]"
		
		'******************************************************************************************************
		Form1.BNF_head(39) = "<<<assignment_StmtQ_Aux>>>"
		' Two assignment forms, split at column 21. The first is the target group (5), the
		' operator group of =, += and -= (7), Anything and the ending: 5 + 7 + 1 + 7 = 20. The
		' second is set, the same target group, a plain =, Anything and the ending: 1 + 5 + 1 + 1
		' + 7 = 15, ending at 21 + 15 = 36.
		Form1.NBNF(39) = 36
		Form1.BNF(39, 1) = "{{{"
		Form1.BNF(39, 2) = "<<<ObjectQ>>>"
		Form1.BNF(39, 3) = ",,,"
		Form1.BNF(39, 4) = "<<<ObjectSingleQ>>>"
		Form1.BNF(39, 5) = "}}}"
		Form1.BNF(39, 6) = "{{{"
		Form1.BNF(39, 7) = "="
		Form1.BNF(39, 8) = ",,,"
		Form1.BNF(39, 9) = "+="
		Form1.BNF(39, 10) = ",,,"
		Form1.BNF(39, 11) = "-="
		Form1.BNF(39, 12) = "}}}"
		Form1.BNF(39, 13) = "<<<Anything>>>"
		Form1.BNF(39, 14) = "[[["
		Form1.BNF(39, 15) = "{{{"
		Form1.BNF(39, 16) = ";"
		Form1.BNF(39, 17) = ",,,"
		Form1.BNF(39, 18) = ","
		Form1.BNF(39, 19) = "}}}"
		Form1.BNF(39, 20) = "]]]"
		
		Form1.BNF(39, 21) = "|||"
		Form1.BNF(39, 22) = "set"
		Form1.BNF(39, 23) = "{{{"
		Form1.BNF(39, 24) = "<<<ObjectQ>>>"
		Form1.BNF(39, 25) = ",,,"
		Form1.BNF(39, 26) = "<<<ObjectSingleQ>>>"
		Form1.BNF(39, 27) = "}}}"
		Form1.BNF(39, 28) = "="
		Form1.BNF(39, 29) = "<<<Anything>>>"
		Form1.BNF(39, 30) = "[[["
		Form1.BNF(39, 31) = "{{{"
		Form1.BNF(39, 32) = ";"
		Form1.BNF(39, 33) = ",,,"
		Form1.BNF(39, 34) = ","
		Form1.BNF(39, 35) = "}}}"
		Form1.BNF(39, 36) = "]]]"
		
		'******************************************************************************************************
		Form1.BNF_head(40) = "<<<call_StmtQ>>>"
		Form1.NBNF(40) = 1
		Form1.BNF(40, 1) = "<<<Not_Yet>>>"
		
		'******************************************************************************************************
		Form1.BNF_head(41) = "<<<goto_StmtQ>>>"
		Form1.NBNF(41) = 1
		Form1.BNF(41, 1) = "<<<Not_Yet>>>"
		
		'******************************************************************************************************
		Form1.BNF_head(42) = "<<<exit_StmtQ>>>"
		Form1.NBNF(42) = 1
		Form1.BNF(42, 1) = "<<<Not_Yet>>>"
		
		'******************************************************************************************************
		Form1.BNF_head(43) = "<<<On_StmtQ>>>"
		Form1.NBNF(43) = 1
		Form1.BNF(43, 1) = "<<<Not_Yet>>>"
		
		'******************************************************************************************************
		Form1.BNF_head(44) = "<<<With_StmtQ>>>"
		Form1.NBNF(44) = 1
		Form1.BNF(44, 1) = "<<<Not_Yet>>>"
		
		'******************************************************************************************************
		Form1.BNF_head(45) = "<<<EndWith_StmtQ>>>"
		Form1.NBNF(45) = 1
		Form1.BNF(45, 1) = "<<<Not_Yet>>>"
		
		'******************************************************************************************************
		Form1.BNF_head(46) = "<<<ArgList>>>"
		Form1.NBNF(46) = 1
		Form1.BNF(46, 1) = "<<<Not_Yet>>>"
		
		'******************************************************************************************************
		Form1.BNF_head(47) = "<<<Arg>>>"
		Form1.NBNF(47) = 1
		Form1.BNF(47, 1) = "<<<Not_Yet>>>"
		'******************************************************************************************************
		Form1.BNF_head(48) = "<<<Block_Data_StmtQ>>>"
		Form1.NBNF(48) = 1
		Form1.BNF(48, 1) = "<<<Not_Yet>>>"
		
		'******************************************************************************************************
		Form1.BNF_head(49) = "<<<Include_Stmt>>>"
		Form1.NBNF(49) = 1
		Form1.BNF(49, 1) = "<<<Not_Yet>>>"
		
		'******************************************************************************************************
		Form1.BNF_head(50) = "<<<Structure_StmtQ>>>"
		Form1.NBNF(50) = 1
		Form1.BNF(50, 1) = "<<<Not_Yet>>>"
		
		'******************************************************************************************************
		Form1.BNF_head(51) = "<<<End_Structure_StmtQ>>>"
		Form1.NBNF(51) = 1
		Form1.BNF(51, 1) = "<<<Not_Yet>>>"
		
		'******************************************************************************************************
		Form1.BNF_head(52) = "<<<Stop_StmtQ>>>"
		Form1.NBNF(52) = 1
		Form1.BNF(52, 1) = "<<<Not_Yet>>>"
		
		'******************************************************************************************************
		Form1.BNF_head(53) = "<<<arithmetic_if_StmtQ>>>"
		Form1.NBNF(53) = 1
		Form1.BNF(53, 1) = "<<<Not_Yet>>>"
		
		'******************************************************************************************************
		Form1.BNF_head(54) = "<<<Interface_DefQ>>>"
		Form1.NBNF(54) = 1
		Form1.BNF(54, 1) = "<<<Not_Yet>>>"
		
		'******************************************************************************************************
		Form1.BNF_head(55) = "<<<derived_type_def>>>"
		Form1.NBNF(55) = 1
		Form1.BNF(55, 1) = "<<<Not_Yet>>>"
		
		'******************************************************************************************************
		Form1.BNF_head(56) = "<<<where_blk_hdr>>>"
		Form1.NBNF(56) = 1
		Form1.BNF(56, 1) = "<<<Not_Yet>>>"
		
		'******************************************************************************************************
		Form1.BNF_head(57) = "<<<Assign_StmtQ>>>"
		Form1.NBNF(57) = 1
		Form1.BNF(57, 1) = "<<<Not_Yet>>>"
		
		'******************************************************************************************************
		Form1.BNF_head(58) = "<<<ImpliedDoQ>>>"
		Form1.NBNF(58) = 1
		Form1.BNF(58, 1) = "<<<Not_Yet>>>"
		
		'******************************************************************************************************
		
		Form1.BNF_head(59) = "<<<format_StmtQ>>>"
		Form1.NBNF(59) = 1
		Form1.BNF(59, 1) = "<<<Not_Yet>>>"
		
		'******************************************************************************************************
		Form1.BNF_head(60) = "<<<SingleLineQ>>>"
		' A function statement or a return statement, one separator, 3 columns.
		Form1.NBNF(60) = 3
		Form1.BNF(60, 1) = "<<<Function_StmtQ>>>"
		Form1.BNF(60, 2) = "|||"
		Form1.BNF(60, 3) = "<<<return_StmtQ>>>"
		
		'******************************************************************************************************
		Form1.BNF_head(61) = "<<<Type_III_Blocks>>>"
		' One {{{ }}} group of six heads with five ,,, between them: 6 + 5 + 2 = 13. The same six
		' heads, in the same order, are written into Type3Strg rows 1 to 6 at the end of this sub.
		' The two lists are filled independently, so adding a head here does not add it there or
		' change NType3.
		Form1.NBNF(61) = 13
		Form1.BNF(61, 1) = "{{{"
		Form1.BNF(61, 2) = "<<<CommentQ>>>"
		Form1.BNF(61, 3) = ",,,"
		Form1.BNF(61, 4) = "<<<MiscIO>>>"
		Form1.BNF(61, 5) = ",,,"
		Form1.BNF(61, 6) = "<<<Input_StmtQ>>>"
		Form1.BNF(61, 7) = ",,,"
		Form1.BNF(61, 8) = "<<<Output_StmtQ>>>"
		Form1.BNF(61, 9) = ",,,"
		Form1.BNF(61, 10) = "<<<ExeQ>>>"
		
		Form1.BNF(61, 11) = ",,,"
		Form1.BNF(61, 12) = "<<<HeaderQ>>>"
		
		Form1.BNF(61, 13) = "}}}"
		
		'******************************************************************************************************
		Form1.BNF_head(62) = "<<<Type_II_Blocks>>>"
		Form1.NBNF(62) = 1
		Form1.BNF(62, 1) = "<<<Not_Yet>>>"
		
		
		'******************************************************************************************************
		Form1.BNF_head(63) = "<<<ExprQ>>>"
		' Six expression heads with five ||| between them, 11 columns. Assign_StmtQ here refers to
		' row 57, which is one of the <<<Not_Yet>>> rows.
		Form1.NBNF(63) = 11
		Form1.BNF(63, 1) = "<<<LExprQ>>>"
		Form1.BNF(63, 2) = "|||"
		Form1.BNF(63, 3) = "<<<RExprQ>>>"
		Form1.BNF(63, 4) = "|||"
		Form1.BNF(63, 5) = "<<<SExprQ>>>"
		Form1.BNF(63, 6) = "|||"
		Form1.BNF(63, 7) = "<<<MExprQ>>>"
		Form1.BNF(63, 8) = "|||"
		Form1.BNF(63, 9) = "<<<RangeQ>>>"
		Form1.BNF(63, 10) = "|||"
		Form1.BNF(63, 11) = "<<<Assign_StmtQ>>>"
		
		'******************************************************************************************************
		Form1.BNF_head(64) = "<<<MExprQ>>>"
		' MTermQ, a + or - group, then MExprQ again, so the head appears on its own right side.
		' The form after ||| is a lone MTermQ, giving 1 + 5 + 1 + 1 + 1 = 9.
		Form1.NBNF(64) = 9
		Form1.BNF(64, 1) = "<<<MTermQ>>>"
		Form1.BNF(64, 2) = "{{{"
		Form1.BNF(64, 3) = "+"
		Form1.BNF(64, 4) = ",,,"
		Form1.BNF(64, 5) = "-"
		Form1.BNF(64, 6) = "}}}"
		Form1.BNF(64, 7) = "<<<MExprQ>>>"
		Form1.BNF(64, 8) = "|||"
		Form1.BNF(64, 9) = "<<<MTermQ>>>"
		
		'******************************************************************************************************
		Form1.BNF_head(65) = "<<<MTermQ>>>"
		' The widest row at 94 columns, which sets the minimum column size of BNF. Its forms,
		' split by |||, cover numbers, variables, the #QT# suffix pair, unary + and -, the binary
		' * / .* ./, powers ^ and .^, and a parenthesised MExprQ. They also cover RExprQ, object
		' calls with empty or listed arguments, bare objects, vector forms, and MTermQ times a
		' parenthesised RExprQ.
		Form1.NBNF(65) = 94
		Form1.BNF(65, 1) = "<<<NumberQ>>>"
		Form1.BNF(65, 2) = "|||"
		Form1.BNF(65, 3) = "<<<VarQ>>>"
		
		Form1.BNF(65, 4) = "|||"
		Form1.BNF(65, 5) = "<<<MTermQ>>>"
		Form1.BNF(65, 6) = "{{{"
		' #QT# and .#QT# are kept as exact tokens. The same pair of group members also appears in
		' rows 77, 79 and 82.
		Form1.BNF(65, 7) = "#QT#"
		Form1.BNF(65, 8) = ",,,"
		Form1.BNF(65, 9) = ".#QT#"
		Form1.BNF(65, 10) = "}}}"
		
		Form1.BNF(65, 11) = "|||"
		Form1.BNF(65, 12) = "{{{"
		Form1.BNF(65, 13) = "+"
		Form1.BNF(65, 14) = ",,,"
		Form1.BNF(65, 15) = "-"
		Form1.BNF(65, 16) = "}}}"
		Form1.BNF(65, 17) = "<<<MTermQ>>>"
		Form1.BNF(65, 18) = "|||"
		Form1.BNF(65, 19) = "<<<MTermQ>>>"
		Form1.BNF(65, 20) = "{{{"
		Form1.BNF(65, 21) = "*"
		Form1.BNF(65, 22) = ",,,"
		Form1.BNF(65, 23) = "/"
		Form1.BNF(65, 24) = ",,,"
		Form1.BNF(65, 25) = ".*"
		Form1.BNF(65, 26) = ",,,"
		Form1.BNF(65, 27) = "./"
		Form1.BNF(65, 28) = "}}}"
		Form1.BNF(65, 29) = "<<<MTermQ>>>"
		Form1.BNF(65, 30) = "|||"
		Form1.BNF(65, 31) = "<<<MTermQ>>>"
		Form1.BNF(65, 32) = "{{{"
		Form1.BNF(65, 33) = "^"
		Form1.BNF(65, 34) = ",,,"
		Form1.BNF(65, 35) = ".^"
		Form1.BNF(65, 36) = "}}}"
		Form1.BNF(65, 37) = "<<<MTermQ>>>"
		Form1.BNF(65, 38) = "|||"
		' Columns 39 to 41 wrap an MExprQ in parentheses. The RExprQ alternative follows on its
		' own at column 43, after another |||.
		Form1.BNF(65, 39) = "("
		Form1.BNF(65, 40) = "<<<MExprQ>>>"
		Form1.BNF(65, 41) = ")"
		Form1.BNF(65, 42) = "|||"
		Form1.BNF(65, 43) = "<<<RExprQ>>>"
		
		
		Form1.BNF(65, 44) = "|||"
		' An object call with empty parentheses: the five-cell ObjectQ/ObjectSingleQ group
		' followed directly by ( and ), 7 cells in columns 45 to 51.
		Form1.BNF(65, 45) = "{{{"
		Form1.BNF(65, 46) = "<<<ObjectQ>>>"
		Form1.BNF(65, 47) = ",,,"
		Form1.BNF(65, 48) = "<<<ObjectSingleQ>>>"
		Form1.BNF(65, 49) = "}}}"
		Form1.BNF(65, 50) = "("
		Form1.BNF(65, 51) = ")"
		
		Form1.BNF(65, 52) = "|||"
		' An object call with arguments: the same five-cell object group, then a
		' ListQ-or-ListItemQ group inside parentheses. That is 5 + 1 + 5 + 1 = 12 cells, columns
		' 53 to 64.
		Form1.BNF(65, 53) = "{{{"
		Form1.BNF(65, 54) = "<<<ObjectQ>>>"
		Form1.BNF(65, 55) = ",,,"
		Form1.BNF(65, 56) = "<<<ObjectSingleQ>>>"
		Form1.BNF(65, 57) = "}}}"
		Form1.BNF(65, 58) = "("
		Form1.BNF(65, 59) = "{{{"
		Form1.BNF(65, 60) = "<<<ListQ>>>"
		Form1.BNF(65, 61) = ",,,"
		Form1.BNF(65, 62) = "<<<ListItemQ>>>"
		Form1.BNF(65, 63) = "}}}"
		Form1.BNF(65, 64) = ")"
		Form1.BNF(65, 65) = "|||"
		Form1.BNF(65, 66) = "{{{"
		Form1.BNF(65, 67) = "<<<ObjectQ>>>"
		Form1.BNF(65, 68) = ",,,"
		Form1.BNF(65, 69) = "<<<ObjectSingleQ>>>"
		Form1.BNF(65, 70) = "}}}"
		Form1.BNF(65, 71) = "|||"
		Form1.BNF(65, 72) = "<<<VectorQ>>>"
		' The element-wise product or quotient of two vectors allows only .* and ./. The MTermQ
		' form from column 82 allows all four operators * / .* ./.
		Form1.BNF(65, 73) = "{{{"
		Form1.BNF(65, 74) = ".*"
		Form1.BNF(65, 75) = ",,,"
		Form1.BNF(65, 76) = "./"
		Form1.BNF(65, 77) = "}}}"
		Form1.BNF(65, 78) = "<<<VectorQ>>>"
		Form1.BNF(65, 79) = "|||"
		Form1.BNF(65, 80) = "<<<VectorQ>>>"
		Form1.BNF(65, 81) = "|||"
		Form1.BNF(65, 82) = "<<<MTermQ>>>"
		Form1.BNF(65, 83) = "{{{"
		Form1.BNF(65, 84) = "*"
		Form1.BNF(65, 85) = ",,,"
		Form1.BNF(65, 86) = "/"
		Form1.BNF(65, 87) = ",,,"
		Form1.BNF(65, 88) = ".*"
		Form1.BNF(65, 89) = ",,,"
		Form1.BNF(65, 90) = "./"
		Form1.BNF(65, 91) = "}}}"
		' The last form ends with a parenthesised RExprQ. Column 94 is its closing parenthesis and
		' the final cell of the row.
		Form1.BNF(65, 92) = "("
		Form1.BNF(65, 93) = "<<<RExprQ>>>"
		Form1.BNF(65, 94) = ")"
		'******************************************************************************************************
		Form1.BNF_head(66) = "<<<SExprQ>>>"
		Form1.NBNF(66) = 1
		Form1.BNF(66, 1) = "<<<STermQ>>>"
		
		'******************************************************************************************************
		Form1.BNF_head(67) = "<<<STermQ>>>"
		Form1.NBNF(67) = 1
		Form1.BNF(67, 1) = "<<<StrgQ>>>"
		'******************************************************************************************************
		Form1.BNF_head(68) = "<<<RExprQ>>>"
		' A term, one of seven comparison operators, then another term; both = and == are listed,
		' and ~= is among them. The operator group is 7 + 6 separators + 2 braces = 15, and the
		' two terms bring it to 17. No ||| appears, so the row has a single form.
		Form1.NBNF(68) = 17
		Form1.BNF(68, 1) = "<<<RtermQ>>>"
		Form1.BNF(68, 2) = "{{{"
		Form1.BNF(68, 3) = ">"
		Form1.BNF(68, 4) = ",,,"
		Form1.BNF(68, 5) = ">="
		Form1.BNF(68, 6) = ",,,"
		Form1.BNF(68, 7) = "<"
		Form1.BNF(68, 8) = ",,,"
		Form1.BNF(68, 9) = "<="
		Form1.BNF(68, 10) = ",,,"
		Form1.BNF(68, 11) = "="
		Form1.BNF(68, 12) = ",,,"
		Form1.BNF(68, 13) = "~="
		Form1.BNF(68, 14) = ",,,"
		Form1.BNF(68, 15) = "=="
		Form1.BNF(68, 16) = "}}}"
		Form1.BNF(68, 17) = "<<<RTermQ>>>"
		
		'******************************************************************************************************
		Form1.BNF_head(69) = "<<<RTermQ>>>"
		' A numeric expression, a string expression, or one of the literals true and false. Four
		' items and three separators give 7.
		Form1.NBNF(69) = 7
		Form1.BNF(69, 1) = "<<<MExprQ>>>"
		Form1.BNF(69, 2) = "|||"
		Form1.BNF(69, 3) = "<<<SExprQ>>>"
		Form1.BNF(69, 4) = "|||"
		Form1.BNF(69, 5) = "true"
		Form1.BNF(69, 6) = "|||"
		Form1.BNF(69, 7) = "false"
		
		'******************************************************************************************************
		Form1.BNF_head(70) = "<<<LExprQ>>>"
		' Mirrors row 64: LTermQ, an operator group of &, &&, |, || and xor, then LExprQ again, or
		' a lone LTermQ. The group is 5 + 4 + 2 = 11 cells, giving 1 + 11 + 1 + 1 + 1 = 15.
		Form1.NBNF(70) = 15
		Form1.BNF(70, 1) = "<<<LTermQ>>>"
		Form1.BNF(70, 2) = "{{{"
		Form1.BNF(70, 3) = "&"
		Form1.BNF(70, 4) = ",,,"
		Form1.BNF(70, 5) = "&&"
		Form1.BNF(70, 6) = ",,,"
		Form1.BNF(70, 7) = "|"
		Form1.BNF(70, 8) = ",,,"
		Form1.BNF(70, 9) = "||"
		Form1.BNF(70, 10) = ",,,"
		Form1.BNF(70, 11) = "xor"
		Form1.BNF(70, 12) = "}}}"
		Form1.BNF(70, 13) = "<<<LExprQ>>>"
		Form1.BNF(70, 14) = "|||"
		Form1.BNF(70, 15) = "<<<LTermQ>>>"
		
		'******************************************************************************************************
		Form1.BNF_head(71) = "<<<LTermQ>>>"
		' Eight forms split by |||: a bare RExprQ, a parenthesised RExprQ, a parenthesised LExprQ,
		' and ~ before an LTermQ, an AtomQ or a FunQ. The last two are a variable and an MTermQ.
		Form1.NBNF(71) = 22
		Form1.BNF(71, 1) = "<<<RExprQ>>>"
		
		Form1.BNF(71, 2) = "|||"
		Form1.BNF(71, 3) = "("
		Form1.BNF(71, 4) = "<<<RExprQ>>>"
		Form1.BNF(71, 5) = ")"
		Form1.BNF(71, 6) = "|||"
		Form1.BNF(71, 7) = "("
		Form1.BNF(71, 8) = "<<<LExprQ>>>"
		Form1.BNF(71, 9) = ")"
		Form1.BNF(71, 10) = "|||"
		
		Form1.BNF(71, 11) = "~"
		Form1.BNF(71, 12) = "<<<LTermQ>>>"
		Form1.BNF(71, 13) = "|||"
		Form1.BNF(71, 14) = "~"
		Form1.BNF(71, 15) = "<<<AtomQ>>>"
		Form1.BNF(71, 16) = "|||"
		
		Form1.BNF(71, 17) = "~"
		Form1.BNF(71, 18) = "<<<FunQ>>>"
		Form1.BNF(71, 19) = "|||"
		
		Form1.BNF(71, 20) = "<<<VarQ>>>"
		Form1.BNF(71, 21) = "|||"
		Form1.BNF(71, 22) = "<<<MTermQ>>>"

		'******************************************************************************************************
		Form1.BNF_head(72) = "<<<RangeQ>>>"
		' Four forms: a lone :, : before an expression, an expression before :, and expression :
		' expression. They take 1, 2, 2 and 3 cells, and the three separators bring the total to
		' 11.
		Form1.NBNF(72) = 11
		Form1.BNF(72, 1) = ":"
		Form1.BNF(72, 2) = "|||"
		Form1.BNF(72, 3) = ":"
		Form1.BNF(72, 4) = "<<<MexprQ>>>"
		Form1.BNF(72, 5) = "|||"
		Form1.BNF(72, 6) = "<<<MexprQ>>>"
		Form1.BNF(72, 7) = ":"
		Form1.BNF(72, 8) = "|||"
		
		Form1.BNF(72, 9) = "<<<MexprQ>>>"
		Form1.BNF(72, 10) = ":"
		Form1.BNF(72, 11) = "<<<MexprQ>>>"
		'******************************************************************************************************
		Form1.BNF_head(73) = "<<<FunQ>>>"
		' A call whose name is an ObjectSingleQ and whose argument is one ListQ-or-ListItemQ group
		' in parentheses: 1 + 1 + 5 + 1 = 8, with no alternatives.
		Form1.NBNF(73) = 8
		Form1.BNF(73, 1) = "<<<ObjectSingleQ>>>"
		Form1.BNF(73, 2) = "("
		Form1.BNF(73, 3) = "{{{"
		Form1.BNF(73, 4) = "<<<ListQ>>>"
		Form1.BNF(73, 5) = ",,,"
		Form1.BNF(73, 6) = "<<<ListItemQ>>>"
		Form1.BNF(73, 7) = "}}}"
		Form1.BNF(73, 8) = ")"
		
		'******************************************************************************************************
		Form1.BNF_head(74) = "<<<ListItemQ>>>"
		' Column 5 holds ExprQ and column 6 a slash, with no ||| between them. So the third form
		' runs from column 5 to 12 as ExprQ / list-group /, not as a lone ExprQ.
		Form1.NBNF(74) = 25
		Form1.BNF(74, 1) = "<<<RangeQ>>>"
		Form1.BNF(74, 2) = "|||"
		Form1.BNF(74, 3) = "<<<assignment_StmtQ>>>"
		Form1.BNF(74, 4) = "|||"
		Form1.BNF(74, 5) = "<<<ExprQ>>>"
		
		Form1.BNF(74, 6) = "/"
		Form1.BNF(74, 7) = "{{{"
		Form1.BNF(74, 8) = "<<<ListQ>>>"
		Form1.BNF(74, 9) = ",,,"
		Form1.BNF(74, 10) = "<<<ListItemQ>>>"
		Form1.BNF(74, 11) = "}}}"
		Form1.BNF(74, 12) = "/"
		
		Form1.BNF(74, 13) = "|||"
		Form1.BNF(74, 14) = "<<<ExprQ>>>"
		Form1.BNF(74, 15) = "/"
		Form1.BNF(74, 16) = "<<<ExprQ>>>"
		Form1.BNF(74, 17) = "/"
		Form1.BNF(74, 18) = "|||"
		Form1.BNF(74, 19) = "*"
		Form1.BNF(74, 20) = "|||"
		Form1.BNF(74, 21) = "<<<ExprQ>>>"
		Form1.BNF(74, 22) = "|||"
		' The last form puts ListItemQ after IntegerQ and *, so a list item can be an IntegerQ and
		' * in front of another list item, any number of times.
		Form1.BNF(74, 23) = "<<<IntegerQ>>>"
		Form1.BNF(74, 24) = "*"
		Form1.BNF(74, 25) = "<<<ListItemQ>>>"
		
		'******************************************************************************************************
		Form1.BNF_head(75) = "<<<ListQ>>>"
		' A list item, then , or ; in one group, then either a nested ListQ or another ListItemQ.
		' Through the nested ListQ, the row allows lists of any length: 1 + 5 + 5 = 11.
		Form1.NBNF(75) = 11
		Form1.BNF(75, 1) = "<<<ListItemQ>>>"
		Form1.BNF(75, 2) = "{{{"
		Form1.BNF(75, 3) = ","
		Form1.BNF(75, 4) = ",,,"
		Form1.BNF(75, 5) = ";"
		Form1.BNF(75, 6) = "}}}"
		Form1.BNF(75, 7) = "{{{"
		Form1.BNF(75, 8) = "<<<ListQ>>>"
		Form1.BNF(75, 9) = ",,,"
		Form1.BNF(75, 10) = "<<<ListItemQ>>>"
		Form1.BNF(75, 11) = "}}}"
		
		'******************************************************************************************************
		Form1.BNF_head(76) = "<<<ParenListQ>>>"
		' A parenthesised list group with no alternatives, 1 + 5 + 1 = 7.
		Form1.NBNF(76) = 7
		Form1.BNF(76, 1) = "("
		Form1.BNF(76, 2) = "{{{"
		Form1.BNF(76, 3) = "<<<ListQ>>>"
		Form1.BNF(76, 4) = ",,,"
		Form1.BNF(76, 5) = "<<<ListItemQ>>>"
		Form1.BNF(76, 6) = "}}}"
		Form1.BNF(76, 7) = ")"
		
		'******************************************************************************************************
		Form1.BNF_head(77) = "<<<ObjectSingleQ>>>"
		' The object forms are: a variable; a parenthesised ObjectQ; an ObjectQ with the #QT#
		' suffix pair; and a variable indexed with ( ), with { }, or with { } then ( ). A cell
		' array is the last form. Columns 31 to 46 are one form, since no ||| stands between the
		' brace index ending at 39 and the parenthesis index starting at 40.
		Form1.NBNF(77) = 48
		Form1.BNF(77, 1) = "<<<VarQ>>>"
		Form1.BNF(77, 2) = "|||"
		Form1.BNF(77, 3) = "("
		Form1.BNF(77, 4) = "<<<ObjectQ>>>"
		Form1.BNF(77, 5) = ")"
		Form1.BNF(77, 6) = "|||"
		
		
		Form1.BNF(77, 7) = "<<<ObjectQ>>>"
		Form1.BNF(77, 8) = "{{{"
		Form1.BNF(77, 9) = "#QT#"
		Form1.BNF(77, 10) = ",,,"
		Form1.BNF(77, 11) = ".#QT#"
		Form1.BNF(77, 12) = "}}}"
		Form1.BNF(77, 13) = "|||"
		
		Form1.BNF(77, 14) = "<<<VarQ>>>"
		Form1.BNF(77, 15) = "("
		Form1.BNF(77, 16) = "{{{"
		Form1.BNF(77, 17) = "<<<ListQ>>>"
		Form1.BNF(77, 18) = ",,,"
		Form1.BNF(77, 19) = "<<<ListItemQ>>>"
		Form1.BNF(77, 20) = "}}}"
		Form1.BNF(77, 21) = ")"
		
		Form1.BNF(77, 22) = "|||"
		Form1.BNF(77, 23) = "<<<VarQ>>>"
		Form1.BNF(77, 24) = "{"
		Form1.BNF(77, 25) = "{{{"
		Form1.BNF(77, 26) = "<<<ListQ>>>"
		Form1.BNF(77, 27) = ",,,"
		Form1.BNF(77, 28) = "<<<ListItemQ>>>"
		Form1.BNF(77, 29) = "}}}"
		Form1.BNF(77, 30) = "}"
		
		Form1.BNF(77, 31) = "|||"
		Form1.BNF(77, 32) = "<<<VarQ>>>"
		Form1.BNF(77, 33) = "{"
		Form1.BNF(77, 34) = "{{{"
		Form1.BNF(77, 35) = "<<<ListQ>>>"
		Form1.BNF(77, 36) = ",,,"
		Form1.BNF(77, 37) = "<<<ListItemQ>>>"
		Form1.BNF(77, 38) = "}}}"
		Form1.BNF(77, 39) = "}"
		
		Form1.BNF(77, 40) = "("
		Form1.BNF(77, 41) = "{{{"
		Form1.BNF(77, 42) = "<<<ListQ>>>"
		Form1.BNF(77, 43) = ",,,"
		Form1.BNF(77, 44) = "<<<ListItemQ>>>"
		Form1.BNF(77, 45) = "}}}"
		Form1.BNF(77, 46) = ")"
		
		Form1.BNF(77, 47) = "|||"
		Form1.BNF(77, 48) = "<<<CellArrayQ>>>"
		
		'******************************************************************************************************
		Form1.BNF_head(78) = "<<<ObjectQ>>>"
		' Either ObjectSingleQ, a dot and a further object, or a leading dot and a further object:
		' 1 + 1 + 5 + 1 + 1 + 5 = 14. ObjectQ and ObjectSingleQ each name the other.
		Form1.NBNF(78) = 14
		Form1.BNF(78, 1) = "<<<ObjectSingleQ>>>"
		Form1.BNF(78, 2) = "."
		Form1.BNF(78, 3) = "{{{"
		Form1.BNF(78, 4) = "<<<ObjectQ>>>"
		Form1.BNF(78, 5) = ",,,"
		Form1.BNF(78, 6) = "<<<ObjectSingleQ>>>"
		Form1.BNF(78, 7) = "}}}"
		Form1.BNF(78, 8) = "|||"
		Form1.BNF(78, 9) = "."
		Form1.BNF(78, 10) = "{{{"
		Form1.BNF(78, 11) = "<<<ObjectQ>>>"
		Form1.BNF(78, 12) = ",,,"
		Form1.BNF(78, 13) = "<<<ObjectSingleQ>>>"
		Form1.BNF(78, 14) = "}}}"
		
		'******************************************************************************************************
		Form1.BNF_head(79) = "<<<VectorQ>>>"
		' Seven vector forms. They are: brackets around a list, list item, range or triplet (1 to
		' 11); a vector indexed by a range or triplet (13 to 20); a Vector_Operation_Q; a bare
		' range; a vector with the #QT# pair; and an empty [ ]. The first group has four members
		' and three ,,, and spans columns 2 to 10.
		Form1.NBNF(79) = 34
		Form1.BNF(79, 1) = "["
		Form1.BNF(79, 2) = "{{{"
		Form1.BNF(79, 3) = "<<<ListQ>>>"
		Form1.BNF(79, 4) = ",,,"
		Form1.BNF(79, 5) = "<<<ListItemQ>>>"
		
		Form1.BNF(79, 6) = ",,,"
		Form1.BNF(79, 7) = "<<<RangeQ>>>"
		
		Form1.BNF(79, 8) = ",,,"
		Form1.BNF(79, 9) = "<<<Triplet>>>"
		
		Form1.BNF(79, 10) = "}}}"
		Form1.BNF(79, 11) = "]"
		Form1.BNF(79, 12) = "|||"
		
		Form1.BNF(79, 13) = "<<<VectorQ>>>"
		Form1.BNF(79, 14) = "("
		Form1.BNF(79, 15) = "{{{"
		
		Form1.BNF(79, 16) = "<<<RangeQ>>>"
		Form1.BNF(79, 17) = ",,,"
		Form1.BNF(79, 18) = "<<<Triplet>>>"
		
		
		Form1.BNF(79, 19) = "}}}"
		Form1.BNF(79, 20) = ")"
		Form1.BNF(79, 21) = "|||"
		
		Form1.BNF(79, 22) = "<<<Vector_Operation_Q>>>"
		
		Form1.BNF(79, 23) = "|||"
		Form1.BNF(79, 24) = "<<<RangeQ>>>"
		
		Form1.BNF(79, 25) = "|||"
		Form1.BNF(79, 26) = "<<<VectorQ>>>"
		Form1.BNF(79, 27) = "{{{"
		Form1.BNF(79, 28) = "#QT#"
		Form1.BNF(79, 29) = ",,,"
		Form1.BNF(79, 30) = ".#QT#"
		Form1.BNF(79, 31) = "}}}"
		
		Form1.BNF(79, 32) = "|||"
		Form1.BNF(79, 33) = "["
		Form1.BNF(79, 34) = "]"
		
		
		'******************************************************************************************************
		Form1.BNF_head(80) = "<<<Vector_Operation_Q>>>"
		' Scalar times vector, vector times scalar, and vector divided by scalar. Each form is
		' three cells, and with two separators the total is 11.
		Form1.NBNF(80) = 11
		Form1.BNF(80, 1) = "<<<AtomQ>>>"
		Form1.BNF(80, 2) = "*"
		Form1.BNF(80, 3) = "<<<VectorQ>>>"
		Form1.BNF(80, 4) = "|||"
		Form1.BNF(80, 5) = "<<<VectorQ>>>"
		Form1.BNF(80, 6) = "*"
		Form1.BNF(80, 7) = "<<<AtomQ>>>"
		Form1.BNF(80, 8) = "|||"
		Form1.BNF(80, 9) = "<<<VectorQ>>>"
		Form1.BNF(80, 10) = "/"
		Form1.BNF(80, 11) = "<<<AtomQ>>>"
		
		'******************************************************************************************************
		Form1.BNF_head(81) = "<<<Triplet>>>"
		' Seven forms built from MExprQ, a single colon and a double colon: a:b:c, :b:c, a::b,
		' a:b:, ::b, :b: and a::. The forms take 5, 4, 3, 4, 2, 3 and 2 cells, 23 in all, and six
		' ||| bring the total to 29.
		Form1.NBNF(81) = 29
		Form1.BNF(81, 1) = "<<<MExprQ>>>"
		Form1.BNF(81, 2) = ":"
		Form1.BNF(81, 3) = "<<<MExprQ>>>"
		Form1.BNF(81, 4) = ":"
		Form1.BNF(81, 5) = "<<<MExprQ>>>"
		Form1.BNF(81, 6) = "|||"
		Form1.BNF(81, 7) = ":"
		Form1.BNF(81, 8) = "<<<MExprQ>>>"
		Form1.BNF(81, 9) = ":"
		Form1.BNF(81, 10) = "<<<MExprQ>>>"
		Form1.BNF(81, 11) = "|||"
		Form1.BNF(81, 12) = "<<<MExprQ>>>"
		Form1.BNF(81, 13) = "::"
		Form1.BNF(81, 14) = "<<<MExprQ>>>"
		Form1.BNF(81, 15) = "|||"
		Form1.BNF(81, 16) = "<<<MExprQ>>>"
		Form1.BNF(81, 17) = ":"
		Form1.BNF(81, 18) = "<<<MExprQ>>>"
		Form1.BNF(81, 19) = ":"
		Form1.BNF(81, 20) = "|||"
		Form1.BNF(81, 21) = "::"
		Form1.BNF(81, 22) = "<<<MExprQ>>>"
		Form1.BNF(81, 23) = "|||"
		Form1.BNF(81, 24) = ":"
		Form1.BNF(81, 25) = "<<<MExprQ>>>"
		Form1.BNF(81, 26) = ":"
		Form1.BNF(81, 27) = "|||"
		Form1.BNF(81, 28) = "<<<MExprQ>>>"
		Form1.BNF(81, 29) = "::"
		
		
		'******************************************************************************************************
		Form1.BNF_head(82) = "<<<List_Of_Vector_Q>>>"
		' A vector, the #QT#/.#QT# group, then this head again. The row has one form only, and
		' that form ends in the self reference.
		Form1.NBNF(82) = 7
		Form1.BNF(82, 1) = "<<<VectorQ>>>"
		Form1.BNF(82, 2) = "{{{"
		Form1.BNF(82, 3) = "#QT#"
		Form1.BNF(82, 4) = ",,,"
		Form1.BNF(82, 5) = ".#QT#"
		Form1.BNF(82, 6) = "}}}"
		Form1.BNF(82, 7) = "<<<List_Of_Vector_Q>>>"
		
		'******************************************************************************************************
		Form1.BNF_head(83) = "<<<List_Of_Range_Q>>>"
		' A range, a comma, then this head again. Like row 82, its single form ends in its own
		' head.
		Form1.NBNF(83) = 3
		Form1.BNF(83, 1) = "<<<RangeQ>>>"
		Form1.BNF(83, 2) = ","
		Form1.BNF(83, 3) = "<<<List_Of_Range_Q>>>"
		
		'******************************************************************************************************
		Form1.BNF_head(84) = "<<<CellArrayQ>>>"
		' Cell arrays in braces or in brackets around a list group, plus empty {} and [] written
		' as two single-character cells each: 7 + 1 + 7 + 1 + 2 + 1 + 2 = 21.
		Form1.NBNF(84) = 21
		Form1.BNF(84, 1) = "{"
		Form1.BNF(84, 2) = "{{{"
		Form1.BNF(84, 3) = "<<<ListQ>>>"
		Form1.BNF(84, 4) = ",,,"
		Form1.BNF(84, 5) = "<<<ListItemQ>>>"
		Form1.BNF(84, 6) = "}}}"
		Form1.BNF(84, 7) = "}"
		
		Form1.BNF(84, 8) = "|||"
		Form1.BNF(84, 9) = "["
		Form1.BNF(84, 10) = "{{{"
		Form1.BNF(84, 11) = "<<<ListQ>>>"
		Form1.BNF(84, 12) = ",,,"
		Form1.BNF(84, 13) = "<<<ListItemQ>>>"
		Form1.BNF(84, 14) = "}}}"
		Form1.BNF(84, 15) = "]"
		
		Form1.BNF(84, 16) = "|||"
		Form1.BNF(84, 17) = "["
		Form1.BNF(84, 18) = "]"
		
		Form1.BNF(84, 19) = "|||"
		Form1.BNF(84, 20) = "{"
		Form1.BNF(84, 21) = "}"
		'******************************************************************************************************
		Form1.BNF_head(85) = "<<<AtomQ>>>"
		' A variable, a number, true or false: four items and three separators give 7. Rows 69 and
		' 85 both list the literals true and false.
		Form1.NBNF(85) = 7
		Form1.BNF(85, 1) = "<<<VarQ>>>"
		Form1.BNF(85, 2) = "|||"
		Form1.BNF(85, 3) = "<<<NumberQ>>>"
		Form1.BNF(85, 4) = "|||"
		Form1.BNF(85, 5) = "true"
		Form1.BNF(85, 6) = "|||"
		Form1.BNF(85, 7) = "false"
		
		'******************************************************************************************************
		Form1.BNF_head(86) = "<<<NumberQ>>>"
		' IntegerQ, ReaLQ and RealExpQ, joined by two |||.
		Form1.NBNF(86) = 5
		Form1.BNF(86, 1) = "<<<IntegerQ>>>"
		Form1.BNF(86, 2) = "|||"
		Form1.BNF(86, 3) = "<<<ReaLQ>>>"
		Form1.BNF(86, 4) = "|||"
		Form1.BNF(86, 5) = "<<<RealExpQ>>>"
		'******************************************************************************************************
		Form1.BNF_head(87) = "<<<MulTermQ>>>"
		Form1.NBNF(87) = 7
		Form1.BNF(87, 1) = "<<<ExprQ>>>"
		Form1.BNF(87, 2) = "{{{"
		Form1.BNF(87, 3) = "*"
		Form1.BNF(87, 4) = ",,,"
		Form1.BNF(87, 5) = ".*"
		Form1.BNF(87, 6) = "}}}"
		Form1.BNF(87, 7) = "<<<ExprQ>>>"
		
		'******************************************************************************************************
		Form1.BNF_head(88) = "<<<DivTermQ>>>"
		Form1.NBNF(88) = 7
		Form1.BNF(88, 1) = "<<<ExprQ>>>"
		Form1.BNF(88, 2) = "{{{"
		Form1.BNF(88, 3) = "/"
		Form1.BNF(88, 4) = ",,,"
		Form1.BNF(88, 5) = "./"
		Form1.BNF(88, 6) = "}}}"
		Form1.BNF(88, 7) = "<<<ExprQ>>>"
		
		'******************************************************************************************************
		Form1.BNF_head(89) = "<<<ParenTermQ>>>"
		Form1.NBNF(89) = 3
		Form1.BNF(89, 1) = "("
		Form1.BNF(89, 2) = "<<<ExprQ>>>"
		Form1.BNF(89, 3) = ")"
		'******************************************************************************************************
		
		Form1.BNF_head(90) = "<<<SqrtTermQ>>>"
		' Three spellings are listed: sqrt(ExprQ), a parenthesised MExprQ raised to one half, and
		' an MtermQ raised to one half. Each exponent group lists 0.5, .5 and the five cells ( 1 /
		' 2 ) with two ,,, and two braces, 11 cells. The power forms are therefore 3 + 5 + 11 = 19
		' and 1 + 5 + 11 = 17 cells, and 4 + 1 + 19 + 1 + 17 = 42.
		Form1.NBNF(90) = 42
		Form1.BNF(90, 1) = "sqrt"
		Form1.BNF(90, 2) = "("
		Form1.BNF(90, 3) = "<<<ExprQ>>>"
		Form1.BNF(90, 4) = ")"
		Form1.BNF(90, 5) = "|||"
		Form1.BNF(90, 6) = "("
		Form1.BNF(90, 7) = "<<<MExprQ>>>"
		Form1.BNF(90, 8) = ")"
		Form1.BNF(90, 9) = "{{{"
		Form1.BNF(90, 10) = "^"
		Form1.BNF(90, 11) = ",,,"
		Form1.BNF(90, 12) = ".^"
		Form1.BNF(90, 13) = "}}}"
		Form1.BNF(90, 14) = "{{{"
		Form1.BNF(90, 15) = "0.5"
		Form1.BNF(90, 16) = ",,,"
		Form1.BNF(90, 17) = ".5"
		Form1.BNF(90, 18) = ",,,"
		Form1.BNF(90, 19) = "("
		Form1.BNF(90, 20) = "1"
		Form1.BNF(90, 21) = "/"
		Form1.BNF(90, 22) = "2"
		Form1.BNF(90, 23) = ")"
		Form1.BNF(90, 24) = "}}}"
		Form1.BNF(90, 25) = "|||"
		Form1.BNF(90, 26) = "<<<MtermQ>>>"
		Form1.BNF(90, 27) = "{{{"
		Form1.BNF(90, 28) = "^"
		Form1.BNF(90, 29) = ",,,"
		Form1.BNF(90, 30) = ".^"
		Form1.BNF(90, 31) = "}}}"
		Form1.BNF(90, 32) = "{{{"
		Form1.BNF(90, 33) = "0.5"
		Form1.BNF(90, 34) = ",,,"
		Form1.BNF(90, 35) = ".5"
		Form1.BNF(90, 36) = ",,,"
		Form1.BNF(90, 37) = "("
		Form1.BNF(90, 38) = "1"
		Form1.BNF(90, 39) = "/"
		Form1.BNF(90, 40) = "2"
		Form1.BNF(90, 41) = ")"
		Form1.BNF(90, 42) = "}}}"
		'******************************************************************************************************
		Form1.BNF_head(91) = "<<<AbsTermQ>>>"
		' abs with an ExprQ in parentheses, 4 columns and no alternatives.
		Form1.NBNF(91) = 4
		Form1.BNF(91, 1) = "abs"
		Form1.BNF(91, 2) = "("
		Form1.BNF(91, 3) = "<<<ExprQ>>>"
		Form1.BNF(91, 4) = ")"
		'******************************************************************************************************
		Form1.BNF_head(92) = "<<<ExpnTermQ>>>"
		' Rows 87, 88 and 92 share one shape: ExprQ, a two-member operator group, ExprQ, so 1 + 5
		' + 1 = 7. They differ only in their operators: * and .*, / and ./, ^ and .^.
		Form1.NBNF(92) = 7
		Form1.BNF(92, 1) = "<<<ExprQ>>>"
		Form1.BNF(92, 2) = "{{{"
		Form1.BNF(92, 3) = "^"
		Form1.BNF(92, 4) = ",,,"
		Form1.BNF(92, 5) = ".^"
		Form1.BNF(92, 6) = "}}}"
		Form1.BNF(92, 7) = "<<<ExprQ>>>"
		'******************************************************************************************************
		Form1.BNF_head(93) = "<<<SpecialForm1>>>"
		Form1.NBNF(93) = 1
		Form1.BNF(93, 1) = "<<<Not_Yet>>>"
		'******************************************************************************************************
		Form1.BNF_head(94) = "<<<SpecialForm2>>>"
		Form1.NBNF(94) = 1
		Form1.BNF(94, 1) = "<<<Not_Yet>>>"
		'******************************************************************************************************
		Form1.BNF_head(95) = "<<<ModExprQ>>>"
		Form1.NBNF(95) = 1
		Form1.BNF(95, 1) = "<<<Not_Yet>>>"
		'******************************************************************************************************
		Form1.BNF_head(96) = "<<<NCL>> >"
		Form1.NBNF(96) = 1
		Form1.BNF(96, 1) = "<<<not_yet>>>"
		'******************************************************************************************************
		Form1.BNF_head(97) = "<<<AAA>>>"
		' A ListItemQ in parentheses, three cells. The head name is used exactly as written.
		Form1.NBNF(97) = 3
		Form1.BNF(97, 1) = "("
		Form1.BNF(97, 2) = "<<<ListItemQ>>>"
		Form1.BNF(97, 3) = ")"
		'******************************************************************************************************
		Form1.BNF_head(98) = "<<<EndDo_StmtQ1>>>"
		Form1.NBNF(98) = 1
		Form1.BNF(98, 1) = "<<<Not_Yet>>>"
		'******************************************************************************************************
		Form1.BNF_head(99) = "<<<Class_StmtQ>>>"
		Form1.NBNF(99) = 1
		Form1.BNF(99, 1) = "<<<Not_Yet>>>"
		'******************************************************************************************************
		Form1.BNF_head(100) = "<<<NameSpace_StmtQ>>>"
		Form1.NBNF(100) = 1
		Form1.BNF(100, 1) = "<<<Not_Yet>>>"
		'******************************************************************************************************
		Form1.BNF_head(101) = "<<<struct_Decl>>>"
		Form1.NBNF(101) = 1
		Form1.BNF(101, 1) = "<<<Not_Yet>>>"
		'******************************************************************************************************
		Form1.BNF_head(102) = "<<<NCL>>>"
		Form1.NBNF(102) = 1
		Form1.BNF(102, 1) = "<<<Not_Yet>>>"
		
		' Matches the single index written below: Type2StrgA(1) and Type2StrgB(1) are set as a
		' pair. Adding another pair means writing both arrays at index 2 and setting this to 2.
		Form1.NType2 = 1
		
		Form1.Type2StrgA(1) = "<<<A>>>"
		Form1.Type2StrgB(1) = "<<<End_A>>>"
		
		' Set to 6 to match the six rows written below, each filling columns 1 to 5. Type3Strg
		' must therefore take at least 6 rows and 5 columns.
		Form1.NType3 = 6
		
		' Column 1 of each row holds a head from row 61's group. Columns 2 to 5 are written in
		' every row, so all six rows have the same five columns set.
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
		
		' The sixth and last row. Its head is also the last member of row 61's group, so the two
		' lists run in the same order from CommentQ through HeaderQ.
		Form1.Type3Strg(6, 1) = "<<<HeaderQ>>>"
		Form1.Type3Strg(6, 2) = ""
		Form1.Type3Strg(6, 3) = ""
		Form1.Type3Strg(6, 4) = ""
		Form1.Type3Strg(6, 5) = ""
	End Sub
End Module
