' Sets up the main form when it loads. It first calls VTL, then runs RouteRight or RouteLeft
' depending on whether RegKey.dat exists in the DR folder, and then reads default.cfg. After that
' it copies the shared fields P, IBrowser, L and ILANG into the controls. ComboBox1 is filled from
' the letters in L, and ILANG is moved to an offered language if its own letter is missing.
' OmegaMath is set from P and IBrowser, and the second form frm2 is adjusted to match. Each of
' these steps depends on the configuration having been read first.
Imports System.io
Imports System.IO.File
Imports Microsoft.VisualBasic
Imports VB = Microsoft.VisualBasic
Imports System.Math
Imports System.Drawing.Bitmap
Imports System.Data.OleDb
Imports Microsoft.Office.Interop
Imports office = Microsoft.Office.Core
Imports Microsoft.Vbe.Interop

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    Private Sub Form1_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' VTL runs ahead of everything else here, before the RegKey.dat check and the
        ' configuration read.
        VTL()
        ' Only the presence of RegKey.dat in DR picks the branch, so exactly one of RouteRight or
        ' RouteLeft runs on every load.
        If FileExist(DR & "\RegKey.dat") Then
            RouteRight()
        Else
            RouteLeft()

        End If

        ' Every read of P, IBrowser, L and ILANG below comes after this call, so whatever it
        ' assigns is in effect for the rest of the handler. If it moved later, those checks would
        ' see the values from before the read.
        CfgRead(DR & "\default.cfg")


        ' This is not the final value of OmegaMath, because the IBrowser test at the end of the
        ' handler can still clear it.
        If P = "P" Or P = "D" Then
            OmegaMath = True
        Else
            OmegaMath = False
        End If

        ' Each IBrowser value from 1 to 3 checks its own radio button and relabels Button4 for the
        ' output kind: an .xls file, an .htm directory or a .dat file. Any other value leaves both
        ' controls as designed.
        If IBrowser = 1 Then
            RadioButton1.Checked = True
            Button4.Text = "Specify output .xls filename"
        ElseIf IBrowser = 2 Then
            Button4.Text = "Specify output .htm directory"
            RadioButton2.Checked = True
        ElseIf IBrowser = 3 Then
            RadioButton3.Checked = True
            Button4.Text = "Specify output .dat filename"
        End If

        ' L is treated as a set of one-letter flags. Each letter found adds its language's entry
        ' to ComboBox1, and F adds both Fortran entries. Items are appended in this fixed order
        ' whatever the order of letters in L, and a letter repeated in L still adds its entry only
        ' once.
        If InStr(L, "F") > 0 Then
            ComboBox1.Items.Add("Fortran77 & Fortran90 Fixed Form")
            ComboBox1.Items.Add("Fortran90 Free Form")
        End If
        If InStr(L, "B") > 0 Then
            ComboBox1.Items.Add("VBA, VB6, VB.Net & VBScript")
        End If

        If InStr(L, "M") > 0 Then ComboBox1.Items.Add("Matlab M-file")
        If InStr(L, "N") > 0 Then ComboBox1.Items.Add("NCL macro file")
        If InStr(L, "T") > 0 Then ComboBox1.Items.Add("TCL/TK")
        If InStr(L, "C") > 0 Then ComboBox1.Items.Add("C/C++")
        If InStr(L, "S") > 0 Then ComboBox1.Items.Add("C#")
        If InStr(L, "P") > 0 Then ComboBox1.Items.Add("Python")
        If InStr(L, "J") > 0 Then ComboBox1.Items.Add("Java")
        If InStr(L, "V") > 0 Then ComboBox1.Items.Add("Javascript")
        If InStr(L, "H") > 0 Then ComboBox1.Items.Add("PHP")
        If InStr(L, "E") > 0 Then ComboBox1.Items.Add("EES")
        ' When the letter for the stored ILANG is missing from L, ILANG is moved to a language
        ' that L does offer. Within each branch the tests run from the highest number down, and
        ' each hit overwrites the one before, so the lowest-numbered offered language wins. For
        ' example, with L = "CP" and ILANG = 1, F is absent, so P sets 12 and then C sets 7,
        ' giving C/C++. If L holds none of the letters, ILANG keeps its value.
        If InStr(L, "F") = 0 And (ILANG = 1 Or ILANG = 2) Then
            If InStr(L, "E") > 0 Then ILANG = 13
            If InStr(L, "P") > 0 Then ILANG = 12
            If InStr(L, "H") > 0 Then ILANG = 11
            If InStr(L, "V") > 0 Then ILANG = 10
            If InStr(L, "J") > 0 Then ILANG = 9
            If InStr(L, "S") > 0 Then ILANG = 8
            If InStr(L, "C") > 0 Then ILANG = 7
            If InStr(L, "T") > 0 Then ILANG = 6
            If InStr(L, "N") > 0 Then ILANG = 5
            If InStr(L, "M") > 0 Then ILANG = 4
            If InStr(L, "B") > 0 Then ILANG = 3
        ElseIf InStr(L, "B") = 0 And ILANG = 3 Then
            If InStr(L, "E") > 0 Then ILANG = 13
            If InStr(L, "P") > 0 Then ILANG = 12
            If InStr(L, "H") > 0 Then ILANG = 11
            If InStr(L, "V") > 0 Then ILANG = 10
            If InStr(L, "J") > 0 Then ILANG = 9
            If InStr(L, "S") > 0 Then ILANG = 8
            If InStr(L, "C") > 0 Then ILANG = 7
            If InStr(L, "T") > 0 Then ILANG = 6
            If InStr(L, "N") > 0 Then ILANG = 5
            If InStr(L, "M") > 0 Then ILANG = 4
            If InStr(L, "F") > 0 Then ILANG = 1
        ElseIf InStr(L, "M") = 0 And ILANG = 4 Then
            If InStr(L, "E") > 0 Then ILANG = 13
            If InStr(L, "P") > 0 Then ILANG = 12
            If InStr(L, "H") > 0 Then ILANG = 11
            If InStr(L, "V") > 0 Then ILANG = 10
            If InStr(L, "J") > 0 Then ILANG = 9
            If InStr(L, "S") > 0 Then ILANG = 8
            If InStr(L, "C") > 0 Then ILANG = 7
            If InStr(L, "T") > 0 Then ILANG = 6
            If InStr(L, "N") > 0 Then ILANG = 5
            If InStr(L, "B") > 0 Then ILANG = 3
            If InStr(L, "F") > 0 Then ILANG = 1
        ElseIf InStr(L, "N") = 0 And ILANG = 5 Then
            If InStr(L, "E") > 0 Then ILANG = 13
            If InStr(L, "P") > 0 Then ILANG = 12
            If InStr(L, "H") > 0 Then ILANG = 11
            If InStr(L, "V") > 0 Then ILANG = 10
            If InStr(L, "J") > 0 Then ILANG = 9
            If InStr(L, "S") > 0 Then ILANG = 8
            If InStr(L, "C") > 0 Then ILANG = 7
            If InStr(L, "T") > 0 Then ILANG = 6
            If InStr(L, "M") > 0 Then ILANG = 4
            If InStr(L, "B") > 0 Then ILANG = 3
            If InStr(L, "F") > 0 Then ILANG = 1
        ElseIf InStr(L, "T") = 0 And ILANG = 6 Then
            If InStr(L, "E") > 0 Then ILANG = 13
            If InStr(L, "P") > 0 Then ILANG = 12
            If InStr(L, "H") > 0 Then ILANG = 11
            If InStr(L, "V") > 0 Then ILANG = 10
            If InStr(L, "J") > 0 Then ILANG = 9
            If InStr(L, "S") > 0 Then ILANG = 8
            If InStr(L, "C") > 0 Then ILANG = 7
            If InStr(L, "N") > 0 Then ILANG = 5
            If InStr(L, "M") > 0 Then ILANG = 4
            If InStr(L, "B") > 0 Then ILANG = 3
            If InStr(L, "F") > 0 Then ILANG = 1
        ElseIf InStr(L, "C") = 0 And ILANG = 7 Then
            If InStr(L, "E") > 0 Then ILANG = 13
            If InStr(L, "P") > 0 Then ILANG = 12
            If InStr(L, "H") > 0 Then ILANG = 11
            If InStr(L, "V") > 0 Then ILANG = 10
            If InStr(L, "J") > 0 Then ILANG = 9
            If InStr(L, "S") > 0 Then ILANG = 8
            If InStr(L, "T") > 0 Then ILANG = 6
            If InStr(L, "N") > 0 Then ILANG = 5
            If InStr(L, "M") > 0 Then ILANG = 4
            If InStr(L, "B") > 0 Then ILANG = 3
            If InStr(L, "F") > 0 Then ILANG = 1
        ElseIf InStr(L, "S") = 0 And ILANG = 8 Then
            If InStr(L, "E") > 0 Then ILANG = 13
            If InStr(L, "P") > 0 Then ILANG = 12
            If InStr(L, "H") > 0 Then ILANG = 11
            If InStr(L, "V") > 0 Then ILANG = 10
            If InStr(L, "J") > 0 Then ILANG = 9
            If InStr(L, "C") > 0 Then ILANG = 7
            If InStr(L, "T") > 0 Then ILANG = 6
            If InStr(L, "N") > 0 Then ILANG = 5
            If InStr(L, "M") > 0 Then ILANG = 4
            If InStr(L, "B") > 0 Then ILANG = 3
            If InStr(L, "F") > 0 Then ILANG = 1
        ElseIf InStr(L, "J") = 0 And ILANG = 9 Then
            If InStr(L, "E") > 0 Then ILANG = 13
            If InStr(L, "P") > 0 Then ILANG = 12
            If InStr(L, "H") > 0 Then ILANG = 11
            If InStr(L, "V") > 0 Then ILANG = 10
            If InStr(L, "S") > 0 Then ILANG = 8
            If InStr(L, "C") > 0 Then ILANG = 7
            If InStr(L, "T") > 0 Then ILANG = 6
            If InStr(L, "N") > 0 Then ILANG = 5
            If InStr(L, "M") > 0 Then ILANG = 4
            If InStr(L, "B") > 0 Then ILANG = 3
            If InStr(L, "F") > 0 Then ILANG = 1
        ElseIf InStr(L, "V") = 0 And ILANG = 10 Then
            If InStr(L, "E") > 0 Then ILANG = 13
            If InStr(L, "P") > 0 Then ILANG = 12
            If InStr(L, "H") > 0 Then ILANG = 11
            If InStr(L, "J") > 0 Then ILANG = 9
            If InStr(L, "S") > 0 Then ILANG = 8
            If InStr(L, "C") > 0 Then ILANG = 7
            If InStr(L, "T") > 0 Then ILANG = 6
            If InStr(L, "N") > 0 Then ILANG = 5
            If InStr(L, "M") > 0 Then ILANG = 4
            If InStr(L, "B") > 0 Then ILANG = 3
            If InStr(L, "F") > 0 Then ILANG = 1
        ElseIf InStr(L, "H") = 0 And ILANG = 11 Then
            If InStr(L, "E") > 0 Then ILANG = 13
            If InStr(L, "P") > 0 Then ILANG = 12
            If InStr(L, "V") > 0 Then ILANG = 10
            If InStr(L, "J") > 0 Then ILANG = 9
            If InStr(L, "S") > 0 Then ILANG = 8
            If InStr(L, "C") > 0 Then ILANG = 7
            If InStr(L, "T") > 0 Then ILANG = 6
            If InStr(L, "N") > 0 Then ILANG = 5
            If InStr(L, "M") > 0 Then ILANG = 4
            If InStr(L, "B") > 0 Then ILANG = 3
            If InStr(L, "F") > 0 Then ILANG = 1
        ElseIf InStr(L, "P") = 0 And ILANG = 12 Then
            If InStr(L, "E") > 0 Then ILANG = 13
            If InStr(L, "H") > 0 Then ILANG = 11
            If InStr(L, "V") > 0 Then ILANG = 10
            If InStr(L, "J") > 0 Then ILANG = 9
            If InStr(L, "S") > 0 Then ILANG = 8
            If InStr(L, "C") > 0 Then ILANG = 7
            If InStr(L, "T") > 0 Then ILANG = 6
            If InStr(L, "N") > 0 Then ILANG = 5
            If InStr(L, "M") > 0 Then ILANG = 4
            If InStr(L, "B") > 0 Then ILANG = 3
            If InStr(L, "F") > 0 Then ILANG = 1
        ElseIf InStr(L, "E") = 0 And ILANG = 13 Then
            If InStr(L, "P") > 0 Then ILANG = 12
            If InStr(L, "H") > 0 Then ILANG = 11
            If InStr(L, "V") > 0 Then ILANG = 10
            If InStr(L, "J") > 0 Then ILANG = 9
            If InStr(L, "S") > 0 Then ILANG = 8
            If InStr(L, "C") > 0 Then ILANG = 7
            If InStr(L, "T") > 0 Then ILANG = 6
            If InStr(L, "N") > 0 Then ILANG = 5
            If InStr(L, "M") > 0 Then ILANG = 4
            If InStr(L, "B") > 0 Then ILANG = 3
            If InStr(L, "F") > 0 Then ILANG = 1
        End If
        ' These strings repeat the item texts added above. A change to one list has to be copied
        ' to the other, or the shown text will not match a listed entry.
        If ILANG = 1 Then
            ComboBox1.Text = "Fortran77 & Fortran90 Fixed Form"
        ElseIf ILANG = 2 Then
            ComboBox1.Text = "Fortran90 Free Form"
        ElseIf ILANG = 3 Then
            ComboBox1.Text = "VBA, VB6, VB.Net & VBScript"
        ElseIf ILANG = 4 Then
            ComboBox1.Text = "Matlab M-file"

        ElseIf ILANG = 5 Then
            ComboBox1.Text = "NCL macro file"
        ElseIf ILANG = 6 Then
            ComboBox1.Text = "TCL/TK"
        ElseIf ILANG = 7 Then
            ComboBox1.Text = "C/C++"
        ElseIf ILANG = 8 Then
            ComboBox1.Text = "C#"
        ElseIf ILANG = 9 Then
            ComboBox1.Text = "Java"

        ElseIf ILANG = 10 Then
            ComboBox1.Text = "Javascript"
        ElseIf ILANG = 11 Then
            ComboBox1.Text = "PHP"
        ElseIf ILANG = 12 Then
            ComboBox1.Text = "Python"
        ElseIf ILANG = 13 Then
            ComboBox1.Text = "EES"
        ElseIf ILANG = 14 Then
            MsgBox("Form1.ILANG = 14")
            Stop
        End If
        ' Both labels and Button1 always start hidden, and Button1 also starts disabled, whatever
        ' the configuration held.
        Label1.Visible = False
        Label2.Visible = False
        Button1.Visible = False
        Button1.Enabled = False

        ' This repeats the P test from above so that frm2 can also be adjusted. When P is neither
        ' "P" nor "D", RadioButton11 is hidden and RadioButton12 is checked in its place.
        If P <> "P" And P <> "D" Then
            OmegaMath = False
            frm2.RadioButton11.Visible = False
            frm2.RadioButton12.Checked = True

        End If

        ' This runs last, so it overrides the P-based value. OmegaMath ends up true only when P is
        ' "P" or "D" and IBrowser is neither 1 nor 3.
        If IBrowser = 1 Or IBrowser = 3 Then OmegaMath = False


    End Sub


End Class
