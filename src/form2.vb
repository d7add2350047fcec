' A settings dialog that shows option values held on Form1 and writes the user's edits back to
' them. UpdateDisplay copies every value from Form1 into radio buttons, text boxes and color
' swatches, both on load and after Form1.CfgRead loads a config file. UpdateVariable copies them
' back before the MenuItem4 handler closes the dialog. Click and TextChanged handlers also write
' to Form1 straight away, so Form1 stays current while the user edits. Hover handlers switch which
' help picture or Label23 text is shown, and the color controls pass Form1 color fields ByRef to
' GetColor, which overwrites them with the dialog's ARGB value.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Partial Public Class FORM2
	Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Fills the controls from Form1 when the dialog opens, so it never starts with designer
    ''' defaults.
    ''' </summary>
    Private Sub FORM2_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        UpdateDisplay()
    End Sub
    ''' <summary>
    ''' Pushes Form1 state into the controls. Setting RadioButton.Checked in code does not raise
    ''' Click, so each branch also repeats the preview visibility and layout that the Click handlers
    ''' apply. Setting TextBox.Text does raise TextChanged, so the text boxes at the end write their
    ''' parsed values straight back into Form1.
    ''' </summary>
    Public Sub UpdateDisplay()
        ' Each FGn integer is an ARGB value of the kind GetColor stores, and Color.FromArgb uses
        ' all four bytes including alpha. Slots pair with labels out of numeric order (FG12 goes
        ' to Label27), and the click handlers below use the same pairing.
        Me.Label24.ForeColor = Color.FromArgb(Form1.FG1)
        Me.Label29.ForeColor = Color.FromArgb(Form1.FG2)
        Me.Label35.ForeColor = Color.FromArgb(Form1.FG3)
        Me.Label32.ForeColor = Color.FromArgb(Form1.FG4)
        Me.Label38.ForeColor = Color.FromArgb(Form1.FG5)
        Me.Label41.ForeColor = Color.FromArgb(Form1.FG6)
        Me.Label44.ForeColor = Color.FromArgb(Form1.FG7)
        Me.Label47.ForeColor = Color.FromArgb(Form1.FG8)
        Me.Label50.ForeColor = Color.FromArgb(Form1.FG9)
        Me.Label53.ForeColor = Color.FromArgb(Form1.FG10)
        Me.Label56.ForeColor = Color.FromArgb(Form1.FG11)
        Me.Label27.ForeColor = Color.FromArgb(Form1.FG12)

        ' Background slots BG1 to BG12 go to a second set of labels as BackColor. Clicking one of
        ' those labels edits the same slot again through GetColor.
        Me.Label25.BackColor = Color.FromArgb(Form1.BG1)
        Me.Label28.BackColor = Color.FromArgb(Form1.BG2)
        Me.Label34.BackColor = Color.FromArgb(Form1.BG3)
        Me.Label31.BackColor = Color.FromArgb(Form1.BG4)
        Me.Label37.BackColor = Color.FromArgb(Form1.BG5)
        Me.Label40.BackColor = Color.FromArgb(Form1.BG6)
        Me.Label43.BackColor = Color.FromArgb(Form1.BG7)
        Me.Label46.BackColor = Color.FromArgb(Form1.BG8)
        Me.Label49.BackColor = Color.FromArgb(Form1.BG9)
        Me.Label52.BackColor = Color.FromArgb(Form1.BG10)
        Me.Label55.BackColor = Color.FromArgb(Form1.BG11)
        Me.Label30.BackColor = Color.FromArgb(Form1.BG12)

        ' Refresh forces an immediate repaint so Paint handlers, such as PictureBox16_Paint
        ' drawing with BDR1, show the current border colors.
        Me.PictureBox16.Refresh()
        Me.PictureBox17.Refresh()
        Me.PictureBox19.Refresh()
        Me.PictureBox18.Refresh()

        Me.PictureBox23.Refresh()
        Me.PictureBox22.Refresh()
        Me.PictureBox21.Refresh()
        Me.PictureBox20.Refresh()

        Me.PictureBox27.Refresh()
        Me.PictureBox26.Refresh()
        Me.PictureBox25.Refresh()
        Me.PictureBox24.Refresh()
        ' The two OmegaMath previews share one 608×408 area at (32,88). Whichever is shown is
        ' moved into place and the other is hidden.
        If Form1.OmegaMath Then
            RadioButton11.Checked = True
            PictureBox14.Visible = True
            PictureBox14.Left = 32
            PictureBox14.Top = 88
            PictureBox14.Width = 608
            PictureBox14.Height = 408
            PictureBox15.Visible = False
        Else
            RadioButton12.Checked = True
            PictureBox15.Visible = True
            PictureBox15.Left = 32
            PictureBox15.Top = 88
            PictureBox15.Width = 608
            PictureBox15.Height = 408
            PictureBox14.Visible = False
        End If
        ' Only the values 1 and 2 have branches. Any other PrintFormIndex leaves the radio
        ' buttons, previews and Label22 as they were.
        If Form1.PrintFormIndex = 1 Then
            RadioButton4.Checked = True
            RadioButton3.Checked = False
            PictureBox3.Visible = True
            PictureBox4.Visible = False
            Label22.Text = "The program block is mostly represented by the line number in the original source code"
        ElseIf Form1.PrintFormIndex = 2 Then
            RadioButton4.Checked = False
            RadioButton3.Checked = True
            PictureBox3.Visible = False
            PictureBox4.Visible = True
            Label22.Text = "The program block is mostly represented by the code itself"
        End If
        ' As with PrintFormIndex, only IForm values 1 and 2 change the controls.
        If Form1.IForm = 1 Then
            RadioButton1.Checked = True
            RadioButton2.Checked = False
            PictureBox1.Visible = True
            PictureBox2.Visible = False
        ElseIf Form1.IForm = 2 Then
            RadioButton1.Checked = False
            RadioButton2.Checked = True
            PictureBox1.Visible = False
            PictureBox2.Visible = True
        End If
        ' True selects RadioButton10 and shows PictureBox13. False selects RadioButton9 and shows
        ' PictureBox12.
        If Form1.GOTO_Line Then
            RadioButton10.Checked = True
            RadioButton9.Checked = False
            PictureBox13.Visible = True
            PictureBox12.Visible = False
        Else
            RadioButton10.Checked = False
            RadioButton9.Checked = True
            PictureBox13.Visible = False
            PictureBox12.Visible = True
        End If
        If Form1.Shade Then
            RadioButton6.Checked = True
            RadioButton5.Checked = False
            PictureBox11.Visible = True
            PictureBox10.Visible = False
        Else
            RadioButton6.Checked = False
            RadioButton5.Checked = True
            PictureBox11.Visible = False
            PictureBox10.Visible = True
        End If
        ' The mapping is inverted here: RadioButton8 stands for CommentAfter = True and
        ' RadioButton7 for False. UpdateVariable relies on the same pairing.
        If Form1.CommentAfter Then
            Me.RadioButton7.Checked = False
            Me.RadioButton8.Checked = True
        Else
            Me.RadioButton7.Checked = True
            Me.RadioButton8.Checked = False
        End If
        ' Str puts a leading space before non-negative numbers, so 1.5 becomes " 1.5". The
        ' TextChanged this raises runs Val(" 1.5") = 1.5 back into WFACTOR, leaving the value
        ' unchanged. Both Str and Val use "." as the decimal point, so the round trip does not
        ' depend on culture. Note the crossed pairing: TextBox2 holds WFACTOR and TextBox1 holds
        ' HFACTOR.
        TextBox2.Text = Str(Form1.WFACTOR)
        TextBox1.Text = Str(Form1.HFACTOR)


        ' Pairings to keep in step with the TextChanged handlers: TextBox4 vsps, TextBox3 hsps,
        ' TextBox6 FntSz, TextBox5 LenLimit, TextBox7 ITruncate, TextBox8 DividerRatio.
        TextBox4.Text = Str(Form1.vsps)
        TextBox3.Text = Str(Form1.hsps)
        TextBox6.Text = Str(Form1.FntSz)
        TextBox5.Text = Str(Form1.LenLimit)
        TextBox7.Text = Str(Form1.ITruncate)
        TextBox8.Text = Str(Form1.DividerRatio)

    End Sub
    ''' <summary>
    ''' Copies every control into Form1 before closing, so the last state of the controls is what
    ''' Form1 keeps.
    ''' </summary>
    Private Sub MenuItem4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem4.Click
        UpdateVariable()
        Me.Close()
    End Sub
    ''' <summary>
    ''' The reverse of UpdateDisplay. For each radio pair, if neither button is checked, the Form1
    ''' value is left unchanged.
    ''' </summary>
    Public Sub UpdateVariable()
        If RadioButton11.Checked Then
            Form1.OmegaMath = True
        ElseIf RadioButton12.Checked Then
            Form1.OmegaMath = False
        End If
        If RadioButton1.Checked Then
            Form1.IForm = 1
        ElseIf RadioButton2.Checked Then
            Form1.IForm = 2
        End If

        If RadioButton4.Checked Then
            Form1.PrintFormIndex = 1
        ElseIf RadioButton3.Checked Then
            Form1.PrintFormIndex = 2
        End If
        If RadioButton10.Checked Then
            Form1.GOTO_Line = True
        ElseIf RadioButton9.Checked Then
            Form1.GOTO_Line = False
        End If
        If RadioButton6.Checked Then
            Form1.Shade = True
        ElseIf RadioButton5.Checked Then
            Form1.Shade = False
        End If
        ' Inverted as in UpdateDisplay: RadioButton7 means CommentAfter = False.
        If RadioButton7.Checked Then
            Form1.CommentAfter = False
        ElseIf RadioButton8.Checked Then
            Form1.CommentAfter = True
        End If
        ' Val reads only the leading numeric part of the text. For example, "12px" gives 12, while
        ' "abc" and an empty box give 0, and that 0 is stored. These lines repeat what the
        ' TextChanged handlers already stored, so they only matter if Form1 was changed elsewhere
        ' since the last edit.
        Form1.HFACTOR = Val(TextBox1.Text)
        Form1.WFACTOR = Val(TextBox2.Text)
        Form1.vsps = Val(TextBox4.Text)
        Form1.hsps = Val(TextBox3.Text)
        Form1.LenLimit = Val(TextBox5.Text)
        Form1.FntSz = Val(TextBox6.Text)
        Form1.ITruncate = Val(TextBox7.Text)
        Form1.DividerRatio = Val(TextBox8.Text)
    End Sub
    ''' <summary>
    ''' Applies the choice to Form1 at once and lays the matching preview over the shared 608×408
    ''' area, as UpdateDisplay does.
    ''' </summary>
    Private Sub RadioButton11_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton11.Click
        PictureBox14.Visible = True
        PictureBox14.Left = 32
        PictureBox14.Top = 88
        PictureBox14.Width = 608
        PictureBox14.Height = 408
        PictureBox15.Visible = False
        Form1.OmegaMath = True
    End Sub
    Private Sub RadioButton12_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton12.Click
        PictureBox15.Visible = True
        PictureBox15.Left = 32
        PictureBox15.Top = 88
        PictureBox15.Width = 608
        PictureBox15.Height = 408
        PictureBox14.Visible = False
        Form1.OmegaMath = False
    End Sub
    ''' <summary>
    ''' Each radio Click handler below toggles its preview pair and writes its value to Form1
    ''' immediately, mirroring the branches in UpdateDisplay and UpdateVariable.
    ''' </summary>
    Private Sub RadioButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton1.Click
        PictureBox1.Visible = True
        PictureBox2.Visible = False
        Form1.IForm = 1
    End Sub
    Private Sub RadioButton2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton2.Click
        PictureBox1.Visible = False
        PictureBox2.Visible = True
        Form1.IForm = 2
    End Sub
    ''' <summary>
    ''' Also swaps the Label22 explanation to match the chosen print form. RadioButton3 sets the
    ''' other text.
    ''' </summary>
    Private Sub RadioButton4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton4.Click
        PictureBox3.Visible = True
        PictureBox4.Visible = False
        Label22.Text = "The program block is mostly represented by the line number in the original source code"
        Form1.PrintFormIndex = 1
    End Sub
    Private Sub RadioButton3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton3.Click
        PictureBox3.Visible = False
        PictureBox4.Visible = True
        Label22.Text = "The program block is mostly represented by the code itself"
        Form1.PrintFormIndex = 2
    End Sub
    Private Sub RadioButton10_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton10.Click
        PictureBox12.Visible = False
        PictureBox13.Visible = True
        Form1.GOTO_Line = True
    End Sub
    Private Sub RadioButton9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton9.Click
        PictureBox12.Visible = True
        PictureBox13.Visible = False
        Form1.GOTO_Line = False
    End Sub
    Private Sub RadioButton6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton6.Click
        PictureBox10.Visible = False
        PictureBox11.Visible = True
        Form1.Shade = True
    End Sub
    Private Sub RadioButton5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton5.Click
        PictureBox10.Visible = True
        PictureBox11.Visible = False
        Form1.Shade = False
    End Sub
    ''' <summary>
    ''' Each hover handler shows the help picture for one field and hides the rest, including
    ''' Label23. Hovering the caption label and hovering its text box give the same result. The
    ''' pairs are Label2/TextBox1 → PictureBox5, Label3/TextBox2 → PictureBox6, Label5/TextBox4 →
    ''' PictureBox7, Label4/TextBox3 → PictureBox8, and Label7/TextBox5 → PictureBox9.
    ''' </summary>
    Private Sub Label2_MouseHover1(ByVal sender As Object, ByVal e As System.EventArgs) Handles Label2.MouseHover
        PictureBox5.Visible = True
        PictureBox6.Visible = False
        PictureBox7.Visible = False
        PictureBox8.Visible = False
        PictureBox9.Visible = False
        Label23.Visible = False
    End Sub
    Private Sub TextBox1_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.MouseHover

        PictureBox5.Visible = True
        PictureBox6.Visible = False
        PictureBox7.Visible = False
        PictureBox8.Visible = False
        PictureBox9.Visible = False
        Label23.Visible = False
    End Sub
    ''' <summary>
    ''' Runs on every keystroke. Partial input such as "1." stores 1, and clearing the box stores 0
    ''' in HFACTOR until more is typed. The other TextChanged handlers behave the same way.
    ''' </summary>
    Private Sub TextBox1_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.TextChanged
        Form1.HFACTOR = Val(TextBox1.Text)
    End Sub
    Private Sub Label3_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles Label3.MouseHover
        PictureBox5.Visible = False
        PictureBox6.Visible = True
        PictureBox7.Visible = False
        PictureBox8.Visible = False
        PictureBox9.Visible = False
        Label23.Visible = False
    End Sub
    Private Sub TextBox2_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.MouseHover
        PictureBox5.Visible = False
        PictureBox6.Visible = True
        PictureBox7.Visible = False
        PictureBox8.Visible = False
        PictureBox9.Visible = False
        Label23.Visible = False
    End Sub
    Private Sub TextBox2_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.TextChanged
        Form1.WFACTOR = Val(TextBox2.Text)
    End Sub
    Private Sub Label5_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles Label5.MouseHover
        PictureBox5.Visible = False
        PictureBox6.Visible = False
        PictureBox7.Visible = True
        PictureBox8.Visible = False
        PictureBox9.Visible = False
        Label23.Visible = False
    End Sub
    Private Sub TextBox4_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox4.MouseHover
        PictureBox5.Visible = False
        PictureBox6.Visible = False
        PictureBox7.Visible = True
        PictureBox8.Visible = False
        PictureBox9.Visible = False
        Label23.Visible = False
    End Sub
    Private Sub TextBox4_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox4.TextChanged
        Form1.vsps = Val(TextBox4.Text)
    End Sub
    Private Sub Label4_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles Label4.MouseHover
        PictureBox5.Visible = False
        PictureBox6.Visible = False
        PictureBox7.Visible = False
        PictureBox8.Visible = True
        PictureBox9.Visible = False
        Label23.Visible = False
    End Sub
    Private Sub TextBox3_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox3.MouseHover

        PictureBox5.Visible = False
        PictureBox6.Visible = False
        PictureBox7.Visible = False
        PictureBox8.Visible = True
        PictureBox9.Visible = False
        Label23.Visible = False
    End Sub
    Private Sub TextBox3_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox3.TextChanged
        Form1.hsps = Val(TextBox3.Text)
    End Sub
    ''' <summary>
    ''' The font size field has no help picture, so hovering it hides all of them and Label23.
    ''' </summary>
    Private Sub Label68_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles Label68.MouseHover

        PictureBox5.Visible = False
        PictureBox6.Visible = False
        PictureBox7.Visible = False
        PictureBox8.Visible = False
        PictureBox9.Visible = False
        Label23.Visible = False
    End Sub
    Private Sub TextBox6_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox6.MouseHover

        PictureBox5.Visible = False
        PictureBox6.Visible = False
        PictureBox7.Visible = False
        PictureBox8.Visible = False
        PictureBox9.Visible = False
        Label23.Visible = False
    End Sub
    Private Sub TextBox6_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox6.TextChanged
        Form1.FntSz = Val(TextBox6.Text)
    End Sub
    Private Sub Label7_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles Label7.MouseHover

        PictureBox5.Visible = False
        PictureBox6.Visible = False
        PictureBox7.Visible = False
        PictureBox8.Visible = False
        PictureBox9.Visible = True
        ' Label23 is shared by three help topics of different length. Each handler therefore sets
        ' the text, top (52, 104 or 132) and height (48, 64 or 32) together before showing it.
        Label23.Text = "The maximum number of characters before the line is truncated for diaplay"
        Label23.Visible = True
        Label23.Top = 52
        Label23.Height = 48
    End Sub
    Private Sub TextBox5_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox5.MouseHover

        PictureBox5.Visible = False
        PictureBox6.Visible = False
        PictureBox7.Visible = False
        PictureBox8.Visible = False
        PictureBox9.Visible = True
        Label23.Text = "The maximum number of characters before the line is truncated for diaplay"
        Label23.Visible = True
        Label23.Top = 52
        Label23.Height = 48
    End Sub
    Private Sub TextBox5_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox5.TextChanged
        Form1.LenLimit = Val(TextBox5.Text)
    End Sub
    ''' <summary>
    ''' ITruncate help shows text only, with no picture, placed lower at top 104.
    ''' </summary>
    Private Sub Label70_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles Label70.MouseHover

        PictureBox5.Visible = False
        PictureBox6.Visible = False
        PictureBox7.Visible = False
        PictureBox8.Visible = False
        PictureBox9.Visible = False
        Label23.Text = "The starting positions in a line after which the code line is truncated BEFORE the analysis begins"
        Label23.Visible = True
        Label23.Top = 104
        Label23.Height = 64
    End Sub
    Private Sub TextBox7_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox7.MouseHover
        PictureBox5.Visible = False
        PictureBox6.Visible = False
        PictureBox7.Visible = False
        PictureBox8.Visible = False
        PictureBox9.Visible = False
        Label23.Text = "The starting positions in a line after which the code line is truncated BEFORE the analysis begins"

        Label23.Visible = True
        Label23.Top = 104
        Label23.Height = 64
    End Sub
    Private Sub TextBox7_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox7.TextChanged
        Form1.ITruncate = Val(TextBox7.Text)
    End Sub
    ''' <summary>
    ''' DividerRatio help is a short pointer text placed at top 132 with height 32.
    ''' </summary>
    Private Sub Label71_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles Label71.MouseHover

        PictureBox5.Visible = False
        PictureBox6.Visible = False
        PictureBox7.Visible = False
        PictureBox8.Visible = False
        PictureBox9.Visible = False
        Label23.Text = "Please see Manual, Section 4"
        Label23.Visible = True
        Label23.Top = 132
        Label23.Height = 32
    End Sub
    Private Sub TextBox8_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox8.MouseHover
        PictureBox5.Visible = False
        PictureBox6.Visible = False
        PictureBox7.Visible = False
        PictureBox8.Visible = False
        PictureBox9.Visible = False
        Label23.Text = "Please see Manual, Section 4"
        Label23.Visible = True
        Label23.Top = 132
        Label23.Height = 32
    End Sub
    Private Sub TextBox8_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox8.TextChanged
        Form1.DividerRatio = Val(TextBox8.Text)
    End Sub


    ''' <summary>
    ''' Loads a config file. The dialog starts in Form1.DR, and *.cfg is listed first in the filter.
    ''' On OK, Form1.CfgRead loads the file, then UpdateDisplay shows the new values, whose text-box
    ''' assignments in turn rerun the TextChanged writes. On cancel, no setting changes.
    ''' </summary>
    Private Sub MenuItem2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem2.Click
        OpenFileDialog1.InitialDirectory = Form1.DR + "\"
        OpenFileDialog1.Filter = "config files (*.cfg)|*.cfg|" & "All files (*.*)|*.*"
        OpenFileDialog1.DefaultExt = "*.cfg"

        Dim filename As String
        If OpenFileDialog1.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
            filename = OpenFileDialog1.FileName
            Form1.CfgRead(filename)
            UpdateDisplay()
        Else : filename = ""
        End If
    End Sub
    ''' <summary>
    ''' On cancel, clr keeps its old value, so callers can always repaint from it. Because the
    ''' argument is ByRef, VB writes the result back into the Form1 member passed in. ToArgb keeps
    ''' the alpha byte, which is 255 for the opaque colors the dialog returns.
    ''' </summary>
    Private Sub GetColor(ByRef clr As Integer)
        If ColorDialog1.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
            clr = ColorDialog1.Color.ToArgb()
        End If

    End Sub
    ''' <summary>
    ''' Each label click edits one color slot and then repaints only its own label. The BackColor
    ''' handlers below do the same for the BG slots.
    ''' </summary>
    Private Sub Label24_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label24.Click
        GetColor(Form1.FG1)
        Me.Label24.ForeColor = Color.FromArgb(Form1.FG1)
    End Sub
    Private Sub Label29_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label29.Click
        GetColor(Form1.FG2)
        Me.Label29.ForeColor = Color.FromArgb(Form1.FG2)
    End Sub
    Private Sub Label35_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label35.Click
        GetColor(Form1.FG3)
        Me.Label35.ForeColor = Color.FromArgb(Form1.FG3)
    End Sub
    Private Sub Label32_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label32.Click
        GetColor(Form1.FG4)
        Me.Label32.ForeColor = Color.FromArgb(Form1.FG4)
    End Sub
    Private Sub Label38_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label38.Click
        GetColor(Form1.FG5)
        Me.Label38.ForeColor = Color.FromArgb(Form1.FG5)
    End Sub
    Private Sub Label41_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label41.Click
        GetColor(Form1.FG6)
        Me.Label41.ForeColor = Color.FromArgb(Form1.FG6)
    End Sub
    Private Sub Label44_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label44.Click
        GetColor(Form1.FG7)
        Me.Label44.ForeColor = Color.FromArgb(Form1.FG7)
    End Sub
    Private Sub Label47_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label47.Click
        GetColor(Form1.FG8)
        Me.Label47.ForeColor = Color.FromArgb(Form1.FG8)
    End Sub
    Private Sub Label50_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label50.Click
        GetColor(Form1.FG9)
        Me.Label50.ForeColor = Color.FromArgb(Form1.FG9)
    End Sub
    Private Sub Label53_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label53.Click
        GetColor(Form1.FG10)
        Me.Label53.ForeColor = Color.FromArgb(Form1.FG10)
    End Sub
    Private Sub Label56_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label56.Click
        GetColor(Form1.FG11)
        Me.Label56.ForeColor = Color.FromArgb(Form1.FG11)
    End Sub
    Private Sub Label27_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label27.Click
        GetColor(Form1.FG12)
        Me.Label27.ForeColor = Color.FromArgb(Form1.FG12)
    End Sub
    Private Sub Label25_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Label25.Click
        GetColor(Form1.BG1)
        Me.Label25.BackColor = Color.FromArgb(Form1.BG1)
    End Sub
    Private Sub Label28_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Label28.Click
        GetColor(Form1.BG2)
        Me.Label28.BackColor = Color.FromArgb(Form1.BG2)
    End Sub
    Private Sub Label34_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Label34.Click
        GetColor(Form1.BG3)
        Me.Label34.BackColor = Color.FromArgb(Form1.BG3)
    End Sub
    Private Sub Label31_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Label31.Click
        GetColor(Form1.BG4)
        Me.Label31.BackColor = Color.FromArgb(Form1.BG4)
    End Sub
    Private Sub Label37_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Label37.Click
        GetColor(Form1.BG5)
        Me.Label37.BackColor = Color.FromArgb(Form1.BG5)
    End Sub
    Private Sub Label40_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Label40.Click
        GetColor(Form1.BG6)
        Me.Label40.BackColor = Color.FromArgb(Form1.BG6)
    End Sub
    Private Sub Label43_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Label43.Click
        GetColor(Form1.BG7)
        Me.Label43.BackColor = Color.FromArgb(Form1.BG7)
    End Sub
    Private Sub Label46_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Label46.Click
        GetColor(Form1.BG8)
        Me.Label46.BackColor = Color.FromArgb(Form1.BG8)
    End Sub
    Private Sub Label49_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Label49.Click
        GetColor(Form1.BG9)
        Me.Label49.BackColor = Color.FromArgb(Form1.BG9)
    End Sub
    Private Sub Label52_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Label52.Click
        GetColor(Form1.BG10)
        Me.Label52.BackColor = Color.FromArgb(Form1.BG10)
    End Sub
    Private Sub Label55_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Label55.Click
        GetColor(Form1.BG11)
        Me.Label55.BackColor = Color.FromArgb(Form1.BG11)
    End Sub
    Private Sub Label30_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Label30.Click
        GetColor(Form1.BG12)
        Me.Label30.BackColor = Color.FromArgb(Form1.BG12)
    End Sub
    ''' <summary>
    ''' Border colors have no label, so the whole form is refreshed, which redraws the child picture
    ''' boxes and reruns their Paint handlers with the new value.
    ''' </summary>
    Private Sub PictureBox16_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox16.Click
        GetColor(Form1.BDR1)
        Me.Refresh()
    End Sub
    Private Sub PictureBox16_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles PictureBox16.Paint

        ' A 2-pixel pen is centered on the path. The outline from (1,1) sized 38×14 therefore
        ' covers roughly x 0 to 40 and y 0 to 16 of the box. Using disposes the pen after each
        ' paint.
        Using TheDrawingPen As Pen = New Pen(System.Drawing.Color.FromArgb(Form1.BDR1), 2.0)
            e.Graphics.DrawRectangle(TheDrawingPen, 1, 1, 38, 14)
        End Using
    End Sub
    ''' <summary>
    ''' Stores the chosen color in BDR2 and repaints the form so it can be drawn with the new value.
    ''' </summary>
    Private Sub PictureBox17_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox17.Click
        GetColor(Form1.BDR2)
        Me.Refresh()
    End Sub
End Class
