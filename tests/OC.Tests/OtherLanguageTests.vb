''' <summary>
''' Charts a C file and a Fortran 90 free-form file through Chart.Run. It checks the generated SVG
''' charts for decision counts, case-statement boxes and that "else" inside a longer name is kept
''' whole. It also checks the tokens that the formula page gives for an array constructor.
''' </summary>
Public Class OtherLanguageTests
    <Fact>
    Public Sub ChartsCFunctionsAndKeepsTheLog()
        Dim dir As String = Chart.Run("demo.c", 7, 2)
        Assert.Equal({"Analysis Completed !!!"}, Chart.Said())
        Dim svg As String = File.ReadAllText(Path.Combine(dir, "site", "oc", "total.svg"))
        Assert.Equal(3, TclTests.Diamonds(svg))
        Assert.Contains("switch (n)", svg)
        ' A name holding "else" stays one word.
        Assert.Contains("elsewhere=r", File.ReadAllText(Path.Combine(dir, "site", "oc", "main.svg")))
        Assert.True(File.Exists(Path.Combine(dir, "demo.log")))
    End Sub

    <Fact>
    Public Sub ChartsFortran90FreeForm()
        Dim dir As String = Chart.Run("demo.f90", 2, 2)
        Assert.Equal({"Analysis Completed !!!"}, Chart.Said())
        Dim svg As String = File.ReadAllText(Path.Combine(dir, "site", "oc", "demo.svg"))
        Assert.Equal(1, TclTests.Diamonds(svg))
        ' The text is lowered first, so the check passes whatever case the chart keeps.
        Assert.Contains("select case (n)", svg.ToLower())
        Assert.True(File.Exists(Path.Combine(dir, "site", "oc", "show.svg")))
        ' An array constructor keeps one "/" at each end.
        Assert.Equal({"v", "&larr;", "(", "/", "1", ",", "2", "/", ")"}, Chart.Formula(Path.Combine(dir, "site", "math", "demo.htm"), 6, "io"))
    End Sub
End Class
