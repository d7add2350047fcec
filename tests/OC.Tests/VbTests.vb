Public Class VbTests
    <Fact>
    Public Sub ChartsAForLoopWithoutStep()
        Dim dir As String = Chart.Run("demo.bas", 3, 2)
        Assert.Equal({"Analysis Completed !!!"}, Chart.Said())
        Dim total As String = File.ReadAllText(Path.Combine(dir, "site", "oc", "Total.svg"))
        Assert.Contains("For i=1 To n" & vbLf, total.Replace(" " & vbLf, vbLf))
        Assert.Contains("For i=1 To n Step 2", total)
        Assert.True(File.Exists(Path.Combine(dir, "site", "oc", "Show.svg")))
        ' A name holding "lib" still starts a unit, and a decimal literal such as 1.5D is one token.
        Assert.Contains("rate=1.5D", File.ReadAllText(Path.Combine(dir, "site", "oc", "LibraryRate.svg")))
    End Sub
End Class
