Option Strict Off
Option Explicit On
Imports Microsoft.Office.Core
Module XL_Display
    Sub XL_Show(ByVal Out As String)
        ' Records are stored from index 1, one slot per file line.
        Dim NRec As Integer = IO.File.ReadAllLines(Form1.InDirName & "\" & Out & ".csv").Length
        Dim MNo(NRec) As Integer
        Dim LFn(NRec), TPn(NRec), WDn(NRec), HTn(NRec) As Single
        Dim TS, TXNm(NRec) As String
        Dim FGn(NRec), BGn(NRec), BDRn(NRec) As Integer
        Dim SIZn(NRec) As Single
        Dim X1n(NRec), y1n(NRec), X2n(NRec), y2n(NRec) As Single
        Dim ASn(NRec), LTn(NRec), Ccn(NRec) As Integer
        Form1.MyWorkSheet = Form1.MyWorkBook.Sheets.Add()
        ' Keeps only the last 31 characters because Excel rejects longer sheet names.
        Form1.MyWorkSheet.Name = Right(Out, 31)
        Form1.objXL.Application.ActiveWindow.DisplayGridlines = False
        Dim delim, buf As String
        ' Separates fields within one line; a text field may also hold the "$%^&^%$" separator
        ' that TxtOut splits on later.
        delim = "##__delim__##"
        Dim InStrm As IO.FileStream
        Dim InRdr As IO.StreamReader

        ' FileShare.None blocks other openers while parsing, and the Finally block closes reader
        ' and stream even if a conversion throws.
        InStrm = New IO.FileStream(Form1.InDirName & "\" & Out & ".csv", IO.FileMode.Open, IO.FileAccess.Read, IO.FileShare.None)
        InRdr = New IO.StreamReader(InStrm)

        Dim i As Integer
        Dim maxLFTn, maxWDTn As Single
        i = 1
        maxLFTn = 0
        Try
        Do While InRdr.Peek <> -1
            buf = InRdr.ReadLine
            ' The first field is the record type, which decides how many further fields are read
            ' and how they are stored.
            Call TakeHead(buf, delim, TS)
            MNo(i) = Val(TS)
            ' Text records carry left, top, width, height, text, font size, then foreground,
            ' background and border colours, in that order.
            If MNo(i) < 100 Then
                Call TakeHead(buf, delim, TS)
                LFn(i) = Val(TS)
                Call TakeHead(buf, delim, TS)
                TPn(i) = Val(TS)
                Call TakeHead(buf, delim, TS)
                WDn(i) = Val(TS)
                Call TakeHead(buf, delim, TS)
                HTn(i) = Val(TS)
                Call TakeHead(buf, delim, TS)
                TXNm(i) = TS
                ' With ILANG equal to 5, a leading "_#" is dropped, so "_#Start" is stored as
                ' "Start".
                If Form1.ILANG = 5 Then
                    If Left(TXNm(i), 2) = "_#" Then
                        TS = Right(TXNm(i), Len(TXNm(i)) - 2)
                        TXNm(i) = TS
                    End If
                End If
                Call TakeHead(buf, delim, TS)
                SIZn(i) = Val(TS)
                Call TakeHead(buf, delim, TS)
                FGn(i) = Val(TS)
                Call TakeHead(buf, delim, TS)
                BGn(i) = Val(TS)
                Call TakeHead(buf, delim, TS)
                BDRn(i) = Val(TS)
                ' Feeds the record's right edge to maxi; for example, LFn 300 with WDn 120 gives
                ' 420.
                maxLFTn = maxi(maxLFTn, LFn(i) + WDn(i))
            ElseIf MNo(i) = 100 Then
                ' Line records carry x1, y1, x2, y2, arrow flag, scheme colour and line type; both
                ' x ends feed maxLFTn.
                Call TakeHead(buf, delim, TS)
                X1n(i) = Val(TS)
                Call TakeHead(buf, delim, TS)
                y1n(i) = Val(TS)
                Call TakeHead(buf, delim, TS)
                X2n(i) = Val(TS)
                Call TakeHead(buf, delim, TS)
                y2n(i) = Val(TS)
                Call TakeHead(buf, delim, TS)
                ASn(i) = Val(TS)
                Call TakeHead(buf, delim, TS)
                Ccn(i) = Val(TS)
                Call TakeHead(buf, delim, TS)
                LTn(i) = Val(TS)
                maxLFTn = maxi(maxLFTn, X1n(i))
                maxLFTn = maxi(maxLFTn, X2n(i))
            End If
            ' The index advances for every line, so types above 100 still take a slot but keep
            ' zero fields and are never drawn.
            i = i + 1
        Loop
        Finally
        InRdr.Close()
        InStrm.Close()
        End Try

        Dim lst As Long
        ' lst is the number of lines actually read.
        lst = i - 1

        ' For example, an extent of 20000 gives 20000*0.185/256+0.5 ≈ 14.95; an extent of 10000
        ' gives about 7.73, which the floor raises to 8.5.
        maxWDTn = maxLFTn * 0.185 / 256 + 0.5
        If maxWDTn < 8.5 Then maxWDTn = 8.5
        ' A:IV spans all 256 columns, so every column gets the same width.
        Form1.MyWorkSheet.Columns("A:IV").ColumnWidth = maxWDTn
        ' The header box sits at the top-left corner and is created before any record shape, so
        ' record shapes stack above it.
        Form1.Shp = Form1.MyWorkSheet.Shapes.AddTextbox(MsoTextOrientation.msoTextOrientationHorizontal, 10, 7, 110, 16)
        Form1.Shp.Name = "Text Box 1"
        Form1.Shp.TextFrame.Characters.Text = "OmegaChart ver 6.0" & vbLf
        With Form1.Shp.TextFrame.Characters(1, 200).Font
            .Name = "Arial"
            .FontStyle = "Bold Italic"
            .Size = 10
            .Strikethrough = False
            .Superscript = False
            .Subscript = False
            .OutlineFont = False
            .Shadow = False
            .ColorIndex = 6
        End With
        Form1.Shp.Line.ForeColor.SchemeColor = 8
        Form1.Shp.Line.Visible = MsoTriState.msoTrue
        Form1.Shp.Line.Style = MsoLineStyle.msoLineThinThin
        Form1.Shp.Line.Weight = 3
        Form1.Shp.Fill.ForeColor.SchemeColor = 2
        Form1.Shp.Fill.Visible = MsoTriState.msoTrue
        Form1.Shp.Fill.Solid()
        ' Drawing follows file order, so a later record's shapes lie above earlier ones.
        For i = 1 To lst
            If MNo(i) < 100 Then
                Call TxtOut(TXNm(i), LFn(i), TPn(i), WDn(i), HTn(i), MNo(i), SIZn(i), FGn(i), BGn(i), BDRn(i))
            ElseIf MNo(i) = 100 Then
                Form1.Shp = Form1.MyWorkSheet.Shapes.AddLine(X1n(i), y1n(i), X2n(i), y2n(i))
                With Form1.Shp.Line
                    .ForeColor.SchemeColor = Ccn(i)
                    .Visible = MsoTriState.msoTrue
                    ' Only the end at (X2, y2) gets an arrowhead, and only when ASn is 1; an LTn
                    ' of 1 gives a solid line, and any other value gives a dash.
                    If ASn(i) = 1 Then
                        .EndArrowheadStyle = MsoArrowheadStyle.msoArrowheadTriangle
                        .EndArrowheadLength = MsoArrowheadLength.msoArrowheadShort
                        .EndArrowheadWidth = MsoArrowheadWidth.msoArrowheadNarrow
                    End If
                    If LTn(i) = 1 Then
                        .DashStyle = MsoLineDashStyle.msoLineSolid
                    Else
                        .DashStyle = MsoLineDashStyle.msoLineDash
                    End If
                End With
            End If
        Next i

    End Sub
    ''' <summary>
    ''' Draws one text record: each text piece gets its own borderless box, stacked downward. Then
    ''' comes the flowchart frame chosen by ShapeID, coloured by the border and background codes,
    ''' and optionally an offset shadow copy.
    ''' </summary>
    Sub TxtOut(ByVal txt As String, ByVal Lf As Single, ByVal Tp As Single, ByVal Wd As Single, ByVal Ht As Single, ByVal ShapeID As Integer, ByVal Sz As Single, ByVal FGColor As Integer, ByVal BGColor As Integer, ByVal BDRColor As Integer)
        Dim tLen As Long
        Dim tTop As Integer
        Dim t1 As String
        Dim ofx, ofy As Single
        Dim R, G, B As Integer
        tLen = Len(txt)
        ' tTop is an Integer, so the starting top is rounded to a whole point before lines are
        ' stacked.
        tTop = Tp
        ' Each pass takes one piece up to the next separator; with "A$%^&^%$B" and a top of 50,
        ' boxes land at 50 and 50+HFACTOR. Empty text draws no boxes, but the frame is still
        ' drawn.
        Do Until txt = ""
            Call TakeHead(txt, "$%^&^%$", t1)
            Form1.Shp = Form1.MyWorkSheet.Shapes.AddTextbox(MsoTextOrientation.msoTextOrientationHorizontal, Lf, tTop, Wd * 1.2, Form1.HFACTOR)
            Form1.Shp.TextFrame.Characters.Text = t1
            ' The colour components come back from ARGB2RGB and are passed to RGB in the same
            ' order.
            Call ARGB2RGB(FGColor, B, G, R)
            With Form1.Shp.TextFrame.Characters(1, Len(t1)).Font
                .Name = "Courier New"
                .FontStyle = "Regular"
                .Size = Sz
                .Strikethrough = False
                .Superscript = False
                .Subscript = False
                .OutlineFont = False
                .Shadow = False
                .Color = RGB(B, G, R)
            End With
            ' The box shows only its text, so the frame drawn afterward supplies the visible
            ' outline and fill.
            Form1.Shp.Fill.Visible = MsoTriState.msoFalse
            Form1.Shp.Line.Visible = MsoTriState.msoFalse
            tTop = tTop + Form1.HFACTOR
        Loop
        ' Types 1 and 7 both produce the process box.
        If ShapeID = 1 Then
            Form1.Shp = Form1.MyWorkSheet.Shapes.AddShape(MsoAutoShapeType.msoShapeFlowchartProcess, Lf, Tp, Wd, Ht)
        ElseIf ShapeID = 2 Then
            Form1.Shp = Form1.MyWorkSheet.Shapes.AddShape(MsoAutoShapeType.msoShapeFlowchartDecision, Lf, Tp, Wd, Ht)
        ElseIf ShapeID = 3 Then
            Form1.Shp = Form1.MyWorkSheet.Shapes.AddShape(MsoAutoShapeType.msoShapeFlowchartPreparation, Lf, Tp, Wd, Ht)
        ElseIf ShapeID = 4 Then
            Form1.Shp = Form1.MyWorkSheet.Shapes.AddShape(MsoAutoShapeType.msoShapeFlowchartData, Lf, Tp, Wd, Ht)
        ElseIf ShapeID = 5 Then
            Form1.Shp = Form1.MyWorkSheet.Shapes.AddShape(MsoAutoShapeType.msoShapeFlowchartMagneticDisk, Lf, Tp, Wd, Ht)
        ElseIf ShapeID = 6 Then
            Form1.Shp = Form1.MyWorkSheet.Shapes.AddShape(MsoAutoShapeType.msoShapeFlowchartTerminator, Lf, Tp, Wd, Ht)
        ElseIf ShapeID = 7 Then
            Form1.Shp = Form1.MyWorkSheet.Shapes.AddShape(MsoAutoShapeType.msoShapeFlowchartProcess, Lf, Tp, Wd, Ht)
        End If
        Call ARGB2RGB(BDRColor, B, G, R)
        With Form1.Shp
            ' A colour code of 0 means no border; below, a code of 0 also means no fill.
            If BDRColor = 0 Then
                .Line.Visible = MsoTriState.msoFalse
            Else
                .Line.ForeColor.RGB = RGB(B, G, R)
                .Line.Visible = MsoTriState.msoTrue
            End If
            Call ARGB2RGB(BGColor, B, G, R)
            If BGColor = 0 Then
                .Fill.Visible = MsoTriState.msoFalse
            Else
                .Fill.ForeColor.RGB = RGB(B, G, R)
                .Fill.Visible = MsoTriState.msoTrue
                .Fill.Solid()
                ' A filled frame is added after its text boxes and would hide them, so it is sent
                ' behind everything.
                .ZOrder(MsoZOrderCmd.msoSendToBack)
            End If
        End With
        If Form1.Shade Then
            ' The shadow needs Shade on and text longer than one character. A frame at (100, 50)
            ' gets a copy at (104, 54). The copy is sent to back after the frame, so it sits
            ' beneath both the frame and the text.
            If tLen > 1 Then
                ofx = 4 : ofy = 4
                If ShapeID = 1 Then
                    Form1.Shp = Form1.MyWorkSheet.Shapes.AddShape(MsoAutoShapeType.msoShapeFlowchartProcess, Lf + ofx, Tp + ofy, Wd, Ht)
                ElseIf ShapeID = 2 Then
                    Form1.Shp = Form1.MyWorkSheet.Shapes.AddShape(MsoAutoShapeType.msoShapeFlowchartDecision, Lf + ofx, Tp + ofy, Wd, Ht)
                ElseIf ShapeID = 3 Then
                    Form1.Shp = Form1.MyWorkSheet.Shapes.AddShape(MsoAutoShapeType.msoShapeFlowchartPreparation, Lf + ofx, Tp + ofy, Wd, Ht)
                ElseIf ShapeID = 4 Then
                    Form1.Shp = Form1.MyWorkSheet.Shapes.AddShape(MsoAutoShapeType.msoShapeFlowchartData, Lf + ofx, Tp + ofy, Wd, Ht)
                ElseIf ShapeID = 5 Then
                    Form1.Shp = Form1.MyWorkSheet.Shapes.AddShape(MsoAutoShapeType.msoShapeFlowchartMagneticDisk, Lf + ofx, Tp + ofy, Wd, Ht)
                ElseIf ShapeID = 6 Then
                    Form1.Shp = Form1.MyWorkSheet.Shapes.AddShape(MsoAutoShapeType.msoShapeFlowchartTerminator, Lf + ofx, Tp + ofy, Wd, Ht)
                ElseIf ShapeID = 7 Then
                    Form1.Shp = Form1.MyWorkSheet.Shapes.AddShape(MsoAutoShapeType.msoShapeFlowchartProcess, Lf + ofx, Tp + ofy, Wd, Ht)
                End If
                With Form1.Shp
                    .Line.Visible = MsoTriState.msoFalse
                    .Fill.ForeColor.SchemeColor = 22
                    .Fill.Visible = MsoTriState.msoTrue
                    .Fill.Solid()
                    .ZOrder(MsoZOrderCmd.msoSendToBack)
                End With
            End If
        End If
    End Sub
End Module
