Option Explicit On 
Imports Microsoft.VisualBasic
Imports System
Module size1
    '==================================================================
    Public Sub SizeOf(ByVal DPTH As Integer)
        'Purpose: Determine the size of each block/group for each construct
        'Calls: SizeCalc
        '==================================================================
        Const MAXLEN As Integer = 5000
        Dim InData(MAXLEN) As String
        Dim GELi() As Integer, GERi() As Integer, ngroup, igr, kk As Integer
        Dim gwidL, gwidR, gh1 As Single

        ' Each line at depth DPTH that starts a chain of blocks has the chain sized with SizeCalc
        ' and combined into that line's group size. SizeCalc reads the group of the line after
        ' each block header, so that group must already hold its size.
        For i As Integer = 1 To Form1.mline

            If Form1.DepthData(i) = DPTH Then

                Extract(i, InData)

                'Loop through the top level GROUPS
                'of all lines at the current depth
                'that belong to block type I otherwise...

                ReDim GELi(1000)
                ' The chain is kept in arrays indexed up to 1000, so NBlock_GROUP must not exceed
                ' 1000.
                ReDim GERi(1000)
                ngroup = Form1.NBlock_GROUP(i)

                ' At the end of this branch i jumps to the chain's last line, so the loop resumes
                ' after the chain and lines inside it are not taken as new chains.
                If ngroup <> 0 Then

                    '============
                    'This group is an fortran block group
                    'and has ngroup blocks within it

                    For igr = 1 To ngroup  'checked each group within block 
                        If igr = 1 Then
                            'This is the first group in the block
                            'and already dimensioned
                            GELi(igr) = i
                            ' The first block starts at i, and each later block starts on the line
                            ' after the previous block's stop mark. Example: i = 10 with
                            ' StopMark_Block(10) = 14 and StopMark_Block(15) = 20 gives blocks
                            ' 10-14 and 15-20.
                            GERi(igr) = Form1.StopMark_Block(i)
                        Else
                            GELi(igr) = GERi(igr - 1) + 1
                            GERi(igr) = Form1.StopMark_Block(GELi(igr))
                        End If
                    Next
                    ' With a single block, the group size is the block size unchanged.
                    If ngroup = 1 Then
                        'A group containing a single block
                        SizeCalc(GELi(1), GERi(1), Form1.WL_BLOCK(i), Form1.WR_BLOCK(i), Form1.HT_BLOCK(i))
                        Form1.WL_GROUP(i) = Form1.WL_BLOCK(i)
                        Form1.WR_GROUP(i) = Form1.WR_BLOCK(i)
                        Form1.HT_GROUP(i) = Form1.HT_BLOCK(i)
                    Else
                        '=========
                        'This group is a sequence groupup of one or more blocks
                        gwidL = 0 : gwidR = 0 : gh1 = 0

                        ' Blocks in a group are stacked. Each side takes the widest block on that
                        ' side, and the heights add. Example: WL 3 and 5, WR 4 and 2, heights 6
                        ' and 7 give WL 5, WR 4, HT 13; the two maxima can come from different
                        ' blocks.
                        For kk = 1 To ngroup

                            SizeCalc(GELi(kk), GERi(kk), _
                                    Form1.WL_BLOCK(GELi(kk)), Form1.WR_BLOCK(GELi(kk)), Form1.HT_BLOCK(GELi(kk)))
                            gwidL = maxi(gwidL, Form1.WL_BLOCK(GELi(kk)))
                            gwidR = maxi(gwidR, Form1.WR_BLOCK(GELi(kk)))
                            gh1 = gh1 + Form1.HT_BLOCK(GELi(kk))
                        Next kk

                        Form1.WL_GROUP(i) = gwidL
                        Form1.WR_GROUP(i) = gwidR
                        Form1.HT_GROUP(i) = gh1
                    End If

                    '       Fast forward i var and we should be on a new group
                    i = GERi(ngroup)
                End If
            End If
        Next

        Erase InData

    End Sub
    ''' <summary>
    ''' Sizes lines RangeA to RangeB inclusive as one block and returns, through the ByRef
    ''' arguments, its width left and right of the centre and its height. Text is measured as
    ''' characters times WFACTOR, and rows as HFACTOR. When the range starts with TRY, an IF header,
    ''' ELSE or a CASE line, none of the three outputs is assigned, so the caller's values stand.
    ''' </summary>
    Public Sub SizeCalc(ByVal RangeA As Integer, ByVal RangeB As Integer, ByRef WLeft As Single, ByRef WRight As Single, ByRef Height As Single)
        Dim ifinalflag, itabflag As Boolean
        Dim Answer As String
        Dim ht As Single
        Dim jthis As Integer, talias_raw() As String, this As String
        Dim iRangeB_Flag As Boolean
        Dim wlhold As Single, wrhold As Single
        Dim type2raw() As String, type3raw() As String


        Dim ilabel As Integer, ifortran_goto, jfound As Boolean 'goto related stuff
        Dim WR_TEMP, wrhold3, WL_TEMP As Single

        ReDim talias_raw(1000)
        ReDim type2raw(1000)

        Extract(RangeA, talias_raw)
        Extract(RangeB, type2raw)

        ' An empty or reversed range has size zero.
        If RangeA > RangeB Then
            WLeft = 0
            WRight = 0
            Height = 0
            Return
        End If

        If RangeA = RangeB AndAlso Form1.ILANG = 6 AndAlso MatchQx("<<<end_function_StmtQ>>>", Form1.NItem(RangeA), talias_raw) Then
            'Don't return 0 if language is Java,c++ or c# and statement is
            'something like }
        ElseIf RangeA = RangeB AndAlso MatchQx("<<<EndIf_StmtQ>>>", Form1.NItem(RangeA), talias_raw) Then
            'IN CASE
            'VB? OR case? ACCTUALLY NEED TO CHECK NOBRACE MARKER Here
            WLeft = 0
            WRight = 0
            Height = 0
            Return
        ElseIf RangeB = RangeA + 1 AndAlso MatchQx("<<<Else_StmtQ>>>", Form1.NItem(RangeA), talias_raw) AndAlso MatchQx("<<<EndIf_StmtQ>>>", Form1.NItem(RangeB), type2raw) Then
            'OF CASE
            'VB? OR case? ACCTUALLY NEED TO MORE Checking Here
            WLeft = 0
            WRight = 0
            Height = 0
            Return
        End If

        Extract(RangeA, talias_raw)


        ' ifinalflag picks statements sized as one standalone box, and itabflag picks a one-line
        ' title or end line. Which statements count depends on ILANG.
        If Form1.ILANG = 1 OrElse Form1.ILANG = 2 Then
            ifinalflag = (MatchQx("<<<Goto_StmtQ>>>", Form1.NItem(RangeA), talias_raw) OrElse MatchQx("<<<Return_StmtQ>>>", Form1.NItem(RangeA), talias_raw) OrElse _
                        MatchQx("<<<exit_StmtQ>>>", Form1.NItem(RangeA), talias_raw) OrElse MatchQx("<<<cycle_StmtQ>>>", Form1.NItem(RangeA), talias_raw) OrElse _
                        MatchQx("<<<Continue_StmtQ>>>", Form1.NItem(RangeA), talias_raw) OrElse MatchQx("<<<stop_StmtQ>>>", Form1.NItem(RangeA), talias_raw) OrElse _
                        MatchQx("<<<pause_StmtQ>>>", Form1.NItem(RangeA), talias_raw) OrElse MatchQx("<<<entry_StmtQ>>>", Form1.NItem(RangeA), talias_raw) OrElse _
                        MatchQx("<<<use_StmtQ>>>", Form1.NItem(RangeA), talias_raw))

            itabflag = (RangeA = RangeB AndAlso _
                      (MatchQx("<<<TitleQ>>>", Form1.NItem(RangeA), talias_raw) OrElse _
                      MatchQx("<<<end_program_StmtQ>>>", Form1.NItem(RangeA), talias_raw) OrElse _
                      MatchQx("<<<end_module_StmtQ>>>", Form1.NItem(RangeA), talias_raw) OrElse _
                      MatchQx("<<<end_subroutine_StmtQ>>>", Form1.NItem(RangeA), talias_raw) OrElse _
                      MatchQx("<<<end_function_StmtQ>>>", Form1.NItem(RangeA), talias_raw)))
        ElseIf Form1.ILANG = 3 Then


            ifinalflag = (MatchQx("<<<Goto_StmtQ>>>", Form1.NItem(RangeA), talias_raw) OrElse _
                        MatchQx("<<<Return_StmtQ>>>", Form1.NItem(RangeA), talias_raw) OrElse _
                        MatchQx("<<<exit_StmtQ>>>", Form1.NItem(RangeA), talias_raw) OrElse _
                        MatchQx("<<<stop_StmtQ>>>", Form1.NItem(RangeA), talias_raw) OrElse _
                        MatchQx("<<<pause_StmtQ>>>", Form1.NItem(RangeA), talias_raw) OrElse _
                        MatchQx("<<<on_StmtQ>>>", Form1.NItem(RangeA), talias_raw) OrElse _
                        MatchQx("<<<resume_StmtQ>>>", Form1.NItem(RangeA), talias_raw) OrElse _
                        MatchQx("<<<label>>>", Form1.NItem(RangeA), talias_raw))

            itabflag = (RangeA = RangeB AndAlso (MatchQx("<<<TitleQ>>>", Form1.NItem(RangeA), talias_raw) OrElse _
                            MatchQx("<<<end_subroutine_StmtQ>>>", Form1.NItem(RangeA), talias_raw) OrElse _
                            MatchQx("<<<end_function_StmtQ>>>", Form1.NItem(RangeA), talias_raw)))
        ElseIf Form1.ILANG = 4 Then

            ifinalflag = (MatchQx("<<<return_StmtQ>>>", Form1.NItem(RangeA), talias_raw))

            itabflag = (RangeA = RangeB AndAlso MatchQx("<<<TitleQ>>>", Form1.NItem(RangeA), talias_raw))
        ElseIf Form1.ILANG = 5 Then
            ifinalflag = (MatchQx("<<<Continue_StmtQ>>>", Form1.NItem(RangeA), talias_raw))

            itabflag = (RangeA = RangeB AndAlso MatchQx("<<<TitleQ>>>", Form1.NItem(RangeA), talias_raw))
        ElseIf Form1.ILANG = 6 Then

            ifinalflag = (RangeA = RangeB AndAlso MatchQx("<<<return_StmtQ>>>", Form1.NItem(RangeA), talias_raw))

            itabflag = (RangeA = RangeB AndAlso MatchQx("<<<TitleQ>>>", Form1.NItem(RangeA), talias_raw))
        ElseIf Form1.ILANG = 7 Then
            ' AndAlso binds tighter than OrElse. A class or namespace statement therefore sets
            ' ifinalflag for any range, while return and destructor lines need RangeA = RangeB.
            ifinalflag = (RangeA = RangeB AndAlso _
            (MatchQx("<<<return_StmtQ>>>", Form1.NItem(RangeA), talias_raw) OrElse _
            MatchQx("<<<Destructor>>>", Form1.NItem(RangeA), talias_raw)) OrElse _
            (MatchQx("<<<Class_StmtQ>>>", Form1.NItem(RangeA), talias_raw) OrElse _
            MatchQx("<<<NameSpace_StmtQ>>>", Form1.NItem(RangeA), talias_raw)))

            itabflag = (RangeA = RangeB AndAlso MatchQx("<<<TitleQ>>>", Form1.NItem(RangeA), talias_raw))
        ElseIf Form1.ILANG = 8 Then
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


        ' Final statements and title or end lines are sized below as single boxes, never as a Type
        ' II/III range.
        If ifinalflag OrElse itabflag Then
            iRangeB_Flag = False
            'It is impractical to compute an IForm==1 RangeB for
            'final and tabular blocks

        ElseIf MatchQx("<<<if_StmtQ>>>", Form1.NItem(RangeA), talias_raw) Then
            ' A logical IF has its own decision sizing below, so it is kept out of the range case.
            iRangeB_Flag = False
        Else
            iRangeB_Flag = (MatchQx("<<<Type_II_Blocks>>>", Form1.NItem(RangeA), talias_raw) OrElse _
             MatchQx("<<<Type_III_Blocks>>>", Form1.NItem(RangeA), talias_raw))

        End If

        ' For ILANG 6 an End Case line, and for ILANG 7 an end-function line, take no space.
        If Form1.ILANG = 6 AndAlso MatchQx("<<<End_Case_StmtQ>>>", Form1.NItem(RangeA), talias_raw) Then
            WRight = 0
            WLeft = 0
            Height = 0
        ElseIf Form1.ILANG = 7 AndAlso MatchQx("<<<end_function_StmtQ>>>", Form1.NItem(RangeA), talias_raw) Then
            WRight = 0
            WLeft = 0
            Height = 0
        ElseIf MatchQx("<<<DoLbl_StmtQ>>>", Form1.NItem(RangeA), talias_raw) Then

            '#############################################
            jfound = False

            For j As Integer = RangeA + 1 To RangeB

                Extract(j, type2raw)

                ' jfound is set by a later labelled DO in the range whose z(j, 2) equals z(RangeB,
                ' 1). In that case only the header text is measured, and one text row is added
                ' instead of two.
                If MatchQx("<<<DoLbl_StmtQ>>>", Form1.NItem(j), type2raw) AndAlso Form1.z(j, 2) = Form1.z(RangeB, 1) Then
                    jfound = True
                End If
            Next

            If jfound Then
                Extract(RangeA, talias_raw)
                Answer = PrintForm(Form1.NItem(RangeA), talias_raw)
                ' The text is centred, so half its width goes on each side. Example: a
                ' 12-character header with WFACTOR 0.5 gives 3 on each side.
                WL_TEMP = (0.5 * Len(Answer) * Form1.WFACTOR)
                WR_TEMP = WL_TEMP
                wlhold = Form1.WL_GROUP(RangeA + 1)
                wrhold = Form1.WR_GROUP(RangeA + 1)
                ht = Form1.HT_GROUP(RangeA + 1)
                ' This adds one text row and half a vsps to the body height. The other branch adds
                ' two rows and a full vsps.
                Height = ht + Form1.HFACTOR + 0.5 * Form1.vsps
                WLeft = WL_TEMP
                If wlhold > WLeft Then WLeft = wlhold
                WRight = WR_TEMP
                If wrhold > WRight Then WRight = wrhold
                WRight = WRight + Form1.hsps

            Else
                'BLOCK_TYPE_I  ,BLOCK STARTS
                Extract(RangeA, talias_raw)
                Answer = PrintForm(Form1.NItem(RangeA), talias_raw)
                wlhold = (0.5 * Len(Answer) * Form1.WFACTOR)
                WL_TEMP = wlhold
                'BLOCK_TYPE_I  ,BLOCK ENDS

                Extract(RangeB, talias_raw)
                Answer = PrintForm(Form1.NItem(RangeB), talias_raw)

                wrhold = (0.5 * Len(Answer) * Form1.WFACTOR)
                WR_TEMP = wrhold


                wlhold = Form1.WL_GROUP(RangeA + 1)
                wrhold = Form1.WR_GROUP(RangeA + 1)
                ht = Form1.HT_GROUP(RangeA + 1)
                ' Body height plus the header and end rows plus one vsps. Example: body 10,
                ' HFACTOR 1 and vsps 0.5 give 12.5. Each side is the widest of the header
                ' half-width, the end half-width and that side of the body.
                Height = ht + (2 * Form1.HFACTOR) + Form1.vsps

                WLeft = WL_TEMP

                If wlhold > WLeft Then WLeft = wlhold
                If WR_TEMP > WLeft Then WLeft = WR_TEMP

                WRight = WL_TEMP

                If wrhold > WRight Then WRight = wrhold
                If WR_TEMP > WRight Then WRight = WR_TEMP

                WRight = WRight + Form1.hsps
            End If

        ElseIf MatchQx("<<<DoU_StmtQ>>>", Form1.NItem(RangeA), talias_raw) Then
            'BLOCK_TYPE_I  ,BLOCK STARTS
            Extract(RangeA, talias_raw)
            Answer = PrintForm(Form1.NItem(RangeA), talias_raw)
            wlhold = (0.5 * Len(Answer) * Form1.WFACTOR)
            WL_TEMP = wlhold
            'BLOCK_TYPE_I  ,BLOCK ENDS

            Extract(RangeB, talias_raw)
            Answer = PrintForm(Form1.NItem(RangeB), talias_raw)
            wrhold = (0.5 * Len(Answer) * Form1.WFACTOR)
            WR_TEMP = wrhold

            wlhold = Form1.WL_GROUP(RangeA + 1)
            wrhold = Form1.WR_GROUP(RangeA + 1)
            ht = Form1.HT_GROUP(RangeA + 1)
            ' Sized the same way as a labelled DO without a matching inner DO.
            Height = ht + (2 * Form1.HFACTOR) + Form1.vsps
            WLeft = WL_TEMP
            If wlhold > WLeft Then WLeft = wlhold
            If WR_TEMP > WLeft Then WLeft = WR_TEMP
            WRight = WL_TEMP
            If wrhold > WRight Then WRight = wrhold
            If WR_TEMP > WRight Then WRight = WR_TEMP
            WRight = WRight + Form1.hsps
        ElseIf MatchQx("<<<With_StmtQ>>>", Form1.NItem(RangeA), talias_raw) Then
            'BLOCK_TYPE_I  ,BLOCK STARTS
            Extract(RangeA, talias_raw)
            Answer = PrintForm(Form1.NItem(RangeA), talias_raw)
            WL_TEMP = (0.5 * Len(Answer) * Form1.WFACTOR)
            WR_TEMP = WL_TEMP
            'BLOCK_TYPE_I  ,BLOCK ENDS

            Extract(RangeB, talias_raw)
            Answer = PrintForm(Form1.NItem(RangeB), talias_raw)
            wrhold = (0.5 * Len(Answer) * Form1.WFACTOR)
            ' The end line's half-width is kept in wrhold3 because wrhold is then reused for the
            ' body's right width.
            wrhold3 = wrhold

            wlhold = Form1.WL_GROUP(RangeA + 1)
            wrhold = Form1.WR_GROUP(RangeA + 1)
            ht = Form1.HT_GROUP(RangeA + 1)
            Height = ht + (2 * Form1.HFACTOR) + Form1.vsps
            WLeft = WL_TEMP
            If wlhold > WLeft Then WLeft = wlhold
            If wrhold3 > WLeft Then WLeft = wrhold3

            WRight = WR_TEMP
            If wrhold > WRight Then WRight = wrhold
            If wrhold3 > WRight Then WRight = wrhold3
            WRight = WRight + Form1.hsps

        ElseIf Not MatchQx("<<<Try_StmtQ>>>", Form1.NItem(RangeA), talias_raw) AndAlso _
            Not MatchQx("<<<If_HeaderQ>>>", Form1.NItem(RangeA), talias_raw) AndAlso _
            Not MatchQx("<<<Else_StmtQ>>>", Form1.NItem(RangeA), talias_raw) Then

            If MatchQx("<<<if_StmtQ>>>", Form1.NItem(RangeA), talias_raw) Then

                ReDim type2raw(1000), type3raw(1000)
                ' Splits the logical IF into its condition (jthis tokens in type2raw) and its
                ' action (ilabel tokens in type3raw). ReDim without Preserve clears both arrays
                ' first, so no earlier tokens remain.
                Parse_if_stmt(Form1.NItem(RangeA), talias_raw, jthis, type2raw, ilabel, type3raw)
                If Form1.ILANG = 5 AndAlso ilabel = 1 Then
                    'convert logical_ifs like:
                    '       num) goto 21
                    'to:
                    '       num goto 21
                    ilabel = 2
                    type3raw(2) = type3raw(1)
                    type3raw(1) = "_#"
                End If
                Answer = PrintForm(jthis, type2raw)
                ' The condition box is centred: its right half plus half an hsps. Example: 20
                ' characters at WFACTOR 0.5 with hsps 2 give 5 + 1 = 6.
                WRight = (Len(Answer) * Form1.WFACTOR * (0.5) + 0.5 * Form1.hsps)

                ifortran_goto = _
                   (MatchQx("<<<goto_StmtQ>>>", ilabel, type3raw) OrElse _
                   MatchQx("<<<return_StmtQ>>>", ilabel, type3raw) OrElse _
                   MatchQx("<<<stop_StmtQ>>>", ilabel, type3raw) OrElse _
                   MatchQx("<<<exit_StmtQ>>>", ilabel, type3raw) OrElse _
                   MatchQx("<<<cycle_StmtQ>>>", ilabel, type3raw))

                If ifortran_goto Then
                    '============================================

                    Answer = PrintForm(ilabel, type3raw)
                    ' A jump action sits beside the condition. The left side holds the condition's
                    ' right part plus the full action text, and the whole fits in one text row.
                    WLeft = WRight + Len(Answer) * Form1.WFACTOR
                    Height = Form1.HFACTOR + Form1.vsps


                ElseIf MatchQx("<<<arithmetic_if_StmtQ>>>", Form1.NItem(RangeA), talias_raw) Then

                    Dim goto_list(1000) As String
                    Dim arth_stmt_len As Integer
                    ' The token list is "goto", "(", the ilabel labels, then ")". With three
                    ' labels that is six tokens, and ")" sits at index 6. ilabel must not exceed
                    ' 997 to fit the array.
                    arth_stmt_len = ilabel + 3
                    goto_list(1) = "goto"
                    goto_list(2) = "("
                    ' jthis is reused as the counter here; its earlier value is no longer needed.
                    For jthis = 1 To ilabel
                        goto_list(2 + jthis) = type3raw(jthis)
                    Next
                    goto_list(arth_stmt_len) = ")"

                    Answer = PrintForm(arth_stmt_len, goto_list)
                    WLeft = WRight + Len(Answer) * Form1.WFACTOR
                    Height = Form1.HFACTOR + Form1.vsps


                ElseIf Form1.IForm = 1 Then
                    ' IForm 1 puts the action to the right of the condition. The old right width
                    ' moves to the left side, and the right side grows by the action text plus
                    ' half an hsps. Height is two rows plus 1.5 vsps.
                    WLeft = WRight
                    Answer = PrintForm(ilabel, type3raw)
                    WRight = (WLeft + Len(Answer) * Form1.WFACTOR + 0.5 * Form1.hsps)
                    Height = 2 * Form1.HFACTOR + 1.5 * Form1.vsps

                ElseIf Form1.IForm = 2 Then
                    ' IForm 2 puts the action below. The left side is the larger of the
                    ' condition's right part and half the action text, and the right is that plus
                    ' hsps. When IForm is neither 1 nor 2, WLeft and Height are not assigned.
                    WLeft = WRight
                    Answer = PrintForm(ilabel, type3raw)
                    WLeft = maxi(WLeft, (0.5 * Len(Answer) * Form1.WFACTOR))
                    WRight = WLeft + Form1.hsps
                    Height = 2 * Form1.HFACTOR + 2 * Form1.vsps
                End If

            ElseIf MatchQx("<<<Select_Case_StmtQ>>>", Form1.NItem(RangeA), talias_raw) Then
                WLeft = Form1.WL_GROUP(RangeA + 1)
                WRight = Form1.WR_GROUP(RangeA + 1)
                ' The select header adds three text rows and 3.5 vsps to the height of its case
                ' group.
                Height = Form1.HT_GROUP(RangeA + 1) + 3 * Form1.HFACTOR + 3.5 * Form1.vsps

            ElseIf MatchQx("<<<Case_StmtQ>>>", Form1.NItem(RangeA), talias_raw) Then  'if gotos compensated
                'nyi
            ElseIf ifinalflag Then
                Height = Form1.HFACTOR + Form1.vsps
                Answer = PrintForm(Form1.NItem(RangeA), talias_raw)
                WLeft = (0.5 * Len(Answer) * Form1.WFACTOR)
                WRight = WLeft
            ElseIf itabflag Then
                Height = Form1.HFACTOR + 0.5 * Form1.vsps
                Answer = PrintForm(Form1.NItem(RangeA), talias_raw)
                WLeft = (0.5 * Len(Answer) * Form1.WFACTOR)
                WRight = WLeft

            ElseIf iRangeB_Flag Then
                If Form1.PrintFormIndex = 1 Then
                    Height = Form1.HFACTOR + Form1.vsps

                    If RangeA < RangeB Then
                        ' Str puts a leading space before a non-negative number, and Right(...,
                        ' Len - 1) drops it. Example: seq 12 and 30 give "12-30", five characters
                        ' wide.
                        Answer = Str(Form1.seq(RangeA))
                        Answer = Right(Answer, Len(Answer) - 1)
                        this = Str(Form1.seq(RangeB))
                        this = Right(this, Len(this) - 1)
                        Answer = Answer & "-" & this
                        WLeft = (0.5 * Form1.WFACTOR * Len(Answer))
                        WRight = WLeft
                    ElseIf RangeA = RangeB Then
                        'for prog, module tilte line
                        Extract(RangeA, talias_raw)
                        Answer = PrintForm(Form1.NItem(RangeA), talias_raw)
                        WLeft = (Len(Answer) * Form1.WFACTOR * (0.5))
                        WRight = WLeft
                    End If

                ElseIf Form1.PrintFormIndex = 2 Then

                    Extract(RangeB, talias_raw)
                    If Form1.ILANG = 6 AndAlso MatchQx("<<<End_Case_StmtQ>>>", Form1.NItem(RangeB), talias_raw) Then
                        ' For ILANG 6 a closing End Case line is not counted as a row. Example:
                        ' RangeA 5 and RangeB 9 give 4 rows instead of 5.
                        Height = (RangeB - RangeA) * Form1.HFACTOR + Form1.vsps
                    Else
                        Height = (RangeB - RangeA + 1) * Form1.HFACTOR + Form1.vsps
                    End If
                    WLeft = 0 : WRight = 0
                    ' The listing is centred and as wide as its longest line.
                    For jthis = RangeA To RangeB
                        Extract(jthis, talias_raw)
                        Answer = PrintForm(Form1.NItem(jthis), talias_raw)
                        wlhold = (Len(Answer) * Form1.WFACTOR * (0.5))
                        WLeft = maxi(WLeft, wlhold)
                    Next
                    WRight = WLeft
                End If

                'always may need this for else or elseif
            ElseIf Form1.ILANG = 7 AndAlso MatchQx("<<<Conditional>>>", Form1.NItem(RangeA), talias_raw) Then

                Dim condition_raw(5000) As String
                Dim label1_raw(5000) As String
                Dim label2_raw(5000) As String
                Dim strs, strs_label1 As String

                Dim ithis1, ithis2, ithis3 As Integer

                Parse_Conditional(Form1.NItem(RangeA), talias_raw, ithis1, _
                condition_raw, ithis2, label1_raw, ithis3, label2_raw)

                Answer = PrintForm(ithis1, condition_raw)
                strs_label1 = PrintForm(ithis2, label1_raw)
                strs = PrintForm(ithis3, label2_raw)

                Dim max_len As Single
                ' The box must fit both the condition plus second label with a full hsps, and the
                ' condition alone with half an hsps. The larger is halved onto each side. Example:
                ' condition 10 and label 4 characters, WFACTOR 1, hsps 2: max(16, 11) = 16, so 8
                ' each side.
                max_len = maxi((Len(Answer) + Len(strs)) * Form1.WFACTOR + Form1.hsps, Len(Answer) * Form1.WFACTOR + 0.5 * Form1.hsps)
                WRight = (0.5 * max_len)
                WLeft = WRight

                Height = (Form1.HFACTOR * 2) + Form1.vsps * 2
            End If
        End If

        'This is complex, NOT objecttype dependent so FalseFlag or TrueFlag or
        'something must be passed in on an ObjectType basis

        Erase talias_raw, type2raw

    End Sub
    ''' <summary>
    ''' Walks the lines bottom-up. At each closing END IF, END SELECT or END TRY picked out by
    ''' DetermineCase, it sizes every section of that construct from the last one upward. The order
    ''' matters because each section adds the full width of the section below it (the one at ikeep),
    ''' so that section must already be filled. Each section also reads WL_GROUP, WR_GROUP and
    ''' HT_GROUP of the line after its header, so those groups must already be sized.
    ''' </summary>
    Public Sub SizeStackUp(ByVal DPTH As Integer)
        Const MAXLEN As Integer = 10000
        Dim InData(MAXLEN), this, talias_raw(MAXLEN) As String
        Dim dcase As Integer, ikeep As Integer, jthis As Integer

        Dim Answer As String
        Dim wlhold, wrhold, ht, ht1 As Single
        Dim ithis2 As Integer
        Dim wlhold2, wrhold2, ht_temp2 As Single

        'Stacking up sizes:
        'Logic for invoking this is based on visual observations
        'as will be recalled

        For jthis = Form1.mline To 1 Step -1
            ' Inside a construct, ikeep always holds the section sized last, which is the one
            ' directly below the header being handled.
            ikeep = 0

            If Form1.DepthData(jthis) = DPTH Then 'the LabelI.b because of these may still exist in the case statement

                Extract(jthis, InData)

                dcase = DetermineCase(jthis, InData, DPTH)


                If dcase = 1 Then

                    '##############################Loop Start
                    '************************Error and Condition
                    ikeep = jthis
                    'Like: If ... Then T2
                    'The only decesion boxes inserted here.
                    For ithis2 = jthis - 1 To 1 Step -1
                        If Form1.DepthData(ithis2) = DPTH Then
                            Extract(ithis2, talias_raw)

                            If MatchQx("<<<else_StmtQ>>>", Form1.NItem(ithis2), talias_raw) Then
                                ' An ELSE on the line just above the end line has an empty body
                                ' and takes no space. Otherwise it is as big as its body group.
                                If ithis2 = jthis - 1 Then
                                    Form1.WL_SECTION(ithis2) = 0
                                    Form1.WR_SECTION(ithis2) = 0
                                    Form1.HT_SECTION(ithis2) = 0
                                    'might as well skip else MatchQx()...
                                Else
                                    Form1.WL_SECTION(ithis2) = Form1.WL_GROUP(ithis2 + 1)
                                    Form1.WR_SECTION(ithis2) = Form1.WR_GROUP(ithis2 + 1)
                                    Form1.HT_SECTION(ithis2) = Form1.HT_GROUP(ithis2 + 1)
                                End If
                                ikeep = ithis2
                            ElseIf MatchQx("<<<elseif_StmtQ>>>", Form1.NItem(ithis2), talias_raw) Then

                                'Determine the widths of this ELSEIF structure
                                'based on its content and the maximum independent
                                'width of the ELSE similarly determined as with an
                                'IF structure.
                                If ithis2 = jthis - 1 Then 'its the 1st cmplt block in tabular case
                                    ' An ELSEIF just above the end line has no body, so only its
                                    ' header text and the sections below count.
                                    wlhold2 = Form1.WL_SECTION(ikeep)
                                    wrhold2 = Form1.WR_SECTION(ikeep)
                                    ht_temp2 = Form1.HT_SECTION(ikeep)

                                    Dim iflabel_header(1000) As String
                                    Dim ielse_if_jthis As Integer

                                    Parse_if_cons_header(Form1.NItem(ithis2), talias_raw, ielse_if_jthis, iflabel_header)

                                    ' When InData starts with an integer, or its second token is
                                    ' ":", those tokens are printed before the header so the width
                                    ' includes them.
                                    If IntegerQ(InData(1)) Then
                                        this = InData(1) & " " & PrintForm(ielse_if_jthis, iflabel_header)
                                    ElseIf InData(2) = ":" Then
                                        this = InData(1) & InData(2) & " " & PrintForm(ielse_if_jthis, iflabel_header)
                                    Else
                                        this = PrintForm(ielse_if_jthis, iflabel_header)
                                    End If
                                    Dim htemp, width, widthL, widthR As Single

                                    htemp = 0.5 * Len(this) * Form1.WFACTOR
                                    width = htemp : widthL = htemp : widthR = htemp

                                    ' The right side spans this header's right half, an hsps gap
                                    ' and the full width of the section below, which is placed to
                                    ' the right. Example: header half-width 2, hsps 1, section
                                    ' below with WL 3 and WR 4 gives WR 2 + 1 + 3 + 4 = 10.
                                    wrhold = widthR + Form1.hsps + wlhold2 + wrhold2 : wlhold = widthL
                                    ht_temp2 = Form1.HT_SECTION(ikeep)
                                    ' Height is the section below plus one text row and one vsps.
                                    ht = ht_temp2 + Form1.vsps + Form1.HFACTOR
                                    Form1.WL_SECTION(ithis2) = wlhold
                                    Form1.WR_SECTION(ithis2) = wrhold
                                    Form1.HT_SECTION(ithis2) = ht
                                Else
                                    'Determine the maximum of this ELSEIF section and everything
                                    'subsequent within this construct
                                    wlhold = Form1.WL_GROUP(ithis2 + 1)
                                    wrhold = Form1.WR_GROUP(ithis2 + 1)
                                    ht1 = Form1.HT_GROUP(ithis2 + 1)
                                    wlhold2 = Form1.WL_SECTION(ikeep)
                                    wrhold2 = Form1.WR_SECTION(ikeep)
                                    ht_temp2 = Form1.HT_SECTION(ikeep)

                                    '^^^^^^^^^^^^^^^^^^^^^^
                                    'Determine the widths of this if section based on its content
                                    'the deeper level width member derived by the "container"
                                    'and the width of the next biger group if any terminal
                                    ' or one of the "sub-" if structures in a more complicated
                                    'conditional

                                    Dim iflabel_header(1000) As String
                                    Dim ielse_if_jthis As Integer

                                    Parse_if_cons_header(Form1.NItem(ithis2), talias_raw, ielse_if_jthis, iflabel_header)


                                    If IntegerQ(InData(1)) Then
                                        this = InData(1) & " " & PrintForm(ielse_if_jthis, iflabel_header)

                                    ElseIf InData(2) = ":" Then
                                        this = InData(1) & InData(2) & " " & PrintForm(ielse_if_jthis, iflabel_header)
                                    Else
                                        this = PrintForm(ielse_if_jthis, iflabel_header)
                                    End If

                                    Dim htemp, width, widthL, widthR As Single

                                    htemp = 0.5 * Len(this) * Form1.WFACTOR
                                    ' Each side is the wider of the header half-width and the body
                                    ' group's side. The height takes the taller of this body and
                                    ' the sections below, because they sit side by side.
                                    width = maxi(htemp, wrhold) : widthR = width : widthL = maxi(htemp, wlhold)

                                    wrhold = widthR + Form1.hsps + wlhold2 + wrhold2 : wlhold = widthL
                                    ht = maxi(ht1, ht_temp2) + Form1.vsps + Form1.HFACTOR
                                    '================================================
                                    Form1.WL_SECTION(ithis2) = wlhold
                                    Form1.WR_SECTION(ithis2) = wrhold
                                    Form1.HT_SECTION(ithis2) = ht

                                End If
                                ikeep = ithis2

                            ElseIf MatchQx("<<<If_HeaderQ>>>", Form1.NItem(ithis2), talias_raw) Then
                                'calculate the widths of this entire if structure based on
                                'it's content, the maximum width of the containing
                                'independent elseif structure  and the maximum independant
                                'width of the next bigger block of statements.              ,
                                If ithis2 = jthis - 1 Then 'its the 1st cmplt block in tabular case
                                    wlhold2 = Form1.WL_SECTION(ikeep)
                                    wrhold2 = Form1.WR_SECTION(ikeep)
                                    ht_temp2 = Form1.HT_SECTION(ikeep)


                                    Dim iflabel_header(1000) As String
                                    Dim if_jthis As Integer

                                    Parse_if_cons_header(Form1.NItem(ithis2), talias_raw, if_jthis, iflabel_header)

                                    If IntegerQ(InData(1)) Then
                                        this = InData(1) & " " & PrintForm(if_jthis, iflabel_header)
                                    ElseIf InData(2) = ":" Then
                                        this = InData(1) & InData(2) & " " & PrintForm(if_jthis, iflabel_header)
                                    Else
                                        this = PrintForm(if_jthis, iflabel_header)
                                    End If

                                    Dim htemp, width, widthL, widthR As Single

                                    htemp = 0.5 * Len(this) * Form1.WFACTOR
                                    width = htemp : widthL = width : widthR = width

                                    wrhold = widthR + Form1.hsps + wlhold2 + wrhold2 : wlhold = widthL
                                    ht_temp2 = Form1.HT_SECTION(ikeep)
                                    ht = ht_temp2 + Form1.vsps + Form1.HFACTOR
                                    Form1.WL_SECTION(ithis2) = wlhold
                                    Form1.WR_SECTION(ithis2) = wrhold
                                    Form1.HT_SECTION(ithis2) = ht

                                Else
                                    '^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^
                                    'Determine the maximum of this IF section and everything
                                    'subsequent within this construct

                                    wlhold = Form1.WL_GROUP(ithis2 + 1)
                                    wrhold = Form1.WR_GROUP(ithis2 + 1)
                                    ht1 = Form1.HT_GROUP(ithis2 + 1)
                                    wlhold2 = Form1.WL_SECTION(ikeep)
                                    wrhold2 = Form1.WR_SECTION(ikeep)
                                    ht_temp2 = Form1.HT_SECTION(ikeep)

                                    '^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^
                                    'Determine the widths of this if section based on its content
                                    'the deeper level width member derived by the "container"
                                    'and the width of the next biger group if any terminal
                                    'or one of the "sub-" if structures in a more complicated
                                    'conditional

                                    Dim iflabel_header(1000) As String
                                    Dim ielse_if_jthis As Integer

                                    Parse_if_cons_header(Form1.NItem(ithis2), talias_raw, ielse_if_jthis, iflabel_header)


                                    If IntegerQ(InData(1)) Then
                                        this = InData(1) & " " & PrintForm(ielse_if_jthis, iflabel_header)
                                    ElseIf VarQ(InData(1)) AndAlso InData(2) = ":" Then
                                        this = InData(1) & InData(2) & " " & PrintForm(ielse_if_jthis, iflabel_header)
                                    Else
                                        this = PrintForm(ielse_if_jthis, iflabel_header)
                                    End If

                                    Dim htemp, widthL, widthR As Single

                                    htemp = 0.5 * Len(this) * Form1.WFACTOR
                                    widthR = maxi(htemp, wrhold)
                                    widthL = maxi(htemp, wlhold)

                                    wrhold = widthR + Form1.hsps + wlhold2 + wrhold2 : wlhold = widthL

                                    ht = maxi(ht1, ht_temp2) + Form1.vsps + Form1.HFACTOR
                                    Form1.WL_SECTION(ithis2) = wlhold
                                    Form1.WR_SECTION(ithis2) = wrhold
                                    Form1.HT_SECTION(ithis2) = ht

                                    '^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^
                                    'The independent if is the end of a stack-up: Block size equals group size

                                End If
                                ' The IF header closes the stack, so its block size is the whole
                                ' construct's section size.
                                Form1.WL_BLOCK(ithis2) = Form1.WL_SECTION(ithis2)
                                Form1.WR_BLOCK(ithis2) = Form1.WR_SECTION(ithis2)
                                Form1.HT_BLOCK(ithis2) = Form1.HT_SECTION(ithis2)

                                ' Setting jthis to the IF header makes the outer Step -1 loop
                                ' resume on the line just above the whole construct, so its
                                ' sections are not walked through again.
                                jthis = ithis2
                                Exit For
                            End If

                        End If

                    Next

                ElseIf dcase = 3 Then
                    'calculate this section as a decision box
                    'generate widths of this if structure based
                    'on its content, the maximum width of the
                    'containing independent elseif structure and the
                    'maximum independent width of the next bigger block of statements.




                    'This section is an IF section and is not followed
                    'by an else to mark the end of a construct, (logic here is based
                    'on what we forgot when initializing at the top) no raw arrs


                    '###############################   Loop  Start
                    '*********************************PriorSect Prcoesssing
                    ikeep = jthis
                    For ithis2 = jthis - 1 To 1 Step -1
                        If Form1.DepthData(ithis2) = DPTH Then

                            Extract(ithis2, talias_raw)
                            'Note this switch covers everything above IF on the same level
                            If MatchQx("<<<Finally_StmtQ>>>", Form1.NItem(ithis2), talias_raw) Then
                                'The following assumes FINALLY start the DPTH block                              

                                wlhold = Form1.WL_GROUP(ithis2 + 1)
                                wrhold = Form1.WR_GROUP(ithis2 + 1)
                                ' Height is the body group plus one text row and one vsps.
                                ht = Form1.HT_GROUP(ithis2 + 1) + Form1.HFACTOR + Form1.vsps
                                ' FINALLY keeps at least 3.5 character widths on each side, 7 in
                                ' all, even with a narrow or empty body. Example: WFACTOR 2 gives
                                ' a minimum of 7 per side.
                                If wlhold < 3.5 * Form1.WFACTOR Then wlhold = 3.5 * Form1.WFACTOR
                                If wrhold < 3.5 * Form1.WFACTOR Then wrhold = 3.5 * Form1.WFACTOR
                                Form1.WL_SECTION(ithis2) = wlhold
                                Form1.WR_SECTION(ithis2) = wrhold
                                Form1.HT_SECTION(ithis2) = ht
                                ikeep = ithis2
                                'We almost have a group to process
                                'for sizes
                            ElseIf MatchQx("<<<Catch_StmtQ>>>", Form1.NItem(ithis2), talias_raw) Then

                                'Determine the widths of this Catch structure
                                'based on its content and the maximum independent
                                'width of the final IF  similarly determined

                                wlhold = Form1.WL_GROUP(ithis2 + 1)
                                wrhold = Form1.WR_GROUP(ithis2 + 1)
                                ht1 = Form1.HT_GROUP(ithis2 + 1)
                                wlhold2 = Form1.WL_SECTION(ikeep)
                                wrhold2 = Form1.WR_SECTION(ikeep)
                                ht_temp2 = Form1.HT_SECTION(ikeep)

                                '    TRY
                                '        this is Try clause
                                '    CATCH this is followed by a "catch header"
                                '        this is catch clause. This is "within group."
                                '   END TRY
                                Dim catch_header(1000) As String
                                Dim catch_jthis As Integer

                                Parse_try_cons_header(Form1.NItem(ithis2), talias_raw, catch_jthis, catch_header)

                                If IntegerQ(InData(1)) Then
                                    this = InData(1) & " " & PrintForm(catch_jthis, catch_header)

                                ElseIf InData(2) = ":" Then
                                    this = InData(1) & InData(2) & " " & PrintForm(catch_jthis, catch_header)

                                Else
                                    this = PrintForm(catch_jthis, catch_header)
                                End If

                                Dim htemp, widthL, widthR As Single

                                htemp = 0.5 * Len(this) * Form1.WFACTOR
                                widthR = maxi(htemp, wrhold)
                                widthL = maxi(htemp, wlhold)

                                ' CATCH is sized like ELSEIF, with the section below placed to its
                                ' right.
                                wrhold = widthR + Form1.hsps + wlhold2 + wrhold2 : wlhold = widthL

                                ht = maxi(ht1, ht_temp2) + Form1.vsps + Form1.HFACTOR
                                Form1.WL_SECTION(ithis2) = wlhold
                                Form1.WR_SECTION(ithis2) = wrhold
                                Form1.HT_SECTION(ithis2) = ht

                                ikeep = ithis2

                            ElseIf MatchQx("<<<Try_StmtQ>>>", Form1.NItem(ithis2), talias_raw) Then

                                'Try is always a top border of a stack, Try is the start of a block.
                                'Determine the widths of this try structure based on its
                                'content, the maximum independent width of the
                                'Catch or and the maximum independent width of the next
                                'bigger block of statements.

                                wlhold = Form1.WL_GROUP(ithis2 + 1)
                                wrhold = Form1.WR_GROUP(ithis2 + 1)
                                ht1 = Form1.HT_GROUP(ithis2 + 1)
                                wlhold2 = Form1.WL_SECTION(ikeep)
                                wrhold2 = Form1.WR_SECTION(ikeep)
                                ht_temp2 = Form1.HT_SECTION(ikeep)

                                Dim catch_header(1000) As String
                                Dim catch_jthis As Integer

                                Parse_try_cons_header(Form1.NItem(ithis2), talias_raw, catch_jthis, catch_header)

                                If IntegerQ(InData(1)) Then
                                    this = InData(1) & " " & PrintForm(catch_jthis, catch_header)
                                ElseIf VarQ(InData(1)) AndAlso InData(2) = ":" Then
                                    this = InData(1) & InData(2) & " " & PrintForm(catch_jthis, catch_header)
                                Else
                                    this = PrintForm(catch_jthis, catch_header)
                                End If

                                Dim htemp, widthL, widthR As Single

                                htemp = 0.5 * Len(this) * Form1.WFACTOR
                                widthR = maxi(htemp, wrhold)
                                widthL = maxi(htemp, wlhold)

                                wrhold = widthR + Form1.hsps + wlhold2 + wrhold2 : wlhold = widthL

                                ht = maxi(ht1, ht_temp2) + Form1.vsps + Form1.HFACTOR

                                Form1.WL_SECTION(ithis2) = wlhold
                                Form1.WR_SECTION(ithis2) = wrhold
                                Form1.HT_SECTION(ithis2) = ht
                                ' TRY ends the stack. Its block takes the section size, and the
                                ' outer loop resumes above the TRY.
                                Form1.WL_BLOCK(ithis2) = Form1.WL_SECTION(ithis2)
                                Form1.WR_BLOCK(ithis2) = Form1.WR_SECTION(ithis2)
                                Form1.HT_BLOCK(ithis2) = Form1.HT_SECTION(ithis2)
                                jthis = ithis2
                                Exit For


                            End If
                        End If

                    Next

                End If

            ElseIf Form1.DepthData(jthis) = DPTH - 1 Then
                'see if this section is a terminal section of an independent
                'SELECT_CASE. If so, update the structure widths based
                'on its content and the maximum independent width
                'of the final case block.

                Extract(jthis, InData)

                ' A line one level up is checked for the END SELECT that closes CASE sections at
                ' DPTH.
                dcase = DetermineCase(jthis, InData, DPTH - 1)


                If dcase = 2 Then

                    'This section is the terminal case alternative of a SELECT
                    'CASE yet to be treated as an independent
                    'structure. Asymmetry can occur only when a block
                    'other than the default Case has a very width conditional.
                    'This might not occur except for really wide options (enumerations)
                    'on the CASE header line AND IS LIMITED TO 1 level of TESTING BY
                    'RULES, not everything is an Element of the Model.
                    Dim wltmp, wrtmp As Single
                    wltmp = 0
                    wrtmp = 0
                    ikeep = jthis
                    For ithis2 = jthis - 1 To 1 Step -1
                        Extract(ithis2, talias_raw)
                        If Form1.DepthData(ithis2) = DPTH Then
                            If MatchQx("<<<Case_StmtQ>>>", Form1.NItem(ithis2), talias_raw) Then

                                'More generally, CASE_HEADER'S WIDTH (could be more generally
                                'determined than just checking the default case) item (width
                                'wth of the center of its bubble) should be computed to ensure
                                'it fits in the assigned block width.

                                'NO: If it doesnt fit, the block
                                'has to be worked up. The "minimum" width of the base
                                'of the stack is then enlarged accordingly (timely) to the
                                'width needed for the worst case horizontal width.

                                Answer = PrintForm(Form1.NItem(ithis2), talias_raw)
                                ' wlhold is the full width of the CASE text or of its body group
                                ' (WL + WR), whichever is larger.
                                wlhold = Len(Answer) * Form1.WFACTOR
                                wlhold = maxi(wlhold, Form1.WL_GROUP(ithis2 + 1) + Form1.WR_GROUP(ithis2 + 1))

                                ' Widths accumulate upward. Each CASE's WL_SECTION is the
                                ' WL_SECTION of the section below plus its own width plus half an
                                ' hsps. Example: 10 below, own width 6 and hsps 2 give 17, so its
                                ' block gets 8.5 on each side.
                                wrtmp = Form1.WL_SECTION(ikeep) + wlhold + 0.5 * Form1.hsps


                                ' wltmp carries a height here: the taller of the section below and
                                ' this case's body group.
                                wltmp = maxi(Form1.HT_SECTION(ikeep), Form1.HT_GROUP(ithis2 + 1))

                                Form1.WL_SECTION(ithis2) = wrtmp
                                Form1.HT_SECTION(ithis2) = wltmp
                                ' The block is centred, with half the accumulated width on each
                                ' side.
                                Form1.WL_BLOCK(ithis2) = 0.5 * Form1.WL_SECTION(ithis2)
                                Form1.WR_BLOCK(ithis2) = Form1.WL_BLOCK(ithis2)
                                Form1.HT_BLOCK(ithis2) = wltmp
                                ikeep = ithis2

                            End If
                        End If
                        'This ends the Case level searching loop
                    Next

                End If

            End If

        Next

        Erase InData, talias_raw

    End Sub
    ''' <summary>
    ''' Given a closing END IF, END SELECT or END TRY at depth DPTH, this finds the nearest line
    ''' above at the same depth. It returns 1 for ELSE, ELSEIF or an IF header, 2 for SELECT CASE,
    ''' and 3 for CATCH or FINALLY. It returns 0 when line i is not at DPTH, is not such an end
    ''' line, or has no match above. The result is an Object that the caller stores as a number.
    ''' </summary>
    Public Function DetermineCase(ByVal i As Integer, _
                                  ByVal XLine() As String, _
                                  ByVal DPTH As Integer) As Object
        Dim wgroup(1000) As String, ithis As Integer
        '===========================================
        DetermineCase = 0
        '* I Corresponds to END+ line(i)
        If Form1.DepthData(i) = DPTH Then
            If MatchQx("<<<Endif_StmtQ>>>", Form1.NItem(i), XLine) OrElse _
                MatchQx("<<<End_Select_StmtQ>>>", Form1.NItem(i), XLine) OrElse _
                MatchQx("<<<End_Try_StmtQ>>>", Form1.NItem(i), XLine) Then
                'The double lists are as at old line 425
                '*** FIND THE LAST IF START BLOCK BELOW  ***
                For ithis = i - 1 To 1 Step -1
                    ' Lines at other depths are skipped, so nested constructs never decide the
                    ' type.
                    If Form1.DepthData(ithis) = DPTH Then
                        Extract(ithis, wgroup)
                        '***************
                        'The biggest of the IF or CASE
                        'loops is determined for each
                        'level and the lower numbered
                        'end line value is assigned.
                        'There are occassions however,
                        'in the case of embedding, where
                        'what appears to be the bigger
                        'block does not match  same block's
                        'end {=MAX(LAST_END(1), matching
                        'end match}. We are guarenteed that if
                        'the matched start:end appears concatenated
                        ''as a unit, there is at least one start
                        'block on the same level which
                        'would never appear in a case statement
                        'which is actually the other case.
                        ' the widths along a path must equal one another, on each
                        'if a basic block.  This is filled in with decisions or
                        If MatchQx("<<<Else_StmtQ>>>", Form1.NItem(ithis), wgroup) OrElse _
                            MatchQx("<<<ElseIf_StmtQ>>>", Form1.NItem(ithis), wgroup) OrElse _
                            MatchQx("<<<If_HeaderQ>>>", Form1.NItem(ithis), wgroup) Then
                            'result = IF_GROUP_TYPE, NBlock_GROUP(ithis) = N_IF_BLOCKS
                            DetermineCase = 1
                            Exit For
                        ElseIf MatchQx("<<<Select_Case_StmtQ>>>", Form1.NItem(ithis), wgroup) Then
                            'result = CASE_GROUP_TYPE
                            DetermineCase = 2
                            Exit For
                        ElseIf MatchQx("<<<Catch_StmtQ>>>", Form1.NItem(ithis), wgroup) OrElse _
                            MatchQx("<<<Finally_StmtQ>>>", Form1.NItem(ithis), wgroup) Then
                            DetermineCase = 3
                            Exit For
                        End If
                    End If
                Next
            End If
        End If

    End Function
End Module
