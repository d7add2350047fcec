Public Class MatlabNclTests
    <Fact>
    Public Sub ChartsAMatlabFunctionAndKeepsItsReport()
        Dim dir As String = Chart.Run("demo.m", 4, 2)
        Assert.Equal({"Analysis Completed !!!"}, Chart.Said())
        Dim svg As String = File.ReadAllText(Path.Combine(dir, "site", "oc", "demo.svg"))
        ' if/elseif/else and the if in the while loop.
        Assert.Equal(3, TclTests.Diamonds(svg))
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
        Assert.True(File.Exists(Path.Combine(dir, "site", "oc", "OTHER.svg")))
        Assert.True(File.Exists(Path.Combine(dir, "demo.log")))
    End Sub
End Class
