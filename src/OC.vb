' Turns one source file into a flow chart and companion pages for one program unit. OmegaChartX
' reads the file into Form1.InTxt and runs a pre-pass chosen by Form1.ILANG. It then finds the
' unit's title and calls DepthCalc, Analysis, SizeOf/SizeStackUp, PlotFlowChart and SortCsv in a
' fixed order, all sharing the statement tables held in Form1 (seq, NItem, DepthData). A CSV named
' after the unit carries the chart from plotting to sorting and display, and is deleted at the end
' unless Form1.Keep_CSV is set. When Form1.IBrowser is 2 it also writes a menu entry through
' MenuWrite and HTML pages for the chart, the listing and, with Form1.OmegaMath set, the
' assignments.
Imports System.IO
Module OC

#Region "OC"

    ''' <summary>
    ''' WTR only receives menu lines when IBrowser is 2, LogWtr is only handed to MATLAB_pre1, and
    ''' ProgramUnitName is ByRef so the caller gets back the final unit name, including any overload
    ''' suffix added by ModuleList.
    ''' </summary>
    Sub OmegaChartX(ByVal WTR As StreamWriter, ByVal infile As String, ByRef ProgramUnitName As String, ByVal LogWtr As StreamWriter)
        Dim j, k, U, MTLin, MXDepth, u1 As Integer
        Dim kb(5000), ka(5000) As Integer
        Dim txx() As Integer
        Dim label(), abc() As String

        Dim FS As New System.IO.FileStream(infile, System.IO.FileMode.Open, System.IO.FileAccess.Read, System.IO.FileShare.None)
        Dim SR As New System.IO.StreamReader(FS)

        ' Lines are stored from index 1, so after the loop j is one past the last line read; every
        ' limit check runs after the increment.
        j = 1
        Do While SR.Peek() <> -1
            Form1.InTxt(j) = SR.ReadLine()
            j = j + 1
            ' Example: with Form1.P equal to "D", j reaches 150 right after the 149th line is
            ' stored, so the message appears and End stops the whole application, not only this
            ' call; the same holds for the 2000 and 5000 caps.
            If Form1.P = "D" Then
                If j >= 150 Then
                    Dim mtext As String = "A single module should not exceed 150 lines, " & vbLf & "Please chop the file into several smaller pieces and then " & vbLf & "rerun OmegaChart"
                    MsgBox(mtext, MsgBoxStyle.SystemModal)
                    FileClose(1)
                    End
                End If
            ElseIf Form1.P = "L" Then
                If j >= 2000 Then
                    Dim mtext As String = "A single module de should not exceed 2000 lines, " & vbLf & "Please chop the file into several smaller pieces and then " & vbLf & "rerun OmegaChart"
                    MsgBox(mtext, MsgBoxStyle.SystemModal)
                    FileClose(1)
                    End
                End If
            ElseIf Form1.P = "S" OrElse Form1.P = "P" Then
                If j >= 5000 Then
                    Dim mtext As String = "A single module de should not exceed 5000 lines, " & vbLf & "Please chop the file into several smaller pieces and then " & vbLf & "rerun OmegaChart"
                    MsgBox(mtext, MsgBoxStyle.SystemModal)
                    FileClose(1)
                    End
                End If
            End If
        Loop
        SR.Close()
        FS.Close()

        ' NTXT is the number of lines read, because j was left one past the last stored line.
        Form1.NTXT = j - 1

        ' For ILANG 6 and 7 a companion file, named by SQ with "tmp" before the file name, is read
        ' one integer per line; Option Strict is off, so each line must convert to an Integer.
        ReDim txx(200000)
        If Form1.ILANG = 6 OrElse Form1.ILANG = 7 Then
            Dim FSS As New System.IO.FileStream(SQ(infile), System.IO.FileMode.Open, System.IO.FileAccess.Read, System.IO.FileShare.None)
            Dim SRR As New System.IO.StreamReader(FSS)
            j = 1
            Do While SRR.Peek() <> -1
                txx(j) = SRR.ReadLine()
                j = j + 1
            Loop
            SRR.Close()
            FSS.Close()
            MTLin = j - 1
            ' The companion file must hold exactly one line per character of the first source
            ' line, or the program ends here.
            If Len(Form1.InTxt(1)) <> MTLin Then MsgBox("Number of Sequence integer is different from the length of txt") : End
        End If


        ' label is sized for the pre-passes and pre2, and abc receives the tokens of one statement
        ' at a time from Extract throughout this method.
        ReDim label(20000), abc(5000)
        ' Only ILANG 1 to 7 run a pre-pass; ILANG 6 and 7 pass only the first source line plus
        ' txx, the others pass every line. Any ILANG value outside 1 to 14 falls through with no
        ' pre-pass.
        If Form1.ILANG = 1 OrElse Form1.ILANG = 2 Then
            Call pre1(Form1.NTXT, Form1.InTxt, label)
        ElseIf Form1.ILANG = 3 Then
            Call VB_pre1(Form1.NTXT, Form1.InTxt, label)
        ElseIf Form1.ILANG = 4 Then
            Call MATLAB_pre1(Form1.NTXT, Form1.InTxt, label, LogWtr)
        ElseIf Form1.ILANG = 5 Then
            Call NCL_pre1(Form1.NTXT, Form1.InTxt, label)
        ElseIf Form1.ILANG = 6 Then
            Call TCL_pre1(Form1.InTxt(1), txx, label)
        ElseIf Form1.ILANG = 7 Then
            Call C_pre1(Form1.InTxt(1), txx, label)
        ElseIf Form1.ILANG = 8 Then
            ' For ILANG 8 to 14 the message is shown and Stop halts execution at this point.
            MsgBox("form1.ILANG = 8")
            Stop
        ElseIf Form1.ILANG = 9 Then
            MsgBox("form1.ILANG = 9")
            Stop
        ElseIf Form1.ILANG = 10 Then
            MsgBox("form1.ILANG = 10")
            Stop
        ElseIf Form1.ILANG = 11 Then
            MsgBox("form1.ILANG = 11")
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
        ' pre2 has to run on label before label is released on the next line.
        Call pre2(label)
        label = Nothing         'deallocate memory space for label

        'reverse seq ----
        Call ReverseSeq()
        '------------------

        ProgramUnitName = ""
        ' The first statement matching the title pattern supplies the name; the loop stops there,
        ' so later title statements are ignored.
        For j = 1 To Form1.mline
            Call Extract(j, abc)
            If MatchQx("<<<titleQ>>>", Form1.NItem(j), abc) Then
                ProgramUnitName = GetTitle(Form1.NItem(j), abc)
                Exit For
            End If
        Next j
        ' With no title statement the unit is called "main", which then names the CSV and HTML
        ' files.
        If ProgramUnitName = "" Then ProgramUnitName = "main"

        ' ModuleList must run before any file is named, because it may append an "_OVERLOAD_n"
        ' suffix to ProgramUnitName.
        Call ModuleList(ProgramUnitName)

        Dim line As String
        ' The width Len + 25 fits the middle banner line: 22 characters before the name and 3
        ' after it.
        line = rpt("*", Len(ProgramUnitName) + 25)
        Console.WriteLine(line)
        Console.WriteLine("*  Analyzing module : " & ProgramUnitName & "  *")
        Console.WriteLine(line)
        Console.WriteLine("")


        '-----------------
        Call DepthCalc(1, Form1.mline, 1)
        ' After DepthCalc, MXDepth takes the deepest nesting level; it later sets how many rounds
        ' of sizing run.
        MXDepth = 0
        For j = 1 To Form1.mline
            If Form1.DepthData(j) > MXDepth Then MXDepth = Form1.DepthData(j)
        Next j
        Console.WriteLine("   - Step 1 of 6 completed.")
        ' A balanced unit ends back at depth 1. Otherwise the last statement with positive depth
        ' is taken as the unmatched one, and its source line from seq is reported before the
        ' program ends.
        If Form1.DepthData(Form1.mline) <> 1 Then
            For U = Form1.mline To 1 Step -1
                If Form1.DepthData(U) > 0 Then u1 = U : Exit For
            Next U
            Dim mytext As String = "Fragments of code can not be analyzed !!!" & vbLf & "When analyzing " & ProgramUnitName & ", OmegaChart found an incomplete loop, if-else-endif structure or select-case structure !!!" & vbLf & vbLf & "the command in line " & Str(Form1.seq(u1)) & " cannot find its matching part"
            MsgBox(mytext)
            End
        End If

        Call Analysis(1, Form1.mline, 1, ProgramUnitName)
        Console.WriteLine("   - Step 2 of 6 completed.")

        ' Sizing runs from the deepest level outward; SizeStackUp(U - 1) runs after each inner
        ' level, so each level is finished before the next shallower one is processed.
        For U = MXDepth To 1 Step -1
            Call SizeOf(U)
            If U > 1 Then Call SizeStackUp(U - 1)
        Next U
        Console.WriteLine("   - Step 3 of 6 completed.")

        ' PlotFlowChart writes into this CSV. AddGotoLine and SortCsv then work from the same unit
        ' name, and the file is removed at the end unless Keep_CSV is set.
        Dim FS1 As New FileStream(Form1.InDirName & "\" & ProgramUnitName & ".csv", IO.FileMode.Create, System.IO.FileAccess.Write, IO.FileShare.None)
        Dim SW1 As New System.IO.StreamWriter(FS1)

        Dim smpFlag As Boolean

        Call PlotFlowChart(SW1, 1, 0, 40, 1, Form1.mline, 8, 1, smpFlag)

        SW1.Close()
        FS1.Close()

        Console.WriteLine("   - Step 4 of 6 completed.")


        ' SortCsv returns the drawing extents in smpx and smpy; SVG_Show and VSL_Show use them,
        ' and so does the page wrapper written further down.
        If Form1.GOTO_Line Then Call AddGotoLine(ProgramUnitName)
        Dim smpx, smpy As Single
        Call SortCsv(ProgramUnitName, smpx, smpy)

        Console.WriteLine("   - Step 5 of 6 completed.")

        ' IBrowser 1, 2 and 3 each choose one display routine; any other value shows nothing, but
        ' the CSV is still deleted at the end when Keep_CSV is False.
        If Form1.IBrowser = 1 Then
            Call XL_Show(ProgramUnitName)
        ElseIf Form1.IBrowser = 2 Then
            Call SVG_Show(ProgramUnitName, smpx, smpy)
        ElseIf Form1.IBrowser = 3 Then
            Call VSL_Show(ProgramUnitName, smpx, smpy)
        End If
        Console.WriteLine("   - Step 6 of 6 completed.")

        If Form1.IBrowser = 2 Then
            Call MenuWrite(WTR, infile, ProgramUnitName)
            If Form1.OmegaMath Then
                Console.WriteLine("")
                Console.WriteLine("   - Now Performing OmegaMath Analysis :")
                ' First pass over the statements: NArray is reset, then array names are gathered
                ' from declarations, and for ILANG 3 from title statements too, before any math
                ' output is written.
                Form1.NArray = 0
                For j = 1 To Form1.mline
                    Call Extract(j, abc)
                    If MatchQx("<<<Type_Decl>>>", Form1.NItem(j), abc) Then
                        Call Get_ArrayName(Form1.NItem(j), abc)
                    ElseIf Form1.ILANG = 3 AndAlso MatchQx("<<<TitleQ>>>", Form1.NItem(j), abc) Then
                        Call Get_ArrayName1(Form1.NItem(j), abc)
                    End If
                Next j
                Dim ff As String
                ff = Form1.OutDir_SVG & "\math\" & ProgramUnitName & ".htm"
                Dim FSmath As New FileStream(ff, IO.FileMode.Create, System.IO.FileAccess.Write, IO.FileShare.None)
                Dim Wmath As New System.IO.StreamWriter(FSmath)
                Call OM_Header(Wmath)
                ' Second pass: statements matching the if, declaration, title, end, select and
                ' case patterns produce no math output; every other statement is tested as an
                ' assignment or as a call with no parentheses.
                For j = 1 To Form1.mline
                    Call Extract(j, abc)
                    If MatchQx("<<<if_StmtQ>>>", Form1.NItem(j), abc) Then
                    ElseIf MatchQx("<<<Type_Decl>>>", Form1.NItem(j), abc) AndAlso Not MatchQx("<<<assignment_StmtQ>>>", Form1.NItem(j), abc) Then
                    ElseIf MatchQx("<<<TitleQ>>>", Form1.NItem(j), abc) Then
                    ElseIf MatchQx("<<<end_subroutine_StmtQ>>>", Form1.NItem(j), abc) Then
                    ElseIf MatchQx("<<<end_function_StmtQ>>>", Form1.NItem(j), abc) Then
                    ElseIf MatchQx("<<<Select_Case_StmtQ>>>", Form1.NItem(j), abc) Then
                    ElseIf MatchQx("<<<Case_StmtQ>>>", Form1.NItem(j), abc) Then
                    ElseIf MatchQx("<<<End_Select_StmtQ>>>", Form1.NItem(j), abc) Then
                    Else
                        ' Dropping a trailing ";" (ILANG 4) or ":" (ILANG 3) lowers Form1.NItem(j)
                        ' itself, so later pattern matches on this statement, including those made
                        ' while writing the code page, see the shorter token count.
                        If Form1.ILANG = 4 AndAlso abc(Form1.NItem(j)) = ";" Then
                            Form1.NItem(j) = Form1.NItem(j) - 1
                        End If
                        If Form1.ILANG = 3 AndAlso abc(Form1.NItem(j)) = ":" Then
                            Form1.NItem(j) = Form1.NItem(j) - 1
                        End If
                        If MatchQx("<<<assignment_StmtQ>>>", Form1.NItem(j), abc) Then
                            ' For ILANG 6 an assignment is rendered only when its first token is
                            ' "set" or "expr"; any other first token just prints a console note.
                            If Form1.ILANG = 6 AndAlso abc(1) <> "set" AndAlso abc(1) <> "expr" Then
                                Console.WriteLine("redirect from here")
                            Else
                                Dim S1 As String = ""
                                For k = 1 To Form1.NItem(j)
                                    S1 = S1 & abc(k) & " "
                                Next k
                                Console.WriteLine("")
                                Console.WriteLine("     OmegaMath is analyzing line " & Body1(Form1.seq(j)) & " of program unit " & Qt(ProgramUnitName) & vbLf & "        " & S1)

                                Dim ss As String
                                ss = Str(Form1.seq(j)) : Call RemoveLeadingBlank(ss)
                                ' The anchor name "line" plus the source line number is the target
                                ' of the links written into the code page, so both sides must
                                ' format the number the same way, without a leading blank.
                                Wmath.WriteLine("<A name=" & Qt("line" & ss) & "><font color=" & Qt("red") & ">[line " & ss & "] </font></A>       &nbsp;")
                                ' If a ";" is still the last token after the earlier trim, one
                                ' more token is dropped before OM_body renders the statement.
                                If Form1.ILANG = 4 AndAlso abc(Form1.NItem(j)) = ";" Then Form1.NItem(j) = Form1.NItem(j) - 1
                                Call OM_body(Wmath, Form1.NItem(j), abc)
                            End If
                        ElseIf MatchQx("<<<FunctionWithNoParen>>>", Form1.NItem(j), abc) AndAlso _
                               Not MatchQx("<<<Input_StmtQ>>>", Form1.NItem(j), abc) AndAlso _
                               Not MatchQx("<<<Output_StmtQ>>>", Form1.NItem(j), abc) AndAlso _
                               Not MatchQx("<<<close_StmtQ>>>", Form1.NItem(j), abc) AndAlso _
                               Not MatchQx("<<<HeaderQ>>>", Form1.NItem(j), abc) _
                               AndAlso NthOccurance(Form1.NItem(j), abc, ":=", 1) = 0 Then
                            ' For ILANG 6 only statements starting with "set" get through; an
                            ' empty branch means no output for that statement.
                            If Form1.ILANG = 6 AndAlso abc(1) <> "set" Then
                            ElseIf MatchQx("<<<Output_StmtQ>>>", Form1.NItem(j), abc) Then
                            Else
                                Dim LHS(5000), RHS(5000) As String
                                Dim nlhs, nrhs As Integer
                                ' Take_First_Object splits the statement's tokens into a left part
                                ' and a right part, which are written as two MathML expressions
                                ' separated by a blank m:mi element.
                                Call Take_First_Object(Form1.NItem(j), abc, nlhs, LHS, nrhs, RHS)

                                Dim S1 As String = ""
                                For k = 1 To Form1.NItem(j)
                                    S1 = S1 & abc(k) & " "
                                Next k
                                Console.WriteLine("")
                                Console.WriteLine("     OmegaMath is analyzing line " & Body1(Form1.seq(j)) & " of program unit " & Qt(ProgramUnitName) & vbLf & "        " & S1)
                                Dim ss As String
                                ss = Str(Form1.seq(j)) : Call RemoveLeadingBlank(ss)
                                Wmath.WriteLine("<A name=" & Qt("line" & ss) & "><font color=" & Qt("red") & ">[line " & ss & "] </font></A>       &nbsp;")
                                Wmath.WriteLine("<m:math>")
                                Call OM_expr(1, Wmath, nlhs, LHS)
                                Wmath.WriteLine("<m:mi>&nbsp;</m:mi>")
                                Call OM_expr(1, Wmath, nrhs, RHS)
                                Wmath.WriteLine("</m:math>")
                                Wmath.WriteLine("<br><br>")
                            End If
                        End If
                    End If
                Next j
                Call OM_Trailer(Wmath)
                Wmath.Close() : FSmath.Close()
            End If

            Dim G4PU As String
            ' The chart page is a small HTML wrapper that embeds the unit's SVG, sized 500 units
            ' larger than the smpx and smpy extents returned by SortCsv.
            G4PU = Form1.OutDir_SVG & "\oc\" & ProgramUnitName & ".htm"
            Dim FSmod As New FileStream(G4PU, IO.FileMode.Create, System.IO.FileAccess.Write, IO.FileShare.None)
            Dim Wmod As New System.IO.StreamWriter(FSmod)

            Wmod.WriteLine("<html>")
            Wmod.WriteLine("<body>")
            Dim ttt As String
            ttt = "<object data=" & Qt(ProgramUnitName & ".svg") & "        Width = " & Qt(Str(smpx + 500)) & "        height=" & Qt(Str(smpy + 500)) & "        type=" & Qt("") & " >"
            Wmod.WriteLine(ttt)

            ttt = "<embed  src=" & Qt(ProgramUnitName & ".svg") & "        Width = " & Qt(Str(smpx + 500)) & "        height=" & Qt(Str(smpy + 500)) & "        type=" & Qt("") & "/>"
            Wmod.WriteLine(ttt)

            Wmod.WriteLine("</object>")
            Wmod.WriteLine("</body>")
            Wmod.WriteLine("</html>")
            Wmod.Close() : FSmod.Close()


            Dim G4CODE As String
            ' The code page lists every source line with a red prefix and, when OmegaMath is set,
            ' links math-rendered statements to their anchors in the math page.
            G4CODE = Form1.OutDir_SVG & "\code\" & ProgramUnitName & ".htm"
            Dim FSpu As New FileStream(G4CODE, IO.FileMode.Create, System.IO.FileAccess.Write, IO.FileShare.None)
            Dim Wpu As New System.IO.StreamWriter(FSpu)

            Wpu.WriteLine("<html>")

            Wpu.WriteLine("<head>")
            Wpu.WriteLine("<style type=" & Qt("text/css") & ">")
            Wpu.WriteLine("<!--")
            Wpu.WriteLine("a { font-family: monospace; color: rgb(0,0,255); text-decoration: none; font-style: normal}")
            Wpu.WriteLine("-->")
            Wpu.WriteLine("</style>")
            Wpu.WriteLine("</head>")


            Wpu.WriteLine("<body bgcolor=rgb(200,200,200)>")
            Wpu.WriteLine("<pre>")

            Dim Mj As Integer = 1
            ' For ILANG 6 and 7 TCL_ChopCode refills txx, and txx(1) becomes the starting number;
            ' otherwise Mj stays 1, so k equals j. Example: Mj = 5 gives k = 5 for j = 1.
            If Form1.ILANG = 6 OrElse Form1.ILANG = 7 Then
                Dim ST As String = Form1.InTxt(1)
                Call TCL_ChopCode(ST, txx)
                Mj = txx(1)
            End If

            For j = 1 To Form1.NTXT
                k = Mj - 1 + j
                Dim ss, tt As String
                ' Escaping goes in two steps: < > & first become "##60;", "##62;" and "##38;", and
                ' only then is "##" turned into "&#". Replacing & directly would also hit the & of
                ' entities that had just been inserted.
                Call RepStrgAll(Form1.InTxt(j), "<", "##60;", ss)
                Call RepStrgAll(ss, ">", "##62;", tt)

                Call RepStrgAll(tt, "&", "##38;", ss)

                Call RepStrgAll(ss, "##", "&#", tt)
                ' Chr(180) to Chr(184) in the stored text are turned into the operator and quote
                ' characters written out here.
                Call RepStrgAll(tt, Chr(180), "+;", ss)
                Call RepStrgAll(ss, Chr(181), "-", tt)
                Call RepStrgAll(tt, Chr(182), "*", ss)
                Call RepStrgAll(ss, Chr(183), "/", tt)
                Call RepStrgAll(tt, Chr(184), """", tt)
                ' Because this chain alternates between ss and tt, its last call leaves the result
                ' in ss, so tt = ss at the end keeps tt as the line that gets written.
                If Form1.ILANG = 7 Then    'C
                    Call RepStrgAll(tt, "[", "{", ss)
                    Call RepStrgAll(ss, "]", "}", tt)
                    Call RepStrgAll(tt, "$", "(", ss)
                    Call RepStrgAll(ss, "%", ")", tt)
                    Call RepStrgAll(tt, Chr(178), "\", ss)
                    Call RepStrgAll(ss, "\ \", "\", tt)
                    Call RepStrgAll(tt, "\  \", "\", ss)
                    Call RepStrgAll(ss, "\   \", "\", tt)
                    Call RepStrgAll(tt, "\   \", "\", ss)
                    tt = ss
                End If
                ' The red prefix comes from TAG(k), using the same k that the link href below is
                ' built from.
                ss = "<font color=" & Qt("red") & ">" & TAG(k) & "</font>"

                ' seq_rev maps listing position k to a statement index. When that statement's
                ' first token starts with "!", the next statement is used instead to decide on
                ' linking.
                Dim ss1 As Integer = Form1.seq_rev(k)
                Call Extract(ss1, abc)
                If Left(abc(1), 1) = "!" Then
                    ss1 = ss1 + 1
                    Call Extract(ss1, abc)
                End If

                If Form1.OmegaMath Then
                    If MatchQx("<<<if_StmtQ>>>", Form1.NItem(ss1), abc) Then
                        Wpu.WriteLine(ss & tt)
                    ElseIf MatchQx("<<<TitleQ>>>", Form1.NItem(ss1), abc) Then
                        Wpu.WriteLine(ss & tt)
                    ElseIf MatchQx("<<<end_subroutine_StmtQ>>>", Form1.NItem(ss1), abc) Then
                        Wpu.WriteLine(ss & tt)
                    ElseIf MatchQx("<<<end_function_StmtQ>>>", Form1.NItem(ss1), abc) Then
                        Wpu.WriteLine(ss & tt)
                    ElseIf MatchQx("<<<Select_Case_StmtQ>>>", Form1.NItem(ss1), abc) Then
                        Wpu.WriteLine(ss & tt)
                    ElseIf MatchQx("<<<Case_StmtQ>>>", Form1.NItem(ss1), abc) Then
                        Wpu.WriteLine(ss & tt)
                    ElseIf MatchQx("<<<End_Select_StmtQ>>>", Form1.NItem(ss1), abc) Then
                        Wpu.WriteLine(ss & tt)
                    ElseIf MatchQx("<<<assignment_StmtQ>>>", Form1.NItem(ss1), abc) Then
                        Dim tt1 As String
                        ' The href targets the frame named frm_math and the "line" anchor written
                        ' in the math pass; Body1 removes the leading blank from the number.
                        tt1 = "<A href=" & Qt("..\math\" & ProgramUnitName & ".htm#" & "line" & Body1(Str(k))) & " target=" & Qt("frm_math") & ">"
                        Wpu.WriteLine(ss & tt1 & tt & "</A>")
                    ElseIf Form1.ILANG <> 6 AndAlso MatchQx("<<<FunctionWithNoParen>>>", Form1.NItem(ss1), abc) AndAlso _
                           Not MatchQx("<<<Input_StmtQ>>>", Form1.NItem(ss1), abc) AndAlso _
                           Not MatchQx("<<<Output_StmtQ>>>", Form1.NItem(ss1), abc) AndAlso _
                           Not MatchQx("<<<close_StmtQ>>>", Form1.NItem(ss1), abc) AndAlso _
                           Not MatchQx("<<<HeaderQ>>>", Form1.NItem(ss1), abc) _
                           AndAlso NthOccurance(Form1.NItem(ss1), abc, ":=", 1) = 0 Then
                        Dim tt1 As String
                        tt1 = "<A href=" & Qt("..\math\" & ProgramUnitName & ".htm#" & "line" & Body1(Str(k))) & " target=" & Qt("frm_math") & ">"
                        Wpu.WriteLine(ss & tt1 & tt & "</A>")
                    Else

                        Wpu.WriteLine(ss & tt)
                    End If
                Else
                    Wpu.WriteLine(ss & tt)
                End If
            Next j

            Wpu.WriteLine("</pre>")
            Wpu.WriteLine("</body>")
            Wpu.WriteLine("</html>")
            Wpu.Close() : FSpu.Close()
        End If

        ' The CSV is deleted here, after every routine that reads it has run.
        If Form1.Keep_CSV = False Then Kill(Form1.InDirName & "\" & ProgramUnitName & ".csv")
    End Sub

    ''' <summary>
    ''' Writes one case of a script switch, which points the code, chart and math frames at this
    ''' unit's pages, plus an option element for a selection list. When OmegaMath is off, the math
    ''' line is written inside an HTML comment.
    ''' </summary>
    Sub MenuWrite(ByVal WTR As StreamWriter, ByVal infile As String, ByVal Out As String)
        Dim j As Integer
        Dim pntr As Integer
        Dim LL As Integer = Len(infile)
        ' The key is the text after the last "p" or "P" in infile. Example: "...\p12" gives "12".
        ' With no "p", pntr stays 0 and the whole path becomes the key.
        For j = LL To 1 Step -1
            If LCase(Mid(infile, j, 1)) = "p" Then pntr = j : Exit For
        Next j
        Dim ss As String = Mid(infile, pntr + 1, LL - pntr)
        Dim Z As String : Dim Z1 As Integer
        Call ExtractName(Out, Z, Z1)
        WTR.WriteLine("            case " & Qt(ss) & " :")
        WTR.WriteLine("               parent.frm_code.location.href=" & Qt("./code/" & Out & ".htm") & ";")
        WTR.WriteLine("               parent.frm_oc.location.href=" & Qt("./oc/" & Out & ".svg") & ";")
        If Form1.OmegaMath Then
            WTR.WriteLine("               parent.frm_math.location.href=" & Qt("./math/" & Out & ".htm") & ";")
        Else
            WTR.WriteLine("          <!-- parent.frm_math.location.href=" & Qt("./math/" & Out & ".htm") & "; -->")
        End If
        WTR.WriteLine("            break")
        ' Z1 from ExtractName sets the indent in steps of five non-breaking spaces for levels 0, 1
        ' and 2; any other Z1 writes no option element.
        If Z1 = 0 Then
            WTR.WriteLine("<option value=" & Qt(ss) & " >" & Z & "</option>")
        ElseIf Z1 = 1 Then
            WTR.WriteLine("<option value=" & Qt(ss) & " >&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;" & Z & "</option>")
        ElseIf Z1 = 2 Then
            WTR.WriteLine("<option value=" & Qt(ss) & " >&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;" & Z & "</option>")
        End If

    End Sub

    ''' <summary>
    ''' Pads n to four digits. Str gives a leading blank for non-negative numbers, so Right keeps
    ''' only the digits. Example: BODY(7) gives "0007" and BODY(42) gives "0042"; n above 9999 ends
    ''' the program.
    ''' </summary>
    Function BODY(ByVal n As Integer) As String
        If n <= 9 Then
            BODY = "000" & Right(Str(n), 1)
        ElseIf n <= 99 Then
            BODY = "00" & Right(Str(n), 2)
        ElseIf n <= 999 Then
            BODY = "0" & Right(Str(n), 3)
        ElseIf n <= 9999 Then
            BODY = Right(Str(n), 4)
        Else
            MsgBox("Too Much lines")
            End
        End If
    End Function

    ''' <summary>
    ''' Drops the first character of Str(n), which for non-negative n is the sign blank. Example:
    ''' Str(42) is " 42", which becomes "42".
    ''' </summary>
    Function BODY1(ByVal n As Integer) As String
        Dim s1 As String = Str(n)
        Dim L As Integer
        L = Len(s1)
        BODY1 = Right(s1, L - 1)

    End Function


    ''' <summary>
    ''' Inserts "tmp" right after the last backslash. Example: "C:\dir\a.txt" has k = 7 and gives
    ''' "C:\dir\tmpa.txt"; with no backslash k stays 0 and the result is "tmp" followed by the whole
    ''' name.
    ''' </summary>
    Function SQ(ByVal fn As String) As String
        Dim j, k As Integer
        For j = Len(fn) To 1 Step -1
            If Mid(fn, j, 1) = "\" Then k = j : Exit For
        Next j
        SQ = Left(fn, k) & "tmp" & Right(fn, Len(fn) - k)
    End Function

    ''' <summary>
    ''' Keeps a count per unit name in Form1.ModuleListX and ModuleCountX so output files do not
    ''' collide. A name seen before has its count raised, and from the second sighting on x becomes,
    ''' for example, "foo_OVERLOAD_2". Because the lookup uses the base name before any suffix is
    ''' added, repeats keep counting up.
    ''' </summary>
    Sub ModuleList(ByRef x As String)
        Dim p As Integer
        p = NthOccurance(Form1.NModuleName, Form1.ModuleListX, x, 1)
        If p > 0 Then
            Form1.ModuleCountX(p) = Form1.ModuleCountX(p) + 1
            If Form1.ModuleCountX(p) >= 2 Then x = x & "_OVERLOAD_" & Body1(Form1.ModuleCountX(p))
        Else
            Form1.NModuleName = Form1.NModuleName + 1
            Form1.ModuleListX(Form1.NModuleName) = x
            Form1.ModuleCountX(Form1.NModuleName) = 1
        End If
    End Sub
#End Region

End Module
