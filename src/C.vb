' Loads a C and C++ statement grammar into shared string tables. Rule i gets its name in
' BNF_head(i), its cell count in NBNF(i) and its tokens, one per cell, in BNF(i, 1) to BNF(i,
' NBNF(i)); N_BNF_Item holds the highest rule number. Rows refer to other rules by their
' '<<<Name>>>' text rather than by index, so each such reference stands for the row whose BNF_head
' holds the same text. After the rule rows, C_BNF_BLK fills the Type2StrgA/Type2StrgB name pairs
' counted by NType2 and the Type3Strg rows counted by NType3. The routine only writes, so any code
' that reads these tables has to run after it.
Imports OC.Form1

''' <summary>
''' Declares no fields of its own; its one routine writes every table by bare name, so the module
''' only carries the grammar data.
''' </summary>
Module C
    ''' <summary>
    ''' Takes no arguments and returns nothing, so its whole effect is the cell writes below. It
    ''' clears nothing first, so cells past NBNF(i) in a row, and rows past N_BNF_Item, keep
    ''' whatever they held before. Any walk over the tables has to stop at NBNF and N_BNF_Item
    ''' rather than at the array bounds. Running it a second time writes the same values into the
    ''' same cells.
    ''' </summary>
    Public Sub C_BNF_BLK()

        ' Must equal the highest index given a BNF_head below, which is 130 here; the indexes 1 to
        ' 130 are each used once, with no gaps. A rule added as row 131 stays outside this count
        ' unless the count is raised as well.
        N_BNF_Item = 130
        '
        '------------------------- Type_I_Blocks ------------------------
        '
        '
        BNF_head(1) = "<<<TitleQ>>>"
        ' Rule 1 has no tokens of its own: its one cell names rule 2, so <<<TitleQ>>> changes
        ' whenever rule 2 changes.
        NBNF(1) = 1
        BNF(1, 1) = "<<<Function_StmtQ>>>"
        '
        '
        BNF_head(2) = "<<<Function_StmtQ>>>"
        ' 209 is the index of the last cell written for this row, BNF(2, 209). Every NBNF value in
        ' this routine equals its row's last written index, and a cell added without raising the
        ' count falls outside the row. The eleven '|||' cells split the row into twelve
        ' alternatives: six are spelled out in full, and six are references, one to rule 4 and
        ' five to rules 6 to 10.
        NBNF(2) = 209
        ' In these rows '[[[' and ']]]' enclose an optional group, '{{{' and '}}}' enclose a
        ' choice whose options are split by ',,,', and '|||' splits the whole alternatives of a
        ' rule. The first alternative therefore reads as follows: optional 'virtual', an optional
        ' name, an optional 'Name ::' scope, optional 'inline', optional 'void', an optional name,
        ' optional 'winapi', a required name, the parenthesised argument text, optional 'const'
        ' and '{'.
        BNF(2, 1) = "[[["
        BNF(2, 2) = "virtual"
        BNF(2, 3) = "]]]"
        BNF(2, 4) = "[[["
        BNF(2, 5) = "<<<VarQx>>>"
        BNF(2, 6) = "]]]"
        BNF(2, 7) = "[[["
        BNF(2, 8) = "<<<VarQ>>>"
        BNF(2, 9) = "::"
        BNF(2, 10) = "]]]"
        BNF(2, 11) = "[[["
        BNF(2, 12) = "inline"
        BNF(2, 13) = "]]]"
        BNF(2, 14) = "[[["
        BNF(2, 15) = "void"
        BNF(2, 16) = "]]]"
        BNF(2, 17) = "[[["
        BNF(2, 18) = "<<<VarQx>>>"
        BNF(2, 19) = "]]]"
        BNF(2, 20) = "[[["
        BNF(2, 21) = "winapi"
        BNF(2, 22) = "]]]"
        ' The optional groups are taken only in the listed order, so in this alternative the scope
        ' group comes before 'inline' and 'void'. For example, 'virtual void draw() const {' lines
        ' up as virtual, void, draw as this required name, empty parentheses with the optional
        ' <<<Anything>>> left out, const and '{'.
        BNF(2, 23) = "<<<VarQx>>>"
        BNF(2, 24) = "("
        BNF(2, 25) = "[[["
        BNF(2, 26) = "<<<Anything>>>"
        BNF(2, 27) = "]]]"
        BNF(2, 28) = ")"
        BNF(2, 29) = "[[["
        BNF(2, 30) = "const"
        BNF(2, 31) = "]]]"
        BNF(2, 32) = "{"
        ' This second alternative is only a reference to rule 4. Constructor headers with an
        ' initializer written after ':' or '::' are therefore spelled in that row, not here.
        BNF(2, 33) = "|||"
        BNF(2, 34) = "<<<Function_StmtQ1>>>"
        BNF(2, 35) = "|||" 'assign
        BNF(2, 36) = "[[["  'Ctor
        BNF(2, 37) = "virtual"
        BNF(2, 38) = "]]]"
        BNF(2, 39) = "[[["
        BNF(2, 40) = "<<<VarQx>>>"
        BNF(2, 41) = "]]]"
        BNF(2, 42) = "[[["
        BNF(2, 43) = "<<<VarQ>>>"
        BNF(2, 44) = "::"
        BNF(2, 45) = "]]]"
        ' The '~' before the name marks this alternative as a destructor header. For example,
        ' 'Shape::~Shape() {' lines up as the 'Shape ::' scope group, '~', Shape, empty
        ' parentheses and '{'.
        BNF(2, 46) = "~"
        BNF(2, 47) = "<<<VarQ>>>"
        BNF(2, 48) = "("
        BNF(2, 49) = "[[["
        BNF(2, 50) = "<<<Anything>>>"
        BNF(2, 51) = "]]]"
        BNF(2, 52) = ")"
        BNF(2, 53) = "{"
        BNF(2, 54) = "|||" 'Ctor
        BNF(2, 55) = "[[["
        BNF(2, 56) = "virtual"
        BNF(2, 57) = "]]]"
        BNF(2, 58) = "[[["
        BNF(2, 59) = "void"
        BNF(2, 60) = "]]]"
        BNF(2, 61) = "[[["      'Ctor
        ' This alternative lets the return type be one of six built-in names and places that type
        ' before the scope group. For example, 'int Counter::get(int i) const {' lines up as int,
        ' 'Counter ::', get, the argument text in the optional <<<Anything>>> slot, const and '{'.
        BNF(2, 62) = "{{{"
        BNF(2, 63) = "int"
        BNF(2, 64) = ",,,"
        BNF(2, 65) = "char"
        BNF(2, 66) = ",,,"
        BNF(2, 67) = "float"
        BNF(2, 68) = ",,,"
        BNF(2, 69) = "double"
        BNF(2, 70) = ",,,"
        BNF(2, 71) = "bool"
        BNF(2, 72) = ",,,"
        BNF(2, 73) = "string"
        BNF(2, 74) = "}}}"
        BNF(2, 75) = "]]]"
        BNF(2, 76) = "[[[" 'Ctor
        BNF(2, 77) = "<<<VarQ>>>"
        BNF(2, 78) = "::"
        BNF(2, 79) = "]]]"
        BNF(2, 80) = "<<<VarQ>>>"
        BNF(2, 81) = "("
        BNF(2, 82) = "[[["
        BNF(2, 83) = "<<<Anything>>>"
        BNF(2, 84) = "]]]"
        BNF(2, 85) = ")"
        BNF(2, 86) = "[[["  'function call
        BNF(2, 87) = "const"
        BNF(2, 88) = "]]]"
        BNF(2, 89) = "{"
        BNF(2, 90) = "|||" ' function decl w/ const
        ' From this cell through cell 132, the scope group is followed by a required name and a
        ' required operator choice. For example, 'bool Vec::operator==(Vec o) {' lines up as bool,
        ' 'Vec ::', operator, '==', the argument text and '{'. This alternative has no slot for a
        ' 'const' after the closing parenthesis.
        BNF(2, 91) = "[[["
        BNF(2, 92) = "const"
        BNF(2, 93) = "]]]"
        BNF(2, 94) = "[[["                                'function  parameters
        BNF(2, 95) = "{{{"
        BNF(2, 96) = "int"
        BNF(2, 97) = ",,,"
        BNF(2, 98) = "char"
        BNF(2, 99) = ",,,"
        BNF(2, 100) = "float"
        BNF(2, 101) = ",,,"
        BNF(2, 102) = "double"
        BNF(2, 103) = ",,,"
        BNF(2, 104) = "bool"
        BNF(2, 105) = ",,,"
        BNF(2, 106) = "string"
        BNF(2, 107) = "}}}"
        BNF(2, 108) = "]]]"
        BNF(2, 109) = "[[["
        BNF(2, 110) = "<<<VarQ>>>"
        BNF(2, 111) = "::"
        BNF(2, 112) = "]]]"
        BNF(2, 113) = "<<<VarQ>>>"
        BNF(2, 114) = "{{{"
        BNF(2, 115) = "=="
        BNF(2, 116) = ",,,"
        BNF(2, 117) = "!="
        BNF(2, 118) = ",,,"
        BNF(2, 119) = "+"
        BNF(2, 120) = ",,,"
        BNF(2, 121) = "-"
        BNF(2, 122) = ",,,"
        BNF(2, 123) = "*"
        BNF(2, 124) = ",,,"
        BNF(2, 125) = "/"
        BNF(2, 126) = "}}}"
        BNF(2, 127) = "("
        BNF(2, 128) = "[[["
        BNF(2, 129) = "<<<Anything>>>"
        BNF(2, 130) = "]]]"
        BNF(2, 131) = ")"
        BNF(2, 132) = "{"
        BNF(2, 133) = "|||" ' method
        BNF(2, 134) = "[[["
        BNF(2, 135) = "const"
        BNF(2, 136) = "]]]"
        BNF(2, 137) = "[[["
        BNF(2, 138) = "<<<VarQ>>>"
        BNF(2, 139) = "::"
        BNF(2, 140) = "]]]"

        ' This copy of the type choice adds 'complex' as a seventh option. In this alternative the
        ' operator choice at cells 164 to 176 is optional, so 'complex add(complex z) {' fits with
        ' no operator at all, and so does 'complex operator+(complex z) {'.
        BNF(2, 141) = "[[["                                'function  parameters
        BNF(2, 142) = "{{{"
        BNF(2, 143) = "int"
        BNF(2, 144) = ",,,"
        BNF(2, 145) = "char"
        BNF(2, 146) = ",,,"
        BNF(2, 147) = "float"
        BNF(2, 148) = ",,,"
        BNF(2, 149) = "double"
        BNF(2, 150) = ",,,"
        BNF(2, 151) = "bool"
        BNF(2, 152) = ",,,"
        BNF(2, 153) = "string"
        BNF(2, 154) = ",,,"
        BNF(2, 155) = "complex"
        BNF(2, 156) = "}}}"
        BNF(2, 157) = "]]]"

        BNF(2, 158) = "[[["
        BNF(2, 159) = "<<<VarQ>>>"
        BNF(2, 160) = "::"
        BNF(2, 161) = "]]]"
        BNF(2, 162) = "<<<VarQ>>>"
        BNF(2, 163) = "[[["
        BNF(2, 164) = "{{{"
        BNF(2, 165) = "=="
        BNF(2, 166) = ",,,"
        BNF(2, 167) = "!="
        BNF(2, 168) = ",,,"
        BNF(2, 169) = "+"
        BNF(2, 170) = ",,,"
        BNF(2, 171) = "-"
        BNF(2, 172) = ",,,"
        BNF(2, 173) = "*"
        BNF(2, 174) = ",,,"
        BNF(2, 175) = "/"
        BNF(2, 176) = "}}}"
        BNF(2, 177) = "]]]"

        BNF(2, 178) = "("
        BNF(2, 179) = "[[["
        BNF(2, 180) = "<<<Anything>>>"
        BNF(2, 181) = "]]]"
        BNF(2, 182) = ")"
        BNF(2, 183) = "{"
        BNF(2, 184) = "|||"  'function call with void parameter
        BNF(2, 185) = "[[["
        BNF(2, 186) = "void"
        BNF(2, 187) = "]]]"
        ' Here '*' sits inside the optional scope group, so 'void *Pool::grab(int n) {' lines up
        ' as void, then '* Pool ::', grab, the argument text and '{'. A '*' with no 'Name ::'
        ' after it has no place in this group.
        BNF(2, 188) = "[[["
        BNF(2, 189) = "*"
        BNF(2, 190) = "<<<VarQ>>>"
        BNF(2, 191) = "::"
        BNF(2, 192) = "]]]"
        BNF(2, 193) = "<<<VarQ>>>"
        BNF(2, 194) = "("
        BNF(2, 195) = "[[["
        BNF(2, 196) = "<<<Anything>>>"
        BNF(2, 197) = "]]]"
        BNF(2, 198) = ")"
        BNF(2, 199) = "{"
        BNF(2, 200) = "|||"
        ' The last five alternatives are bare references to rules 6 to 10, and every alternative
        ' in those rows ends in '{'.
        BNF(2, 201) = "<<<Function_StmtQ2>>>"
        BNF(2, 202) = "|||"
        BNF(2, 203) = "<<<Function_StmtQ3>>>"
        BNF(2, 204) = "|||"
        BNF(2, 205) = "<<<Function_StmtQ4>>>"
        BNF(2, 206) = "|||"
        BNF(2, 207) = "<<<Function_StmtQ5>>>"
        BNF(2, 208) = "|||"
        BNF(2, 209) = "<<<Function_StmtQ6>>>"
        '
        '
        BNF_head(3) = "<<<Prototypes>>>"
        ' Prototype forms: the same headers as in rule 2 but without the closing '{'. Six '|||'
        ' cells give seven alternatives. Cells 14 to 44 repeat rule 2's cells 1 to 31 token for
        ' token. The later alternatives repeat rule 2's destructor, typed, operator and pointer
        ' alternatives in the same way. An edit to one of rule 2's header alternatives leaves its
        ' twin here unchanged unless both are edited.
        NBNF(3) = 204
        ' The first alternative has no twin in rule 2. For example, 'void *make(int n)' lines up
        ' as optional void, optional '*', make and the parenthesised argument text, and nothing
        ' follows the ')'.
        BNF(3, 1) = "[[["
        BNF(3, 2) = "void"
        BNF(3, 3) = "]]]"
        BNF(3, 4) = "[[["
        BNF(3, 5) = "*"
        BNF(3, 6) = "]]]"
        BNF(3, 7) = "<<<VarQ>>>"
        BNF(3, 8) = "("
        BNF(3, 9) = "[[["
        BNF(3, 10) = "<<<Anything>>>"
        BNF(3, 11) = "]]]"
        BNF(3, 12) = ")"
        BNF(3, 13) = "|||"
        BNF(3, 14) = "[[["
        BNF(3, 15) = "virtual"
        BNF(3, 16) = "]]]"
        BNF(3, 17) = "[[["
        BNF(3, 18) = "<<<VarQx>>>"
        BNF(3, 19) = "]]]"
        BNF(3, 20) = "[[["
        BNF(3, 21) = "<<<VarQ>>>"
        BNF(3, 22) = "::"
        BNF(3, 23) = "]]]"
        BNF(3, 24) = "[[["
        BNF(3, 25) = "inline"
        BNF(3, 26) = "]]]"
        BNF(3, 27) = "[[["
        BNF(3, 28) = "void"
        BNF(3, 29) = "]]]"
        BNF(3, 30) = "[[["
        BNF(3, 31) = "<<<VarQx>>>"
        BNF(3, 32) = "]]]"
        BNF(3, 33) = "[[["
        BNF(3, 34) = "winapi"
        BNF(3, 35) = "]]]"
        BNF(3, 36) = "<<<VarQx>>>"
        BNF(3, 37) = "("
        BNF(3, 38) = "[[["
        BNF(3, 39) = "<<<Anything>>>"
        BNF(3, 40) = "]]]"
        BNF(3, 41) = ")"
        BNF(3, 42) = "[[["  'class parameters
        BNF(3, 43) = "const"
        BNF(3, 44) = "]]]"

        BNF(3, 45) = "|||"
        BNF(3, 46) = "[[["
        BNF(3, 47) = "virtual"
        BNF(3, 48) = "]]]"
        BNF(3, 49) = "[[["
        BNF(3, 50) = "<<<VarQx>>>"
        BNF(3, 51) = "]]]"
        BNF(3, 52) = "[[["
        BNF(3, 53) = "<<<VarQ>>>"
        BNF(3, 54) = "::"
        BNF(3, 55) = "]]]"

        ' Destructor prototype: 'virtual ~Shape()' lines up as virtual, '~', Shape and empty
        ' parentheses. Rule 5 holds the same '~ Name ( ... )' tail as a row of its own.
        BNF(3, 56) = "~"
        BNF(3, 57) = "<<<VarQ>>>"
        BNF(3, 58) = "("
        BNF(3, 59) = "[[["
        BNF(3, 60) = "<<<Anything>>>"
        BNF(3, 61) = "]]]"
        BNF(3, 62) = ")"
        BNF(3, 63) = "|||"
        BNF(3, 64) = "[[["
        BNF(3, 65) = "virtual"
        BNF(3, 66) = "]]]"
        BNF(3, 67) = "[[["
        BNF(3, 68) = "void"
        BNF(3, 69) = "]]]"
        BNF(3, 70) = "[[["
        BNF(3, 71) = "{{{"
        BNF(3, 72) = "int"
        BNF(3, 73) = ",,,"
        BNF(3, 74) = "char"
        BNF(3, 75) = ",,,"
        BNF(3, 76) = "float"
        BNF(3, 77) = ",,,"
        BNF(3, 78) = "double"
        BNF(3, 79) = ",,,"
        BNF(3, 80) = "bool"
        BNF(3, 81) = ",,,"
        BNF(3, 82) = "string"
        BNF(3, 83) = "}}}"
        BNF(3, 84) = "]]]"
        BNF(3, 85) = "[[["
        BNF(3, 86) = "<<<VarQ>>>"
        BNF(3, 87) = "::"
        BNF(3, 88) = "]]]"
        BNF(3, 89) = "<<<VarQ>>>"
        BNF(3, 90) = "("
        BNF(3, 91) = "[[["
        BNF(3, 92) = "<<<Anything>>>"
        BNF(3, 93) = "]]]"
        BNF(3, 94) = ")"
        BNF(3, 95) = "[[["  'class parameters  begin with const 
        BNF(3, 96) = "const"
        BNF(3, 97) = "]]]"
        BNF(3, 98) = "|||"
        ' This alternative and the one from cell 141 mirror rule 2's operator alternatives. Here
        ' the operator choice is required, while in the later copy it sits inside an optional
        ' group and the type choice also offers 'complex'.
        BNF(3, 99) = "[[["  'class parameters  begin with const 
        BNF(3, 100) = "const"
        BNF(3, 101) = "]]]"
        BNF(3, 102) = "[[["
        BNF(3, 103) = "{{{"
        BNF(3, 104) = "int"
        BNF(3, 105) = ",,,"
        BNF(3, 106) = "char"
        BNF(3, 107) = ",,,"
        BNF(3, 108) = "float"
        BNF(3, 109) = ",,,"
        BNF(3, 110) = "double"
        BNF(3, 111) = ",,,"
        BNF(3, 112) = "bool"
        BNF(3, 113) = ",,,"
        BNF(3, 114) = "string"
        BNF(3, 115) = "}}}"
        BNF(3, 116) = "]]]"

        BNF(3, 117) = "[[["
        BNF(3, 118) = "<<<VarQ>>>"
        BNF(3, 119) = "::"
        BNF(3, 120) = "]]]"
        BNF(3, 121) = "<<<VarQ>>>"
        BNF(3, 122) = "{{{"
        BNF(3, 123) = "=="
        BNF(3, 124) = ",,,"
        BNF(3, 125) = "!="
        BNF(3, 126) = ",,,"
        BNF(3, 127) = "+"
        BNF(3, 128) = ",,,"
        BNF(3, 129) = "-"
        BNF(3, 130) = ",,,"
        BNF(3, 131) = "*"
        BNF(3, 132) = ",,,"
        BNF(3, 133) = "/"
        BNF(3, 134) = "}}}"
        BNF(3, 135) = "("
        BNF(3, 136) = "[[["
        BNF(3, 137) = "<<<Anything>>>"
        BNF(3, 138) = "]]]"
        BNF(3, 139) = ")"
        BNF(3, 140) = "|||"

        BNF(3, 141) = "[[["  'class parameters  begin with const 
        BNF(3, 142) = "const"
        BNF(3, 143) = "]]]"
        BNF(3, 144) = "[[["
        BNF(3, 145) = "<<<VarQ>>>"
        BNF(3, 146) = "::"
        BNF(3, 147) = "]]]"

        BNF(3, 148) = "[[["
        BNF(3, 149) = "{{{"
        BNF(3, 150) = "int"
        BNF(3, 151) = ",,,"
        BNF(3, 152) = "char"
        BNF(3, 153) = ",,,"
        BNF(3, 154) = "float"
        BNF(3, 155) = ",,,"
        BNF(3, 156) = "double"
        BNF(3, 157) = ",,,"
        BNF(3, 158) = "bool"
        BNF(3, 159) = ",,,"
        BNF(3, 160) = "string"
        BNF(3, 161) = ",,,"
        BNF(3, 162) = "complex"
        BNF(3, 163) = "}}}"
        BNF(3, 164) = "]]]"

        BNF(3, 165) = "[[["
        BNF(3, 166) = "<<<VarQ>>>"
        BNF(3, 167) = "::"
        BNF(3, 168) = "]]]"
        BNF(3, 169) = "<<<VarQ>>>"
        ' This optional operator group matches rule 2's cells 163 to 177. For example, 'complex
        ' conj(complex z)' fits with the group left out, and 'complex operator+(complex z)' fits
        ' with operator as the name and '+' from the choice.
        BNF(3, 170) = "[[["
        BNF(3, 171) = "{{{"
        BNF(3, 172) = "=="
        BNF(3, 173) = ",,,"
        BNF(3, 174) = "!="
        BNF(3, 175) = ",,,"
        BNF(3, 176) = "+"
        BNF(3, 177) = ",,,"
        BNF(3, 178) = "-"
        BNF(3, 179) = ",,,"
        BNF(3, 180) = "*"
        BNF(3, 181) = ",,,"
        BNF(3, 182) = "/"
        BNF(3, 183) = "}}}"
        BNF(3, 184) = "]]]"

        BNF(3, 185) = "("
        BNF(3, 186) = "[[["
        BNF(3, 187) = "<<<Anything>>>"
        BNF(3, 188) = "]]]"
        BNF(3, 189) = ")"
        BNF(3, 190) = "|||"

        BNF(3, 191) = "[[["
        BNF(3, 192) = "void"
        BNF(3, 193) = "]]]"
        BNF(3, 194) = "[[["
        BNF(3, 195) = "*"
        BNF(3, 196) = "<<<VarQ>>>"
        BNF(3, 197) = "::"
        BNF(3, 198) = "]]]"
        BNF(3, 199) = "<<<VarQ>>>"
        BNF(3, 200) = "("
        BNF(3, 201) = "[[["
        BNF(3, 202) = "<<<Anything>>>"
        BNF(3, 203) = "]]]"
        BNF(3, 204) = ")"

        '
        BNF_head(4) = "<<<Function_StmtQ1>>>"  ' class constructors ===========
        ' Constructor with an initializer: 'Point(int x) : base(x) {' lines up as Point, the
        ' argument text, ':' from the choice, base, its argument text and '{'. Both parenthesised
        ' slots here are bare <<<Anything>>> cells rather than optional groups, and the choice
        ' offers '::' as well as ':'.
        NBNF(4) = 20
        BNF(4, 1) = "[[["
        BNF(4, 2) = "virtual"
        BNF(4, 3) = "]]]"
        BNF(4, 4) = "<<<VarQ>>>"
        BNF(4, 5) = "("
        BNF(4, 6) = "<<<Anything>>>"
        BNF(4, 7) = ")"
        BNF(4, 8) = "{{{"
        BNF(4, 9) = "::"
        BNF(4, 10) = ",,,"
        BNF(4, 11) = ":"
        BNF(4, 12) = "}}}"
        BNF(4, 13) = "<<<VarQ>>>"
        BNF(4, 14) = "("
        BNF(4, 15) = "<<<Anything>>>"
        BNF(4, 16) = ")"
        BNF(4, 17) = "[[["
        BNF(4, 18) = "const"
        BNF(4, 19) = "]]]"
        BNF(4, 20) = "{"

        '
        BNF_head(5) = "<<<Destructor>>>"  '=========================================
        ' Unlike rule 2's destructor alternative, this row has no scope group and no '{', so it
        ' covers a bare '~Name(...)' line. Rule 91 reaches it by name.
        NBNF(5) = 7
        BNF(5, 1) = "~"
        BNF(5, 2) = "<<<VarQ>>>"
        BNF(5, 3) = "("
        BNF(5, 4) = "[[["
        BNF(5, 5) = "<<<Anything>>>"
        BNF(5, 6) = "]]]"
        BNF(5, 7) = ")"
        '
        '
        BNF_head(6) = "<<<Function_StmtQ2>>>"
        ' Two alternatives, identical except that the second has '(' and ')' with no
        ' <<<Anything>>> between them. For example, 'complex& operator+=(complex z) {' lines up as
        ' complex, '&', operator with '+=', the argument text and '{'. The ampersand and the whole
        ' operator group are optional, so 'complex(double r) : re(r) {' fits too, with ':' and
        ' <<<ListQ>>> taking the initializer.
        NBNF(6) = 52
        BNF(6, 1) = "complex"
        BNF(6, 2) = "[[["
        BNF(6, 3) = "&"
        BNF(6, 4) = "]]]"
        BNF(6, 5) = "[[["
        BNF(6, 6) = "operator"
        BNF(6, 7) = "{{{"
        BNF(6, 8) = "="
        BNF(6, 9) = ",,,"
        BNF(6, 10) = "+="
        BNF(6, 11) = ",,,"
        BNF(6, 12) = "-="
        BNF(6, 13) = ",,,"
        BNF(6, 14) = "*="
        BNF(6, 15) = ",,,"
        BNF(6, 16) = "/="
        BNF(6, 17) = "}}}"
        BNF(6, 18) = "]]]"
        BNF(6, 19) = "("
        BNF(6, 20) = "<<<Anything>>>"
        BNF(6, 21) = ")"
        BNF(6, 22) = "[[["
        BNF(6, 23) = ":"
        BNF(6, 24) = "<<<ListQ>>>"
        BNF(6, 25) = "]]]"
        BNF(6, 26) = "{"
        BNF(6, 27) = "|||"

        BNF(6, 28) = "complex"
        BNF(6, 29) = "[[["
        BNF(6, 30) = "&"
        BNF(6, 31) = "]]]"
        BNF(6, 32) = "[[["
        BNF(6, 33) = "operator"
        BNF(6, 34) = "{{{"
        BNF(6, 35) = "="
        BNF(6, 36) = ",,,"
        BNF(6, 37) = "+="
        BNF(6, 38) = ",,,"
        BNF(6, 39) = "-="
        BNF(6, 40) = ",,,"
        BNF(6, 41) = "*="
        BNF(6, 42) = ",,,"
        BNF(6, 43) = "/="
        BNF(6, 44) = "}}}"
        BNF(6, 45) = "]]]"
        BNF(6, 46) = "("
        BNF(6, 47) = ")"
        BNF(6, 48) = "[[["
        BNF(6, 49) = ":"
        BNF(6, 50) = "<<<ListQ>>>"
        BNF(6, 51) = "]]]"
        BNF(6, 52) = "{"
        '
        '
        BNF_head(7) = "<<<Function_StmtQ3>>>"
        ' Two operator headers that return a reference to a named type, each with an optional
        ' leading and trailing 'const'. The first is the call operator, written as operator, '('
        ' ')' and then the arguments in a second pair, as in 'Matrix& operator()(int i) const {'.
        ' The second is assignment, as in 'Matrix& operator=(Matrix m) {'.
        NBNF(7) = 30
        BNF(7, 1) = "[[["
        BNF(7, 2) = "const"
        BNF(7, 3) = "]]]"
        BNF(7, 4) = "<<<VarQ>>>"
        BNF(7, 5) = "&"
        BNF(7, 6) = "operator"
        BNF(7, 7) = "("
        BNF(7, 8) = ")"
        BNF(7, 9) = "("
        BNF(7, 10) = "<<<Anything>>>"
        BNF(7, 11) = ")"
        BNF(7, 12) = "[[["
        BNF(7, 13) = "const"
        BNF(7, 14) = "]]]"
        BNF(7, 15) = "{"
        BNF(7, 16) = "|||"

        BNF(7, 17) = "[[["
        BNF(7, 18) = "const"
        BNF(7, 19) = "]]]"
        BNF(7, 20) = "<<<VarQ>>>"
        BNF(7, 21) = "&"
        BNF(7, 22) = "operator"
        BNF(7, 23) = "="
        BNF(7, 24) = "("
        BNF(7, 25) = "<<<Anything>>>"
        BNF(7, 26) = ")"
        BNF(7, 27) = "[[["
        BNF(7, 28) = "const"
        BNF(7, 29) = "]]]"
        BNF(7, 30) = "{"
        '
        BNF_head(8) = "<<<Function_StmtQ4>>>"
        ' A member that returns a pointer and takes no parameters. For example, 'const Node*
        ' head() const {' lines up as const, Node, '*', head, '(' ')', const and '{'. No
        ' <<<Anything>>> cell sits between the parentheses, so a header with parameters does not
        ' fit this row.
        NBNF(8) = 12
        BNF(8, 1) = "[[["
        BNF(8, 2) = "const"
        BNF(8, 3) = "]]]"
        BNF(8, 4) = "<<<VarQ>>>"
        BNF(8, 5) = "*"
        BNF(8, 6) = "<<<VarQ>>>"
        BNF(8, 7) = "("
        BNF(8, 8) = ")"
        BNF(8, 9) = "[[["
        BNF(8, 10) = "const"
        BNF(8, 11) = "]]]"
        BNF(8, 12) = "{"
        '
        BNF_head(9) = "<<<Function_StmtQ5>>>" 'operator overload <
        ' The cells read as a name, '<', a name, '>', a name. A templated return type such as
        ' 'vector<int> make(int n) {' therefore lines up as vector, '<', int, '>', make, the
        ' argument text in <<<Anything>>>, and '{'.
        NBNF(9) = 12
        BNF(9, 1) = "<<<VarQ>>>"
        BNF(9, 2) = "<"
        BNF(9, 3) = "<<<VarQ>>>"
        BNF(9, 4) = ">"
        BNF(9, 5) = "<<<VarQ>>>"
        BNF(9, 6) = "("
        BNF(9, 7) = "<<<Anything>>>"
        BNF(9, 8) = ")"
        BNF(9, 9) = "[[["
        BNF(9, 10) = "const"
        BNF(9, 11) = "]]]"
        BNF(9, 12) = "{"
        '
        BNF_head(10) = "<<<Function_StmtQ6>>>"
        ' Constructors with an initializer list after ':'. In the first alternative the text after
        ' ':' is one list item or a list, as in 'Box(int w) : width(w), height(1) {'. The second
        ' takes exactly one templated base call, as in 'Grid(int n) : Base<int>(n) {': a name,
        ' '<', text, '>' and a parenthesised argument.
        NBNF(10) = 25
        BNF(10, 1) = "<<<VarQ>>>"
        BNF(10, 2) = "("
        BNF(10, 3) = "<<<Anything>>>"
        BNF(10, 4) = ")"
        BNF(10, 5) = ":"
        BNF(10, 6) = "{{{"
        BNF(10, 7) = "<<<ListItemQ>>>"
        BNF(10, 8) = ",,,"
        BNF(10, 9) = "<<<ListQ>>>"
        BNF(10, 10) = "}}}"
        BNF(10, 11) = "{"
        BNF(10, 12) = "|||"

        BNF(10, 13) = "<<<VarQ>>>"
        BNF(10, 14) = "("
        BNF(10, 15) = "<<<Anything>>>"
        BNF(10, 16) = ")"
        BNF(10, 17) = ":"
        BNF(10, 18) = "<<<VarQ>>>"
        BNF(10, 19) = "<"
        BNF(10, 20) = "<<<Anything>>>"
        BNF(10, 21) = ">"
        BNF(10, 22) = "("
        BNF(10, 23) = "<<<Anything>>>"
        BNF(10, 24) = ")"
        BNF(10, 25) = "{"

        '
        BNF_head(11) = "<<<HeaderQ>>>"
        ' Four alternatives: a comment, a typedef, a using line and a declaration. The last joins
        ' <<<Type_Decl>>> and <<<assignment_StmtQ>>> with the cell pair '&&&' '~~~'. Rules 29 to
        ' 31 place the same pair between their '= value' part and <<<Output_StmtQ>>>.
        NBNF(11) = 10
        BNF(11, 1) = "<<<CommentQ>>>"
        BNF(11, 2) = "|||"
        BNF(11, 3) = "<<<TypeDef>>>"
        BNF(11, 4) = "|||"
        BNF(11, 5) = "<<<Using_StmtQ>>>"
        BNF(11, 6) = "|||"
        BNF(11, 7) = "<<<Type_Decl>>>"
        BNF(11, 8) = "&&&"
        BNF(11, 9) = "~~~"
        BNF(11, 10) = "<<<assignment_StmtQ>>>"
        '
        '
        BNF_head(12) = "<<<Using_StmtQ>>>"
        ' A line such as 'using namespace std;' lines up as the keyword, with the rest in the
        ' <<<Anything>>> slot. Rule 11 is the only rule here that names <<<Using_StmtQ>>>.
        NBNF(12) = 2
        BNF(12, 1) = "using"
        BNF(12, 2) = "<<<Anything>>>"
        '
        BNF_head(13) = "<<<CommentQ>>>"
        ' This rule is named from rule 11, from rule 92 and from the first Type3Strg row, so its
        ' head text has to stay identical in all four places.
        NBNF(13) = 1
        BNF(13, 1) = "<<<CommentStrg>>>"
        '
        '
        BNF_head(14) = "<<<Type_Decl>>>"
        ' Ten '|||' cells split this row into eleven alternatives: three qualified declarations,
        ' two enum forms, three struct forms, a function-pointer declaration, a time_t declaration
        ' and a reference to rule 18. Qualifiers fit only in the listed order. For example,
        ' 'static unsigned long Counter a, b' lines up as static, unsigned, long, Counter, and a
        ' <<<ListQ>>> split at the comma. 'unsigned static long' does not follow that order.
        NBNF(14) = 163
        BNF(14, 1) = "[[["
        BNF(14, 2) = "const"
        BNF(14, 3) = "]]]"
        BNF(14, 4) = "[[["
        BNF(14, 5) = "register"
        BNF(14, 6) = "]]]"
        BNF(14, 7) = "[[["
        BNF(14, 8) = "{{{"
        BNF(14, 9) = "static"
        BNF(14, 10) = ",,,"
        BNF(14, 11) = "extern"
        BNF(14, 12) = "}}}"
        BNF(14, 13) = "]]]"
        BNF(14, 14) = "[[["
        BNF(14, 15) = "unsigned"
        BNF(14, 16) = "]]]"
        BNF(14, 17) = "[[["
        BNF(14, 18) = "{{{"
        BNF(14, 19) = "short"
        BNF(14, 20) = ",,,"
        BNF(14, 21) = "long"
        BNF(14, 22) = "}}}"
        BNF(14, 23) = "]]]"
        BNF(14, 24) = "[[["
        BNF(14, 25) = "<<<VarQ>>>"
        BNF(14, 26) = "::"
        BNF(14, 27) = "]]]"
        BNF(14, 28) = "<<<VarQ>>>"
        BNF(14, 29) = "{{{"
        BNF(14, 30) = "<<<ListQ>>>"
        BNF(14, 31) = ",,,"
        BNF(14, 32) = "<<<ListItemQ>>>"
        BNF(14, 33) = "}}}"
        BNF(14, 34) = "|||"

        BNF(14, 35) = "[[["
        BNF(14, 36) = "const"
        BNF(14, 37) = "]]]"
        BNF(14, 38) = "[[["
        BNF(14, 39) = "register"
        BNF(14, 40) = "]]]"
        BNF(14, 41) = "[[["
        BNF(14, 42) = "{{{"
        BNF(14, 43) = "static"
        BNF(14, 44) = ",,,"
        BNF(14, 45) = "extern"
        BNF(14, 46) = "}}}"
        BNF(14, 47) = "]]]"
        BNF(14, 48) = "[[["
        BNF(14, 49) = "unsigned"
        BNF(14, 50) = "]]]"
        BNF(14, 51) = "[[["
        BNF(14, 52) = "{{{"
        BNF(14, 53) = "short"
        BNF(14, 54) = ",,,"
        BNF(14, 55) = "long"
        BNF(14, 56) = "}}}"
        BNF(14, 57) = "]]]"
        ' The second alternative repeats the qualifier groups of the first but ends in a single
        ' <<<VarQx>>> in place of the optional 'Name ::' plus <<<VarQ>>>. The third alternative,
        ' at cell 65, drops the qualifiers altogether.
        BNF(14, 58) = "<<<VarQx>>>"
        BNF(14, 59) = "{{{"
        BNF(14, 60) = "<<<ListQ>>>"
        BNF(14, 61) = ",,,"
        BNF(14, 62) = "<<<ListItemQ>>>"
        BNF(14, 63) = "}}}"
        BNF(14, 64) = "|||"

        BNF(14, 65) = "<<<VarQ>>>"
        BNF(14, 66) = "{{{"
        BNF(14, 67) = "<<<ListQ>>>"
        BNF(14, 68) = ",,,"
        BNF(14, 69) = "<<<ListItemQ>>>"
        BNF(14, 70) = "}}}"
        BNF(14, 71) = "|||"

        ' Alternatives four and five are a reference to rule 15 for 'enum Name { ... }' and a
        ' declaration using an enum type, as in 'enum Color c1, c2'.
        BNF(14, 72) = "<<<enum>>>"
        BNF(14, 73) = "|||"

        BNF(14, 74) = "enum"
        BNF(14, 75) = "<<<VarQ>>>"
        BNF(14, 76) = "{{{"
        BNF(14, 77) = "<<<ListQ>>>"
        BNF(14, 78) = ",,,"
        BNF(14, 79) = "<<<ListItemQ>>>"
        BNF(14, 80) = "}}}"

        BNF(14, 81) = "|||"

        BNF(14, 82) = "[[["
        BNF(14, 83) = "const"
        BNF(14, 84) = "]]]"
        ' Three struct forms follow. The first is a bare 'struct Name'. The second is 'struct'
        ' with an optional 'std ::', a name and declared names. The third has an inline body,
        ' 'struct [Name] { ... } a, b', with the body text in <<<Anything>>> between the braces.
        BNF(14, 85) = "struct"
        BNF(14, 86) = "<<<VarQ>>>"
        BNF(14, 87) = "|||"

        BNF(14, 88) = "[[["
        BNF(14, 89) = "const"
        BNF(14, 90) = "]]]"
        BNF(14, 91) = "struct"
        BNF(14, 92) = "[[["
        BNF(14, 93) = "std"
        BNF(14, 94) = "::"
        BNF(14, 95) = "]]]"
        BNF(14, 96) = "<<<VarQ>>>"
        BNF(14, 97) = "{{{"
        BNF(14, 98) = "<<<ListQ>>>"
        BNF(14, 99) = ",,,"
        BNF(14, 100) = "<<<ListItemQ>>>"
        BNF(14, 101) = "}}}"
        BNF(14, 102) = "|||"

        BNF(14, 103) = "[[["
        BNF(14, 104) = "const"
        BNF(14, 105) = "]]]"
        BNF(14, 106) = "struct"
        BNF(14, 107) = "[[["
        BNF(14, 108) = "<<<VarQ>>>"
        BNF(14, 109) = "]]]"
        BNF(14, 110) = "{"
        BNF(14, 111) = "<<<Anything>>>"
        BNF(14, 112) = "}"

        BNF(14, 113) = "{{{"
        BNF(14, 114) = "<<<ListQ>>>"
        BNF(14, 115) = ",,,"
        BNF(14, 116) = "<<<ListItemQ>>>"
        BNF(14, 117) = "}}}"

        BNF(14, 118) = "|||"

        BNF(14, 119) = "{{{"
        BNF(14, 120) = "int"
        BNF(14, 121) = ",,,"
        BNF(14, 122) = "char"
        BNF(14, 123) = ",,,"
        BNF(14, 124) = "float"
        BNF(14, 125) = ",,,"
        BNF(14, 126) = "double"
        BNF(14, 127) = ",,,"
        BNF(14, 128) = "bool"
        BNF(14, 129) = ",,,"
        BNF(14, 130) = "string"
        BNF(14, 131) = "}}}"

        ' Function-pointer declaration: 'double (*fn)(int)' lines up as double, '(', '*', fn, ')',
        ' and a second pair holding exactly one of the six built-in type names. A pointer to a
        ' function of two parameters does not fit this alternative.
        BNF(14, 132) = "("
        BNF(14, 133) = "*"
        BNF(14, 134) = "<<<VarQx>>>"
        BNF(14, 135) = ")"

        BNF(14, 136) = "("
        BNF(14, 137) = "{{{"
        BNF(14, 138) = "int"
        BNF(14, 139) = ",,,"
        BNF(14, 140) = "char"
        BNF(14, 141) = ",,,"
        BNF(14, 142) = "float"
        BNF(14, 143) = ",,,"
        BNF(14, 144) = "double"
        BNF(14, 145) = ",,,"
        BNF(14, 146) = "bool"
        BNF(14, 147) = ",,,"
        BNF(14, 148) = "string"
        BNF(14, 149) = "}}}"
        BNF(14, 150) = ")"

        BNF(14, 151) = "|||"
        BNF(14, 152) = "[[["
        BNF(14, 153) = "std"
        BNF(14, 154) = "::"
        BNF(14, 155) = "]]]"
        ' For example, 'std::time_t start, stop' lines up as the optional 'std ::' group, time_t
        ' and a list of names.
        BNF(14, 156) = "time_t"
        BNF(14, 157) = "{{{"
        BNF(14, 158) = "<<<ListQ>>>"
        BNF(14, 159) = ",,,"
        BNF(14, 160) = "<<<ListItemQ>>>"
        BNF(14, 161) = "}}}"
        BNF(14, 162) = "|||"
        ' The last alternative hands off to rule 18, so vector declarations are spelled only
        ' there.
        BNF(14, 163) = "<<<Vector_Type>>>"
        '
        '
        BNF_head(15) = "<<<enum>>>"
        ' For example, 'enum Color { Red, Green = 5 }' lines up as enum, the optional name, '{', a
        ' <<<ListQ>>> holding the enumerators, and '}'. The name group is optional, so an
        ' anonymous 'enum { A, B }' fits too.
        NBNF(15) = 7
        BNF(15, 1) = "enum"
        BNF(15, 2) = "[[["
        BNF(15, 3) = "<<<VarQ>>>"
        BNF(15, 4) = "]]]"
        BNF(15, 5) = "{"
        BNF(15, 6) = "<<<ListQ>>>"
        BNF(15, 7) = "}"
        '
        BNF_head(16) = "<<<TypeDef>>>"
        ' Four alternatives, split at cells 26, 31 and 38. In the first, the base type choice is
        ' required while the sign and width words are optional. So 'typedef unsigned long int
        ' Size' lines up as typedef, unsigned, long, int and Size, but in 'typedef unsigned long
        ' Size' the name Size lands where a built-in type is required.
        NBNF(16) = 51
        BNF(16, 1) = "typedef"
        BNF(16, 2) = "[[["
        BNF(16, 3) = "unsigned"
        BNF(16, 4) = "]]]"
        BNF(16, 5) = "[[["
        BNF(16, 6) = "{{{"
        BNF(16, 7) = "short"
        BNF(16, 8) = ",,,"
        BNF(16, 9) = "long"
        BNF(16, 10) = "}}}"
        BNF(16, 11) = "]]]"
        BNF(16, 12) = "{{{"
        BNF(16, 13) = "int"
        BNF(16, 14) = ",,,"
        BNF(16, 15) = "char"
        BNF(16, 16) = ",,,"
        BNF(16, 17) = "float"
        BNF(16, 18) = ",,,"
        BNF(16, 19) = "double"
        BNF(16, 20) = ",,,"
        BNF(16, 21) = "bool"
        BNF(16, 22) = ",,,"
        BNF(16, 23) = "string"
        BNF(16, 24) = "}}}"
        BNF(16, 25) = "<<<VarQ>>>"
        BNF(16, 26) = "|||"

        ' Here 'typedef enum Color Color_t' takes two names in a row. The next alternative, from
        ' cell 32, takes a braced body, as in 'typedef enum { A, B } Mode'.
        BNF(16, 27) = "typedef"
        BNF(16, 28) = "enum"
        BNF(16, 29) = "<<<VarQ>>>"
        BNF(16, 30) = "<<<VarQ>>>"

        BNF(16, 31) = "|||"
        BNF(16, 32) = "typedef"
        BNF(16, 33) = "enum"
        BNF(16, 34) = "{"
        BNF(16, 35) = "<<<Anything>>>"
        BNF(16, 36) = "}"
        BNF(16, 37) = "<<<VarQ>>>"

        BNF(16, 38) = "|||"
        ' For example 'typedef struct Node { ... } Node_t', and its union twin. The tag name is
        ' optional, the body goes in <<<Anything>>>, and the new name follows the '}'.
        BNF(16, 39) = "typedef"
        BNF(16, 40) = "{{{"
        BNF(16, 41) = "struct"
        BNF(16, 42) = ",,,"
        BNF(16, 43) = "union"
        BNF(16, 44) = "}}}"
        BNF(16, 45) = "[[["
        BNF(16, 46) = "<<<VarQ>>>"
        BNF(16, 47) = "]]]"
        BNF(16, 48) = "{"
        BNF(16, 49) = "<<<Anything>>>"
        BNF(16, 50) = "}"
        BNF(16, 51) = "<<<VarQ>>>"

        '
        BNF_head(17) = "<<<struct_Decl>>>"
        ' For example, 'struct Point { int x; int y; }' lines up as struct, Point, '{', the body
        ' text and '}'. Rule 92 and Type3Strg row 8 both name this rule.
        NBNF(17) = 5
        BNF(17, 1) = "struct"
        BNF(17, 2) = "<<<VarQ>>>"
        BNF(17, 3) = "{"
        BNF(17, 4) = "<<<Anything>>>"
        BNF(17, 5) = "}"

        BNF_head(18) = "<<<Vector_Type>>>"
        ' For example, 'vector<double> xs, ys' lines up as vector, '<', double, '>' and a list of
        ' names. The element type must be one of the six built-in names, so 'vector<Point> v' does
        ' not fit.
        NBNF(18) = 21
        BNF(18, 1) = "vector"
        BNF(18, 2) = "<"
        BNF(18, 3) = "{{{"
        BNF(18, 4) = "int"
        BNF(18, 5) = ",,,"
        BNF(18, 6) = "char"
        BNF(18, 7) = ",,,"
        BNF(18, 8) = "float"
        BNF(18, 9) = ",,,"
        BNF(18, 10) = "double"
        BNF(18, 11) = ",,,"
        BNF(18, 12) = "bool"
        BNF(18, 13) = ",,,"
        BNF(18, 14) = "string"
        BNF(18, 15) = "}}}"

        BNF(18, 16) = ">"
        BNF(18, 17) = "{{{"
        BNF(18, 18) = "<<<ListQ>>>"
        BNF(18, 19) = ",,,"
        BNF(18, 20) = "<<<ListItemQ>>>"
        BNF(18, 21) = "}}}"

        '
        BNF_head(19) = "<<<Class_StmtQ>>>"
        ' Two alternatives. The first is 'class Name [: public Base] {'. The second adds an
        ' optional '<Name>' after the base group, as in 'class Stack : public Base<T> {'. The base
        ' group requires the 'public' keyword, so 'class D : Base {' fits neither alternative.
        NBNF(19) = 22
        BNF(19, 1) = "class"
        BNF(19, 2) = "<<<VarQ>>>"
        BNF(19, 3) = "[[["
        BNF(19, 4) = ":"
        BNF(19, 5) = "public"
        BNF(19, 6) = "<<<VarQ>>>"
        BNF(19, 7) = "]]]"
        BNF(19, 8) = "{"
        BNF(19, 9) = "|||"
        BNF(19, 10) = "class"
        BNF(19, 11) = "<<<VarQ>>>"
        BNF(19, 12) = "[[["
        BNF(19, 13) = ":"
        BNF(19, 14) = "public"
        BNF(19, 15) = "<<<VarQ>>>"
        BNF(19, 16) = "]]]"
        BNF(19, 17) = "[[["
        BNF(19, 18) = "<"
        BNF(19, 19) = "<<<VarQ>>>"
        BNF(19, 20) = ">"
        BNF(19, 21) = "]]]"
        BNF(19, 22) = "{"

        '
        BNF_head(20) = "<<<End_Class_StmtQ>>>"
        ' A lone '}' is also the whole of rules 22, 56, 60, 62 and 67 and the first alternative of
        ' rule 49, so the cell text alone does not tell these closers apart.
        NBNF(20) = 1
        BNF(20, 1) = "}"
        '
        BNF_head(21) = "<<<NameSpace_StmtQ>>>"
        ' For example, 'namespace geo {' lines up as the keyword, the name and '{'. Rule 22 holds
        ' the lone '}' that carries the End_NameSpace head.
        NBNF(21) = 3
        BNF(21, 1) = "namespace"
        BNF(21, 2) = "<<<VarQ>>>"
        BNF(21, 3) = "{"
        '
        BNF_head(22) = "<<<End_NameSpace_StmtQ>>>"
        NBNF(22) = 1
        BNF(22, 1) = "}"
        '
        BNF_head(23) = "<<<template_StmtQ1>>>"
        ' For example, 'template <typename T>' lines up as the keyword, '<', the parameter text in
        ' <<<Anything>>>, and '>'. Rule 91 names this row among its single-line forms.
        NBNF(23) = 4
        BNF(23, 1) = "template"
        BNF(23, 2) = "<"
        BNF(23, 3) = "<<<Anything>>>"
        BNF(23, 4) = ">"

        '
        '------------------------- Type_II_Blocks ------------------------
        '
        '
        '------------------------- Type_III_Blocks ------------------------
        '
        '
        BNF_head(24) = "<<<label>>>"
        ' For example, 'retry:' lines up as a name followed by ':'. Rules 25, 38, 48, 53, 57 and
        ' 72 open with an optional <<<label>>> group, so a labelled statement such as 'retry:
        ' count++' fits through those rows.
        NBNF(24) = 2
        BNF(24, 1) = "<<<VarQ>>>"
        BNF(24, 2) = ":"
        '
        BNF_head(25) = "<<<ExeQ>>>"
        ' Ten '|||' cells give eleven alternatives, and all but the last open with an optional
        ' label. They are: single or chained assignments; increments; compound assignment to a
        ' name, to a subscripted name or to a dereferenced expression; break; continue; a method
        ' call; a call through a function pointer; delete; and a goto reference.
        NBNF(25) = 105
        BNF(25, 1) = "[[["
        BNF(25, 2) = "<<<label>>>"
        BNF(25, 3) = "]]]"
        BNF(25, 4) = "{{{"
        BNF(25, 5) = "<<<assignment_StmtQ>>>"
        BNF(25, 6) = ",,,"
        BNF(25, 7) = "<<<assignment_List>>>"
        BNF(25, 8) = "}}}"
        BNF(25, 9) = "|||"
        BNF(25, 10) = "[[["
        BNF(25, 11) = "<<<label>>>"
        BNF(25, 12) = "]]]"
        BNF(25, 13) = "<<<increment>>>"
        BNF(25, 14) = "|||"
        BNF(25, 15) = "[[["
        BNF(25, 16) = "<<<label>>>"
        BNF(25, 17) = "]]]"
        BNF(25, 18) = "[[["
        ' Both '*p += 2' and 'total -= cost' fit here: an optional leading '*', then a name, one
        ' of five compound operators, and the right-hand side in <<<Anything>>>.
        BNF(25, 19) = "*"
        BNF(25, 20) = "]]]"
        BNF(25, 21) = "<<<VarQ>>>"
        BNF(25, 22) = "{{{"
        BNF(25, 23) = "+="
        BNF(25, 24) = ",,,"
        BNF(25, 25) = "-="
        BNF(25, 26) = ",,,"
        BNF(25, 27) = "*="
        BNF(25, 28) = ",,,"
        BNF(25, 29) = "/="
        BNF(25, 30) = ",,,"
        BNF(25, 31) = "%="
        BNF(25, 32) = "}}}"
        BNF(25, 33) = "<<<Anything>>>"

        BNF(25, 34) = "|||"
        BNF(25, 35) = "[[["
        BNF(25, 36) = "<<<label>>>"
        BNF(25, 37) = "]]]"
        BNF(25, 38) = "<<<VarQ>>>"
        ' Subscripted target: 'a[i + 1] *= 3' lines up as a, '[', the index text, ']', '*=' and
        ' the value.
        BNF(25, 39) = "["
        BNF(25, 40) = "<<<Anything>>>"
        BNF(25, 41) = "]"
        BNF(25, 42) = "{{{"
        BNF(25, 43) = "+="
        BNF(25, 44) = ",,,"
        BNF(25, 45) = "-="
        BNF(25, 46) = ",,,"
        BNF(25, 47) = "*="
        BNF(25, 48) = ",,,"
        BNF(25, 49) = "/="
        BNF(25, 50) = ",,,"
        BNF(25, 51) = "%="
        BNF(25, 52) = "}}}"
        BNF(25, 53) = "<<<Anything>>>"

        BNF(25, 54) = "|||"
        BNF(25, 55) = "[[["
        BNF(25, 56) = "<<<label>>>"
        BNF(25, 57) = "]]]"
        ' Dereferenced expression target: '*(p + k) /= 2' lines up as '*', '(', the address text,
        ' ')', '/=' and the value.
        BNF(25, 58) = "*"
        BNF(25, 59) = "("
        BNF(25, 60) = "<<<Anything>>>"
        BNF(25, 61) = ")"
        BNF(25, 62) = "{{{"
        BNF(25, 63) = "+="
        BNF(25, 64) = ",,,"
        BNF(25, 65) = "-="
        BNF(25, 66) = ",,,"
        BNF(25, 67) = "*="
        BNF(25, 68) = ",,,"
        BNF(25, 69) = "/="
        BNF(25, 70) = ",,,"
        BNF(25, 71) = "%="
        BNF(25, 72) = "}}}"
        BNF(25, 73) = "<<<Anything>>>"

        BNF(25, 74) = "|||"
        BNF(25, 75) = "[[["
        BNF(25, 76) = "<<<label>>>"
        BNF(25, 77) = "]]]"
        BNF(25, 78) = "<<<Break_StmtQ>>>"

        BNF(25, 79) = "|||"
        BNF(25, 80) = "[[["
        BNF(25, 81) = "<<<label>>>"
        BNF(25, 82) = "]]]"
        BNF(25, 83) = "<<<Continue_StmtQ>>>"

        BNF(25, 84) = "|||"
        BNF(25, 85) = "[[["
        BNF(25, 86) = "<<<label>>>"
        BNF(25, 87) = "]]]"
        BNF(25, 88) = "<<<MethodQ>>>"
        BNF(25, 89) = "|||"
        BNF(25, 90) = "[[["
        BNF(25, 91) = "<<<label>>>"
        BNF(25, 92) = "]]]"
        BNF(25, 93) = "<<<ExeQ1>>>"
        BNF(25, 94) = "|||"
        BNF(25, 95) = "[[["
        BNF(25, 96) = "<<<label>>>"
        BNF(25, 97) = "]]]"
        ' Both 'delete [] buf' and 'delete ptr' fit, because the '[' ']' pair is optional. The
        ' operand sits in the <<<Anything>>> slot.
        BNF(25, 98) = "delete"
        BNF(25, 99) = "[[["
        BNF(25, 100) = "["
        BNF(25, 101) = "]"
        BNF(25, 102) = "]]]"
        BNF(25, 103) = "<<<Anything>>>"
        BNF(25, 104) = "|||"
        ' This alternative has no label group of its own because rule 72 already opens with one.
        BNF(25, 105) = "<<<goto_StmtQ>>>"
        '
        BNF_head(26) = "<<<ExeQ1>>>"
        ' Call through a function pointer: '(*handler)(code, msg)' lines up as '(', '*', handler,
        ' ')' and the argument text in the second pair.
        NBNF(26) = 7
        BNF(26, 1) = "("
        BNF(26, 2) = "*"
        BNF(26, 3) = "<<<VarQx>>>"
        BNF(26, 4) = ")"
        BNF(26, 5) = "("
        BNF(26, 6) = "<<<Anything>>>"
        BNF(26, 7) = ")"
        '
        BNF_head(27) = "<<<assignment_List>>>"
        ' This rule refers to its own name. For example, 'a = 1, b = 2, c = 3' splits into an
        ' assignment, ',', and then either one assignment or another <<<assignment_List>>>. Here
        ' 'b = 2, c = 3' takes the second choice and splits again into 'b = 2' and 'c = 3'. The
        ' ',' cell is required, so at least two assignments are needed.
        NBNF(27) = 7
        BNF(27, 1) = "<<<assignment_StmtQ>>>"
        BNF(27, 2) = ","
        BNF(27, 3) = "{{{"
        BNF(27, 4) = "<<<assignment_StmtQ>>>"
        BNF(27, 5) = ",,,"
        BNF(27, 6) = "<<<assignment_List>>>"
        BNF(27, 7) = "}}}"

        '
        BNF_head(28) = "<<<assignment_StmtQ>>>"
        ' Nine alternatives. One is spelled here for enum-typed targets, as in 'enum Color c =
        ' Red'. The other eight are references to rules 29 to 36, which hold the remaining
        ' assignment shapes.
        NBNF(28) = 25
        BNF(28, 1) = "enum"
        BNF(28, 2) = "<<<VarQ>>>"
        BNF(28, 3) = "{{{"
        BNF(28, 4) = "<<<ObjectSingleQ>>>"
        BNF(28, 5) = ",,,"
        BNF(28, 6) = "<<<ObjectQ>>>"
        BNF(28, 7) = "}}}"
        BNF(28, 8) = "="
        BNF(28, 9) = "<<<Anything>>>"
        '
        BNF(28, 10) = "|||"
        BNF(28, 11) = "<<<assignment1_StmtQ>>>"  'const assignments
        BNF(28, 12) = "|||"
        BNF(28, 13) = "<<<assignment2_StmtQ>>>"
        BNF(28, 14) = "|||"
        BNF(28, 15) = "<<<assignment3_StmtQ>>>"
        BNF(28, 16) = "|||"
        BNF(28, 17) = "<<<assignment4_StmtQ>>>"
        BNF(28, 18) = "|||"
        BNF(28, 19) = "<<<assignment5_StmtQ>>>"
        BNF(28, 20) = "|||"
        BNF(28, 21) = "<<<assignment6_StmtQ>>>"
        BNF(28, 22) = "|||"
        BNF(28, 23) = "<<<assignment7_StmtQ>>>"
        BNF(28, 24) = "|||"
        BNF(28, 25) = "<<<assignment8_StmtQ>>>"
        '
        BNF_head(29) = "<<<assignment1_StmtQ>>>"
        ' The qualifiers come in a fixed order: an optional 'Name ::', const, register, static or
        ' extern, short or long, then one of seven type names including complex. For example,
        ' 'const static int n = 5' walks const, static, int, n as <<<ObjectSingleQ>>>, '=' and 5.
        ' In 'static const int n = 5', static comes before const, which is not the order these
        ' cells spell.
        NBNF(29) = 51
        BNF(29, 1) = "[[["
        BNF(29, 2) = "<<<VarQ>>>"
        BNF(29, 3) = "::"
        BNF(29, 4) = "]]]"
        BNF(29, 5) = "[[["
        BNF(29, 6) = "const"
        BNF(29, 7) = "]]]"
        BNF(29, 8) = "[[["
        BNF(29, 9) = "register"
        BNF(29, 10) = "]]]"
        BNF(29, 11) = "[[["
        BNF(29, 12) = "{{{"
        BNF(29, 13) = "static"
        BNF(29, 14) = ",,,"
        BNF(29, 15) = "extern"
        BNF(29, 16) = "}}}"
        BNF(29, 17) = "]]]"
        BNF(29, 18) = "[[["
        BNF(29, 19) = "{{{"
        BNF(29, 20) = "short"
        BNF(29, 21) = ",,,"
        BNF(29, 22) = "long"
        BNF(29, 23) = "}}}"
        BNF(29, 24) = "]]]"
        BNF(29, 25) = "[[["
        BNF(29, 26) = "{{{"
        BNF(29, 27) = "int"
        BNF(29, 28) = ",,,"
        BNF(29, 29) = "char"
        BNF(29, 30) = ",,,"
        BNF(29, 31) = "float"
        BNF(29, 32) = ",,,"
        BNF(29, 33) = "double"
        BNF(29, 34) = ",,,"
        BNF(29, 35) = "bool"
        BNF(29, 36) = ",,,"
        BNF(29, 37) = "string"
        BNF(29, 38) = ",,,"
        BNF(29, 39) = "complex"
        BNF(29, 40) = "}}}"
        BNF(29, 41) = "]]]"
        '
        BNF(29, 42) = "{{{"
        BNF(29, 43) = "<<<ObjectSingleQ>>>"
        BNF(29, 44) = ",,,"
        BNF(29, 45) = "<<<ObjectQ>>>"
        BNF(29, 46) = "}}}"
        BNF(29, 47) = "="
        BNF(29, 48) = "<<<Anything>>>"
        ' After the assigned value come the cells '&&&' and '~~~', then <<<Output_StmtQ>>>. Rules
        ' 11, 30 and 31 carry the same pair, so a change in how that pair is read affects all four
        ' rules.
        BNF(29, 49) = "&&&"
        BNF(29, 50) = "~~~"
        BNF(29, 51) = "<<<Output_StmtQ>>>"
        '
        BNF_head(30) = "<<<assignment2_StmtQ>>>"
        ' A type name followed by a target: 'Point p = origin' lines up as Point, p as
        ' <<<ObjectSingleQ>>>, '=' and the value. The target may also be an <<<ObjectQ>>> member
        ' chain.
        NBNF(30) = 11
        BNF(30, 1) = "<<<VarQ>>>"
        BNF(30, 2) = "{{{"
        BNF(30, 3) = "<<<ObjectSingleQ>>>"
        BNF(30, 4) = ",,,"
        BNF(30, 5) = "<<<ObjectQ>>>"
        BNF(30, 6) = "}}}"
        BNF(30, 7) = "="
        BNF(30, 8) = "<<<Anything>>>"
        BNF(30, 9) = "&&&"
        BNF(30, 10) = "~~~"
        BNF(30, 11) = "<<<Output_StmtQ>>>"
        '
        BNF_head(31) = "<<<assignment3_StmtQ>>>"
        ' No type at all. In 'x = y + 1', x is taken as <<<ObjectSingleQ>>>. In 'cfg.size = 10',
        ' 'cfg.size' is taken as an <<<ObjectQ>>> chain split at the '.'.
        NBNF(31) = 10
        BNF(31, 1) = "{{{"
        BNF(31, 2) = "<<<ObjectSingleQ>>>"
        BNF(31, 3) = ",,,"
        BNF(31, 4) = "<<<ObjectQ>>>"
        BNF(31, 5) = "}}}"
        BNF(31, 6) = "="
        BNF(31, 7) = "<<<Anything>>>"
        BNF(31, 8) = "&&&"
        BNF(31, 9) = "~~~"
        BNF(31, 10) = "<<<Output_StmtQ>>>"
        '
        BNF_head(32) = "<<<assignment4_StmtQ>>>"  ' function pointer assignment
        NBNF(32) = 34
        ' For example, 'int (*op)(int) = square' lines up as int, '(', '*', op, ')', a second pair
        ' holding one built-in type, '=' and the assigned value. This is rule 14's
        ' function-pointer alternative with '= value' added.
        BNF(32, 1) = "{{{"
        BNF(32, 2) = "int"
        BNF(32, 3) = ",,,"
        BNF(32, 4) = "char"
        BNF(32, 5) = ",,,"
        BNF(32, 6) = "float"
        BNF(32, 7) = ",,,"
        BNF(32, 8) = "double"
        BNF(32, 9) = ",,,"
        BNF(32, 10) = "bool"
        BNF(32, 11) = ",,,"
        BNF(32, 12) = "string"
        BNF(32, 13) = "}}}"

        BNF(32, 14) = "("
        BNF(32, 15) = "*"
        BNF(32, 16) = "<<<VarQ>>>"
        BNF(32, 17) = ")"

        BNF(32, 18) = "("
        BNF(32, 19) = "{{{"
        BNF(32, 20) = "int"
        BNF(32, 21) = ",,,"
        BNF(32, 22) = "char"
        BNF(32, 23) = ",,,"
        BNF(32, 24) = "float"
        BNF(32, 25) = ",,,"
        BNF(32, 26) = "double"
        BNF(32, 27) = ",,,"
        BNF(32, 28) = "bool"
        BNF(32, 29) = ",,,"
        BNF(32, 30) = "string"
        BNF(32, 31) = "}}}"
        BNF(32, 32) = ")"

        BNF(32, 33) = "="
        BNF(32, 34) = "<<<Anything>>>"
        '
        BNF_head(33) = "<<<assignment5_StmtQ>>>"  ' assignment to function pointer
        NBNF(33) = 16
        ' The void return type is optional, and the parameter slot takes either one
        ' <<<Type_Decl>>> or a comma-split <<<Type_Decl_List>>>. A callback with several declared
        ' parameters fits here, whereas rule 32 allows only one bare type name.
        BNF(33, 1) = "[[["
        BNF(33, 2) = "void"
        BNF(33, 3) = "]]]"

        BNF(33, 4) = "("
        BNF(33, 5) = "*"
        BNF(33, 6) = "<<<VarQ>>>"
        BNF(33, 7) = ")"

        BNF(33, 8) = "("
        BNF(33, 9) = "{{{"
        BNF(33, 10) = "<<<Type_Decl_List>>>"
        BNF(33, 11) = ",,,"
        BNF(33, 12) = "<<<Type_Decl>>>"
        BNF(33, 13) = "}}}"
        BNF(33, 14) = ")"

        BNF(33, 15) = "="
        BNF(33, 16) = "<<<Anything>>>"
        '
        BNF_head(34) = "<<<assignment6_StmtQ>>>"  ' pointer assignment
        ' For example, 'void **slot = &buf' lines up as void, the '**' cell, slot, '=' and the
        ' value. The double star is a single cell here, as it is in rule 35.
        NBNF(34) = 5
        BNF(34, 1) = "void"
        BNF(34, 2) = "**"
        BNF(34, 3) = "<<<VarQ>>>"
        BNF(34, 4) = "="
        BNF(34, 5) = "<<<Anything>>>"
        '
        BNF_head(35) = "<<<assignment7_StmtQ>>>"  ' dereferenced assignments
        ' Two alternatives. The first spells out the cast cell by cell, as in '*((void **)(p)) =
        ' q'. The second is the looser '*(expr) = value', as in '*(base + i) = 0'.
        NBNF(35) = 19
        BNF(35, 1) = "*"
        BNF(35, 2) = "("
        BNF(35, 3) = "("
        BNF(35, 4) = "void"
        BNF(35, 5) = "**"
        BNF(35, 6) = ")"
        BNF(35, 7) = "("
        BNF(35, 8) = "<<<Anything>>>"
        BNF(35, 9) = ")"
        BNF(35, 10) = ")"
        BNF(35, 11) = "="
        BNF(35, 12) = "<<<Anything>>>"

        BNF(35, 13) = "|||"
        BNF(35, 14) = "*"
        BNF(35, 15) = "("
        BNF(35, 16) = "<<<Anything>>>"
        BNF(35, 17) = ")"
        BNF(35, 18) = "="
        BNF(35, 19) = "<<<Anything>>>"
        '
        BNF_head(36) = "<<<assignment8_StmtQ>>>" 'assignment of an operator()
        ' For example, 'operator()(int i) = 0' lines up as operator, '(' ')', the argument text in
        ' the second pair, '=' and 0.
        NBNF(36) = 8
        BNF(36, 1) = "operator"
        BNF(36, 2) = "("
        BNF(36, 3) = ")"
        BNF(36, 4) = "("
        BNF(36, 5) = "<<<Anything>>>"
        BNF(36, 6) = ")"
        BNF(36, 7) = "="
        BNF(36, 8) = "<<<Anything>>>"
        '
        BNF_head(37) = "<<<increment>>>"
        ' Four two-cell alternatives: postfix 'i++' and 'i--', then prefix '++i' and '--i'. Rule
        ' 25 reaches them through its second alternative, after the optional label.
        NBNF(37) = 11
        BNF(37, 1) = "<<<VarQ>>>"
        BNF(37, 2) = "++"
        BNF(37, 3) = "|||"
        BNF(37, 4) = "<<<VarQ>>>"
        BNF(37, 5) = "--"
        BNF(37, 6) = "|||"
        BNF(37, 7) = "++"
        BNF(37, 8) = "<<<VarQ>>>"
        BNF(37, 9) = "|||"
        BNF(37, 10) = "--"
        BNF(37, 11) = "<<<VarQ>>>"
        '
        BNF_head(38) = "<<<MethodQ>>>"
        ' A statement that is only an object or a member chain, such as 'list.clear()'. Rule 110
        ' splits that into list, '.' and 'clear()', and rule 109 takes 'clear()' as a name with
        ' empty parentheses. Rule 25 already puts an optional label before <<<MethodQ>>>, and this
        ' row opens with a second one.
        NBNF(38) = 8
        BNF(38, 1) = "[[["
        BNF(38, 2) = "<<<label>>>"
        BNF(38, 3) = "]]]"
        BNF(38, 4) = "{{{"
        BNF(38, 5) = "<<<ObjectSingleQ>>>"
        BNF(38, 6) = ",,,"
        BNF(38, 7) = "<<<ObjectQ>>>"
        BNF(38, 8) = "}}}"
        '
        '
        BNF_head(39) = "<<<Break_StmtQ>>>"
        ' The keyword is the whole row. No row in this routine ends with a ';' cell, so statements
        ' are spelled here without their terminator.
        NBNF(39) = 1
        BNF(39, 1) = "break"
        '
        BNF_head(40) = "<<<Continue_StmtQ>>>"
        NBNF(40) = 1
        BNF(40, 1) = "continue"
        '
        BNF_head(41) = "<<<Conditional>>>"
        ' For example, 'ok ? n++ : n--' lines up as an <<<ExprQ>>> condition, '?', one of three
        ' statement kinds, ':', and another. Each side is chosen separately, so the two sides need
        ' not be the same kind.
        NBNF(41) = 17
        BNF(41, 1) = "<<<ExprQ>>>"
        BNF(41, 2) = "?"
        BNF(41, 3) = "{{{"
        BNF(41, 4) = "<<<ExeQ>>>"
        BNF(41, 5) = ",,,"
        BNF(41, 6) = "<<<Input_StmtQ>>>"
        BNF(41, 7) = ",,,"
        BNF(41, 8) = "<<<Output_StmtQ>>>"
        BNF(41, 9) = "}}}"
        BNF(41, 10) = ":"
        BNF(41, 11) = "{{{"
        BNF(41, 12) = "<<<ExeQ>>>"
        BNF(41, 13) = ",,,"
        BNF(41, 14) = "<<<Input_StmtQ>>>"
        BNF(41, 15) = ",,,"
        BNF(41, 16) = "<<<Output_StmtQ>>>"
        BNF(41, 17) = "}}}"

        '
        BNF_head(42) = "<<<open_StmtQ>>>"
        ' Four alternatives, split at cells 7, 19 and 25: 'fp = fopen(name, mode)'; ofstream with
        ' a name, a <<<StrgQ>>> file name and an optional ', ios::app'; ifstream with a name and a
        ' <<<StrgQ>>> file name; and 'f.open(path)' with optional argument text.
        NBNF(42) = 33
        BNF(42, 1) = "<<<VarQ>>>"
        BNF(42, 2) = "="
        BNF(42, 3) = "fopen"
        BNF(42, 4) = "("
        BNF(42, 5) = "<<<Anything>>>"
        BNF(42, 6) = ")"
        BNF(42, 7) = "|||"
        BNF(42, 8) = "ofstream"
        BNF(42, 9) = "<<<VarQ>>>"

        BNF(42, 10) = "("
        BNF(42, 11) = "<<<StrgQ>>>"
        BNF(42, 12) = "[[["
        BNF(42, 13) = ","
        BNF(42, 14) = "ios"
        BNF(42, 15) = "::"
        BNF(42, 16) = "app"
        BNF(42, 17) = "]]]"
        BNF(42, 18) = ")"

        BNF(42, 19) = "|||"
        BNF(42, 20) = "ifstream"
        BNF(42, 21) = "<<<VarQ>>>"
        BNF(42, 22) = "("
        BNF(42, 23) = "<<<StrgQ>>>"
        BNF(42, 24) = ")"

        BNF(42, 25) = "|||"
        BNF(42, 26) = "<<<VarQ>>>"
        BNF(42, 27) = "."
        BNF(42, 28) = "open"
        BNF(42, 29) = "("
        BNF(42, 30) = "[[["
        BNF(42, 31) = "<<<Anything>>>"
        BNF(42, 32) = "]]]"
        BNF(42, 33) = ")"

        '
        BNF_head(43) = "<<<close_StmtQ>>>"
        ' Either 'fclose(fp)' or 'log.close()'. The member form has no slot between its
        ' parentheses, so it takes no arguments.
        NBNF(43) = 10
        BNF(43, 1) = "fclose"
        BNF(43, 2) = "("
        BNF(43, 3) = "<<<Anything>>>"
        BNF(43, 4) = ")"
        BNF(43, 5) = "|||"
        BNF(43, 6) = "<<<VarQ>>>"
        BNF(43, 7) = "."
        BNF(43, 8) = "close"
        BNF(43, 9) = "("
        BNF(43, 10) = ")"
        '
        '
        BNF_head(44) = "<<<Input_StmtQ>>>"
        ' Seven alternatives: five C calls (scanf, fscanf, gets, fgetc and fgets); 'n = fread(buf,
        ' 1, 64, fp)' with its assignment target; and the stream form 'cin >> x >> y', where the
        ' text after the first '>>' occupies the <<<Anything>>> slot.
        NBNF(44) = 38
        BNF(44, 1) = "scanf"
        BNF(44, 2) = "("
        BNF(44, 3) = "<<<Anything>>>"
        BNF(44, 4) = ")"
        BNF(44, 5) = "|||"
        BNF(44, 6) = "fscanf"
        BNF(44, 7) = "("
        BNF(44, 8) = "<<<Anything>>>"
        BNF(44, 9) = ")"
        BNF(44, 10) = "|||"
        BNF(44, 11) = "gets"
        BNF(44, 12) = "("
        BNF(44, 13) = "<<<Anything>>>"
        BNF(44, 14) = ")"
        BNF(44, 15) = "|||"
        BNF(44, 16) = "fgetc"
        BNF(44, 17) = "("
        BNF(44, 18) = "<<<Anything>>>"
        BNF(44, 19) = ")"
        BNF(44, 20) = "|||"
        BNF(44, 21) = "fgets"
        BNF(44, 22) = "("
        BNF(44, 23) = "<<<Anything>>>"
        '
        BNF(44, 24) = "|||"
        BNF(44, 25) = "<<<VarQ>>>"
        BNF(44, 26) = "="
        BNF(44, 27) = "fread"
        BNF(44, 28) = "("
        BNF(44, 29) = "<<<Anything>>>"
        BNF(44, 30) = ")"

        BNF(44, 31) = "|||"
        BNF(44, 32) = "{{{"
        BNF(44, 33) = "cin"
        BNF(44, 34) = ",,,"
        BNF(44, 35) = "stream"
        BNF(44, 36) = "}}}"
        BNF(44, 37) = ">>"
        BNF(44, 38) = "<<<Anything>>>"
        '
        '
        BNF_head(45) = "<<<Output_StmtQ>>>"
        ' Nine alternatives: printf, fprintf, puts, fputc, fputs, fwrite and perror calls; an
        ' insertion into cout, stream, writer or cerr; and a general '[std ::] Name << ...' form
        ' that covers both 'std::cout << x' and 'out << x'. The word 'stream' also appears in rule
        ' 44, and only the '<<' or '>>' cell after it separates output from input.
        NBNF(45) = 54
        BNF(45, 1) = "printf"
        BNF(45, 2) = "("
        BNF(45, 3) = "<<<Anything>>>"
        BNF(45, 4) = ")"
        BNF(45, 5) = "|||"
        BNF(45, 6) = "fprintf"
        BNF(45, 7) = "("
        BNF(45, 8) = "<<<Anything>>>"
        BNF(45, 9) = ")"
        BNF(45, 10) = "|||"
        BNF(45, 11) = "puts"
        BNF(45, 12) = "("
        BNF(45, 13) = "<<<Anything>>>"
        BNF(45, 14) = ")"
        BNF(45, 15) = "|||"
        BNF(45, 16) = "fputc"
        BNF(45, 17) = "("
        BNF(45, 18) = "<<<Anything>>>"
        BNF(45, 19) = ")"
        BNF(45, 20) = "|||"
        BNF(45, 21) = "fputs"
        BNF(45, 22) = "("
        BNF(45, 23) = "<<<Anything>>>"
        BNF(45, 24) = ")"
        BNF(45, 25) = "|||"
        BNF(45, 26) = "fwrite"
        BNF(45, 27) = "("
        BNF(45, 28) = "<<<Anything>>>"

        '
        BNF(45, 29) = ")"
        BNF(45, 30) = "|||"
        BNF(45, 31) = "perror"
        BNF(45, 32) = "("
        BNF(45, 33) = "<<<Anything>>>"
        BNF(45, 34) = ")"
        '
        BNF(45, 35) = "|||"
        BNF(45, 36) = "{{{"
        BNF(45, 37) = "cout"
        BNF(45, 38) = ",,,"
        BNF(45, 39) = "stream"
        BNF(45, 40) = ",,,"
        BNF(45, 41) = "writer"
        BNF(45, 42) = ",,,"
        BNF(45, 43) = "cerr"
        BNF(45, 44) = "}}}"
        BNF(45, 45) = "<<"
        BNF(45, 46) = "<<<Anything>>>"
        '
        BNF(45, 47) = "|||"
        BNF(45, 48) = "[[["
        BNF(45, 49) = "std"
        BNF(45, 50) = "::"
        BNF(45, 51) = "]]]"
        BNF(45, 52) = "<<<VarQ>>>"
        BNF(45, 53) = "<<"
        BNF(45, 54) = "<<<Anything>>>"
        '
        BNF_head(46) = "<<<MiscIO>>>"
        ' Rule 92 and Type3Strg row 2 reach open and close statements through this one name.
        NBNF(46) = 3
        BNF(46, 1) = "<<<open_StmtQ>>>"
        BNF(46, 2) = "|||"
        BNF(46, 3) = "<<<close_StmtQ>>>"
        '
        BNF_head(47) = "<<<DoLbl_StmtQ>>>"
        NBNF(47) = 1
        BNF(47, 1) = "<<<Not_Yet>>>"
        '
        '
        BNF_head(48) = "<<<DoU_StmtQ>>>"
        ' Three loop headers, each with an optional label: 'while (i < n) {'; 'for (i = 0; i < n;
        ' i++) {', with the whole control text in one <<<Anything>>> slot; and 'do {'. Rule 49
        ' holds the lone '}' and the '} while (...)' closer.
        NBNF(48) = 23
        BNF(48, 1) = "[[["
        BNF(48, 2) = "<<<label>>>"
        BNF(48, 3) = "]]]"
        BNF(48, 4) = "while"
        BNF(48, 5) = "("        'while loop
        BNF(48, 6) = "<<<Anything>>>"
        BNF(48, 7) = ")"
        BNF(48, 8) = "{"
        BNF(48, 9) = "|||"
        BNF(48, 10) = "[[["
        BNF(48, 11) = "<<<label>>>"
        BNF(48, 12) = "]]]"
        BNF(48, 13) = "for"
        BNF(48, 14) = "("            'for loop
        BNF(48, 15) = "<<<Anything>>>"
        BNF(48, 16) = ")"
        BNF(48, 17) = "{"
        BNF(48, 18) = "|||"
        BNF(48, 19) = "[[["
        BNF(48, 20) = "<<<label>>>"
        BNF(48, 21) = "]]]"
        BNF(48, 22) = "do"
        BNF(48, 23) = "{"

        BNF_head(49) = "<<<EndDo_StmtQ>>>"
        ' Either '}' alone or '} while (x > 0)' through rule 50. Both alternatives begin with the
        ' same brace cell and differ only in what follows it.
        NBNF(49) = 3
        BNF(49, 1) = "}"
        BNF(49, 2) = "|||"
        BNF(49, 3) = "<<<EndDo_StmtQ1>>>"
        '
        BNF_head(50) = "<<<EndDo_StmtQ1>>>"
        NBNF(50) = 5
        ' For example, '} while (n > 0)' puts the brace and the loop condition on one line.
        BNF(50, 1) = "}"
        BNF(50, 2) = "while"
        BNF(50, 3) = "("
        BNF(50, 4) = "<<<Anything>>>"
        BNF(50, 5) = ")"

        '
        '
        ' 
        BNF_head(51) = "<<<If_StmtQ>>>"
        NBNF(51) = 1
        BNF(51, 1) = "<<<Not_Yet>>>"
        '
        BNF_head(52) = "<<<If_ClauseQ>>>"
        NBNF(52) = 1
        BNF(52, 1) = "<<<Not_Yet>>>"
        '
        BNF_head(53) = "<<<If_HeaderQ>>>"
        ' For example, 'if (x > 0) {' lines up as the optional label, if, the condition text and
        ' '{'. Rules 54 to 56 hold the follow-on lines, and each of those starts with '}'.
        NBNF(53) = 8
        BNF(53, 1) = "[[["
        BNF(53, 2) = "<<<label>>>"
        BNF(53, 3) = "]]]"
        BNF(53, 4) = "if"
        BNF(53, 5) = "("
        BNF(53, 6) = "<<<Anything>>>"
        BNF(53, 7) = ")"
        BNF(53, 8) = "{"
        '
        BNF_head(54) = "<<<ElseIf_StmtQ>>>"
        ' This row starts with the '}' of the previous branch, so '} elseif (x < 0) {' lines up in
        ' one row. Rule 55 does the same for '} else {'.
        NBNF(54) = 6
        BNF(54, 1) = "}"
        BNF(54, 2) = "elseif"
        BNF(54, 3) = "("
        BNF(54, 4) = "<<<Anything>>>"
        BNF(54, 5) = ")"
        BNF(54, 6) = "{"
        '
        BNF_head(55) = "<<<Else_StmtQ>>>"
        NBNF(55) = 3
        BNF(55, 1) = "}"
        BNF(55, 2) = "else"
        BNF(55, 3) = "{"
        '
        BNF_head(56) = "<<<EndIf_StmtQ>>>"
        NBNF(56) = 1
        BNF(56, 1) = "}"
        '
        ' 
        BNF_head(57) = "<<<Select_Case_StmtQ>>>"
        ' For example, 'switch (mode) {' with an optional label. Rule 58 covers 'case 3:', with
        ' the case value in <<<Anything>>>, and 'default:'.
        NBNF(57) = 8
        BNF(57, 1) = "[[["
        BNF(57, 2) = "<<<label>>>"
        BNF(57, 3) = "]]]"
        BNF(57, 4) = "switch"
        BNF(57, 5) = "("
        BNF(57, 6) = "<<<Anything>>>"
        BNF(57, 7) = ")"
        BNF(57, 8) = "{"
        '
        BNF_head(58) = "<<<Case_StmtQ>>>"
        NBNF(58) = 6
        BNF(58, 1) = "case"
        BNF(58, 2) = "<<<Anything>>>"
        BNF(58, 3) = ":"
        BNF(58, 4) = "|||"
        BNF(58, 5) = "default"
        BNF(58, 6) = ":"
        '
        BNF_head(59) = "<<<End_Case_StmtQ>>>"
        NBNF(59) = 1
        BNF(59, 1) = "<<<Not_Yet>>>"
        '
        BNF_head(60) = "<<<End_Select_StmtQ>>>"
        NBNF(60) = 1
        BNF(60, 1) = "}"
        '
        BNF_head(61) = "<<<end_subroutine_StmtQ>>>"
        NBNF(61) = 1
        BNF(61, 1) = "<<<Not_Yet>>>"
        '
        BNF_head(62) = "<<<end_function_StmtQ>>>"
        NBNF(62) = 1
        BNF(62, 1) = "}"
        '
        BNF_head(63) = "<<<end_program_StmtQ>>>"
        NBNF(63) = 1
        BNF(63, 1) = "<<<Not_Yet>>>"
        '
        BNF_head(64) = "<<<end_module_StmtQ>>>"
        NBNF(64) = 1
        BNF(64, 1) = "<<<Not_Yet>>>"
        '
        BNF_head(65) = "<<<Try_StmtQ>>>"
        ' Here 'try {' opens the block. Rule 66 takes '} catch (std::exception& e) {' as one line,
        ' with the handler's parameter text in <<<Anything>>>, and rule 67 is the closing '}'.
        NBNF(65) = 2
        BNF(65, 1) = "try"
        BNF(65, 2) = "{"
        '
        BNF_head(66) = "<<<Catch_StmtQ>>>"
        NBNF(66) = 6
        BNF(66, 1) = "}"
        BNF(66, 2) = "catch"
        BNF(66, 3) = "("
        BNF(66, 4) = "<<<Anything>>>"
        BNF(66, 5) = ")"
        BNF(66, 6) = "{"
        '
        BNF_head(67) = "<<<End_Try_StmtQ>>>"
        NBNF(67) = 1
        BNF(67, 1) = "}"
        '
        BNF_head(68) = "<<<Finally_StmtQ>>>"
        NBNF(68) = 1
        BNF(68, 1) = "<<<Not_Yet>>>"
        '
        BNF_head(69) = "<<<return_StmtQ>>>"
        ' Either 'return' alone or 'return x + 1'. The value sits in an optional group, so a bare
        ' return fits.
        NBNF(69) = 4
        BNF(69, 1) = "return"
        BNF(69, 2) = "[[["
        BNF(69, 3) = "<<<Anything>>>"
        BNF(69, 4) = "]]]"
        '
        BNF_head(70) = "<<<assignment_StmtQ_Aux>>>"
        NBNF(70) = 1
        BNF(70, 1) = "<<<Not_Yet>>>"
        '
        BNF_head(71) = "<<<call_StmtQ>>>"
        NBNF(71) = 1
        BNF(71, 1) = "<<<Not_Yet>>>"
        '
        BNF_head(72) = "<<<goto_StmtQ>>>"
        ' Either 'goto done' or 'retry: goto done'. The target is a single <<<VarQ>>> name.
        NBNF(72) = 5
        BNF(72, 1) = "[[["
        BNF(72, 2) = "<<<label>>>"
        BNF(72, 3) = "]]]"
        BNF(72, 4) = "goto"
        BNF(72, 5) = "<<<VarQ>>>"
        '
        BNF_head(73) = "<<<exit_StmtQ>>>"
        NBNF(73) = 1
        BNF(73, 1) = "<<<Not_Yet>>>"
        '
        BNF_head(74) = "<<<On_StmtQ>>>"
        NBNF(74) = 1
        BNF(74, 1) = "<<<Not_Yet>>>"
        '
        BNF_head(75) = "<<<With_StmtQ>>>"
        NBNF(75) = 1
        BNF(75, 1) = "<<<Not_Yet>>>"
        '
        BNF_head(76) = "<<<EndWith_StmtQ>>>"
        NBNF(76) = 1
        BNF(76, 1) = "<<<Not_Yet>>>"
        '
        BNF_head(77) = "<<<ArgList>>>"
        NBNF(77) = 1
        BNF(77, 1) = "<<<Not_Yet>>>"
        '
        BNF_head(78) = "<<<Arg>>>"
        NBNF(78) = 1
        BNF(78, 1) = "<<<Not_Yet>>>"
        '
        BNF_head(79) = "<<<Block_Data_StmtQ>>>"
        NBNF(79) = 1
        BNF(79, 1) = "<<<Not_Yet>>>"
        '
        BNF_head(80) = "<<<Include_Stmt>>>"
        NBNF(80) = 1
        BNF(80, 1) = "<<<Not_Yet>>>"
        '
        BNF_head(81) = "<<<Structure_StmtQ>>>"
        NBNF(81) = 1
        BNF(81, 1) = "<<<Not_Yet>>>"
        '
        BNF_head(82) = "<<<End_Structure_StmtQ>>>"
        NBNF(82) = 1
        BNF(82, 1) = "<<<Not_Yet>>>"
        '
        BNF_head(83) = "<<<Stop_StmtQ>>>"
        NBNF(83) = 1
        BNF(83, 1) = "<<<Not_Yet>>>"
        '
        BNF_head(84) = "<<<arithmetic_if_StmtQ>>>"
        NBNF(84) = 1
        BNF(84, 1) = "<<<Not_Yet>>>"
        '
        BNF_head(85) = "<<<Interface_DefQ>>>"
        NBNF(85) = 1
        BNF(85, 1) = "<<<Not_Yet>>>"
        '
        BNF_head(86) = "<<<derived_type_def>>>"
        NBNF(86) = 1
        BNF(86, 1) = "<<<Not_Yet>>>"
        '
        BNF_head(87) = "<<<where_blk_hdr>>>"
        NBNF(87) = 1
        BNF(87, 1) = "<<<Not_Yet>>>"
        '
        BNF_head(88) = "<<<Assign_StmtQ>>>"
        NBNF(88) = 1
        BNF(88, 1) = "<<<Not_Yet>>>"
        '
        BNF_head(89) = "<<<ImpliedDoQ>>>"
        NBNF(89) = 1
        BNF(89, 1) = "<<<Not_Yet>>>"
        '
        BNF_head(90) = "<<<format_StmtQ>>>"
        NBNF(90) = 1
        BNF(90, 1) = "<<<Not_Yet>>>"
        '
        ' 
        BNF_head(91) = "<<<SingleLineQ>>>"
        ' Seven '|||' cells give eight alternatives: title lines, destructors,
        ' <<<end_function_StmtQ>>>, return, class headers and their closing brace, namespace
        ' headers, and template prefixes.
        NBNF(91) = 15
        BNF(91, 1) = "<<<TitleQ>>>"
        BNF(91, 2) = "|||"
        BNF(91, 3) = "<<<Destructor>>>"
        BNF(91, 4) = "|||"
        BNF(91, 5) = "<<<end_function_StmtQ>>>"
        BNF(91, 6) = "|||"
        BNF(91, 7) = "<<<return_StmtQ>>>"
        BNF(91, 8) = "|||"
        BNF(91, 9) = "<<<Class_StmtQ>>>"
        BNF(91, 10) = "|||"
        BNF(91, 11) = "<<<End_Class_StmtQ>>>"
        '
        BNF(91, 12) = "|||"
        BNF(91, 13) = "<<<NameSpace_StmtQ>>>"
        BNF(91, 14) = "|||"
        BNF(91, 15) = "<<<template_StmtQ1>>>"
        ' 
        BNF_head(92) = "<<<Type_III_Blocks>>>"
        ' Nine rule names follow the '|||' cells. The first eight appear in the same order as
        ' Type3Strg rows 1 to 8 at the end of this routine, and <<<Prototypes>>> has no Type3Strg
        ' row.
        NBNF(92) = 18
        BNF(92, 1) = "|||"
        BNF(92, 2) = "<<<CommentQ>>>"
        BNF(92, 3) = "|||"
        BNF(92, 4) = "<<<MiscIO>>>"
        BNF(92, 5) = "|||"
        BNF(92, 6) = "<<<Input_StmtQ>>>"
        BNF(92, 7) = "|||"
        BNF(92, 8) = "<<<Output_StmtQ>>>"
        BNF(92, 9) = "|||"
        BNF(92, 10) = "<<<ExeQ>>>"
        BNF(92, 11) = "|||"
        BNF(92, 12) = "<<<HeaderQ>>>"
        BNF(92, 13) = "|||"
        BNF(92, 14) = "<<<MetaCommandQ>>>"
        BNF(92, 15) = "|||"
        BNF(92, 16) = "<<<struct_Decl>>>"
        BNF(92, 17) = "|||"
        BNF(92, 18) = "<<<Prototypes>>>"
        ' 
        BNF_head(93) = "<<<Type_II_Blocks>>>"
        NBNF(93) = 1
        BNF(93, 1) = "<<<Not_Yet>>>"
        '
        '
        '
        BNF_head(94) = "<<<ExprQ>>>"
        ' Six kinds of expression: logical, relational, string, arithmetic, range and
        ' <<<Assign_StmtQ>>>. The kinds overlap, because rule 101 builds on rule 102, whose
        ' alternatives include <<<RExprQ>>> and <<<MTermQ>>>. A plain 'a > b' therefore also lines
        ' up as a logical expression with one term.
        NBNF(94) = 11
        BNF(94, 1) = "<<<LExprQ>>>"
        BNF(94, 2) = "|||"
        BNF(94, 3) = "<<<RExprQ>>>"
        BNF(94, 4) = "|||"
        BNF(94, 5) = "<<<SExprQ>>>"
        BNF(94, 6) = "|||"
        BNF(94, 7) = "<<<MExprQ>>>"
        BNF(94, 8) = "|||"
        BNF(94, 9) = "<<<RangeQ>>>"
        BNF(94, 10) = "|||"
        BNF(94, 11) = "<<<Assign_StmtQ>>>"
        '
        BNF_head(95) = "<<<MExprQ>>>"
        ' Sums nest to the right. For example, 'a + b - c' lines up as the term a, '+', and an
        ' <<<MExprQ>>> for 'b - c'. That splits again into b, '-', and the single-term alternative
        ' c. Each level takes one operator, so two operators give two nested levels.
        NBNF(95) = 9
        BNF(95, 1) = "<<<MTermQ>>>"
        BNF(95, 2) = "{{{"
        BNF(95, 3) = "+"
        BNF(95, 4) = ",,,"
        BNF(95, 5) = "-"
        BNF(95, 6) = "}}}"
        BNF(95, 7) = "<<<MExprQ>>>"
        BNF(95, 8) = "|||"
        BNF(95, 9) = "<<<MTermQ>>>"

        BNF_head(96) = "<<<MTermQ>>>"
        ' Thirteen '|||' cells give fourteen alternatives: a number, a name, a suffixed term, a
        ' signed term, products and quotients (including '.*', './' and '%'), powers, a
        ' parenthesised sum, a comparison, calls and bare objects, and vector forms. Several
        ' alternatives begin with <<<MTermQ>>> itself. For example, '2 * x' lines up as the term
        ' 2, '*' and the term x.
        NBNF(96) = 96
        BNF(96, 1) = "<<<NumberQ>>>"
        BNF(96, 2) = "|||"
        BNF(96, 3) = "<<<VarQx>>>"
        BNF(96, 4) = "|||"
        BNF(96, 5) = "<<<MTermQ>>>"
        BNF(96, 6) = "{{{"
        BNF(96, 7) = "#QT#"                                        ' transposed terms
        BNF(96, 8) = ",,,"
        BNF(96, 9) = ".#QT#"
        BNF(96, 10) = "}}}"
        BNF(96, 11) = "|||"

        ' Unary sign: '-x' lines up as '-' and the term x. Because the signed part is again a
        ' term, '- -x' nests a second signed term.
        BNF(96, 12) = "{{{"
        BNF(96, 13) = "+"
        BNF(96, 14) = ",,,"
        BNF(96, 15) = "-"
        BNF(96, 16) = "}}}"

        BNF(96, 17) = "<<<MTermQ>>>"
        BNF(96, 18) = "|||"
        BNF(96, 19) = "<<<MTermQ>>>"
        BNF(96, 20) = "{{{"
        BNF(96, 21) = "*"
        BNF(96, 22) = ",,,"
        BNF(96, 23) = "/"
        BNF(96, 24) = ",,,"
        BNF(96, 25) = ".*"
        BNF(96, 26) = ",,,"
        BNF(96, 27) = "./"
        BNF(96, 28) = ",,,"
        BNF(96, 29) = "%"
        BNF(96, 30) = "}}}"
        BNF(96, 31) = "<<<MTermQ>>>"
        BNF(96, 32) = "|||"
        ' Powers sit in this same rule as products rather than in a level of their own. By
        ' contrast, '+' and '-' are handled one level up in rule 95.
        BNF(96, 33) = "<<<MTermQ>>>"
        BNF(96, 34) = "{{{"
        BNF(96, 35) = "^"
        BNF(96, 36) = ",,,"
        BNF(96, 37) = ".^"
        BNF(96, 38) = "}}}"
        BNF(96, 39) = "<<<MTermQ>>>"
        BNF(96, 40) = "|||"
        BNF(96, 41) = "("
        BNF(96, 42) = "<<<MExprQ>>>"
        BNF(96, 43) = ")"
        BNF(96, 44) = "|||"

        ' Putting <<<RExprQ>>> here lets a comparison appear inside arithmetic, and rule 100 lets
        ' <<<MExprQ>>> appear inside a comparison. Rules 95, 96, 99 and 100 therefore refer to one
        ' another in a cycle.
        BNF(96, 45) = "<<<RExprQ>>>"
        BNF(96, 46) = "|||"
        BNF(96, 47) = "{{{"
        BNF(96, 48) = "<<<ObjectSingleQ>>>"
        BNF(96, 49) = ",,,"
        BNF(96, 50) = "<<<ObjectQ>>>"
        BNF(96, 51) = "}}}"
        BNF(96, 52) = "("
        BNF(96, 53) = ")"
        BNF(96, 54) = "|||"

        ' Call with arguments: 'max(a, b)' lines up as the object max, '(', a <<<ListQ>>> split at
        ' the comma, and ')'. The alternative before it, cells 47 to 53, is the empty call, as in
        ' 'now()'.
        BNF(96, 55) = "{{{"
        BNF(96, 56) = "<<<ObjectSingleQ>>>"
        BNF(96, 57) = ",,,"
        BNF(96, 58) = "<<<ObjectQ>>>"
        BNF(96, 59) = "}}}"
        BNF(96, 60) = "("
        BNF(96, 61) = "{{{"
        BNF(96, 62) = "<<<ListQ>>>"
        BNF(96, 63) = ",,,"
        BNF(96, 64) = "<<<ListItemQ>>>"
        BNF(96, 65) = "}}}"
        BNF(96, 66) = ")"

        BNF(96, 67) = "|||"
        BNF(96, 68) = "{{{"
        BNF(96, 69) = "<<<ObjectSingleQ>>>"
        BNF(96, 70) = ",,,"
        BNF(96, 71) = "<<<ObjectQ>>>"
        BNF(96, 72) = "}}}"

        BNF(96, 73) = "|||"

        BNF(96, 74) = "<<<VectorQ>>>"          ' pre-vector
        BNF(96, 75) = "{{{"
        BNF(96, 76) = ".*"
        BNF(96, 77) = ",,,"
        BNF(96, 78) = "./"
        BNF(96, 79) = "}}}"

        BNF(96, 80) = "<<<VectorQ>>>"    ' post-vector
        BNF(96, 81) = "|||"

        BNF(96, 82) = "<<<VectorQ>>>"
        BNF(96, 83) = "|||"
        ' The last alternative takes a term, one of four product operators and a parenthesised
        ' comparison, as in 'w * (x > 0)'.
        BNF(96, 84) = "<<<MTermQ>>>"
        BNF(96, 85) = "{{{"
        BNF(96, 86) = "*"
        BNF(96, 87) = ",,,"
        BNF(96, 88) = "/"
        BNF(96, 89) = ",,,"
        BNF(96, 90) = ".*"
        BNF(96, 91) = ",,,"
        BNF(96, 92) = "./"
        BNF(96, 93) = "}}}"
        BNF(96, 94) = "("
        BNF(96, 95) = "<<<RExprQ>>>"
        BNF(96, 96) = ")"

        '
        BNF_head(97) = "<<<SExprQ>>>"
        ' A string expression is one string term, and a string term is one <<<StrgQ>>>. These rows
        ' spell no operator between strings.
        NBNF(97) = 1
        BNF(97, 1) = "<<<STermQ>>>"
        '
        BNF_head(98) = "<<<STermQ>>>"
        NBNF(98) = 1
        BNF(98, 1) = "<<<StrgQ>>>"
        '
        BNF_head(99) = "<<<RExprQ>>>"
        ' One comparison: a term, one of eight operators, and a term, as in 'count >= limit'. The
        ' operators include both '=' and '==', and both '~=' and '!='.
        NBNF(99) = 19
        BNF(99, 1) = "<<<RtermQ>>>"
        BNF(99, 2) = "{{{"
        BNF(99, 3) = ">"
        BNF(99, 4) = ",,,"
        BNF(99, 5) = ">="
        BNF(99, 6) = ",,,"
        BNF(99, 7) = "<"
        BNF(99, 8) = ",,,"
        BNF(99, 9) = "<="          'lower
        BNF(99, 10) = ",,,"
        BNF(99, 11) = "="
        BNF(99, 12) = ",,,"
        BNF(99, 13) = "~="
        BNF(99, 14) = ",,,"
        BNF(99, 15) = "=="
        BNF(99, 16) = ",,,"
        BNF(99, 17) = "!="
        BNF(99, 18) = "}}}"
        BNF(99, 19) = "<<<RTermQ>>>"
        '
        BNF_head(100) = "<<<RTermQ>>>"
        ' A side of a comparison is a sum, a string, or the literal true or false, so 'done !=
        ' false' fits.
        NBNF(100) = 7
        BNF(100, 1) = "<<<MExprQ>>>"
        BNF(100, 2) = "|||"
        BNF(100, 3) = "<<<SExprQ>>>"
        BNF(100, 4) = "|||"
        BNF(100, 5) = "true"
        BNF(100, 6) = "|||"
        BNF(100, 7) = "false"

        '
        BNF_head(101) = "<<<LExprQ>>>"
        ' For example, 'a > 1 && b < 2' lines up as the term 'a > 1', '&&', and an <<<LExprQ>>>
        ' that becomes the single term 'b < 2'. Like rule 95, this rule nests to the right. It
        ' offers both the single and double forms of '&' and '|', and the word xor.
        NBNF(101) = 15
        BNF(101, 1) = "<<<LTermQ>>>"
        BNF(101, 2) = "{{{"
        BNF(101, 3) = "&"
        BNF(101, 4) = ",,,"
        BNF(101, 5) = "&&"
        BNF(101, 6) = ",,,"
        BNF(101, 7) = "|"
        BNF(101, 8) = ",,,"
        BNF(101, 9) = "||"
        BNF(101, 10) = ",,,"
        BNF(101, 11) = "xor"
        BNF(101, 12) = "}}}"
        BNF(101, 13) = "<<<LExprQ>>>"
        BNF(101, 14) = "|||"
        BNF(101, 15) = "<<<LTermQ>>>"

        '
        BNF_head(102) = "<<<LTermQ>>>"
        ' Eight alternatives: a comparison, a comparison or logical expression in parentheses,
        ' three negated forms marked by '~', a bare name, and an arithmetic term. For example,
        ' '~(a > b)' lines up as '~' and a term that is the parenthesised comparison.
        NBNF(102) = 22
        BNF(102, 1) = "<<<RExprQ>>>"
        BNF(102, 2) = "|||"
        BNF(102, 3) = "("
        BNF(102, 4) = "<<<RExprQ>>>"
        BNF(102, 5) = ")"
        BNF(102, 6) = "|||"
        BNF(102, 7) = "("
        BNF(102, 8) = "<<<LExprQ>>>"
        BNF(102, 9) = ")"
        BNF(102, 10) = "|||"
        BNF(102, 11) = "~"
        BNF(102, 12) = "<<<LTermQ>>>"
        BNF(102, 13) = "|||"
        BNF(102, 14) = "~"
        BNF(102, 15) = "<<<AtomQ>>>"
        BNF(102, 16) = "|||"
        BNF(102, 17) = "~"
        BNF(102, 18) = "<<<FunQ>>>"
        BNF(102, 19) = "|||"
        BNF(102, 20) = "<<<VarQ>>>"
        BNF(102, 21) = "|||"
        BNF(102, 22) = "<<<MTermQ>>>"
        '
        BNF_head(103) = "<<<RangeQ>>>"
        ' Four range forms: ':' alone, ': n', 'k :', and 'k : n'. For example, '1:n' lines up as
        ' 1, ':' and n, each side an arithmetic expression.
        NBNF(103) = 11
        BNF(103, 1) = ":"
        BNF(103, 2) = "|||"

        BNF(103, 3) = ":"
        BNF(103, 4) = "<<<MexprQ>>>"
        BNF(103, 5) = "|||"

        BNF(103, 6) = "<<<MexprQ>>>"
        BNF(103, 7) = ":"
        BNF(103, 8) = "|||"

        BNF(103, 9) = "<<<MexprQ>>>"
        BNF(103, 10) = ":"
        BNF(103, 11) = "<<<MexprQ>>>"

        '
        BNF_head(104) = "<<<FunQ>>>"
        ' For example, 'f(a, b)' lines up as the object f, '(', a list or one item, and ')'. Rule
        ' 102 uses this form only after '~'.
        NBNF(104) = 8
        BNF(104, 1) = "<<<ObjectSingleQ>>>"
        BNF(104, 2) = "("
        BNF(104, 3) = "{{{"
        BNF(104, 4) = "<<<ListQ>>>"
        BNF(104, 5) = ",,,"
        BNF(104, 6) = "<<<ListItemQ>>>"
        BNF(104, 7) = "}}}"
        BNF(104, 8) = ")"
        '
        BNF_head(105) = "<<<ListItemQ>>>"
        ' Eleven alternatives: a range, an assignment, two slash-delimited forms, '*', a plain
        ' expression, a repeat count, a name with declared parameters, 'name[]', an object, and a
        ' templated cast call. For example, '3 * x' lines up as the integer 3, '*' and the item x.
        NBNF(105) = 60
        BNF(105, 1) = "<<<RangeQ>>>"
        BNF(105, 2) = "|||"
        BNF(105, 3) = "<<<assignment_StmtQ>>>"
        BNF(105, 4) = "|||"
        BNF(105, 5) = "<<<ExprQ>>>"
        BNF(105, 6) = "/"
        BNF(105, 7) = "{{{"
        BNF(105, 8) = "<<<ListQ>>>"
        BNF(105, 9) = ",,,"
        BNF(105, 10) = "<<<ListItemQ>>>"
        BNF(105, 11) = "}}}"
        BNF(105, 12) = "/"
        BNF(105, 13) = "|||"
        BNF(105, 14) = "<<<ExprQ>>>"
        BNF(105, 15) = "/"
        BNF(105, 16) = "<<<ExprQ>>>"
        BNF(105, 17) = "/"
        BNF(105, 18) = "|||"
        BNF(105, 19) = "*"
        BNF(105, 20) = "|||"
        BNF(105, 21) = "<<<ExprQ>>>"
        BNF(105, 22) = "|||"
        BNF(105, 23) = "<<<IntegerQ>>>"
        BNF(105, 24) = "*"
        BNF(105, 25) = "<<<ListItemQ>>>"
        '
        BNF(105, 26) = "|||"
        ' A name followed by a parenthesised list of <<<Type_Decl>>> entries. The list sits in an
        ' optional group, so 'init()' fits too.
        BNF(105, 27) = "<<<VarQ>>>"
        BNF(105, 28) = "("
        BNF(105, 29) = "[[["
        BNF(105, 30) = "{{{"
        BNF(105, 31) = "<<<Type_Decl_List>>>"
        BNF(105, 32) = ",,,"
        BNF(105, 33) = "<<<Type_Decl>>>"
        BNF(105, 34) = "}}}"
        BNF(105, 35) = "]]]"
        BNF(105, 36) = ")"

        BNF(105, 37) = "|||"
        BNF(105, 38) = "<<<VarQ>>>"
        BNF(105, 39) = "["
        BNF(105, 40) = "]"

        BNF(105, 41) = "|||"
        BNF(105, 42) = "{{{"
        BNF(105, 43) = "<<<ObjectSingleQ>>>"
        BNF(105, 44) = ",,,"
        BNF(105, 45) = "<<<ObjectQ>>>"
        BNF(105, 46) = "}}}"
        '
        BNF(105, 47) = "|||"
        ' For example, 'reset(dynamic_cast<Node*>(p))' lines up as reset, '(', dynamic_cast, '<',
        ' Node, the optional '*', '>', '(', p, ')' and ')'. Each slot is a single name, so an
        ' argument such as 'p + 1' does not fit.
        BNF(105, 48) = "<<<VarQ>>>"
        BNF(105, 49) = "("
        BNF(105, 50) = "<<<VarQ>>>"
        BNF(105, 51) = "<"
        BNF(105, 52) = "<<<VarQ>>>"
        BNF(105, 53) = "[[["
        BNF(105, 54) = "*"
        BNF(105, 55) = "]]]"
        BNF(105, 56) = ">"
        BNF(105, 57) = "("
        BNF(105, 58) = "<<<VarQ>>>"
        BNF(105, 59) = ")"
        BNF(105, 60) = ")"
        '
        BNF_head(106) = "<<<Type_Decl_List>>>"
        ' Built like rule 27: at least two declarations joined by a required ','. For example,
        ' 'Point a, Point b' splits into the declaration 'Point a', ',', and a second declaration
        ' 'Point b'.
        NBNF(106) = 7
        BNF(106, 1) = "<<<Type_Decl>>>"
        BNF(106, 2) = ","
        BNF(106, 3) = "{{{"
        BNF(106, 4) = "<<<Type_Decl_List>>>"
        BNF(106, 5) = ",,,"
        BNF(106, 6) = "<<<Type_Decl>>>"
        BNF(106, 7) = "}}}"
        '
        BNF_head(107) = "<<<ListQ>>>"
        ' Items are split at ',' or ';', and the rest is either one more item or another list. For
        ' example, '1, 2; 3' lines up as 1, ',', then a <<<ListQ>>> of 2, ';' and 3. A list has at
        ' least two items; other rules reach a single item through choices that offer
        ' <<<ListItemQ>>> beside <<<ListQ>>>.
        NBNF(107) = 11
        BNF(107, 1) = "<<<ListItemQ>>>"
        BNF(107, 2) = "{{{"
        BNF(107, 3) = ","
        BNF(107, 4) = ",,,"
        BNF(107, 5) = ";"
        BNF(107, 6) = "}}}"
        BNF(107, 7) = "{{{"
        BNF(107, 8) = "<<<ListQ>>>"
        BNF(107, 9) = ",,,"
        BNF(107, 10) = "<<<ListItemQ>>>"
        BNF(107, 11) = "}}}"
        '
        BNF_head(108) = "<<<ParenListQ>>>"
        NBNF(108) = 7
        BNF(108, 1) = "("
        BNF(108, 2) = "{{{"
        BNF(108, 3) = "<<<ListQ>>>"
        BNF(108, 4) = ",,,"
        BNF(108, 5) = "<<<ListItemQ>>>"
        BNF(108, 6) = "}}}"
        BNF(108, 7) = ")"
        '
        BNF_head(109) = "<<<ObjectSingleQ>>>"
        ' Fifteen '|||' cells give sixteen alternatives: a name, a number, calls with and without
        ' arguments, one- and two-level subscripts, seven 'A::B' scoped forms with or without
        ' '<...>' and '(...)', a parenthesised expression, a pointer dereference, and an
        ' address-of. For example, 'std::vector<int>(n)' lines up as std, '::', vector, '<', int,
        ' '>', '(', n and ')'.
        NBNF(109) = 103
        BNF(109, 1) = "<<<VarQx>>>"
        BNF(109, 2) = "|||"
        BNF(109, 3) = "<<<NumberQ>>>"
        BNF(109, 4) = "|||"
        BNF(109, 5) = "<<<VarQx>>>"
        BNF(109, 6) = "("
        BNF(109, 7) = ")"

        BNF(109, 8) = "|||"
        BNF(109, 9) = "<<<VarQx>>>"
        BNF(109, 10) = "("
        BNF(109, 11) = "{{{"
        BNF(109, 12) = "<<<ListQ>>>"
        BNF(109, 13) = ",,,"
        BNF(109, 14) = "<<<ListItemQ>>>"
        BNF(109, 15) = "}}}"
        BNF(109, 16) = ")"

        BNF(109, 17) = "|||"
        BNF(109, 18) = "<<<VarQx>>>"
        BNF(109, 19) = "["
        BNF(109, 20) = "[[["
        BNF(109, 21) = "{{{"
        BNF(109, 22) = "<<<ListQ>>>"
        BNF(109, 23) = ",,,"
        BNF(109, 24) = "<<<ListItemQ>>>"
        BNF(109, 25) = "}}}"
        BNF(109, 26) = "]]]"
        BNF(109, 27) = "]"

        BNF(109, 28) = "|||"
        ' Two subscripts: 'm[i][j]' lines up as m, '[', i, ']', '[', j and ']'. The first
        ' subscript's contents sit in an optional group, so 'm[][j]' also fits, while the second
        ' subscript needs an item or a list.
        BNF(109, 29) = "<<<VarQx>>>"
        BNF(109, 30) = "["
        BNF(109, 31) = "[[["
        BNF(109, 32) = "{{{"
        BNF(109, 33) = "<<<ListQ>>>"
        BNF(109, 34) = ",,,"
        BNF(109, 35) = "<<<ListItemQ>>>"
        BNF(109, 36) = "}}}"
        BNF(109, 37) = "]]]"
        BNF(109, 38) = "]"

        BNF(109, 39) = "["
        BNF(109, 40) = "{{{"
        BNF(109, 41) = "<<<ListQ>>>"
        BNF(109, 42) = ",,,"
        BNF(109, 43) = "<<<ListItemQ>>>"
        BNF(109, 44) = "}}}"
        BNF(109, 45) = "]"

        BNF(109, 46) = "|||"
        BNF(109, 47) = "<<<VarQx>>>"
        BNF(109, 48) = "::"
        BNF(109, 49) = "<<<VarQx>>>"
        BNF(109, 50) = "<"
        BNF(109, 51) = "<<<Anything>>>"
        BNF(109, 52) = ">"
        BNF(109, 53) = "("
        BNF(109, 54) = "<<<Anything>>>"
        BNF(109, 55) = ")"

        BNF(109, 56) = "|||"
        BNF(109, 57) = "<<<VarQx>>>"
        BNF(109, 58) = "::"
        BNF(109, 59) = "<<<VarQx>>>"
        BNF(109, 60) = "<"
        BNF(109, 61) = "<<<Anything>>>"
        BNF(109, 62) = ">"

        BNF(109, 63) = "|||"
        BNF(109, 64) = "<<<VarQx>>>"
        BNF(109, 65) = "::"
        BNF(109, 66) = "<<<VarQx>>>"
        BNF(109, 67) = "("
        BNF(109, 68) = "<<<Anything>>>"
        BNF(109, 69) = ")"

        BNF(109, 70) = "|||"
        BNF(109, 71) = "<<<VarQx>>>"
        BNF(109, 72) = "::"
        BNF(109, 73) = "<<<VarQx>>>"

        BNF(109, 74) = "|||"
        BNF(109, 75) = "<<<VarQx>>>"
        BNF(109, 76) = "::"
        BNF(109, 77) = "<<<VarQx>>>"
        BNF(109, 78) = "<"
        BNF(109, 79) = "<<<Anything>>>"
        BNF(109, 80) = ">"
        BNF(109, 81) = "("
        BNF(109, 82) = ")"

        BNF(109, 83) = "|||"
        BNF(109, 84) = "<<<VarQx>>>"
        BNF(109, 85) = "::"
        BNF(109, 86) = "<<<VarQx>>>"
        BNF(109, 87) = "<"
        BNF(109, 88) = "<<<Anything>>>"
        BNF(109, 89) = ">"

        BNF(109, 90) = "|||"
        BNF(109, 91) = "<<<VarQx>>>"
        BNF(109, 92) = "::"
        BNF(109, 93) = "<<<VarQx>>>"
        BNF(109, 94) = "("
        BNF(109, 95) = ")"

        BNF(109, 96) = "|||"
        ' A parenthesised expression counts as an object. In rule 110, '(a + b).norm()' therefore
        ' lines up as this object, '.', and 'norm()'.
        BNF(109, 97) = "("
        BNF(109, 98) = "<<<ExprQ>>>"
        BNF(109, 99) = ")"

        BNF(109, 100) = "|||"
        BNF(109, 101) = "<<<PointerVar>>>"
        BNF(109, 102) = "|||"
        BNF(109, 103) = "<<<AddressOf>>>"

        '
        BNF_head(110) = "<<<ObjectQ>>>"
        ' For example, 'a.b->c' lines up as a, '.', and an <<<ObjectQ>>> 'b->c', which splits into
        ' b, '->' and c. The second alternative starts with '.' and has no object before it, as in
        ' '.x'.
        NBNF(110) = 18
        BNF(110, 1) = "<<<ObjectSingleQ>>>"
        BNF(110, 2) = "{{{"
        BNF(110, 3) = "."
        BNF(110, 4) = ",,,"
        BNF(110, 5) = "->"
        BNF(110, 6) = "}}}"
        BNF(110, 7) = "{{{"
        BNF(110, 8) = "<<<ObjectSingleQ>>>"
        BNF(110, 9) = ",,,"
        BNF(110, 10) = "<<<ObjectQ>>>"
        BNF(110, 11) = "}}}"
        BNF(110, 12) = "|||"

        BNF(110, 13) = "."
        BNF(110, 14) = "{{{"
        BNF(110, 15) = "<<<ObjectSingleQ>>>"
        BNF(110, 16) = ",,,"
        BNF(110, 17) = "<<<ObjectQ>>>"
        BNF(110, 18) = "}}}"

        '
        BNF_head(111) = "<<<CastedExprQ>>>"
        ' Seven alternatives: '(double) n' with a built-in type; a qualified type followed
        ' directly by an expression; '(enum Color) v'; '(Point) p'; 'enum Color v'; a name
        ' followed by an expression; and 'static_cast' with a type in angle brackets. For example,
        ' '(double) n / 2' lines up as '(', double, ')' and the expression 'n / 2'.
        NBNF(111) = 85
        BNF(111, 1) = "("
        BNF(111, 2) = "{{{"
        BNF(111, 3) = "int"
        BNF(111, 4) = ",,,"
        BNF(111, 5) = "char"
        BNF(111, 6) = ",,,"
        BNF(111, 7) = "float"
        BNF(111, 8) = ",,,"
        BNF(111, 9) = "double"
        BNF(111, 10) = ",,,"
        BNF(111, 11) = "bool"
        BNF(111, 12) = ",,,"
        BNF(111, 13) = "string"
        BNF(111, 14) = "}}}"
        BNF(111, 15) = ")"
        BNF(111, 16) = "<<<ExprQ>>>"
        BNF(111, 17) = "|||"

        BNF(111, 18) = "[[["
        BNF(111, 19) = "const"
        BNF(111, 20) = "]]]"
        BNF(111, 21) = "[[["
        BNF(111, 22) = "register"
        BNF(111, 23) = "]]]"
        BNF(111, 24) = "[[["
        BNF(111, 25) = "{{{"
        BNF(111, 26) = "static"
        BNF(111, 27) = ",,,"
        BNF(111, 28) = "extern"
        BNF(111, 29) = "}}}"
        BNF(111, 30) = "]]]"

        BNF(111, 31) = "[[["
        BNF(111, 32) = "{{{"
        BNF(111, 33) = "short"
        BNF(111, 34) = ",,,"
        BNF(111, 35) = "long"
        BNF(111, 36) = "}}}"
        BNF(111, 37) = "]]]"
        BNF(111, 38) = "{{{"
        BNF(111, 39) = "int"
        BNF(111, 40) = ",,,"
        BNF(111, 41) = "char"
        BNF(111, 42) = ",,,"
        BNF(111, 43) = "float"
        BNF(111, 44) = ",,,"
        BNF(111, 45) = "double"
        BNF(111, 46) = ",,,"
        BNF(111, 47) = "string"
        BNF(111, 48) = "}}}"
        BNF(111, 49) = "<<<ExprQ>>>"
        '
        BNF(111, 50) = "|||"
        BNF(111, 51) = "("
        BNF(111, 52) = "enum"
        BNF(111, 53) = "<<<VarQ>>>"
        BNF(111, 54) = ")"
        BNF(111, 55) = "<<<ExprQ>>>"
        '
        BNF(111, 56) = "|||"
        BNF(111, 57) = "("
        BNF(111, 58) = "<<<VarQ>>>"
        BNF(111, 59) = ")"
        BNF(111, 60) = "<<<ExprQ>>>"
        BNF(111, 61) = "|||"
        BNF(111, 62) = "enum"
        BNF(111, 63) = "<<<VarQ>>>"
        BNF(111, 64) = "<<<ExprQ>>>"
        '
        BNF(111, 65) = "|||"
        BNF(111, 66) = "<<<VarQ>>>"
        BNF(111, 67) = "<<<ExprQ>>>"
        '
        BNF(111, 68) = "|||"
        ' For example, 'static_cast<int>(x)' lines up as static_cast, '<', int, '>' and an
        ' expression. The parentheses around x belong to that expression, not to this row.
        BNF(111, 69) = "static_cast"
        BNF(111, 70) = "<"
        BNF(111, 71) = "{{{"
        BNF(111, 72) = "int"
        BNF(111, 73) = ",,,"
        BNF(111, 74) = "char"
        BNF(111, 75) = ",,,"
        BNF(111, 76) = "float"
        BNF(111, 77) = ",,,"
        BNF(111, 78) = "double"
        BNF(111, 79) = ",,,"
        BNF(111, 80) = "bool"
        BNF(111, 81) = ",,,"
        BNF(111, 82) = "string"
        BNF(111, 83) = "}}}"
        BNF(111, 84) = ">"
        BNF(111, 85) = "<<<ExprQ>>>"

        '
        BNF_head(112) = "<<<Triplet>>>"
        NBNF(112) = 1
        BNF(112, 1) = "<<<Not_Yet>>>"
        '
        BNF_head(113) = "<<<VectorQ>>>"
        NBNF(113) = 1
        BNF(113, 1) = "<<<Not_Yet>>>"
        '
        BNF_head(114) = "<<<PointerVar>>>"
        ' Either '*p' or '*p[i]': a '*', a name, and an optional subscript holding a list or one
        ' item. Rule 115 has the same shape with '&', as in '&buf[0]'.
        NBNF(114) = 11
        BNF(114, 1) = "*"
        BNF(114, 2) = "<<<VarQ>>>"
        BNF(114, 3) = "[[["
        BNF(114, 4) = "["
        BNF(114, 5) = "{{{"
        BNF(114, 6) = "<<<ListQ>>>"
        BNF(114, 7) = ",,,"
        BNF(114, 8) = "<<<ListItemQ>>>"
        BNF(114, 9) = "}}}"
        BNF(114, 10) = "]"
        BNF(114, 11) = "]]]"
        '
        BNF_head(115) = "<<<AddressOf>>>"
        NBNF(115) = 11
        BNF(115, 1) = "&"
        BNF(115, 2) = "<<<VarQ>>>"
        BNF(115, 3) = "[[["
        BNF(115, 4) = "["
        BNF(115, 5) = "{{{"
        BNF(115, 6) = "<<<ListQ>>>"
        BNF(115, 7) = ",,,"
        BNF(115, 8) = "<<<ListItemQ>>>"
        BNF(115, 9) = "}}}"
        BNF(115, 10) = "]"
        BNF(115, 11) = "]]]"
        '
        BNF_head(116) = "<<<AtomQ>>>"
        ' A name, a number, or the words true and false. Rule 102 uses this rule only after '~'.
        NBNF(116) = 7
        BNF(116, 1) = "<<<VarQx>>>"
        BNF(116, 2) = "|||"
        BNF(116, 3) = "<<<NumberQ>>>"
        BNF(116, 4) = "|||"
        BNF(116, 5) = "true"
        BNF(116, 6) = "|||"
        BNF(116, 7) = "false"
        '
        BNF_head(117) = "<<<NumberQ>>>"
        ' Three numeric forms under one name. Rules 96, 109 and 116 refer to numbers only through
        ' this rule.
        NBNF(117) = 5
        BNF(117, 1) = "<<<IntegerQ>>>"
        BNF(117, 2) = "|||"
        BNF(117, 3) = "<<<ReaLQ>>>"
        BNF(117, 4) = "|||"
        BNF(117, 5) = "<<<RealExpQ>>>"
        '
        BNF_head(118) = "<<<MulTermQ>>>"
        ' Rules 118, 119 and 123 share one shape: an expression, one of two operators, and an
        ' expression. They differ only in the operator pair: '*' or '.*', '/' or './', and '^' or
        ' '.^'.
        NBNF(118) = 7
        BNF(118, 1) = "<<<ExprQ>>>"
        BNF(118, 2) = "{{{"
        BNF(118, 3) = "*"
        BNF(118, 4) = ",,,"
        BNF(118, 5) = ".*"
        BNF(118, 6) = "}}}"
        BNF(118, 7) = "<<<ExprQ>>>"
        '
        BNF_head(119) = "<<<DivTermQ>>>"
        NBNF(119) = 7
        BNF(119, 1) = "<<<ExprQ>>>"
        BNF(119, 2) = "{{{"
        BNF(119, 3) = "/"
        BNF(119, 4) = ",,,"
        BNF(119, 5) = "./"
        BNF(119, 6) = "}}}"
        BNF(119, 7) = "<<<ExprQ>>>"
        '
        BNF_head(120) = "<<<ParenTermQ>>>"
        NBNF(120) = 3
        BNF(120, 1) = "("
        BNF(120, 2) = "<<<ExprQ>>>"
        BNF(120, 3) = ")"
        '
        BNF_head(121) = "<<<SqrtTermQ>>>"
        ' Three ways to write a square root: 'sqrt(x)'; a parenthesised sum raised to one half, as
        ' in '(a + b)^0.5'; and a term raised to one half, as in 'y.^(1/2)'. The half is a choice
        ' of '0.5', '.5' or the five cells '(' '1' '/' '2' ')'. Only one ',,,' separates that last
        ' option from '.5', so those five cells form a single option.
        NBNF(121) = 42
        BNF(121, 1) = "sqrt"
        BNF(121, 2) = "("
        BNF(121, 3) = "<<<ExprQ>>>"
        BNF(121, 4) = ")"
        BNF(121, 5) = "|||"
        BNF(121, 6) = "("
        BNF(121, 7) = "<<<MExprQ>>>"
        BNF(121, 8) = ")"

        BNF(121, 9) = "{{{"
        BNF(121, 10) = "^"
        BNF(121, 11) = ",,,"
        BNF(121, 12) = ".^"
        BNF(121, 13) = "}}}"

        BNF(121, 14) = "{{{"
        BNF(121, 15) = "0.5"
        BNF(121, 16) = ",,,"
        BNF(121, 17) = ".5"
        BNF(121, 18) = ",,,"
        BNF(121, 19) = "("
        BNF(121, 20) = "1"
        BNF(121, 21) = "/"
        BNF(121, 22) = "2"
        BNF(121, 23) = ")"
        BNF(121, 24) = "}}}"

        BNF(121, 25) = "|||"

        BNF(121, 26) = "<<<MtermQ>>>"

        BNF(121, 27) = "{{{"
        BNF(121, 28) = "^"
        BNF(121, 29) = ",,,"
        BNF(121, 30) = ".^"
        BNF(121, 31) = "}}}"

        BNF(121, 32) = "{{{"
        BNF(121, 33) = "0.5"
        BNF(121, 34) = ",,,"
        BNF(121, 35) = ".5"
        BNF(121, 36) = ",,,"
        BNF(121, 37) = "("
        BNF(121, 38) = "1"
        BNF(121, 39) = "/"
        BNF(121, 40) = "2"
        BNF(121, 41) = ")"
        BNF(121, 42) = "}}}"

        '
        BNF_head(122) = "<<<AbsTermQ>>>"
        NBNF(122) = 4
        ' For example, 'abs(x - y)', with any <<<ExprQ>>> inside the parentheses.
        BNF(122, 1) = "abs"
        BNF(122, 2) = "("
        BNF(122, 3) = "<<<ExprQ>>>"
        BNF(122, 4) = ")"
        '
        '
        BNF_head(123) = "<<<ExpnTermQ>>>"
        NBNF(123) = 7
        BNF(123, 1) = "<<<ExprQ>>>"
        BNF(123, 2) = "{{{"
        BNF(123, 3) = "^"
        BNF(123, 4) = ",,,"
        BNF(123, 5) = ".^"
        BNF(123, 6) = "}}}"
        BNF(123, 7) = "<<<ExprQ>>>"
        '
        BNF_head(124) = "<<<SpecialForm1>>>"
        NBNF(124) = 1
        BNF(124, 1) = "<<<Not_Yet>>>"
        '
        BNF_head(125) = "<<<SpecialForm2>>>"
        NBNF(125) = 1
        BNF(125, 1) = "<<<Not_Yet>>>"
        '
        BNF_head(126) = "<<<ModExprQ>>>"

        ' For example, 'i % n': two terms with '%' between them. Rule 96 also offers '%' among its
        ' product operators.
        NBNF(126) = 3
        BNF(126, 1) = "<<<MTermQ>>>"
        BNF(126, 2) = "%"
        BNF(126, 3) = "<<<MTermQ>>>"
        '
        '
        ' 
        BNF_head(127) = "<<<NCL>> >"
        NBNF(127) = 1
        BNF(127, 1) = "<<<not_yet>>>"
        '
        BNF_head(128) = "<<<NCLCommentQ>>>"
        NBNF(128) = 1
        BNF(128, 1) = "<<<not_yet>>>"
        '
        '
        BNF_head(129) = "<<<NCL>>>"
        NBNF(129) = 1
        BNF(129, 1) = "<<<Not_Yet>>>"
        '
        '
        '


        '
        ' 
        BNF_head(130) = "<<<AAA>>>"
        ' Cells 1 to 33 repeat rule 14's first alternative cell for cell. An edit to one copy
        ' leaves the other as it was.
        NBNF(130) = 33
        BNF(130, 1) = "[[["
        BNF(130, 2) = "const"
        BNF(130, 3) = "]]]"
        BNF(130, 4) = "[[["
        BNF(130, 5) = "register"
        BNF(130, 6) = "]]]"
        BNF(130, 7) = "[[["
        BNF(130, 8) = "{{{"
        BNF(130, 9) = "static"
        BNF(130, 10) = ",,,"
        BNF(130, 11) = "extern"
        BNF(130, 12) = "}}}"
        BNF(130, 13) = "]]]"
        BNF(130, 14) = "[[["
        BNF(130, 15) = "unsigned"
        BNF(130, 16) = "]]]"
        BNF(130, 17) = "[[["
        BNF(130, 18) = "{{{"
        BNF(130, 19) = "short"
        BNF(130, 20) = ",,,"
        BNF(130, 21) = "long"
        BNF(130, 22) = "}}}"
        BNF(130, 23) = "]]]"
        BNF(130, 24) = "[[["
        BNF(130, 25) = "<<<VarQ>>>"
        BNF(130, 26) = "::"
        BNF(130, 27) = "]]]"
        BNF(130, 28) = "<<<VarQ>>>"
        BNF(130, 29) = "{{{"
        BNF(130, 30) = "<<<ListQ>>>"
        BNF(130, 31) = ",,,"
        BNF(130, 32) = "<<<ListItemQ>>>"
        BNF(130, 33) = "}}}"

        '


        NType2 = 2
        ' NType2, set just above, counts the pairs written here. Type2StrgA(k) holds an opening
        ' rule name and Type2StrgB(k) the name paired with it, for k = 1 and 2.
        Type2StrgA(1) = "<<<Structure_StmtQ>>>"
        Type2StrgB(1) = "<<<End_Structure_StmtQ>>>"
        Type2StrgA(2) = "<<<derived_type_def>>>"
        Type2StrgB(2) = "<<<end_derived_type_def>>>"
        '
        NType3 = 8
        ' NType3 is 8, and rows 1 to 8 are each written once below. Column 1 holds a rule name,
        ' and columns 2 to 5 are set to empty strings, so every row is rewritten in full each time
        ' the routine runs.
        Type3Strg(1, 1) = "<<<CommentQ>>>"
        Type3Strg(1, 2) = ""
        Type3Strg(1, 3) = ""
        Type3Strg(1, 4) = ""
        Type3Strg(1, 5) = ""
        '
        Type3Strg(2, 1) = "<<<MiscIO>>>"
        Type3Strg(2, 2) = ""
        Type3Strg(2, 3) = ""
        Type3Strg(2, 4) = ""
        Type3Strg(2, 5) = ""
        '
        Type3Strg(3, 1) = "<<<Input_StmtQ>>>"
        Type3Strg(3, 2) = ""
        Type3Strg(3, 3) = ""
        Type3Strg(3, 4) = ""
        Type3Strg(3, 5) = ""
        '
        Type3Strg(4, 1) = "<<<Output_StmtQ>>>"
        Type3Strg(4, 2) = ""
        Type3Strg(4, 3) = ""
        Type3Strg(4, 4) = ""
        Type3Strg(4, 5) = ""
        '
        Type3Strg(5, 1) = "<<<ExeQ>>>"
        Type3Strg(5, 2) = ""
        Type3Strg(5, 3) = ""
        Type3Strg(5, 4) = ""
        Type3Strg(5, 5) = ""
        '
        Type3Strg(6, 1) = "<<<HeaderQ>>>"
        Type3Strg(6, 2) = ""
        Type3Strg(6, 3) = ""
        Type3Strg(6, 4) = ""
        Type3Strg(6, 5) = ""
        '
        Type3Strg(7, 1) = "<<<MetaCommandQ>>>"
        Type3Strg(7, 2) = ""
        Type3Strg(7, 3) = ""
        Type3Strg(7, 4) = ""
        Type3Strg(7, 5) = ""
        '
        Type3Strg(8, 1) = "<<<struct_Decl>>>"
        Type3Strg(8, 2) = ""
        Type3Strg(8, 3) = ""
        Type3Strg(8, 4) = ""
        Type3Strg(8, 5) = ""
        '
    End Sub
End Module
