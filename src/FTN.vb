' Fills the grammar tables that the Imports of OC.Form1 makes reachable with a rule set for
' Fortran source statements. For each rule i, BNF_head(i) holds its name in <<<...>>> form,
' NBNF(i) holds its item count, and BNF(i, 1) to BNF(i, NBNF(i)) hold its items in order. An item
' is a literal word or symbol, a <<<name>>> reference, or one of the marker strings {{{ ,,, }}}
' ||| [[[ ]]]. After the 149 rules, the same sub fills the block tables: Type2StrgA and Type2StrgB
' pair block-opening rule names with their closing names, and Type3Strg lists block kinds with
' related rule names. The sub only assigns constants and reads nothing, so calling it twice
' rewrites the same slots with the same values.
Option Strict Off
Option Explicit On
Imports OC.Form1
Module FTN
    ''' <summary>
    ''' Every slot is written by a constant index, starting at 1, so row 0 and column 0 of these
    ''' arrays are never touched. The arrays must already exist with room for BNF(149, 108), 149
    ''' entries in BNF_head and NBNF, 5 in each Type2 array and Type3Strg(7, 5). If any is smaller,
    ''' the first out-of-range assignment throws and no slot after it is set. The largest column
    ''' count is 108, used by rule 21.
    ''' </summary>
    Sub FTN_BNF_BLK()
        ' This count must equal the highest rule index written below. A new rule is appended as
        ' index 150 with its own BNF_head, NBNF and BNF entries, and this value must then be
        ' raised to match.
        N_BNF_Item = 149
        ' The root rule is a single {{{ ... }}} group whose choices are split by ",,," and name
        ' the five program-unit openers. Worked count: 2 brackets + 5 choices + 4 separators = 11,
        ' which is the value NBNF(1) must hold. Each NBNF entry below follows the same rule: it
        ' equals the last column written for that row.
        BNF_head(1) = "<<<TitleQ>>>"
        NBNF(1) = 11
        BNF(1, 1) = "{{{"
        BNF(1, 2) = "<<<Program_StmtQ>>>"
        BNF(1, 3) = ",,,"
        BNF(1, 4) = "<<<Subroutine_StmtQ>>>"
        BNF(1, 5) = ",,,"
        BNF(1, 6) = "<<<Module_StmtQ>>>"
        BNF(1, 7) = ",,,"
        BNF(1, 8) = "<<<Function_StmtQ>>>"
        BNF(1, 9) = ",,,"
        BNF(1, 10) = "<<<Block_Data_StmtQ>>>"
        BNF(1, 11) = "}}}"

        ' The shape "keyword, then <<<Anything>>>" recurs in many rules below, for example
        ' subroutine, implicit, parameter, entry, common and save. Only the literal word differs
        ' between them.
        BNF_head(2) = "<<<Program_StmtQ>>>"
        NBNF(2) = 2
        BNF(2, 1) = "program"
        BNF(2, 2) = "<<<Anything>>>"

        BNF_head(3) = "<<<Subroutine_StmtQ>>>"
        NBNF(3) = 2
        BNF(3, 1) = "subroutine"
        BNF(3, 2) = "<<<Anything>>>"

        BNF_head(4) = "<<<Module_StmtQ>>>"
        NBNF(4) = 2
        BNF(4, 1) = "Module"
        BNF(4, 2) = "<<<Anything>>>"

        ' This rule has five alternatives, separated by "|||" at items 3, 21, 47 and 72. Their
        ' lengths are 2, 17, 25, 24 and 9 items, which gives 77 + 4 separators = 81. A line such
        ' as "integer function f(x)" fits the second shape, "real*8 function g" fits the third,
        ' "integer(4) function f(x)" fits the fourth and "double precision function h" fits the
        ' fifth.
        BNF_head(5) = "<<<Function_StmtQ>>>"
        NBNF(5) = 81
        BNF(5, 1) = "function"
        BNF(5, 2) = "<<<Anything>>>"
        BNF(5, 3) = "|||"
        BNF(5, 4) = "{{{"
        ' This group of seven type words is copied in the second, third and fourth alternatives,
        ' so a new type keyword has to be added to all three copies and NBNF(5) raised by two for
        ' each.
        BNF(5, 5) = "byte"
        BNF(5, 6) = ",,,"
        BNF(5, 7) = "integer"
        BNF(5, 8) = ",,,"
        BNF(5, 9) = "real"
        BNF(5, 10) = ",,,"
        BNF(5, 11) = "realtype"
        BNF(5, 12) = ",,,"
        BNF(5, 13) = "complex"
        BNF(5, 14) = ",,,"
        BNF(5, 15) = "character"
        BNF(5, 16) = ",,,"
        BNF(5, 17) = "logical"
        BNF(5, 18) = "}}}"
        BNF(5, 19) = "function"
        BNF(5, 20) = "<<<Anything>>>"
        BNF(5, 21) = "|||"
        BNF(5, 22) = "{{{"
        BNF(5, 23) = "byte"
        BNF(5, 24) = ",,,"
        BNF(5, 25) = "integer"
        BNF(5, 26) = ",,,"
        BNF(5, 27) = "real"
        BNF(5, 28) = ",,,"
        BNF(5, 29) = "realtype"
        BNF(5, 30) = ",,,"
        BNF(5, 31) = "complex"
        BNF(5, 32) = ",,,"
        BNF(5, 33) = "character"
        BNF(5, 34) = ",,,"
        BNF(5, 35) = "logical"
        BNF(5, 36) = "}}}"
        ' Inside the group that follows, the choice "(", "*", ")" is three separate items making
        ' up one choice, so "character*(*) function s" is laid out the same way as "real*8
        ' function g".
        BNF(5, 37) = "*"
        BNF(5, 38) = "{{{"
        BNF(5, 39) = "<<<Any_One>>>"
        BNF(5, 40) = ",,,"
        BNF(5, 41) = "("
        BNF(5, 42) = "*"
        BNF(5, 43) = ")"
        BNF(5, 44) = "}}}"
        BNF(5, 45) = "function"
        BNF(5, 46) = "<<<Anything>>>"
        BNF(5, 47) = "|||"
        BNF(5, 48) = "{{{"
        BNF(5, 49) = "byte"
        BNF(5, 50) = ",,,"
        BNF(5, 51) = "integer"
        BNF(5, 52) = ",,,"
        BNF(5, 53) = "real"
        BNF(5, 54) = ",,,"
        BNF(5, 55) = "realtype"
        BNF(5, 56) = ",,,"
        BNF(5, 57) = "complex"
        BNF(5, 58) = ",,,"
        BNF(5, 59) = "character"
        BNF(5, 60) = ",,,"
        BNF(5, 61) = "logical"
        BNF(5, 62) = "}}}"
        BNF(5, 63) = "("
        BNF(5, 64) = "{{{"
        BNF(5, 65) = "<<<ListQ>>>"
        BNF(5, 66) = ",,,"
        BNF(5, 67) = "<<<ListItemQ>>>"
        BNF(5, 68) = "}}}"
        BNF(5, 69) = ")"
        BNF(5, 70) = "function"
        BNF(5, 71) = "<<<Anything>>>"
        BNF(5, 72) = "|||"
        BNF(5, 73) = "{{{"
        ' Each choice here is two items, "double precision" and "double complex", because ",,,"
        ' divides the group into choices and any number of items may sit between two separators.
        BNF(5, 74) = "double"
        BNF(5, 75) = "precision"
        BNF(5, 76) = ",,,"
        BNF(5, 77) = "double"
        BNF(5, 78) = "complex"
        BNF(5, 79) = "}}}"
        BNF(5, 80) = "function"
        BNF(5, 81) = "<<<Anything>>>"

        ' The two words are stored as separate literal items, in the same way as "end" and "type"
        ' are in the closing rules further down.
        BNF_head(6) = "<<<Block_Data_StmtQ>>>"
        NBNF(6) = 3
        BNF(6, 1) = "block"
        BNF(6, 2) = "data"
        BNF(6, 3) = "<<<Anything>>>"

        BNF_head(7) = "<<<Class_StmtQ>>>"
        NBNF(7) = 1
        BNF(7, 1) = "<<<not_yet>>>"

        BNF_head(8) = "<<<struct_Decl>>>"
        NBNF(8) = 1
        BNF(8, 1) = "<<<not_yet>>>"

        BNF_head(9) = "<<<Prototypes>>>"
        NBNF(9) = 1
        BNF(9, 1) = "<<<not_yet>>>"

        BNF_head(10) = "<<<NameSpace_StmtQ>>>"
        NBNF(10) = 1
        BNF(10, 1) = "<<<not_yet>>>"

        ' The two alternatives share three names, because parameter_StmtQ, format_StmtQ and
        ' entry_StmtQ appear under both implicit_part_StmtQ and declaration_construct.
        BNF_head(11) = "<<<HeaderQ>>>"
        NBNF(11) = 3
        BNF(11, 1) = "<<<implicit_part_StmtQ>>>"
        BNF(11, 2) = "|||"
        BNF(11, 3) = "<<<declaration_construct>>>"

        BNF_head(12) = "<<<implicit_part_StmtQ>>>"
        NBNF(12) = 7
        BNF(12, 1) = "<<<implicit_StmtQ>>>"
        BNF(12, 2) = "|||"
        BNF(12, 3) = "<<<parameter_StmtQ>>>"
        BNF(12, 4) = "|||"
        BNF(12, 5) = "<<<format_StmtQ>>>"
        BNF(12, 6) = "|||"
        BNF(12, 7) = "<<<entry_StmtQ>>>"

        ' There are six alternatives, so 6 names + 5 separators = 11 items.
        BNF_head(13) = "<<<declaration_construct>>>"
        NBNF(13) = 11
        BNF(13, 1) = "<<<Type_Decl>>>"
        BNF(13, 2) = "|||"
        BNF(13, 3) = "<<<Specification_StmtQ>>>"
        BNF(13, 4) = "|||"
        BNF(13, 5) = "<<<parameter_StmtQ>>>"
        BNF(13, 6) = "|||"
        BNF(13, 7) = "<<<format_StmtQ>>>"
        BNF(13, 8) = "|||"
        BNF(13, 9) = "<<<entry_StmtQ>>>"
        BNF(13, 10) = "|||"
        BNF(13, 11) = "<<<CommentQ>>>"

        BNF_head(14) = "<<<implicit_StmtQ>>>"
        NBNF(14) = 2
        BNF(14, 1) = "implicit"
        BNF(14, 2) = "<<<Anything>>>"

        BNF_head(15) = "<<<parameter_StmtQ>>>"
        NBNF(15) = 2
        BNF(15, 1) = "parameter"
        BNF(15, 2) = "<<<Anything>>>"

        ' Here the label is a required first item, not wrapped in [[[ ]]] as it is in rules such
        ' as read_StmtQ. A line like "100 format(i5)" has this shape.
        BNF_head(16) = "<<<format_StmtQ>>>"
        NBNF(16) = 5
        BNF(16, 1) = "<<<label>>>"
        BNF(16, 2) = "format"
        BNF(16, 3) = "("
        BNF(16, 4) = "<<<Anything>>>"
        BNF(16, 5) = ")"

        BNF_head(17) = "<<<entry_StmtQ>>>"
        NBNF(17) = 2
        BNF(17, 1) = "entry"
        BNF(17, 2) = "<<<Anything>>>"

        BNF_head(18) = "<<<Type_Decl>>>"
        NBNF(18) = 3
        BNF(18, 1) = "<<<Attribute_Oriented_Decl>>>"
        BNF(18, 2) = "|||"
        BNF(18, 3) = "<<<Entity_Oriented_Decl>>>"

        ' There are fourteen alternatives, one per specification keyword rule, so 14 + 13
        ' separators = 27 items. data_StmtQ is also listed under ExeQ in rule 52.
        BNF_head(19) = "<<<Specification_StmtQ>>>"
        NBNF(19) = 27
        BNF(19, 1) = "<<<access_StmtQ>>>"
        BNF(19, 2) = "|||"
        BNF(19, 3) = "<<<allocatable_StmtQ>>>"
        BNF(19, 4) = "|||"
        BNF(19, 5) = "<<<common_StmtQ>>>"
        BNF(19, 6) = "|||"
        BNF(19, 7) = "<<<data_StmtQ>>>"
        BNF(19, 8) = "|||"
        BNF(19, 9) = "<<<dimension_StmtQ>>>"
        BNF(19, 10) = "|||"
        BNF(19, 11) = "<<<equivalence_StmtQ>>>"
        BNF(19, 12) = "|||"
        BNF(19, 13) = "<<<external_StmtQ>>>"
        BNF(19, 14) = "|||"
        BNF(19, 15) = "<<<intent_StmtQ>>>"
        BNF(19, 16) = "|||"
        BNF(19, 17) = "<<<intrinsic_StmtQ>>>"
        BNF(19, 18) = "|||"
        BNF(19, 19) = "<<<namelist_StmtQ>>>"
        BNF(19, 20) = "|||"
        BNF(19, 21) = "<<<optional_StmtQ>>>"
        BNF(19, 22) = "|||"
        BNF(19, 23) = "<<<pointer_StmtQ>>>"
        BNF(19, 24) = "|||"
        BNF(19, 25) = "<<<save_StmtQ>>>"
        BNF(19, 26) = "|||"
        BNF(19, 27) = "<<<target_StmtQ>>>"

        BNF_head(20) = "<<<CommentQ>>>"
        NBNF(20) = 1
        BNF(20, 1) = "<<<CommentStrg>>>"

        ' This rule has six alternatives, split by "|||" at items 21, 44, 92, 101 and 107.
        ' "character" is not among the type words of the first three groups. Character
        ' declarations are reached only through the last alternative, character_Stmt (rule 38).
        BNF_head(21) = "<<<Attribute_Oriented_Decl>>>"
        NBNF(21) = 108
        ' The first alternative is a type word followed by a list, as in "integer i, j". Because
        ' "dimension" is one of the choices, "dimension a(10)" is laid out the same way.
        BNF(21, 1) = "{{{"
        BNF(21, 2) = "byte"
        BNF(21, 3) = ",,,"
        BNF(21, 4) = "integer"
        BNF(21, 5) = ",,,"
        BNF(21, 6) = "real"
        BNF(21, 7) = ",,,"
        BNF(21, 8) = "realtype"
        BNF(21, 9) = ",,,"
        BNF(21, 10) = "complex"
        BNF(21, 11) = ",,,"
        BNF(21, 12) = "logical"
        BNF(21, 13) = ",,,"
        BNF(21, 14) = "dimension"
        BNF(21, 15) = "}}}"
        BNF(21, 16) = "{{{"
        BNF(21, 17) = "<<<ListQ>>>"
        BNF(21, 18) = ",,,"
        BNF(21, 19) = "<<<ListItemQ>>>"
        BNF(21, 20) = "}}}"

        BNF(21, 21) = "|||"
        BNF(21, 22) = "{{{"
        BNF(21, 23) = "byte"
        BNF(21, 24) = ",,,"
        BNF(21, 25) = "integer"
        BNF(21, 26) = ",,,"
        BNF(21, 27) = "real"
        BNF(21, 28) = ",,,"
        BNF(21, 29) = "realtype"
        BNF(21, 30) = ",,,"
        BNF(21, 31) = "complex"
        BNF(21, 32) = ",,,"
        BNF(21, 33) = "logical"
        BNF(21, 34) = ",,,"
        BNF(21, 35) = "dimension"
        BNF(21, 36) = "}}}"
        ' The second alternative puts "*" and one <<<Any_One>>> item before the list, as in
        ' "real*8 x, y".
        BNF(21, 37) = "*"
        BNF(21, 38) = "<<<Any_One>>>"
        BNF(21, 39) = "{{{"
        BNF(21, 40) = "<<<ListQ>>>"
        BNF(21, 41) = ",,,"
        BNF(21, 42) = "<<<ListItemQ>>>"
        BNF(21, 43) = "}}}"

        BNF(21, 44) = "|||"
        BNF(21, 45) = "{{{"
        BNF(21, 46) = "byte"
        BNF(21, 47) = ",,,"
        BNF(21, 48) = "integer"
        BNF(21, 49) = ",,,"
        BNF(21, 50) = "real"
        BNF(21, 51) = ",,,"
        BNF(21, 52) = "realtype"
        BNF(21, 53) = ",,,"
        BNF(21, 54) = "complex"
        BNF(21, 55) = ",,,"
        BNF(21, 56) = "logical"
        BNF(21, 57) = ",,,"
        BNF(21, 58) = "dimension"
        BNF(21, 59) = "}}}"
        ' In the third alternative the parenthesized choice "kind", "=", <<<Any_One>>> is three
        ' items making up one choice, as in "integer(kind=4) :: n". The "::" and the
        ' slash-delimited list after the name list are each wrapped in [[[ ]]], so "integer(4) n"
        ' and "integer(4) n /5/" have the same layout.
        BNF(21, 60) = "("
        BNF(21, 61) = "{{{"
        BNF(21, 62) = "<<<Any_One>>>"
        BNF(21, 63) = ",,,"
        BNF(21, 64) = "kind"
        BNF(21, 65) = "="
        BNF(21, 66) = "<<<Any_One>>>"
        BNF(21, 67) = ",,,"
        BNF(21, 68) = "len"
        BNF(21, 69) = "="
        BNF(21, 70) = "<<<Any_One>>>"
        BNF(21, 71) = ",,,"
        BNF(21, 72) = "<<<assignment_StmtQ>>>"
        BNF(21, 73) = "}}}"
        BNF(21, 74) = ")"
        BNF(21, 75) = "[[["
        BNF(21, 76) = "::"
        BNF(21, 77) = "]]]"
        BNF(21, 78) = "{{{"
        BNF(21, 79) = "<<<ListQ>>>"
        BNF(21, 80) = ",,,"
        BNF(21, 81) = "<<<ListItemQ>>>"
        BNF(21, 82) = "}}}"
        BNF(21, 83) = "[[["
        BNF(21, 84) = "/"
        BNF(21, 85) = "{{{"
        BNF(21, 86) = "<<<ListQ>>>"
        BNF(21, 87) = ",,,"
        BNF(21, 88) = "<<<ListItemQ>>>"
        BNF(21, 89) = "}}}"
        BNF(21, 90) = "/"
        BNF(21, 91) = "]]]"
        BNF(21, 92) = "|||"
        ' The fourth alternative gives double precision and double complex their own two-word
        ' choices followed by <<<Anything>>>, unlike the single type words above.
        BNF(21, 93) = "{{{"
        BNF(21, 94) = "double"
        BNF(21, 95) = "precision"
        BNF(21, 96) = ",,,"
        BNF(21, 97) = "double"
        BNF(21, 98) = "complex"
        BNF(21, 99) = "}}}"
        BNF(21, 100) = "<<<Anything>>>"
        BNF(21, 101) = "|||"
        ' The fifth alternative covers derived-type declarations such as "type(point) p", with the
        ' type name taken as <<<VarQ>>>.
        BNF(21, 102) = "type"
        BNF(21, 103) = "("
        BNF(21, 104) = "<<<VarQ>>>"
        BNF(21, 105) = ")"
        BNF(21, 106) = "<<<Anything>>>"
        BNF(21, 107) = "|||"
        BNF(21, 108) = "<<<character_Stmt>>>"

        ' This rule gives the "attributes :: names" layout. For example "integer, dimension(3) ::
        ' v" puts "integer, dimension(3)" before the "::" item and "v" after it.
        BNF_head(22) = "<<<Entity_Oriented_Decl>>>"
        NBNF(22) = 11
        BNF(22, 1) = "{{{"
        BNF(22, 2) = "<<<ListQ>>>"
        BNF(22, 3) = ",,,"
        BNF(22, 4) = "<<<ListXItemQ>>>"
        BNF(22, 5) = "}}}"
        BNF(22, 6) = "::"
        BNF(22, 7) = "{{{"
        BNF(22, 8) = "<<<ListQ>>>"
        BNF(22, 9) = ",,,"
        BNF(22, 10) = "<<<ListItemQ>>>"
        BNF(22, 11) = "}}}"

        ' The group allows either access word before <<<Anything>>>, so "private" and "public x,
        ' y" share this rule.
        BNF_head(23) = "<<<access_StmtQ>>>"
        NBNF(23) = 6
        BNF(23, 1) = "{{{"
        BNF(23, 2) = "private"
        BNF(23, 3) = ",,,"
        BNF(23, 4) = "public"
        BNF(23, 5) = "}}}"
        BNF(23, 6) = "<<<Anything>>>"

        BNF_head(24) = "<<<allocatable_StmtQ>>>"
        NBNF(24) = 2
        BNF(24, 1) = "allocatable"
        BNF(24, 2) = "<<<Anything>>>"

        BNF_head(25) = "<<<common_StmtQ>>>"
        NBNF(25) = 2
        BNF(25, 1) = "common"
        BNF(25, 2) = "<<<Anything>>>"

        BNF_head(26) = "<<<data_StmtQ>>>"
        NBNF(26) = 2
        BNF(26, 1) = "data"
        BNF(26, 2) = "<<<Anything>>>"

        BNF_head(27) = "<<<dimension_StmtQ>>>"
        NBNF(27) = 2
        BNF(27, 1) = "dimension"
        BNF(27, 2) = "<<<Anything>>>"

        BNF_head(28) = "<<<equivalence_StmtQ>>>"
        NBNF(28) = 2
        BNF(28, 1) = "equivalence"
        BNF(28, 2) = "<<<Anything>>>"

        BNF_head(29) = "<<<external_StmtQ>>>"
        NBNF(29) = 2
        BNF(29, 1) = "external"
        BNF(29, 2) = "<<<Anything>>>"

        ' Only the keyword and the opening parenthesis are literal items here. Everything after
        ' them falls to the single <<<Anything>>> item.
        BNF_head(30) = "<<<intent_StmtQ>>>"
        NBNF(30) = 3
        BNF(30, 1) = "intent"
        BNF(30, 2) = "("
        BNF(30, 3) = "<<<Anything>>>"

        BNF_head(31) = "<<<intrinsic_StmtQ>>>"
        NBNF(31) = 2
        BNF(31, 1) = "intrinsic"
        BNF(31, 2) = "<<<Anything>>>"

        BNF_head(32) = "<<<namelist_StmtQ>>>"
        NBNF(32) = 2
        BNF(32, 1) = "namelist"
        BNF(32, 2) = "<<<Anything>>>"

        BNF_head(33) = "<<<optional_StmtQ>>>"
        NBNF(33) = 2
        BNF(33, 1) = "optional"
        BNF(33, 2) = "<<<Anything>>>"

        BNF_head(34) = "<<<pointer_StmtQ>>>"
        NBNF(34) = 2
        BNF(34, 1) = "pointer"
        BNF(34, 2) = "<<<Anything>>>"

        BNF_head(35) = "<<<save_StmtQ>>>"
        NBNF(35) = 2
        BNF(35, 1) = "save"
        BNF(35, 2) = "<<<Anything>>>"

        BNF_head(36) = "<<<target_StmtQ>>>"
        NBNF(36) = 2
        BNF(36, 1) = "target"
        BNF(36, 2) = "<<<Anything>>>"

        ' The marker strings "&&&" and "~~~" appear in this rule and nowhere else in the table.
        BNF_head(37) = "<<<ListXItemQ>>>"
        NBNF(37) = 4
        BNF(37, 1) = "<<<ListItemQ>>>"
        BNF(37, 2) = "&&&"
        BNF(37, 3) = "~~~"
        BNF(37, 4) = "type"

        ' This rule has five alternatives, split by "|||" at items 18, 46, 72 and 79. Their
        ' lengths are 17, 27, 25, 6 and 21 items, which gives 96 + 4 = 100.
        BNF_head(38) = "<<<character_Stmt>>>"
        NBNF(38) = 100
        ' In the first alternative, "len" and "=" sit inside [[[ ]]], so "character(len=20) name"
        ' and "character(20) name" have the same layout. The length is either <<<AtomQ>>> or "*".
        BNF(38, 1) = "character"
        BNF(38, 2) = "("
        BNF(38, 3) = "[[["
        BNF(38, 4) = "len"
        BNF(38, 5) = "="
        BNF(38, 6) = "]]]"
        BNF(38, 7) = "{{{"
        BNF(38, 8) = "<<<AtomQ>>>"
        BNF(38, 9) = ",,,"
        BNF(38, 10) = "*"
        BNF(38, 11) = "}}}"
        BNF(38, 12) = ")"
        BNF(38, 13) = "{{{"
        BNF(38, 14) = "<<<ListQ>>>"
        BNF(38, 15) = ",,,"
        BNF(38, 16) = "<<<ListItemQ>>>"
        BNF(38, 17) = "}}}"

        BNF(38, 18) = "|||"
        ' The second alternative takes both a length and a kind, in that order, each with its own
        ' bracketed "len =" or "kind =" prefix, as in "character(len=10, kind=1) s".
        BNF(38, 19) = "character"
        BNF(38, 20) = "("
        BNF(38, 21) = "[[["
        BNF(38, 22) = "len"
        BNF(38, 23) = "="
        BNF(38, 24) = "]]]"
        BNF(38, 25) = "{{{"
        BNF(38, 26) = "<<<AtomQ>>>"
        BNF(38, 27) = ",,,"
        BNF(38, 28) = "*"
        BNF(38, 29) = "}}}"
        BNF(38, 30) = ","
        BNF(38, 31) = "[[["
        BNF(38, 32) = "kind"
        BNF(38, 33) = "="
        BNF(38, 34) = "]]]"
        BNF(38, 35) = "{{{"
        BNF(38, 36) = "<<<AtomQ>>>"
        BNF(38, 37) = ",,,"
        BNF(38, 38) = "*"
        BNF(38, 39) = "}}}"
        BNF(38, 40) = ")"
        BNF(38, 41) = "{{{"
        BNF(38, 42) = "<<<ListQ>>>"
        BNF(38, 43) = ",,,"
        BNF(38, 44) = "<<<ListItemQ>>>"
        BNF(38, 45) = "}}}"

        BNF(38, 46) = "|||"
        ' The third alternative names kind first and makes the ", len = ..." part bracketed, as in
        ' "character(kind=1, len=10) s" or "character(kind=1) s".
        BNF(38, 47) = "character"
        BNF(38, 48) = "("
        BNF(38, 49) = "kind"
        BNF(38, 50) = "="
        BNF(38, 51) = "{{{"
        BNF(38, 52) = "<<<AtomQ>>>"
        BNF(38, 53) = ",,,"
        BNF(38, 54) = "*"
        BNF(38, 55) = "}}}"
        BNF(38, 56) = "[[["
        BNF(38, 57) = ","
        BNF(38, 58) = "len"
        BNF(38, 59) = "="
        BNF(38, 60) = "{{{"
        BNF(38, 61) = "<<<AtomQ>>>"
        BNF(38, 62) = ",,,"
        BNF(38, 63) = "*"
        BNF(38, 64) = "}}}"
        BNF(38, 65) = "]]]"
        BNF(38, 66) = ")"
        BNF(38, 67) = "{{{"
        BNF(38, 68) = "<<<ListQ>>>"
        BNF(38, 69) = ",,,"
        BNF(38, 70) = "<<<ListItemQ>>>"
        BNF(38, 71) = "}}}"

        BNF(38, 72) = "|||"
        ' The fourth alternative covers per-name lengths, as in "character a*10, b*20", by passing
        ' everything after the keyword to SpecialListQ (rule 39).
        BNF(38, 73) = "character"
        BNF(38, 74) = "{{{"
        BNF(38, 75) = "<<<SpecialListQ>>>"
        BNF(38, 76) = ",,,"
        BNF(38, 77) = "<<<SpecialListItemQ>>>"
        BNF(38, 78) = "}}}"

        BNF(38, 79) = "|||"
        ' The fifth alternative is the starred form, with three choices after "*": a single item,
        ' a parenthesized <<<VarQ>>>, or "(*)". This covers "character*8 a", "character*(n) s" and
        ' "character*(*) s". The bracketed comma also allows "character*8, a".
        BNF(38, 80) = "character"
        BNF(38, 81) = "*"
        BNF(38, 82) = "{{{"
        BNF(38, 83) = "<<<Any_One>>>"
        BNF(38, 84) = ",,,"
        BNF(38, 85) = "("
        BNF(38, 86) = "<<<VarQ>>>"
        BNF(38, 87) = ")"
        BNF(38, 88) = ",,,"
        BNF(38, 89) = "("
        BNF(38, 90) = "*"
        BNF(38, 91) = ")"
        BNF(38, 92) = "}}}"
        BNF(38, 93) = "[[["
        BNF(38, 94) = ","
        BNF(38, 95) = "]]]"
        BNF(38, 96) = "{{{"
        BNF(38, 97) = "<<<ListQ>>>"
        BNF(38, 98) = ",,,"
        BNF(38, 99) = "<<<ListItemQ>>>"
        BNF(38, 100) = "}}}"

        ' This rule is recursive. For "a*10, b*20, c", the second alternative takes "a*10" and
        ' ",", then calls itself for "b*20, c". That call takes "b*20" and ",", and then "c" fits
        ' the first alternative on its own.
        BNF_head(39) = "<<<SpecialListQ>>>"
        NBNF(39) = 5
        BNF(39, 1) = "<<<SpecialListItemQ>>>"
        BNF(39, 2) = "|||"
        BNF(39, 3) = "<<<SpecialListItemQ>>>"
        BNF(39, 4) = ","
        BNF(39, 5) = "<<<SpecialListQ>>>"

        ' This rule has five alternatives, split by "|||" at items 10, 38, 66 and 77. The first
        ' alternative is a name, "*" and a length, as in "name*20" or "name*(*)". It is a leading
        ' part of the second alternative, which adds dimensions and an optional slash-delimited
        ' value list.
        BNF_head(40) = "<<<SpecialListItemQ>>>"
        NBNF(40) = 78
        BNF(40, 1) = "<<<VarQ>>>"
        BNF(40, 2) = "*"
        BNF(40, 3) = "{{{"
        BNF(40, 4) = "<<<AtomQ>>>"
        BNF(40, 5) = ",,,"
        BNF(40, 6) = "("
        BNF(40, 7) = "*"
        BNF(40, 8) = ")"
        BNF(40, 9) = "}}}"

        BNF(40, 10) = "|||"
        ' The second alternative puts the length before the dimensions, as in "buf*80(10)". The
        ' dimension list accepts list items or <<<RangeQ>>>, so "buf*80(0:9)" also fits, and a
        ' trailing "/ ... /" value list is optional.
        BNF(40, 11) = "<<<VarQ>>>"
        BNF(40, 12) = "*"
        BNF(40, 13) = "{{{"
        BNF(40, 14) = "<<<AtomQ>>>"
        BNF(40, 15) = ",,,"
        BNF(40, 16) = "("
        BNF(40, 17) = "*"
        BNF(40, 18) = ")"
        BNF(40, 19) = "}}}"
        BNF(40, 20) = "("
        BNF(40, 21) = "{{{"
        BNF(40, 22) = "<<<ListQ>>>"
        BNF(40, 23) = ",,,"
        BNF(40, 24) = "<<<ListItemQ>>>"
        BNF(40, 25) = ",,,"
        BNF(40, 26) = "<<<RangeQ>>>"
        BNF(40, 27) = "}}}"
        BNF(40, 28) = ")"
        BNF(40, 29) = "[[["
        BNF(40, 30) = "/"
        BNF(40, 31) = "{{{"
        BNF(40, 32) = "<<<ListQ>>>"
        BNF(40, 33) = ",,,"
        BNF(40, 34) = "<<<ListItemQ>>>"
        BNF(40, 35) = "}}}"
        BNF(40, 36) = "/"
        BNF(40, 37) = "]]]"

        BNF(40, 38) = "|||"
        ' The third alternative reverses that order, with dimensions first and then the length, as
        ' in "buf(10)*80", again with an optional "/ ... /" part.
        BNF(40, 39) = "<<<VarQ>>>"
        BNF(40, 40) = "("
        BNF(40, 41) = "{{{"
        BNF(40, 42) = "<<<ListQ>>>"
        BNF(40, 43) = ",,,"
        BNF(40, 44) = "<<<ListItemQ>>>"
        BNF(40, 45) = ",,,"
        BNF(40, 46) = "<<<RangeQ>>>"
        BNF(40, 47) = "}}}"
        BNF(40, 48) = ")"
        BNF(40, 49) = "*"

        BNF(40, 50) = "{{{"
        BNF(40, 51) = "<<<AtomQ>>>"
        BNF(40, 52) = ",,,"
        BNF(40, 53) = "("
        BNF(40, 54) = "*"
        BNF(40, 55) = ")"
        BNF(40, 56) = "}}}"
        BNF(40, 57) = "[[["
        BNF(40, 58) = "/"
        BNF(40, 59) = "{{{"
        BNF(40, 60) = "<<<ListQ>>>"
        BNF(40, 61) = ",,,"
        BNF(40, 62) = "<<<ListItemQ>>>"
        BNF(40, 63) = "}}}"
        BNF(40, 64) = "/"
        BNF(40, 65) = "]]]"
        BNF(40, 66) = "|||"
        ' The last two alternatives are a dimensioned name without a length, as in "buf(10)", and
        ' a bare name.
        BNF(40, 67) = "<<<VarQ>>>"
        BNF(40, 68) = "("
        BNF(40, 69) = "{{{"
        BNF(40, 70) = "<<<ListQ>>>"
        BNF(40, 71) = ",,,"
        BNF(40, 72) = "<<<ListItemQ>>>"
        BNF(40, 73) = ",,,"
        BNF(40, 74) = "<<<RangeQ>>>"
        BNF(40, 75) = "}}}"
        BNF(40, 76) = ")"

        BNF(40, 77) = "|||"
        BNF(40, 78) = "<<<VarQ>>>"

        ' This rule is the opener that Type2StrgA(3) pairs with end_derived_type_def below. It
        ' accepts both "type point" and "type :: point".
        BNF_head(41) = "<<<derived_type_def>>>"
        NBNF(41) = 6
        BNF(41, 1) = "type"
        BNF(41, 2) = "<<<VarQ>>>"
        BNF(41, 3) = "|||"
        BNF(41, 4) = "type"
        BNF(41, 5) = "::"
        BNF(41, 6) = "<<<VarQ>>>"

        ' The trailing type name is bracketed, so both "end type" and "end type point" close the
        ' block opened by rule 41.
        BNF_head(42) = "<<<end_derived_type_def>>>"
        NBNF(42) = 5
        BNF(42, 1) = "end"
        BNF(42, 2) = "type"
        BNF(42, 3) = "[[["
        BNF(42, 4) = "<<<VarQ>>>"
        BNF(42, 5) = "]]]"

        ' The name sits between two "/" items, as in "structure /rec/". This rule is paired with
        ' End_Structure_StmtQ in Type2StrgA(1) and Type2StrgB(1).
        BNF_head(43) = "<<<Structure_StmtQ>>>"
        NBNF(43) = 4
        BNF(43, 1) = "structure"
        BNF(43, 2) = "/"
        BNF(43, 3) = "<<<Anything>>>"
        BNF(43, 4) = "/"

        BNF_head(44) = "<<<End_Structure_StmtQ>>>"
        NBNF(44) = 3
        BNF(44, 1) = "end"
        BNF(44, 2) = "structure"
        BNF(44, 3) = "<<<Anything>>>"

        ' The interface name is bracketed, so a bare "interface" line has this shape too.
        BNF_head(45) = "<<<Interface_DefQ>>>"
        NBNF(45) = 4
        BNF(45, 1) = "interface"
        BNF(45, 2) = "[[["
        BNF(45, 3) = "<<<Anything>>>"
        BNF(45, 4) = "]]]"

        BNF_head(46) = "<<<End_Interface_DefQ>>>"
        NBNF(46) = 5
        BNF(46, 1) = "end"
        BNF(46, 2) = "interface"
        BNF(46, 3) = "[[["
        BNF(46, 4) = "<<<Anything>>>"
        BNF(46, 5) = "]]]"

        BNF_head(47) = "<<<use_StmtQ>>>"
        NBNF(47) = 2
        BNF(47, 1) = "use"
        BNF(47, 2) = "<<<Anything>>>"

        ' A statement function such as "f(x, y) = x + y" gives a name, a parenthesized list, "="
        ' and then the rest as <<<Anything>>>.
        BNF_head(48) = "<<<stmt_function_StmtQ>>>"
        NBNF(48) = 10
        BNF(48, 1) = "<<<VarQ>>>"
        BNF(48, 2) = "("
        BNF(48, 3) = "{{{"
        BNF(48, 4) = "<<<ListQ>>>"
        BNF(48, 5) = ",,,"
        BNF(48, 6) = "<<<ListItemQ>>>"
        BNF(48, 7) = "}}}"
        BNF(48, 8) = ")"
        BNF(48, 9) = "="
        BNF(48, 10) = "<<<Anything>>>"

        ' This rule has two label forms, chosen in one group. The old_label form is an
        ' <<<IntegerQ>>> such as "100". The new_label form is a <<<VarQ>>> followed by ":", such
        ' as "outer:".
        BNF_head(49) = "<<<label>>>"
        NBNF(49) = 5
        BNF(49, 1) = "{{{"
        BNF(49, 2) = "<<<old_label>>>"
        BNF(49, 3) = ",,,"
        BNF(49, 4) = "<<<new_label>>>"
        BNF(49, 5) = "}}}"

        BNF_head(50) = "<<<old_label>>>"
        NBNF(50) = 1
        BNF(50, 1) = "<<<IntegerQ>>>"

        BNF_head(51) = "<<<new_label>>>"
        NBNF(51) = 2
        BNF(51, 1) = "<<<VarQ>>>"
        BNF(51, 2) = ":"

        ' This rule has fifteen executable-statement alternatives, so 15 + 14 separators = 29
        ' items.
        BNF_head(52) = "<<<ExeQ>>>"
        NBNF(52) = 29
        BNF(52, 1) = "<<<assignment_StmtQ>>>"
        BNF(52, 2) = "|||"
        BNF(52, 3) = "<<<where_StmtQ>>>"
        BNF(52, 4) = "|||"
        BNF(52, 5) = "<<<call_StmtQ>>>"
        BNF(52, 6) = "|||"
        BNF(52, 7) = "<<<arithmetic_if_StmtQ>>>"
        BNF(52, 8) = "|||"
        BNF(52, 9) = "<<<assigned_goto_StmtQ>>>"
        BNF(52, 10) = "|||"
        BNF(52, 11) = "<<<computed_goto_StmtQ>>>"
        BNF(52, 12) = "|||"
        BNF(52, 13) = "<<<goto_StmtQ>>>"
        BNF(52, 14) = "|||"
        BNF(52, 15) = "<<<assign_StmtQ>>>"
        BNF(52, 16) = "|||"
        BNF(52, 17) = "<<<allocate_StmtQ>>>"
        BNF(52, 18) = "|||"
        BNF(52, 19) = "<<<deallocate_StmtQ>>>"
        BNF(52, 20) = "|||"
        BNF(52, 21) = "<<<buffer_in_StmtQ>>>"
        BNF(52, 22) = "|||"
        BNF(52, 23) = "<<<buffer_out_StmtQ>>>"
        BNF(52, 24) = "|||"
        BNF(52, 25) = "<<<nullify_StmtQ>>>"
        BNF(52, 26) = "|||"
        BNF(52, 27) = "<<<pointer_assignment_StmtQ>>>"
        BNF(52, 28) = "|||"
        BNF(52, 29) = "<<<data_StmtQ>>>"

        ' The first alternative is an optional label, a target term, then "=" or "=>" and the
        ' rest, as in "x = y + 1" or "p => t". The second alternative needs a label, not bracketed
        ' here, before its where-style name.
        BNF_head(53) = "<<<assignment_StmtQ>>>"
        NBNF(53) = 17
        BNF(53, 1) = "[[["
        BNF(53, 2) = "<<<label>>>"
        BNF(53, 3) = "]]]"
        BNF(53, 4) = "{{{"
        BNF(53, 5) = "<<<MTermQ>>>"
        BNF(53, 6) = ",,,"
        BNF(53, 7) = "<<<STermQ>>>"
        BNF(53, 8) = "}}}"
        BNF(53, 9) = "{{{"
        BNF(53, 10) = "="
        BNF(53, 11) = ",,,"
        BNF(53, 12) = "=>"
        BNF(53, 13) = "}}}"
        BNF(53, 14) = "<<<Anything>>>"

        BNF(53, 15) = "|||"
        BNF(53, 16) = "<<<label>>>"
        BNF(53, 17) = "<<<Where_StmtQ>>>"

        ' The condition is a full <<<ExprQ>>> inside literal parentheses, followed by the
        ' assignment, as in "where (a > 0) b = a".
        BNF_head(54) = "<<<where_StmtQ>>>"
        NBNF(54) = 8
        BNF(54, 1) = "[[["
        BNF(54, 2) = "<<<label>>>"
        BNF(54, 3) = "]]]"
        BNF(54, 4) = "where"
        BNF(54, 5) = "("
        BNF(54, 6) = "<<<ExprQ>>>"
        BNF(54, 7) = ")"
        BNF(54, 8) = "<<<Assign_StmtQ>>>"

        ' The group offers two choices after "call": a bare name, as in "call init", or a name
        ' followed by a parenthesized <<<Anything>>>, as in "call solve(a, n)".
        BNF_head(55) = "<<<call_StmtQ>>>"
        NBNF(55) = 12
        BNF(55, 1) = "[[["
        BNF(55, 2) = "<<<label>>>"
        BNF(55, 3) = "]]]"
        BNF(55, 4) = "call"
        BNF(55, 5) = "{{{"
        BNF(55, 6) = "<<<VarQ>>>"
        BNF(55, 7) = ",,,"
        BNF(55, 8) = "<<<VarQ>>>"
        BNF(55, 9) = "("
        BNF(55, 10) = "<<<Anything>>>"
        BNF(55, 11) = ")"
        BNF(55, 12) = "}}}"

        ' This rule starts with the same "if (" items as if_StmtQ (rule 78). The two rules differ
        ' only after ")": here three <<<IntegerQ>>> items are separated by commas, as in "if (x -
        ' y) 10, 20, 30".
        BNF_head(56) = "<<<arithmetic_if_StmtQ>>>"
        NBNF(56) = 12
        BNF(56, 1) = "[[["
        BNF(56, 2) = "<<<label>>>"
        BNF(56, 3) = "]]]"
        BNF(56, 4) = "if"
        BNF(56, 5) = "("
        BNF(56, 6) = "<<<Anything>>>"
        BNF(56, 7) = ")"
        BNF(56, 8) = "<<<IntegerQ>>>"
        BNF(56, 9) = ","
        BNF(56, 10) = "<<<IntegerQ>>>"
        BNF(56, 11) = ","
        BNF(56, 12) = "<<<IntegerQ>>>"

        ' The name is "goto" followed by an <<<IntegerQ>>>, and the bracket wraps a group that
        ' holds a list or a single list item.
        BNF_head(57) = "<<<assigned_goto_StmtQ>>>"
        NBNF(57) = 9
        BNF(57, 1) = "goto"
        BNF(57, 2) = "<<<IntegerQ>>>"
        BNF(57, 3) = "[[["

        BNF(57, 4) = "{{{"
        BNF(57, 5) = "<<<ListQ>>>"
        BNF(57, 6) = ",,,"
        BNF(57, 7) = "<<<ListItemQ>>>"
        BNF(57, 8) = "}}}"

        BNF(57, 9) = "]]]"

        ' The label list is parenthesized, the comma after it is bracketed and an arithmetic
        ' expression ends the rule, as in "goto (10, 20, 30), i".
        BNF_head(58) = "<<<computed_goto_StmtQ>>>"
        NBNF(58) = 12
        BNF(58, 1) = "goto"
        BNF(58, 2) = "("
        BNF(58, 3) = "{{{"
        BNF(58, 4) = "<<<ListQ>>>"
        BNF(58, 5) = ",,,"
        BNF(58, 6) = "<<<ListItemQ>>>"
        BNF(58, 7) = "}}}"
        BNF(58, 8) = ")"
        BNF(58, 9) = "[[["
        BNF(58, 10) = ","
        BNF(58, 11) = "]]]"
        BNF(58, 12) = "<<<MExprQ>>>"

        ' The <<<label>>> reference sits between the keywords "assign" and "to", as in "assign 100
        ' to k".
        BNF_head(59) = "<<<assign_StmtQ>>>"
        NBNF(59) = 7
        BNF(59, 1) = "[[["
        BNF(59, 2) = "<<<label>>>"
        BNF(59, 3) = "]]]"
        BNF(59, 4) = "assign"
        BNF(59, 5) = "<<<label>>>"
        BNF(59, 6) = "to"
        BNF(59, 7) = "<<<Anything>>>"

        ' Allocate, deallocate and nullify share this layout: keyword, "(", <<<Anything>>>, ")".
        BNF_head(60) = "<<<allocate_StmtQ>>>"
        NBNF(60) = 4
        BNF(60, 1) = "allocate"
        BNF(60, 2) = "("
        BNF(60, 3) = "<<<Anything>>>"
        BNF(60, 4) = ")"

        BNF_head(61) = "<<<deallocate_StmtQ>>>"
        NBNF(61) = 4
        BNF(61, 1) = "deallocate"
        BNF(61, 2) = "("
        BNF(61, 3) = "<<<Anything>>>"
        BNF(61, 4) = ")"

        BNF_head(62) = "<<<buffer_in_StmtQ>>>"
        NBNF(62) = 1
        BNF(62, 1) = "<<<not_yet>>>"

        BNF_head(63) = "<<<buffer_out_StmtQ>>>"
        NBNF(63) = 1
        BNF(63, 1) = "<<<not_yet>>>"

        BNF_head(64) = "<<<nullify_StmtQ>>>"
        NBNF(64) = 4
        BNF(64, 1) = "nullify"
        BNF(64, 2) = "("
        BNF(64, 3) = "<<<Anything>>>"
        BNF(64, 4) = ")"

        BNF_head(65) = "<<<pointer_assignment_StmtQ>>>"
        NBNF(65) = 1
        BNF(65, 1) = "<<<not_yet>>>"

        ' This rule has five alternatives. The last, "decode" followed by <<<Anything>>>, is
        ' written in place rather than through a separate named rule.
        BNF_head(66) = "<<<Input_StmtQ>>>"
        NBNF(66) = 10
        BNF(66, 1) = "<<<read_StmtQ>>>"
        BNF(66, 2) = "|||"
        BNF(66, 3) = "<<<rewind_StmtQ>>>"
        BNF(66, 4) = "|||"
        BNF(66, 5) = "<<<inquire_StmtQ>>>"
        BNF(66, 6) = "|||"
        BNF(66, 7) = "<<<backspace_StmtQ>>>"
        BNF(66, 8) = "|||"
        BNF(66, 9) = "decode"
        BNF(66, 10) = "<<<Anything>>>"

        ' As in Input_StmtQ, "encode" is written in place as a two-item alternative between the
        ' references to write_StmtQ and endfile_StmtQ.
        BNF_head(67) = "<<<Output_StmtQ>>>"
        NBNF(67) = 8
        BNF(67, 1) = "<<<print_StmtQ>>>"
        BNF(67, 2) = "|||"
        BNF(67, 3) = "<<<write_StmtQ>>>"
        BNF(67, 4) = "|||"
        BNF(67, 5) = "encode"
        BNF(67, 6) = "<<<Anything>>>"
        BNF(67, 7) = "|||"
        BNF(67, 8) = "<<<endfile_StmtQ>>>"

        BNF_head(68) = "<<<MiscIO>>>"
        NBNF(68) = 3
        BNF(68, 1) = "<<<open_StmtQ>>>"
        BNF(68, 2) = "|||"
        BNF(68, 3) = "<<<close_StmtQ>>>"

        ' Rules 69 to 77 (read, rewind, inquire, backspace, print, write, endfile, open and close)
        ' all share the five-item layout "[[[ <<<label>>> ]]] keyword <<<Anything>>>". Only item 4
        ' differs between them.
        BNF_head(69) = "<<<read_StmtQ>>>"
        NBNF(69) = 5
        BNF(69, 1) = "[[["
        BNF(69, 2) = "<<<label>>>"
        BNF(69, 3) = "]]]"
        BNF(69, 4) = "read"
        BNF(69, 5) = "<<<Anything>>>"

        BNF_head(70) = "<<<rewind_StmtQ>>>"
        NBNF(70) = 5
        BNF(70, 1) = "[[["
        BNF(70, 2) = "<<<label>>>"
        BNF(70, 3) = "]]]"
        BNF(70, 4) = "rewind"
        BNF(70, 5) = "<<<Anything>>>"

        BNF_head(71) = "<<<inquire_StmtQ>>>"
        NBNF(71) = 5
        BNF(71, 1) = "[[["
        BNF(71, 2) = "<<<label>>>"
        BNF(71, 3) = "]]]"
        BNF(71, 4) = "inquire"
        BNF(71, 5) = "<<<Anything>>>"

        BNF_head(72) = "<<<backspace_StmtQ>>>"
        NBNF(72) = 5
        BNF(72, 1) = "[[["
        BNF(72, 2) = "<<<label>>>"
        BNF(72, 3) = "]]]"
        BNF(72, 4) = "backspace"
        BNF(72, 5) = "<<<Anything>>>"

        BNF_head(73) = "<<<print_StmtQ>>>"
        NBNF(73) = 5
        BNF(73, 1) = "[[["
        BNF(73, 2) = "<<<label>>>"
        BNF(73, 3) = "]]]"
        BNF(73, 4) = "print"
        BNF(73, 5) = "<<<Anything>>>"

        BNF_head(74) = "<<<write_StmtQ>>>"
        NBNF(74) = 5
        BNF(74, 1) = "[[["
        BNF(74, 2) = "<<<label>>>"
        BNF(74, 3) = "]]]"
        BNF(74, 4) = "write"
        BNF(74, 5) = "<<<Anything>>>"

        BNF_head(75) = "<<<endfile_StmtQ>>>"
        NBNF(75) = 5
        BNF(75, 1) = "[[["
        BNF(75, 2) = "<<<label>>>"
        BNF(75, 3) = "]]]"
        BNF(75, 4) = "endfile"
        BNF(75, 5) = "<<<Anything>>>"

        BNF_head(76) = "<<<open_StmtQ>>>"
        NBNF(76) = 5
        BNF(76, 1) = "[[["
        BNF(76, 2) = "<<<label>>>"
        BNF(76, 3) = "]]]"
        BNF(76, 4) = "open"
        BNF(76, 5) = "<<<Anything>>>"

        BNF_head(77) = "<<<close_StmtQ>>>"
        NBNF(77) = 5
        BNF(77, 1) = "[[["
        BNF(77, 2) = "<<<label>>>"
        BNF(77, 3) = "]]]"
        BNF(77, 4) = "close"
        BNF(77, 5) = "<<<Anything>>>"

        ' After the parenthesized condition, the statement part must fit If_ClauseQ (rule 84), as
        ' in "if (x > 0) goto 10".
        BNF_head(78) = "<<<if_StmtQ>>>"
        NBNF(78) = 8
        BNF(78, 1) = "[[["
        BNF(78, 2) = "<<<label>>>"
        BNF(78, 3) = "]]]"
        BNF(78, 4) = "if"
        BNF(78, 5) = "("
        BNF(78, 6) = "<<<Anything>>>"
        BNF(78, 7) = ")"
        BNF(78, 8) = "<<<If_ClauseQ>>>"

        BNF_head(79) = "<<<Conditional>>>"
        NBNF(79) = 1
        BNF(79, 1) = "<<<not_yet>>>"

        ' The group's three choices are the counted loop, as in "do i = 1, n", the while loop, as
        ' in "do while (k < 10)", and a bare "do".
        BNF_head(80) = "<<<DoU_StmtQ>>>"
        NBNF(80) = 17
        BNF(80, 1) = "[[["
        BNF(80, 2) = "<<<label>>>"
        BNF(80, 3) = "]]]"
        BNF(80, 4) = "{{{"
        BNF(80, 5) = "do"
        BNF(80, 6) = "<<<VarQ>>>"
        BNF(80, 7) = "="
        BNF(80, 8) = "<<<Anything>>>"
        BNF(80, 9) = ",,,"
        BNF(80, 10) = "do"
        BNF(80, 11) = "while"
        BNF(80, 12) = "("
        BNF(80, 13) = "<<<Anything>>>"
        BNF(80, 14) = ")"
        BNF(80, 15) = ",,,"
        BNF(80, 16) = "do"
        BNF(80, 17) = "}}}"

        ' In "do 10, i = 1, n", the <<<IntegerQ>>> item takes "10", the bracketed comma is
        ' present, <<<Any_One>>> takes "i" and <<<Anything>>> takes "1, n".
        BNF_head(81) = "<<<DoLbl_StmtQ>>>"
        NBNF(81) = 11
        BNF(81, 1) = "[[["
        BNF(81, 2) = "<<<label>>>"
        BNF(81, 3) = "]]]"
        BNF(81, 4) = "do"
        BNF(81, 5) = "<<<IntegerQ>>>"
        BNF(81, 6) = "[[["
        BNF(81, 7) = ","
        BNF(81, 8) = "]]]"
        BNF(81, 9) = "<<<Any_One>>>"
        BNF(81, 10) = "="
        BNF(81, 11) = "<<<Anything>>>"

        BNF_head(82) = "<<<EndDo_StmtQ>>>"
        NBNF(82) = 5
        BNF(82, 1) = "[[["
        BNF(82, 2) = "<<<label>>>"
        BNF(82, 3) = "]]]"
        BNF(82, 4) = "enddo"
        BNF(82, 5) = "<<<Anything>>>"

        BNF_head(83) = "<<<EndDo_StmtQ1>>>"
        NBNF(83) = 1
        BNF(83, 1) = "<<<not_yet>>>"

        ' This rule is one group of eleven choices (2 brackets + 11 choices + 10 separators = 23
        ' items). call_StmtQ is listed here directly and is also reachable through ExeQ.
        BNF_head(84) = "<<<If_ClauseQ>>>"
        NBNF(84) = 23
        BNF(84, 1) = "{{{"
        BNF(84, 2) = "<<<Goto_StmtQ>>>"
        BNF(84, 3) = ",,,"
        BNF(84, 4) = "<<<Return_StmtQ>>>"
        BNF(84, 5) = ",,,"
        BNF(84, 6) = "<<<Stop_StmtQ>>>"
        BNF(84, 7) = ",,,"
        BNF(84, 8) = "<<<Exit_StmtQ>>>"
        BNF(84, 9) = ",,,"
        BNF(84, 10) = "<<<Cycle_StmtQ>>>"
        BNF(84, 11) = ",,,"
        BNF(84, 12) = "<<<ExeQ>>>"
        BNF(84, 13) = ",,,"
        BNF(84, 14) = "<<<Input_StmtQ>>>"
        BNF(84, 15) = ",,,"
        BNF(84, 16) = "<<<Output_StmtQ>>>"
        BNF(84, 17) = ",,,"
        BNF(84, 18) = "<<<Continue_StmtQ>>>"
        BNF(84, 19) = ",,,"
        BNF(84, 20) = "<<<Pause_StmtQ>>>"
        BNF(84, 21) = ",,,"
        BNF(84, 22) = "<<<call_StmtQ>>>"
        BNF(84, 23) = "}}}"

        ' "then" is bracketed, so "if (done) then" and a header without "then" have the same
        ' layout. The condition must fit LExprQ, not <<<Anything>>>.
        BNF_head(85) = "<<<If_HeaderQ>>>"
        NBNF(85) = 10
        BNF(85, 1) = "[[["
        BNF(85, 2) = "<<<label>>>"
        BNF(85, 3) = "]]]"
        BNF(85, 4) = "if"
        BNF(85, 5) = "("
        BNF(85, 6) = "<<<LExprQ>>>"
        BNF(85, 7) = ")"
        BNF(85, 8) = "[[["
        BNF(85, 9) = "then"
        BNF(85, 10) = "]]]"

        ' "elseif" is stored as one word and "then" is required, unlike the bracketed "then" in
        ' If_HeaderQ.
        BNF_head(86) = "<<<ElseIf_StmtQ>>>"
        NBNF(86) = 5
        BNF(86, 1) = "elseif"
        BNF(86, 2) = "("
        BNF(86, 3) = "<<<ExprQ>>>"
        BNF(86, 4) = ")"
        BNF(86, 5) = "then"

        BNF_head(87) = "<<<Else_StmtQ>>>"
        NBNF(87) = 1
        BNF(87, 1) = "else"

        BNF_head(88) = "<<<EndIf_StmtQ>>>"
        NBNF(88) = 4
        BNF(88, 1) = "[[["
        BNF(88, 2) = "<<<label>>>"
        BNF(88, 3) = "]]]"
        BNF(88, 4) = "endif"

        BNF_head(89) = "<<<Select_Case_StmtQ>>>"
        NBNF(89) = 8
        BNF(89, 1) = "[[["
        BNF(89, 2) = "<<<label>>>"
        BNF(89, 3) = "]]]"
        BNF(89, 4) = "select"
        BNF(89, 5) = "case"
        BNF(89, 6) = "("
        BNF(89, 7) = "<<<Anything>>>"
        BNF(89, 8) = ")"

        ' This rule has three alternatives. "case default" is followed by <<<Anything>>>. A
        ' parenthesized selector such as "case (1, 2)" is followed by <<<Anything>>>. The last
        ' alternative is the same selector with nothing after ")", as in "case (1:3)".
        BNF_head(90) = "<<<Case_StmtQ>>>"
        NBNF(90) = 26
        BNF(90, 1) = "case"
        BNF(90, 2) = "default"
        BNF(90, 3) = "<<<Anything>>>"
        BNF(90, 4) = "|||"
        BNF(90, 5) = "case"
        BNF(90, 6) = "("
        BNF(90, 7) = "{{{"
        BNF(90, 8) = "<<<ExprQ>>>"
        BNF(90, 9) = ",,,"
        BNF(90, 10) = "<<<ListQ>>>"
        BNF(90, 11) = ",,,"
        BNF(90, 12) = "<<<ListItemQ>>>"
        BNF(90, 13) = "}}}"
        BNF(90, 14) = ")"
        BNF(90, 15) = "<<<Anything>>>"
        BNF(90, 16) = "|||"
        BNF(90, 17) = "case"
        BNF(90, 18) = "("
        BNF(90, 19) = "{{{"
        BNF(90, 20) = "<<<ExprQ>>>"
        BNF(90, 21) = ",,,"
        BNF(90, 22) = "<<<ListQ>>>"
        BNF(90, 23) = ",,,"
        BNF(90, 24) = "<<<ListItemQ>>>"
        BNF(90, 25) = "}}}"
        BNF(90, 26) = ")"

        BNF_head(91) = "<<<End_Case_StmtQ>>>"
        NBNF(91) = 1
        BNF(91, 1) = "<<<not_yet>>>"

        BNF_head(92) = "<<<End_Select_StmtQ>>>"
        NBNF(92) = 3
        BNF(92, 1) = "end"
        BNF(92, 2) = "select"
        BNF(92, 3) = "<<<Anything>>>"

        ' The bracketed tail lets "end", "end program main" and "end ! done" all have this shape.
        ' Rules 94 to 97 repeat this layout with module, subroutine, function and block in item 7.
        BNF_head(93) = "<<<end_program_StmtQ>>>"
        NBNF(93) = 12
        BNF(93, 1) = "[[["
        BNF(93, 2) = "<<<label>>>"
        BNF(93, 3) = "]]]"
        BNF(93, 4) = "end"
        BNF(93, 5) = "[[["
        BNF(93, 6) = "{{{"
        BNF(93, 7) = "program"
        BNF(93, 8) = ",,,"
        BNF(93, 9) = "!"
        BNF(93, 10) = "}}}"
        BNF(93, 11) = "<<<Anything>>>"
        BNF(93, 12) = "]]]"

        BNF_head(94) = "<<<end_module_StmtQ>>>"
        NBNF(94) = 12
        BNF(94, 1) = "[[["
        BNF(94, 2) = "<<<label>>>"
        BNF(94, 3) = "]]]"
        BNF(94, 4) = "end"
        BNF(94, 5) = "[[["
        BNF(94, 6) = "{{{"
        BNF(94, 7) = "module"
        BNF(94, 8) = ",,,"
        BNF(94, 9) = "!"
        BNF(94, 10) = "}}}"
        BNF(94, 11) = "<<<Anything>>>"
        BNF(94, 12) = "]]]"

        BNF_head(95) = "<<<end_subroutine_StmtQ>>>"
        NBNF(95) = 12
        BNF(95, 1) = "[[["
        BNF(95, 2) = "<<<label>>>"
        BNF(95, 3) = "]]]"
        BNF(95, 4) = "end"
        BNF(95, 5) = "[[["
        BNF(95, 6) = "{{{"
        BNF(95, 7) = "subroutine"
        BNF(95, 8) = ",,,"
        BNF(95, 9) = "!"
        BNF(95, 10) = "}}}"
        BNF(95, 11) = "<<<Anything>>>"
        BNF(95, 12) = "]]]"

        BNF_head(96) = "<<<end_function_StmtQ>>>"
        NBNF(96) = 12
        BNF(96, 1) = "[[["
        BNF(96, 2) = "<<<label>>>"
        BNF(96, 3) = "]]]"
        BNF(96, 4) = "end"
        BNF(96, 5) = "[[["
        BNF(96, 6) = "{{{"
        BNF(96, 7) = "function"
        BNF(96, 8) = ",,,"
        BNF(96, 9) = "!"
        BNF(96, 10) = "}}}"
        BNF(96, 11) = "<<<Anything>>>"
        BNF(96, 12) = "]]]"

        BNF_head(97) = "<<<end_block_StmtQ>>>"
        NBNF(97) = 12
        BNF(97, 1) = "[[["
        BNF(97, 2) = "<<<label>>>"
        BNF(97, 3) = "]]]"
        BNF(97, 4) = "end"
        BNF(97, 5) = "[[["
        BNF(97, 6) = "{{{"
        BNF(97, 7) = "block"
        BNF(97, 8) = ",,,"
        BNF(97, 9) = "!"
        BNF(97, 10) = "}}}"
        BNF(97, 11) = "<<<Anything>>>"
        BNF(97, 12) = "]]]"

        ' Plain goto shares the first item "goto" with the assigned and computed forms in rules 57
        ' and 58. This one alone has the bracketed label prefix.
        BNF_head(98) = "<<<goto_StmtQ>>>"
        NBNF(98) = 5
        BNF(98, 1) = "[[["
        BNF(98, 2) = "<<<label>>>"
        BNF(98, 3) = "]]]"
        BNF(98, 4) = "goto"
        BNF(98, 5) = "<<<Anything>>>"

        ' Unlike most rules here, the label is required and unbracketed, as in "10 continue".
        BNF_head(99) = "<<<continue_StmtQ>>>"
        NBNF(99) = 3
        BNF(99, 1) = "<<<label>>>"
        BNF(99, 2) = "continue"
        BNF(99, 3) = "<<<Anything>>>"

        BNF_head(100) = "<<<return_StmtQ>>>"
        NBNF(100) = 5
        BNF(100, 1) = "[[["
        BNF(100, 2) = "<<<label>>>"
        BNF(100, 3) = "]]]"
        BNF(100, 4) = "return"
        BNF(100, 5) = "<<<Anything>>>"

        BNF_head(101) = "<<<exit_StmtQ>>>"
        NBNF(101) = 5
        BNF(101, 1) = "[[["
        BNF(101, 2) = "<<<label>>>"
        BNF(101, 3) = "]]]"
        BNF(101, 4) = "exit"
        BNF(101, 5) = "<<<Anything>>>"

        BNF_head(102) = "<<<cycle_StmtQ>>>"
        NBNF(102) = 5
        BNF(102, 1) = "[[["
        BNF(102, 2) = "<<<label>>>"
        BNF(102, 3) = "]]]"
        BNF(102, 4) = "cycle"
        BNF(102, 5) = "<<<Anything>>>"

        BNF_head(103) = "<<<stop_StmtQ>>>"
        NBNF(103) = 5
        BNF(103, 1) = "[[["
        BNF(103, 2) = "<<<label>>>"
        BNF(103, 3) = "]]]"
        BNF(103, 4) = "stop"
        BNF(103, 5) = "<<<Anything>>>"

        BNF_head(104) = "<<<pause_StmtQ>>>"
        NBNF(104) = 5
        BNF(104, 1) = "[[["
        BNF(104, 2) = "<<<label>>>"
        BNF(104, 3) = "]]]"
        BNF(104, 4) = "pause"
        BNF(104, 5) = "<<<Anything>>>"

        BNF_head(105) = "<<<where_blk_hdr>>>"
        NBNF(105) = 7
        BNF(105, 1) = "[[["
        BNF(105, 2) = "<<<label>>>"
        BNF(105, 3) = "]]]"
        BNF(105, 4) = "where"
        BNF(105, 5) = "("
        BNF(105, 6) = "<<<ExprQ>>>"
        BNF(105, 7) = ")"

        BNF_head(106) = "<<<end_where_StmtQ>>>"
        NBNF(106) = 2
        BNF(106, 1) = "end"
        BNF(106, 2) = "where"

        BNF_head(107) = "<<<Try_StmtQ>>>"
        NBNF(107) = 1
        BNF(107, 1) = "<<<not_yet>>>"

        BNF_head(108) = "<<<Catch_StmtQ>>>"
        NBNF(108) = 1
        BNF(108, 1) = "<<<not_yet>>>"

        BNF_head(109) = "<<<Finally_StmtQ>>>"
        NBNF(109) = 1
        BNF(109, 1) = "<<<not_yet>>>"

        BNF_head(110) = "<<<End_Try_StmtQ>>>"
        NBNF(110) = 1
        BNF(110, 1) = "<<<not_yet>>>"

        BNF_head(111) = "<<<With_StmtQ>>>"
        NBNF(111) = 1
        BNF(111, 1) = "<<<not_yet>>>"

        ' This rule is one group of seventeen single-line statement names, so 2 + 17 + 16 = 35
        ' items.
        BNF_head(112) = "<<<SingleLineQ>>>"
        NBNF(112) = 35
        BNF(112, 1) = "{{{"
        BNF(112, 2) = "<<<Program_StmtQ>>>"
        BNF(112, 3) = ",,,"
        BNF(112, 4) = "<<<Subroutine_StmtQ>>>"
        BNF(112, 5) = ",,,"
        BNF(112, 6) = "<<<Module_StmtQ>>>"
        BNF(112, 7) = ",,,"
        BNF(112, 8) = "<<<Function_StmtQ>>>"
        BNF(112, 9) = ",,,"
        BNF(112, 10) = "<<<use_StmtQ>>>"
        BNF(112, 11) = ",,,"
        BNF(112, 12) = "<<<end_program_StmtQ>>>"
        BNF(112, 13) = ",,,"
        BNF(112, 14) = "<<<end_subroutine_StmtQ>>>"
        BNF(112, 15) = ",,,"
        BNF(112, 16) = "<<<end_function_StmtQ>>>"
        BNF(112, 17) = ",,,"
        BNF(112, 18) = "<<<end_module_StmtQ>>>"
        BNF(112, 19) = ",,,"
        BNF(112, 20) = "<<<continue_StmtQ>>>"
        BNF(112, 21) = ",,,"
        BNF(112, 22) = "<<<return_StmtQ>>>"
        BNF(112, 23) = ",,,"
        BNF(112, 24) = "<<<exit_StmtQ>>>"
        BNF(112, 25) = ",,,"
        BNF(112, 26) = "<<<cycle_StmtQ>>>"
        BNF(112, 27) = ",,,"
        BNF(112, 28) = "<<<stop_StmtQ>>>"
        BNF(112, 29) = ",,,"
        BNF(112, 30) = "<<<pause_StmtQ>>>"
        BNF(112, 31) = ",,,"
        BNF(112, 32) = "<<<entry_StmtQ>>>"
        BNF(112, 33) = ",,,"
        BNF(112, 34) = "<<<if_StmtQ>>>"
        BNF(112, 35) = "}}}"

        ' These are the same five names, in the same order, as Type2StrgA(1) to Type2StrgA(5)
        ' below. A new opening rule therefore belongs both here and in the Type2 pair table.
        BNF_head(113) = "<<<Type_II_Blocks>>>"
        NBNF(113) = 11
        BNF(113, 1) = "{{{"
        BNF(113, 2) = "<<<Structure_StmtQ>>>"
        BNF(113, 3) = ",,,"
        BNF(113, 4) = "<<<Interface_DefQ>>>"
        BNF(113, 5) = ",,,"
        BNF(113, 6) = "<<<derived_type_def>>>"
        BNF(113, 7) = ",,,"
        BNF(113, 8) = "<<<Where_blk_hdr>>>"
        BNF(113, 9) = ",,,"
        BNF(113, 10) = "<<<Block_Data_StmtQ>>>"
        BNF(113, 11) = "}}}"

        ' This rule has eight choices. Seven of them are the column-1 names of Type3Strg, and
        ' format_StmtQ appears there only in column 2.
        BNF_head(114) = "<<<Type_III_Blocks>>>"
        NBNF(114) = 17
        BNF(114, 1) = "{{{"
        BNF(114, 2) = "<<<ExeQ>>>"
        BNF(114, 3) = ",,,"
        BNF(114, 4) = "<<<Input_StmtQ>>>"
        BNF(114, 5) = ",,,"
        BNF(114, 6) = "<<<Output_StmtQ>>>"
        BNF(114, 7) = ",,,"
        BNF(114, 8) = "<<<MiscIO>>>"
        BNF(114, 9) = ",,,"
        BNF(114, 10) = "<<<format_StmtQ>>>"
        BNF(114, 11) = ",,,"
        BNF(114, 12) = "<<<HeaderQ>>>"
        BNF(114, 13) = ",,,"
        BNF(114, 14) = "<<<CommentQ>>>"
        BNF(114, 15) = ",,,"
        BNF(114, 16) = "<<<Include_Stmt>>>"
        BNF(114, 17) = "}}}"

        BNF_head(115) = "<<<Include_Stmt>>>"
        NBNF(115) = 2
        BNF(115, 1) = "include"
        BNF(115, 2) = "<<<Anything>>>"

        BNF_head(116) = "<<<NCL>>>"
        NBNF(116) = 1
        BNF(116, 1) = "<<<not_yet>>>"

        ' This rule has six alternatives, one per expression kind, so 6 + 5 = 11 items.
        BNF_head(117) = "<<<ExprQ>>>"
        NBNF(117) = 11
        BNF(117, 1) = "<<<LExprQ>>>"
        BNF(117, 2) = "|||"
        BNF(117, 3) = "<<<RExprQ>>>"
        BNF(117, 4) = "|||"
        BNF(117, 5) = "<<<SExprQ>>>"
        BNF(117, 6) = "|||"
        BNF(117, 7) = "<<<MExprQ>>>"
        BNF(117, 8) = "|||"
        BNF(117, 9) = "<<<RangeQ>>>"
        BNF(117, 10) = "|||"
        BNF(117, 11) = "<<<Assign_StmtQ>>>"

        ' This rule is recursive on the right. For "a + b - c", MTermQ takes "a", then "+", then
        ' MExprQ handles "b - c". That call takes "b", "-" and MExprQ "c", and "c" fits the last
        ' alternative on its own.
        BNF_head(118) = "<<<MExprQ>>>"
        NBNF(118) = 9
        BNF(118, 1) = "<<<MTermQ>>>"
        BNF(118, 2) = "{{{"
        BNF(118, 3) = "+"
        BNF(118, 4) = ",,,"
        BNF(118, 5) = "-"
        BNF(118, 6) = "}}}"
        BNF(118, 7) = "<<<MExprQ>>>"
        BNF(118, 8) = "|||"
        BNF(118, 9) = "<<<MTermQ>>>"

        ' This rule has twelve alternatives, split by "|||" at items 2, 9, 17, 21, 25, 29, 34, 40,
        ' 42, 44 and 46. Signs, the operators *, / and **, parentheses, calls and subscripts all
        ' recurse back into MTermQ or MExprQ.
        BNF_head(119) = "<<<MTermQ>>>"
        NBNF(119) = 51
        BNF(119, 1) = "<<<AtomQ>>>"
        BNF(119, 2) = "|||"
        BNF(119, 3) = "{{{"
        BNF(119, 4) = "+"
        BNF(119, 5) = ",,,"
        BNF(119, 6) = "-"
        BNF(119, 7) = "}}}"
        BNF(119, 8) = "<<<MTermQ>>>"
        BNF(119, 9) = "|||"
        BNF(119, 10) = "<<<MTermQ>>>"
        BNF(119, 11) = "{{{"
        BNF(119, 12) = "*"
        BNF(119, 13) = ",,,"
        BNF(119, 14) = "/"
        BNF(119, 15) = "}}}"
        BNF(119, 16) = "<<<MTermQ>>>"
        BNF(119, 17) = "|||"
        BNF(119, 18) = "<<<MTermQ>>>"
        BNF(119, 19) = "**"
        BNF(119, 20) = "<<<MTermQ>>>"
        BNF(119, 21) = "|||"
        BNF(119, 22) = "("
        BNF(119, 23) = "<<<MExprQ>>>"
        BNF(119, 24) = ")"
        BNF(119, 25) = "|||"
        BNF(119, 26) = "<<<VarQ>>>"
        BNF(119, 27) = "("
        BNF(119, 28) = ")"
        BNF(119, 29) = "|||"
        BNF(119, 30) = "<<<VarQ>>>"
        BNF(119, 31) = "("
        BNF(119, 32) = "<<<RangeQ>>>"
        BNF(119, 33) = ")"
        BNF(119, 34) = "|||"
        ' This alternative gives a parenthesized pair of numbers, as in "(1.0, 2.0)". It is
        ' written separately from the general parenthesized expression above it.
        BNF(119, 35) = "("
        BNF(119, 36) = "<<<NumberQ>>>"
        BNF(119, 37) = ","
        BNF(119, 38) = "<<<NumberQ>>>"
        BNF(119, 39) = ")"
        BNF(119, 40) = "|||"
        BNF(119, 41) = "<<<SpecialForm1>>>"
        BNF(119, 42) = "|||"
        BNF(119, 43) = "<<<ImpliedDoQ>>>"
        BNF(119, 44) = "|||"
        BNF(119, 45) = "<<<ArrayConstructQ>>>"
        BNF(119, 46) = "|||"
        BNF(119, 47) = "{{{"
        BNF(119, 48) = "<<<ObjectQ>>>"
        BNF(119, 49) = ",,,"
        BNF(119, 50) = "<<<ObjectSingleQ>>>"
        BNF(119, 51) = "}}}"

        ' This rule gives a name with a subscript list followed by a parenthesized range, as in
        ' "s(i)(1:3)".
        BNF_head(120) = "<<<SpecialForm1>>>"
        NBNF(120) = 11
        BNF(120, 1) = "<<<VarQ>>>"
        BNF(120, 2) = "("
        BNF(120, 3) = "{{{"
        BNF(120, 4) = "<<<ListQ>>>"
        BNF(120, 5) = ",,,"
        BNF(120, 6) = "<<<ListItemQ>>>"
        BNF(120, 7) = "}}}"
        BNF(120, 8) = ")"
        BNF(120, 9) = "("
        BNF(120, 10) = "<<<RangeQ>>>"
        BNF(120, 11) = ")"

        BNF_head(121) = "<<<SpecialForm2>>>"
        NBNF(121) = 1
        BNF(121, 1) = "<<<not_yet>>>"

        ' The separator group allows either "," or ";" between items. For "a, b; c", ListItemQ
        ' takes "a", "," follows, and the recursive ListQ covers "b; c".
        BNF_head(122) = "<<<ListQ>>>"
        NBNF(122) = 11
        BNF(122, 1) = "<<<ListItemQ>>>"
        BNF(122, 2) = "{{{"
        BNF(122, 3) = ","
        BNF(122, 4) = ",,,"
        BNF(122, 5) = ";"
        BNF(122, 6) = "}}}"
        BNF(122, 7) = "{{{"
        BNF(122, 8) = "<<<ListQ>>>"
        BNF(122, 9) = ",,,"
        BNF(122, 10) = "<<<ListItemQ>>>"
        BNF(122, 11) = "}}}"


        ' This rule has eight alternatives, split by "|||" at items 2, 4, 13, 18, 20, 22 and 26.
        ' One of them is the repeat form <<<IntegerQ>>> "*" <<<ListItemQ>>>, as in "3*0.0", and a
        ' lone "*" is also an item.
        BNF_head(123) = "<<<ListItemQ>>>"
        NBNF(123) = 27
        BNF(123, 1) = "<<<RangeQ>>>"
        BNF(123, 2) = "|||"
        BNF(123, 3) = "<<<assignment_StmtQ>>>"
        BNF(123, 4) = "|||"
        BNF(123, 5) = "<<<ExprQ>>>"
        BNF(123, 6) = "/"
        BNF(123, 7) = "{{{"
        BNF(123, 8) = "<<<ListQ>>>"
        BNF(123, 9) = ",,,"
        BNF(123, 10) = "<<<ListItemQ>>>"
        BNF(123, 11) = "}}}"

        BNF(123, 12) = "/"
        BNF(123, 13) = "|||"
        BNF(123, 14) = "<<<ExprQ>>>"
        BNF(123, 15) = "/"
        BNF(123, 16) = "<<<ExprQ>>>"
        BNF(123, 17) = "/"

        BNF(123, 18) = "|||"
        BNF(123, 19) = "*"
        BNF(123, 20) = "|||"
        BNF(123, 21) = "<<<ExprQ>>>"
        BNF(123, 22) = "|||"
        BNF(123, 23) = "<<<IntegerQ>>>"
        BNF(123, 24) = "*"
        BNF(123, 25) = "<<<ListItemQ>>>"

        BNF(123, 26) = "|||"

        BNF(123, 27) = "<<<Triplet>>>"

        ' This rule is the same list group used throughout the table, wrapped in literal
        ' parentheses.
        BNF_head(124) = "<<<ParenListQ>>>"
        NBNF(124) = 7
        BNF(124, 1) = "("
        BNF(124, 2) = "{{{"
        BNF(124, 3) = "<<<ListQ>>>"
        BNF(124, 4) = ",,,"
        BNF(124, 5) = "<<<ListItemQ>>>"
        BNF(124, 6) = "}}}"
        BNF(124, 7) = ")"

        ' This rule has six alternatives, each joining operands with "//", as in "'ab' // name".
        ' The last is a lone string term.
        BNF_head(125) = "<<<SExprQ>>>"
        NBNF(125) = 21
        BNF(125, 1) = "<<<STermQ>>>"
        BNF(125, 2) = "//"
        BNF(125, 3) = "<<<SExprQ>>>"
        BNF(125, 4) = "|||"
        BNF(125, 5) = "<<<MTermQ>>>"
        BNF(125, 6) = "//"
        BNF(125, 7) = "<<<SExprQ>>>"
        BNF(125, 8) = "|||"
        BNF(125, 9) = "<<<SExprQ>>>"
        BNF(125, 10) = "//"
        BNF(125, 11) = "<<<MTermQ>>>"
        BNF(125, 12) = "|||"
        BNF(125, 13) = "<<<MExprQ>>>"
        BNF(125, 14) = "//"
        BNF(125, 15) = "<<<MTermQ>>>"
        BNF(125, 16) = "|||"
        BNF(125, 17) = "<<<VarQ>>>"
        BNF(125, 18) = "//"
        BNF(125, 19) = "<<<VarQ>>>"
        BNF(125, 20) = "|||"
        BNF(125, 21) = "<<<STermQ>>>"

        BNF_head(126) = "<<<STermQ>>>"
        NBNF(126) = 1
        BNF(126, 1) = "<<<StrgQ>>>"

        ' This rule has five alternatives for the colon forms ":", ":n", "1:", "1:n" and "1:*",
        ' with the bounds written as <<<MexprQ>>>.
        BNF_head(127) = "<<<RangeQ>>>"
        NBNF(127) = 15
        BNF(127, 1) = ":"
        BNF(127, 2) = "|||"
        BNF(127, 3) = ":"
        BNF(127, 4) = "<<<MexprQ>>>"
        BNF(127, 5) = "|||"
        BNF(127, 6) = "<<<MexprQ>>>"
        BNF(127, 7) = ":"
        BNF(127, 8) = "|||"
        BNF(127, 9) = "<<<MexprQ>>>"
        BNF(127, 10) = ":"
        BNF(127, 11) = "<<<MexprQ>>>"
        BNF(127, 12) = "|||"
        BNF(127, 13) = "<<<MexprQ>>>"
        BNF(127, 14) = ":"
        BNF(127, 15) = "*"

        ' This rule has twelve comparison operators in one group, both the dotted and the symbolic
        ' forms, so "i .le. n" and "i <= n" have the same layout. A logical expression may stand
        ' on the left but not on the right.
        BNF_head(128) = "<<<RExprQ>>>"
        NBNF(128) = 37
        BNF(128, 1) = "{{{"
        BNF(128, 2) = "<<<MExprQ>>>"
        BNF(128, 3) = ",,,"
        BNF(128, 4) = "<<<SExprQ>>>"
        BNF(128, 5) = ",,,"
        BNF(128, 6) = "<<<LExprQ>>>"
        BNF(128, 7) = "}}}"
        BNF(128, 8) = "{{{"
        BNF(128, 9) = ".gt."
        BNF(128, 10) = ",,,"
        BNF(128, 11) = ".ge."
        BNF(128, 12) = ",,,"
        BNF(128, 13) = ".lt."
        BNF(128, 14) = ",,,"
        BNF(128, 15) = ".le."
        BNF(128, 16) = ",,,"
        BNF(128, 17) = ".eq."
        BNF(128, 18) = ",,,"
        BNF(128, 19) = ".ne."
        BNF(128, 20) = ",,,"
        BNF(128, 21) = ">"
        BNF(128, 22) = ",,,"
        BNF(128, 23) = "<"
        BNF(128, 24) = ",,,"
        BNF(128, 25) = "=="
        BNF(128, 26) = ",,,"
        BNF(128, 27) = "<="
        BNF(128, 28) = ",,,"
        BNF(128, 29) = ">="
        BNF(128, 30) = ",,,"
        BNF(128, 31) = "/="
        BNF(128, 32) = "}}}"

        BNF(128, 33) = "{{{"
        BNF(128, 34) = "<<<MExprQ>>>"
        BNF(128, 35) = ",,,"
        BNF(128, 36) = "<<<SExprQ>>>"
        BNF(128, 37) = "}}}"

        ' This rule has six alternatives, two of them the literal logical constants ".true." and
        ' ".false.".
        BNF_head(129) = "<<<RTermQ>>>"
        NBNF(129) = 15
        BNF(129, 1) = "("
        BNF(129, 2) = "<<<RExprQ>>>"
        BNF(129, 3) = ")"
        BNF(129, 4) = "|||"
        BNF(129, 5) = "<<<MExprQ>>>"
        BNF(129, 6) = "|||"
        BNF(129, 7) = "<<<SExprQ>>>"
        BNF(129, 8) = "|||"
        BNF(129, 9) = "("
        BNF(129, 10) = "<<<LExprQ>>>"
        BNF(129, 11) = ")"
        BNF(129, 12) = "|||"
        BNF(129, 13) = ".true."
        BNF(129, 14) = "|||"
        BNF(129, 15) = ".false."

        ' This rule is right-recursive like MExprQ. "a .and. b .or. c" takes LTermQ "a", ".and.",
        ' then LExprQ "b .or. c".
        BNF_head(130) = "<<<LExprQ>>>"
        NBNF(130) = 13
        BNF(130, 1) = "<<<LTermQ>>>"
        BNF(130, 2) = "{{{"
        BNF(130, 3) = ".and."
        BNF(130, 4) = ",,,"
        BNF(130, 5) = ".or."
        BNF(130, 6) = ",,,"
        BNF(130, 7) = ".eqv."
        BNF(130, 8) = ",,,"
        BNF(130, 9) = ".neqv."
        BNF(130, 10) = "}}}"
        BNF(130, 11) = "<<<LExprQ>>>"
        BNF(130, 12) = "|||"
        BNF(130, 13) = "<<<LTermQ>>>"

        ' This rule has seven alternatives. ".not." appears in three of them, applied to a logical
        ' term, an atom or a function reference.
        BNF_head(131) = "<<<LTermQ>>>"
        NBNF(131) = 20
        BNF(131, 1) = ".true."
        BNF(131, 2) = "|||"
        BNF(131, 3) = ".false."
        BNF(131, 4) = "|||"
        BNF(131, 5) = "("
        BNF(131, 6) = "<<<LExprQ>>>"
        BNF(131, 7) = ")"
        BNF(131, 8) = "|||"
        BNF(131, 9) = ".not."
        BNF(131, 10) = "<<<LTermQ>>>"
        BNF(131, 11) = "|||"

        BNF(131, 12) = ".not."
        BNF(131, 13) = "<<<AtomQ>>>"
        BNF(131, 14) = "|||"
        BNF(131, 15) = ".not."
        BNF(131, 16) = "<<<FunQ>>>"
        BNF(131, 17) = "|||"
        BNF(131, 18) = "<<<RExprQ>>>"
        BNF(131, 19) = "|||"
        BNF(131, 20) = "<<<MTermQ>>>"

        ' This rule has two alternatives, a call with a parenthesized list and a call with empty
        ' parentheses, as in "f()".
        BNF_head(132) = "<<<FunQ>>>"
        NBNF(132) = 12
        BNF(132, 1) = "<<<VarQ>>>"
        BNF(132, 2) = "("
        BNF(132, 3) = "{{{"
        BNF(132, 4) = "<<<ListQ>>>"
        BNF(132, 5) = ",,,"
        BNF(132, 6) = "<<<ListItemQ>>>"
        BNF(132, 7) = "}}}"
        BNF(132, 8) = ")"
        BNF(132, 9) = "|||"
        BNF(132, 10) = "<<<VarQ>>>"
        BNF(132, 11) = "("
        BNF(132, 12) = ")"

        ' "(" and "/" are separate items at both ends, as in "(/ 1, 2, 3 /)".
        BNF_head(133) = "<<<ArrayConstructQ>>>"
        NBNF(133) = 9
        BNF(133, 1) = "("
        BNF(133, 2) = "/"
        BNF(133, 3) = "{{{"
        BNF(133, 4) = "<<<ListQ>>>"
        BNF(133, 5) = ",,,"
        BNF(133, 6) = "<<<ListItemQ>>>"
        BNF(133, 7) = "}}}"
        BNF(133, 8) = "/"
        BNF(133, 9) = ")"

        ' For "(a(i), i = 1, n)", MExprQ takes "a(i)", VarQ takes "i" and the list group takes "1,
        ' n" before the closing ")".
        BNF_head(134) = "<<<ImpliedDoQ>>>"
        NBNF(134) = 11
        BNF(134, 1) = "("
        BNF(134, 2) = "<<<MExprQ>>>"
        BNF(134, 3) = ","
        BNF(134, 4) = "<<<VarQ>>>"
        BNF(134, 5) = "="
        BNF(134, 6) = "{{{"
        BNF(134, 7) = "<<<ListQ>>>"
        BNF(134, 8) = ",,,"
        BNF(134, 9) = "<<<ListItemQ>>>"
        BNF(134, 10) = "}}}"
        BNF(134, 11) = ")"

        ' This rule has seven alternatives, split by "|||" at items 6, 11, 15, 20, 23 and 27. They
        ' cover "1:n:2", ":n:2", "1::2", "1:n:", "::2", ":n:" and "1::", and "::" is a single item
        ' wherever it appears.
        BNF_head(135) = "<<<Triplet>>>"
        NBNF(135) = 29
        BNF(135, 1) = "<<<MExprQ>>>"
        BNF(135, 2) = ":"
        BNF(135, 3) = "<<<MExprQ>>>"
        BNF(135, 4) = ":"
        BNF(135, 5) = "<<<MExprQ>>>"
        BNF(135, 6) = "|||"

        BNF(135, 7) = ":"
        BNF(135, 8) = "<<<MExprQ>>>"
        BNF(135, 9) = ":"
        BNF(135, 10) = "<<<MExprQ>>>"
        BNF(135, 11) = "|||"

        BNF(135, 12) = "<<<MExprQ>>>"
        BNF(135, 13) = "::"
        BNF(135, 14) = "<<<MExprQ>>>"
        BNF(135, 15) = "|||"

        BNF(135, 16) = "<<<MExprQ>>>"
        BNF(135, 17) = ":"
        BNF(135, 18) = "<<<MExprQ>>>"
        BNF(135, 19) = ":"
        BNF(135, 20) = "|||"

        BNF(135, 21) = "::"
        BNF(135, 22) = "<<<MExprQ>>>"
        BNF(135, 23) = "|||"

        BNF(135, 24) = ":"
        BNF(135, 25) = "<<<MExprQ>>>"
        BNF(135, 26) = ":"
        BNF(135, 27) = "|||"

        BNF(135, 28) = "<<<MExprQ>>>"
        BNF(135, 29) = "::"

        ' Two alternatives start with ObjectSingleQ itself, so "a(i)" and "f()" grow from a bare
        ' name by repeated suffixes, as in "a(i)(j)".
        BNF_head(136) = "<<<ObjectSingleQ>>>"
        NBNF(136) = 18
        BNF(136, 1) = "<<<VarQ>>>"
        BNF(136, 2) = "|||"
        BNF(136, 3) = "("
        BNF(136, 4) = "<<<ObjectQ>>>"
        BNF(136, 5) = ")"
        BNF(136, 6) = "|||"
        BNF(136, 7) = "<<<ObjectSingleQ>>>"
        BNF(136, 8) = "("
        BNF(136, 9) = ")"
        BNF(136, 10) = "|||"
        BNF(136, 11) = "<<<ObjectSingleQ>>>"
        BNF(136, 12) = "("
        BNF(136, 13) = "{{{"
        BNF(136, 14) = "<<<ListQ>>>"
        BNF(136, 15) = ",,,"
        BNF(136, 16) = "<<<ListItemQ>>>"
        BNF(136, 17) = "}}}"
        BNF(136, 18) = ")"

        ' Either "." or "%" may join components. "a%b%c" takes ObjectSingleQ "a", "%" and then
        ' ObjectQ "b%c". The third alternative starts with the joiner and has no leading object.
        BNF_head(137) = "<<<ObjectQ>>>"
        NBNF(137) = 24
        BNF(137, 1) = "<<<ObjectSingleQ>>>"
        BNF(137, 2) = "|||"

        BNF(137, 3) = "<<<ObjectSingleQ>>>"
        BNF(137, 4) = "{{{"
        BNF(137, 5) = "."
        BNF(137, 6) = ",,,"
        BNF(137, 7) = "%"
        BNF(137, 8) = "}}}"
        BNF(137, 9) = "{{{"
        BNF(137, 10) = "<<<ObjectQ>>>"
        BNF(137, 11) = ",,,"
        BNF(137, 12) = "<<<ObjectSingleQ>>>"
        BNF(137, 13) = "}}}"

        BNF(137, 14) = "|||"
        BNF(137, 15) = "{{{"
        BNF(137, 16) = "."
        BNF(137, 17) = ",,,"
        BNF(137, 18) = "%"
        BNF(137, 19) = "}}}"
        BNF(137, 20) = "{{{"
        BNF(137, 21) = "<<<ObjectQ>>>"
        BNF(137, 22) = ",,,"
        BNF(137, 23) = "<<<ObjectSingleQ>>>"
        BNF(137, 24) = "}}}"

        BNF_head(138) = "<<<VectorQ>>>"
        NBNF(138) = 1
        BNF(138, 1) = "<<<not_yet>>>"

        BNF_head(139) = "<<<ArgList>>>"
        NBNF(139) = 1
        BNF(139, 1) = "<<<not_yet>>>"

        ' The logical constants are atoms here as well as in LTermQ and RTermQ.
        BNF_head(140) = "<<<AtomQ>>>"
        NBNF(140) = 7
        BNF(140, 1) = "<<<VarQ>>>"
        BNF(140, 2) = "|||"
        BNF(140, 3) = "<<<NumberQ>>>"
        BNF(140, 4) = "|||"
        BNF(140, 5) = ".true."
        BNF(140, 6) = "|||"
        BNF(140, 7) = ".false."

        ' Rules 141 to 149 close the table. Each NBNF value in that range matches its last column,
        ' for example NBNF(145) = 39 for four alternatives of lengths 4, 4, 15 and 13 plus 3
        ' separators.
        BNF_head(141) = "<<<NumberQ>>>"
        NBNF(141) = 5
        BNF(141, 1) = "<<<IntegerQ>>>"
        BNF(141, 2) = "|||"
        BNF(141, 3) = "<<<ReaLQ>>>"
        BNF(141, 4) = "|||"
        BNF(141, 5) = "<<<RealExpQ>>>"

        BNF_head(142) = "<<<MulTermQ>>>"
        NBNF(142) = 3
        BNF(142, 1) = "<<<ExprQ>>>"
        BNF(142, 2) = "*"
        BNF(142, 3) = "<<<ExprQ>>>"

        BNF_head(143) = "<<<DivTermQ>>>"
        NBNF(143) = 3
        BNF(143, 1) = "<<<ExprQ>>>"
        BNF(143, 2) = "/"
        BNF(143, 3) = "<<<ExprQ>>>"

        BNF_head(144) = "<<<ParenTermQ>>>"
        NBNF(144) = 3
        BNF(144, 1) = "("
        BNF(144, 2) = "<<<ExprQ>>>"
        BNF(144, 3) = ")"

        ' In the third and fourth alternatives, the choice "(", "1", "/", "2", ")" is five items
        ' forming one choice, alongside "0.5" and ".5". So "(x*x + y*y)**0.5" and "(x*x +
        ' y*y)**(1/2)" have the same layout.
        BNF_head(145) = "<<<SqrtTermQ>>>"
        NBNF(145) = 39
        BNF(145, 1) = "sqrt"
        BNF(145, 2) = "("
        BNF(145, 3) = "<<<ExprQ>>>"
        BNF(145, 4) = ")"

        BNF(145, 5) = "|||"
        BNF(145, 6) = "dsqrt"
        BNF(145, 7) = "("
        BNF(145, 8) = "<<<ExprQ>>>"
        BNF(145, 9) = ")"

        BNF(145, 10) = "|||"
        BNF(145, 11) = "("
        BNF(145, 12) = "<<<MExprQ>>>"
        BNF(145, 13) = ")"
        BNF(145, 14) = "**"
        BNF(145, 15) = "{{{"
        BNF(145, 16) = "0.5"
        BNF(145, 17) = ",,,"
        BNF(145, 18) = ".5"
        BNF(145, 19) = ",,,"
        BNF(145, 20) = "("
        BNF(145, 21) = "1"
        BNF(145, 22) = "/"
        BNF(145, 23) = "2"
        BNF(145, 24) = ")"
        BNF(145, 25) = "}}}"

        BNF(145, 26) = "|||"
        BNF(145, 27) = "<<<MTermQ>>>"
        BNF(145, 28) = "**"
        BNF(145, 29) = "{{{"
        BNF(145, 30) = "0.5"
        BNF(145, 31) = ",,,"
        BNF(145, 32) = ".5"
        BNF(145, 33) = ",,,"
        BNF(145, 34) = "("
        BNF(145, 35) = "1"
        BNF(145, 36) = "/"
        BNF(145, 37) = "2"
        BNF(145, 38) = ")"
        BNF(145, 39) = "}}}"

        BNF_head(146) = "<<<AbsTermQ>>>"
        NBNF(146) = 9
        BNF(146, 1) = "abs"
        BNF(146, 2) = "("
        BNF(146, 3) = "<<<ExprQ>>>"
        BNF(146, 4) = ")"
        BNF(146, 5) = "|||"
        BNF(146, 6) = "dabs"
        BNF(146, 7) = "("
        BNF(146, 8) = "<<<ExprQ>>>"
        BNF(146, 9) = ")"

        BNF_head(147) = "<<<ExpnTermQ>>>"
        NBNF(147) = 3
        BNF(147, 1) = "<<<ExprQ>>>"
        BNF(147, 2) = "**"
        BNF(147, 3) = "<<<ExprQ>>>"

        BNF_head(148) = "<<<ModExprQ>>>"
        NBNF(148) = 3
        BNF(148, 1) = "<<<MExprQ>>>"
        BNF(148, 2) = "mod"
        BNF(148, 3) = "<<<MExprQ>>>"

        ' This rule is the word "real" followed by the usual list-or-item group, as in "real a,
        ' b".
        BNF_head(149) = "<<<AAA>>>"
        NBNF(149) = 6
        BNF(149, 1) = "real"
        BNF(149, 2) = "{{{"
        BNF(149, 3) = "<<<ListQ>>>"
        BNF(149, 4) = ",,,"
        BNF(149, 5) = "<<<ListItemQ>>>"
        BNF(149, 6) = "}}}"

        '********************************************************************************
        ' 1st: Must have a corresponding  END Strg to terminate block
        ' 2nd: May contain other blocks nested with
        '      their end defined
        NType2 = 5
        ' This table is index-matched, so Type2StrgA(k) and Type2StrgB(k) must always be set
        ' together, and NType2 counts the pairs. For example, pair 3 pairs "type point"
        ' (derived_type_def) with "end type" (end_derived_type_def). A sixth pair needs both
        ' entries at index 6 and NType2 raised to 6.
        Type2StrgA(1) = "<<<Structure_StmtQ>>>"
        Type2StrgB(1) = "<<<End_Structure_StmtQ>>>"
        Type2StrgA(2) = "<<<Interface_DefQ>>>"
        Type2StrgB(2) = "<<<End_Interface_DefQ>>>"
        Type2StrgA(3) = "<<<derived_type_def>>>"
        Type2StrgB(3) = "<<<end_derived_type_def>>>"
        Type2StrgA(4) = "<<<Where_blk_hdr>>>"
        Type2StrgB(4) = "<<<end_where_StmtQ>>>"
        Type2StrgA(5) = "<<<Block_Data_StmtQ>>>"
        Type2StrgB(5) = "<<<end_block_StmtQ>>>"
        '********************************************************************************
        ' 1st: MAY have a corresponding  dependent statements to terminate block
        '      like else, elseif  for if
        ' 2nd: May contain other blocks nested with
        '      their end defined
        NType3 = 7
        ' Column 1 of each of the NType3 rows names a block kind. The other four columns hold
        ' related rule names. Only rows 1 to 3 use one, placing format_StmtQ in column 2 for
        ' executable, input and output statements. Columns 3 to 5 are blank in every row.
        Type3Strg(1, 1) = "<<<ExeQ>>>"
        Type3Strg(1, 2) = "<<<format_StmtQ>>>"
        Type3Strg(1, 3) = ""
        Type3Strg(1, 4) = ""
        Type3Strg(1, 5) = ""

        Type3Strg(2, 1) = "<<<Input_StmtQ>>>"
        Type3Strg(2, 2) = "<<<format_StmtQ>>>"
        Type3Strg(2, 3) = ""
        Type3Strg(2, 4) = ""
        Type3Strg(2, 5) = ""

        Type3Strg(3, 1) = "<<<Output_StmtQ>>>"
        Type3Strg(3, 2) = "<<<format_StmtQ>>>"
        Type3Strg(3, 3) = ""
        Type3Strg(3, 4) = ""
        Type3Strg(3, 5) = ""

        ' Rows 4 to 7 use column 1 only. MiscIO, HeaderQ, CommentQ and Include_Stmt have no
        ' related rule listed in columns 2 to 5.
        Type3Strg(4, 1) = "<<<MiscIO>>>"
        Type3Strg(4, 2) = ""
        Type3Strg(4, 3) = ""
        Type3Strg(4, 4) = ""
        Type3Strg(4, 5) = ""

        Type3Strg(5, 1) = "<<<HeaderQ>>>"
        Type3Strg(5, 2) = ""
        Type3Strg(5, 3) = ""
        Type3Strg(5, 4) = ""
        Type3Strg(5, 5) = ""

        Type3Strg(6, 1) = "<<<CommentQ>>>"
        Type3Strg(6, 2) = ""
        Type3Strg(6, 3) = ""
        Type3Strg(6, 4) = ""
        Type3Strg(6, 5) = ""

        Type3Strg(7, 1) = "<<<Include_Stmt>>>"
        Type3Strg(7, 2) = ""
        Type3Strg(7, 3) = ""
        Type3Strg(7, 4) = ""
        Type3Strg(7, 5) = ""

    End Sub

End Module
