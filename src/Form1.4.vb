' Event handlers that let the user choose an input source file, filtered by the selected language,
' and an output target whose kind (.xls file, .htm directory or .dat file) depends on the
' radio-button mode. They also resize the form and path labels to fit the chosen paths. The
' handlers share state through ILANG, IBrowser, OmegaMath and the InFileName, InDirName, OutFile_*
' and OutDir_* fields, and Button1 is enabled once an input and an output are both set. The
' remaining routines write a framed HTML set into OutDir_SVG: index.htm, three placeholder pages
' under its startup subfolder, and menu.htm built from DR\menu.dat, which is deleted afterwards.
Imports System.IO

Partial Public Class Form1
	Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Chooses the input source file; it only records paths and adjusts the layout, reading nothing
    ''' from the file.
    ''' </summary>
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        '=============================================================================
        If OutDir_X <> "" Then
            OpenFileDialog1.InitialDirectory = OutDir_X
        ElseIf OutDir_SVG <> "" Then
            OpenFileDialog1.InitialDirectory = OutDir_SVG
        ElseIf OutDir_DAT <> "" Then
            OpenFileDialog1.InitialDirectory = OutDir_DAT
        Else
            OpenFileDialog1.InitialDirectory = DR & "\"
        End If
        '=============================================================================
        If ILANG = 1 Then
            OpenFileDialog1.Filter = "FORTRAN files (*.f)|*.f|FORTRAN files (*.for)|*.for|FORTRAN 90 files (*.f90)|*.f90|All files (*.*)|*.*"
            OpenFileDialog1.DefaultExt = "*.f"
        ElseIf ILANG = 2 Then
            OpenFileDialog1.Filter = "FORTRAN 90 files (*.f90)|*.f90|All files (*.*)|*.*"
            OpenFileDialog1.DefaultExt = "*.f90"
        ElseIf ILANG = 3 Then
            OpenFileDialog1.Filter = "VBA files (*.vba)|*.vba|VB6 files (*.bas;*.frm)|*.bas;*.frm|VB.NET files (*.vb)|*.vb|vb script files (*.vbs)|*.vbs|All files (*.*)|*.*"
            OpenFileDialog1.DefaultExt = "*.vb"
        ElseIf ILANG = 4 Then
            OpenFileDialog1.Filter = "Matlab m-files (*.m)|*.m|All files (*.*)|*.*"
            OpenFileDialog1.DefaultExt = "*.m"
        ElseIf ILANG = 5 Then
            OpenFileDialog1.Filter = "NCL macro file (*.mac)|*.mac|All files (*.*)|*.*"
            OpenFileDialog1.DefaultExt = "*.mac"
        ElseIf ILANG = 6 Then
            OpenFileDialog1.Filter = "TCL/TK (*.tcl)|*.tcl|All files (*.*)|*.*"
            OpenFileDialog1.DefaultExt = "*.tcl"
        ElseIf ILANG = 7 Then
            OpenFileDialog1.Filter = "C/C++ (*.c;*.cpp;*.h;*.hpp)|*.c;*.cpp;*.h;*.hpp|All files (*.*)|*.*"
            OpenFileDialog1.DefaultExt = "*.c"
        ElseIf ILANG = 8 Then
            OpenFileDialog1.Filter = "C# (*.csharp)|*.csharp|All files (*.*)|*.*"
            OpenFileDialog1.DefaultExt = "*.csharp"
        ElseIf ILANG = 9 Then
            OpenFileDialog1.Filter = "Java (*.j)|*.j|All files (*.*)|*.*"
            OpenFileDialog1.DefaultExt = "*.j"
        ElseIf ILANG = 10 Then
            OpenFileDialog1.Filter = "Javascript (*.js)|*.js|All files (*.*)|*.*"
            OpenFileDialog1.DefaultExt = "*.js"
        ElseIf ILANG = 11 Then
            OpenFileDialog1.Filter = "Python (*.py)|*.py|All files (*.*)|*.*"
            OpenFileDialog1.DefaultExt = "*.py"
        ElseIf ILANG = 12 Then
            OpenFileDialog1.Filter = "PHO (*.php)|*.php|All files (*.*)|*.*"
            OpenFileDialog1.DefaultExt = "*.php"
        ElseIf ILANG = 13 Then
            OpenFileDialog1.Filter = "EES (*.ees)|*.ees|All files (*.*)|*.*"
            OpenFileDialog1.DefaultExt = "*.ees"
        ElseIf ILANG = 14 Then
            MsgBox("Form1.ILANG = 14")
            Stop
        End If

        ' On OK the directory part is taken from FileInfo.DirectoryName, so for C:\src\a.f
        ' InDirName becomes C:\src without a trailing backslash; Button4 appends one itself.
        If OpenFileDialog1.ShowDialog() = System.Windows.Forms.DialogResult.OK Then

            Form1.InFileName = OpenFileDialog1.FileName
            Dim oFI As System.IO.FileInfo
            oFI = New System.IO.FileInfo(InFileName)
            Form1.InDirName = oFI.DirectoryName
            oFI = Nothing
        Else
            ' On cancel only the input directory is cleared and the handler returns before any
            ' label, width or button change, so InFileName keeps its earlier value.
            Form1.InDirName = ""
            Form1.InDirName = ""
            Exit Sub
        End If

        ' Paths up to 37 characters get a fixed 280-pixel label (280/9*81/9 evaluates to 280).
        ' Longer ones get 613/81, about 7.57, pixels per character, e.g. 50 characters give 378.
        ' At 37 characters both formulas give about 280, so the width does not jump at the
        ' boundary.
        If Len(InFileName) <= 37 Then
            Label1.Visible = True
            Label1.Width = 280/9 * 81/9
            Label1.Text = InFileName
        Else
            Label1.Visible = True
            Label1.Width = 613 * Len(InFileName) / 81
            Label1.Text = InFileName
        End If

        Dim W As Integer
        ' W is the result of maxi over 37 and the input, xls and dat path lengths. The form width
        ' is that many characters at 613/81 pixels plus 24, so with W = 37 the form is about 304
        ' pixels wide.
        W = maxi(37.0!, Len(InFileName))
        W = maxi(W, Len(OutFile_X))
        W = maxi(W, Len(OutFile_DAT))

        Me.Width = 613 * W / 81 + 24

        ' Any recorded output counts, whichever mode is current, so an output chosen in an earlier
        ' mode also enables Button1; nothing in these handlers disables it again.
        If InFileName <> "" And OutFile_X <> "" Then
            Button1.Enabled = True
            Button1.Visible = True
        ElseIf InFileName <> "" And OutDir_SVG <> "" Then
            Button1.Enabled = True
            Button1.Visible = True
        ElseIf InFileName <> "" And OutFile_DAT <> "" Then
            Button1.Enabled = True
            Button1.Visible = True
        End If
    End Sub

    ''' <summary>
    ''' Asks for the output target of the current IBrowser mode; for any IBrowser other than 1, 2 or
    ''' 3 nothing happens.
    ''' </summary>
    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        If IBrowser = 1 Then
            '=============================================================================
            If InFileName <> "" Or InDirName <> "" Then
                SaveFileDialog1.InitialDirectory = InDirName & "\"
            Else
                SaveFileDialog1.InitialDirectory = DR & "\"
            End If
            '=============================================================================
            SaveFileDialog1.Filter = "Excel files (*.xls)|*.xls|All files (*.*)|*.*"
            SaveFileDialog1.DefaultExt = "*.xls"
            ' The proposed file name is derived from the full input path by REPlaceX and stored in
            ' OutFile_X before the dialog, then overwritten by whatever the user confirms.
            Form1.OutFile_X = REPlaceX(InFileName)
            SaveFileDialog1.FileName = OutFile_X
            If SaveFileDialog1.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
                Form1.OutFile_X = SaveFileDialog1.FileName
                Dim oFI2 As System.IO.FileInfo
                oFI2 = New System.IO.FileInfo(OutFile_X)
                Form1.OutDir_X = oFI2.DirectoryName
                oFI2 = Nothing
            Else
                Form1.OutFile_X = ""
                Form1.OutDir_X = ""
                Exit Sub
            End If
            If Len(OutFile_X) <= 37 Then
                Label2.Visible = True
                Label2.Width = 280 / 9 * 81 / 9
                Label2.Text = OutFile_X
            Else
                Label2.Visible = True
                Label2.Width = 613 * Len(OutFile_X) / 81
                Label2.Text = OutFile_X
            End If
            ' Only the input path and the xls path are measured here, unlike Button3, which also
            ' measures the dat path.
            Dim W As Integer
            W = maxi(37.0!, Len(InFileName))
            W = maxi(W, Len(OutFile_X))
            Me.Width = 613 * W / 81 + 24
            If InFileName <> "" And OutFile_X <> "" Then
                Button1.Enabled = True
                Button1.Visible = True
            End If
        ElseIf IBrowser = 2 Then
            '=============================================================================
            If InFileName <> "" Or InDirName <> "" Then
                ' FolderBrowserDialog takes a full path in SelectedPath rather than an initial
                ' directory, so no backslash is appended in this mode.
                FolderBrowserDialog1.SelectedPath = InDirName
            Else
                FolderBrowserDialog1.SelectedPath = DR
            End If
            '=============================================================================
            If FolderBrowserDialog1.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
                ' OutDir_SVG is the root that index_gen, code_gen, oc_gen, math_gen and MenuMerge
                ' write into.
                Form1.OutDir_SVG = FolderBrowserDialog1.SelectedPath
            Else
                Form1.OutDir_SVG = ""
                Exit Sub
            End If
            If Len(OutDir_SVG) <= 37 Then
                Label2.Visible = True
                Label2.Width = 280 / 9 * 81 / 9
                Label2.Text = OutDir_SVG
            Else
                Label2.Visible = True
                Label2.Width = 613 * Len(OutDir_SVG) / 81
                Label2.Text = OutDir_SVG
            End If

            Dim W As Integer
            W = maxi(37.0!, Len(InFileName))
            W = maxi(W, Len(OutDir_SVG))
            Me.Width = 613 * W / 81 + 24

            If InFileName <> "" And OutDir_SVG <> "" Then
                Button1.Enabled = True
                Button1.Visible = True
            End If
        ElseIf IBrowser = 3 Then
            '=============================================================================
            If InFileName <> "" Or InDirName <> "" Then
                SaveFileDialog1.InitialDirectory = InDirName & "\"
            Else
                SaveFileDialog1.InitialDirectory = DR & "\"
            End If
            '=============================================================================
            SaveFileDialog1.Filter = "DAT files (*.DAT)|*.DAT|All files (*.*)|*.*"
            SaveFileDialog1.DefaultExt = "*.DAT"
            ' The dat branch mirrors the xls branch, but its results go to OutFile_DAT and
            ' OutDir_DAT.
            OutFile_DAT = REPlaceX(InFileName)
            SaveFileDialog1.FileName = OutFile_DAT
            If SaveFileDialog1.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
                Form1.OutFile_DAT = SaveFileDialog1.FileName
                Dim oFI2 As System.IO.FileInfo
                oFI2 = New System.IO.FileInfo(OutFile_DAT)
                Form1.OutDir_DAT = oFI2.DirectoryName
                oFI2 = Nothing
            Else
                Form1.OutFile_DAT = ""
                Form1.OutDir_DAT = ""
                Exit Sub
            End If

            If Len(OutFile_DAT) <= 37 Then
                Label2.Visible = True
                Label2.Width = 280 / 9 * 81 / 9
                Label2.Text = OutFile_DAT
            Else
                Label2.Visible = True
                Label2.Width = 613 * Len(OutFile_DAT) / 81
                Label2.Text = OutFile_DAT
            End If

            Dim W As Integer
            W = maxi(37.0!, Len(InFileName))
            W = maxi(W, Len(OutFile_DAT))
            Me.Width = 613 * W / 81 + 24

            If InFileName <> "" And OutFile_DAT <> "" Then
                Button1.Enabled = True
                Button1.Visible = True
            End If
        End If
    End Sub 
    ''' <summary>
    ''' Maps the displayed item text to ILANG by exact string comparison, so a renamed ComboBox1
    ''' item must be renamed here too; text that matches no entry leaves ILANG unchanged.
    ''' </summary>
    Private Sub ComboBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox1.SelectedIndexChanged
        If ComboBox1.Text = "Fortran77 & Fortran90 Fixed Form" Then
            ILANG = 1
        ElseIf ComboBox1.Text = "Fortran90 Free Form" Then
            ILANG = 2
        ElseIf ComboBox1.Text = "VBA, VB6, VB.Net & VBScript" Then
            ILANG = 3
        ElseIf ComboBox1.Text = "Matlab M-file" Then
            ILANG = 4
        ElseIf ComboBox1.Text = "NCL macro file" Then
            ILANG = 5
        ElseIf ComboBox1.Text = "TCL/TK" Then
            ILANG = 6
        ElseIf ComboBox1.Text = "C/C++" Then
            ILANG = 7
        ElseIf ComboBox1.Text = "C#" Then
            ILANG = 8
        ElseIf ComboBox1.Text = "Java" Then
            ILANG = 9
        ElseIf ComboBox1.Text = "Javascript" Then
            ILANG = 10
        ElseIf ComboBox1.Text = "Python" Then
            ILANG = 11
        ElseIf ComboBox1.Text = "PHP" Then
            ILANG = 12
        ElseIf ComboBox1.Text = "EES" Then
            ILANG = 13
        End If
    End Sub

    ''' <summary>
    ''' Writes the top-level frameset: a left column split 10/90 into menu.htm and the frm_code
    ''' frame, and a right column holding the OmegaChart page. The frm_code name lets menu links
    ''' load pages into the lower left frame.
    ''' </summary>
    Public Sub index_gen()
        '=============================================================================
        ' GENERATE index.htm
        '=============================================================================
        Dim FL As FileStream
        Dim FO As StreamWriter
        Dim ch As String

        ' FileMode.Create overwrites an existing index.htm; the frame sources are relative, so
        ' menu.htm and the startup folder must sit beside it in OutDir_SVG.
        FL = New FileStream(OutDir_SVG & "\index.htm", FileMode.Create, FileAccess.ReadWrite, FileShare.None)
        FO = New StreamWriter(FL)

        ch = "<html>"
        FO.WriteLine(ch)
        ch = "<frameset cols=" & Qt("50%,50%") & ">"
        FO.WriteLine(ch)
        ch = "   <frameset rows=" & Qt("10%,90%") & ">"
        FO.WriteLine(ch)
        ch = "      <frame src=" & Qt("menu.htm") & ">"
        FO.WriteLine(ch)
        ch = "      <frame src=" & Qt("startup\code.htm") & " name=" & Qt("frm_code") & ">"
        FO.WriteLine(ch)
        ch = "   </frameset>"
        FO.WriteLine(ch)

        ' With OmegaMath set, the right column is split 90/10 between oc.htm and a frm_math frame;
        ' otherwise oc.htm fills the whole column.
        If OmegaMath Then
            ch = "   <frameset rows=" & Qt("90%,10%") & ">"
            FO.WriteLine(ch)
            ch = "      <frame src=" & Qt("startup\oc.htm") & " name=" & Qt("") & ">"
            FO.WriteLine(ch)
            ch = "      <frame src=" & Qt("startup\math.htm") & " name=" & Qt("frm_math") & ">"
            FO.WriteLine(ch)
            ch = "   </frameset>"
            FO.WriteLine(ch)
        Else
            ch = "   <frame src=" & Qt("startup\oc.htm") & " name=" & Qt("") & ">"
            FO.WriteLine(ch)
        End If

        ch = "</frameset>"
        FO.WriteLine(ch)
        ch = "</html>"
        FO.WriteLine(ch)
        ' Closing the writer flushes its buffered text; until then the file may be incomplete on
        ' disk.
        FO.Close()
        FL.Close()
    End Sub 
    ''' <summary>
    ''' Writes the placeholder page first shown in frm_code. The startup subfolder must already
    ''' exist under OutDir_SVG, because FileStream does not create directories and throws
    ''' DirectoryNotFoundException.
    ''' </summary>
    Public Sub code_gen()
        Dim FL As FileStream
        Dim FO As StreamWriter
        Dim ch As String

        FL = New FileStream(OutDir_SVG & "\startup\code.htm", FileMode.Create, FileAccess.ReadWrite, FileShare.None)
        FO = New StreamWriter(FL)

        ch = "<html>"
        FO.WriteLine(ch)
        ' The background image is resolved relative to startup\code.htm, so OC_wall.jpg is
        ' expected inside the startup folder.
        ch = "<body background=" & Qt("OC_wall.jpg") & ">"
        FO.WriteLine(ch)
        ch = "<h1>"
        FO.WriteLine(ch)
        ch = "<center>"
        FO.WriteLine(ch)
        ch = "Startup Page for FORTRAN source Code"
        FO.WriteLine(ch)
        ch = "</center>"
        FO.WriteLine(ch)
        ch = "</h1>"
        FO.WriteLine(ch)
        ch = "</body>"
        FO.WriteLine(ch)
        ch = "</html>"
        FO.WriteLine(ch)
        FO.Close()
        FL.Close()
    End Sub

    ''' <summary>
    ''' Writes the placeholder page for the right-hand OmegaChart frame into the same startup
    ''' folder, with the same background and heading layout as code.htm.
    ''' </summary>
    Public Sub oc_gen()
        Dim FL As FileStream
        Dim FO As StreamWriter
        Dim ch As String
        FL = New FileStream(OutDir_SVG & "\startup\oc.htm", FileMode.Create, FileAccess.ReadWrite, FileShare.None)
        FO = New StreamWriter(FL)

        ch = "<html>"
        FO.WriteLine(ch)
        ch = "<body background=" & Qt("OC_wall.jpg") & ">"
        FO.WriteLine(ch)
        ch = "<h1>"
        FO.WriteLine(ch)
        ch = "<center>"
        FO.WriteLine(ch)
        ch = "Startup Page for OmegaChart"
        FO.WriteLine(ch)
        ch = "</center>"
        FO.WriteLine(ch)
        ch = "</h1>"
        FO.WriteLine(ch)
        ch = "</body>"
        FO.WriteLine(ch)
        ch = "</html>"
        FO.WriteLine(ch)
        FO.Close()
        FL.Close()
    End Sub

    ''' <summary>
    ''' Writes the placeholder for the frm_math frame; it is only referenced from index.htm when
    ''' OmegaMath is set, and it uses a smaller h2 heading.
    ''' </summary>
    Public Sub math_gen()
        Dim FL As FileStream
        Dim FO As StreamWriter
        Dim ch As String
        FL = New FileStream(OutDir_SVG & "\startup\math.htm", FileMode.Create, FileAccess.ReadWrite, FileShare.None)
        FO = New StreamWriter(FL)

        ch = "<html>"
        FO.WriteLine(ch)
        ch = "<body background=" & Qt("OC_wall.jpg") & ">"
        FO.WriteLine(ch)
        ch = "<h2>"
        FO.WriteLine(ch)
        ch = "<center>"
        FO.WriteLine(ch)
        ch = "Startup Page for OmegaMath"
        FO.WriteLine(ch)
        ch = "</center>"
        FO.WriteLine(ch)
        ch = "</h2>"
        FO.WriteLine(ch)
        ch = "</body>"
        FO.WriteLine(ch)
        ch = "</html>"
        FO.WriteLine(ch)
        FO.Close()
        FL.Close()
    End Sub

    ''' <summary>
    ''' Builds menu.htm from n six-line records in DR\menu.dat. In each record, lines one to five
    ''' are copied into the switch of the generated menu_goto script and line six becomes an option
    ''' of the ProgUnit select.
    ''' </summary>
    Public Sub MenuMerge(ByVal n As Integer)
        '======================================================================
        Dim FL As FileStream
        Dim FO As StreamWriter
        Dim ch As String

        ' Records are stored at indices 1 to n, so n may be at most 1000; a larger n throws
        ' IndexOutOfRangeException on the first out-of-range store.
        Dim progunits(0 To 1000) As String
        Dim progunit2(0 To 1000) As String
        Dim progunit3(0 To 1000) As String
        Dim progunit4(0 To 1000) As String
        Dim progunit5(0 To 1000) As String
        Dim progunits6(0 To 1000) As String
        Dim i As Integer

        FL = New FileStream(DR & "\menu.dat", FileMode.Open, FileAccess.Read, FileShare.None)
        Dim sr As New StreamReader(FL)
        ' If the file holds fewer than 6*n lines, ReadLine returns Nothing for the missing ones
        ' and they come out as empty lines. With n = 0, both loops are skipped and the menu has
        ' only the placeholder option.
        For i = 1 To n
            progunits(i) = sr.ReadLine
            progunit2(i) = sr.ReadLine
            progunit3(i) = sr.ReadLine
            progunit4(i) = sr.ReadLine
            progunit5(i) = sr.ReadLine
            progunits6(i) = sr.ReadLine
        Next
        sr.Close()
        FL.Close()

        ' menu.dat is closed before menu.htm is created, so no two file handles are open at once.
        FL = New FileStream(OutDir_SVG & "\menu.htm", FileMode.Create, FileAccess.ReadWrite, FileShare.None)
        FO = New StreamWriter(FL)

        FO.WriteLine("<html>")
        FO.WriteLine("<head>")
        FO.WriteLine("<script language=" & Qt("javascript") & " type=" & Qt("text/javascript") & ">")
        FO.WriteLine("function menu_goto( menuform )")
        FO.WriteLine("{   SelectedItem = menuform.ProgUnit.selectedIndex ;")
        FO.WriteLine("    SelectedValue=menuform.ProgUnit.options[SelectedItem].value ;")
        FO.WriteLine("    switch ( SelectedValue )")
        FO.WriteLine("           { ")
        ' Lines five and six of each record are read in the same pass, but only lines one to five
        ' go into the script body here; the sixth is held back for the select list below.
        For i = 1 To n
            FO.WriteLine(progunits(i))
            FO.WriteLine(progunit2(i))
            FO.WriteLine(progunit3(i))
            FO.WriteLine(progunit4(i))
            FO.WriteLine(progunit5(i))
        Next
        FO.WriteLine("           } ")
        FO.WriteLine("}")
        FO.WriteLine("</script>")
        FO.WriteLine("</head>")
        FO.WriteLine("<body bgcolor=" & Qt("pink") & ">")
        FO.WriteLine("<form>")
        FO.WriteLine("<select name=" & Qt("ProgUnit") & " onchange=" & Qt("menu_goto(this.form)") & ">")
        ' The first option is the prompt shown before any selection. The onchange handler only
        ' fires when the selection changes, so choosing an option calls menu_goto with its value.
        FO.WriteLine("<option value=""" & Qt(" selected=") & "selected" & """" & ">-------- Select A Program Unit --------</option>")

        For i = 1 To n
            FO.WriteLine(progunits6(i))
        Next

        FO.WriteLine("</select>")
        FO.WriteLine("</form>")
        FO.WriteLine("</body>")
        FO.WriteLine("</html>")
        FO.Close()
        FL.Close()
        ' menu.dat is deleted after menu.htm is written, so each call needs a freshly written
        ' menu.dat; a second call without one fails when the file is opened.
        Kill(DR & "\menu.dat")
    End Sub 
    ''' <summary>
    ''' Each click creates and shows a new FORM2 without waiting for it, so several instances can be
    ''' open at once.
    ''' </summary>
    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click
        Dim f2 As New FORM2
        f2.Show()
    End Sub

    ''' <summary>
    ''' Switching modes changes only IBrowser and the Button4 caption; paths chosen in other modes
    ''' are kept. Only this mode also turns OmegaMath off.
    ''' </summary>
    Private Sub RadioButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton1.Click
        IBrowser = 1
        OmegaMath = False
        Button4.Text = "Specify output .xls filename"
    End Sub

    Private Sub RadioButton2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton2.Click
        IBrowser = 2
        Button4.Text = "Specify output .htm directory"
    End Sub 

    Private Sub RadioButton3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton3.Click
        IBrowser = 3
        Button4.Text = "Specify output .dat filename"
    End Sub 
End Class
