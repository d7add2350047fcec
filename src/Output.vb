''' <summary>
''' Turns a range of parsed source items into flowchart drawing records, written as delimited text
''' lines: one record per box, label or connector. PlotFlowChart walks the items at one nesting
''' depth and hands each block to PlotUnit. PlotUnit picks a layout by statement kind, places boxes
''' with WriteBlock or WriteTxt and connectors with WriteLine, and recurses into nested bodies at
''' DPTH + 1. The ByRef FootConnect flag tells each caller whether to continue the line below a
''' unit. Widths, heights and stop marks are read from Form1 arrays, so those must be filled before
''' plotting. AddGotoLine appends goto connectors to a written file, and SortCsv rewrites that file
''' with every x shifted and the records grouped by type.
''' </summary>
Module Output
    ''' <summary>
    ''' Scans items RangeA..RangeB and plots only those whose DepthData equals DPTH, treating each
    ''' as the head of a group of NBlock_GROUP consecutive blocks. Every group found is drawn from
    ''' the same Ctr and Top that were passed in. FootConnect reports the foot state of the last
    ''' unit plotted, so a caller learns whether anything flows out below.
    ''' </summary>
    Public Sub PlotFlowChart(ByVal OutWriter As IO.StreamWriter, ByVal DPTH As Integer, ByVal Ctr As Single, ByVal Top As Single, ByVal RangeA As Integer, ByVal RangeB As Integer, ByVal LineColor As Integer, ByVal DashStyle As Integer, ByRef FootConnect As Boolean)

        ' Per-group scratch arrays indexed from 1: StmtStart(Lp) and ItemStop(Lp) hold the first
        ' and last item of block Lp, so one group can hold up to 10000 blocks.
        Dim ItemStop(10000) As Integer
        Dim StmtStart(10000) As Integer
        Dim NN As Integer
        Dim NOD As Integer = 0
        Dim Lp As Integer
        Dim Last_UnitFootConnect As Boolean
        Dim UnitHt As Single
        Dim UnitTop As Single

        For NN = RangeA To RangeB
            If Form1.DepthData(NN) = DPTH Then
                ' NOD is the number of blocks in the group headed by this item; the loops below
                ' run once per block.
                NOD = Form1.NBlock_GROUP(NN)
                '
                ' --- START AND STOP OF EACH BLOCK IN THE GROUP ---
                '
                For Lp = 1 To NOD
                    ' Blocks are contiguous. The first starts at the group head NN, each later one
                    ' starts one item past the previous stop, and StopMark_Block gives every stop.
                    ' For example, head 10 with stops 12 and 15 gives blocks 10-12 and 13-15.
                    If Lp = 1 Then
                        StmtStart(Lp) = NN
                        ItemStop(Lp) = Form1.StopMark_Block(StmtStart(Lp))
                    Else
                        StmtStart(Lp) = ItemStop(Lp - 1) + 1
                        ItemStop(Lp) = Form1.StopMark_Block(StmtStart(Lp))
                    End If
                Next
                ' Moving the loop variable to the group's last item makes the For's increment
                ' resume at the first item after the group, so items inside the blocks are not
                ' rescanned at this depth.
                NN = ItemStop(NOD)

                ' A lone block receives the caller's FootConnect directly; several blocks are
                ' stacked down the same centre line, one under the other.
                If NOD = 1 Then
                    PlotUnit(OutWriter, DPTH, Ctr, Top, StmtStart(1), ItemStop(1), LineColor, DashStyle, FootConnect)
                Else
                    UnitTop = Top
                    For Lp = 1 To NOD
                        ' Each block starts where the previous one ended. With HT_BLOCK values 60
                        ' and 40 and Top 100, the blocks are drawn at 100 and 160, and a third
                        ' would start at 200.
                        UnitHt = Form1.HT_BLOCK(StmtStart(Lp))
                        PlotUnit(OutWriter, DPTH, Ctr, UnitTop, StmtStart(Lp), ItemStop(Lp), LineColor, DashStyle, Last_UnitFootConnect)
                        UnitTop = UnitTop + UnitHt
                    Next
                    ' Last_UnitFootConnect is overwritten by every PlotUnit call in the stack, so
                    ' only the final block decides whether the caller draws on below the group.
                    FootConnect = Last_UnitFootConnect
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Draws one block, items RangeA..RangeB, centred on Ctr with its top at Top. The layout is
    ''' chosen by matching the first item against statement patterns in a fixed ElseIf order, so the
    ''' earlier branch wins when an item matches several. Nested bodies go through recursive
    ''' PlotFlowChart calls one depth down; side sections such as handlers and else parts go through
    ''' recursive PlotUnit calls at the same depth. FootConnect comes back False where a branch
    ''' decides that nothing continues below.
    ''' </summary>
    Public Sub PlotUnit(ByVal OutWriter As IO.StreamWriter, ByVal DPTH As Integer, ByVal Ctr As Single, ByVal Top As Single, ByVal RangeA As Integer, ByVal RangeB As Integer, ByVal LineColor As Integer, ByVal DashStyle As Integer, ByRef FootConnect As Boolean)

        Dim MK As Boolean
        Dim KK As Boolean
        Dim CYCLE_OUT As Boolean
        Dim EXIT_OUT As Boolean
        Dim Txt As String

        Dim A As Single
        Dim B As Single
        Dim C As Single
        Dim D As Single

        Dim X1, X2, X3, X4, X5, X6, X7, X8, X9, X10, X11 As Single
        Dim Y1, Y2, Y3, Y4, Y5, Y6, Y7, Y8, Y9, Y10, Y11 As Single

        Dim BoxLeft As Single
        Dim BoxTop As Single
        Dim HalfW As Single
        Dim HalfW2 As Single
        Dim MaxW As Single

        Dim BodyWL As Single
        Dim BodyWR As Single
        Dim BodyHt As Single
        Dim SecWL As Single
        Dim SecWR As Single
        Dim SecHt As Single

        Dim TBODY As Integer
        Dim T_HANDLR As Integer
        Dim E_SECTION As Integer

        Dim NofItem As Integer
        Dim NOF As Integer
        Dim NOD As Integer
        Dim NofGoto As Integer

        Dim Del_Hit As Boolean
        Dim JumpOut As Boolean

        Dim Last_UnitFootConnect As Boolean
        Dim OverSize As Boolean
        Dim HH As Boolean
        Dim GG1 As Boolean

        Dim Lp As Integer
        Dim Ix As Integer
        Dim SecEnd As Integer

        Dim CaseLeft As Single
        Dim CaseWL As Single
        Dim CaseWR As Single
        Dim CaseHt As Single
        Dim CaseTop As Single
        Dim CaseShift As Single
        Dim CaseTxt As String

        Dim NA, NB, NC As Integer
        Dim TxtA, TxtB, TxtC As String
        Dim WdA, WdB, WdC As Single
        Dim TotW As Single
        Dim Pad As Single

        ' The default is that flow continues below. Only the branches that assign FootConnect
        ' change it, and an item that matches no branch draws nothing yet still reports True.
        FootConnect = True
        ' NL receives the tokens of the first item, and Form1.NItem(RangeA) is their count. Every
        ' pattern test below uses this pair until a branch re-extracts another item into NL.
        Dim NL(1000) As String
        Extract(RangeA, NL)
        ' Txt is set here only for a title item. The later single-item branch tests Txt <> "" to
        ' recognise exactly that case, because an unassigned VB string compares equal to "".
        If MatchQx("<<<titleQ>>>", Form1.NItem(RangeA), NL) Then Txt = GetTitle(Form1.NItem(RangeA), NL)

        '   ==============      INITIALIZATION      =========================

        If Form1.ILANG = 1 OrElse Form1.ILANG = 2 Then
            ' CYCLE_OUT marks items drawn with both head and tail lines, and EXIT_OUT marks items
            ' drawn without a tail. The pattern sets differ by language code, and both flags are
            ' consulted only after every structured-statement branch below has failed to match.
            CYCLE_OUT = MatchQx("<<<pause_StmtQ>>>", Form1.NItem(RangeA), NL) OrElse MatchQx("<<<entry_StmtQ>>>", Form1.NItem(RangeA), NL) OrElse MatchQx("<<<Continue_StmtQ>>>", Form1.NItem(RangeA), NL) OrElse MatchQx("<<<use_StmtQ>>>", Form1.NItem(RangeA), NL)
            EXIT_OUT = MatchQx("<<<goto_StmtQ>>>", Form1.NItem(RangeA), NL) OrElse MatchQx("<<<return_StmtQ>>>", Form1.NItem(RangeA), NL) OrElse MatchQx("<<<exit_StmtQ>>>", Form1.NItem(RangeA), NL) OrElse MatchQx("<<<cycle_StmtQ>>>", Form1.NItem(RangeA), NL) OrElse MatchQx("<<<stop_StmtQ>>>", Form1.NItem(RangeA), NL)
        ElseIf Form1.ILANG = 3 Then
            CYCLE_OUT = MatchQx("<<<pause_StmtQ>>>", Form1.NItem(RangeA), NL) OrElse MatchQx("<<<on_StmtQ>>>", Form1.NItem(RangeA), NL) OrElse MatchQx("<<<resume_StmtQ>>>", Form1.NItem(RangeA), NL) OrElse MatchQx("<<<label>>>", Form1.NItem(RangeA), NL)
            EXIT_OUT = MatchQx("<<<goto_StmtQ>>>", Form1.NItem(RangeA), NL) OrElse MatchQx("<<<return_StmtQ>>>", Form1.NItem(RangeA), NL) OrElse MatchQx("<<<exit_StmtQ>>>", Form1.NItem(RangeA), NL) OrElse MatchQx("<<<stop_StmtQ>>>", Form1.NItem(RangeA), NL)
        ElseIf Form1.ILANG = 4 Then
            ' Language codes 4 and 5 never take the CYCLE_OUT or EXIT_OUT branches.
            CYCLE_OUT = False
            EXIT_OUT = False
        ElseIf Form1.ILANG = 5 Then
            CYCLE_OUT = False
            EXIT_OUT = False
        ElseIf Form1.ILANG = 6 Then
            CYCLE_OUT = False
            ' Code 6 treats only return as an exit and has no CYCLE_OUT items.
            EXIT_OUT = MatchQx("<<<return_StmtQ>>>", Form1.NItem(RangeA), NL)
        ElseIf Form1.ILANG = 7 Then
            CYCLE_OUT = MatchQx("<<<Destructor>>>", Form1.NItem(RangeA), NL)
            EXIT_OUT = MatchQx("<<<return_StmtQ>>>", Form1.NItem(RangeA), NL)
        ElseIf Form1.ILANG = 8 Then
            ' Codes 8 to 14 show a message box naming the code and then execute Stop. Codes
            ' outside 1 to 14 leave both flags False.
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

        '
        If Form1.ILANG = 6 AndAlso MatchQx("<<<End_Case_StmtQ>>>", Form1.NItem(RangeA), NL) Then Exit Sub
        ' Closing items of a case construct under code 6, and of a function under code 7, draw
        ' nothing and keep FootConnect True.
        If Form1.ILANG = 7 AndAlso MatchQx("<<<end_function_StmtQ>>>", Form1.NItem(RangeA), NL) Then Exit Sub

        '========================================================================================
        '
        ' --- DO (FROM..THRU..E-D, ETC.) AS BLOCK-START ---'
        '
        If MatchQx("<<<DoLbl_StmtQ>>>", Form1.NItem(RangeA), NL) Then

            ' Del_Hit turns True when some later DoLbl item in the range has z(Lp, 2) equal to
            ' z(RangeB, 1). In that case RangeB is plotted as part of the body rather than as its
            ' own closing box, as the two branches below show.
            Dim NNL() As String
            ReDim NNL(1000)
            Del_Hit = False

            ' The scan extracts into NNL so that NL still holds RangeA's tokens for the PrintForm
            ' call that follows it.
            For Lp = RangeA + 1 To RangeB
                Extract(Lp, NNL)
                If MatchQx("<<<DoLbl_StmtQ>>>", Form1.NItem(Lp), NNL) Then
                    If Form1.z(Lp, 2) = Form1.z(RangeB, 1) Then
                        Del_Hit = True
                    End If
                End If
            Next
            If Del_Hit Then
                '
                Txt = PrintForm(Form1.NItem(RangeA), NL)
                ' The header box is centred on Ctr with width Len(Txt)*WFACTOR. A 12-character
                ' header with WFACTOR 7 is 84 wide, HalfW is 42, the left edge is Ctr - 42, and
                ' the box sits half a vertical spacing below Top.
                BoxLeft = Ctr - 0.5 * Len(Txt) * Form1.WFACTOR
                HalfW = 0.5 * Len(Txt) * Form1.WFACTOR
                WriteBlock(OutWriter, RangeA, RangeA, BoxLeft, Top + 0.5 * Form1.vsps, Len(Txt) * Form1.WFACTOR, Form1.HFACTOR, 3, Form1.FntSz, Form1.FG6, Form1.BG6, Form1.BDR6, False)

                ' The body, including RangeB, starts directly under the header box. No closing box
                ' is drawn in this case.
                PlotFlowChart(OutWriter, DPTH + 1, Ctr, Top + 0.5 * Form1.vsps + Form1.HFACTOR, RangeA + 1, RangeB, LineColor, DashStyle, Last_UnitFootConnect)

                ' The body's sizes come from the group table at its first item. C is the body
                ' height and B its right half-width, which sets how far out the loop-back line
                ' must run.
                A = Form1.WL_GROUP(RangeA + 1)
                B = Form1.WR_GROUP(RangeA + 1)
                C = Form1.HT_GROUP(RangeA + 1)

                ' The loop-back column must clear both the header and the body: with HalfW 42 and
                ' B 90 it runs at Ctr + 90 + 0.5*hsps.
                MaxW = HalfW
                MaxW = maxi(MaxW, B)

                ' Points 3 to 6 form the loop-back path: out from the header's right edge at
                ' mid-height to column X4, down to Top + 0.5*HFACTOR + C, and back left to Ctr +
                ' 6.5*WFACTOR.
                X1 = Ctr
                Y1 = Top
                X2 = X1
                Y2 = Y1 + 0.5 * Form1.vsps
                X3 = X1 + HalfW
                Y3 = Y2 + 0.5 * Form1.HFACTOR
                X4 = X1 + MaxW + 0.5 * Form1.hsps
                Y4 = Y3
                X5 = X4
                Y5 = Y1 + 0.5 * Form1.HFACTOR + C
                X6 = X1 + 6.5 * Form1.WFACTOR
                Y6 = Y5
                ' Only the head line uses the caller's style; the loop-back uses colour 3 and dash
                ' style 1. No tail is drawn, and FootConnect keeps its default True.
                WriteLine(OutWriter, X1, Y1, X2, Y2, 0, LineColor, DashStyle)
                WriteLine(OutWriter, X3, Y3, X4, Y4, 0, 3, 1)
                WriteLine(OutWriter, X5, Y5, X6, Y6, 0, 3, 1)
                WriteLine(OutWriter, X4, Y4, X5, Y5, 0, 3, 1)
            Else
                ' --------------------------------------
                '   DO WHILE
                '   END DO
                ' --------------------------------------
                '
                Txt = PrintForm(Form1.NItem(RangeA), NL)
                BoxLeft = Ctr - 0.5 * Len(Txt) * Form1.WFACTOR
                HalfW = 0.5 * Len(Txt) * Form1.WFACTOR
                WriteBlock(OutWriter, RangeA, RangeA, BoxLeft, Top + 0.5 * Form1.vsps, Len(Txt) * Form1.WFACTOR, Form1.HFACTOR, 3, Form1.FntSz, Form1.FG6, Form1.BG6, Form1.BDR6, False)

                ' Here the body stops one item before RangeB, which gets its own closing box
                ' below.
                PlotFlowChart(OutWriter, DPTH + 1, Ctr, Top + 0.5 * Form1.vsps + Form1.HFACTOR, RangeA + 1, RangeB - 1, LineColor, DashStyle, Last_UnitFootConnect)

                A = Form1.WL_GROUP(RangeA + 1)
                B = Form1.WR_GROUP(RangeA + 1)
                C = Form1.HT_GROUP(RangeA + 1)
                '
                Extract(RangeB, NL)
                ' NL is reloaded with RangeB's tokens before its text is printed into the closing
                ' box.
                Txt = PrintForm(Form1.NItem(RangeB), NL)

                BoxLeft = Ctr - 0.5 * Len(Txt) * Form1.WFACTOR
                HalfW2 = 0.5 * Len(Txt) * Form1.WFACTOR
                ' The closing box sits directly under the body: header top Top + 0.5*vsps, plus
                ' header height HFACTOR, plus body height C.
                BoxTop = Top + 0.5 * Form1.vsps + Form1.HFACTOR + C

                WriteBlock(OutWriter, RangeB, RangeB, BoxLeft, BoxTop, Len(Txt) * Form1.WFACTOR, Form1.HFACTOR, 3, Form1.FntSz, Form1.FG6, Form1.BG6, Form1.BDR6, False)

                ' The loop-back column clears whichever is widest of the header, the body's right
                ' half and the closing box.
                MaxW = HalfW
                MaxW = maxi(MaxW, B)
                MaxW = maxi(MaxW, HalfW2)

                X1 = Ctr
                Y1 = Top
                X2 = X1
                Y2 = Y1 + 0.5 * Form1.vsps
                X3 = X1 + HalfW
                Y3 = Y2 + 0.5 * Form1.HFACTOR
                X4 = X1 + MaxW + 0.5 * Form1.hsps
                Y4 = Y3
                X5 = X4
                ' Y5 lands at the closing box's mid-height. Y3 is Top + 0.5*vsps + 0.5*HFACTOR,
                ' and adding HFACTOR + C gives Top + 0.5*vsps + 1.5*HFACTOR + C, so the loop-back
                ' re-enters at the closing box's right edge X6.
                Y5 = Y3 + Form1.HFACTOR + C
                X6 = X1 + HalfW2
                Y6 = Y5
                X7 = X1
                ' Y7 is the bottom of the closing box, Top + 0.5*vsps + 2*HFACTOR + C. The tail
                ' runs half a vertical spacing down from there.
                Y7 = Y2 + 2 * Form1.HFACTOR + C
                X8 = X7
                Y8 = Y7 + 0.5 * Form1.vsps

                ' The tail is the only line here with Arrow 1; the loop-back's three segments
                ' carry no arrow.
                WriteLine(OutWriter, X1, Y1, X2, Y2, 0, LineColor, DashStyle)
                WriteLine(OutWriter, X7, Y7, X8, Y8, 1, LineColor, DashStyle)
                WriteLine(OutWriter, X3, Y3, X4, Y4, 0, 3, 1)
                WriteLine(OutWriter, X5, Y5, X6, Y6, 0, 3, 1)
                WriteLine(OutWriter, X4, Y4, X5, Y5, 0, 3, 1)
            End If

        ElseIf MatchQx("<<<DoU_StmtQ>>>", Form1.NItem(RangeA), NL) Then

            ' Same layout as the DoLbl case without a shared end: header, body RangeA+1..RangeB-1,
            ' closing box for RangeB, loop-back on the right, and a tail.
            Txt = PrintForm(Form1.NItem(RangeA), NL)
            '
            BoxLeft = Ctr - 0.5 * Len(Txt) * Form1.WFACTOR
            HalfW = 0.5 * Len(Txt) * Form1.WFACTOR
            '
            WriteBlock(OutWriter, RangeA, RangeA, BoxLeft, Top + 0.5 * Form1.vsps, Len(Txt) * Form1.WFACTOR, Form1.HFACTOR, 3, Form1.FntSz, Form1.FG6, Form1.BG6, Form1.BDR6, False)

            PlotFlowChart(OutWriter, DPTH + 1, Ctr, Top + 0.5 * Form1.vsps + Form1.HFACTOR, RangeA + 1, RangeB - 1, LineColor, DashStyle, Last_UnitFootConnect)

            A = Form1.WL_GROUP(RangeA + 1)
            B = Form1.WR_GROUP(RangeA + 1)
            C = Form1.HT_GROUP(RangeA + 1)

            Extract(RangeB, NL)
            Txt = PrintForm(Form1.NItem(RangeB), NL)

            BoxLeft = Ctr - 0.5 * Len(Txt) * Form1.WFACTOR
            HalfW2 = 0.5 * Len(Txt) * Form1.WFACTOR
            BoxTop = Top + 0.5 * Form1.vsps + Form1.HFACTOR + C

            WriteBlock(OutWriter, RangeB, RangeB, BoxLeft, BoxTop, Len(Txt) * Form1.WFACTOR, Form1.HFACTOR, 3, Form1.FntSz, Form1.FG6, Form1.BG6, Form1.BDR6, False)

            MaxW = HalfW
            MaxW = maxi(MaxW, B)
            MaxW = maxi(MaxW, HalfW2)

            X1 = Ctr
            Y1 = Top
            X2 = X1
            Y2 = Y1 + 0.5 * Form1.vsps
            X3 = X1 + HalfW
            Y3 = Y2 + 0.5 * Form1.HFACTOR
            X4 = X1 + MaxW + 0.5 * Form1.hsps
            Y4 = Y3
            X5 = X4
            Y5 = Y3 + Form1.HFACTOR + C
            X6 = X1 + HalfW2
            Y6 = Y5
            X7 = X1
            Y7 = Y2 + 2 * Form1.HFACTOR + C
            X8 = X7
            Y8 = Y7 + 0.5 * Form1.vsps

            WriteLine(OutWriter, X1, Y1, X2, Y2, 0, LineColor, DashStyle)
            WriteLine(OutWriter, X7, Y7, X8, Y8, 1, LineColor, DashStyle)
            WriteLine(OutWriter, X3, Y3, X4, Y4, 0, 3, 1)
            WriteLine(OutWriter, X5, Y5, X6, Y6, 0, 3, 1)
            WriteLine(OutWriter, X4, Y4, X5, Y5, 0, 3, 1)
        ElseIf MatchQx("<<<With_StmtQ>>>", Form1.NItem(RangeA), NL) Then
            ' Same geometry as the DoU case, but both boxes use colour group 12 instead of group
            ' 6.
            Txt = PrintForm(Form1.NItem(RangeA), NL)
            BoxLeft = Ctr - 0.5 * Len(Txt) * Form1.WFACTOR
            HalfW = 0.5 * Len(Txt) * Form1.WFACTOR

            WriteBlock(OutWriter, RangeA, RangeA, BoxLeft, Top + 0.5 * Form1.vsps, Len(Txt) * Form1.WFACTOR, Form1.HFACTOR, 3, Form1.FntSz, Form1.FG12, Form1.BG12, Form1.BDR12, False)

            '
            PlotFlowChart(OutWriter, DPTH + 1, Ctr, Top + 0.5 * Form1.vsps + Form1.HFACTOR, RangeA + 1, RangeB - 1, LineColor, DashStyle, Last_UnitFootConnect)

            A = Form1.WL_GROUP(RangeA + 1)
            B = Form1.WR_GROUP(RangeA + 1)
            C = Form1.HT_GROUP(RangeA + 1)
            '
            Extract(RangeB, NL)
            Txt = PrintForm(Form1.NItem(RangeB), NL)
            BoxLeft = Ctr - 0.5 * Len(Txt) * Form1.WFACTOR
            HalfW2 = 0.5 * Len(Txt) * Form1.WFACTOR
            BoxTop = Top + 0.5 * Form1.vsps + Form1.HFACTOR + C
            ' The closing box again sits right under the body, at header top plus HFACTOR plus C.
            WriteBlock(OutWriter, RangeB, RangeB, BoxLeft, BoxTop, Len(Txt) * Form1.WFACTOR, Form1.HFACTOR, 3, Form1.FntSz, Form1.FG12, Form1.BG12, Form1.BDR12, False)
            '
            MaxW = HalfW
            MaxW = maxi(MaxW, B)
            MaxW = maxi(MaxW, HalfW2)

            X1 = Ctr
            Y1 = Top
            X2 = X1
            Y2 = Y1 + 0.5 * Form1.vsps
            X3 = X1 + HalfW
            Y3 = Y2 + 0.5 * Form1.HFACTOR
            X4 = X1 + MaxW + 0.5 * Form1.hsps
            Y4 = Y3
            X5 = X4
            Y5 = Y3 + Form1.HFACTOR + C
            X6 = X1 + HalfW2
            Y6 = Y5
            X7 = X1
            Y7 = Y2 + 2 * Form1.HFACTOR + C
            X8 = X7
            Y8 = Y7 + 0.5 * Form1.vsps

            WriteLine(OutWriter, X1, Y1, X2, Y2, 0, LineColor, DashStyle) '--- head
            WriteLine(OutWriter, X7, Y7, X8, Y8, 1, LineColor, DashStyle) '--- tail
            WriteLine(OutWriter, X3, Y3, X4, Y4, 0, 3, 1)
            WriteLine(OutWriter, X5, Y5, X6, Y6, 0, 3, 1)
            WriteLine(OutWriter, X4, Y4, X5, Y5, 0, 3, 1)

            ' --- TRY AS BLOCK-START ---'
            '
        ElseIf MatchQx("<<<Try_StmtQ>>>", Form1.NItem(RangeA), NL) OrElse MatchQx("<<<Catch_StmtQ>>>", Form1.NItem(RangeA), NL) Then
            ' Try and Catch items share this layout: header, protected part under it, and the
            ' handler part in a column to its right.
            Dim HeadNL(1000) As String
            ' HeadNL receives the header tokens shown in the box, with NofItem as their count. NL
            ' still holds the whole first item and is used for the label test below.
            Parse_try_cons_header(Form1.NItem(RangeA), NL, NofItem, HeadNL)

            ' A leading integer token, or a first token followed by ':', is put back in front of
            ' the printed header. For example, tokens starting 100 give "100 " followed by the
            ' header text.
            If IntegerQ(NL(1)) Then
                Txt = NL(1) + " " + PrintForm(NofItem, HeadNL)
            ElseIf NL(2) = ":" Then
                Txt = NL(1) + NL(2) + " " + PrintForm(NofItem, HeadNL)
            Else
                Txt = PrintForm(NofItem, HeadNL)
            End If

            ' A, B and D are all half the header width. D is the offset of the header's right edge
            ' from Ctr, where the line to the handler leaves.
            A = 0.5 * Len(Txt) * Form1.WFACTOR
            B = A
            D = B
            ' The header goes out through WriteTxt as shape 1, with the item's seq number as its
            ' last field.
            WriteTxt(OutWriter, Txt, Ctr - A, Top + 0.5 * Form1.vsps, A + B, Form1.HFACTOR, 1, Form1.FntSz, Form1.FG2, Form1.BG2, Form1.BDR2, Str(Form1.seq(RangeA)))
            '
            Parse_try_cons(RangeA, RangeB, TBODY, T_HANDLR)
            '
            BodyWL = Form1.WL_GROUP(TBODY)
            ' Parse_try_cons splits the range into a body from TBODY to T_HANDLR and a handler
            ' part from T_HANDLR + 1 to RangeB. The body's sizes come from the group table and the
            ' handler's from the section table.
            BodyWR = Form1.WR_GROUP(TBODY)
            BodyHt = Form1.HT_GROUP(TBODY)
            '
            MaxW = maxi(D, BodyWR)
            '
            SecWL = Form1.WL_SECTION(T_HANDLR + 1)
            ' A handler height of 0 selects the body-only layout below.
            SecWR = Form1.WR_SECTION(T_HANDLR + 1)
            SecHt = Form1.HT_SECTION(T_HANDLR + 1)

            '
            If SecHt = 0 Then
                ' In the body-only layout the body runs straight down under the header. A side
                ' line leaves the header's right edge, runs down past the body and rejoins the
                ' centre below it. FootConnect keeps its default True whatever the body reports.
                X1 = Ctr
                Y1 = Top
                X2 = X1
                Y2 = Y1 + 0.5 * Form1.vsps
                X3 = X1 + D
                Y3 = Y2 + 0.5 * Form1.HFACTOR
                X4 = X1 + MaxW + 0.5 * Form1.hsps
                Y4 = Y3
                X5 = X4
                Y5 = Y4 + 0.5 * Form1.HFACTOR + BodyHt
                X6 = X1
                Y6 = Y5
                X7 = X6
                Y7 = Y6 + 0.5 * Form1.vsps
                X8 = X1
                Y8 = Y2 + Form1.HFACTOR
                '
                PlotFlowChart(OutWriter, DPTH + 1, X8, Y8, TBODY, T_HANDLR, LineColor, DashStyle, OverSize)

                WriteLine(OutWriter, X1, Y1, X2, Y2, 0, LineColor, DashStyle)
                WriteLine(OutWriter, X3, Y3, X4, Y4, 0, LineColor, DashStyle)
                ' The right-hand line carries the arrow where it reaches the body's bottom level.
                WriteLine(OutWriter, X4, Y4, X5, Y5, 1, LineColor, DashStyle)
                WriteLine(OutWriter, X5, Y5, X6, Y6, 0, LineColor, DashStyle)
                WriteLine(OutWriter, X6, Y6, X7, Y7, 1, LineColor, DashStyle)
            ElseIf BodyHt >= SecHt AndAlso SecHt > 0 Then

                ' When the body is at least as tall as the handler, the handler column is placed
                ' so its left half-width SecWL clears the body's right half MaxW by half a
                ' horizontal spacing. The handler is centred vertically against the body.
                X1 = Ctr
                Y1 = Top
                X2 = X1
                Y2 = Y1 + 0.5 * Form1.vsps
                X3 = X1 + D
                Y3 = Y2 + 0.5 * Form1.HFACTOR
                X4 = X2 + MaxW + 0.5 * Form1.hsps + SecWL
                Y4 = Y3
                X5 = X4
                ' For BodyHt 200 and SecHt 80, the handler starts (200 - 80)/2 = 60 below the
                ' body's top, leaving 60 above and 60 below it.
                Y5 = Y4 + 0.5 * Form1.HFACTOR + 0.5 * (BodyHt - SecHt)
                X6 = X5
                Y6 = Y5 + SecHt
                X7 = X6
                Y7 = Y4 + 0.5 * Form1.HFACTOR + BodyHt
                X8 = X1
                Y8 = Y7
                X9 = X8
                Y9 = Y8 + 0.5 * Form1.vsps
                X10 = X1
                Y10 = Y2 + Form1.HFACTOR

                PlotFlowChart(OutWriter, DPTH + 1, X10, Y10, TBODY, T_HANDLR, LineColor, DashStyle, OverSize)
                ' The handler is drawn by a recursive PlotUnit at the same depth with colour 2 and
                ' dash style 0. HH returns whether its flow continues below it.
                PlotUnit(OutWriter, DPTH, X5, Y5, T_HANDLR + 1, RangeB, 2, 0, HH)

                ' The branch line into the handler uses the handler's colour 2 rather than the
                ' caller's style.
                WriteLine(OutWriter, X3, Y3, X4, Y4, 0, 2, 0)
                WriteLine(OutWriter, X4, Y4, X5, Y5, 1, 2, 0)
                WriteLine(OutWriter, X1, Y1, X2, Y2, 0, LineColor, DashStyle)

                ' Only a handler that continues gets the lines from its bottom down to the body's
                ' bottom level and back to the centre.
                If HH Then
                    WriteLine(OutWriter, X6, Y6, X7, Y7, 0, 2, 0)
                    WriteLine(OutWriter, X7, Y7, X8, Y8, 0, 2, 0)
                End If

                ' The block continues below if either the body (OverSize) or the handler does.
                ' When both end in jumps, no tail is drawn and the caller sees False.
                FootConnect = OverSize Or HH
                If FootConnect Then
                    WriteLine(OutWriter, X8, Y8, X9, Y9, 1, LineColor, DashStyle)
                End If

            Else

                ' When the handler is taller than the body, the handler starts at the header's
                ' bottom level and the body is centred vertically against it. A bridge line fills
                ' the gap above the body, and a line below it reaches the handler's bottom level
                ' when the body continues.
                X1 = Ctr
                Y1 = Top
                X2 = X1
                Y2 = Y1 + 0.5 * Form1.vsps
                X3 = X1 + D
                Y3 = Y2 + 0.5 * Form1.HFACTOR
                X4 = X2 + MaxW + 0.5 * Form1.hsps + SecWL
                Y4 = Y3
                X5 = X4
                Y5 = Y4 + 0.5 * Form1.HFACTOR
                X6 = X5
                Y6 = Y5 + SecHt
                X7 = X1
                Y7 = Y6
                X8 = X7
                Y8 = Y7 + 0.5 * Form1.vsps
                X9 = X1
                ' For SecHt 200 and BodyHt 80, the body starts (200 - 80)/2 = 60 below the
                ' header's bottom.
                Y9 = Y2 + Form1.HFACTOR + 0.5 * (SecHt - BodyHt)
                X10 = X9
                Y10 = Y9 + BodyHt
                X11 = X1
                Y11 = Y2 + Form1.HFACTOR

                PlotFlowChart(OutWriter, DPTH + 1, X9, Y9, TBODY, T_HANDLR, LineColor, DashStyle, OverSize)
                PlotUnit(OutWriter, DPTH, X5, Y5, T_HANDLR + 1, RangeB, 2, 0, HH)

                WriteLine(OutWriter, X3, Y3, X4, Y4, 0, 2, 0)
                WriteLine(OutWriter, X4, Y4, X5, Y5, 1, 2, 0)
                WriteLine(OutWriter, X1, Y1, X2, Y2, 0, LineColor, DashStyle)

                If HH Then
                    WriteLine(OutWriter, X6, Y6, X7, Y7, 0, 2, 0)
                End If

                ' The bridge from the header bottom Y11 to the shifted body top Y9 is always
                ' drawn, because in this branch the body starts lower than the header bottom.
                WriteLine(OutWriter, X11, Y11, X9, Y9, 0, LineColor, DashStyle)

                ' Only a body that flows on gets a line from its bottom Y10 down to the handler's
                ' bottom level Y7.
                If OverSize Then WriteLine(OutWriter, X10, Y10, X7, Y7, 0, LineColor, DashStyle)

                FootConnect = OverSize Or HH
                If FootConnect Then
                    WriteLine(OutWriter, X7, Y7, X8, Y8, 1, LineColor, DashStyle)
                End If

            End If
        ElseIf MatchQx("<<<Finally_StmtQ>>>", Form1.NItem(RangeA), NL) Then
            '
            Txt = PrintForm(Form1.NItem(RangeA), NL)
            ' A finally block draws its header with WriteTxt as shape 1. Its body sits straight
            ' below, one full vertical spacing under the header, in colour 2 and dash style 0.
            A = 0.5 * Len(Txt) * Form1.WFACTOR
            B = A
            WriteTxt(OutWriter, Txt, Ctr - A, Top + 0.5 * Form1.vsps, A + B, Form1.HFACTOR, 1, Form1.FntSz, Form1.FG2, Form1.BG2, Form1.BDR2, Str(Form1.seq(RangeA)))
            '
            PlotFlowChart(OutWriter, DPTH + 1, Ctr, Top + Form1.HFACTOR + Form1.vsps, RangeA + 1, RangeB - 1, 2, 0, OverSize)

            ' The block's foot state is simply the body's.
            FootConnect = OverSize

            ' Short lines above and below the header box, also in colour 2 style 0. Neither
            ' carries an arrow, since the body itself is drawn from Y4.
            X1 = Ctr
            Y1 = Top
            X2 = X1
            Y2 = Y1 + 0.5 * Form1.vsps
            X3 = X1
            Y3 = Y2 + Form1.HFACTOR
            X4 = X1
            Y4 = Y3 + 0.5 * Form1.vsps

            WriteLine(OutWriter, X1, Y1, X2, Y2, 0, 2, 0)
            WriteLine(OutWriter, X3, Y3, X4, Y4, 0, 2, 0)

        ElseIf MatchQx("<<<If_HeaderQ>>>", Form1.NItem(RangeA), NL) OrElse MatchQx("<<<ElseIf_StmtQ>>>", Form1.NItem(RangeA), NL) Then
            ' --------------------------------------------------- '
            ' --- IF...THEN (AS BLOCK-START)---'
            ' --------------------------------------------------- '
            Dim HeadNL(1000) As String

            ' HeadNL receives the condition tokens printed in the decision box. The label prefix
            ' below works as in the try case.
            Parse_if_cons_header(Form1.NItem(RangeA), NL, NofItem, HeadNL)

            If IntegerQ(NL(1)) Then
                Txt = NL(1) + " " + PrintForm(NofItem, HeadNL)
            ElseIf NL(2) = ":" Then
                Txt = NL(1) + NL(2) + " " + PrintForm(NofItem, HeadNL)
            Else
                Txt = PrintForm(NofItem, HeadNL)
            End If

            ' A, B and D are half the condition text width. B later places the "F" label at the
            ' box's right corner.
            A = 0.5 * Len(Txt) * Form1.WFACTOR
            B = A
            D = B

            ' The condition goes out as shape 2, colour group 8.
            WriteTxt(OutWriter, Txt, Ctr - A, Top + 0.5 * Form1.vsps, A + B, Form1.HFACTOR, 2, Form1.FntSz, Form1.FG8, Form1.BG8, Form1.BDR8, Str(Form1.seq(RangeA)))
            '
            Parse_if_cons(RangeA, RangeB, TBODY, E_SECTION)

            ' When Parse_if_cons finds no true body or no else part, the section table at RangeA +
            ' 1 decides the layout. A height of 0 there means nothing at all follows the header.
            If TBODY = 0 OrElse E_SECTION = 0 Then
                SecWL = Form1.WL_SECTION(RangeA + 1)
                SecWR = Form1.WR_SECTION(RangeA + 1)
                SecHt = Form1.HT_SECTION(RangeA + 1)

                If SecHt = 0 Then
                    '  TBODY = NULL &   E_SECTION = NULL
                    X1 = Ctr
                    ' In an empty if, the false path leaves the right corner, drops to Y5 and
                    ' meets the true path from the box bottom at (Ctr, Y7). The joined line then
                    ' continues half a vertical spacing down.
                    Y1 = Top
                    X2 = X1
                    Y2 = Y1 + 0.5 * Form1.vsps
                    X3 = X2 + D
                    Y3 = Y2 + 0.5 * Form1.HFACTOR
                    X4 = X3 + 0.5 * Form1.hsps
                    Y4 = Y3
                    X5 = X4
                    Y5 = Y4 + 0.5 * Form1.HFACTOR + 0.5 * Form1.vsps
                    X6 = X2
                    Y6 = Y2 + Form1.HFACTOR
                    X7 = X6
                    Y7 = Y6 + 0.5 * Form1.vsps
                    X8 = X7
                    Y8 = Y7 + 0.5 * Form1.vsps

                    ' In this layout the head line carries the arrow, unlike the other branches of
                    ' this method.
                    WriteLine(OutWriter, X1, Y1, X2, Y2, 1, LineColor, DashStyle)
                    WriteLine(OutWriter, X3, Y3, X4, Y4, 0, LineColor, DashStyle)
                    WriteLine(OutWriter, X4, Y4, X5, Y5, 1, LineColor, DashStyle)
                    WriteLine(OutWriter, X5, Y5, X7, Y7, 0, LineColor, DashStyle)
                    WriteLine(OutWriter, X6, Y6, X7, Y7, 1, LineColor, DashStyle)
                    WriteLine(OutWriter, X7, Y7, X8, Y8, 0, LineColor, DashStyle)
                Else
                    ' TBODY = NULL & E_SECTION <> NULL
                    X1 = Ctr
                    ' One section exists. It is plotted to the right of the decision box by a
                    ' recursive PlotUnit from RangeA + 1 to RangeB. The centre line runs straight
                    ' from the box bottom Y9 to the join Y7 beside the section's bottom.
                    Y1 = Top
                    X2 = X1
                    Y2 = Y1 + 0.5 * Form1.vsps
                    X3 = X2 + D
                    Y3 = Y2 + 0.5 * Form1.HFACTOR
                    ' The section column clears the box's right corner by half a horizontal
                    ' spacing plus the section's left half-width.
                    X4 = X3 + 0.5 * Form1.hsps + SecWL
                    Y4 = Y3
                    X5 = X4
                    Y5 = Y4 + 0.5 * Form1.HFACTOR
                    X6 = X5
                    Y6 = Y5 + SecHt
                    X7 = X1
                    Y7 = Y6
                    X8 = X7
                    Y8 = Y7 + 0.5 * Form1.vsps
                    X9 = X1
                    Y9 = Top + 0.5 * Form1.vsps + Form1.HFACTOR

                    ' The section's top Y5 is level with the decision box's bottom, Top + 0.5*vsps
                    ' + HFACTOR.
                    PlotUnit(OutWriter, DPTH, X5, Y5, RangeA + 1, RangeB, LineColor, DashStyle, OverSize)

                    WriteLine(OutWriter, X4, Y4, X5, Y5, 0, LineColor, DashStyle)
                    WriteLine(OutWriter, X3, Y3, X4, Y4, 0, LineColor, DashStyle)
                    WriteLine(OutWriter, X6, Y6, X7, Y7, 0, LineColor, DashStyle)
                    WriteLine(OutWriter, X1, Y1, X2, Y2, 0, LineColor, DashStyle)
                    WriteLine(OutWriter, X7, Y7, X8, Y8, 0, LineColor, DashStyle)
                    WriteLine(OutWriter, X9, Y9, X7, Y7, 0, LineColor, DashStyle)
                End If
            Else
                ' With both parts present, the layout mirrors the try block. The true body runs
                ' under the box from TBODY to E_SECTION, and the else section from E_SECTION + 1
                ' to RangeB sits on the right, drawn in the caller's colour and style.
                BodyWL = Form1.WL_GROUP(TBODY)
                BodyWR = Form1.WR_GROUP(TBODY)
                BodyHt = Form1.HT_GROUP(TBODY)
                MaxW = maxi(D, BodyWR)
                '
                SecWL = Form1.WL_SECTION(E_SECTION + 1)
                SecWR = Form1.WR_SECTION(E_SECTION + 1)
                SecHt = Form1.HT_SECTION(E_SECTION + 1)

                If SecHt = 0 Then
                    ' TBODY <> NULL & E_SECTION = NULL
                    X1 = Ctr
                    ' An else section of height 0 gives the same body-with-bypass layout as a try
                    ' without handler. FootConnect again keeps True.
                    Y1 = Top
                    X2 = X1
                    Y2 = Y1 + 0.5 * Form1.vsps
                    X3 = X1 + D
                    Y3 = Y2 + 0.5 * Form1.HFACTOR
                    X4 = X1 + MaxW + 0.5 * Form1.hsps
                    Y4 = Y3
                    X5 = X4
                    Y5 = Y4 + 0.5 * Form1.HFACTOR + BodyHt
                    X6 = X1
                    Y6 = Y5
                    X7 = X6
                    Y7 = Y6 + 0.5 * Form1.vsps
                    X8 = X1
                    Y8 = Y2 + Form1.HFACTOR

                    PlotFlowChart(OutWriter, DPTH + 1, X8, Y8, TBODY, E_SECTION, LineColor, DashStyle, OverSize)

                    WriteLine(OutWriter, X1, Y1, X2, Y2, 0, LineColor, DashStyle)
                    WriteLine(OutWriter, X3, Y3, X4, Y4, 0, LineColor, DashStyle)
                    WriteLine(OutWriter, X4, Y4, X5, Y5, 1, LineColor, DashStyle)
                    WriteLine(OutWriter, X5, Y5, X6, Y6, 0, LineColor, DashStyle)
                    WriteLine(OutWriter, X6, Y6, X7, Y7, 1, LineColor, DashStyle)
                ElseIf BodyHt >= SecHt AndAlso SecHt > 0 Then
                    ' TBODY <> NULL & E_SECTION <> NULL & ht_group(tbody) >= ht_section(e_section + 1)
                    X1 = Ctr
                    ' In the taller-body case the else section is centred against the body with
                    ' the same arithmetic as the try branch. For example, BodyHt 150 and SecHt 50
                    ' put its top 50 below the body's top.
                    Y1 = Top
                    X2 = X1
                    Y2 = Y1 + 0.5 * Form1.vsps
                    X3 = X1 + D
                    Y3 = Y2 + 0.5 * Form1.HFACTOR
                    X4 = X2 + MaxW + 0.5 * Form1.hsps + SecWL
                    Y4 = Y3
                    X5 = X4
                    Y5 = Y4 + 0.5 * Form1.HFACTOR + 0.5 * (BodyHt - SecHt)
                    X6 = X5
                    Y6 = Y5 + SecHt
                    X7 = X6
                    Y7 = Y4 + 0.5 * Form1.HFACTOR + BodyHt
                    X8 = X1
                    Y8 = Y7
                    X9 = X8
                    Y9 = Y8 + 0.5 * Form1.vsps
                    X10 = X1
                    Y10 = Y2 + Form1.HFACTOR

                    PlotFlowChart(OutWriter, DPTH + 1, X10, Y10, TBODY, E_SECTION, LineColor, DashStyle, OverSize)
                    ' The else part keeps the caller's LineColor and DashStyle, unlike the try
                    ' handler's fixed colour 2.
                    PlotUnit(OutWriter, DPTH, X5, Y5, E_SECTION + 1, RangeB, LineColor, DashStyle, HH)

                    WriteLine(OutWriter, X3, Y3, X4, Y4, 0, LineColor, DashStyle)
                    WriteLine(OutWriter, X4, Y4, X5, Y5, 1, LineColor, DashStyle)
                    WriteLine(OutWriter, X1, Y1, X2, Y2, 0, LineColor, DashStyle)

                    If HH Then
                        WriteLine(OutWriter, X6, Y6, X7, Y7, 0, LineColor, DashStyle)
                        WriteLine(OutWriter, X7, Y7, X8, Y8, 0, LineColor, DashStyle)
                    End If

                    ' The flow continues below if either branch continues; otherwise no tail is
                    ' drawn.
                    FootConnect = OverSize Or HH
                    If FootConnect Then
                        WriteLine(OutWriter, X8, Y8, X9, Y9, 1, LineColor, DashStyle)
                    End If
                Else
                    ' TBODY <> NULL & E_SECTION <> NULL & ht_group(tbody) < ht_section(e_section + 1)
                    X1 = Ctr
                    ' In the taller-else case the body is centred against the else section, with
                    ' the same arithmetic as the try branch.
                    Y1 = Top
                    X2 = X1
                    Y2 = Y1 + 0.5 * Form1.vsps
                    X3 = X1 + D
                    Y3 = Y2 + 0.5 * Form1.HFACTOR
                    X4 = X2 + MaxW + 0.5 * Form1.hsps + SecWL
                    Y4 = Y3
                    X5 = X4
                    Y5 = Y4 + 0.5 * Form1.HFACTOR
                    X6 = X5
                    Y6 = Y5 + SecHt
                    X7 = X1
                    Y7 = Y6
                    X8 = X7
                    Y8 = Y7 + 0.5 * Form1.vsps
                    X9 = X1
                    Y9 = Y2 + Form1.HFACTOR + 0.5 * (SecHt - BodyHt)
                    X10 = X9
                    Y10 = Y9 + BodyHt
                    X11 = X1
                    Y11 = Y2 + Form1.HFACTOR

                    PlotFlowChart(OutWriter, DPTH + 1, X9, Y9, TBODY, E_SECTION, LineColor, DashStyle, OverSize)
                    PlotUnit(OutWriter, DPTH, X5, Y5, E_SECTION + 1, RangeB, LineColor, DashStyle, HH)

                    WriteLine(OutWriter, X3, Y3, X4, Y4, 0, LineColor, DashStyle)
                    WriteLine(OutWriter, X4, Y4, X5, Y5, 1, LineColor, DashStyle)
                    WriteLine(OutWriter, X1, Y1, X2, Y2, 0, LineColor, DashStyle)

                    If HH Then WriteLine(OutWriter, X6, Y6, X7, Y7, 0, LineColor, DashStyle)
                    ' This bridge joins the decision box's bottom to the shifted top of the true
                    ' body.
                    WriteLine(OutWriter, X11, Y11, X9, Y9, 0, LineColor, DashStyle)

                    If OverSize Then WriteLine(OutWriter, X10, Y10, X7, Y7, 0, LineColor, DashStyle)

                    FootConnect = OverSize Or HH
                    If FootConnect Then WriteLine(OutWriter, X7, Y7, X8, Y8, 1, LineColor, DashStyle)
                End If
            End If

            ' The "T" label sits just right of the centre below the box, and "F" sits at the box's
            ' right corner, 8 units above its mid-height. Both are 8 by 8 shape-0 text records
            ' carrying the item's seq number.
            WriteTxt(OutWriter, "T", Ctr + 0.15 * Form1.HFACTOR, Top + 0.5 * Form1.vsps + Form1.HFACTOR, 8, 8, 0, 6, &HFF00FF00, 0, 0, Str(Form1.seq(RangeA)))
            WriteTxt(OutWriter, "F", Ctr + B, Top + 0.5 * Form1.vsps + 0.5 * Form1.HFACTOR - 8, 8, 8, 0, 6, &HFFFF0000, 0, 0, Str(Form1.seq(RangeA)))
        ElseIf MatchQx("<<<Else_StmtQ>>>", Form1.NItem(RangeA), NL) Then
            ' -------------------------------------------------- '
            ' ELSE AS NOTHING
            ' --------------------------------------------------'
            '
            PlotFlowChart(OutWriter, DPTH + 1, Ctr, Top, RangeA + 1, RangeB - 1, LineColor, DashStyle, OverSize)
            '
            FootConnect = OverSize
            ' -------------------------------------------------- '
            ' IF..GOTO/RETURN ......
            ' -------------------------------------------------- '
        ElseIf MatchQx("<<<if_StmtQ>>>", Form1.NItem(RangeA), NL) OrElse MatchQx("<<<arithmetic_if_StmtQ>>>", Form1.NItem(RangeA), NL) Then
            ' For a single-line if, the item is split into condition tokens (CondNL, NOF of them)
            ' and action tokens (DoNL, NOD of them).
            Dim CondNL(1000) As String
            Dim DoNL(1000) As String

            Parse_if_stmt(Form1.NItem(RangeA), NL, NOF, CondNL, NOD, DoNL)

            ' Under code 5, a one-token action is moved to slot 2 behind a "_#" token and counted
            ' as two. The jump tests and PrintForm below then see two tokens.
            If Form1.ILANG = 5 AndAlso NOD = 1 Then
                DoNL(2) = DoNL(1)
                DoNL(1) = "_#"
                NOD = 2
            End If

            If IntegerQ(NL(1)) Then
                Txt = NL(1) + " " + PrintForm(NOF, CondNL)
            ElseIf NL(2) = ":" Then
                Txt = NL(1) + NL(2) + " " + PrintForm(NOF, CondNL)
            Else
                Txt = PrintForm(NOF, CondNL)
            End If

            ' The decision box is centred on Ctr as shape 2, colour group 7; A, B and D are its
            ' half-width.
            A = 0.5 * Len(Txt) * Form1.WFACTOR
            B = A
            D = A
            WriteTxt(OutWriter, Txt, Ctr - A, Top + 0.5 * Form1.vsps, A + B, Form1.HFACTOR, 2, Form1.FntSz, Form1.FG7, Form1.BG7, Form1.BDR7, Str(Form1.seq(RangeA)))

            ' Shared points: the head line from Top to Top + 0.5*vsps, the box bottom Y3 with a
            ' tail below it, and the left corner X5 at mid-height.
            X1 = Ctr
            Y1 = Top
            X2 = X1
            Y2 = Y1 + 0.5 * Form1.vsps
            X3 = X1
            Y3 = Y2 + Form1.HFACTOR
            X4 = X1
            Y4 = Y3 + 0.5 * Form1.vsps
            X5 = X1 - A
            Y5 = Y2 + 0.5 * Form1.HFACTOR
            ' X6 is half a vertical spacing left of the left corner; the short arrow from X5 to X6
            ' points toward the action box.
            X6 = X5 - 0.5 * Form1.vsps
            Y6 = Y5

            ' An action that is a goto, return, stop, exit or cycle is drawn to the left of the
            ' decision box, and the false path continues straight down.
            JumpOut = MatchQx("<<<goto_StmtQ>>>", NOD, DoNL) OrElse MatchQx("<<<return_StmtQ>>>", NOD, DoNL) OrElse MatchQx("<<<stop_StmtQ>>>", NOD, DoNL) OrElse MatchQx("<<<exit_StmtQ>>>", NOD, DoNL) OrElse MatchQx("<<<cycle_StmtQ>>>", NOD, DoNL)

            If JumpOut Then

                Txt = PrintForm(NOD, DoNL)
                ' The action box's right edge ends half a horizontal spacing left of the decision
                ' box: left = Ctr - D - 0.5*hsps - width.
                WriteTxt(OutWriter, Txt, Ctr - D - 0.5 * Form1.hsps - Len(Txt) * Form1.WFACTOR, Top + 0.5 * Form1.vsps, Len(Txt) * Form1.WFACTOR, Form1.HFACTOR, 3, Form1.FntSz, Form1.FG11, Form1.BG11, Form1.BDR11, Str(Form1.seq(RangeA)))
                WriteLine(OutWriter, X1, Y1, X2, Y2, 0, LineColor, DashStyle)
                WriteLine(OutWriter, X3, Y3, X4, Y4, 1, LineColor, DashStyle)
                WriteLine(OutWriter, X5, Y5, X6, Y6, 1, LineColor, DashStyle)
                ' In this layout "T" sits at the left corner, beside the jump, and "F" sits below
                ' the box on the continuing path.
                WriteTxt(OutWriter, "T", Ctr - D - 8, Top + 0.5 * Form1.vsps + 0.5 * Form1.HFACTOR - 8, 8, 8, 0, 6, &HFF00FF00, 0, 0, Str(Form1.seq(RangeA)))
                WriteTxt(OutWriter, "F", Ctr + 0.15 * Form1.hsps, Top + 0.5 * Form1.vsps + Form1.HFACTOR, 8, 8, 0, 6, &HFFFF0000, 0, 0, Str(Form1.seq(RangeA)))

            ElseIf MatchQx("<<<arithmetic_if_StmtQ>>>", Form1.NItem(RangeA), NL) Then
                '
                Dim GotoNL(1000) As String
                '
                NofGoto = NOD + 3
                '
                GotoNL(1) = "goto"
                ' The three-way targets are wrapped into a goto list. With NOD = 3 and targets 10,
                ' 20, 30, GotoNL reads goto ( 10 20 30 ) and NofGoto = 6.
                GotoNL(2) = "("
                For Ix = 1 To NOD
                    GotoNL(2 + Ix) = DoNL(Ix)
                Next
                GotoNL(NofGoto) = ")"
                '
                Txt = PrintForm(NofGoto, GotoNL)

                WriteTxt(OutWriter, Txt, Ctr - D - 0.5 * Form1.hsps - Len(Txt) * Form1.WFACTOR, Top + 0.5 * Form1.vsps, Len(Txt) * Form1.WFACTOR, Form1.HFACTOR, 3, Form1.FntSz, Form1.FG11, Form1.BG11, Form1.BDR11, Str(Form1.seq(RangeA)))
                ' Only the head line and the left arrow to the goto box are drawn. There is no
                ' tail, though FootConnect keeps its default True.
                WriteLine(OutWriter, X1, Y1, X2, Y2, 0, LineColor, DashStyle)
                WriteLine(OutWriter, X5, Y5, X6, Y6, 1, LineColor, DashStyle)

            ElseIf Form1.IForm = 1 Then
                '
                ' IF-STMT
                '
                Txt = PrintForm(NOD, DoNL)

                ' IForm 1 places the action box to the right of the decision box and one box
                ' height lower. The true path turns right into the action, and both paths rejoin
                ' at the centre.
                A = 0.5 * Len(Txt) * Form1.WFACTOR
                B = A
                ' Actions starting with read, write or print, in any case, take colour group 4,
                ' and all others take group 5. The test looks only at the leading letters, so a
                ' name such as readme also counts.
                If Left(Txt, 4).ToLower = "read" Then
                    WriteTxt(OutWriter, Txt, Ctr + D, Top + 0.5 * Form1.vsps + Form1.HFACTOR, Len(Txt) * Form1.WFACTOR, Form1.HFACTOR, 1, Form1.FntSz, Form1.FG4, Form1.BG4, Form1.BDR4, Str(Form1.seq(RangeA)))
                ElseIf Left(Txt, 5).ToLower = "write" OrElse Left(Txt, 5).ToLower = "print" Then
                    WriteTxt(OutWriter, Txt, Ctr + D, Top + 0.5 * Form1.vsps + Form1.HFACTOR, Len(Txt) * Form1.WFACTOR, Form1.HFACTOR, 1, Form1.FntSz, Form1.FG4, Form1.BG4, Form1.BDR4, Str(Form1.seq(RangeA)))
                Else
                    WriteTxt(OutWriter, Txt, Ctr + D, Top + 0.5 * Form1.vsps + Form1.HFACTOR, Len(Txt) * Form1.WFACTOR, Form1.HFACTOR, 1, Form1.FntSz, Form1.FG5, Form1.BG5, Form1.BDR5, Str(Form1.seq(RangeA)))
                End If
                '
                X1 = Ctr
                ' X4 is the action box's centre (Ctr + D + A) and Y5 its top. From its bottom Y6
                ' the path drops to Y7 and returns left to (Ctr, Y7), where the false path from
                ' the decision box's bottom Y9 joins it and the tail continues.
                Y1 = Top
                X2 = X1
                Y2 = Y1 + 0.5 * Form1.vsps
                X3 = X2 + D
                Y3 = Y2 + 0.5 * Form1.HFACTOR
                X4 = X3 + A
                Y4 = Y3
                X5 = X4
                Y5 = Y4 + 0.5 * Form1.HFACTOR
                X6 = X5
                Y6 = Y5 + Form1.HFACTOR
                X7 = X6
                Y7 = Y6 + 0.5 * Form1.vsps
                X8 = X1
                Y8 = Y7
                X9 = X2
                Y9 = Y2 + Form1.HFACTOR
                X10 = X8
                Y10 = Y8 + 0.5 * Form1.vsps

                WriteLine(OutWriter, X1, Y1, X2, Y2, 1, LineColor, DashStyle)
                WriteLine(OutWriter, X3, Y3, X4, Y4, 1, 3, 1)
                WriteLine(OutWriter, X4, Y4, X5, Y5, 0, 3, 1)
                WriteLine(OutWriter, X6, Y6, X7, Y7, 1, 3, 1)
                WriteLine(OutWriter, X7, Y7, X8, Y8, 0, 3, 1)
                ' The false path is drawn in colour 2 and the action's path in colour 3, both with
                ' dash style 1.
                WriteLine(OutWriter, X9, Y9, X8, Y8, 0, 2, 1)
                WriteLine(OutWriter, X8, Y8, X10, Y10, 1, LineColor, DashStyle)
                '
                WriteTxt(OutWriter, "T", Ctr + D, Top + 0.5 * Form1.vsps + 0.5 * Form1.HFACTOR - 8, 8, 8, 0, 6, &HFF00FF00, 0, 0, Str(Form1.seq(RangeA)))
                WriteTxt(OutWriter, "F", Ctr, Top + 0.5 * Form1.vsps + Form1.HFACTOR, 8, 8, 0, 6, &HFFFF0000, 0, 0, Str(Form1.seq(RangeA)))
                '
                ' WHILE-STMT
                '
            ElseIf Form1.IForm = 2 Then
                ' IForm 2 puts the action directly under the decision box on the true path. The
                ' false path goes round the right side and rejoins below the action.
                Txt = PrintForm(NOD, DoNL)

                A = 0.5 * Len(Txt) * Form1.WFACTOR
                B = A
                ' The bypass clears the wider of the decision box and the action. It is offset by
                ' half a vertical spacing beyond that width.
                MaxW = maxi(D, B)
                '
                If Left(Txt, 4).ToLower = "read" Then
                    ' The action box's top is Top + vsps + HFACTOR, half a vertical spacing under
                    ' the decision box.
                    WriteTxt(OutWriter, Txt, Ctr - A, Top + Form1.vsps + Form1.HFACTOR, Len(Txt) * Form1.WFACTOR, Form1.HFACTOR, 1, Form1.FntSz, Form1.FG4, Form1.BG4, Form1.BDR4, Str(Form1.seq(RangeA)))
                ElseIf Left(Txt, 5).ToLower = "write" OrElse Left(Txt, 5).ToLower = "print" Then
                    WriteTxt(OutWriter, Txt, Ctr - A, Top + Form1.vsps + Form1.HFACTOR, Len(Txt) * Form1.WFACTOR, Form1.HFACTOR, 1, Form1.FntSz, Form1.FG4, Form1.BG4, Form1.BDR4, Str(Form1.seq(RangeA)))
                Else
                    WriteTxt(OutWriter, Txt, Ctr - A, Top + Form1.vsps + Form1.HFACTOR, Len(Txt) * Form1.WFACTOR, Form1.HFACTOR, 1, Form1.FntSz, Form1.FG5, Form1.BG5, Form1.BDR5, Str(Form1.seq(RangeA)))
                End If

                X1 = Ctr
                Y1 = Top
                X2 = X1
                Y2 = Y1 + 0.5 * Form1.vsps
                X3 = X2 + D
                Y3 = Y2 + 0.5 * Form1.HFACTOR
                X4 = X2 + MaxW + 0.5 * Form1.vsps
                Y4 = Y3
                X5 = X4
                ' Y5 = Top + 1.5*vsps + 2*HFACTOR, half a vertical spacing below the action's
                ' bottom at Top + vsps + 2*HFACTOR. Both paths meet at (Ctr, Y5), and the tail
                ' ends at Y10, another half spacing lower.
                Y5 = Y4 + 1.5 * Form1.HFACTOR + Form1.vsps
                X6 = X1
                Y6 = Y5
                X7 = X2
                Y7 = Y2 + Form1.HFACTOR
                X8 = X7
                Y8 = Y7 + 0.5 * Form1.vsps
                X9 = X8
                Y9 = Y8 + Form1.HFACTOR
                X10 = X9
                Y10 = Y9 + Form1.vsps

                WriteLine(OutWriter, X1, Y1, X2, Y2, 1, LineColor, DashStyle)
                WriteLine(OutWriter, X3, Y3, X4, Y4, 1, 2, 1)
                WriteLine(OutWriter, X4, Y4, X5, Y5, 1, 2, 1)
                WriteLine(OutWriter, X5, Y5, X6, Y6, 0, 2, 1)
                WriteLine(OutWriter, X7, Y7, X8, Y8, 0, 2, 1)
                WriteLine(OutWriter, X9, Y9, X6, Y6, 0, 3, 1)
                WriteLine(OutWriter, X6, Y6, X10, Y10, 1, LineColor, DashStyle)

                ' In this form the labels are swapped: "F" sits at the right corner by the bypass,
                ' and "T" sits below on the action path.
                WriteTxt(OutWriter, "F", Ctr + D, Top + 0.5 * Form1.vsps + 0.5 * Form1.HFACTOR - 8, 8, 8, 0, 6, &HFFFF0000, 0, 0, Str(Form1.seq(RangeA)))
                WriteTxt(OutWriter, "T", Ctr, Top + 0.5 * Form1.vsps + Form1.HFACTOR, 8, 8, 0, 6, &HFF00FF00, 0, 0, Str(Form1.seq(RangeA)))
            End If

        ElseIf MatchQx("<<<Select_Case_StmtQ>>>", Form1.NItem(RangeA), NL) Then
            ' A select block is drawn as a header box, the case sections plotted one depth down
            ' from RangeA+1 to RangeB-1, and a closing box for RangeB, all in colour group 9.
            Txt = PrintForm(Form1.NItem(RangeA), NL)
            BoxLeft = Ctr - 0.5 * Len(Txt) * Form1.WFACTOR
            WriteBlock(OutWriter, RangeA, RangeA, BoxLeft, Top + 0.5 * Form1.vsps, Len(Txt) * Form1.WFACTOR, Form1.HFACTOR, 3, Form1.FntSz, Form1.FG9, Form1.BG9, Form1.BDR9, False)

            ' The sections' foot state comes back in Last_UnitFootConnect, which this branch does
            ' not pass on, so FootConnect stays True.
            PlotFlowChart(OutWriter, DPTH + 1, Ctr, Top + 0.5 * Form1.vsps + Form1.HFACTOR, RangeA + 1, RangeB - 1, LineColor, DashStyle, Last_UnitFootConnect)

            A = 0.5 * Form1.WL_GROUP(RangeA + 1)
            B = A
            C = Form1.HT_GROUP(RangeA + 1)
            '
            Extract(RangeB, NL)

            Txt = PrintForm(Form1.NItem(RangeB), NL)
            BoxLeft = Ctr - 0.5 * Len(Txt) * Form1.WFACTOR
            ' The closing box sits C + 3*vsps + 2*HFACTOR below Top. The Case branch below starts
            ' its sections HFACTOR + 1.5*vsps lower than the Top it receives, and ends its
            ' converging lines one vsps under them.
            BoxTop = Top + C + 3 * Form1.vsps + 2 * Form1.HFACTOR
            WriteBlock(OutWriter, RangeB, RangeB, BoxLeft, BoxTop, Len(Txt) * Form1.WFACTOR, Form1.HFACTOR, 3, Form1.FntSz, Form1.FG9, Form1.BG9, Form1.BDR9, False)

            X1 = Ctr
            Y1 = Top
            X2 = X1
            Y2 = Y1 + 0.5 * Form1.vsps
            X3 = X2
            ' Y3 = Top + C + 3*vsps + 3*HFACTOR, which is the closing box's bottom, where the tail
            ' starts.
            Y3 = Y2 + C + 2.5 * Form1.vsps + 3 * Form1.HFACTOR
            X4 = X3
            Y4 = Y3 + 0.5 * Form1.vsps

            WriteLine(OutWriter, X1, Y1, X2, Y2, 0, LineColor, DashStyle)
            WriteLine(OutWriter, X3, Y3, X4, Y4, 1, LineColor, DashStyle)

        ElseIf MatchQx("<<<Case_StmtQ>>>", Form1.NItem(RangeA), NL) Then

            ' The cases are drawn as side-by-side columns. Top moves down past the row of case
            ' label boxes, which are drawn above it at Top - 0.5*vsps - HFACTOR.
            Top = Top + Form1.HFACTOR + 1.5 * Form1.vsps
            ' A is half of WL_SECTION at the first case, so the row starts at Ctr - A. C is the
            ' section height that each column is centred against.
            A = 0.5 * Form1.WL_SECTION(RangeA)
            B = A
            C = Form1.HT_SECTION(RangeA)

            CaseLeft = Ctr - A
            Lp = RangeA
            ' Each pass handles one case, from Lp to its StopMark_Section, and then jumps past it.
            ' The loop ends once Lp reaches RangeB.
            Do While Lp < RangeB
                SecEnd = Form1.StopMark_Section(Lp)
                CaseWL = Form1.WL_GROUP(Lp + 1)
                CaseWR = Form1.WR_GROUP(Lp + 1)
                CaseHt = Form1.HT_GROUP(Lp + 1)
                ' Shorter cases are centred in the row: C 300 and CaseHt 100 give CaseTop = Top +
                ' 100.
                CaseTop = Top + 0.5 * (C - CaseHt)

                ' CaseNL is re-created on each pass and holds the tokens of that case's label
                ' item.
                Dim CaseNL(10000) As String
                Extract(Lp, CaseNL)
                CaseTxt = PrintForm(Form1.NItem(Lp), CaseNL)
                RemoveTrailingBlank(CaseTxt)
                'Adjust for MATLAB case

                If Form1.ILANG = 6 AndAlso Microsoft.VisualBasic.Right(CaseTxt, 1) = "{" Then
                    ' Under code 6, a trailing '{' is cut from the label after trailing blanks are
                    ' removed.
                    CaseTxt = Microsoft.VisualBasic.Left(CaseTxt, Len(CaseTxt) - 1)
                End If

                ' A column is at least as wide as its label on each side: an 8-character label at
                ' WFACTOR 7 needs 28 on each side of the column centre.
                CaseWL = maxi(CaseWL, 0.5 * Len(CaseTxt) * Form1.WFACTOR)
                CaseWR = maxi(CaseWR, 0.5 * Len(CaseTxt) * Form1.WFACTOR)

                ' The case body is centred on the column centre CaseLeft + CaseWL, and GG1 reports
                ' whether it flows on below.
                PlotFlowChart(OutWriter, DPTH + 1, CaseLeft + CaseWL, CaseTop, Lp + 1, SecEnd, LineColor, DashStyle, GG1)

                ' Columns shorter than the row get a line from the row top down to their body. If
                ' they flow on, they also get a line from their bottom down to the row bottom Top
                ' + C.
                If C > CaseHt Then
                    X1 = CaseLeft + CaseWL
                    Y1 = Top
                    X2 = X1
                    Y2 = CaseTop
                    WriteLine(OutWriter, X1, Y1, X2, Y2, 0, LineColor, DashStyle)
                    If GG1 Then
                        X3 = X2
                        Y3 = CaseTop + CaseHt
                        X4 = X3
                        Y4 = Y1 + C
                        WriteLine(OutWriter, X3, Y3, X4, Y4, 0, LineColor, DashStyle)
                    End If
                End If

                ' CaseShift moves the label so its centre lies on the column centre. With CaseWL
                ' 60 and a 56-wide label, the shift is 60 - 28 = 32, and the label spans CaseLeft
                ' + 32 to CaseLeft + 88.
                If 0.5 * Len(CaseTxt) * Form1.WFACTOR = CaseWL Then
                    CaseShift = 0
                Else
                    CaseShift = CaseWL - 0.5 * Len(CaseTxt) * Form1.WFACTOR
                End If

                ' The label box is shape 1 in colour group 10, one HFACTOR high, ending half a
                ' vertical spacing above the row top.
                WriteBlock(OutWriter, Lp, Lp, CaseLeft + CaseShift, Top - 0.5 * Form1.vsps - Form1.HFACTOR, Len(CaseTxt) * Form1.WFACTOR, Form1.HFACTOR, 1, Form1.FntSz, Form1.FG10, Form1.BG10, Form1.BDR10, False)
                '
                X1 = Ctr
                ' Lines fan out from the header's centre at Ctr to the top of each label box, one
                ' vertical spacing down.
                Y1 = Top - 1.5 * Form1.vsps - Form1.HFACTOR
                X2 = CaseLeft + CaseWL
                Y2 = Y1 + Form1.vsps
                WriteLine(OutWriter, X1, Y1, X2, Y2, 1, LineColor, DashStyle)
                'Case variables
                X3 = X2
                Y3 = Y2 + Form1.HFACTOR
                X4 = X3
                Y4 = Y3 + 0.5 * Form1.vsps
                ' An arrowed line joins the label box's bottom to the row top at Top.
                WriteLine(OutWriter, X3, Y3, X4, Y4, 1, LineColor, DashStyle)
                'vertical line
                If GG1 Then
                    ' Only columns that flow on get the line converging from their bottom, Top +
                    ' C, back to Ctr one vertical spacing lower.
                    X5 = X4
                    Y5 = Y4 + C
                    X6 = Ctr
                    Y6 = Y5 + Form1.vsps
                    WriteLine(OutWriter, X5, Y5, X6, Y6, 0, LineColor, DashStyle)
                End If

                ' The next column starts after this one's full width, CaseWL + CaseWR, plus half a
                ' horizontal spacing.
                CaseLeft = CaseLeft + CaseWL + CaseWR + 0.5 * Form1.hsps
                Lp = SecEnd + 1
            Loop

        ElseIf CYCLE_OUT Then

            ' Items that set CYCLE_OUT get one box in colour group 11 with head and tail lines,
            ' and flow continues below.
            PieceOut(OutWriter, RangeA, RangeB, Ctr, Top, 1, Form1.FG11, Form1.BG11, Form1.BDR11, True, True, LineColor, DashStyle, False)
            FootConnect = True

        ElseIf EXIT_OUT Then

            ' EXIT_OUT items get the same box but no tail, and report that nothing continues
            ' below.
            PieceOut(OutWriter, RangeA, RangeB, Ctr, Top, 1, Form1.FG11, Form1.BG11, Form1.BDR11, True, False, LineColor, DashStyle, False)
            FootConnect = False

        ElseIf MatchQx("<<<Structure_StmtQ>>>", Form1.NItem(RangeA), NL) Then

            ' Structure, interface and derived-type items share colour group 2, with head and tail
            ' lines.
            PieceOut(OutWriter, RangeA, RangeB, Ctr, Top, 1, Form1.FG2, Form1.BG2, Form1.BDR2, True, True, LineColor, DashStyle, False)

        ElseIf MatchQx("<<<Interface_DefQ>>>", Form1.NItem(RangeA), NL) Then

            PieceOut(OutWriter, RangeA, RangeB, Ctr, Top, 1, Form1.FG2, Form1.BG2, Form1.BDR2, True, True, LineColor, DashStyle, False)

        ElseIf MatchQx("<<<derived_type_def>>>", Form1.NItem(RangeA), NL) Then

            PieceOut(OutWriter, RangeA, RangeB, Ctr, Top, 1, Form1.FG2, Form1.BG2, Form1.BDR2, True, True, LineColor, DashStyle, False)

        ElseIf MatchQx("<<<where_blk_hdr>>>", Form1.NItem(RangeA), NL) Then

            ' Where-block headers are drawn as one box in colour group 5 with both lines.
            PieceOut(OutWriter, RangeA, RangeB, Ctr, Top, 1, Form1.FG5, Form1.BG5, Form1.BDR5, True, True, LineColor, DashStyle, False)

        ElseIf MatchQx("<<<Class_StmtQ>>>", Form1.NItem(RangeA), NL) Then

            ' Class and namespace items keep their braces in the box text (KeepBrace True) and use
            ' colour group 7.
            PieceOut(OutWriter, RangeA, RangeB, Ctr, Top, 1, Form1.FG7, Form1.BG7, Form1.BDR7, True, True, LineColor, DashStyle, True)

        ElseIf MatchQx("<<<NameSpace_StmtQ>>>", Form1.NItem(RangeA), NL) Then

            PieceOut(OutWriter, RangeA, RangeB, Ctr, Top, 1, Form1.FG7, Form1.BG7, Form1.BDR7, True, True, LineColor, DashStyle, True)

        ElseIf MatchQx("<<<Input_StmtQ>>>", Form1.NItem(RangeA), NL) Then

            ' NL is reloaded with the previous item, RangeA - 1. The head line is left out when
            ' that item is a goto, stop or return.
            Extract(RangeA - 1, NL)

            If MatchQx("<<<goto_StmtQ>>>", Form1.NItem(RangeA - 1), NL) OrElse MatchQx("<<<stop_StmtQ>>>", Form1.NItem(RangeA - 1), NL) OrElse MatchQx("<<<return_StmtQ>>>", Form1.NItem(RangeA - 1), NL) Then
                MK = False
            Else
                MK = True
            End If

            ' Input items use colour group 4 and always get a tail.
            PieceOut(OutWriter, RangeA, RangeB, Ctr, Top, 1, Form1.FG4, Form1.BG4, Form1.BDR4, MK, True, LineColor, DashStyle, False)

        ElseIf MatchQx("<<<Output_StmtQ>>>", Form1.NItem(RangeA), NL) Then

            ' Output items apply the same look-back rule for the head line as input items.
            Extract(RangeA - 1, NL)
            '
            If MatchQx("<<<goto_StmtQ>>>", Form1.NItem(RangeA - 1), NL) OrElse MatchQx("<<<stop_StmtQ>>>", Form1.NItem(RangeA - 1), NL) OrElse MatchQx("<<<return_StmtQ>>>", Form1.NItem(RangeA - 1), NL) Then
                MK = False
            Else
                MK = True
            End If

            PieceOut(OutWriter, RangeA, RangeB, Ctr, Top, 1, Form1.FG4, Form1.BG4, Form1.BDR4, MK, True, LineColor, DashStyle, False)

        ElseIf MatchQx("<<<MiscIO>>>", Form1.NItem(RangeA), NL) Then

            ' Miscellaneous I/O items use the same look-back rule and colour group 4.
            Extract(RangeA - 1, NL)

            If MatchQx("<<<goto_StmtQ>>>", Form1.NItem(RangeA - 1), NL) OrElse MatchQx("<<<stop_StmtQ>>>", Form1.NItem(RangeA - 1), NL) OrElse MatchQx("<<<return_StmtQ>>>", Form1.NItem(RangeA - 1), NL) Then
                MK = False
            Else
                MK = True
            End If

            PieceOut(OutWriter, RangeA, RangeB, Ctr, Top, 1, Form1.FG4, Form1.BG4, Form1.BDR4, MK, True, LineColor, DashStyle, False)

        ElseIf (RangeB = RangeA) AndAlso Txt <> "" Then
            ' A one-item title is drawn as shape 6 at Top itself, not half a spacing lower. Txt
            ' was set only by the title test at entry.
            A = Form1.WL_BLOCK(RangeA)
            B = Form1.WR_BLOCK(RangeA)
            C = Form1.HT_BLOCK(RangeA)
            '
            WriteBlock(OutWriter, RangeA, RangeB, Ctr - A, Top, A + B, Form1.HFACTOR, 6, Form1.FntSz, Form1.FG1, Form1.BG1, Form1.BDR1, False)
            ' The arrowed line runs half a vertical spacing down from the title box's bottom.
            WriteLine(OutWriter, Ctr, Top + Form1.HFACTOR, Ctr, Top + Form1.HFACTOR + 0.5 * Form1.vsps, 1, LineColor, DashStyle)

        ElseIf RangeA = RangeB AndAlso (MatchQx("<<<end_program_StmtQ>>>", Form1.NItem(RangeA), NL) OrElse MatchQx("<<<end_module_StmtQ>>>", Form1.NItem(RangeA), NL) OrElse MatchQx("<<<end_subroutine_StmtQ>>>", Form1.NItem(RangeA), NL) OrElse MatchQx("<<<end_function_StmtQ>>>", Form1.NItem(RangeA), NL)) Then

            ' Closing items of a program, module, subroutine or function are drawn as shape 6 with
            ' a head line and no tail. FootConnect still stays True.
            A = Form1.WL_BLOCK(RangeA)
            B = Form1.WR_BLOCK(RangeA)
            C = Form1.HT_BLOCK(RangeA)
            WriteBlock(OutWriter, RangeA, RangeB, Ctr - A, Top + 0.5 * Form1.vsps, A + B, Form1.HFACTOR, 6, Form1.FntSz, Form1.FG1, Form1.BG1, Form1.BDR1, False)
            WriteLine(OutWriter, Ctr, Top, Ctr, Top + 0.5 * Form1.vsps, 0, LineColor, DashStyle)

        ElseIf MatchQx("<<<ExeQ>>>", Form1.NItem(RangeA), NL) Then
            '          GET LAST ITEM '
            Extract(RangeA - 1, NL)
            ' The head line is drawn only if the previous item is not a goto, stop or return.
            If MatchQx("<<<goto_StmtQ>>>", Form1.NItem(RangeA - 1), NL) OrElse MatchQx("<<<stop_StmtQ>>>", Form1.NItem(RangeA - 1), NL) OrElse MatchQx("<<<return_StmtQ>>>", Form1.NItem(RangeA - 1), NL) Then
                MK = False
            Else
                MK = True
            End If
            '
            Extract(RangeB, NL)
            ' There is no tail if the item at RangeB is a goto or return; a trailing stop still
            ' gets one.
            If MatchQx("<<<goto_StmtQ>>>", Form1.NItem(RangeB), NL) OrElse MatchQx("<<<return_StmtQ>>>", Form1.NItem(RangeB), NL) Then
                KK = False
            Else
                KK = True
            End If

            ' Plain executable statements use colour group 5.
            PieceOut(OutWriter, RangeA, RangeB, Ctr, Top, 1, Form1.FG5, Form1.BG5, Form1.BDR5, MK, KK, LineColor, DashStyle, False)

            ' A trailing goto or return clears FootConnect, as no tail is drawn.
            If Not KK Then
                FootConnect = False
            End If

        ElseIf Form1.ILANG = 7 AndAlso MatchQx("<<<Conditional>>>", Form1.NItem(RangeA), NL) Then
            ' Under code 7, a conditional expression is split into three token lists. The first is
            ' drawn in a decision box, and the other two in boxes side by side below it, labelled
            ' T and F, which rejoin under them.
            Dim NL1(5000) As String
            Dim NL2(5000) As String
            Dim NL3(5000) As String
            Call Parse_Conditional(Form1.NItem(RangeA), NL, NA, NL1, NB, NL2, NC, NL3)
            TxtA = PrintForm(NA, NL1)
            TxtB = PrintForm(NB, NL2)
            TxtC = PrintForm(NC, NL3)

            ' Widths are Len * WFACTOR, as everywhere else in this method.
            WdA = Len(TxtA) * Form1.WFACTOR
            WdB = Len(TxtB) * Form1.WFACTOR
            WdC = Len(TxtC) * Form1.WFACTOR

            'If one is bigger than other
            If Len(TxtA) > Len(TxtB) + Len(TxtC) Then

                ' When the first text is longer than the other two together, the row width TotW
                ' follows it: WdA + 0.5*hsps.
                TotW = Len(TxtA) * Form1.WFACTOR + 0.5 * Form1.hsps

                WriteTxt(OutWriter, TxtA, Ctr - 0.5 * TotW, Top + 0.5 * Form1.vsps, WdA, Form1.HFACTOR, 2, Form1.FntSz, Form1.FG8, Form1.BG8, Form1.BDR8, Str(Form1.seq(RangeA)))

                ' ----------------------------
                Pad = (TotW - (Len(TxtB) + Len(TxtC)) * Form1.WFACTOR - Form1.hsps) / 2

                ' Pad insets the two lower boxes from the row's left end. With WFACTOR 7, hsps 20
                ' and lengths 30, 10 and 8, TotW = 220 and Pad = (220 - 126 - 20)/2 = 37, so the
                ' first box starts at Ctr - 110 + 37 = Ctr - 73.
                A = Ctr - 0.5 * TotW + Pad

                ' Input or output alternatives take colour group 4, and all others group 5.
                If MatchQx("<<<Input_StmtQ>>>", NB, NL2) OrElse MatchQx("<<<Output_StmtQ>>>", NB, NL2) Then
                    WriteTxt(OutWriter, TxtB, A, Top + Form1.HFACTOR + Form1.vsps, WdB, Form1.HFACTOR, 1, Form1.FntSz, Form1.FG4, Form1.BG4, Form1.BDR4, Str(Form1.seq(RangeA)))
                Else
                    WriteTxt(OutWriter, TxtB, A, Top + Form1.HFACTOR + Form1.vsps, WdB, Form1.HFACTOR, 1, Form1.FntSz, Form1.FG5, Form1.BG5, Form1.BDR5, Str(Form1.seq(RangeA)))
                End If

                ' The second box follows the first after half a horizontal spacing.
                A = A + WdB + 0.5 * Form1.hsps
                '
                If MatchQx("<<<Input_StmtQ>>>", NC, NL3) OrElse MatchQx("<<<Output_StmtQ>>>", NC, NL3) Then
                    WriteTxt(OutWriter, TxtC, A, Top + Form1.HFACTOR + Form1.vsps, WdC, Form1.HFACTOR, 1, Form1.FntSz, Form1.FG4, Form1.BG4, Form1.BDR4, Str(Form1.seq(RangeA)))
                Else
                    WriteTxt(OutWriter, TxtC, A, Top + Form1.HFACTOR + Form1.vsps, WdC, Form1.HFACTOR, 1, Form1.FntSz, Form1.FG5, Form1.BG5, Form1.BDR5, Str(Form1.seq(RangeA)))
                End If

                X1 = Ctr
                Y1 = Top
                X2 = X1
                Y2 = Y1 + 0.5 * Form1.vsps
                X3 = X2
                Y3 = Y2 + Form1.HFACTOR
                ' X4 and X5 are the centres of the two lower boxes, and Y4 is their top, half a
                ' vertical spacing under the decision box. Diagonal lines run from the decision
                ' box's bottom centre to each box, and from each box's bottom back to (Ctr, Y8)
                ' before the tail.
                X4 = Ctr - 0.5 * TotW + Pad + 0.5 * WdB
                Y4 = Y3 + 0.5 * Form1.vsps
                X5 = X4 + 0.5 * WdB + 0.5 * Form1.hsps + 0.5 * WdC
                Y5 = Y3 + 0.5 * Form1.vsps
                X6 = X4
                Y6 = Y4 + Form1.HFACTOR
                X7 = X5
                Y7 = Y5 + Form1.HFACTOR
                X8 = X3
                Y8 = Y7 + 0.5 * Form1.vsps
                X9 = X8
                Y9 = Y8 + 0.5 * Form1.vsps

                WriteLine(OutWriter, X1, Y1, X2, Y2, 1, LineColor, DashStyle)
                WriteLine(OutWriter, X3, Y3, X4, Y4, 1, LineColor, DashStyle)
                WriteLine(OutWriter, X3, Y3, X5, Y5, 1, LineColor, DashStyle)
                WriteLine(OutWriter, X6, Y6, X8, Y8, 1, LineColor, DashStyle)
                WriteLine(OutWriter, X7, Y7, X8, Y8, 1, LineColor, DashStyle)
                WriteLine(OutWriter, X8, Y8, X9, Y9, 1, LineColor, DashStyle)

                ' Each label sits 4 units left of and 16 above its box's top centre.
                WriteTxt(OutWriter, "T", X4 - 4, Y4 - 16, 8, 8, 0, 6, &HFF00FF00, 0, 0, Str(Form1.seq(RangeA)))
                WriteTxt(OutWriter, "F", X5 - 4, Y5 - 16, 8, 8, 0, 6, &HFFFF0000, 0, 0, Str(Form1.seq(RangeA)))

            Else

                ' Otherwise the two lower boxes set the row width: (lenB + lenC)*WFACTOR + hsps.
                ' For example, 10 and 8 characters at WFACTOR 7 with hsps 20 give 146, so the
                ' first box starts at Ctr - 73.
                A = 0.5 * WdA
                B = A
                WriteTxt(OutWriter, TxtA, Ctr - A, Top + 0.5 * Form1.vsps, WdA, Form1.HFACTOR, 2, Form1.FntSz, Form1.FG8, Form1.BG8, Form1.BDR8, Str(Form1.seq(RangeA)))

                TotW = (Len(TxtB) + Len(TxtC)) * Form1.WFACTOR + Form1.hsps

                If MatchQx("<<<Input_StmtQ>>>", NB, NL2) OrElse MatchQx("<<<Output_StmtQ>>>", NB, NL2) Then
                    WriteTxt(OutWriter, TxtB, Ctr - 0.5 * TotW, Top + Form1.HFACTOR + Form1.vsps, Len(TxtB) * Form1.WFACTOR, Form1.HFACTOR, 1, Form1.FntSz, Form1.FG4, Form1.BG4, Form1.BDR4, Str(Form1.seq(RangeA)))
                Else
                    WriteTxt(OutWriter, TxtB, Ctr - 0.5 * TotW, Top + Form1.HFACTOR + Form1.vsps, Len(TxtB) * Form1.WFACTOR, Form1.HFACTOR, 1, Form1.FntSz, Form1.FG5, Form1.BG5, Form1.BDR5, Str(Form1.seq(RangeA)))
                End If

                '
                If MatchQx("<<<Input_StmtQ>>>", NC, NL3) OrElse MatchQx("<<<Output_StmtQ>>>", NC, NL3) Then
                    ' The second box starts after the first plus half a horizontal spacing.
                    WriteTxt(OutWriter, TxtC, Ctr - 0.5 * TotW + WdB + 0.5 * Form1.hsps, Top + Form1.HFACTOR + Form1.vsps, Len(TxtC) * Form1.WFACTOR, Form1.HFACTOR, 1, Form1.FntSz, Form1.FG4, Form1.BG4, Form1.BDR4, Str(Form1.seq(RangeA)))
                Else
                    WriteTxt(OutWriter, TxtC, Ctr - 0.5 * TotW + WdB + 0.5 * Form1.hsps, Top + Form1.HFACTOR + Form1.vsps, Len(TxtC) * Form1.WFACTOR, Form1.HFACTOR, 1, Form1.FntSz, Form1.FG5, Form1.BG5, Form1.BDR5, Str(Form1.seq(RangeA)))
                End If

                X1 = Ctr
                Y1 = Top
                X2 = X1
                Y2 = Y1 + 0.5 * Form1.vsps
                X3 = X2
                Y3 = Y2 + Form1.HFACTOR
                ' Same connector geometry as in the branch above, without Pad.
                X4 = Ctr - 0.5 * TotW + 0.5 * WdB
                Y4 = Y3 + 0.5 * Form1.vsps
                X5 = X4 + 0.5 * WdB + 0.5 * Form1.hsps + 0.5 * WdC
                Y5 = Y3 + 0.5 * Form1.vsps
                X6 = X4
                Y6 = Y4 + Form1.HFACTOR
                X7 = X5
                Y7 = Y5 + Form1.HFACTOR
                X8 = X3
                Y8 = Y7 + 0.5 * Form1.vsps
                X9 = X8
                Y9 = Y8 + 0.5 * Form1.vsps

                WriteLine(OutWriter, X1, Y1, X2, Y2, 1, LineColor, DashStyle)
                WriteLine(OutWriter, X3, Y3, X4, Y4, 1, LineColor, DashStyle)
                WriteLine(OutWriter, X3, Y3, X5, Y5, 1, LineColor, DashStyle)
                WriteLine(OutWriter, X6, Y6, X8, Y8, 1, LineColor, DashStyle)
                WriteLine(OutWriter, X7, Y7, X8, Y8, 1, LineColor, DashStyle)
                WriteLine(OutWriter, X8, Y8, X9, Y9, 1, LineColor, DashStyle)

                WriteTxt(OutWriter, "T", X4 - 4, Y4 - 16, 8, 8, 0, 6, &HFF00FF00, 0, 0, Str(Form1.seq(RangeA)))
                WriteTxt(OutWriter, "F", X5 - 4, Y5 - 16, 8, 8, 0, 6, &HFFFF0000, 0, 0, Str(Form1.seq(RangeA)))

            End If

        ElseIf MatchQx("<<<CommentQ>>>", Form1.NItem(RangeA), NL) Then

            ' The first item has no predecessor to look at, so it gets no head line.
            If RangeA >= 2 Then
                Extract(RangeA - 1, NL)
                If MatchQx("<<<goto_StmtQ>>>", Form1.NItem(RangeA - 1), NL) OrElse MatchQx("<<<stop_StmtQ>>>", Form1.NItem(RangeA - 1), NL) OrElse MatchQx("<<<return_StmtQ>>>", Form1.NItem(RangeA - 1), NL) Then
                    MK = False
                Else
                    MK = True
                End If
            Else
                MK = False
            End If

            PieceOut(OutWriter, RangeA, RangeB, Ctr, Top, 1, Form1.FG3, Form1.BG3, Form1.BDR3, MK, True, LineColor, DashStyle, False)

        ElseIf MatchQx("<<<MetaCommandQ>>>", Form1.NItem(RangeA), NL) Then

            ' Meta commands use FG3 and BG3 with border colour BDR5, and get both lines.
            PieceOut(OutWriter, RangeA, RangeB, Ctr, Top, 1, Form1.FG3, Form1.BG3, Form1.BDR5, True, True, LineColor, DashStyle, False)

        ElseIf MatchQx("<<<struct_Decl>>>", Form1.NItem(RangeA), NL) Then
            ' MK is not assigned on the way to this branch, so it is still False and no head line
            ' is drawn.
            PieceOut(OutWriter, RangeA, RangeB, Ctr, Top, 1, Form1.FG3, Form1.BG3, Form1.BDR3, MK, True, LineColor, DashStyle, False)

        ElseIf MatchQx("<<<Block_Data_StmtQ>>>", Form1.NItem(RangeA), NL) Then
            ' Block data items get neither a head nor a tail line.
            MK = False
            PieceOut(OutWriter, RangeA, RangeB, Ctr, Top, 1, Form1.FG3, Form1.BG3, Form1.BDR3, MK, False, LineColor, DashStyle, False)

        ElseIf MatchQx("<<<Include_Stmt>>>", Form1.NItem(RangeA), NL) Then

            ' Include and NCL items always get both lines, in colour group 5.
            MK = True
            PieceOut(OutWriter, RangeA, RangeB, Ctr, Top, 1, Form1.FG5, Form1.BG5, Form1.BDR5, MK, True, LineColor, DashStyle, False)

        ElseIf MatchQx("<<<NCL>>>", Form1.NItem(RangeA), NL) Then

            MK = True
            PieceOut(OutWriter, RangeA, RangeB, Ctr, Top, 1, Form1.FG5, Form1.BG5, Form1.BDR5, MK, True, LineColor, DashStyle, False)

        ElseIf MatchQx("<<<HeaderQ>>>", Form1.NItem(RangeA), NL) Then

            PieceOut(OutWriter, RangeA, RangeB, Ctr, Top, 1, Form1.FG2, Form1.BG2, Form1.BDR2, True, True, LineColor, DashStyle, False)

            '====================
        ElseIf (Form1.ILANG = 4) AndAlso (RangeB = RangeA) AndAlso MatchQx("<<<return_StmtQ>>>", Form1.NItem(RangeA), NL) Then

            ' Under code 4, a lone return is drawn like the closing items above: shape 6 with a
            ' head line only.
            A = Form1.WL_BLOCK(RangeA)
            B = Form1.WR_BLOCK(RangeA)
            C = Form1.HT_BLOCK(RangeA)

            WriteBlock(OutWriter, RangeA, RangeB, Ctr - A, Top + 0.5 * Form1.vsps, A + B, Form1.HFACTOR, 6, Form1.FntSz, Form1.FG1, Form1.BG1, Form1.BDR1, False)
            WriteLine(OutWriter, Ctr, Top, Ctr, Top + 0.5 * Form1.vsps, 0, LineColor, DashStyle)
        End If
    End Sub
    ''' <summary>
    ''' Writes one box record for items ISTART..IEND: shape id, left, top, width, height, text, font
    ''' size, three colours and the seq range, joined by the delimiter. PrintFormIndex picks the
    ''' text: 1 shows the seq range for a multi-item box and the item text for a single one, 2 shows
    ''' the text of every item, and any other value leaves the text field empty.
    ''' </summary>
    Public Sub WriteBlock(ByVal OutWriter As System.IO.StreamWriter, ByVal ISTART As Integer, ByVal IEND As Integer, ByVal Lf As Single, ByVal Tp As Single, ByVal Wd As Single, ByVal Ht As Single, ByVal ShapeID As Integer, ByVal Sz As Integer, ByVal FGColor As Integer, ByVal BGColor As Integer, ByVal BDRColor As Integer, ByVal KeepBrace As Boolean)
        Dim t1 As String
        Dim t2 As String
        Dim txt As String
        Dim delim As String
        Dim ratr As String
        Dim It As Integer
        Dim txt1 As String
        Dim LineTxt As String

        '
        Dim NL(1000) As String
        '
        t1 = Str(Form1.seq(ISTART))
        ' Str puts a leading blank before non-negative numbers, and this line drops it: Str(42) is
        ' " 42", leaving "42".
        t1 = Right(t1, Len(t1) - 1)
        t2 = Str(Form1.seq(IEND))
        t2 = Microsoft.VisualBasic.Right(t2, Len(t2) - 1)
        '
        ratr = t1 + "-" + t2
        '
        If ISTART = IEND Then ratr = t1
        ' ratr is "first-last", such as "12-15", or just "12" for one item. It is always the last
        ' field, and AddGotoLine reads it back to map lines to boxes.
        If Form1.PrintFormIndex = 1 Then
            If ISTART < IEND Then
                txt = ratr
            Else
                Call Extract(ISTART, NL)
                txt = PrintForm(Form1.NItem(ISTART), NL)
            End If
        ElseIf Form1.PrintFormIndex = 2 Then
            '
            txt = ""
            '
            ' ONE LINE CASE
            If ISTART = IEND Then
                Call Extract(ISTART, NL)
                txt = PrintForm(Form1.NItem(ISTART), NL)
                ' Chr(178) characters in the printed text become blanks. RepStrgAll writes its
                ' result into its fourth argument, hence the shuffling between txt and txt1.
                RepStrgAll(txt, Chr(178), " ", txt1)
                txt = txt1
                If Form1.ILANG = 6 OrElse Form1.ILANG = 7 Then
                    ' With KeepBrace False under codes 6 and 7, at most one brace goes at each
                    ' end. For example, "} else {" loses the trailing '{' to give "} else ", then
                    ' the leading "} " to give "else ".
                    If KeepBrace = False Then
                        If Microsoft.VisualBasic.Right(txt, 1) = "{" Then
                            txt = Microsoft.VisualBasic.Left(txt, Len(txt) - 1)
                        ElseIf Microsoft.VisualBasic.Right(txt, 2) = "{ " Then
                            txt = Microsoft.VisualBasic.Left(txt, Len(txt) - 2)
                        End If

                        If Microsoft.VisualBasic.Left(txt, 1) = "}" Then
                            txt = Microsoft.VisualBasic.Right(txt, Len(txt) - 1)
                        ElseIf Microsoft.VisualBasic.Left(txt, 2) = "} " Then
                            txt = Microsoft.VisualBasic.Right(txt, Len(txt) - 2)
                        End If
                    End If
                End If

                '===================================================
                If Form1.ILANG = 6 Then
                    ' Under code 6, lines starting with '#' get the two reversed spellings shown
                    ' turned back into if and switch.
                    If Microsoft.VisualBasic.Left(txt, 1) = "#" Then
                        txt1 = txt
                        RepStrgAll(txt1, "fi", "if", txt)
                        txt1 = txt
                        RepStrgAll(txt1, "hctiws", "switch", txt)
                    End If
                End If
                If Form1.ILANG = 7 Then
                    If Microsoft.VisualBasic.Left(txt, 1) = "#" Then
                        ' Under code 7, '#' lines map Chr(176), Chr(177), $ and % back to {, }, (
                        ' and ).
                        RepStrgAll(txt, Chr(176), "{", txt1)
                        txt = txt1
                        RepStrgAll(txt, Chr(177), "}", txt1)
                        txt = txt1
                        RepStrgAll(txt, "$", "(", txt1)
                        txt = txt1
                        RepStrgAll(txt, "%", ")", txt1)
                        txt = txt1
                    End If
                End If
                '
                If Form1.ILANG = 7 Then
                    If Microsoft.VisualBasic.Left(txt, 2) = "/*" OrElse Microsoft.VisualBasic.Left(txt, 2) = "//" Then
                        txt1 = txt
                        RepStrgAll(txt1, Chr(176), "{", txt)
                        txt1 = txt
                        RepStrgAll(txt1, Chr(177), "}", txt)
                        txt1 = txt
                        RepStrgAll(txt1, "$", "(", txt)
                        txt1 = txt
                        RepStrgAll(txt1, "%", ")", txt)
                        txt1 = txt
                        RepStrgAll(txt1, Chr(180), "+", txt)
                        txt1 = txt
                        RepStrgAll(txt1, Chr(181), "-", txt)
                        txt1 = txt
                        RepStrgAll(txt1, Chr(182), "*", txt)
                        txt1 = txt
                        RepStrgAll(txt1, Chr(183), "/", txt)
                        txt1 = txt
                        RepStrgAll(txt1, Chr(184), Chr(34), txt)
                        txt1 = txt
                        RepStrgAll(txt1, "hctiws", "switch", txt)
                        txt1 = txt
                        RepStrgAll(txt1, "elihw", "while", txt)
                        txt1 = txt
                        RepStrgAll(txt1, "tcurts", "struct", txt)
                        txt1 = txt
                        RepStrgAll(txt1, "noinu", "union", txt)
                        txt1 = txt
                        RepStrgAll(txt1, "ssalc", "class", txt)
                        txt1 = txt
                        RepStrgAll(txt1, "ecapseman", "namespace", txt)
                        txt1 = txt
                        RepStrgAll(txt1, "rof", "for", txt)
                        txt1 = txt
                        RepStrgAll(txt1, "esle", "else", txt)
                        txt1 = txt
                        RepStrgAll(txt1, "yrt", "try", txt)
                        txt1 = txt
                        RepStrgAll(txt1, "fi", "if", txt)
                        txt1 = txt
                        RepStrgAll(txt1, "od", "do", txt)
                    End If
                End If

                If Form1.ILANG = 7 Then
                    txt1 = txt
                    ' Quoted pieces are restored last by C_STRING_treatment_rev, which also
                    ' lowercases the whole line, so code 7 box text always comes out lower case.
                    txt = C_STRING_treatment_rev(txt1)
                End If

            Else
                ' Multi-item boxes apply the same clean-up to every item. Each item but the last
                ' is followed by the separator "$%^&^%$", so n items yield n - 1 separators.
                For It = ISTART To IEND - 1
                    Extract(It, NL)
                    LineTxt = PrintForm(Form1.NItem(It), NL)
                    RepStrgAll(LineTxt, Chr(178), " ", txt1)
                    LineTxt = txt1
                    If Form1.ILANG = 6 OrElse Form1.ILANG = 7 Then
                        If KeepBrace = False Then
                            If Microsoft.VisualBasic.Right(LineTxt, 1) = "{" Then
                                LineTxt = Microsoft.VisualBasic.Left(LineTxt, Len(LineTxt) - 1)
                            ElseIf Microsoft.VisualBasic.Right(LineTxt, 2) = "{ " Then
                                LineTxt = Microsoft.VisualBasic.Left(LineTxt, Len(LineTxt) - 2)
                            End If

                            If Microsoft.VisualBasic.Left(LineTxt, 1) = "}" Then
                                LineTxt = Microsoft.VisualBasic.Right(LineTxt, Len(LineTxt) - 1)
                            ElseIf Microsoft.VisualBasic.Left(LineTxt, 2) = "} " Then
                                LineTxt = Microsoft.VisualBasic.Right(LineTxt, Len(LineTxt) - 2)
                            End If

                        End If
                    End If

                    If Form1.ILANG = 6 Then
                        If Microsoft.VisualBasic.Left(LineTxt, 1) = "#" Then
                            txt1 = LineTxt
                            RepStrgAll(txt1, "fi", "if", LineTxt)
                            txt1 = LineTxt
                            RepStrgAll(txt1, "hctiws", "switch", LineTxt)
                        End If
                    End If

                    If Form1.ILANG = 7 Then
                        If Microsoft.VisualBasic.Left(LineTxt, 1) = "#" Then
                            RepStrgAll(LineTxt, Chr(176), "{", txt1)
                            LineTxt = txt1
                            RepStrgAll(LineTxt, Chr(177), "}", txt1)
                            LineTxt = txt1
                            RepStrgAll(LineTxt, "$", "(", txt1)
                            LineTxt = txt1
                            RepStrgAll(LineTxt, "%", ")", txt1)
                            LineTxt = txt1
                        End If
                    End If
                    '
                    If Form1.ILANG = 7 Then
                        If Microsoft.VisualBasic.Left(LineTxt, 2) = "/*" OrElse Microsoft.VisualBasic.Left(LineTxt, 2) = "//" Then
                            txt1 = LineTxt
                            RepStrgAll(txt1, Chr(176), "{", LineTxt)
                            txt1 = LineTxt
                            RepStrgAll(txt1, Chr(177), "}", LineTxt)
                            txt1 = LineTxt
                            RepStrgAll(txt1, "$", "(", LineTxt)
                            txt1 = LineTxt
                            RepStrgAll(txt1, "%", ")", LineTxt)
                            txt1 = LineTxt
                            RepStrgAll(txt1, Chr(180), "+", LineTxt)
                            txt1 = LineTxt
                            RepStrgAll(txt1, Chr(181), "-", LineTxt)
                            txt1 = LineTxt
                            RepStrgAll(txt1, Chr(182), "*", LineTxt)
                            txt1 = LineTxt
                            RepStrgAll(txt1, Chr(183), "/", LineTxt)
                            txt1 = LineTxt
                            RepStrgAll(txt1, Chr(184), Chr(34), LineTxt)
                            txt1 = LineTxt
                            RepStrgAll(txt1, "hctiws", "switch", LineTxt)
                            txt1 = LineTxt
                            RepStrgAll(txt1, "elihw", "while", LineTxt)
                            txt1 = LineTxt
                            RepStrgAll(txt1, "tcurts", "struct", LineTxt)
                            txt1 = LineTxt
                            RepStrgAll(txt1, "noinu", "union", LineTxt)
                            txt1 = LineTxt
                            RepStrgAll(txt1, "ssalc", "class", LineTxt)
                            txt1 = LineTxt
                            RepStrgAll(txt1, "ecapseman", "namespace", LineTxt)
                            txt1 = LineTxt
                            RepStrgAll(txt1, "rof", "for", LineTxt)
                            txt1 = LineTxt
                            RepStrgAll(txt1, "esle", "else", LineTxt)
                            txt1 = LineTxt
                            RepStrgAll(txt1, "yrt", "try", LineTxt)
                            txt1 = LineTxt
                            RepStrgAll(txt1, "fi", "if", LineTxt)
                            txt1 = LineTxt
                            RepStrgAll(txt1, "od", "do", LineTxt)
                        End If
                    End If
                    ' This restore runs on the current line, before it is appended to the text
                    ' built so far.
                    If Form1.ILANG = 7 Then
                        txt1 = LineTxt
                        LineTxt = C_STRING_treatment_rev(txt1)
                    End If

                    ' Lines accumulate in item order, each already cleaned, before the separator
                    ' is added.
                    txt = txt + LineTxt + "$%^&^%$"
                Next
                ' The last item is handled on its own so that no separator follows it.
                Call Extract(IEND, NL)
                LineTxt = PrintForm(Form1.NItem(IEND), NL)
                RepStrgAll(LineTxt, Chr(178), " ", txt1)
                LineTxt = txt1
                If Form1.ILANG = 6 OrElse Form1.ILANG = 7 Then
                    If KeepBrace = False Then
                        If Microsoft.VisualBasic.Right(LineTxt, 1) = "{" Then
                            LineTxt = Microsoft.VisualBasic.Left(LineTxt, Len(LineTxt) - 1)
                        ElseIf Microsoft.VisualBasic.Right(LineTxt, 2) = "{ " Then
                            LineTxt = Microsoft.VisualBasic.Left(LineTxt, Len(LineTxt) - 2)
                        End If

                        If Microsoft.VisualBasic.Left(LineTxt, 1) = "}" Then
                            LineTxt = Microsoft.VisualBasic.Right(LineTxt, Len(LineTxt) - 1)
                        ElseIf Microsoft.VisualBasic.Left(LineTxt, 2) = "} " Then
                            LineTxt = Microsoft.VisualBasic.Right(LineTxt, Len(LineTxt) - 2)
                        End If

                    End If
                End If

                If Form1.ILANG = 6 Then
                    If Microsoft.VisualBasic.Left(LineTxt, 1) = "#" Then
                        txt1 = LineTxt
                        RepStrgAll(txt1, "fi", "if", LineTxt)
                        txt1 = LineTxt
                        RepStrgAll(txt1, "hctiws", "switch", LineTxt)
                    End If
                End If

                If Form1.ILANG = 7 Then
                    If Microsoft.VisualBasic.Left(LineTxt, 1) = "#" Then
                        RepStrgAll(LineTxt, Chr(176), "{", txt1)
                        LineTxt = txt1
                        RepStrgAll(LineTxt, Chr(177), "}", txt1)
                        LineTxt = txt1
                        RepStrgAll(LineTxt, "$", "(", txt1)
                        LineTxt = txt1
                        RepStrgAll(LineTxt, "%", ")", txt1)
                        LineTxt = txt1
                    End If
                End If

                If Form1.ILANG = 7 Then
                    If Microsoft.VisualBasic.Left(LineTxt, 2) = "/*" OrElse Microsoft.VisualBasic.Left(LineTxt, 2) = "//" Then
                        txt1 = LineTxt
                        RepStrgAll(txt1, Chr(176), "{", LineTxt)
                        txt1 = LineTxt
                        RepStrgAll(txt1, Chr(177), "}", LineTxt)
                        txt1 = LineTxt
                        RepStrgAll(txt1, "$", "(", LineTxt)
                        txt1 = LineTxt
                        RepStrgAll(txt1, "%", ")", LineTxt)
                        txt1 = LineTxt
                        RepStrgAll(txt1, Chr(180), "+", LineTxt)
                        txt1 = LineTxt
                        RepStrgAll(txt1, Chr(181), "-", LineTxt)
                        txt1 = LineTxt
                        RepStrgAll(txt1, Chr(182), "*", LineTxt)
                        txt1 = LineTxt
                        RepStrgAll(txt1, Chr(183), "/", LineTxt)
                        txt1 = LineTxt
                        RepStrgAll(txt1, Chr(184), Chr(34), LineTxt)
                        txt1 = LineTxt
                        RepStrgAll(txt1, "hctiws", "switch", LineTxt)
                        txt1 = LineTxt
                        RepStrgAll(txt1, "elihw", "while", LineTxt)
                        txt1 = LineTxt
                        RepStrgAll(txt1, "tcurts", "struct", LineTxt)
                        txt1 = LineTxt
                        RepStrgAll(txt1, "noinu", "union", LineTxt)
                        txt1 = LineTxt
                        RepStrgAll(txt1, "ssalc", "class", LineTxt)
                        txt1 = LineTxt
                        RepStrgAll(txt1, "ecapseman", "namespace", LineTxt)
                        txt1 = LineTxt
                        RepStrgAll(txt1, "rof", "for", LineTxt)
                        txt1 = LineTxt
                        RepStrgAll(txt1, "esle", "else", LineTxt)
                        txt1 = LineTxt
                        RepStrgAll(txt1, "yrt", "try", LineTxt)
                        txt1 = LineTxt
                        RepStrgAll(txt1, "fi", "if", LineTxt)
                        txt1 = LineTxt
                        RepStrgAll(txt1, "od", "do", LineTxt)
                    End If
                End If
                If Form1.ILANG = 7 Then
                    txt1 = LineTxt
                    LineTxt = C_STRING_treatment_rev(txt1)
                End If
                '
                ' --------------------------------------------------------------
                If Form1.ILANG = 6 AndAlso MatchQx("<<<End_Case_StmtQ>>>", Form1.NItem(IEND), NL) Then
                Else
                    ' Under code 6, the text of a closing case item at IEND is not appended. NL
                    ' still holds IEND's tokens from the Extract above for that test.
                    txt = txt + LineTxt
                End If
            End If

        End If
        ' Every number is written with Str, so non-negative values carry a leading blank, as in "
        ' 3##__delim__## 120.5...". The readers in this module parse them back with Val, which
        ' skips the blank.
        delim = "##__delim__##"
        txt = Str(ShapeID) + delim + Str(Lf) + delim + Str(Tp) + delim + Str(Wd) + delim + Str(Ht) + delim + txt + delim + Str(Sz) + delim + Str(FGColor) + delim + Str(BGColor) + delim + Str(BDRColor) + delim + ratr
        '
        OutWriter.WriteLine(txt)
    End Sub

    ''' <summary>
    ''' Writes one text record in the same 11-field layout as WriteBlock, with the caller's txt1 as
    ''' the last field. Callers pass the item's seq number; the T and F labels use ShapeID 0.
    ''' </summary>
    Public Sub WriteTxt(ByVal OutWriter As System.IO.StreamWriter, ByVal txt As String, ByVal Lf As Single, ByVal Tp As Single, ByVal Wd As Single, ByVal Ht As Single, ByVal ShapeID As Integer, ByVal Sz As Integer, ByVal FGColor As Integer, ByVal BGColor As Integer, ByVal BDRColor As Integer, ByVal txt1 As String)

        Dim delim As String
        RemoveLeadingBlank(txt)
        RemoveTrailingBlank(txt)
        ' After trimming, one leading '}' and one trailing '{' are dropped and the text is trimmed
        ' again, so "} else {" becomes "else".
        If Microsoft.VisualBasic.Left(txt, 1) = "}" Then
            txt = Microsoft.VisualBasic.Right(txt, Len(txt) - 1)
        End If
        If Microsoft.VisualBasic.Right(txt, 1) = "{" Then
            txt = Microsoft.VisualBasic.Left(txt, Len(txt) - 1)
        End If
        RemoveLeadingBlank(txt)
        RemoveTrailingBlank(txt)

        delim = "##__delim__##"
        txt = Str(ShapeID) + delim + Str(Lf) + delim + Str(Tp) + delim + Str(Wd) + delim + Str(Ht) + delim + txt + delim + Str(Sz) + delim + Str(FGColor) + delim + Str(BGColor) + delim + Str(BDRColor) + delim + txt1
        OutWriter.WriteLine(txt)
    End Sub

    ''' <summary>
    ''' Writes a connector record with type 100, the two endpoints, the Arrow value, the colour and
    ''' the dash style. Callers pass Arrow 1 on segments that end at a box or at the tail.
    ''' </summary>
    Public Sub WriteLine(ByVal OutWriter As System.IO.StreamWriter, ByVal x1 As Single, ByVal y1 As Single, ByVal x2 As Single, ByVal y2 As Single, ByVal Arrow As Integer, ByVal Color As Integer, ByVal DashStyle As Integer)


        Dim delim As String
        Dim txt As String

        'delim = special character for delimiting fields within a tuple
        '
        delim = "##__delim__##"
        ' A line record has 8 fields, against 11 for a box record, and SortCsv reads it with its
        ' own field layout.
        txt = Str(100) + delim + Str(x1) + delim + Str(y1) + delim + Str(x2) + delim + Str(y2) + delim + Str(Arrow) + delim + Str(Color) + delim + Str(DashStyle)
        '
        OutWriter.WriteLine(txt)
    End Sub
    ''' <summary>
    ''' Appends a dashed connector from each box holding a goto (alone or as the clause of an if)
    ''' to the box holding the statement with the goto's label. It runs in horizontal and vertical
    ''' pieces to the right of all boxes, with the arrow at the target. A goto whose label is not
    ''' in the unit gets no line.
    ''' </summary>
    Public Sub AddGotoLine(ByVal Out As String)
        ' Works on the record file written for Out in InDirName. It first reads the file to
        ' collect each box's geometry, its seq range and the rightmost x in use, then appends
        ' three-piece connectors for each goto whose label resolves to a box.
        Dim delim As String = "##__delim__##"
        Dim FileName As String = Form1.InDirName & "\" & Out & ".csv"
        Dim NBox As Integer = 0
        ' The box arrays get one slot per record, so NBox can never outgrow them.
        Dim NRec As Integer = System.IO.File.ReadAllLines(FileName).Length
        Dim BoxFirst(NRec), BoxLast(NRec) As Integer
        Dim BoxLf(NRec), BoxTp(NRec), BoxWd(NRec), BoxHt(NRec) As Single
        Dim MaxRt As Single = 0
        Dim Rec, Fld As String
        Dim f(10) As String
        Dim i, j, k, n As Integer

        ' The file is opened with FileShare.None for reading, and the reader is closed before the
        ' same file is reopened for appending.
        Dim Rdr As New System.IO.StreamReader(New System.IO.FileStream(FileName, System.IO.FileMode.Open, System.IO.FileAccess.Read, System.IO.FileShare.None))
        Do While Rdr.Peek <> -1
            Rec = Rdr.ReadLine()
            ' TakeHead consumes Rec from the front, so ten calls take the first ten fields, and a
            ' box's eleventh field, its seq range, comes next.
            For k = 1 To 10
                TakeHead(Rec, delim, Fld)
                f(k) = Fld
            Next
            ' Records with type 1 to 99 are boxes, so the shape-0 T and F labels are skipped. Type
            ' 100 lines only widen MaxRt.
            If Val(f(1)) >= 1 And Val(f(1)) < 100 Then
                NBox = NBox + 1
                BoxLf(NBox) = Val(f(2)) : BoxTp(NBox) = Val(f(3)) : BoxWd(NBox) = Val(f(4)) : BoxHt(NBox) = Val(f(5))
                ' The last field is the seq range of the box, "first-last" or a single number.
                TakeHead(Rec, delim, Fld)
                BoxFirst(NBox) = Val(Fld)
                BoxLast(NBox) = BoxFirst(NBox)
                ' A range "12-15" gives first 12 and last 15, because Val stops at the '-'. A
                ' single "12" gives 12 for both, and Val ignores the leading blank left by Str.
                If InStr(Fld, "-") > 0 Then BoxLast(NBox) = Val(Mid(Fld, InStr(Fld, "-") + 1))
                ' MaxRt tracks the rightmost box edge and line end, so the connectors run clear of
                ' everything already drawn.
                MaxRt = maxi(MaxRt, BoxLf(NBox) + BoxWd(NBox))
            ElseIf Val(f(1)) = 100 Then
                MaxRt = maxi(MaxRt, maxi(Val(f(2)), Val(f(4))))
            End If
        Loop
        Rdr.Close()

        Dim Wtr As New System.IO.StreamWriter(New System.IO.FileStream(FileName, System.IO.FileMode.Append, System.IO.FileAccess.Write, System.IO.FileShare.None))
        Dim NL(1000), Tail(1000), Target As String
        Dim Src, Dst, NLine, NTail As Integer
        Dim X, Y1, Y2 As Single
        NLine = 0
        ' Every source line is checked, in order, for a goto and its label.
        For i = 1 To Form1.mline
            Call Extract(i, NL)
            n = Form1.NItem(i)
            ' The goto is the statement itself or the tail of it that follows an if's condition;
            ' its label is the last name or number in it.
            Target = ""
            For k = 1 To n
                ' Each start position k is tried in turn until the tokens from k onward match the
                ' goto pattern.
                Call EXTRT(n, NL, k, n, NTail, Tail)
                If MatchQx("<<<goto_StmtQ>>>", NTail, Tail) Then
                    For j = n To k Step -1
                        ' Scanning back from the last token to k picks the last integer or name:
                        ' for tokens goto 100 the target is "100".
                        If IntegerQ(NL(j)) OrElse VarQ(NL(j)) Then Target = NL(j) : Exit For
                    Next
                    Exit For
                End If
            Next
            If Target = "" Then Continue For
            ' The source box is the last box whose range holds this line's seq number.
            Src = GotoBox(Form1.seq(i), NBox, BoxFirst, BoxLast)
            Dst = 0
            For j = 1 To Form1.mline
                ' The target is the first other line with more than one token whose z(j, 1) equals
                ' the label, ignoring case, and that either starts with an integer or matches the
                ' label pattern. Only the first such line is used.
                If j <> i AndAlso Form1.NItem(j) > 1 AndAlso LCase(Form1.z(j, 1)) = LCase(Target) Then
                    Call Extract(j, Tail)
                    If IntegerQ(Tail(1)) OrElse MatchQx("<<<label>>>", 2, Tail) Then
                        Dst = GotoBox(Form1.seq(j), NBox, BoxFirst, BoxLast)
                        Exit For
                    End If
                End If
            Next
            ' No connector is drawn when either end has no box.
            If Src = 0 Or Dst = 0 Then Continue For
            NLine = NLine + 1
            ' Each connector gets its own vertical lane further right: with MaxRt 400 and hsps 20,
            ' the first runs at x 410 and the second at 420.
            X = MaxRt + NLine * 0.5 * Form1.hsps
            Y1 = BoxTp(Src) + 0.5 * BoxHt(Src)
            Y2 = BoxTp(Dst) + 0.5 * BoxHt(Dst)
            ' The connector runs from the source box's right edge at mid-height out to the lane,
            ' along the lane, and back to the target box's right edge with the arrow, all in
            ' colour 2 with dash style 0.
            WriteLine(Wtr, BoxLf(Src) + BoxWd(Src), Y1, X, Y1, 0, 2, 0)
            WriteLine(Wtr, X, Y1, X, Y2, 0, 2, 0)
            WriteLine(Wtr, X, Y2, BoxLf(Dst) + BoxWd(Dst), Y2, 1, 2, 0)
        Next
        ' Closing the writer flushes the appended lines and releases the exclusive share.
        Wtr.Close()
    End Sub

    ''' <summary>
    ''' The last box written whose seq range holds the line, or 0 where none does.
    ''' </summary>
    Private Function GotoBox(ByVal Line As Integer, ByVal NBox As Integer, ByVal BoxFirst() As Integer, ByVal BoxLast() As Integer) As Integer
        Dim b As Integer
        GotoBox = 0
        For b = 1 To NBox
            If BoxFirst(b) <= Line And Line <= BoxLast(b) Then GotoBox = b
        Next
    End Function

    ''' <summary>
    ''' Normalises the record file for Out. It reads every record, finds the smallest x (taken as 0
    ''' when none is negative) and the right and bottom extents, deletes the file, and writes it
    ''' back with x shifted, lines first and then shapes grouped by id 0 to 6. Rtmax returns the
    ''' shifted right extent; Hgt is only ever raised, so the caller's value acts as a floor.
    ''' </summary>
    Public Sub SortCsv(ByVal Out As String, ByRef Rtmax As Single, ByRef Hgt As Single)

        Dim Minx As Single
        Dim ly1 As System.IO.FileStream
        Dim str1 As String
        Dim Ly As String
        Dim Ly2 As System.IO.StreamReader
        Dim str2 As String
        Dim lui As Integer
        Dim ly3 As System.IO.FileStream
        Dim ly4 As System.IO.StreamWriter
        Dim str3 As String

        ' These arrays hold records 1 to NRec, one slot for each line of the file.
        Dim NRec As Integer = System.IO.File.ReadAllLines(Form1.InDirName + "\" + Out + ".csv").Length
        ' Arrays are indexed 1..NRec by record. For shapes, Y1, y2, P1 and p2 hold left, top,
        ' width and height; for lines, L1/l2 and l3/l4 hold the two endpoints.
        Dim LineEntity(NRec) As Integer

        Dim i As Integer

        Dim Y1(NRec) As Single
        Dim y2(NRec) As Single

        Dim P1(NRec) As Single
        Dim p2(NRec) As Single
        Dim z(NRec) As String
        Dim k1(NRec) As Single
        '
        Dim L1(NRec) As Single
        Dim l2(NRec) As Single
        Dim l3(NRec) As Single
        Dim l4(NRec) As Single
        Dim L5(NRec) As Integer
        Dim l6(NRec) As Integer
        Dim s(NRec) As String

        Dim JJ(NRec) As Integer
        Dim k2(NRec) As Integer
        Dim k3(NRec) As Integer
        Dim LL(NRec) As Integer

        str2 = "##__delim__##"
        Minx = 0
        Rtmax = 0
        ' The file stream is closed in Finally even if reading throws.
        ly1 = New System.IO.FileStream(Form1.InDirName + "\" + Out + ".csv", System.IO.FileMode.Open, System.IO.FileAccess.Read, System.IO.FileShare.None)
        Try
        Ly2 = New System.IO.StreamReader(ly1)
        '
        ' ------------------- FIRST SCAN OF THE ORIGINAL FILE for ENTITY, ID & RANGE
        '
        i = 1
        Do While Not Ly2.Peek = -1
            Ly = Ly2.ReadLine()
            TakeHead(Ly, str2, str1)
            ' The first field is the record type: below 100 it is a shape id, and 100 is a line.
            JJ(i) = CInt(Val(str1))
            '
            If JJ(i) < 100 Then
                ' Shape fields come in write order: left, top, width, height, text, size and three
                ' colours. The trailing seq field is read only for ids of 1 or more, so shape-0
                ' records lose it when rewritten.
                TakeHead(Ly, str2, str1)
                Y1(i) = Val(str1)
                TakeHead(Ly, str2, str1)
                y2(i) = Val(str1)
                TakeHead(Ly, str2, str1)
                P1(i) = Val(str1)
                TakeHead(Ly, str2, str1)
                p2(i) = Val(str1)
                TakeHead(Ly, str2, str1)
                z(i) = str1
                TakeHead(Ly, str2, str1)
                k1(i) = Val(str1)
                '
                ' --------------------------------  ; TEXT BOX.
                TakeHead(Ly, str2, str1)
                k2(i) = CInt(Val(str1))
                TakeHead(Ly, str2, str1)
                k3(i) = CInt(Val(str1))
                TakeHead(Ly, str2, str1)
                LL(i) = CInt(Val(str1))
                '
                If JJ(i) >= 1 Then
                    TakeHead(Ly, str2, s(i))
                End If
                ' Minx starts at 0, so only negative left edges lower it.
                If Y1(i) < Minx Then
                    Minx = Y1(i)
                End If
                If Y1(i) + P1(i) > Rtmax Then
                    Rtmax = Y1(i) + P1(i)
                End If
                ' The right extent is left + width, and the bottom extent is top + height.
                If y2(i) + p2(i) > Hgt Then
                    Hgt = y2(i) + p2(i)
                End If
            ElseIf JJ(i) = 100 Then
                TakeHead(Ly, str2, str1)
                L1(i) = Val(str1)
                TakeHead(Ly, str2, str1)
                l2(i) = Val(str1)
                TakeHead(Ly, str2, str1)
                l3(i) = Val(str1)
                TakeHead(Ly, str2, str1)
                l4(i) = Val(str1)
                TakeHead(Ly, str2, str1)
                ' A line's fields after the endpoints are arrow, colour and dash, kept in that
                ' order for the rewrite.
                LineEntity(i) = CInt(Val(str1))
                TakeHead(Ly, str2, str1)
                L5(i) = CInt(Val(str1))
                TakeHead(Ly, str2, str1)
                l6(i) = CInt(Val(str1))
                '
                If L1(i) < Minx Then
                    ' Both endpoints of a line count toward all three extents.
                    Minx = L1(i)
                End If
                If l3(i) < Minx Then
                    Minx = l3(i)
                End If
                If L1(i) > Rtmax Then
                    Rtmax = L1(i)
                End If
                If l3(i) > Rtmax Then
                    Rtmax = l3(i)
                End If
                If l2(i) > Hgt Then
                    Hgt = l2(i)
                End If
                If l4(i) > Hgt Then
                    Hgt = l4(i)
                End If

            End If
            i = i + 1
        Loop
        Ly2.Close()
        Finally
        ly1.Close()
        End Try
        ' lui is the number of records read.
        lui = i - 1
        '
        '
        Rtmax = Rtmax - Minx + 10
        '
        Kill(Form1.InDirName + "\" + Out + ".csv")
        ' The file is deleted and recreated from the arrays, so records whose type is not 0 to 6
        ' or 100 are dropped.
        ly3 = New System.IO.FileStream(Form1.InDirName + "\" + Out + ".csv", System.IO.FileMode.Create, System.IO.FileAccess.Write, System.IO.FileShare.None)
        '
        ly4 = New System.IO.StreamWriter(ly3)
        '
        For i = 1 To lui
            ' Lines

            If JJ(i) = 100 Then
                ' Only x values move, by 10 - Minx: with Minx -35, every x gains 45 and the
                ' leftmost point lands at 10; with no negative x, everything shifts by 10.
                str3 = Str(100) + str2 + Str(L1(i) - Minx + 10) + str2 + Str(l2(i)) + str2 + Str(l3(i) - Minx + 10) + str2 + Str(l4(i)) + str2 + Str(LineEntity(i)) + str2 + Str(L5(i)) + str2 + Str(l6(i))
                ly4.WriteLine(str3)

                '
            End If
        Next
        '
        For i = 1 To lui
            ' Nodes
            If JJ(i) = 0 Then
                ' Groups are written in order 0, 1, ..., 6 after all lines, and each group keeps
                ' its original record order.
                str3 = Str(JJ(i)) + str2 + Str(Y1(i) - Minx + 10) + str2 + Str(y2(i)) + str2 + Str(P1(i)) + str2 + Str(p2(i)) + str2 + z(i) + str2 + Str(k1(i)) + str2 + Str(k2(i)) + str2 + Str(k3(i)) + str2 + Str(LL(i))
                ly4.WriteLine(str3)

            End If
        Next
        '
        For i = 1 To lui
            If JJ(i) = 1 Then
                str3 = Str(JJ(i)) + str2 + Str(Y1(i) - Minx + 10) + str2 + Str(y2(i)) + str2 + Str(P1(i)) + str2 + Str(p2(i)) + str2 + z(i) + str2 + Str(k1(i)) + str2 + Str(k2(i)) + str2 + Str(k3(i)) + str2 + Str(LL(i))
                If JJ(i) >= 1 Then
                    str3 = str3 + str2 + s(i)
                End If
                ly4.WriteLine(str3)

            End If
        Next
        '
        For i = 1 To lui
            If JJ(i) = 2 Then
                str3 = Str(JJ(i)) + str2 + Str(Y1(i) - Minx + 10) + str2 + Str(y2(i)) + str2 + Str(P1(i)) + str2 + Str(p2(i)) + str2 + z(i) + str2 + Str(k1(i)) + str2 + Str(k2(i)) + str2 + Str(k3(i)) + str2 + Str(LL(i))
                If JJ(i) >= 1 Then
                    str3 = str3 + str2 + s(i)
                End If
                ly4.WriteLine(str3)

            End If
        Next
        '
        For i = 1 To lui
            If JJ(i) = 3 Then
                str3 = Str(JJ(i)) + str2 + Str(Y1(i) - Minx + 10) + str2 + Str(y2(i)) + str2 + Str(P1(i)) + str2 + Str(p2(i)) + str2 + z(i) + str2 + Str(k1(i)) + str2 + Str(k2(i)) + str2 + Str(k3(i)) + str2 + Str(LL(i))
                If JJ(i) >= 1 Then
                    str3 = str3 + str2 + s(i)
                End If
                ly4.WriteLine(str3)

            End If
        Next
        '
        For i = 1 To lui
            If JJ(i) = 4 Then
                str3 = Str(JJ(i)) + str2 + Str(Y1(i) - Minx + 10) + str2 + Str(y2(i)) + str2 + Str(P1(i)) + str2 + Str(p2(i)) + str2 + z(i) + str2 + Str(k1(i)) + str2 + Str(k2(i)) + str2 + Str(k3(i)) + str2 + Str(LL(i))
                If JJ(i) >= 1 Then
                    str3 = str3 + str2 + s(i)
                End If
                ly4.WriteLine(str3)

            End If
        Next
        '
        For i = 1 To lui
            If JJ(i) = 5 Then
                str3 = Str(JJ(i)) + str2 + Str(Y1(i) - Minx + 10) + str2 + Str(y2(i)) + str2 + Str(P1(i)) + str2 + Str(p2(i)) + str2 + z(i) + str2 + Str(k1(i)) + str2 + Str(k2(i)) + str2 + Str(k3(i)) + str2 + Str(LL(i))
                If JJ(i) >= 1 Then
                    str3 = str3 + str2 + s(i)
                End If
                ly4.WriteLine(str3)

            End If
        Next
        '
        For i = 1 To lui
            If JJ(i) = 6 Then
                str3 = Str(JJ(i)) + str2 + Str(Y1(i) - Minx + 10) + str2 + Str(y2(i)) + str2 + Str(P1(i)) + str2 + Str(p2(i)) + str2 + z(i) + str2 + Str(k1(i)) + str2 + Str(k2(i)) + str2 + Str(k3(i)) + str2 + Str(LL(i))
                If JJ(i) >= 1 Then
                    str3 = str3 + str2 + s(i)
                End If
                ly4.WriteLine(str3)

            End If
        Next
        '
        ' ----------------------------------------
        ly4.Close()
        ly3.Close()

    End Sub
    '
    Public Sub PieceOut(ByVal OutWriter As System.IO.StreamWriter, ByVal RangeA As Integer, ByVal RangeB As Integer, ByVal Ctr As Single, ByVal Top As Single, ByVal ShapeID As Integer, ByVal FGColor As Integer, ByVal BGColor As Integer, ByVal BDRColor As Integer, ByVal HeadLine As Boolean, ByVal TailLine As Boolean, ByVal Linecolor As Integer, ByVal DashStyle As Integer, ByVal KeepBrace As Boolean)
        Dim x1 As Single
        Dim x2 As Single
        Dim y1 As Single
        ' Draws one box for RangeA..RangeB, sized by the first item's block table, with one vsps
        ' of the block height left as spacing. HT_BLOCK 60 and vsps 20 give a 40-high box from Top
        ' + 10 to Top + 50.
        x1 = Form1.WL_BLOCK(RangeA)
        x2 = Form1.WR_BLOCK(RangeA)
        y1 = Form1.HT_BLOCK(RangeA)
        WriteBlock(OutWriter, RangeA, RangeB, Ctr - x1, Top + 0.5 * Form1.vsps, x1 + x2, y1 - Form1.vsps, ShapeID, Form1.FntSz, FGColor, BGColor, BDRColor, KeepBrace)
        ' HeadLine adds the plain line from Top down to the box.
        If HeadLine Then WriteLine(OutWriter, Ctr, Top, Ctr, Top + 0.5 * Form1.vsps, Arrow:=0, Color:=Linecolor, DashStyle:=DashStyle)
        ' TailLine adds the arrowed line from the box bottom to Top + HT_BLOCK, the block's full
        ' height.
        If TailLine Then WriteLine(OutWriter, Ctr, Top + y1 - 0.5 * Form1.vsps, Ctr, Top + y1, 1, Linecolor, DashStyle)
    End Sub
    ''' <summary>
    ''' Restores text inside double-quoted pieces of a line. The whole line is lowercased, the first
    ''' quoted piece (quotes included) goes through the keyword and character table, and the rest
    ''' after the closing quote is processed recursively. A line with no quote, or with an opening
    ''' quote that is never closed, comes back lowercased but otherwise unchanged.
    ''' </summary>
    Function C_STRING_treatment_rev(ByVal txt As String) As String
        Dim txt1, txt2, txt3 As String
        Dim QA, QB As Integer
        ' The lowercasing covers the whole line, not only the quoted pieces.
        txt = txt.ToLower
        QA = InStr(txt, Chr(34))
        If QA = 0 Then
            C_STRING_treatment_rev = txt
            Exit Function
        End If
        ' The search for the closing quote starts just after the opening one.
        QB = InStr(QA + 1, txt, Chr(34))
        If QB = 0 Then
            C_STRING_treatment_rev = txt
            Exit Function
        End If
        txt1 = Microsoft.VisualBasic.Left(txt, QA - 1)
        ' txt1, txt2 and txt3 are the parts before, from the opening through the closing quote as
        ' MID1 returns it, and after.
        txt2 = MID1(txt, QA, QB)
        txt3 = Microsoft.VisualBasic.Right(txt, Len(txt) - QB)
        ' Example: for the line puts("fi") the quoted "fi" becomes "if", and the remainder after
        ' the closing quote is handed to the recursive call.
        RepStrgAll(txt2, "hctiws", "switch", txt2)
        RepStrgAll(txt2, "elihw", "while", txt2)
        RepStrgAll(txt2, "tcurts", "struct", txt2)
        RepStrgAll(txt2, "noinu", "union", txt2)
        RepStrgAll(txt2, "ssalc", "class", txt2)
        RepStrgAll(txt2, "rof", "for", txt2)
        RepStrgAll(txt2, "yrt", "try", txt2)
        RepStrgAll(txt2, "fi", "if", txt2)
        RepStrgAll(txt2, "od", "do", txt2)
        ' Chr(176), Chr(177), $ and % inside the quotes map back to {, }, ( and ).
        RepStrgAll(txt2, Chr(176), "{", txt2)
        RepStrgAll(txt2, Chr(177), "}", txt2)
        RepStrgAll(txt2, "$", "(", txt2)
        RepStrgAll(txt2, "%", ")", txt2)
        '
        C_STRING_treatment_rev = txt1 + txt2 + C_STRING_treatment_rev(txt3)
    End Function

End Module
