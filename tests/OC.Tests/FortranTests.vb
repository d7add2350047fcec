''' <summary>
''' Runs the demo.f sample through Chart.Run with each output kind and checks what each writes: the
''' HTML site under site\, the workbook that the Excel stub dumps as text, and the DAT file with the
''' viewer files copied beside it. Every test reads Chart's shared Messages and Answer, so a test
''' that changes Answer sets it back in a Finally block. Other tests cover cancelling at the time
''' estimate, the GOTO_Line switch, the three-unit cap kept across two runs in one form, and the
''' prompts shown when the input or the output is not set.
''' </summary>
Public Class FortranTests
    <Fact>
    Public Sub ChartsToHtml()
        ' Counts the log lines before the run, so the last assertion checks that this run appends
        ' exactly one line.
        Dim runs As Integer = File.ReadAllLines(Path.Combine(OC.Form1.DR, "run.log")).Length
        Dim dir As String = Chart.Run("demo.f", 1, 2)
        Dim site As String = Path.Combine(dir, "site")
        ' Said drops the first message, the time estimate, so a clean run leaves only the
        ' completion notice.
        Assert.Equal({"Analysis Completed !!!"}, Chart.Said())
        For Each page In {"index.htm", "menu.htm", "Altname.htm", "startup/oc.htm", "script/Title.js", "code/DEMO.htm", "oc/DEMO.htm", "oc/DEMO.svg", "oc/SHOW.svg", "math/DEMO.htm"}
            Assert.True(File.Exists(Path.Combine(site, page)), page)
        Next
        ' Keeps the option lines that are not marked selected and cuts out the text between the
        ' first > and the next <; for example, <option value="x">DEMO</option> gives DEMO. The
        ' units must come in this order.
        Assert.Equal({"DEMO", "SHOW"}, File.ReadAllLines(Path.Combine(site, "menu.htm")).Where(Function(l) l.StartsWith("<option value=""") AndAlso Not l.Contains("selected")).Select(Function(l) l.Split(">"c)(1).Split("<"c)(0)))
        Dim svg As String = File.ReadAllText(Path.Combine(site, "oc/DEMO.svg"))
        Assert.Equal(2, TclTests.Diamonds(svg))
        Assert.Contains("CALL SHOW (X)", svg)
        ' Each frame names a page of the site, and the formula of X = X + I names each name once.
        For Each frame As Match In Regex.Matches(File.ReadAllText(Path.Combine(site, "index.htm")), "src=""([^""]*)""")
            ' Backslashes in a frame's src are turned into slashes before the path is joined to
            ' the site folder.
            Assert.True(File.Exists(Path.Combine(site, frame.Groups(1).Value.Replace("\", "/"))), frame.Value)
        Next
        Assert.Equal({"X", "X", "I"}, Chart.Formula(Path.Combine(site, "math/DEMO.htm"), 8, "in"))
        ' The code page writes the division marker Chr(183) of a comment as "/".
        Assert.Contains("SUM/N", File.ReadAllText(Path.Combine(site, "code/DEMO.htm")))
        ' A finished run must not leave a log file beside the copied input.
        Assert.False(File.Exists(Path.Combine(dir, "demo.log")))
        Assert.Equal(runs + 1, File.ReadAllLines(Path.Combine(OC.Form1.DR, "run.log")).Length)
    End Sub

    <Fact>
    Public Sub CancellingTheEstimateEndsTheRun()
        ' Cancel answers the first box, the time estimate; Answer is shared by every test, which
        ' is why the Finally block puts OK back.
        Chart.Answer = System.Windows.Forms.DialogResult.Cancel
        Try
            Dim dir As String = Chart.Run("demo.f", 1, 2)
            ' Only the estimate was shown, so no chart pages and no tmp files in DR may remain.
            Assert.Single(Chart.Messages)
            Assert.Empty(Directory.GetFiles(Path.Combine(dir, "site", "oc")))
            Assert.Empty(Directory.GetFiles(OC.Form1.DR, "tmp*"))
        Finally
            Chart.Answer = System.Windows.Forms.DialogResult.OK
        End Try
    End Sub

    <Fact>
    Public Sub ChartsToTheWorkbook()
        Dim dir As String = Chart.Run("demo.f", 1, 1)
        Assert.Equal({"Analysis Completed !!!"}, Chart.Said())
        Dim book As String() = File.ReadAllLines(Path.Combine(dir, "out.xls"))
        ' The stub's Sheets.Add puts each new sheet first, so the sheets appear in the reverse of
        ' the order they were made: SHOW is listed before DEMO.
        Assert.Equal({"[SHOW]", "[DEMO]"}, book.Where(Function(l) l.StartsWith("[")))
        Assert.Equal(2, book.Count(Function(l) l.StartsWith("FlowchartDecision" & vbTab)))
        ' The box text keeps a trailing space, and the tabs on both sides make the match exact to
        ' the whole field.
        Assert.Contains(book, Function(l) l.StartsWith("Textbox" & vbTab) AndAlso l.Contains(vbTab & "CALL SHOW (X) " & vbTab))
        ' The arrow marker is the last field of a shape's line in the stub's dump.
        Assert.Contains(book, Function(l) l.StartsWith("Line" & vbTab) AndAlso l.EndsWith(vbTab & "arrow"))
    End Sub

    <Fact>
    Public Sub ChartsToDatWithItsViewers()
        Dim dir As String = Chart.Run("demo.f", 1, 3)
        Assert.Equal({"Analysis Completed !!!"}, Chart.Said())
        Dim dat As String() = File.ReadAllLines(Path.Combine(dir, "out.dat"))
        ' One PAGE line per unit and one Decision line per decision box, two of each for the demo.
        Assert.Equal(2, dat.Count(Function(l) l = "PAGE"))
        Assert.Equal(2, dat.Count(Function(l) l = "Decision"))
        For Each viewer In {"oc.xls", "oc.vsd", "comdlg32.ocx"}
            Assert.True(File.Exists(Path.Combine(dir, viewer)), viewer)
        Next
    End Sub

    ''' <summary>Each goto gets a dashed red connector of three pieces ending at 20 CONTINUE.</summary>
    <Fact>
    Public Sub DrawsGotoLinesOnlyWhenSet()
        Dim dir As String = Chart.Run("demo.f", 1, 2, Sub() OC.Form1.GOTO_Line = True)
        Dim dashed = File.ReadAllLines(Path.Combine(dir, "site", "oc", "DEMO.svg")).Where(Function(l) l.Contains("stroke-dasharray") AndAlso l.Contains("RGB(255, 0, 0)")).ToArray()
        ' Six dashed red pieces at three per connector means two gotos; both arrowheads point at
        ' the same target, so their polygons are identical.
        Assert.Equal(6, dashed.Length)
        Dim arrowEnds = File.ReadAllLines(Path.Combine(dir, "site", "oc", "DEMO.svg")).Where(Function(l) l.StartsWith("<polygon") AndAlso l.Contains("fill=""RGB(255, 0, 0)""")).ToArray()
        Assert.Equal(2, arrowEnds.Length)
        Assert.Equal(arrowEnds(0), arrowEnds(1))

        dir = Chart.Run("demo.f", 1, 2, Sub() OC.Form1.GOTO_Line = False)
        Assert.DoesNotContain("stroke-dasharray", File.ReadAllText(Path.Combine(dir, "site", "oc", "DEMO.svg")))
    End Sub
    ''' <summary>Each run of one session keeps the demo's three-unit cap and names its units as the first.</summary>
    <Fact>
    Public Sub ChartsAtMostThreeUnitsInTheDemo()
        ' One form serves both passes, so the second run must still keep the cap and produce the
        ' same three file names as the first.
        Dim started As OC.Form1 = Chart.StartForm()
        For pass = 1 To 2
            Dim dir As String = Chart.Run("four.f", 1, 2, Nothing, started)
            Assert.Equal({"S1.svg", "S2.svg", "S3.svg"}, Directory.GetFiles(Path.Combine(dir, "site", "oc"), "*.svg").Select(Function(f) Path.GetFileName(f)).OrderBy(Function(f) f))
        Next
        started.Close()
    End Sub

    <Fact>
    Public Sub AsksForTheInputAndTheOutputFirst()
        Dim f As OC.Form1 = Chart.StartForm()
        ' With no input name the run stops at the first check; then, with an input set and HTML
        ' chosen, an empty output folder gives the second prompt.
        OC.Form1.InFileName = ""
        Chart.Click(f, "Button1_Click")
        Assert.Equal({"You have not specify the input file name yet!!!"}, Chart.Messages)
        OC.Form1.InFileName = Path.Combine("samples", "demo.f")
        OC.Form1.IBrowser = 2
        OC.Form1.OutDir_SVG = ""
        Chart.Click(f, "Button1_Click")
        Assert.Equal({"You have not specify the output directory name yet!!!"}, Chart.Messages)
        f.Close()
    End Sub
End Class
