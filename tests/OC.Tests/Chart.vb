Imports System.Reflection
Imports System.Windows.Forms

' The runs share Form1's shared state and the start folder's files, so they go one at a time.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Runs the program's own code as a user does: a started Form1, the language, the input file
''' and the output chosen, then Button1's handler. Each message box is read and answered.
''' </summary>
Module Chart
    Public Messages As New List(Of String)
    Public Answer As DialogResult = DialogResult.OK

    ''' <summary>The first line of each message after the time estimate.</summary>
    Function Said() As String()
        Return Messages.Skip(1).Select(Function(m) m.Split(vbLf(0))(0)).ToArray()
    End Function

    Function StartForm() As OC.Form1
        Dim f As New OC.Form1
        f.Show()
        Return f
    End Function

    ''' <summary>A control of the form, by its name.</summary>
    Function Ctl(Of T)(ByVal f As Form, ByVal name As String) As T
        Return CType(f.GetType().GetProperty(name, BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(f), T)
    End Function

    Sub Click(ByVal f As Form, ByVal handler As String)
        Dim t As New Timer With {.Interval = 50}
        AddHandler t.Tick, AddressOf AnswerBoxes
        Messages.Clear()
        t.Start()
        Try
            f.GetType().GetMethod(handler, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(f, {f, EventArgs.Empty})
        Finally
            t.Stop()
        End Try
    End Sub

    Private Sub AnswerBoxes(ByVal sender As Object, ByVal e As EventArgs)
        For Each box As Form In Application.OpenForms.Cast(Of Form).ToList()
            If box.GetType().Name = "MessageBoxForm" AndAlso box.Visible Then
                Messages.Add(CStr(box.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(box)))
                Console.WriteLine("MsgBox: " & Messages.Last())
                box.DialogResult = Answer
            End If
        Next
    End Sub

    ''' <summary>
    ''' Charts samples\sample into a new folder with output 1 (Excel), 2 (HTML) or 3 (DAT), and
    ''' returns the folder, after applying the settings: the input's copy and its log, out.xls, site\ or out.dat.
    ''' It runs in the started form given, or in a new one that it closes.
    ''' </summary>
    Function Run(ByVal sample As String, ByVal lang As Integer, ByVal browser As Integer, Optional ByVal settings As Action = Nothing, Optional ByVal started As OC.Form1 = Nothing) As String
        Dim dir As String = Path.Combine(Path.GetTempPath(), "oc" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(dir)
        File.Copy(Path.Combine("samples", sample), Path.Combine(dir, sample))
        Dim f As OC.Form1 = If(started, StartForm())
        OC.Form1.ILANG = lang
        OC.Form1.IBrowser = browser
        OC.Form1.OmegaMath = (browser = 2)
        OC.Form1.InFileName = Path.Combine(dir, sample)
        OC.Form1.InDirName = dir
        OC.Form1.OutFile_X = Path.Combine(dir, "out.xls")
        OC.Form1.OutDir_SVG = Path.Combine(dir, "site")
        Directory.CreateDirectory(OC.Form1.OutDir_SVG)
        OC.Form1.OutFile_DAT = Path.Combine(dir, "out.dat")
        OC.Form1.OutDir_DAT = dir
        If settings IsNot Nothing Then settings()
        Click(f, "Button1_Click")
        If started Is Nothing Then f.Close()
        Return dir
    End Function

    ''' <summary>The texts of the m:m[tags] elements of a math page's formula for a source line.</summary>
    Function Formula(ByVal page As String, ByVal line As Integer, ByVal tags As String) As String()
        Dim math As String = File.ReadAllText(page).Split({"[line " & line & "]"}, StringSplitOptions.None)(1).Split({"</m:math>"}, StringSplitOptions.None)(0)
        Return Regex.Matches(math, "<m:m[" & tags & "]>\s*([^<]*?)\s*</m:m[" & tags & "]>").Cast(Of Match).Select(Function(m) m.Groups(1).Value).ToArray()
    End Function
End Module
