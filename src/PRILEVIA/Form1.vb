' Handles a package-pricing and registration workflow on one form. Three radio buttons pick a tier
' and twelve checkboxes pick language modules. Button9 reads those choices to total a price.
' Button10 reads the same choices, validates the user fields, gathers a machine identifier and
' hands everything to SEgg, whose mca lines are written to UserData.dat. Label3 is shared: the
' tier handlers use it for limits text, and Button10 reuses it, moved lower, for progress and
' result text. Button8 swaps which set of controls is visible, Button6 opens a PDF in a new Form3,
' and Button11 ends the program.
Imports OC
Imports System.IO
Imports System.Management

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Sums a tier base price plus one surcharge per checked module and shows an itemised
    ''' breakdown. Every module surcharge rises by 5 from Lite to Std and again from Std to Pro, so
    ''' for example Std with FORTRAN and Python gives 80 + 55 + 45 = 180.
    ''' </summary>
    Private Sub Button9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button9.Click
        Dim base As Single
        Dim message As String

        ' The tier radio buttons are mutually exclusive, so at most one branch here sets both the
        ' base and the first lines of the breakdown; each module block below repeats the same
        ' three-way test to pick its tier price.
        If RadioButton4.Checked = True Then
            base = 50 ' Lite
            message = "For Lite package," + vbLf + "the base price is USD$50.0," + vbLf
        ElseIf RadioButton5.Checked = True Then
            base = 80 ' Std
            message = "For Std package," + vbLf + "the base price is USD$80.0," + vbLf
        ElseIf RadioButton6.Checked = True Then
            base = 100 ' Pro
            message = "For Pro package," + vbLf + "the base price is USD$100.0," + vbLf
        End If

        ' Modules are appended in the order of these blocks, not in checkbox-number order, so the
        ' breakdown lists FORTRAN, VB, MATLAB, NCL, TCL/Tk, C/C++, C#, Java, Javascript, pHp,
        ' Python, EES.
        If CheckBox1.Checked = True Then
            If RadioButton4.Checked = True Then
                base = base + 50
                message = message + "plus the cost for FORTRAN module (" + "USD$50" + ")" + vbLf
            ElseIf RadioButton5.Checked = True Then
                base = base + 55
                message = message + "plus the cost for FORTRAN module (" + "USD$55" + ")" + vbLf
            ElseIf RadioButton6.Checked = True Then
                base = base + 60
                message = message + "plus the cost for FORTRAN module (" + "USD$60" + ")" + vbLf
            End If
        End If
        If CheckBox2.Checked = True Then
            If RadioButton4.Checked = True Then
                base = base + 30
                message = message + "plus the cost for VB module (" + "USD$30" + ")" + vbLf
            ElseIf RadioButton5.Checked = True Then
                base = base + 35
                message = message + "plus the cost for VB module (" + "USD$35" + ")" + vbLf
            ElseIf RadioButton6.Checked = True Then
                base = base + 40
                message = message + "plus the cost for VB module (" + "USD$40" + ")" + vbLf
            End If
        End If
        If CheckBox3.Checked = True Then
            If RadioButton4.Checked = True Then
                base = base + 70
                message = message + "plus the cost for MATLAB module (" + "USD$70" + ")" + vbLf
            ElseIf RadioButton5.Checked = True Then
                base = base + 75
                message = message + "plus the cost for MATLAB module (" + "USD$75" + ")" + vbLf
            ElseIf RadioButton6.Checked = True Then
                base = base + 80
                message = message + "plus the cost for MATLAB module (" + "USD$80" + ")" + vbLf
            End If
        End If
        If CheckBox5.Checked = True Then
            If RadioButton4.Checked = True Then
                base = base + 80
                message = message + "plus the cost for NCL module (" + "USD$80" + ")" + vbLf
            ElseIf RadioButton5.Checked = True Then
                base = base + 85
                message = message + "plus the cost for NCL module (" + "USD$85" + ")" + vbLf
            ElseIf RadioButton6.Checked = True Then
                base = base + 90
                message = message + "plus the cost for NCL module (" + "USD$90" + ")" + vbLf
            End If
        End If
        If CheckBox6.Checked = True Then
            If RadioButton4.Checked = True Then
                base = base + 40
                message = message + "plus the cost for TCL/Tk module (" + "USD$40" + ")" + vbLf
            ElseIf RadioButton5.Checked = True Then
                base = base + 45
                message = message + "plus the cost for TCL/Tk module (" + "USD$45" + ")" + vbLf
            ElseIf RadioButton6.Checked = True Then
                base = base + 50
                message = message + "plus the cost for TCL/Tk module (" + "USD$50" + ")" + vbLf
            End If
        End If
        If CheckBox4.Checked = True Then
            If RadioButton4.Checked = True Then
                base = base + 30
                message = message + "plus the cost for C/C++ module (" + "USD$30" + ")" + vbLf
            ElseIf RadioButton5.Checked = True Then
                base = base + 35
                message = message + "plus the cost for C/C++ module (" + "USD$35" + ")" + vbLf
            ElseIf RadioButton6.Checked = True Then
                base = base + 40
                message = message + "plus the cost for C/C++ module (" + "USD$40" + ")" + vbLf
            End If
        End If
        If CheckBox8.Checked = True Then
            If RadioButton4.Checked = True Then
                base = base + 30
                message = message + "plus the cost for C# module (" + "USD$30" + ")" + vbLf
            ElseIf RadioButton5.Checked = True Then
                base = base + 35
                message = message + "plus the cost for C# module (" + "USD$35" + ")" + vbLf
            ElseIf RadioButton6.Checked = True Then
                base = base + 40
                message = message + "plus the cost for C# module (" + "USD$40" + ")" + vbLf
            End If
        End If
        If CheckBox9.Checked = True Then
            If RadioButton4.Checked = True Then
                base = base + 30
                message = message + "plus the cost for Java module (" + "USD$30" + ")" + vbLf
            ElseIf RadioButton5.Checked = True Then
                base = base + 35
                message = message + "plus the cost for Java module (" + "USD$35" + ")" + vbLf
            ElseIf RadioButton6.Checked = True Then
                base = base + 40
                message = message + "plus the cost for Java module (" + "USD$40" + ")" + vbLf
            End If
        End If
        If CheckBox7.Checked = True Then
            If RadioButton4.Checked = True Then
                base = base + 30
                message = message + "plus the cost for Javascript module (" + "USD$30" + ")" + vbLf
            ElseIf RadioButton5.Checked = True Then
                base = base + 35
                message = message + "plus the cost for Javascript module (" + "USD$35" + ")" + vbLf
            ElseIf RadioButton6.Checked = True Then
                base = base + 40
                message = message + "plus the cost for Javascript module (" + "USD$40" + ")" + vbLf
            End If
        End If
        If CheckBox12.Checked = True Then
            If RadioButton4.Checked = True Then
                base = base + 30
                message = message + "plus the cost for pHp module (" + "USD$30" + ")" + vbLf
            ElseIf RadioButton5.Checked = True Then
                base = base + 35
                message = message + "plus the cost for pHp module (" + "USD$35" + ")" + vbLf
            ElseIf RadioButton6.Checked = True Then
                base = base + 40
                message = message + "plus the cost for pHp module (" + "USD$40" + ")" + vbLf
            End If
        End If
        If CheckBox10.Checked = True Then
            If RadioButton4.Checked = True Then
                base = base + 40
                message = message + "plus the cost for Python module (" + "USD$40" + ")" + vbLf
            ElseIf RadioButton5.Checked = True Then
                base = base + 45
                message = message + "plus the cost for Python module (" + "USD$45" + ")" + vbLf
            ElseIf RadioButton6.Checked = True Then
                base = base + 50
                message = message + "plus the cost for Python module (" + "USD$50" + ")" + vbLf
            End If
        End If
        If CheckBox11.Checked = True Then
            If RadioButton4.Checked = True Then
                base = base + 50
                message = message + "plus the cost for EES module (" + "USD$50" + ")" + vbLf
            ElseIf RadioButton5.Checked = True Then
                base = base + 55
                message = message + "plus the cost for EES module (" + "USD$55" + ")" + vbLf
            ElseIf RadioButton6.Checked = True Then
                base = base + 60
                message = message + "plus the cost for EES module (" + "USD$60" + ")" + vbLf
            End If
        End If

        ' The total is accumulated either way, but it is only shown when at least one of the
        ' twelve module checkboxes is ticked; otherwise the user sees only the warning and the
        ' breakdown is discarded.
        If CheckBox1.Checked = False And CheckBox2.Checked = False And CheckBox3.Checked = False And CheckBox4.Checked = False And CheckBox5.Checked = False And CheckBox6.Checked = False And CheckBox7.Checked = False And CheckBox8.Checked = False And CheckBox9.Checked = False And CheckBox10.Checked = False And CheckBox11.Checked = False And CheckBox12.Checked = False Then
            MsgBox("You have to choose a language module")
        Else
            message = message + vbLf
            ' The numeric total is passed to BODY1 and its return value is concatenated after the
            ' label, with a blank line separating it from the itemised lines.
            message = message + "Total = USD$" + BODY1(base)
            MsgBox(message)
        End If
    End Sub

    ''' <summary>
    ''' Places Label3 at the tier-info position and height that all three tier handlers use;
    ''' Button10 later moves the same label to Top 338 or 336 with other heights, so these handlers
    ''' restore this layout whenever a tier changes.
    ''' </summary>
    Private Sub RadioButton4_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton4.CheckedChanged
        Label3.Visible = True
        Label3.Left = 16
        Label3.Top = 180
        Label3.Height = 50
        Label3.Text = "Max. Allowable File Size = 10000 lines" + vbLf + _
        "Max. Allowable Module Size = 2000 lines" + vbLf + _
        "OmegaMath Feature = No"
    End Sub

    ''' <summary>
    ''' Same layout as the Lite handler; Std and Pro show the same size limits and differ only in
    ''' the last line.
    ''' </summary>
    Private Sub RadioButton5_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton5.CheckedChanged
        Label3.Visible = True
        Label3.Left = 16
        Label3.Top = 180
        Label3.Height = 50
        Label3.Text = "Max. Allowable File Size = 20000 lines" + vbLf + _
        "Max. Allowable Module Size = 5000 lines" + vbLf + _
        "OmegaMath Feature = No"
    End Sub

    Private Sub RadioButton6_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton6.CheckedChanged
        Label3.Visible = True
        Label3.Left = 16
        Label3.Top = 180
        Label3.Height = 50
        Label3.Text = "Max. Allowable File Size = 20000 lines" + vbLf + _
        "Max. Allowable Module Size = 5000 lines" + vbLf + _
        "OmegaMath Feature =Yes"
    End Sub

    ''' <summary>
    ''' Builds the registration data file in a fixed order: hide the pricing buttons and show a wait
    ''' message, map the OS choice to a key, obtain a machine identifier, validate username and
    ''' email, encode package and modules as short strings, call SEgg to fill mca, then write mca(1)
    ''' to mca(51) to UserData.dat and report where it was written.
    ''' </summary>
    Private Sub Button10_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button10.Click

        Dim IFDStr1, SerialNumStr, usnamestr, eminfo, todaystr1, versionstr, packagestr As String
        Dim OSkey As Integer
        Dim usiflag As Integer
        Dim message As String
        Dim i As Integer

        Button9.Visible = False
        Button10.Visible = False
        Button8.BackColor = Color.Green
        message = "Generating User Data ( UserData.dat )." + vbLf + "please wait ..."
        Label3.Visible = True
        Label3.Height = 30
        Label3.Top = 338
        Label3.Text = message

        ' Declared with upper bound 51, so indices 0 through 51 exist; only 1 through 51 are
        ' written to the file below.
        Dim mca(51) As String
        ' The combo text must match one of these three strings exactly; any other text, including
        ' an empty selection, shows an error and End stops the whole application rather than just
        ' returning from this handler.
        If ComboBox2.Text = "Window 2000, ME, NT" Then
            OSkey = 1
        ElseIf ComboBox2.Text = "Window XP" Then
            OSkey = 2
        ElseIf ComboBox2.Text = "Window Vista" Then
            OSkey = 3
        Else
            MsgBox("Error in Operating System Selection !!!")
            End
        End If


        Dim serialNumber As String
        Dim lDriveIndex As Short = 0
        Dim licenseKey As String = "XXXXX-XXXXX-XXXXX-XXXXX-XXXXX"

        ' Drive index 0 and the fixed key are passed to GetSerialNumber; its result goes through
        ' the blank-removal helpers and is then cut to at most 44 characters. The trailing-blank
        ' helper is only called on a non-empty string.
        serialNumber = GetSerialNumber(lDriveIndex, licenseKey)
        RemoveLeadingBlank(serialNumber)
        If serialNumber <> "" Then RemoveTrailingBlank(serialNumber)
        serialNumber = Microsoft.VisualBasic.Left(serialNumber, 44)

        ' usiflag records which identifier source is handed to SEgg: 1 for the value from
        ' GetSerialNumber, 2 for the fallback built below when that value is "None" or empty.
        usiflag = 1
        If serialNumber = "None" Or serialNumber = "" Then
            usiflag = 2
            Dim machineName, volumeSerial As String
            machineName = Environment.MachineName
            ' The fallback queries WMI for the C: logical disk and concatenates the computer name
            ' with that disk's volume serial, then applies the same blank removal and 44-character
            ' cut as the primary path.
            Dim disk As ManagementObject = New ManagementObject("Win32_LogicalDisk.DeviceID=" & Chr(34) & "C:" & Chr(34))
            Dim diskPropertys As PropertyData = disk.Properties("VolumeSerialNumber")
            volumeSerial = diskPropertys.Value.ToString()
            serialNumber = machineName + volumeSerial
            RemoveLeadingBlank(serialNumber)
            RemoveTrailingBlank(serialNumber)
            serialNumber = Microsoft.VisualBasic.Left(serialNumber, 44)
        End If

        ' The username passes through the blank-removal helpers before being cut to 17 characters,
        ' and the three-character check runs on that processed value, not on the raw text box
        ' contents.
        usnamestr = TextBox1.Text
        RemoveLeadingBlank(usnamestr)
        RemoveTrailingBlank(usnamestr)
        usnamestr = Microsoft.VisualBasic.Left(usnamestr, 17)
        If Len(usnamestr) < 3 Then
            MsgBox("Username should have at least 3 characters !")
            Exit Sub
        End If

        ' Unlike the username, the email is cut to 28 characters without blank removal, so leading
        ' spaces count toward both the limit and the three-character minimum.
        eminfo = TextBox2.Text
        eminfo = Microsoft.VisualBasic.Left(eminfo, 28)
        If Len(eminfo) < 3 Then
            MsgBox("Email address should have at least 3 characters !")
            Exit Sub
        End If

        ' CStr(Today) formats the date with the current culture's short date pattern, so the
        ' string handed to SEgg depends on the machine's regional settings.
        todaystr1 = CStr(Today)
        versionstr = "ver4."
        ' The tier is reduced to one letter: L for Lite, S for Std, P for Pro.
        If RadioButton4.Checked = True Then
            packagestr = "L"
        ElseIf RadioButton5.Checked = True Then
            packagestr = "S"
        ElseIf RadioButton6.Checked = True Then
            packagestr = "P"
        End If
        ' A 15-character field of spaces in which each checked module writes one letter at a fixed
        ' position; Mid$ assignment replaces characters in place and keeps the length at 15, and
        ' positions 13 to 15 stay blank. The letters are not all initials (C# is S, Javascript is
        ' V, Python is H), so the position identifies the module. For example, VB and Python
        ' checked give B at position 2 and H at position 11.
        IFDStr1 = "               "
        If CheckBox1.Checked = True Then Mid$(IFDStr1, 1, 1) = "F"
        If CheckBox2.Checked = True Then Mid$(IFDStr1, 2, 1) = "B"
        If CheckBox3.Checked = True Then Mid$(IFDStr1, 3, 1) = "M"
        If CheckBox5.Checked = True Then Mid$(IFDStr1, 4, 1) = "N"
        If CheckBox6.Checked = True Then Mid$(IFDStr1, 5, 1) = "T"
        If CheckBox4.Checked = True Then Mid$(IFDStr1, 6, 1) = "C"
        If CheckBox8.Checked = True Then Mid$(IFDStr1, 7, 1) = "S"
        If CheckBox12.Checked = True Then Mid$(IFDStr1, 8, 1) = "P"
        If CheckBox9.Checked = True Then Mid$(IFDStr1, 9, 1) = "J"
        If CheckBox7.Checked = True Then Mid$(IFDStr1, 10, 1) = "V"
        If CheckBox10.Checked = True Then Mid$(IFDStr1, 11, 1) = "H"
        If CheckBox11.Checked = True Then Mid$(IFDStr1, 12, 1) = "E"

        ' mca is passed to SEgg only after every field is gathered; the loop below writes whatever
        ' SEgg leaves in mca(1) through mca(51), one entry per line.
        Call SEgg(OSkey, usiflag, serialNumber, usnamestr, eminfo, todaystr1, _
            versionstr, packagestr, IFDStr1, mca)

        ' FileMode.Create replaces any existing UserData.dat, and FileShare.None keeps other
        ' handles from opening it while it is being written.
        Dim fs As System.IO.FileStream
        Dim sw As System.IO.StreamWriter

        ' Create the UserData.dat in DR which is the launch home directory
        fs = New System.IO.FileStream(DR + "\UserData.dat", FileMode.Create, FileAccess.Write, FileShare.None)
        sw = New System.IO.StreamWriter(fs)

        For i = 1 To 51
            sw.WriteLine(mca(i))
        Next

        ' The writer is closed before the stream so its buffered lines are flushed into the file
        ' first.
        sw.Close()
        fs.Close()
        ' The result text joins elements 0 to 5, placing DR between the explanation and the email
        ' request.
        Dim message2(0 To 6) As String
        message2(0) = "A user data file, UserData.dat, is generated in your launch directory : " + vbLf + vbLf
        message2(1) = DR
        message2(2) = vbLf + vbLf
        message2(3) = "Please email this file to registration@vendor.example"
        message2(4) = vbLf
        message2(5) = "for registration. Thank you !!!"
        message = message2(0) + message2(1) + message2(2) + message2(3) + message2(4) + message2(5)
        ' Label3 is enlarged and moved to Top 336 so the multi-line result fits where the wait
        ' message was shown.
        Label3.Height = 130
        Label3.Top = 336
        Label3.Text = message
    End Sub

    ''' <summary>
    ''' Switches the form to its other layout: resizes the window, hides the registration and
    ''' pricing controls including Button8 itself, shows the main control set and clears Label1 and
    ''' Label2.
    ''' </summary>
    Private Sub Button8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button8.Click
        Me.Width = 304
        Me.Height = 532

        Button7.Visible = False
        Label4.Visible = False
        TextBox1.Visible = False
        Label5.Visible = False
        TextBox2.Visible = False
        Label6.Visible = False
        ComboBox2.Visible = False
        Button8.Visible = False
        Label3.Visible = False
        PictureBox1.Visible = False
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
        Label1.Text = ""
        Label2.Text = ""

        ' Each shift subtracts 700 from the control's current Left rather than setting an absolute
        ' position, so the result depends on where these controls sat before, and running this
        ' again would move them another 700 pixels left.
        ComboBox1.Left = ComboBox1.Left - 700
        Button3.Left = Button3.Left - 700
        Label1.Left = Label1.Left - 700
        GroupBox1.Left = GroupBox1.Left - 700
        Button4.Left = Button4.Left - 700
        Label2.Left = Label2.Left - 700
        Button1.Left = Button1.Left - 700
        Button2.Left = Button2.Left - 700
        Button5.Left = Button5.Left - 700
        Button6.Left = Button6.Left - 700
    End Sub

    ''' <summary>
    ''' The End statement stops the application at once, without raising the forms' normal closing
    ''' events.
    ''' </summary>
    Private Sub Button11_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button11.Click
        End
    End Sub

    ''' <summary>
    ''' Each click creates a new Form3 and shows it without blocking, so repeated clicks open
    ''' several viewer windows. The PDF is loaded by a relative file name, and the viewer is sized
    ''' 1010 by 918 to fit inside the 1040 by 970 form.
    ''' </summary>
    Private Sub Button6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button6.Click
        Dim Form3 As New Form3

        Form3.Width = 4 * 260
        Form3.Height = 970
        Form3.AxAcroPDF3.LoadFile("oc60.pdf")
        Form3.AxAcroPDF3.Width = 1010
        Form3.AxAcroPDF3.Height = 918
        Form3.Visible = True


    End Sub

    Private Sub Label6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label6.Click

    End Sub

    Private Sub Label1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label1.Click

    End Sub

    Private Sub CheckBox5_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox5.CheckedChanged

    End Sub

End Class
