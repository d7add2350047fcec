Module Module11
    ''' <summary>
    ''' VSL_Show reads one CSV whose fields are separated by the DL marker. It appends a PAGE block
    ''' to Form1.OutFile_DAT with one entry per shape row, then joins the segment rows into as few
    ''' polylines as it can and writes them under "Lines". Rtmax and Hgt give the page extent before
    ''' a 20-unit margin. Every output coordinate is divided by 72, and every y is flipped against
    ''' Hgt + 20 so that y grows upward in the output.
    ''' </summary>
    Public Sub VSL_Show(ByVal Out As String, ByVal Rtmax As Single, ByVal Hgt As Single)
        Dim i As Integer
        Dim NPath As Long
        Dim TypeD() As Integer
        Dim ColorD() As Integer
        Dim DashStyleD() As Integer
        Dim B() As String
        Dim BX() As String
        Dim XD() As Single
        Dim YD() As Single
        Dim LayerD() As Integer
        Dim UnsedD() As Single

        Dim DL As String
        Dim XR(), YR(), ZD(), DP() As Single

        Dim j As Integer
        Dim Jj As Integer
        Dim n0 As Integer
        Dim NNode() As Integer
        Dim ND1() As Integer
        Dim XX1() As Single
        Dim YY1() As Single
        Dim ND() As Integer
        Dim TmpStr As String
        Dim TmpF As String
        Dim TmpSNG, TmpSN2 As Single

        ' Rows are stored from index 1 and index 0 stays empty, one slot for each line of the file.
        Dim NRec As Integer = System.IO.File.ReadAllLines(Form1.InDirName & "\" & Out & ".csv").Length
        ' Sizing every array with NRec, the file's line count, keeps index i inside the bounds,
        ' since the read loop below advances i once per line of the same file.
        ReDim XD(NRec)
        ReDim YD(NRec)
        ReDim TypeD(NRec)
        ReDim LayerD(NRec)
        ReDim ColorD(NRec)
        ReDim DashStyleD(NRec)
        ReDim XX1(NRec)
        ReDim YY1(NRec)


        ReDim BX(NRec)
        ReDim B(NRec)
        ReDim XR(NRec)
        ReDim YR(NRec)
        ReDim ZD(NRec)
        ReDim DP(NRec)
        ReDim UnsedD(NRec)
        ReDim NNode(NRec)
        ReDim ND1(NRec)
        ReDim ND(NRec)

        ' DL separates fields both when parsing input rows and when joining the fields of the PAGE
        ' header and shape lines.
        DL = "##__delim__##"

        'OPEN FOR CSV FILE
        Dim myCSV As New System.IO.FileStream(Form1.InDirName & "\" & Out & ".csv", IO.FileMode.Open, IO.FileAccess.Read, IO.FileShare.None)
        Dim readCSV As New System.IO.StreamReader(myCSV)
        i = 1
        Try
        ' Each line starts with a type code: 100 marks a line segment given by two points, and
        ' below 100 a shape. Any code above 100 reads nothing further, but its slot is still used.
        ' Fields are taken in a fixed order by successive TakeHead calls, so the CSV column order
        ' must match these calls exactly.
        While (readCSV.Peek() <> -1)
            TmpStr = readCSV.ReadLine()
            'Read Data From file and geometry information
            Call TakeHead(TmpStr, DL, TmpF)
            TypeD(i) = CInt(Val(TmpF))
            If (TypeD(i) = 100) Then 'Node
                Call TakeHead(TmpStr, DL, TmpF)
                XX1(i) = CSng(Val(TmpF))
                Call TakeHead(TmpStr, DL, TmpF)
                YY1(i) = CSng(Val(TmpF))
                Call TakeHead(TmpStr, DL, TmpF)
                XD(i) = CSng(Val(TmpF))
                Call TakeHead(TmpStr, DL, TmpF)
                YD(i) = CSng(Val(TmpF))
                Call TakeHead(TmpStr, DL, TmpF)
                ND1(i) = CInt(Val(TmpF))
                Call TakeHead(TmpStr, DL, TmpF)
                ' NNode and ND become the per-line values carried through merging as MD1 and NON1;
                ' MatchConnect2 only joins lines whose NNode values match.
                NNode(i) = CInt(Val(TmpF))
                Call TakeHead(TmpStr, DL, TmpF)
                ND(i) = CInt(Val(TmpF))
            ElseIf (TypeD(i) < 100) Then  'objects
                ' n0 records the last node row before a shape row and later becomes the segment
                ' count, so node rows are expected to fill rows 1 to n0 ahead of the shapes. At i
                ' = 1 the check reads slot 0, which is 0 by default, so a file starting with a
                ' shape does not set n0 there. If no shape row follows a node row, n0 stays 0 and
                ' the Lines section gets a count of 0.
                If (TypeD(i - 1) = 100 AndAlso TypeD(i) < 100) Then
                    n0 = i - 1
                End If
                Call TakeHead(TmpStr, DL, TmpF)
                XR(i) = CSng(Val(TmpF))
                Call TakeHead(TmpStr, DL, TmpF)
                YR(i) = CSng(Val(TmpF))
                Call TakeHead(TmpStr, DL, TmpF)
                ZD(i) = CSng(Val(TmpF))
                Call TakeHead(TmpStr, DL, TmpF)
                DP(i) = CSng(Val(TmpF))
                Call TakeHead(TmpStr, DL, TmpF)
                BX(i) = TmpF
                ' With ILANG equal to 5, a leading "_#" is removed from the label, so "_#Start" is
                ' written as "Start"; other settings keep the label as read.
                If Form1.ILANG = 5 Then
                    If Left(BX(i), 2) = "_#" Then
                        TmpF = Right(BX(i), Len(BX(i)) - 2)
                        BX(i) = TmpF
                    End If
                End If
                Call TakeHead(TmpStr, DL, TmpF)
                UnsedD(i) = CSng(Val(TmpF))
                Call TakeHead(TmpStr, DL, TmpF)
                LayerD(i) = CInt(Val(TmpF))
                Call TakeHead(TmpStr, DL, TmpF)
                ColorD(i) = CInt(Val(TmpF))
                Call TakeHead(TmpStr, DL, TmpF)
                DashStyleD(i) = CInt(Val(TmpF))
                ' The trailing field is read into B only for shape types 1 and above; type 0 and
                ' negative codes stop after the dash style field.
                If TypeD(i) >= 1 Then
                    Call TakeHead(TmpStr, DL, B(i))
                End If
            End If
            i = i + 1
        End While
        Finally
            readCSV.Close()
            myCSV.Close()
        End Try
        ' NPath counts every line read, including node rows and codes above 100; the shape loop
        ' filters them again by type.
        NPath = i - 1

        ' Append mode means each call adds one more PAGE block after whatever the file already
        ' holds.
        Dim fs As New System.IO.FileStream(Form1.OutFile_DAT, IO.FileMode.Append, IO.FileAccess.Write, IO.FileShare.None)
        Dim sw As New System.IO.StreamWriter(fs)
        Try
        TmpStr = "PAGE"
        sw.WriteLine(TmpStr)
        ' With Rtmax = 700 and Hgt = 520, the header reads Out, 10 and 7.5, each number with the
        ' leading space Str gives to non-negative values. Str also always writes a period as the
        ' decimal separator, whatever the culture.
        TmpStr = Out & DL & Str((Rtmax + 20) / 72.0) & DL & Str((Hgt + 20) / 72.0)
        sw.WriteLine(TmpStr)

        Dim IB, IG, IR As Integer

        For i = 1 To NPath
            If TypeD(i) < 100 Then
                ' Types 1, 2, 3 and 6 are written as names, 0 as "0", and any other code below 100
                ' as its number; type 0 also has its UnsedD value forced to 5.0 before output.
                If TypeD(i) = 0 Then
                    TmpStr = "0"
                    UnsedD(i) = 5.0
                ElseIf TypeD(i) = 1 Then
                    TmpStr = "Process"
                ElseIf TypeD(i) = 2 Then
                    TmpStr = "Decision"
                ElseIf TypeD(i) = 3 Then
                    TmpStr = "Preparation"
                ElseIf TypeD(i) = 6 Then
                    TmpStr = "Terminator"
                Else
                    TmpStr = CStr(TypeD(i))
                End If
                sw.WriteLine(TmpStr)

                ' ColorD, DashStyleD and LayerD are each split by ARGB2RGB into three integers;
                ' the output line places the layer triple first, then the color triple, then the
                ' dash-style triple.
                Call ARGB2RGB(ColorD(i), IR, IG, IB)
                Dim ir_2, ig_2, ib_2 As Integer
                Call ARGB2RGB(DashStyleD(i), ir_2, ig_2, ib_2)
                Dim ir_3, ig_3, ib_3 As Integer
                Call ARGB2RGB(LayerD(i), ir_3, ig_3, ib_3)

                ' XR and YR give the shape's left and top edges, and ZD and DP its width and
                ' height, so this is the centre. With XR = 100 and ZD = 44, x is 122/72 ≈ 1.694.
                ' With Hgt = 700, YR = 50 and DP = 20, y is 10 − 60/72 ≈ 9.167, measured from the
                ' bottom.
                TmpSNG = (XR(i) + 0.5 * ZD(i)) / 72.0
                TmpSN2 = (Hgt + 20) / 72.0 - (YR(i) + 0.5 * DP(i)) / 72.0

                ' After the label come centre x, centre y, width, height, the three triples,
                ' UnsedD and Form1.Shade, all joined with DL.
                TmpStr = BX(i) & DL & Str(TmpSNG) & DL & Str(TmpSN2) & DL & _
                         Str(ZD(i) / 72.0) & DL & Str(DP(i) / 72.0) & DL & _
                         Str(ir_3) & DL & Str(ig_3) & DL & Str(ib_3) & DL & _
                         Str(IR) & DL & Str(IG) & DL & Str(IB) & DL & Str(ir_2) & DL & Str(ig_2) & DL & Str(ib_2) & DL & _
                         Str(UnsedD(i)) & DL & Str(Form1.Shade)
                sw.WriteLine(TmpStr)
            End If


        Next i

        Dim ON1 As Integer
        Dim ONode(), NOut As Integer
        Dim CoorOut(,) As Single
        Dim MD1(), NODO1(), OD1(), NON1(), DSO1() As Integer
        Dim CO1(,) As Single

        ReDim ONode(NRec)
        ' The second dimension of 1000 caps each polyline at 500 points, since point j uses slots
        ' 2j−1 and 2j.
        ReDim CoorOut(NRec, 1000)
        ReDim OD1(NRec)
        ReDim NODO1(NRec)
        ReDim CO1(NRec, 1000)
        ReDim MD1(NRec)
        ReDim NON1(NRec)
        ReDim DSO1(NRec)
        ' Every segment row starts as a two-point polyline: slots 1–2 hold its first point and 3–4
        ' its second, and its NNode and ND values ride along as MD1 and NON1.
        ON1 = n0


        For i = 1 To ON1
            ONode(i) = 2
            CoorOut(i, 1) = XX1(i)
            CoorOut(i, 2) = YY1(i)
            CoorOut(i, 3) = XD(i)
            CoorOut(i, 4) = YD(i)
            MD1(i) = NNode(i)
            NON1(i) = ND(i)
        Next i

        ' A single segment needs no merging and is copied straight to the output arrays.
        If ON1 = 1 Then
            NOut = 1
            NODO1(1) = ONode(1)
            For j = 1 To 2 * ONode(1)
                CO1(1, j) = CoorOut(1, j)
            Next j
            OD1(1) = MD1(1)
            DSO1(1) = NON1(1)
        End If
        ' A MatchConnect1 pass folds each segment into at most one neighbour, so passes repeat,
        ' feeding CO1 back into CoorOut, until the count stops changing. When the loop ends, the
        ' last pass merged nothing. CoorOut and CO1 then hold the same segments, so the next phase
        ' can start from CoorOut.
        If ON1 >= 2 Then
            Call MatchConnect1(ON1, ONode, CoorOut, MD1, NON1, NOut, NODO1, CO1, OD1, DSO1, 1)
            Do While NOut <> ON1
                ON1 = NOut
                For i = 1 To ON1
                    ONode(i) = NODO1(i)
                    For j = 1 To ONode(i)
                        CoorOut(i, 2 * j - 1) = CO1(i, 2 * j - 1)
                        CoorOut(i, 2 * j) = CO1(i, 2 * j)
                    Next j
                    MD1(i) = OD1(i)
                    NON1(i) = DSO1(i)
                Next i
                Call MatchConnect1(ON1, ONode, CoorOut, MD1, NON1, NOut, NODO1, CO1, OD1, DSO1, 1)
            Loop
        End If
        ' In the second phase, MatchConnect2 chains lines end to start when their MD1 values
        ' match, whatever their slopes, and repeats the same way until no more lines join.
        If ON1 >= 2 Then
            Call MatchConnect2(ON1, ONode, CoorOut, MD1, NON1, NOut, NODO1, CO1, OD1, DSO1, 1)
            Do While NOut <> ON1
                ON1 = NOut
                For i = 1 To ON1
                    ONode(i) = NODO1(i)
                    For j = 1 To ONode(i)
                        CoorOut(i, 2 * j - 1) = CO1(i, 2 * j - 1)
                        CoorOut(i, 2 * j) = CO1(i, 2 * j)
                    Next j
                    MD1(i) = OD1(i)
                    NON1(i) = DSO1(i)
                Next i
                Call MatchConnect2(ON1, ONode, CoorOut, MD1, NON1, NOut, NODO1, CO1, OD1, DSO1, 1)
            Loop
        End If

        '' BEGIN LINES
        sw.WriteLine("Lines")
        ' This section holds the polyline count, then for each polyline a header and a point line.
        ' The header gives its point count, MD1 value and NON1 value joined by " , ". The point
        ' line gives x,y pairs, each followed by a comma. With Hgt = 700, the point (144, 72)
        ' becomes " 2, 9,".
        TmpStr = Str(NOut)
        sw.WriteLine(TmpStr)
        For j = 1 To NOut
            TmpStr = Str(NODO1(j)) & " , " & OD1(j) & " , " & DSO1(j)
            sw.WriteLine(TmpStr)
            TmpStr = ""
            For Jj = 1 To NODO1(j)
                TmpStr = TmpStr & Str(CO1(j, 2 * Jj - 1) / 72.0) & "," & Str((Hgt + 20) / 72.0 - CO1(j, 2 * Jj) / 72.0) & ","
            Next Jj
            sw.WriteLine(TmpStr)
        Next j

        Finally
            sw.Close()
            fs.Close()
        End Try

    End Sub

    ''' <summary>
    ''' MatchConnect1 merges two-point segments that have the same slope. A later segment is joined
    ''' when an earlier one's second point meets its first point, or its second point meets the
    ''' earlier one's first point. Arrays passed ByVal still share their references, so writes land
    ''' in the caller's arrays. Only slots 1–4 are read, so every input must be a two-point line.
    ''' </summary>
    Sub MatchConnect1(ByVal NIn As Integer, ByVal NodeIn() As Integer, ByVal CoorIn(,) As Single, ByVal ColorIn() As Integer, ByVal DashStyleIn() As Integer, ByRef NOut As Integer, ByRef NodeOut() As Integer, ByRef CoorOut(,) As Single, ByRef ColorOut() As Integer, ByRef DashStyleOut() As Integer, ByVal lvl As Integer)


        Dim i As Integer
        Dim X2ST, Y2ST, X2End, Y2End, X1ST, Y1ST, X1End, Y1End As Single

        ' In the base case, the ST variables hold segment 1 and the End variables segment 2, with
        ' 1 meaning a first point and 2 a second point. For example, (0,0)-(1,1) and (1,1)-(2,2)
        ' share (1,1) with slope 1 on both and become (0,0)-(2,2), keeping segment 1's color and
        ' dash style.
        If NIn = 2 Then
            X1ST = CoorIn(1, 1)
            Y1ST = CoorIn(1, 2)
            X2ST = CoorIn(1, 3)
            Y2ST = CoorIn(1, 4)
            X1End = CoorIn(2, 1)
            Y1End = CoorIn(2, 2)
            X2End = CoorIn(2, 3)
            Y2End = CoorIn(2, 4)



            If (SamePoint(X2ST, Y2ST, X1End, Y1End) = True AndAlso _
                SameSlope(X1ST, Y1ST, X2ST, Y2ST, X1End, Y1End, X2End, Y2End) = True) Then
                NOut = 1
                NodeOut(1) = 2
                CoorOut(1, 1) = X1ST
                CoorOut(1, 2) = Y1ST
                CoorOut(1, 3) = X2End
                CoorOut(1, 4) = Y2End
                ColorOut(1) = ColorIn(1)
                DashStyleOut(1) = DashStyleIn(1)
            ElseIf (SamePoint(X2End, Y2End, X1ST, Y1ST) = True AndAlso _
                SameSlope(X1ST, Y1ST, X2ST, Y2ST, X1End, Y1End, X2End, Y2End) = True) Then
                NOut = 1
                NodeOut(1) = 2
                CoorOut(1, 1) = X1End
                CoorOut(1, 2) = Y1End
                CoorOut(1, 3) = X2ST
                CoorOut(1, 4) = Y2ST
                ColorOut(1) = ColorIn(1)
                DashStyleOut(1) = DashStyleIn(1)
            Else
                ' With no join, both segments are kept as given, each with its own color and dash
                ' style.
                NOut = 2
                NodeOut(1) = 2
                CoorOut(1, 1) = X1ST
                CoorOut(1, 2) = Y1ST
                CoorOut(1, 3) = X2ST
                CoorOut(1, 4) = Y2ST
                ColorOut(1) = ColorIn(1)
                DashStyleOut(1) = DashStyleIn(1)
                NodeOut(2) = 2
                CoorOut(2, 1) = X1End
                CoorOut(2, 2) = Y1End
                CoorOut(2, 3) = X2End
                CoorOut(2, 4) = Y2End
                ColorOut(2) = ColorIn(2)
                DashStyleOut(2) = DashStyleIn(2)
            End If
        Else
            ' In the recursive case, the first NIn−1 segments are merged first, then segment NIn
            ' is tested against each result in order. The first match extends that result in place
            ' and leaves NOut unchanged; otherwise the segment is appended. Segments that touch
            ' only at both first points, or only at both second points, are not joined.
            X1End = CoorIn(NIn, 1)
            Y1End = CoorIn(NIn, 2)
            X2End = CoorIn(NIn, 3)
            Y2End = CoorIn(NIn, 4)
            Call MatchConnect1(NIn - 1, NodeIn, CoorIn, ColorIn, DashStyleIn, NOut, NodeOut, CoorOut, ColorOut, DashStyleOut, lvl + 1)
            Dim Same As Boolean
            Same = False
            For i = 1 To NOut
                X1ST = CoorOut(i, 1)
                Y1ST = CoorOut(i, 2)
                X2ST = CoorOut(i, 3)
                Y2ST = CoorOut(i, 4)
                If (SamePoint(X2ST, Y2ST, X1End, Y1End) = True AndAlso _
                 SameSlope(X1ST, Y1ST, X2ST, Y2ST, X1End, Y1End, X2End, Y2End) = True) Then
                    CoorOut(i, 1) = X1ST
                    CoorOut(i, 2) = Y1ST
                    CoorOut(i, 3) = X2End
                    CoorOut(i, 4) = Y2End
                    Same = True
                ElseIf (SamePoint(X2End, Y2End, X1ST, Y1ST) = True AndAlso _
                 SameSlope(X1ST, Y1ST, X2ST, Y2ST, X1End, Y1End, X2End, Y2End) = True) Then
                    CoorOut(i, 1) = X1End
                    CoorOut(i, 2) = Y1End
                    CoorOut(i, 3) = X2ST
                    CoorOut(i, 4) = Y2ST
                    Same = True
                End If
                ' Exit Sub ends this level right after the first merge, so segment NIn extends at
                ' most one result; any further join waits for the next pass in VSL_Show.
                If Same = True Then
                    Exit Sub
                End If
            Next i
            If Same = False Then
                NOut = NOut + 1
                NodeOut(NOut) = 2
                CoorOut(NOut, 1) = X1End
                CoorOut(NOut, 2) = Y1End
                CoorOut(NOut, 3) = X2End
                CoorOut(NOut, 4) = Y2End
                ColorOut(NOut) = ColorIn(NIn)
                DashStyleOut(NOut) = DashStyleIn(NIn)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Two points count as the same when their straight-line distance is under 0.001, so (0,0) and
    ''' (0.0006,0.0006), about 0.00085 apart, match.
    ''' </summary>
    Function SamePoint(ByVal xa As Single, ByVal ya As Single, ByVal xb As Single, ByVal yb As Single) As Boolean

        Dim D As Single
        Dim ERR As Single

        ERR = 0.001
        D = CSng(Math.Sqrt((xa - xb) * (xa - xb) + (ya - yb) * (ya - yb)))
        SamePoint = False
        If D < ERR Then
            SamePoint = True
        End If
    End Function

    ''' <summary>
    ''' Two vertical segments match, and a vertical one never matches a non-vertical one, which
    ''' keeps the division below away from a zero run. Other slopes must be exactly equal as Single
    ''' values, with no tolerance. Since callers also require a shared point, equal slopes mean the
    ''' segments lie on one line.
    ''' </summary>
    Function SameSlope(ByVal XaStart As Single, ByVal YaStart As Single, ByVal XaEnd As Single, ByVal YaEnd As Single, ByVal XbStart As Single, ByVal YbStart As Single, ByVal XbEnd As Single, ByVal YbEnd As Single) As Boolean

        Dim SaSlop, SbSlop As Single

        If (XaEnd = XaStart) AndAlso (XbEnd = XbStart) Then
            SameSlope = True
        ElseIf (XaEnd = XaStart) AndAlso (XbEnd <> XbStart) Then
            SameSlope = False
        ElseIf (XaEnd <> XaStart) AndAlso (XbEnd = XbStart) Then
            SameSlope = False
        Else
            SaSlop = (YaEnd - YaStart) / (XaEnd - XaStart)
            SbSlop = (YbEnd - YbStart) / (XbEnd - XbStart)

            If SaSlop = SbSlop Then
                SameSlope = True
            Else
                SameSlope = False
            End If
        End If

    End Function

    ''' <summary>
    ''' MatchConnect2 chains polylines of any length: point j of a line sits in slots 2j−1 and 2j,
    ''' and NodeIn gives its point count. Lines join only when their ColorIn values are equal and
    ''' one line's last point meets the other's first point. The shared point is kept once, so the
    ''' joined count is the sum minus one. Slope is not checked, so bends are allowed.
    ''' </summary>
    Sub MatchConnect2(ByVal NIn As Integer, ByVal NodeIn() As Integer, ByVal CoorIn(,) As Single, ByVal ColorIn() As Integer, ByVal DashStyleIn() As Integer, ByRef NOut As Integer, ByRef NodeOut() As Integer, ByRef CoorOut(,) As Single, ByRef ColorOut() As Integer, ByRef DashStyleOut() As Integer, ByVal lvl As Integer)

        Dim i, j, k As Integer
        Dim X1EndST, X2EndST, Y1EndST, Y2EndST, X1ENDed, X2ENDed, Y1ENDED, Y2ENDed As Single
        Dim XX() As Single
        Dim Same1, Same2 As Boolean

        If NIn = 2 Then
            X1EndST = CoorIn(1, 1)
            Y1EndST = CoorIn(1, 2)
            X2EndST = CoorIn(1, 2 * NodeIn(1) - 1)
            Y2EndST = CoorIn(1, 2 * NodeIn(1))
            X1ENDed = CoorIn(2, 1)
            Y1ENDED = CoorIn(2, 2)
            X2ENDed = CoorIn(2, 2 * NodeIn(2) - 1)
            Y2ENDed = CoorIn(2, 2 * NodeIn(2))
            If (SamePoint(X2EndST, Y2EndST, X1ENDed, Y1ENDED) = True) AndAlso ColorIn(1) = ColorIn(2) Then
                NOut = 1
                NodeOut(1) = NodeIn(1) + NodeIn(2) - 1
                For j = 1 To NodeIn(1)
                    CoorOut(1, 2 * j - 1) = CoorIn(1, 2 * j - 1)
                    CoorOut(1, 2 * j) = CoorIn(1, 2 * j)

                Next j
                k = 2 * NodeIn(1) - 2
                For j = 1 To NodeIn(2)
                    CoorOut(1, k + 2 * j - 1) = CoorIn(2, 2 * j - 1)
                    CoorOut(1, k + 2 * j) = CoorIn(2, 2 * j)
                Next j
                ColorOut(1) = ColorIn(1)
                DashStyleOut(1) = DashStyleIn(1)
            ElseIf (SamePoint(X2ENDed, Y2ENDed, X1EndST, Y1EndST) = True) AndAlso ColorIn(1) = ColorIn(2) Then
                NOut = 1
                NodeOut(1) = NodeIn(1) + NodeIn(2) - 1
                For j = 1 To NodeIn(2)
                    CoorOut(1, 2 * j - 1) = CoorIn(2, 2 * j - 1)
                    CoorOut(1, 2 * j) = CoorIn(2, 2 * j)
                Next j
                k = 2 * NodeIn(2) - 2
                For j = 1 To NodeIn(1)
                    CoorOut(1, k + 2 * j - 1) = CoorIn(1, 2 * j - 1)
                    CoorOut(1, k + 2 * j) = CoorIn(1, 2 * j)
                Next j
                ColorOut(1) = ColorIn(1)
                DashStyleOut(1) = DashStyleIn(1)
            Else
                NOut = 2
                NodeOut(1) = NodeIn(1)
                For j = 1 To 2 * NodeIn(1)
                    CoorOut(1, j) = CoorIn(1, j)
                Next j
                ColorOut(1) = ColorIn(1)
                DashStyleOut(1) = DashStyleIn(1)
                NodeOut(2) = NodeIn(2)
                For j = 1 To 2 * NodeIn(2)
                    CoorOut(2, j) = CoorIn(2, j)
                Next j
                ColorOut(2) = ColorIn(2)
                DashStyleOut(2) = DashStyleIn(2)
            End If
        Else
            ' XX holds a copy of the matched result while the new line is written ahead of it;
            ' like CoorOut, it fits 500 points.
            ReDim XX(1000)
            X1ENDed = CoorIn(NIn, 1)
            Y1ENDED = CoorIn(NIn, 2)
            X2ENDed = CoorIn(NIn, 2 * NodeIn(NIn) - 1)
            Y2ENDed = CoorIn(NIn, 2 * NodeIn(NIn))
            Call MatchConnect2(NIn - 1, NodeIn, CoorIn, ColorIn, DashStyleIn, NOut, NodeOut, CoorOut, ColorOut, DashStyleOut, lvl + 1)
            ' Only results whose color equals the new line's are tried. Same1 appends the new line
            ' after result i, and Same2 puts it in front. Either way, Exit Sub returns right after
            ' one join.
            For i = 1 To NOut
                If ColorOut(i) = ColorIn(NIn) Then
                    X1EndST = CoorOut(i, 1)
                    Y1EndST = CoorOut(i, 2)
                    X2EndST = CoorOut(i, 2 * NodeOut(i) - 1)
                    Y2EndST = CoorOut(i, 2 * NodeOut(i))
                    Same1 = SamePoint(X2EndST, Y2EndST, X1ENDed, Y1ENDED)
                    Same2 = SamePoint(X2ENDed, Y2ENDed, X1EndST, Y1EndST)
                    If Same1 = True Then
                        k = 2 * NodeOut(i) - 2
                        For j = 1 To NodeIn(NIn)
                            CoorOut(i, k + 2 * j - 1) = CoorIn(NIn, 2 * j - 1)
                            CoorOut(i, k + 2 * j) = CoorIn(NIn, 2 * j)
                        Next j
                        NodeOut(i) = NodeOut(i) + NodeIn(NIn) - 1
                        Exit Sub
                    ElseIf Same2 Then
                        For j = 1 To NodeOut(i)
                            XX(2 * j - 1) = CoorOut(i, 2 * j - 1)
                            XX(2 * j) = CoorOut(i, 2 * j)
                        Next j
                        For j = 1 To NodeIn(NIn)
                            CoorOut(i, 2 * j - 1) = CoorIn(NIn, 2 * j - 1)
                            CoorOut(i, 2 * j) = CoorIn(NIn, 2 * j)
                        Next j
                        k = 2 * NodeIn(NIn) - 2
                        For j = 1 To NodeOut(i)
                            CoorOut(i, k + 2 * j - 1) = XX(2 * j - 1)
                            CoorOut(i, k + 2 * j) = XX(2 * j)
                        Next j
                        NodeOut(i) = NodeOut(i) + NodeIn(NIn) - 1
                        Exit Sub
                    End If
                End If
            Next i
            ' With no join, the new line becomes its own result with its own color and dash style.
            NOut = NOut + 1
            NodeOut(NOut) = NodeIn(NIn)
            For j = 1 To NodeIn(NIn)
                CoorOut(NOut, 2 * j - 1) = CoorIn(NIn, 2 * j - 1)
                CoorOut(NOut, 2 * j) = CoorIn(NIn, 2 * j)
            Next j
            ColorOut(NOut) = ColorIn(NIn)
            DashStyleOut(NOut) = DashStyleIn(NIn)
        End If
    End Sub
End Module
