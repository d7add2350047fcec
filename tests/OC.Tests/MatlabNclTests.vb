''' <summary>
''' Charts a MATLAB function file and an NCL macro file, then checks the SVG charts written under
''' site/oc in the returned folder. Each test checks the decision count from TclTests.Diamonds, the
''' expected box texts, and the log. The macro test also reads the SVG geometry with regexes to
''' check that the vertical flow line below each title box is unbroken.
''' </summary>
Public Class MatlabNclTests
    <Fact>
    Public Sub ChartsAMatlabFunctionAndKeepsItsReport()
        Dim dir As String = Chart.Run("demo.m", 4, 2)
        Assert.Equal({"Analysis Completed !!!"}, Chart.Said())
        Dim svg As String = File.ReadAllText(Path.Combine(dir, "site", "oc", "demo.svg"))
        ' if/elseif/else and the if in the while loop.
        Assert.Equal(3, TclTests.Diamonds(svg))
        ' Box texts are matched as they appear in the SVG markup, so the "<" of the loop condition
        ' is searched for in its escaped form.
        For Each box In {"switch k", "otherwise", "catch", "while k &lt;n", "r=helper (r)"}
            Assert.Contains(box, svg)
        Next
        Assert.Contains("|  Analysis Report for " & Path.Combine(dir, "demo.m") & "  |", File.ReadAllText(Path.Combine(dir, "demo.log")))
    End Sub

    <Fact>
    Public Sub ChartsEachNclMacro()
        Dim dir As String = Chart.Run("demo.mac", 5, 2)
        Assert.Equal({"Analysis Completed !!!"}, Chart.Said())
        Dim svg As String = File.ReadAllText(Path.Combine(dir, "site", "oc", "DEMO.svg"))
        Assert.Equal(2, TclTests.Diamonds(svg))
        For Each box In {"DO/L10, K=1, N", "LOOPST", "JUMPTO/L20", "L20:CONTIN", "V=VECTOR/1, 0, 0"}
            Assert.Contains(box, svg)
        Next
        ' Below each macro's title box, the flow line runs without a gap down to the next box.
        For Each macro In {"DEMO", "OTHER"}
            Dim flow As String = File.ReadAllText(Path.Combine(dir, "site", "oc", macro & ".svg"))
            ' The title box is the first rect with rx and ry of 7. The optional space after each
            ' opening quote lets a pattern match numbers written with or without a leading space.
            Dim title As Match = Regex.Match(flow, "<rect x="" ?([\d.]+)"" +y="" ?([\d.]+)"" +rx="" 7"" +ry="" 7"" +width="" ?([\d.]+)"" +height="" ?([\d.]+)""")
            ' mid is the box's horizontal centre and y its bottom edge: x 100 and width 80 give
            ' mid 140, and y 20 with height 30 gives y 50. nextBox is the top of the nearest rect
            ' below, and Min throws if there is none.
            Dim mid As Double = CDbl(title.Groups(1).Value) + CDbl(title.Groups(3).Value) / 2
            Dim y As Double = CDbl(title.Groups(2).Value) + CDbl(title.Groups(4).Value)
            Dim nextBox As Double = Regex.Matches(flow, "<rect x="" [\d.]+"" +y="" ([\d.]+)""").Cast(Of Match).Select(Function(m) CDbl(m.Groups(1).Value)).Where(Function(t) t > y).Min()
            Dim lines = Regex.Matches(flow, "<line x1="" ?([\d.]+)"" +y1="" ?([\d.]+)"" +x2="" ?([\d.]+)"" +y2="" ?([\d.]+)""").Cast(Of Match).Where(Function(m) CDbl(m.Groups(1).Value) = mid AndAlso CDbl(m.Groups(3).Value) = mid).ToList()
            ' Each segment must be a vertical line at mid that starts exactly where the previous
            ' one ended, so any gap at all fails the assertion.
            Do While y < nextBox
                Dim top As Double = y
                Dim piece = lines.FirstOrDefault(Function(m) CDbl(m.Groups(2).Value) = top)
                Assert.True(piece IsNot Nothing, macro & ": no line from y=" & top)
                y = CDbl(piece.Groups(4).Value)
            Loop
        Next
        Assert.True(File.Exists(Path.Combine(dir, "demo.log")))
    End Sub
End Class
