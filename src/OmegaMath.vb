''' <summary>
''' Turns token lists of source-code statements into MathML markup written to a StreamWriter,
''' wrapped in an HTML page. OM_Header must be written first and OM_Trailer last; between them each
''' OM_body call emits one math element for one assignment statement. OM_expr picks a rendering case
''' for a token array, splits it into sub-arrays and calls itself on each part, so the order of its
''' tests decides how operators group. ALT maps single tokens through the alternative-name table
''' that AltRead loads into Form1's arrays, and formats numeric literals. Token arrays are 1-based,
''' running from x(1) to x(n).
''' </summary>
Module OmegaMath

#Region "OmegaMath"
    Public Sub OM_Header(ByVal OM_Wtr As System.IO.StreamWriter)
        'Writes Header for MathML Content Expression
        Dim Current_line As String
        '
        Current_line = "<html xmlns:m=" & Module12.Qt("http://www.w3.org/1998/Math/MathML") & ">"
        OM_Wtr.WriteLine(Current_line)
        OM_Wtr.WriteLine(" ")
        '
        Current_line = "<head>"
        OM_Wtr.WriteLine(Current_line)

        Current_line = "  " & "<title>OmegaMath</title>"
        OM_Wtr.WriteLine(Current_line)

        ' The IMPORT instruction written next points the m namespace at this object through its
        ' ID, so the ID text in the two lines must stay equal.
        Current_line = "  " & "<OBJECT ID=MathPlayer" & " " & "CLASSID=" & Module12.Qt("clsid:32F66A20-7614-11D4-BD11-00104BD3F987") & ">" & "</OBJECT>"
        OM_Wtr.WriteLine(Current_line)

        Current_line = "  " & "<?IMPORT NAMESPACE=" & Module12.Qt("m") & "    " & _
                                "IMPLEMENTATION=" & Module12.Qt("#MathPlayer") & " " & _
                                "   " & "?>"
        OM_Wtr.WriteLine(Current_line)

        Current_line = "</head>"
        OM_Wtr.WriteLine(Current_line)
        OM_Wtr.WriteLine(" ")

        ' The body is left open. OM_Trailer closes it along with html, so every header needs a
        ' trailer after the last OM_body.
        Current_line = "<body>"
        OM_Wtr.WriteLine(Current_line)
        OM_Wtr.WriteLine(" ")
        OM_Wtr.WriteLine(" ")
        OM_Wtr.WriteLine(" ")
    End Sub


    ''' <summary>
    ''' Closes the body and html elements that OM_Header opened; calling it without a header, or
    ''' twice, leaves unbalanced markup.
    ''' </summary>
    Public Sub OM_Trailer(ByVal OM_Wtr As System.IO.StreamWriter)
        OM_Wtr.WriteLine(" ")
        OM_Wtr.WriteLine(" ")
        OM_Wtr.WriteLine(" ")

        Dim Current_line As String

        Current_line = "</body>"
        OM_Wtr.WriteLine(Current_line)
        OM_Wtr.WriteLine(" ")

        Current_line = "</html>"
        OM_Wtr.WriteLine(Current_line)
    End Sub

    ''' <summary>
    ''' Renders one assignment statement, given as n tokens in x(1..n), as a single math element:
    ''' target, left arrow, value.
    ''' </summary>
    Public Sub OM_body(ByVal OM_Wtr As System.IO.StreamWriter, _
                       ByVal n As Integer, _
                       ByVal x() As String)
        Dim n1, n2 As Integer
        ' Each side is held in a 1001-slot array, so with 1-based indexing a side may have up to
        ' 1000 tokens.
        Dim x1(1000) As String
        Dim x2(1000) As String
        '
        OM_Wtr.WriteLine("<m:math>")
        ' Split_Assign_Stmt puts the target tokens in x1 (count n1) and the value tokens in x2
        ' (count n2). Unlike OM_expr's assignment case, this path always draws the arrow and never
        ' writes the assignment operator itself.
        OM_Util.Split_Assign_Stmt(n, x, n1, x1, n2, x2)
        OM_expr(1, OM_Wtr, n1, x1)
        OM_Wtr.WriteLine("<m:mo>&larr;</m:mo>")
        OM_expr(1, OM_Wtr, n2, x2)
        OM_Wtr.WriteLine("</m:math>")
        ' Two line breaks separate consecutive statements on the page.
        OM_Wtr.WriteLine("<br><br>")
        OM_Wtr.WriteLine(" ")
        '
    End Sub

#End Region

#Region "ALT"
    ''' <summary>
    ''' Fills Form1.MduleName, NormalName and AltName from index 1 upward, one entry per table-row
    ''' line, and sets Form1.NAlt to the entry count. It must run before ALT so that ALT's lookups
    ''' see the table.
    ''' </summary>
    Public Sub AltRead()

        '     *Reads alternative name file, AltName.htm;
        '     *puts it into array called AltName.
        Dim X As Integer

        'Opens AltName file for reading
        Dim AltNameFileName As String
        ' FileMode.Open raises an exception when the file does not exist, and FileShare.None makes
        ' other opens of the file fail while it is being read.
        AltNameFileName = Form1.OutDir_SVG & "\AltName.htm"

        Dim Rdr As System.IO.StreamReader
        Dim FileStrm As System.IO.FileStream
        FileStrm = New System.IO.FileStream(AltNameFileName, System.IO.FileMode.Open, System.IO.FileAccess.Read, System.IO.FileShare.None)
        Rdr = New System.IO.StreamReader(FileStrm)

        X = 1
        Dim Strn1 As Integer
        Dim Strn2 As Integer
        Dim Buffer, Ch1 As String
        Dim ModuleName As String
        While Rdr.Peek <> -1   'While not end of file
            Buffer = Rdr.ReadLine()

            ' A line containing "Module:" sets the module name for the rows that follow it, until
            ' the next such line. The name is the text between the colon and the next "<",
            ' trimmed. Example: "<h2>Module: Heat </h2>" gives "Heat".
            Strn1 = InStr(Buffer, "Module:")
            If Strn1 > 0 Then
                Strn2 = InStr(Strn1 + 7, Buffer, "<")
                ModuleName = Mid(Buffer, Strn1 + 7, Strn2 - 1 - (Strn1 + 7) + 1)
                RemoveTrailingBlank(ModuleName)
                RemoveLeadingBlank(ModuleName)
            End If

            ' A line with "<td>" is a row. The text of its first cell becomes the normal name, and
            ' the text inside its first "<i>...</i>" becomes the alternative name. Example: "<td>
            ' dt </td><td><i>tau</i></td>" stores NormalName "dt" and AltName "tau".
            Strn1 = InStr(Buffer, "<td>")
            If Strn1 > 0 Then
                Strn2 = InStr(Strn1 + 4, Buffer, "</td>")
                ' The Mid length, Strn2 - (Strn1 + 4), is the count of characters between the end
                ' of "<td>" and the start of "</td>".
                Ch1 = Mid(Buffer, Strn1 + 4, Strn2 - 1 - (Strn1 + 4) + 1)

                RemoveTrailingBlank(Ch1)
                RemoveLeadingBlank(Ch1)


                ' The three strings of a row share index X, so ALT matches them by position.
                Form1.MduleName(X) = ModuleName
                Form1.NormalName(X) = Ch1
                Strn1 = InStr(Buffer, "<i>")
                Strn2 = InStr(Strn1 + 3, Buffer, "</i>")
                Ch1 = Mid(Buffer, Strn1 + 3, Strn2 - 1 - (Strn1 + 3) + 1)


                RemoveTrailingBlank(Ch1)
                RemoveLeadingBlank(Ch1)

                Form1.AltName(X) = Ch1

                X = X + 1
            End If

        End While

        ' X is one past the last stored row, so NAlt is the number of rows. A file with no rows
        ' gives 0, and ALT's lookup loops then do nothing.
        Form1.NAlt = X - 1      'Counting generated one more string than in file
        Rdr.Close()
        FileStrm.Close()
    End Sub

    ''' <summary>
    ''' Returns the display form of one token: the table's alternative name if one matches,
    ''' "&amp;#38" for "&amp;", or MathML number markup for a numeric token. Any other token comes
    ''' back unchanged.
    ''' </summary>
    Public Function ALT(ByVal x As String) As String
        Dim x0 As String
        x0 = x

        Dim k As Integer
        Dim Strn As Integer
        Dim Strn1, Strn2, Strn3 As String
        ' Matching ignores case. Within each loop the last matching row wins, and the
        ' module-specific loop runs second, so a row for Form1.CurrentModuleName overrides an
        ' "all" row for the same name. Example: rows ("all", "dt", "delta") and ("Heat", "dt",
        ' "tau") with current module "Heat" return "tau".
        For k = 1 To Form1.NAlt
            'Check for alternative spelling that should occur in every module;
            If LCase(Form1.MduleName(k)) = "all" Then
                If LCase(x) = LCase(Form1.NormalName(k)) Then
                    x0 = Form1.AltName(k)
                End If
            End If
        Next

        For k = 1 To Form1.NAlt
            'Check for alternative spelling that should only occur in current module;
            If LCase(Form1.MduleName(k)) = LCase(Form1.CurrentModuleName) Then
                If LCase(x) = LCase(Form1.NormalName(k)) Then
                    x0 = Form1.AltName(k)
                End If
            End If
        Next

        ' The test reads the original x, not the mapped x0, so even a table entry for "&" is
        ' replaced by the entity here.
        If x = "&" Then
            x0 = "&#38"
        End If
        ' This block also reads x, so a numeric token gets number markup here even if the table
        ' mapped it.
        If NumberQ(x) Then
            ' Tokens whose last character is "&" or "%" skip the markup and keep the x0 value set
            ' above.
            If Right(x, 1) <> "&" And Right(x, 1) <> "%" Then
                'If x contains 'd' or 'D' store all before 'd' or 'D' in Strn1, remainder in Strn2
                Strn = InStr(x, "d")
                If Strn = 0 Then
                    Strn = InStr(x, "D")
                End If

                'If x contains 'e' or 'E' store all before 'e' or 'E' in Strn1, remainder in Strn2
                If Strn = 0 Then
                    ' The exponent letter is searched in the order "d", "D", "e", "E", and only
                    ' the first occurrence of the first letter found counts.
                    Strn = InStr(x, "e")
                End If
                If Strn = 0 Then
                    Strn = InStr(x, "E")
                End If
                Dim stripped_strn As Integer
                ' An underscore takes priority over the exponent split in the branches below.
                stripped_strn = InStr(x, "_")

                If Strn = 0 And stripped_strn = 0 Then
                    ' A plain number such as "42" becomes <m:mn>42</m:mn>.
                    x0 = "<m:mn>" & x & "</m:mn>"
                ElseIf Strn > 0 And stripped_strn = 0 Then
                    ' The mantissa is the text before the letter and the exponent is the text
                    ' after it. Example "1.5e3": Strn = 4, Strn1 = "1.5", Strn2 = "3".
                    ' Str(Val("3")) gives " 3", with the leading space Str adds for non-negative
                    ' values, and "-03" becomes "-3". The result shows 1.5·10 with superscript 3.
                    Strn1 = Left(x, Strn - 1)
                    Strn2 = Mid(x, Strn + 1, Len(x) - 1 - Strn + 1)
                    Strn2 = Str(Val(Strn2))
                    x0 = "<m:mrow>" & "<m:mn>" & Strn1 & "</m:mn>" & "<m:mo>&middot;</m:mo>" & "<m:msup>" & "<m:mn>10</m:mn>" & "<m:mn>" & Strn2 & "</m:mn>" & "</m:msup>" & "</m:mrow>"
                ElseIf stripped_strn > 0 Then
                    ' The part before the underscore goes back through ALT, so it gets its own
                    ' table lookup and number markup. The underscore and the text after it go into
                    ' an mi. Example: if NumberQ accepts "1.0_dp", it becomes ALT("1.0") followed
                    ' by <m:mi>_dp</m:mi>.
                    Strn2 = Left(x, stripped_strn - 1)
                    Strn3 = Mid(x, stripped_strn, Len(x) - stripped_strn + 1)
                    x0 = "<m:mrow>" & ALT(Strn2) & "<m:mi>" & Strn3 & "</m:mi>" & "</m:mrow>"
                End If
            End If
        End If
        Return x0
    End Function
#End Region

#Region "OM_expr"
    ''' <summary>
    ''' Writes MathML for the n tokens x(1..n). It tests a fixed sequence of forms, and the first
    ''' form that applies writes its markup, usually by splitting the tokens into sub-arrays and
    ''' recursing on each. It then jumps to Continue_2.
    ''' </summary>
    Public Sub OM_expr(ByVal lvl As Integer, _
                       ByVal OM_Wtr As System.IO.StreamWriter, _
                       ByVal n As Integer, _
                       ByVal x() As String)
        Dim i As Integer
        Dim n1, n2, n3 As Integer
        Dim Strn1, Strn2, Strn3, Strn4 As String
        Dim S2_arry() As Integer
        Dim ind, ind0 As Integer
        Dim j, k As Integer
        ' Scratch arrays for the parts of a split. Each has 1001 slots, so with 1-based indexing a
        ' part can hold up to 1000 tokens.
        Dim x1(1000), x2(1000), x3(1000) As String
        Dim x4(1000), x5(1000) As String
        Dim ListDelimiter As String
        Dim ListDelim() As Integer
        Dim ListItemDim() As Integer
        Dim Function_or_ArrayQ As String
        Dim Nesting_Level() As Integer
        Dim n_relation As Integer
        Dim x_relation(1000) As String
        ' LineDepth fills a level for each token. The brace case below accepts a closing brace or
        ' comma only where that level is 0, and the Take_ helpers receive the same array. It is
        ' recomputed in every call because sub-array indices differ from the caller's.
        ReDim Nesting_Level(5000)
        LineDepth(n, x, Nesting_Level)
        ' For ILANG 6 every "$" is removed from each token. Arrays are references, so this changes
        ' the caller's x as well. Nesting_Level was computed before the removal.
        If Form1.ILANG = 6 Then
            For I = 1 To n
                Call RepStrg(x(I), "$", "", Strn4)
                x(I) = Strn4
            Next I
        End If


        ' "new" is shown as text with a trailing space, followed by the rendered remainder.
        If LCase(x(1)) = "new" Then
            OM_Wtr.WriteLine("<m:mrow>")
            OM_Wtr.WriteLine("<m:mi>new&nbsp;</m:mi>")
            EXTRT(n, x, 2, n, n1, x1)
            OM_expr(1, OM_Wtr, n1, x1)
            OM_Wtr.WriteLine("</m:mrow>")
            GoTo Continue_2
        ElseIf MatchQx("<<<AtomQ>>>", n, x) Then

            ' An atom becomes one mi holding all its tokens joined together. Numeric tokens are
            ' copied as they are, while other tokens go through ALT.
            For i = 1 To n
                If NumberQ(x(i)) Then
                    Strn1 = Strn1 & x(i)
                Else
                    Strn1 = Strn1 & ALT(x(i))
                End If
            Next i
            OM_Wtr.WriteLine("<m:mi>" & Strn1 & "</m:mi>")
            GoTo Continue_2

        ElseIf Form1.ILANG = 7 AndAlso MatchQx("<<<AddressOf>>>", n, x) Then
            ' For ILANG 7 an AddressOf form is joined as raw text, with no ALT lookups.
            For i = 1 To n
                Strn2 = Strn2 & x(i)
            Next i
            OM_Wtr.WriteLine("<m:mi>" & Strn2 & "</m:mi>")
            GoTo Continue_2

        ElseIf Form1.ILANG = 7 AndAlso MatchQx("<<<CastedExprQ>>>", n, x) Then
            ' The CastedExprQ cases drop the cast words and render only the operand. Example: in
            ' "( int ) a + b", x(3) = ")", so tokens 4..n ("a + b") are rendered. If none of the
            ' tests below applies, the Else-If chain ends and the tokens fall through to the
            ' parenthesis and operator splitting after it.
            If x(1) = "(" Then
                If x(2).ToLower = "int" Or x(2).ToLower = "char" _
                    Or x(2).ToLower = "double" Or x(2).ToLower = "float" _
                    Or x(2).ToLower = "bool" Then
                    If x(3) = ")" Then
                        EXTRT(n, x, 4, n, n1, x1)
                        OM_expr(1, OM_Wtr, n1, x1)
                        GoTo Continue_2
                    End If
                End If
            End If
            If x(1) = "(" Then
                ' "( enum T )" is four tokens, so the operand starts at token 5.
                If x(2).ToLower = "enum" Then
                    '      ( dieOld) gInitial . location
                    If x(4) = ")" Then
                        EXTRT(n, x, 5, n, n1, x1)
                        OM_expr(1, OM_Wtr, n1, x1)
                        GoTo Continue_2
                    End If
                End If
            End If
            ' "enum T" is two tokens, so the operand starts at token 3.
            If x(1) = "enum" Then
                EXTRT(n, x, 3, n, n1, x1)
                OM_expr(1, OM_Wtr, n1, x1)
                GoTo Continue_2
            End If

            ' A single leading type word, as in "double r", is dropped.
            If x(1).ToLower = "int" Or x(1).ToLower = "char" _
               Or x(1).ToLower = "double" Or x(1).ToLower = "float" _
               Then
                EXTRT(n, x, 2, n, n1, x1)
                OM_expr(1, OM_Wtr, n1, x1)
                GoTo Continue_2
            End If

            ' Storage words are dropped one at a time, and the recursive call applies the same
            ' tests to the remainder.
            If x(1).ToLower = "static" Or x(1).ToLower = "extern" _
               Or x(1).ToLower = "const" Or x(1).ToLower = "register" _
               Then
                EXTRT(n, x, 2, n, n1, x1)
                OM_expr(1, OM_Wtr, n1, x1)
                GoTo Continue_2
            End If

            ' When VarQx accepts x(1) and VarQ accepts x(2), token 1 is dropped and rendering
            ' restarts at token 2.
            If VarQx(x(1)) AndAlso VarQ(x(2)) Then
                EXTRT(n, x, 2, n, n1, x1)
                OM_expr(1, OM_Wtr, n1, x1)
                GoTo Continue_2
            End If
            ' "static_cast < int >" is four tokens, so the operand starts at token 5.
            If x(1).ToLower = "static_cast" AndAlso x(2) = "<" Then
                If x(3).ToLower = "int" Or x(3).ToLower = "char" _
                    Or x(3).ToLower = "double" Or x(3).ToLower = "float" _
                    Or x(3).ToLower = "bool" Then
                    If x(4).ToLower = ">" Then
                        EXTRT(n, x, 5, n, n1, x1)
                        OM_expr(1, OM_Wtr, n1, x1)
                        GoTo Continue_2
                    End If
                End If
            End If

        ElseIf MatchQx("<<<assignment_StmtQ>>>", n, x) Then

            ' Split_Assign_Stmt leaves the target count in n1, so x(n1 + 1) is the assignment
            ' operator. "+=" and "-=" are shown as written, and any other operator becomes a left
            ' arrow. Example: "i += 1" gives n1 = 1 and x(2) = "+=".
            OM_Wtr.WriteLine("<m:mrow>")
            Split_Assign_Stmt(n, x, n1, x1, n2, x2)
            OM_expr(1, OM_Wtr, n1, x1)
            If x(n1 + 1) = "+=" OrElse x(n1 + 1) = "-=" Then
                OM_Wtr.WriteLine("<m:mo>" & x(n1 + 1) & "</m:mo>")
            Else
                OM_Wtr.WriteLine("<m:mo>&larr;</m:mo>")
            End If
            OM_expr(1, OM_Wtr, n2, x2)
            OM_Wtr.WriteLine("</m:mrow>")
            GoTo Continue_2
        ElseIf n = 0 Then
            ' An empty token list writes a non-breaking space, so the enclosing element still has
            ' content.
            OM_Wtr.WriteLine("&nbsp;")
            GoTo Continue_2

        ElseIf Form1.ILANG = 7 AndAlso x(1) = "{" Then
            ' For ILANG 7, a list starting with "{" is scanned left to right. A comma at level 0
            ' splits the list: the part before it is rendered, then a comma, then everything after
            ' it, recursively. A level-0 closing brace as the last token, reached with no such
            ' comma before it, makes the interior render between braces.
            For i = 1 To n
                If i = n AndAlso Nesting_Level(i) = 0 AndAlso x(i) = "}" Then
                    OM_Wtr.WriteLine("<m:mrow>")
                    OM_Wtr.WriteLine("<m:mo>{</m:mo>")
                    EXTRT(n, x, 2, n - 1, n1, x1)
                    OM_expr(1, OM_Wtr, n1, x1)
                    OM_Wtr.WriteLine("<m:mo>}</m:mo>") ' Here for ILANG = 7
                    OM_Wtr.WriteLine("</m:mrow>")
                    GoTo Continue_2
                ElseIf x(i) = "," AndAlso Nesting_Level(i) = 0 Then
                    EXTRT(n, x, 1, i - 1, n1, x1)
                    OM_expr(1, OM_Wtr, n1, x1)
                    OM_Wtr.WriteLine("<m:mo>,</m:mo>") ' Here for ILANG = 7
                    EXTRT(n, x, i + 1, n, n1, x1)
                    OM_expr(1, OM_Wtr, n1, x1)
                    GoTo Continue_2
                End If                        'Added June 12, 2001
            Next i
            ' If neither a level-0 comma nor a final level-0 brace is found, no markup is written.
            ' With a debugger attached, execution stops here.
            If System.Diagnostics.Debugger.IsAttached Then System.Diagnostics.Debugger.Break()
        ElseIf x(1).ToLower = "byref" OrElse x(1).ToLower = "byval" Then
            ' The ByRef or ByVal keyword is shown as an operator followed by a space, then the
            ' parameter.
            OM_Wtr.WriteLine("<m:mrow>")
            OM_Wtr.WriteLine("<m:mo>" & x(1) & "</m:mo>")
            OM_Wtr.WriteLine("&nbsp;")
            EXTRT(n, x, 2, n, n1, x1)
            OM_expr(lvl + 1, OM_Wtr, n1, x1)
            OM_Wtr.WriteLine("</m:mrow>")

            GoTo Continue_2
        ElseIf MatchQx("<<<RealExpQ>>>", n, x) Then
            'Next value for 'd' or 'D'
            n2 = InStr(x(1).ToLower, "d")
            'Must handle both 'd' or 'D';
            'if no 'd' or 'D' then look for 'e' or 'E'
            If n2 = 0 Then
                ' The letter is searched in the lowercased text, so "D" and "E" are found too.
                ' Only x(1) is examined.
                n2 = InStr(x(1).ToLower, "e")
            End If
            If n2 = 0 Then
                ' With no exponent letter, a message box is shown and nothing is written for this
                ' expression.
                MsgBox("error in OmegaMath, can not process " & x(1))
                GoTo Continue_2
            End If
            ' Example "2.5d-3": n2 = 4, Strn1 = "2.5", Strn2 = Right(x(1), 6 - 4) = "-3", shown as
            ' 2.5·10 with superscript -3. The exponent is written as text, without the Val
            ' normalization that ALT applies.
            Strn1 = Left(x(1), n2 - 1)
            Strn2 = Right(x(1), Len(x(1)) - n2)
            OM_Wtr.WriteLine("<m:mrow>")
            OM_Wtr.WriteLine("<m:mi>" & Strn1 & "</m:mi>")
            OM_Wtr.WriteLine("<m:mo>&middot;</m:mo>")
            OM_Wtr.WriteLine("<m:msup>")

            OM_Wtr.WriteLine("<m:mn>10</m:mn>")
            OM_Wtr.WriteLine("<m:mi>" & Strn2 & "</m:mi>")
            OM_Wtr.WriteLine("</m:msup>")
            OM_Wtr.WriteLine("</m:mrow>")
            GoTo Continue_2
        ElseIf MatchQx("<<<ImpliedDoQ>>>", n, x) Then
            ' Separate_ImpliedDo yields a body part (x1), a string Strn1, and two further parts
            ' (x2, x3). The output is a fenced group holding the body, then Strn1, an equals sign
            ' and the two parts.
            Call Separate_ImpliedDo(n, x, n1, x1, Strn1, n2, x2, n3, x3)
            OM_Wtr.WriteLine("<m:mfenced>")
            OM_expr(lvl + 1, OM_Wtr, n1, x1)
            OM_Wtr.WriteLine("<m:mrow>")
            OM_Wtr.WriteLine("<m:mn>")
            OM_Wtr.WriteLine(Strn1)
            OM_Wtr.WriteLine("</m:mn>")
            OM_Wtr.WriteLine("<m:mo>")
            OM_Wtr.WriteLine("=")
            OM_Wtr.WriteLine("</m:mo>")
            ' An mfenced with empty open and close strings draws no brackets, only the separators
            ' MathML places between its children. The two parts therefore appear divided by a
            ' comma.
            OM_Wtr.WriteLine("<m:mfenced open=" & Module12.Qt("") & " " & _
                             "close=" & Module12.Qt("") & ">")
            OM_expr(lvl + 1, OM_Wtr, n2, x2)
            OM_expr(lvl + 1, OM_Wtr, n3, x3)
            OM_Wtr.WriteLine("</m:mfenced>")
            OM_Wtr.WriteLine("</m:mrow>")
            OM_Wtr.WriteLine("</m:mfenced>")
            GoTo Continue_2
        ElseIf MatchQx("<<<Triplet>>>", n, x) Then
            ' Split_Triplet gives three parts joined by two colons. A part with count 0 writes
            ' nothing, so its neighbouring colons sit side by side.
            Call Split_Triplet(n, x, n1, x1, n2, x2, n3, x3)
            OM_Wtr.WriteLine("<m:mrow>")
            If n1 > 0 Then
                OM_expr(lvl + 1, OM_Wtr, n1, x1)
            End If
            OM_Wtr.WriteLine("<m:mo>:</m:mo>")
            If n2 > 0 Then
                OM_expr(lvl + 1, OM_Wtr, n2, x2)
            End If
            OM_Wtr.WriteLine("<m:mo>:</m:mo>")
            If n3 > 0 Then
                OM_expr(lvl + 1, OM_Wtr, n3, x3)
            End If
            OM_Wtr.WriteLine("</m:mrow>")
            GoTo Continue_2
        ElseIf MatchQx("<<<RangeQ>>>", n, x) Then

            ' A lone ":" needs no split.
            If n = 1 AndAlso x(1) = ":" Then
                OM_Wtr.WriteLine("<m:mrow><m:mo>:</m:mo></m:mrow>")
                GoTo Continue_2
            End If
            ' Split_Range yields the parts written before and after the colon. Either may be
            ' empty, and then only the colon shows on that side.
            Split_Range(n, x, n1, x1, n2, x2)
            OM_Wtr.WriteLine("<m:mrow>")
            If n1 > 0 Then
                OM_expr(lvl + 1, OM_Wtr, n1, x1)
            End If
            OM_Wtr.WriteLine("<m:mo>:</m:mo>")
            If n2 > 0 Then
                OM_expr(lvl + 1, OM_Wtr, n2, x2)
            End If
            OM_Wtr.WriteLine("</m:mrow>")
            GoTo Continue_2
        ElseIf n >= 4 AndAlso x(1) = "(" AndAlso x(2) = "/" Then
            ' This form needs at least four tokens: "(", "/", ..., "/", ")". If the right end does
            ' not match, the tokens fall through to the splitting below.
            If x(n - 1) = "/" AndAlso x(n) = ")" Then 'verify that right end has form (/ExprQ/)
                OM_Wtr.WriteLine("<m:mrow>")
                OM_Wtr.WriteLine("<m:mo>(</m:mo>")
                OM_Wtr.WriteLine("<m:mo>/</m:mo>")
                ' The interior is tokens 3..n-2, so n1 = n - 4. Example: "( / a , b / )" has n =
                ' 7, giving n1 = 3 and x1 = "a , b".
                n1 = n - 4
                For i = 1 To n1
                    x1(i) = x(i + 2)
                Next i
                OM_expr(lvl + 1, OM_Wtr, n1, x1)
                OM_Wtr.WriteLine("<m:mo>/</m:mo>")
                OM_Wtr.WriteLine("<m:mo>)</m:mo>")
                OM_Wtr.WriteLine("</m:mrow>")
                GoTo Continue_2
            End If
        ElseIf MatchQx("<<<ListQ>>>", n, x) AndAlso Not MatchQx("<<<assignment_StmtQ>>>", n, x) Then
            ReDim ListDelim(1000)
            ReDim ListItemDim(1000)
            ' ListItem reports n_relation items, where item k starts at ListDelim(k) and spans
            ' ListItemDim(k) tokens.
            Call ListItem(1, n, x, n_relation, ListDelim, ListItemDim)
            OM_Wtr.WriteLine("<m:mrow>")
            ind = 0
            For k = 1 To n_relation
                ' ind adds each item's length plus one, so x(ind) is the token just after item k
                ' when items run from token 1 separated by single delimiter tokens. Example "a , b
                ' c ; d": item 1 (length 1) gives ind = 2 and x(2) = ","; item 2 (length 2) gives
                ' ind = 5 and x(5) = ";".
                ind = ind + ListItemDim(k) + 1
                ListDelimiter = x(ind)
                OM_Wtr.WriteLine("<m:mrow>")
                For j = 1 To ListItemDim(k)
                    ' x_relation is reused for each item. Only its first ListItemDim(k) slots are
                    ' passed on, so leftovers from a longer earlier item are ignored.
                    x_relation(j) = x(ListDelim(k) + j - 1)
                Next j
                OM_expr(lvl + 1, OM_Wtr, ListItemDim(k), x_relation)
                OM_Wtr.WriteLine("</m:mrow>")
                ' No delimiter is written after the last item.
                If k < n_relation Then
                    OM_Wtr.WriteLine("<m:mo>" & ListDelimiter & "</m:mo>")
                End If
            Next k
            OM_Wtr.WriteLine("</m:mrow>")
            GoTo Continue_2
        End If
        '
        '2001 March 14, The follow statments handles extra parenthesis
        '   in expressions.
        '
        Take_Interior(n, x, Nesting_Level, n1, x1)
        ' A nonzero n1 from Take_Interior means its x1 is rendered inside mfenced, whose default
        ' delimiters are parentheses. The cases below are tried only when it returns 0.
        If n1 <> 0 Then
            OM_Wtr.WriteLine("<m:mfenced>")
            OM_expr(lvl + 1, OM_Wtr, n1, x1)
            OM_Wtr.WriteLine("</m:mfenced>")
        Else

            ' From here on, each Take_ helper is tried in turn and the first that reports a
            ' nonzero left count is used. x(n1 + 1) is then the operator token between the left
            ' part x1 and the right part x2. Because the list is split at that operator before its
            ' parts are rendered, helpers tried earlier end up nearer the top of the output tree.
            Take_First_Logical(n, x, Nesting_Level, n1, x1, n2, x2)
            If n1 <> 0 Then
                OM_Wtr.WriteLine("<m:mrow>")
                OM_expr(lvl + 1, OM_Wtr, n1, x1)
                ' The operator is written as spaced text in an mi rather than as an mo.
                OM_Wtr.WriteLine("<m:mi>&nbsp;" & x(n1 + 1) & "&nbsp;</m:mi>")
                OM_expr(lvl + 1, OM_Wtr, n2, x2)
                OM_Wtr.WriteLine("</m:mrow>")
            ElseIf (Form1.ILANG = 1 OrElse Form1.ILANG = 2) AndAlso x(1).ToLower = ".not." OrElse _
               Form1.ILANG = 3 AndAlso x(1).ToLower = "not" OrElse _
               Form1.ILANG = 4 AndAlso x(1) = "~" OrElse _
               Form1.ILANG = 7 AndAlso x(1) = "!" OrElse _
               Form1.ILANG = 7 AndAlso x(1) = "~" Then
                ' VB's AndAlso binds tighter than OrElse, so the condition above reads as one
                ' language-and-token pair per line. The matched negation token is shown before the
                ' rendered operand.
                OM_Wtr.WriteLine("<m:mrow>")
                OM_Wtr.WriteLine("<m:mo>" & x(1) & "</m:mo>")
                EXTRT(n, x, 2, n, n1, x1)
                OM_expr(lvl + 1, OM_Wtr, n1, x1)
                OM_Wtr.WriteLine("</m:mrow>")
            Else
                ' The operator from Take_LHS goes through ALT, so the table can give it a display
                ' spelling. Three spaces follow it inside the mo.
                Take_LHS(n, x, Nesting_Level, n1, x1, n2, x2)
                If n1 <> 0 Then
                    OM_Wtr.WriteLine("<m:mrow>")
                    OM_expr(lvl + 1, OM_Wtr, n1, x1)
                    OM_Wtr.WriteLine("<m:mo>" & ALT(x(n1 + 1)) & "   </m:mo>")
                    OM_expr(lvl + 1, OM_Wtr, n2, x2)
                    OM_Wtr.WriteLine("</m:mrow>")
                ElseIf MatchQx("<<<STermQ>>>", n, x) Then
                    ' Each token gets its own mi, with no ALT lookup.
                    OM_Wtr.WriteLine("<m:mrow>")
                    For i = 1 To n
                        OM_Wtr.WriteLine("<m:mi>" & x(i) & "</m:mi>")
                    Next i
                    OM_Wtr.WriteLine("</m:mrow>")
                ElseIf MatchQx("<<<SExprQ>>>", n, x) Then
                    ' When Take_First_Strg finds no split, each token is written in its own mrow
                    ' and mi.
                    Take_First_Strg(n, x, Nesting_Level, n1, x1, n2, x2)
                    If n1 <> 0 Then
                        OM_Wtr.WriteLine("<m:mrow>")
                        OM_expr(lvl + 1, OM_Wtr, n1, x1)
                        OM_Wtr.WriteLine("<m:mo>" & ALT(x(n1 + 1)) & "   </m:mo>")
                        OM_expr(lvl + 1, OM_Wtr, n2, x2)
                        OM_Wtr.WriteLine("</m:mrow>")
                    Else
                        For i = 1 To n
                            OM_Wtr.WriteLine("<m:mrow><m:mi>")
                            OM_Wtr.WriteLine(x(i))
                            OM_Wtr.WriteLine("</m:mi></m:mrow>")
                        Next i
                    End If
                Else

                    ' The operator token found by Take_First_Term is written as it is.
                    Take_First_Term(n, x, Nesting_Level, n1, x1, n2, x2)
                    If n1 <> 0 Then
                        OM_Wtr.WriteLine("<m:mrow>")
                        OM_expr(lvl + 1, OM_Wtr, n1, x1)
                        OM_Wtr.WriteLine("<m:mo>" & x(n1 + 1) & "</m:mo>")
                        OM_expr(lvl + 1, OM_Wtr, n2, x2)
                        OM_Wtr.WriteLine("</m:mrow>")
                    ElseIf x(1) = "-" OrElse x(1) = "--" OrElse x(1) = "++" Then
                        OM_Wtr.WriteLine("<m:mrow>")
                        OM_Wtr.WriteLine("<m:mo>" & x(1) & "</m:mo>")
                        EXTRT(n, x, 2, n, n1, x1)
                        OM_expr(lvl + 1, OM_Wtr, n1, x1)
                        OM_Wtr.WriteLine("</m:mrow>")
                    ElseIf x(1) = "+" Then    'Added in 2001, Not sure
                        OM_Wtr.WriteLine("<m:mrow>")
                        EXTRT(n, x, 2, n, n1, x1)
                        OM_expr(lvl + 1, OM_Wtr, n1, x1)
                        OM_Wtr.WriteLine("</m:mrow>")
                    Else
                        ' The operator after the left factor selects the form: "*" or ".*", "/" or
                        ' "./", or "%".
                        Take_First_Factor(n, x, Nesting_Level, n1, x1, n2, x2)
                        If n1 <> 0 Then
                            If x(n1 + 1) = "*" OrElse x(n1 + 1) = ".*" Then
                                ' When SameExpr reports both factors equal, the product is drawn
                                ' as a square. Example: "a * a" becomes a with superscript 2,
                                ' while "a * b" becomes a·b.
                                If SameExpr(n1, x1, n2, x2) Then
                                    OM_Wtr.WriteLine("<m:msup>")
                                    OM_expr(lvl + 1, OM_Wtr, n1, x1)
                                    OM_Wtr.WriteLine("<m:mn>2</m:mn>")
                                    OM_Wtr.WriteLine("</m:msup>")
                                Else
                                    OM_Wtr.WriteLine("<m:mrow>")
                                    OM_expr(lvl + 1, OM_Wtr, n1, x1)
                                    OM_Wtr.WriteLine("<m:mo>&middot;</m:mo>")
                                    OM_expr(lvl + 1, OM_Wtr, n2, x2)
                                    OM_Wtr.WriteLine("</m:mrow>")
                                End If
                            ElseIf x(n1 + 1) = "/" OrElse x(n1 + 1) = "./" Then
                                ' S2_arry is a fresh level array because Nesting_Level indexes the
                                ' whole list, not the sub-arrays x1 and x2.
                                ReDim S2_arry(5000)
                                OM_Wtr.WriteLine("<m:mfrac>")

                                ' A side matching ParenTermQ is rendered from Take_Interior's
                                ' output, so its outer parentheses are not drawn above or below
                                ' the fraction bar. x4 and x5 keep the two results apart. Example:
                                ' "( a + b ) / c" draws a + b over c.
                                If MatchQx("<<<ParenTermQ>>>", n1, x1) Then
                                    LineDepth(n1, x1, S2_arry)
                                    Take_Interior(n1, x1, S2_arry, ind, x4)
                                    OM_expr(lvl + 1, OM_Wtr, ind, x4)
                                Else
                                    OM_expr(lvl + 1, OM_Wtr, n1, x1)
                                End If

                                If MatchQx("<<<ParenTermQ>>>", n2, x2) Then
                                    LineDepth(n2, x2, S2_arry)
                                    Take_Interior(n2, x2, S2_arry, ind0, x5)
                                    OM_expr(lvl + 1, OM_Wtr, ind0, x5)
                                Else
                                    OM_expr(lvl + 1, OM_Wtr, n2, x2)
                                End If

                                OM_Wtr.WriteLine("</m:mfrac>")

                            ElseIf x(n1 + 1) = "%" Then
                                OM_Wtr.WriteLine("<m:mrow>")
                                OM_expr(lvl + 1, OM_Wtr, n1, x1)
                                OM_Wtr.WriteLine("<m:mo>%</m:mo>")
                                OM_expr(lvl + 1, OM_Wtr, n2, x2)
                                OM_Wtr.WriteLine("</m:mrow>")
                            End If
                        ElseIf x(n) = "'" OrElse x(n) = ".'" Then
                            ' A trailing "'" or ".'" is written after the rendered operand.
                            OM_Wtr.WriteLine("<m:mrow>")
                            EXTRT(n, x, 1, n - 1, n1, x1)
                            OM_expr(lvl + 1, OM_Wtr, n1, x1)
                            OM_Wtr.WriteLine("<m:mo>" & x(n) & "</m:mo>")
                            OM_Wtr.WriteLine("</m:mrow>")
                        Else
                            ' Take_Base yields the base and the exponent, written as msup with no
                            ' operator token between them.
                            Take_Base(n, x, Nesting_Level, n1, x1, n2, x2)
                            If n1 <> 0 Then
                                OM_Wtr.WriteLine("<m:msup>")
                                OM_expr(lvl + 1, OM_Wtr, n1, x1)
                                OM_expr(lvl + 1, OM_Wtr, n2, x2)
                                OM_Wtr.WriteLine("</m:msup>")
                            ElseIf MatchQx("<<<SqrtTermQ>>>", n, x) Then
                                ' For an exponent of "0.5" or ".5" in the last token with the base
                                ' in parentheses, tokens 2..n-3 go under the root. Example: "( a +
                                ' b ) ** 0.5" has n = 7 and x(5) = ")". Otherwise tokens 1..n-2 go
                                ' under the root. Both forms take the operator to be the single
                                ' token x(n-1).
                                If x(n) = "0.5" OrElse x(n) = ".5" Then
                                    If x(1) = "(" AndAlso x(n - 2) = ")" Then
                                        OM_Wtr.WriteLine("<m:msqrt>")
                                        EXTRT(n, x, 2, n - 3, n1, x1)
                                        OM_expr(lvl + 1, OM_Wtr, n1, x1)
                                        OM_Wtr.WriteLine("</m:msqrt>")
                                    Else
                                        OM_Wtr.WriteLine("<m:msqrt>")
                                        EXTRT(n, x, 1, n - 2, n1, x1)
                                        OM_expr(lvl + 1, OM_Wtr, n1, x1)
                                        OM_Wtr.WriteLine("</m:msqrt>")
                                    End If
                                ElseIf x(n - 4) = "(" AndAlso x(n - 3) = "1" AndAlso _
                                    x(n - 2) = "/" AndAlso x(n - 1) = "2" AndAlso x(n) = ")" Then
                                    'Added Statement that looks for 1/2 format as in x**(1/2)  (5/30/2001
                                    If x(1) = "(" AndAlso x(n - 6) = ")" Then
                                        ' A "( 1 / 2 )" exponent takes five tokens after the
                                        ' operator, so the base ends at n-6. Example: "( a + b )
                                        ' ** ( 1 / 2 )" has n = 11 and x(5) = ")", so tokens 2..4
                                        ' go under the root. For "a ** ( 1 / 2 )" (n = 7), token 1
                                        ' does.
                                        OM_Wtr.WriteLine("<m:msqrt>")
                                        EXTRT(n, x, 2, n - 7, n1, x1)
                                        OM_expr(lvl + 1, OM_Wtr, n1, x1)
                                        OM_Wtr.WriteLine("</m:msqrt>")
                                    Else
                                        OM_Wtr.WriteLine("<m:msqrt>")
                                        EXTRT(n, x, 1, n - 6, n1, x1)
                                        OM_expr(lvl + 1, OM_Wtr, n1, x1)
                                        OM_Wtr.WriteLine("</m:msqrt>")
                                    End If
                                Else
                                    ' Any other square-root term is taken as a call, and only the
                                    ' argument tokens x2 from Take_FunHead go under the root.
                                    OM_Wtr.WriteLine("<m:msqrt>")
                                    Take_FunHead(n, x, Nesting_Level, n1, x1, n2, x2)
                                    OM_expr(lvl + 1, OM_Wtr, n2, x2)
                                    OM_Wtr.WriteLine("</m:msqrt>")
                                End If

                            ElseIf MatchQx("<<<AbsTermQ>>>", n, x) Then
                                ' The argument of an absolute-value term is drawn between vertical
                                ' bars.
                                Strn3 = "   <m:mfenced open=" & Module12.Qt("|") & _
                                 "   close=" & Module12.Qt("|") & " >"
                                OM_Wtr.WriteLine(Strn3)
                                Take_FunHead(n, x, Nesting_Level, n1, x1, n2, x2)
                                OM_expr(lvl + 1, OM_Wtr, n2, x2)
                                OM_Wtr.WriteLine("</m:mfenced>")
                            ElseIf MatchQx("<<<FunQ>>>", n, x) Then
                                ' Take_FunHead gives the name part x1 and the argument tokens x2.
                                ' The call is drawn as an array element when ArrayMemberQ accepts
                                ' x(1) and the arguments match ListQ, ListItemQ or RangeQ. Any
                                ' other combination is drawn as a function.
                                Take_FunHead(n, x, Nesting_Level, n1, x1, n2, x2)

                                If MatchQx("<<<ListQ>>>", n2, x2) OrElse _
                                  MatchQx("<<<ListItemQ>>>", n2, x2) Then
                                    If ArrayMemberQ(x(1)) Then
                                        Function_or_ArrayQ = "arry"
                                        GoTo Finished_Fun_or_Arry
                                    End If
                                End If

                                If MatchQx("<<<RangeQ>>>", n2, x2) Then
                                    If ArrayMemberQ(x(1)) Then
                                        Function_or_ArrayQ = "arry"
                                    Else
                                        Function_or_ArrayQ = "fun"
                                    End If
                                Else
                                    Function_or_ArrayQ = "fun"
                                End If
Finished_Fun_or_Arry:
                                If Function_or_ArrayQ = "arry" Then
                                    ' Take_ArrayHead re-splits the tokens for the subscript form,
                                    ' replacing the x1 and x2 from Take_FunHead.
                                    Take_ArrayHead(n, x, Nesting_Level, n1, x1, n2, x2)
                                    OM_Wtr.WriteLine("<m:msub>")
                                    OM_expr(lvl + 1, OM_Wtr, n1, x1)
                                    OM_expr(lvl + 1, OM_Wtr, n2, x2)
                                    OM_Wtr.WriteLine("</m:msub>")

                                ElseIf Function_or_ArrayQ = "fun" Then
                                    ' An empty argument list is written as explicit "(" and ")"
                                    ' operators instead of an mfenced.
                                    If n2 > 0 Then
                                        OM_Wtr.WriteLine("<m:mrow>")
                                        OM_expr(lvl + 1, OM_Wtr, n1, x1)
                                        OM_Wtr.WriteLine("<m:mfenced>")
                                        OM_expr(lvl + 1, OM_Wtr, n2, x2)
                                        OM_Wtr.WriteLine("</m:mfenced>")
                                        OM_Wtr.WriteLine("</m:mrow>")
                                    Else
                                        OM_Wtr.WriteLine("<m:mrow>")
                                        OM_expr(lvl + 1, OM_Wtr, n1, x1)
                                        OM_Wtr.WriteLine("<m:mo>(</m:mo>")
                                        OM_Wtr.WriteLine("<m:mo>)</m:mo>")
                                        OM_Wtr.WriteLine("</m:mrow>")

                                    End If
                                End If

                            ElseIf MatchQx("<<<VectorQ>>>", n, x) Then
                                ind = NthOccurance(n, x, ";", 1)
                                ' A ";" anywhere in the tokens makes a matrix. Otherwise the
                                ' interior from Take_InteriorX is drawn in square brackets.
                                If ind = 0 Then
                                    Take_InteriorX(n, x, Nesting_Level, n1, x1)
                                    OM_Wtr.WriteLine("<m:mrow>")
                                    OM_Wtr.WriteLine("<m:mfenced open=" & Module12.Qt("[") & _
                                                     "  close=" & Module12.Qt("]") & ">")
                                    OM_expr(lvl + 1, OM_Wtr, n1, x1)
                                    OM_Wtr.WriteLine("</m:mfenced>")
                                    OM_Wtr.WriteLine("</m:mrow>")
                                Else
                                    Take_InteriorX(n, x, Nesting_Level, n1, x1)
                                    OM_Wtr.WriteLine("<m:mrow>")
                                    OM_Wtr.WriteLine("<m:mo>(</m:mo>")
                                    OM_Wtr.WriteLine("<m:mtable>")
                                    ' The interior is split into rows at ";" and each row into
                                    ' cells at ",". Both loops end only when the remaining count
                                    ' reaches 0, so TakeListHead must shorten the list it is
                                    ' given. Example: an interior "1 , 2 ; 3 , 4" gives two rows
                                    ' of two cells. The row and cell buffers each have 301 slots.
                                    Do
                                        Dim n_arg As Integer
                                        Dim x_arg(300) As String
                                        TakeListHead(n1, x1, ";", n_arg, x_arg)
                                        OM_Wtr.WriteLine("<m:mtr>")
                                        Do
                                            Dim n_temp As Integer
                                            Dim x_temp(300) As String
                                            TakeListHead(n_arg, x_arg, ",", n_temp, x_temp)
                                            OM_Wtr.WriteLine("<m:mtd>")
                                            OM_expr(lvl + 1, OM_Wtr, n_temp, x_temp)
                                            OM_Wtr.WriteLine("</m:mtd>")
                                        Loop Until n_arg = 0
                                        OM_Wtr.WriteLine("</m:mtr>")
                                    Loop Until n1 = 0
                                    OM_Wtr.WriteLine("</m:mtable>")
                                    OM_Wtr.WriteLine("<m:mo>)</m:mo>")
                                    OM_Wtr.WriteLine("</m:mrow>")
                                End If

                            ElseIf MatchQx("<<<ObjectQ>>>", n, x) OrElse MatchQx("<<<ObjectSingleQ>>>", n, x) Then
                                ' Signs become mo elements. Numbers are written as ALT returns
                                ' them, already wrapped in mn. Other tokens go in mi after the ALT
                                ' lookup.
                                OM_Wtr.WriteLine("<m:mrow>")
                                For i = 1 To n
                                    If x(i) = "-" OrElse x(i) = "+" Then
                                        OM_Wtr.WriteLine("<m:mo>")
                                        OM_Wtr.WriteLine(ALT(x(i)))
                                        OM_Wtr.WriteLine("</m:mo>")

                                    ElseIf NumberQ(x(i)) Then
                                        OM_Wtr.WriteLine(ALT(x(i)))

                                    Else
                                        OM_Wtr.WriteLine("<m:mi>")
                                        OM_Wtr.WriteLine(ALT(x(i)))
                                        OM_Wtr.WriteLine("</m:mi>")
                                    End If
                                Next i
                                OM_Wtr.WriteLine("</m:mrow>")

                            ElseIf MatchQx("<<<SpecialForm1>>>", n, x) Then
                                'Here for ILANG = 7 Intend this next block to match
                                ' X C(B40505L)= 1U<<47
                                GetSpecialForm1(n, x, Nesting_Level, n1, x1, n2, x2, n3, x3)
                                ' GetSpecialForm1 yields three parts, written as the first part,
                                ' then the second and the third, each in parentheses.
                                OM_Wtr.WriteLine("<m:mrow>")
                                OM_expr(lvl + 1, OM_Wtr, n1, x1)
                                OM_Wtr.WriteLine("<m:mo>(</m:mo>")
                                OM_expr(lvl + 1, OM_Wtr, n2, x2)
                                OM_Wtr.WriteLine("<m:mo>)</m:mo>")
                                OM_Wtr.WriteLine("<m:mo>(</m:mo>")
                                OM_expr(lvl + 1, OM_Wtr, n3, x3)
                                OM_Wtr.WriteLine("<m:mo>)</m:mo>")
                                OM_Wtr.WriteLine("</m:mrow>")
                            ElseIf MatchQx("<<<ModExprQ>>>", n, x) Then
                                ' SplitModExpr yields the two operands, written with "mod" between
                                ' them.
                                SplitModExpr(n, x, Nesting_Level, n1, x1, n2, x2)
                                OM_Wtr.WriteLine("<m:mrow>")
                                Call OM_expr(lvl + 1, OM_Wtr, n1, x1)
                                OM_Wtr.WriteLine("<m:mi>&nbspmod&nbsp</m:mi>")
                                Call OM_expr(lvl + 1, OM_Wtr, n2, x2)
                                OM_Wtr.WriteLine("</m:mrow>")

                            Else
                                ' The operator from Take_First_BitOP is written as text in an mi.
                                Take_First_BitOP(n, x, Nesting_Level, n1, x1, n2, x2)
                                If n1 <> 0 Then
                                    OM_Wtr.WriteLine("<m:mrow>")
                                    OM_expr(lvl + 1, OM_Wtr, n1, x1)
                                    OM_Wtr.WriteLine("<m:mi>" & x(n1 + 1) & "</m:mi>")
                                    OM_expr(lvl + 1, OM_Wtr, n2, x2)
                                    OM_Wtr.WriteLine("</m:mrow>")
                                Else
                                    ' As the last resort, each token goes in its own mi, with no
                                    ' ALT lookup.
                                    OM_Wtr.WriteLine("<m:mrow>")
                                    For i = 1 To n
                                        OM_Wtr.WriteLine("<m:mi>")
                                        OM_Wtr.WriteLine(x(i))
                                        OM_Wtr.WriteLine("</m:mi>")
                                    Next i
                                    OM_Wtr.WriteLine("</m:mrow>")
                                End If
                            End If
                        End If
                    End If
                End If
            End If
        End If
' Every finished case jumps here.
Continue_2:

        ' Releases this call's level array; each recursive call allocates its own.
        Erase Nesting_Level
    End Sub
#End Region

End Module
