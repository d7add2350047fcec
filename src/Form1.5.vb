' Saves and loads display and layout settings as lines of key and value text, clears the layout
' arrays, and switches the form between three sets of controls. CfgWrite writes each setting as a
' "Name = value" line using Str, and CfgRead reads lines back through SplitPart and converts each
' value with Val, CSng or CBool. RouteLeft, RouteRight and Button7_Click each give the form the
' same size, make one set of controls visible and hide the others. RouteRight shows its set only
' when THRU accepts the lines read from RegKey.dat, and otherwise ends the program.
Imports VB = Microsoft.VisualBasic
Imports System.Management
Imports System.IO
Imports System.IO.File
Partial Public Class Form1
    Inherits System.Windows.Forms.Form 
    ''' <summary>
    ''' Reads FName line by line and assigns each recognised key's value to its setting. There is no
    ''' Else branch, so unknown keys and blank lines are ignored, and a key that appears twice keeps
    ''' the later value. FileShare.None makes the open fail while another handle has the file open.
    ''' A missing file throws from the FileStream constructor, before the Try, so nothing is left to
    ''' close.
    ''' </summary>
    Public Shared Sub CfgRead(ByVal FName As String)

        Dim Strleft As String
        Dim Fs As New FileStream(FName, FileMode.Open, FileAccess.Read, FileShare.None)
        Dim SR As New StreamReader(Fs)
        Dim strRight As String
        Try
        ' Peek returns -1 at end of stream, so an empty file skips the loop and leaves every
        ' setting unchanged.
        While SR.Peek <> -1
            Dim tegs As String
            tegs = SR.ReadLine
            ' The comparisons below read Strleft and strRight after this call, so SplitPart must
            ' fill both from the line. Keys are compared with = against lowercase names, so a line
            ' such as "FG1 = 5" from CfgWrite matches only if the key arrives lowercased and
            ' without surrounding spaces under the project's string comparison.
            SplitPart(tegs, Strleft, strRight)
            If Strleft = "fg1" Then
                ' Val reads only the leading numeric text, uses a period as the decimal point,
                ' skips spaces and returns 0 when it finds no number. For example, Val(" 12") is
                ' 12, Val("3.5px") is 3.5 and Val("") is 0, so a malformed value quietly becomes 0
                ' instead of throwing.
                FG1 = Val(strRight)
            ElseIf Strleft = "bg1" Then
                BG1 = Val(strRight)
            ElseIf Strleft = "bdr1" Then
                BDR1 = Val(strRight)
            ElseIf Strleft = "fg2" Then

                FG2 = Val(strRight)

            ElseIf Strleft = "bg2" Then

                BG2 = Val(strRight)

            ElseIf Strleft = "bdr2" Then

                BDR2 = Val(strRight)
            ElseIf Strleft = "fg3" Then

                FG3 = Val(strRight)

            ElseIf Strleft = "bg3" Then

                BG3 = Val(strRight)

            ElseIf Strleft = "bdr3" Then

                BDR3 = Val(strRight)
            ElseIf Strleft = "fg4" Then

                FG4 = Val(strRight)

            ElseIf Strleft = "bg4" Then

                BG4 = Val(strRight)

            ElseIf Strleft = "bdr4" Then

                BDR4 = Val(strRight)
            ElseIf Strleft = "fg5" Then

                FG5 = Val(strRight)

            ElseIf Strleft = "bg5" Then

                BG5 = Val(strRight)

            ElseIf Strleft = "bdr5" Then

                BDR5 = Val(strRight)
            ElseIf Strleft = "fg6" Then

                FG6 = Val(strRight)

            ElseIf Strleft = "bg6" Then

                BG6 = Val(strRight)

            ElseIf Strleft = "bdr6" Then

                BDR6 = Val(strRight)
            ElseIf Strleft = "fg7" Then

                FG7 = Val(strRight)

            ElseIf Strleft = "bg7" Then

                BG7 = Val(strRight)

            ElseIf Strleft = "bdr7" Then

                BDR7 = Val(strRight)
            ElseIf Strleft = "fg8" Then

                FG8 = Val(strRight)

            ElseIf Strleft = "bg8" Then

                BG8 = Val(strRight)

            ElseIf Strleft = "bdr8" Then

                BDR8 = Val(strRight)
            ElseIf Strleft = "fg9" Then

                FG9 = Val(strRight)

            ElseIf Strleft = "bg9" Then

                BG9 = Val(strRight)

            ElseIf Strleft = "bdr9" Then

                BDR9 = Val(strRight)
            ElseIf Strleft = "fg10" Then

                FG10 = Val(strRight)

            ElseIf Strleft = "bg10" Then

                BG10 = Val(strRight)

            ElseIf Strleft = "bdr10" Then

                BDR10 = Val(strRight)
            ElseIf Strleft = "fg11" Then

                FG11 = Val(strRight)

            ElseIf Strleft = "bg11" Then

                BG11 = Val(strRight)

            ElseIf Strleft = "bdr11" Then

                BDR11 = Val(strRight)
            ElseIf Strleft = "fg12" Then

                FG12 = Val(strRight)

            ElseIf Strleft = "bg12" Then

                BG12 = Val(strRight)

            ElseIf Strleft = "bdr12" Then

                BDR12 = Val(strRight)

            ElseIf Strleft = "ilang" Then

                ILANG = Val(strRight)

            ElseIf Strleft = "ibrowser" Then

                IBrowser = Val(strRight)

            ElseIf Strleft = "omegamath" Then

                ' Unlike Val, CBool throws InvalidCastException for text that is neither a Boolean
                ' word nor a number. That exception ends the loop, keeps the settings already
                ' assigned, and still runs the Finally block.
                OmegaMath = CBool(strRight)

            ElseIf Strleft = "printformindex" Then

                PrintFormIndex = Val(strRight)

            ElseIf Strleft = "iform" Then

                IForm = Val(strRight)
            ElseIf Strleft = "goto_line" Then
                GOTO_Line = CBool(strRight)
            ElseIf Strleft = "shade" Then
                Shade = CBool(strRight)
            ElseIf Strleft = "commentafter" Then
                CommentAfter = CBool(strRight)
            ElseIf Strleft = "wfactor" Then
                ' Val returns a Double, which CSng narrows to Single for these fields.
                WFACTOR = CSng(Val(strRight))
            ElseIf Strleft = "hfactor" Then
                HFACTOR = CSng(Val(strRight))
            ElseIf Strleft = "vsps" Then
                vsps = CSng(Val(strRight))
            ElseIf Strleft = "hsps" Then
                hsps = CSng(Val(strRight))
            ElseIf Strleft = "fntsz" Then
                FntSz = Val(strRight)
            ElseIf Strleft = "lenlimit" Then
                LenLimit = Val(strRight)
            ElseIf Strleft = "itruncate" Then
                ITruncate = Val(strRight)
            ElseIf Strleft = "dividerratio" Then
                DividerRatio = CSng(Val(strRight))
            End If
        End While
        Finally
        ' Runs after a normal end and after a conversion exception, closing the reader before its
        ' underlying stream.
        SR.Close()
        Fs.Close()
        End Try
    End Sub
    ''' <summary>
    ''' Writes every key that CfgRead recognises, one per line, in a fixed order with blank
    ''' separator lines. FileMode.Create replaces any existing file, so settings not listed here are
    ''' lost. The names are written in mixed case, while CfgRead compares them against lowercase
    ''' names.
    ''' </summary>
    Public Shared Sub CfgWrite(ByVal FName As String)
        Dim Fs As New FileStream(FName, FileMode.Create, FileAccess.Write, FileShare.None)
        Dim sw As New StreamWriter(Fs)
        ' Str puts a space before non-negative numbers and a minus sign before negative ones, and
        ' it uses a period for decimals whatever the system culture, which is the format Val
        ' expects. For example, FG1 = 7 writes "FG1 =  7" and FG1 = -7 writes "FG1 = -7".
        Dim strLine As String = "FG1 = " & Str(FG1)
        sw.WriteLine(strLine)

        strLine = "BG1 = " & Str(BG1)
        sw.WriteLine(strLine)

        strLine = "BDR1 = " & Str(BDR1)
        sw.WriteLine(strLine)

        strLine = "FG2 = " & Str(FG2)
        sw.WriteLine(strLine)

        strLine = "BG2 = " & Str(BG2)
        sw.WriteLine(strLine)

        strLine = "BDR2 = " & Str(BDR2)
        sw.WriteLine(strLine)

        strLine = "FG3 = " & Str(FG3)
        sw.WriteLine(strLine)

        strLine = "BG3 = " & Str(BG3)
        sw.WriteLine(strLine)

        strLine = "BDR3 = " & Str(BDR3)
        sw.WriteLine(strLine)
        strLine = "FG4 = " & Str(FG4)
        sw.WriteLine(strLine)

        strLine = "BG4 = " & Str(BG4)
        sw.WriteLine(strLine)

        strLine = "BDR4 = " & Str(BDR4)
        sw.WriteLine(strLine)

        strLine = "FG5 = " & Str(FG5)
        sw.WriteLine(strLine)

        strLine = "BG5 = " & Str(BG5)
        sw.WriteLine(strLine)

        strLine = "BDR5 = " & Str(BDR5)
        sw.WriteLine(strLine)

        strLine = "FG6 = " & Str(FG6)
        sw.WriteLine(strLine)

        strLine = "BG6 = " & Str(BG6)
        sw.WriteLine(strLine)

        strLine = "BDR6 = " & Str(BDR6)
        sw.WriteLine(strLine)
        strLine = "FG7 = " & Str(FG7)
        sw.WriteLine(strLine)

        strLine = "BG7 = " & Str(BG7)
        sw.WriteLine(strLine)

        strLine = "BDR7 = " & Str(BDR7)
        sw.WriteLine(strLine)

        strLine = "FG8 = " & Str(FG8)
        sw.WriteLine(strLine)

        strLine = "BG8 = " & Str(BG8)
        sw.WriteLine(strLine)

        strLine = "BDR8 = " & Str(BDR8)
        sw.WriteLine(strLine)

        strLine = "FG9 = " & Str(FG9)
        sw.WriteLine(strLine)

        strLine = "BG9 = " & Str(BG9)
        sw.WriteLine(strLine)

        strLine = "BDR9 = " & Str(BDR9)
        sw.WriteLine(strLine)
        strLine = "FG10 = " & Str(FG10)
        sw.WriteLine(strLine)

        strLine = "BG10 = " & Str(BG10)
        sw.WriteLine(strLine)

        strLine = "BDR10 = " & Str(BDR10)
        sw.WriteLine(strLine)

        strLine = "FG11 = " & Str(FG11)
        sw.WriteLine(strLine)

        strLine = "BG11 = " & Str(BG11)
        sw.WriteLine(strLine)

        strLine = "BDR11 = " & Str(BDR11)
        sw.WriteLine(strLine)

        strLine = "FG12 = " & Str(FG12)
        sw.WriteLine(strLine)

        strLine = "BG12 = " & Str(BG12)
        sw.WriteLine(strLine)

        strLine = "BDR12 = " & Str(BDR12)
        sw.WriteLine(strLine)
        sw.WriteLine("")

        ' There is no space after "=" here; Str's leading space supplies it for non-negative
        ' values, so ILANG 3 gives "ILANG = 3".
        strLine = "ILANG =" & Str(ILANG)
        sw.WriteLine(strLine)
        sw.WriteLine("")

        strLine = "IBrowser =" & Str(IBrowser)
        sw.WriteLine(strLine)
        sw.WriteLine("")
        strLine = "OmegaMath = " & Str(OmegaMath)
        sw.WriteLine(strLine)
        strLine = "PrintFormIndex =" & Str(PrintFormIndex)
        sw.WriteLine(strLine)

        strLine = "IForm =" & Str(IForm)
        sw.WriteLine(strLine)
        strLine = "GOTO_Line = " & Str(GOTO_Line)
        sw.WriteLine(strLine)
        strLine = "Shade = " & Str(Shade)
        sw.WriteLine(strLine)
        strLine = "CommentAfter= " & Str(CommentAfter)
        sw.WriteLine(strLine)
        sw.WriteLine("")
        ' Single values also pass through Str; for example, 1.25 is written as " 1.25" and Val
        ' reads it back as 1.25.
        strLine = "WFACTOR = " & Str(WFACTOR)
        sw.WriteLine(strLine)
        strLine = "HFACTOR = " & Str(HFACTOR)
        sw.WriteLine(strLine)
        strLine = "vsps = " & Str(vsps)
        sw.WriteLine(strLine)
        strLine = "hsps = " & Str(hsps)
        sw.WriteLine(strLine)
        strLine = "FntSz = " & Str(FntSz)
        sw.WriteLine(strLine)
        strLine = "LenLimit = " & Str(LenLimit)
        sw.WriteLine(strLine)
        strLine = "ITruncate = " & Str(ITruncate)
        sw.WriteLine(strLine)
        strLine = "DividerRatio = " & Str(DividerRatio)
        sw.WriteLine(strLine)
        ' Closing the writer flushes its buffered text into Fs; without this, lines could be
        ' missing from the file.
        sw.Close()
        Fs.Close()
    End Sub
    ''' <summary>
    ''' Zeroes positions 1 to 5000 of thirteen block, group and section arrays and leaves element 0
    ''' untouched. Each array must allow index 5000, or the loop throws IndexOutOfRangeException
    ''' partway and leaves the arrays partly cleared.
    ''' </summary>
    Public Sub CleanUp()
        Dim IBLK As Integer
        For IBLK = 1 To 5000
            StopMark_Block(IBLK) = 0
            StopMark_Group(IBLK) = 0
            StopMark_Section(IBLK) = 0
            NBlock_GROUP(IBLK) = 0
            WL_BLOCK(IBLK) = 0.0F
            WR_BLOCK(IBLK) = 0.0F
            HT_BLOCK(IBLK) = 0.0F
            WL_GROUP(IBLK) = 0.0F
            WR_GROUP(IBLK) = 0.0F
            HT_GROUP(IBLK) = 0.0F
            WL_SECTION(IBLK) = 0.0F
            WR_SECTION(IBLK) = 0.0F
            HT_SECTION(IBLK) = 0.0F
        Next
    End Sub
    ''' <summary>
    ''' Shows only Button7, Button8, Label3 and PictureBox1 and hides both other control sets,
    ''' including Button11, which RouteRight never changes. This routine sets PictureBox1 to
    ''' absolute bounds rather than shifting controls, so repeated calls give the same layout.
    ''' </summary>
    Public Sub RouteLeft()
        Me.Width = 304
        Me.Height = 532
        Button7.Visible = True
        Button8.Visible = True
        Label3.Visible = True
        PictureBox1.Visible = True
        PictureBox1.Left = 11 : PictureBox1.Top = 4 : PictureBox1.Width = 273 : PictureBox1.Height = 416
        Label4.Visible = False
        TextBox1.Visible = False
        Label5.Visible = False
        TextBox2.Visible = False
        Label6.Visible = False
        ComboBox2.Visible = False
        GroupBox2.Visible = False
        GroupBox3.Visible = False
        Button9.Visible = False
        Button10.Visible = False
        Button11.Visible = False
        ComboBox1.Visible = False
        Button3.Visible = False
        Label1.Visible = False
        GroupBox1.Visible = False
        Button4.Visible = False
        Label2.Visible = False
        Button1.Visible = False
        Button2.Visible = False
        Button5.Visible = False
        Button6.Visible = False
        P = "D" : L = "FBMNTC"
    End Sub
    Public Sub RouteRight()
        Dim I As Integer
        ' The upper bound of 14 gives 15 elements; the loop fills 1 to 14 and leaves AS1(0) as
        ' Nothing.
        Dim AS1(14) As String
        ' Opens the file named by DR followed by "\RegKey.dat"; a missing file throws here, before
        ' any layout change.
        Dim Fs As New FileStream(DR + "\RegKey.dat", FileMode.Open, FileAccess.Read, FileShare.None)
        Dim Sr As New StreamReader(Fs)
        For I = 1 To 14
            ' ReadLine returns Nothing once the file runs out, so a file shorter than 14 lines
            ' leaves the remaining entries as Nothing instead of failing.
            AS1(I) = Sr.ReadLine
        Next
        ' The file is closed before the check, so it is released on both branches, including the
        ' one that ends the program.
        Sr.Close()
        Fs.Close()
        If THRU(AS1) = True Then
            Me.Width = 304
            Me.Height = 532
            Button7.Visible = False
            Button8.Visible = False
            Label3.Visible = False
            PictureBox1.Visible = False
            Label4.Visible = False
            TextBox1.Visible = False
            Label5.Visible = False
            TextBox2.Visible = False
            Label6.Visible = False
            ComboBox2.Visible = False
            GroupBox2.Visible = False
            GroupBox3.Visible = False
            Button9.Visible = False
            Button10.Visible = False
            ComboBox1.Visible = True
            Button3.Visible = True
            Label1.Visible = True
            GroupBox1.Visible = True
            Button4.Visible = True
            Label2.Visible = True
            Button1.Visible = True
            Button2.Visible = True
            Button5.Visible = True
            Button6.Visible = True
            Label1.Text = "" : Label2.Text = ""
            ' Each Left change is relative to the current position, so every call moves these ten
            ' controls another 700 pixels left. A second call would leave them 1400 pixels left of
            ' where they started.
            ComboBox1.Left -= 700 : Button3.Left -= 700 : Label1.Left -= 700 : GroupBox1.Left -= 700
            Button4.Left -= 700 : Label2.Left -= 700 : Button1.Left -= 700 : Button2.Left -= 700
            Button5.Left -= 700 : Button6.Left -= 700
        Else

            ' End stops the whole application at once, so no later code or form closing handlers
            ' run.
            MsgBox("Invalid Key file. Existing")
            End
        End If
    End Sub
    ''' <summary>
    ''' Replaces the set shown by RouteLeft with the Label4 to Button11 set. Its controls are moved
    ''' relative to their current positions, unlike RouteLeft's absolute placement of PictureBox1.
    ''' </summary>
    Private Sub Button7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button7.Click
        Me.Width = 304
        Me.Height = 532
        Button7.Visible = False
        Button8.Visible = False
        Label3.Visible = False
        PictureBox1.Visible = False
        Label4.Visible = True
        TextBox1.Visible = True
        Label5.Visible = True
        TextBox2.Visible = True
        Label6.Visible = True
        ComboBox2.Visible = True
        GroupBox2.Visible = True
        GroupBox3.Visible = True
        Button9.Visible = True
        Button10.Visible = True
        Button11.Visible = True
        ' Each click moves these eleven controls another 350 pixels left, so a second click shifts
        ' them again.
        Label4.Left -= 350 : TextBox1.Left -= 350 : Label5.Left -= 350 : TextBox2.Left -= 350
        Label6.Left -= 350 : ComboBox2.Left -= 350 : GroupBox2.Left -= 350 : GroupBox3.Left -= 350
        Button9.Left -= 350 : Button10.Left -= 350 : Button11.Left -= 350
        ' The caption is set on every click, overwriting any text Label6 had before.
        Label6.Text = "Choose Operating System"
        ComboBox1.Visible = False
        Button3.Visible = False
        Label1.Visible = False
        GroupBox1.Visible = False
        Button4.Visible = False
        Label2.Visible = False
        Button1.Visible = False
        Button2.Visible = False
        Button5.Visible = False
        Button6.Visible = False
    End Sub
End Class
