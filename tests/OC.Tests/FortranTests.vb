Public Class FortranTests
    <Fact>
    Public Sub ChartsToHtml()
        Dim dir As String = Chart.Run("demo.f", 1, 2)
        Dim site As String = Path.Combine(dir, "site")
        Assert.Contains("Analysis Completed !!!" & vbLf & "Please use", String.Join("|", Chart.Messages))
        For Each page In {"index.htm", "menu.htm", "Altname.htm", "script/Title.js", "code/DEMO.htm", "oc/DEMO.svg", "oc/SHOW.svg", "math/DEMO.htm"}
            Assert.True(File.Exists(Path.Combine(site, page)), page)
        Next
        Dim svg As String = File.ReadAllText(Path.Combine(site, "oc/DEMO.svg"))
        Assert.Contains("CALL SHOW", svg)
    End Sub
End Class
