''' <summary>
''' Charts a Tcl file and checks the charts of fact and main, the math page and the log. It then
''' writes an oversized proc and checks that charting it still completes. Diamonds, which the other
''' language tests share, counts decision shapes line by line.
''' </summary>
Public Class TclTests
    <Fact>
    Public Sub ChartsEachProcWithItsDecisionsLoopsAndCases()
        Dim dir As String = Chart.Run("demo.tcl", 6, 2)
        Dim site As String = Path.Combine(dir, "site")
        Assert.Equal({"Analysis Completed !!!"}, Chart.Said())
        Assert.True(File.Exists(Path.Combine(dir, "demo.log")))
        Assert.True(File.Exists(Path.Combine(site, "math", "main.htm")))
        Dim fact As String = File.ReadAllText(Path.Combine(site, "oc", "fact.svg"))
        Dim main As String = File.ReadAllText(Path.Combine(site, "oc", "main.svg"))
        ' The if/elseif/else of fact gives two decisions.
        Assert.Equal(2, Diamonds(fact))
        Assert.Contains("return 1", fact)
        For Each box In {"for { set i 0 }", "foreach x", "while { $k &lt; 10 }", "switch $k", "default", "incr k", "return $total"}
            Assert.Contains(box, main)
        Next
        ' A proc longer than 20000 characters.
        File.WriteAllLines(Path.Combine("samples", "long.tcl"), {"proc long {} {"}.Concat(Enumerable.Range(1, 100).Select(Function(i) "    set v" & i & " """ & New String("x"c, 200) & """")).Concat({"}"}))
        dir = Chart.Run("long.tcl", 6, 2)
        Assert.Equal({"Analysis Completed !!!"}, Chart.Said())
        Assert.True(File.Exists(Path.Combine(dir, "site", "oc", "long.svg")))
    End Sub

    ''' <summary>The decisions of an SVG chart: polygons of four points (arrowheads have three).</summary>
    Friend Shared Function Diamonds(ByVal svg As String) As Integer
        ' A four-point list such as "1,2 3,4 5,6 7,8" splits on commas into 5 parts, and a
        ' three-point arrowhead gives 4. Only polygons that start a line are counted.
        Return svg.Split({vbLf}, StringSplitOptions.None).Count(Function(l) l.StartsWith("<polygon points=") AndAlso l.Split(""""c)(1).Split(","c).Length = 5)
    End Function
End Class
