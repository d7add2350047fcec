Imports System.Windows.Forms

Public Class StartAndSettingsTests
    <Fact>
    Public Sub StartsAsTheDemoOnTheStartPanel()
        Dim f As OC.Form1 = Chart.StartForm()
        ' At start P is "D", and the form opens at the start-panel size with two buttons showing.
        Assert.Equal("D", OC.Form1.P)
        Assert.Equal(New Size(304, 532), f.Size)
        Assert.True(Chart.Ctl(Of Button)(f, "Button7").Visible And Chart.Ctl(Of Button)(f, "Button8").Visible)
        Assert.False(Chart.Ctl(Of Button)(f, "Button3").Visible)
        Assert.Equal(7, Chart.Ctl(Of ComboBox)(f, "ComboBox1").Items.Count)
        ' Button8 reveals Button3 and moves it to the left edge at 16.
        Chart.Click(f, "Button8_Click")
        Assert.True(Chart.Ctl(Of Button)(f, "Button3").Visible)
        Assert.Equal(16, Chart.Ctl(Of Button)(f, "Button3").Left)
        f.Close()
    End Sub

    <Fact>
    Public Sub SavesAndLoadsTheSettings()
        Dim f As OC.Form1 = Chart.StartForm()
        Chart.Click(f, "Button5_Click")
        ' Last picks the FORM2 that was opened most recently, if more than one is open.
        Dim dialog As OC.FORM2 = Application.OpenForms.OfType(Of OC.FORM2)().Last()
        Chart.Ctl(Of RadioButton)(dialog, "RadioButton10").Checked = True
        Chart.Ctl(Of RadioButton)(dialog, "RadioButton6").Checked = True
        Chart.Ctl(Of TextBox)(dialog, "TextBox2").Text = "9.5"
        OC.Form1.BG3 = Color.Orange.ToArgb()
        ' The GUID in "N" format gives a unique file name, so runs cannot clash over the temp
        ' file.
        Dim cfg As String = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N") & ".cfg")
        ' What File > Save As does once a name is chosen, then File > Load.
        dialog.UpdateVariable()
        OC.Form1.CfgWrite(cfg)
        ' Loading default.cfg in between clears GOTO_Line, so the later assertions show that the
        ' values really come back from cfg.
        OC.Form1.CfgRead(Path.Combine(OC.Form1.DR, "default.cfg"))
        dialog.UpdateDisplay()
        Assert.False(OC.Form1.GOTO_Line)
        OC.Form1.CfgRead(cfg)
        dialog.UpdateDisplay()
        Assert.True(OC.Form1.GOTO_Line And OC.Form1.Shade)
        Assert.Equal(9.5!, OC.Form1.WFACTOR)
        Assert.True(Chart.Ctl(Of RadioButton)(dialog, "RadioButton10").Checked)
        ' The dialog shows the value with a leading space.
        Assert.Equal(" 9.5", Chart.Ctl(Of TextBox)(dialog, "TextBox2").Text)
        Assert.Equal(Color.Orange.ToArgb(), Chart.Ctl(Of Label)(dialog, "Label34").BackColor.ToArgb())
        dialog.Close()
        f.Close()
    End Sub

    <Fact>
    Public Sub OpensTheManual()
        Dim f As OC.Form1 = Chart.StartForm()
        Chart.Click(f, "Button6_Click")
        Dim manual As OC.Form3 = Application.OpenForms.OfType(Of OC.Form3)().Single()
        Assert.Equal(New Size(1040, 970), manual.Size)
        ' This control is read as a Label whose text names the loaded manual's path.
        Assert.Equal("Loaded: " & Path.Combine(OC.Form1.DR, "oc60.pdf"), Chart.Ctl(Of Label)(manual, "AxAcroPDF3").Text)
        manual.Close()
        f.Close()
    End Sub
End Class
