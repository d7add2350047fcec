''' <summary>
''' Turns a delimited chart description file into an SVG drawing. SVG_Show reads every line of the
''' .csv named by Out in Form1.InDirName into parallel arrays indexed from 1. It then writes the
''' .svg into the oc folder under Form1.OutDir_SVG: a header with a blur-and-offset filter, a fixed
''' banner, one element per record and a closing script. Records whose type is below 100 are text
''' boxes handed to TxtOut_SVG, which draws an optional grey shadow, the box outline and the text
''' lines. Type 100 records are straight lines with an optional arrowhead, and both routines read
''' shared Form1 settings for shading, line spacing and font size.
''' </summary>
Module Module9
   Public Sub SVG_Show(Out As String, Rtmax As Single, Hgt As Single)
      ' To write VIZ file and to display the Viz-chart.
      Dim ShapeID As Integer(), GraphType As Integer()
      Dim FGColor As Integer(), BGColor As Integer(), BDRColor As Integer()
      Dim GraphText() As String
      Dim i As Integer
      Dim RecFrom As Long, ScrVal As String
      Dim IX As Single(), IY As Single(), FontSz As Single()
      Dim LineX1 As Single(), LineY1 As Single()
      Dim LineX2 As Single(), LineY2 As Single()
      Dim LineType As Integer(), ArrowSw As Integer()
      Dim DELIM As String
      Dim IS02() As Single, IS2() As Single
      Dim ISPC(), DataLine As String, TextData10 As String()
      Dim Color1 As String
      ' Records are kept from index 1 and index 0 is unused, one slot for each line of the file.
      Dim NRec As Integer = System.IO.File.ReadAllLines(Form1.InDirName & "\" & Out & ".csv").Length
      ' ReDim takes an upper bound, so each array gets NRec+1 slots. A 40-line file fills indices
      ' 1 to 40.
      ReDim GraphText(NRec)
      ReDim LineX1(NRec), LineY1(NRec), LineX2(NRec), LineY2(NRec)
      ReDim LineType(NRec), ArrowSw(NRec)
      ReDim IX(NRec), IY(NRec), GraphType(NRec)
      ReDim TextData10(NRec)
      ReDim IS2(NRec), IS02(NRec)
      ReDim ShapeID(NRec), FGColor(NRec), BGColor(NRec)
      ReDim BDRColor(NRec), FontSz(NRec), ISPC(1000)

      ' This separator splits the fields of a record. Inside the text field, separate lines are
      ' split by a different marker in TxtOut_SVG.
      DELIM = "##__delim__##"
      ' FileShare.None keeps other processes from opening the file while it is read. The line
      ' count above was taken by an earlier, already finished read.
      Dim fs8 As New System.IO.FileStream _
      (Form1.InDirName & "\" & Out & ".csv", _
      IO.FileMode.Open, _
      IO.FileAccess.Read, _
      IO.FileShare.None)
      Dim sr8 As New System.IO.StreamReader(fs8)
      Try
      i = 1
      ' Peek returns -1 at end of stream, so each physical line, blank ones included, becomes one
      ' record.
      Do While sr8.Peek <> -1
         DataLine = sr8.ReadLine()
         ' Successive TakeHead calls on the same DataLine yield the fields in order, so the order
         ' of the reads below is the column order of the record. The first field is the record
         ' type.
         TakeHead(DataLine, DELIM, ScrVal)
         ' Val gives 0 for an empty or non-numeric field. A blank line therefore becomes a type 0
         ' text record with zero geometry.
         GraphType(i) = Val(ScrVal)
         If GraphType(i) < 100 Then
            ' This is a text data.
            TakeHead(DataLine, DELIM, ScrVal)
            IX(i) = Val(ScrVal)
            TakeHead(DataLine, DELIM, ScrVal)
            IY(i) = Val(ScrVal)
            TakeHead(DataLine, DELIM, ScrVal)
            IS2(i) = Val(ScrVal)
            TakeHead(DataLine, DELIM, ScrVal)
            FontSz(i) = Val(ScrVal)
            TakeHead(DataLine, DELIM, ScrVal)
            GraphText(i) = ScrVal
            ' In language mode 5, a leading "_#" marker is stripped, so "_#ABC" is stored as
            ' "ABC".
            If Form1.ILANG = 5 Then
               If Left(GraphText(i), 2) = "_#" Then
                  ScrVal = Right(GraphText(i), Len(GraphText(i)) - 2)
                  GraphText(i) = ScrVal
               End If
            End If
            TakeHead(DataLine, DELIM, ScrVal)
            IS02(i) = Val(ScrVal)
            TakeHead(DataLine, DELIM, ScrVal)
            FGColor(i) = Val(ScrVal)
            TakeHead(DataLine, DELIM, ScrVal)
            BGColor(i) = Val(ScrVal)
            TakeHead(DataLine, DELIM, ScrVal)
            BDRColor(i) = Val(ScrVal)
            ' Only types 1 to 99 carry the trailing tooltip field. For type 0, TextData10 stays
            ' Nothing, which compares equal to "" in TxtOut_SVG, so no title element is written.
            If GraphType(i) >= 1 Then
               TakeHead(DataLine, DELIM, TextData10(i))
            End If
         ElseIf GraphType(i) = 100 Then
            ' Line records hold start point, end point, arrow switch, color code and dash style,
            ' in that order.
            TakeHead(DataLine, DELIM, ScrVal)
            LineX1(i) = Val(ScrVal)
            TakeHead(DataLine, DELIM, ScrVal)
            LineY1(i) = Val(ScrVal)
            TakeHead(DataLine, DELIM, ScrVal)
            LineX2(i) = Val(ScrVal)
            TakeHead(DataLine, DELIM, ScrVal)
            LineY2(i) = Val(ScrVal)
            TakeHead(DataLine, DELIM, ScrVal)
            ArrowSw(i) = Val(ScrVal)
            TakeHead(DataLine, DELIM, ScrVal)
            LineType(i) = Val(ScrVal)
            TakeHead(DataLine, DELIM, ScrVal)
            ShapeID(i) = Val(ScrVal)
         End If
         ' Types above 100 keep only their type and are skipped when drawing, but they still take
         ' an index.
         i = i + 1
      Loop
      Finally
         ' Finally closes the reader and stream even when a parse throws, so the input file is not
         ' left locked.
         sr8.Close()
         fs8.Close()
      End Try
      ' i ends one past the last record read, so RecFrom is the record count.
      RecFrom = i - 1
      ' FileMode.Create replaces any existing .svg of the same name.
      Dim fs As New System.IO.FileStream _
         (Form1.OutDir_SVG & "\oc\" & Out & ".svg", _
          IO.FileMode.Create, _
          IO.FileAccess.Write, _
          IO.FileShare.None)
      Dim sw As New System.IO.StreamWriter(fs)
      Dim XX1, XX2, XX3 As Single, YY1, YY2, YY3 As Single
      Dim dA() As String

      ScrVal = "<?xml version=" + Qt("1.0") + " standalone=" + Qt("no") + "?>"
      sw.WriteLine(ScrVal)
      ' The canvas is 500 larger than Rtmax and Hgt. For example, Rtmax 800 gives width " 1300",
      ' with the leading space Str adds to non-negative numbers. The onload handler is defined in
      ' the script written at the end.
      ScrVal = "<svg width=" + Qt(Str(Rtmax + 500)) + " height=" _
               + Qt(Str(Hgt + 500)) + " xmlns=" + Qt("http://www.w3.org/2000/svg") _
               + " xmlns:xlink=" + Qt("http://www.w3.org/1999/xlink") _
               + " onload=" + Qt("LoadHandler(evt)") + " >"
      sw.WriteLine(ScrVal)
      sw.WriteLine("<defs>")
      ' Shadows in TxtOut_SVG refer to this filter by url(#filter). It blurs by 5 and shifts the
      ' result 5 right and 5 down.
      sw.WriteLine("<filter id=" + Qt("filter") + " x=" + Qt("0") + " y=" + Qt("0") + ">")
      sw.WriteLine(" <feGaussianBlur stdDeviation=" + Qt("5") + "/>")
      sw.WriteLine(" <feOffset dx=" + Qt("5") + " dy=" + Qt("5") + "/>")
      sw.WriteLine("</filter>")
      sw.WriteLine("</defs>")

      ' A fixed red banner with yellow text sits at the top left, independent of the records.
      ScrVal = "<rect x=" + Qt("10") + "      y=" + Qt("11") + "      width=" + Qt("165") _
               + "      height=" + Qt("13") + "      fill=" + Qt("red") _
               + "      stroke=" + Qt("black") + "      stroke-width=" + Qt("2") + "/>"
      sw.WriteLine(ScrVal)
      ScrVal = "<text x=" + Qt("13") + " y=" + Qt("21") + " font-family=" + Qt("monospace") _
               + " font-size=" + Qt(Form1.FntSz) + " fill=" + Qt("yellow") + ">"
      sw.WriteLine(ScrVal)
      sw.WriteLine("OmegaChart Ver. 6.0")
      sw.WriteLine("</text>")

      ' Records are drawn in file order, so later records paint over earlier ones.
      For i = 1 To RecFrom
         If GraphType(i) < 100 Then
            TxtOut_SVG(sw, GraphText(i), IX(i), IY(i), IS2(i), FontSz(i), _
                       GraphType(i), IS02(i), FGColor(i), BGColor(i), BDRColor(i), _
                       TextData10(i))
         ElseIf GraphType(i) = 100 Then
            ' The line's color code selects the stroke color, for example 2 red, 3 green, 4 blue,
            ' 8 black and 1 white.
            If LineType(i) = 2 Then
               Color1 = "RGB(255, 0, 0)"
            ElseIf LineType(i) = 29 Then
               Color1 = "RGB(240, 210, 0)"
            ElseIf LineType(i) = 26 Then
               Color1 = "RGB(255, 255, 0)"
            ElseIf LineType(i) = 3 Then
               Color1 = "RGB(0, 255, 0)"
            ElseIf LineType(i) = 4 Then
               Color1 = "RGB(0, 0, 255)"
            ElseIf LineType(i) = 27 Then
               Color1 = "RGB(192, 255, 255)"
            ElseIf LineType(i) = 20 Then
               Color1 = "RGB(255, 0, 255)"
            ElseIf LineType(i) = 8 Then
               Color1 = "RGB(0, 0, 0)"
            ElseIf LineType(i) = 1 Then
               Color1 = "RGB(255, 255, 255)"
            End If
            ' ShapeID 1 gives a solid line. ShapeID 0 gives a dashed one, 3 units drawn and 2
            ' skipped.
            If ShapeID(i) = 1 Then
               ScrVal = "<line x1=" + Qt(Str(LineX1(i))) + "      y1=" _
                       + Qt(Str(LineY1(i))) + "      x2=" + Qt(Str(LineX2(i))) _
                       + "      y2=" + Qt(Str(LineY2(i))) + "      stroke=" _
                       + Qt(Color1) + "      stroke-width=" + Qt("1") + "/>"
            ElseIf ShapeID(i) = 0 Then
               ScrVal = "<line x1=" + Qt(Str(LineX1(i))) + "      y1=" _
                        + Qt(Str(LineY1(i))) + "      x2=" + Qt(Str(LineX2(i))) _
                        + "      y2=" + Qt(Str(LineY2(i))) + "      stroke=" _
                        + Qt(Color1) + "      stroke-width=" + Qt("1") _
                        + "      stroke-dasharray=" + Qt("3, 2") + "/>"
            End If
            sw.WriteLine(ScrVal)
            ' The arrowhead sits at the end point (LineX2, LineY2) and is worked out only for
            ' vertical or horizontal lines: a triangle 6 wide and 4 deep pointing along the line's
            ' direction.
            If ArrowSw(i) = 1 Then
               ' Draw arrow
               If LineX1(i) = LineX2(i) And LineY1(i) > LineY2(i) Then
                  ' For example, a line from (50,100) to (50,20) points up, giving the points
                  ' (50,20), (47,24) and (53,24).
                  XX1 = LineX2(i)
                  YY1 = LineY2(i)
                  XX2 = LineX2(i) - 3
                  YY2 = LineY2(i) + 4
                  XX3 = LineX2(i) + 3
                  YY3 = LineY2(i) + 4
               ElseIf LineX1(i) = LineX2(i) And LineY1(i) <= LineY2(i) Then
                  XX1 = LineX2(i)
                  YY1 = LineY2(i)
                  XX2 = LineX2(i) - 3
                  YY2 = LineY2(i) - 4
                  XX3 = LineX2(i) + 3
                  YY3 = LineY2(i) - 4
               ElseIf LineX1(i) < LineX2(i) And LineY1(i) = LineY2(i) Then
                  XX1 = LineX2(i)
                  YY1 = LineY2(i)
                  XX2 = LineX2(i) - 4
                  YY2 = LineY2(i) + 3
                  XX3 = LineX2(i) - 4
                  YY3 = LineY2(i) - 3
               ElseIf LineX1(i) >= LineX2(i) And LineY1(i) = LineY2(i) Then
                  XX1 = LineX2(i)
                  YY1 = LineY2(i)
                  XX2 = LineX2(i) + 4
                  YY2 = LineY2(i) + 3
                  XX3 = LineX2(i) + 4
                  YY3 = LineY2(i) - 3
               End If
               ' Only slots 0 and 2 are filled. String.Concat treats the unfilled Nothing slots as
               ' empty, so the result is those two pieces joined.
               dA = New String(6) {}
               dA(0) = "<polygon points=" + Qt(Str(XX1) + "," + Str(YY1) _
                                             + " " + Str(XX2) + "," + Str(YY2) _
                                             + " " + Str(XX3) + "," + Str(YY3))
               dA(2) = " fill=" + Qt(Color1) + " stroke-width=" + Qt("1") + "/>"
               ScrVal = String.Concat(dA)
               sw.WriteLine(ScrVal)
            End If
         End If
      Next i

      ' The external script is loaded before LoadHandler, which the svg onload attribute calls to
      ' construct Title with the document and 12.
      ScrVal = "<script xlink:href=" + Qt("../script/Title.js") + " />"
      sw.WriteLine(ScrVal)
      sw.WriteLine("<script>")
      sw.WriteLine("   <![CDATA[")
      sw.WriteLine("      function LoadHandler(event)")
      sw.WriteLine("         {new Title(event.getTarget().getOwnerDocument(), 12);}")
      sw.WriteLine("   ]]>")
      sw.WriteLine("</script>")

      sw.WriteLine("</svg>")
      ' Closing the writer flushes the buffered text before the stream is closed.
      sw.Close()
      fs.Close()
   End Sub

   ''' <summary>
   ''' Draws one text box as an SVG group. The caller passes IS2 as width Wd, FontSz as height Ht,
   ''' GraphType as ShapeID and IS02 as font size Sz; Lf and Tp are the top-left corner.
   ''' </summary>
   Public Sub TxtOut_SVG _
      (ByVal WTR1 As System.IO.StreamWriter, _
      ByVal txt As String, _
      ByVal Lf As Single, _
      ByVal Tp As Single, _
      ByVal Wd As Single, _
      ByVal Ht As Single, _
      ByVal ShapeID As Integer, _
      ByVal Sz As Single, _
      ByVal FGColor As Int32, _
      ByVal BGColor As Int32, _
      ByVal BDRColor As Int32,
      ByVal txt1 As String)

      Dim Fcolor2, Bcolor2, Liner2 As String
      Dim IR, IG, IB As Integer, HPTR As Integer, TextData As String
      Dim WX1, WX2, WY1, WY2, WX3, WX4, WY3, WY4, WX0, WY0, WZ1, WZ2 As Single
      Dim dA() As String, ScrVal, TempS2 As String
      Dim TextLen As Long

      ' Each stored integer color is split into three components and written as an RGB(r,g,b)
      ' string for fill and stroke.
      Call ARGB2RGB(BGColor, IR, IG, IB)
      Bcolor2 = "RGB(" + Str(IR) + "," + Str(IG) + "," + Str(IB) + ")"
      Call ARGB2RGB(BDRColor, IR, IG, IB)
      Liner2 = "RGB(" + Str(IR) + "," + Str(IG) + "," + Str(IB) + ")"

      ' The length is taken before the drawing loop consumes txt. It decides whether a shadow is
      ' drawn.
      TextLen = Len(txt)
      ' Wrapping everything in one group lets the title element act as a tooltip for the whole
      ' box.
      WTR1.WriteLine("<g>")
      If txt1 <> "" Then
         ' The ampersand is escaped first. Escaping it later would turn the entities made by the
         ' other replacements into "&amp;lt;" and the like.
         Call RepStrgAll(txt1, "&", "&amp;", TempS2)
         Call RepStrgAll(TempS2, "<", "&lt;", TextData)
         Call RepStrgAll(TextData, ">", "&gt;", TempS2)
         Call RepStrgAll(TempS2, """", "&quot;", TextData)
         ' This last replacement leaves the fully escaped tooltip in TempS2.
         Call RepStrgAll(TextData, "'", "&#39;", TempS2)
         TempS2 = "<title>" + TempS2 + "</title>"
         WTR1.WriteLine(TempS2)
      End If

      ' A shadow is drawn only with shading on and text longer than one character. It is written
      ' before the outline so the outline covers it, leaving the offset blur visible.
      If Form1.Shade = True Then
         ' Drawing a shadow string here.
         If TextLen > 1 Then
            If ShapeID = 1 Then
               ScrVal = "<rect x=" + Qt(Str(Lf)) + "      y=" + Qt(Str(Tp)) _
                        + "      rx=" + Qt("3") + "      ry=" + Qt("3") _
                        + "      width=" + Qt(Str(Wd)) + "      height=" _
                        + Qt(Str(Ht)) + "      fill=" + Qt("grey") + "      filter=" _
                        + Qt("url(#filter)") + "/>"
               WTR1.WriteLine(ScrVal)
            ElseIf ShapeID = 2 Then
               ' The diamond's corners are the midpoints of the four sides. With Lf 10, Tp 20, Wd
               ' 100 and Ht 30 they are (60,20), (10,35), (60,50) and (110,35).
               WX1 = Lf + 0.5 * Wd
               WY1 = Tp
               WX2 = Lf
               WY2 = Tp + 0.5 * Ht
               WX3 = Lf + 0.5 * Wd
               WY3 = Tp + Ht
               WX4 = Lf + Wd
               WY4 = Tp + 0.5 * Ht
               dA = New String(6) {}
               dA(0) = "<polygon points=" + Qt(Str(WX1) + "," + Str(WY1) _
                                             + " " + Str(WX2) + "," + Str(WY2) _
                                             + " " + Str(WX3) + "," + Str(WY3) _
                                             + " " + Str(WX4) + "," + Str(WY4))
               dA(2) = " fill=" + Qt("grey") + " filter=" _
                        + Qt("url(#filter)") + "/>"
               ScrVal = String.Concat(dA)
               WTR1.WriteLine(ScrVal)
            ElseIf ShapeID = 3 Then
               ' The hexagon's pointed ends are inset by half the height. With Lf 10, Tp 20, Wd
               ' 100 and Ht 30 the points are (25,20), (95,20), (110,35), (95,50), (25,50) and
               ' (10,35).
               WX1 = Lf + 0.5 * Ht
               WY1 = Tp
               WX2 = Lf + Wd - 0.5 * Ht
               WY2 = Tp
               WX3 = Lf + Wd
               WY3 = Tp + 0.5 * Ht
               WX4 = Lf + Wd - 0.5 * Ht
               WY4 = Tp + Ht
               WX0 = Lf + 0.5 * Ht
               WY0 = Tp + Ht
               WZ1 = Lf
               WZ2 = Tp + 0.5 * Ht
               dA = New String(6) {}
               dA(0) = "<polygon points=" + Qt(Str(WX1) + "," + Str(WY1) _
                                             + " " + Str(WX2) + "," + Str(WY2) _
                                             + " " + Str(WX3) + "," + Str(WY3) _
                                             + " " + Str(WX4) + "," + Str(WY4) _
                                             + " " + Str(WX0) + "," + Str(WY0) _
                                             + " " + Str(WZ1) + "," + Str(WZ2))
               dA(2) = " fill=" + Qt("grey") + " filter=" _
                        + Qt("url(#filter)") + "/>"
               ScrVal = String.Concat(dA)
               WTR1.WriteLine(ScrVal)
            ElseIf ShapeID = 4 Then
            ElseIf ShapeID = 5 Then
            ElseIf ShapeID = 6 Then
               ' A corner radius of half the height makes the ends semicircles, giving a pill
               ' shape.
               ScrVal = "<rect x=" + Qt(Str(Lf)) + "      y=" + Qt(Str(Tp)) _
                        + "      rx=" + Qt(Str(0.5 * Ht)) + "      ry=" _
                        + Qt(Str(0.5 * Ht)) + "      width=" + Qt(Str(Wd)) + "      height=" _
                        + Qt(Str(Ht)) + "      fill=" + Qt("grey") + "      filter=" _
                        + Qt("url(#filter)") + "/>"
               WTR1.WriteLine(ScrVal)
            End If
         End If
      End If

      ' The outline repeats the shadow geometry for each ShapeID, now with fill and stroke colors.
      ' Rectangles use stroke width 2 and polygons use 1.
      If ShapeID = 1 Then
         ScrVal = "<rect x=" + Qt(Str(Lf)) + "      y=" + Qt(Str(Tp)) _
                  + "      rx=" + Qt("3") + "      ry=" + Qt("3") _
                  + "      width=" + Qt(Str(Wd)) + "      height=" + Qt(Str(Ht)) _
                  + "      fill=" + Qt(Bcolor2) + "      stroke=" + Qt(Liner2) _
                  + "      stroke-width=" + Qt("2") + "/>"
         WTR1.WriteLine(ScrVal)
      ElseIf ShapeID = 2 Then
         WX1 = Lf + 0.5 * Wd
         WY1 = Tp
         WX2 = Lf
         WY2 = Tp + 0.5 * Ht
         WX3 = Lf + 0.5 * Wd
         WY3 = Tp + Ht
         WX4 = Lf + Wd
         WY4 = Tp + 0.5 * Ht
         ' As in SVG_Show, only slots 0 and 2 are set, and the empty slots concatenate as nothing.
         dA = New String(8) {}
         dA(0) = "<polygon points=" + Qt(Str(WX1) + "," + Str(WY1) _
                                       + " " + Str(WX2) + "," + Str(WY2) _
                                       + " " + Str(WX3) + "," + Str(WY3) _
                                       + " " + Str(WX4) + "," + Str(WY4))
         dA(2) = " fill=" + Qt(Bcolor2) + " stroke=" + Qt(Liner2) _
                  + " stroke-width=" + Qt("1") + "/>"
         ScrVal = String.Concat(dA)
         WTR1.WriteLine(ScrVal)
      ElseIf ShapeID = 3 Then
         WX1 = Lf + 0.5 * Ht
         WY1 = Tp
         WX2 = Lf + Wd - 0.5 * Ht
         WY2 = Tp
         WX3 = Lf + Wd
         WY3 = Tp + 0.5 * Ht
         WX4 = Lf + Wd - 0.5 * Ht
         WY4 = Tp + Ht
         WX0 = Lf + 0.5 * Ht
         WY0 = Tp + Ht
         WZ1 = Lf
         WZ2 = Tp + 0.5 * Ht
         dA = New String(8) {}
         dA(0) = "<polygon points=" + Qt(Str(WX1) + "," + Str(WY1) _
                                       + " " + Str(WX2) + "," + Str(WY2) _
                                       + " " + Str(WX3) + "," + Str(WY3) _
                                       + " " + Str(WX4) + "," + Str(WY4) _
                                       + " " + Str(WX0) + "," + Str(WY0) _
                                       + " " + Str(WZ1) + "," + Str(WZ2))
         dA(2) = " fill=" + Qt(Bcolor2) + " stroke=" + Qt(Liner2) _
                  + " stroke-width=" + Qt("1") + "/>"
         ScrVal = String.Concat(dA)
         WTR1.WriteLine(ScrVal)
      ElseIf ShapeID = 4 Then
      ElseIf ShapeID = 5 Then
      ElseIf ShapeID = 6 Then
         ScrVal = "<rect x=" + Qt(Str(Lf)) + "      y=" + Qt(Str(Tp)) _
                  + "      rx=" + Qt(Str(0.5 * Ht)) + "      ry=" _
                  + Qt(Str(0.5 * Ht)) + "      width=" + Qt(Str(Wd)) + "      height=" _
                  + Qt(Str(Ht)) + "      fill=" + Qt(Bcolor2) + "      stroke=" _
                  + Qt(Liner2) + "      stroke-width=" + Qt("2") + "/>"
         WTR1.WriteLine(ScrVal)
      End If

      Call ARGB2RGB(FGColor, IR, IG, IB)
      Fcolor2 = "RGB(" + Str(IR) + "," + Str(IG) + "," + Str(IB) + ")"
      ' HPTR is the running baseline. Plain text (ShapeID 0) starts 7 below Tp, while boxes start
      ' one HFACTOR below it. Because HPTR is an Integer, a fractional sum is rounded: 20.5+7
      ' becomes 28.
      If ShapeID = 0 Then
         HPTR = Tp + 7
      Else
         HPTR = Tp + Form1.HFACTOR
      End If

      ' The text is split on its line marker, and each piece becomes its own text element. txt is
      ' ByVal, so consuming it here leaves the caller's copy unchanged.
      Do While txt <> ""
         Call TakeHead(txt, "$%^&^%$", TextData)
         Call RepStrgAll(TextData, "&", "&amp;", TempS2)
         Call RepStrgAll(TempS2, "<", "&lt;", TextData)
         Call RepStrgAll(TextData, ">", "&gt;", TempS2)
         Call RepStrgAll(TempS2, """", "&quot;", TextData)
         Call RepStrgAll(TextData, "'", "&#39;", TempS2)
         TextData = TempS2
         ' Each line is drawn 3 right of the box edge and 2 above the baseline. With Tp 20 and
         ' HFACTOR 14, the first line of a box sits at y 32 and the second at y 46.
         ScrVal = "<text x=" + Qt(Str(Lf + 3)) + "      y=" + Qt(Str(HPTR - 2)) _
                  + "      font-family=" + Qt("monospace") + "      font-size=" _
                  + Qt(Sz) + "      letter-spacing=" + Qt("0.0em") _
                  + "      fill=" + Qt(Fcolor2) + ">"
         WTR1.WriteLine(ScrVal)
         WTR1.WriteLine(TextData)
         WTR1.WriteLine("</text>")
         HPTR = HPTR + Form1.HFACTOR
      Loop
      WTR1.WriteLine("</g>")
   End Sub
End Module
