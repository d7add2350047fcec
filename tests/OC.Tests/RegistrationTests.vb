Imports System.Reflection
Imports System.Windows.Forms

Public Class RegistrationTests
    ''' <summary>
    ''' Finds OC.Security through Form1's assembly. GetMethod(String) finds only public members, and
    ''' Invoke is later called with Nothing, so the method must be Shared.
    ''' </summary>
    Private Shared Function Security(ByVal name As String) As MethodInfo
        Return GetType(OC.Form1).Assembly.GetType("OC.Security").GetMethod(name)
    End Function

    ''' <summary>
    ''' Clicks Button7, which the start panel shows, and then fills in the registration fields. The
    ''' form is returned open, and each caller closes it.
    ''' </summary>
    Private Shared Function Registering(ByVal user As String, ByVal mail As String) As OC.Form1
        Dim f As OC.Form1 = Chart.StartForm()
        Chart.Click(f, "Button7_Click")
        Chart.Ctl(Of TextBox)(f, "TextBox1").Text = user
        Chart.Ctl(Of TextBox)(f, "TextBox2").Text = mail
        Chart.Ctl(Of ComboBox)(f, "ComboBox2").Text = "Window XP"
        Chart.Ctl(Of RadioButton)(f, "RadioButton5").Checked = True
        Chart.Ctl(Of CheckBox)(f, "CheckBox1").Checked = True
        Return f
    End Function

    <Fact>
    Public Sub WritesUserDataOfFiftyOneLinesInSEggsWidths()
        Dim userData As String = Path.Combine(OC.Form1.DR, "UserData.dat")
        ' Deleting first ensures the file read afterwards comes from this run, and File.Delete
        ' does not throw when the file is absent.
        File.Delete(userData)
        Dim f As OC.Form1 = Registering("Tester", "tester@example.org")
        Chart.Click(f, "Button10_Click")
        Dim lines As String() = File.ReadAllLines(userData)
        Dim shape(51) As String
        ' shape(51) holds 52 slots. SEgg fills the array passed last, and Skip(1) drops index 0 so
        ' that its 51 entries line up with the 51 file lines. Only line lengths are compared, not
        ' text.
        Security("SEgg").Invoke(Nothing, {2, 1, "serial", "name", "mail", "date", "ver4.", "S", "F              ", shape})
        Assert.Equal(51, lines.Length)
        Assert.Equal(shape.Skip(1).Select(Function(l) l.Length), lines.Select(Function(l) l.Length))
        Assert.Contains(OC.Form1.DR, Chart.Ctl(Of Label)(f, "Label3").Text)
        f.Close()
    End Sub

    <Fact>
    Public Sub RefusesShortNamesAndMails()
        File.Delete(Path.Combine(OC.Form1.DR, "UserData.dat"))
        Dim f As OC.Form1 = Registering("ab", "tester@example.org")
        Chart.Click(f, "Button10_Click")
        Assert.Equal({"Username should have at least 3 characters !"}, Chart.Messages)
        Chart.Ctl(Of TextBox)(f, "TextBox1").Text = "Tester"
        ' "t@" has two characters, so the mail check refuses it just as "ab" was refused for the
        ' name.
        Chart.Ctl(Of TextBox)(f, "TextBox2").Text = "t@"
        Chart.Click(f, "Button10_Click")
        Assert.Equal({"Email address should have at least 3 characters !"}, Chart.Messages)
        ' Both refusals must leave UserData.dat unwritten.
        Assert.False(File.Exists(Path.Combine(OC.Form1.DR, "UserData.dat")))
        f.Close()
    End Sub

    <Fact>
    Public Sub PricesTheTierAndModules()
        Dim f As OC.Form1 = Registering("Tester", "tester@example.org")
        Assert.StartsWith("Max. Allowable File Size = 20000 lines", Chart.Ctl(Of Label)(f, "Label3").Text)
        Chart.Ctl(Of CheckBox)(f, "CheckBox10").Checked = True
        Chart.Click(f, "Button9_Click")
        ' With CheckBox1 from Registering and CheckBox10 both checked, the price message ends with
        ' the total.
        Assert.EndsWith("Total = USD$180", Chart.Messages.Single())
        Chart.Ctl(Of CheckBox)(f, "CheckBox1").Checked = False
        Chart.Ctl(Of CheckBox)(f, "CheckBox10").Checked = False
        Chart.Click(f, "Button9_Click")
        ' When both boxes are cleared, pricing is refused instead of giving a total.
        Assert.Equal({"You have to choose a language module"}, Chart.Messages)
        f.Close()
    End Sub

    <Fact>
    Public Sub RefusesAMadeUpKey()
        ' key(14) has 15 slots, and index 0 stays Nothing. Each of slots 1 to 14 holds 64 copies
        ' of one letter: i = 1 gives "b" and i = 14 gives "o".
        Dim key(14) As String
        For i = 1 To 14
            key(i) = New String(ChrW(AscW("a"c) + i), 64)
        Next
        Assert.False(CBool(Security("THRU").Invoke(Nothing, {key})))
    End Sub
End Class
