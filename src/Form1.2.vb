' Runs one whole analysis when Button1 is clicked: it loads grammar tables for the chosen
' language, reads the input source into InTxt, conditions it and splits it into numbered temporary
' module files under DR, then passes each module to OmegaChartX for the selected output mode.
' ILANG picks the language routines at three stages (grammar, conditioning, splitting), and
' IBrowser picks one of three outputs: an Excel workbook, an HTML directory tree or a data file.
' The stages share form-level fields such as BNF, InTxt, NTXT, ITMPFile and DR, so they must run
' in this order. A timestamp written to starting.dat at the start is read back at the end, and the
' elapsed minutes are appended to run.log.
Imports System.IO
Imports System.Management
Imports System.Math

Partial Public Class Form1
    Inherits System.Windows.Forms.Form


    'public shared variables
    '------------------------

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click

        System.Console.WriteLine("Start Working ......")
        System.Console.WriteLine("====================")
        System.Console.WriteLine(" ")

        ' Grammar tables are loaded before anything else. ILANG 1 and 2 share the Fortran
        ' routines. Values 8 to 14 show a message and reach Stop. Any other value falls through
        ' and no tables are loaded.
        If ILANG = 1 Or ILANG = 2 Then
            Call FTN_BNF_BLK()
        ElseIf ILANG = 3 Then
            Call VB_BNF_BLK()
        ElseIf ILANG = 4 Then
            Call MAT_BNF_BLK()
        ElseIf ILANG = 5 Then
            Call NCL_BNF_BLK()
        ElseIf ILANG = 6 Then
            Call TCL_BNF_BLK()
        ElseIf ILANG = 7 Then
            Call C_BNF_BLK()
        ElseIf ILANG = 8 Then
            MsgBox("Form1.ILANG = 8")
            Stop
        ElseIf ILANG = 9 Then
            MsgBox("Form1.ILANG = 9")
            Stop
        ElseIf ILANG = 10 Then
            MsgBox("Form1.ILANG = 10")
            Stop
        ElseIf ILANG = 11 Then
            MsgBox("Form1.ILANG = 11")
            Stop
        ElseIf ILANG = 12 Then
            MsgBox("Form1.ILANG = 12")
            Stop
        ElseIf ILANG = 13 Then
            MsgBox("Form1.ILANG = 13")
            Stop
        ElseIf ILANG = 14 Then
            MsgBox("Form1.ILANG = 14")
            Stop
        End If

        Dim I, J, N1 As Integer
        Dim ITMPFile As Integer
        Dim ITAG1 As Integer
        Dim Nmodule As Integer
        Dim Nslash As Integer
        Dim A, B As String
        Dim TotalLoc_tmp As Integer
        Dim N_ref As Integer
        Dim IREPT As Integer

        Dim TMSG As String

        ' Replaces the placeholder #QT# with a single quote in every loaded grammar entry, for
        ' N_BNF_Item rows of NBNF(J) entries each. Only whole entries match: ".#QT#" becomes ".'",
        ' but a longer entry that merely contains #QT# is left alone.
        For J = 1 To N_BNF_Item
            N1 = NBNF(J)
            For I = 1 To N1
                If BNF(J, I) = "#QT#" Then
                    BNF(J, I) = "'"
                End If
                If BNF(J, I) = ".#QT#" Then
                    BNF(J, I) = ".'"
                End If
            Next
        Next

        '   ------------------------------------
        '   check if all the required is filled 
        '   ------------------------------------

        If InFileName = "" Then
            ' Validation happens only after the grammar tables are loaded, and it returns before
            ' any file is written. Each IBrowser mode needs its own output setting, and any other
            ' IBrowser value skips the check.
            MsgBox("You have not specify the input file name yet!!!", MsgBoxStyle.OKOnly, "Input File Name Requested")
            Exit Sub
        End If

        If IBrowser = 1 Then
            If OutFile_X = "" Then
                MsgBox("You have not specify the output file name yet!!!", MsgBoxStyle.OKOnly, "Output File Name Requested")
                Exit Sub
            End If
        ElseIf IBrowser = 2 Then
            If OutDir_SVG = "" Then
                MsgBox("You have not specify the output directory name yet!!!", MsgBoxStyle.OKOnly, "Output File Name Requested")
                Exit Sub
            End If
        ElseIf IBrowser = 3 Then
            If OutFile_DAT = "" Then
                MsgBox("You have not specify the output file name yet!!!", MsgBoxStyle.OKOnly, "Output File Name Requested")
                Exit Sub
            End If
        End If


        ' Unit names are counted for this run only, so overloads of an earlier run don't count.
        NModuleName = 0

        ' FileMode.Create overwrites the previous run's start time. The value is read back at the
        ' end to work out the elapsed time.
        Dim ff As New System.IO.FileStream(DR & "\starting.dat", FileMode.Create, FileAccess.Write, FileShare.None)
        Dim sw As New StreamWriter(ff)

        sw.WriteLine(Now())
        sw.Close()
        ff.Close()

        ' When RegKey.dat exists, its first 14 lines go into UNLOCK(1) to UNLOCK(14), leaving
        ' index 0 unused, and are passed to THRU. A False result shows Param2 and ends the
        ' program. When the file is absent, the run simply continues.
        If FileExist(DR & "\RegKey.dat") Then
            Dim fsReg As New System.IO.FileStream(DR & "\RegKey.dat", FileMode.Open, FileAccess.Read, FileShare.None)
            Dim srReg As New StreamReader(fsReg)
            Dim UNLOCK(14) As String
            Dim ireg As Integer

            For ireg = 1 To 14
                UNLOCK(ireg) = srReg.ReadLine
            Next
            srReg.Close()
            fsReg.Close()
            If Not THRU(UNLOCK) Then
                MsgBox(Param2)
                End
            End If
        End If

        ' Each output subdirectory is created if missing or emptied if present, so files from an
        ' earlier run don't mix with this one. The math folder is handled only when OmegaMath is
        ' set.
        If IBrowser = 2 Then
            If Not DirExist(OutDir_SVG & "\code") Then
                MkDir(OutDir_SVG & "\code")
            ElseIf FileExist(OutDir_SVG & "\code\*.*") Then
                Kill(OutDir_SVG & "\code\*.*")
            End If

            If Not DirExist(OutDir_SVG & "\oc") Then
                MkDir(OutDir_SVG & "\oc")
            ElseIf FileExist(OutDir_SVG & "\oc\*.*") Then
                Kill(OutDir_SVG & "\oc\*.*")
            End If

            If Not DirExist(OutDir_SVG & "\startup") Then
                MkDir(OutDir_SVG & "\startup")
            ElseIf FileExist(OutDir_SVG & "\startup\*.*") Then
                Kill(OutDir_SVG & "\startup\*.*")
            End If

            If Not DirExist(OutDir_SVG & "\script") Then
                MkDir(OutDir_SVG & "\script")
            ElseIf FileExist(OutDir_SVG & "\script\*.*") Then
                Kill(OutDir_SVG & "\script\*.*")
            End If

            If (OmegaMath) Then
                If Not DirExist(OutDir_SVG & "\math") Then
                    MkDir(OutDir_SVG & "\math")
                ElseIf FileExist(OutDir_SVG & "\math\*.*") Then
                    Kill(OutDir_SVG & "\math\*.*")
                End If
            End If

            ' The generators are called only after their target directories have been prepared
            ' above.
            Call index_gen()
            Call code_gen()
            Call oc_gen()

            If (OmegaMath) Then
                math_gen()
            End If

            ' Altname.htm is copied only when the output has none, so an existing copy there is
            ' kept. AltRead is called after the file is in place.
            FileCopy(DR & "\OC_wall.jpg", OutDir_SVG & "\startup\OC_wall.jpg")
            FileCopy(DR & "\Title.js", OutDir_SVG & "\script\Title.js")

            If Not FileExist(OutDir_SVG & "\Altname.htm") Then
                FileCopy(DR & "\Altname.htm", OutDir_SVG & "\Altname.htm")
            End If

            Call AltRead()

        End If

        ' Lines are stored in InTxt from index 1 upward. ITAG1 always ends one past the last
        ' stored line, which is why NTXT is ITAG1 - 1.
        Dim fs As New System.IO.FileStream(InFileName, FileMode.Open, FileAccess.Read, FileShare.None)
        Dim srd As New StreamReader(fs)
        ITAG1 = 1

        Const LENCODE As Integer = 20000
        Const LENSTD As Integer = 40000  

        Do While (srd.Peek <> -1)
            InTxt(ITAG1) = srd.ReadLine
            ITAG1 = ITAG1 + 1

            ' The size limit depends on P, and other values of P have no limit. For "L", 2*ITAG1-3
            ' > 19997 first holds when ITAG1 reaches 10001, which is after the 10000th line, so at
            ' most 9999 lines pass. For "S" and "P" the same test against LENSTD stops the run at
            ' the 20000th line. When the limit is hit, the reader is closed and the program ends.
            If P = "D" Then
                '           check length >
                If ((ITAG1 / 3) > (Param1 / Param7)) Then
                    TMSG = "Source code sho" & _
                           Param15 & vbLf & _
                           "Ple" & Param10 & "eces and then " & vbLf & _
                           "r" & "e" & "r" & "u" & "n" & "OmegaChart"
                    MsgBox(TMSG, MsgBoxStyle.SystemModal)
                    srd.Close()
                    fs.Close()
                    End
                End If
            ElseIf P = "L" Then
                If ((2 * ITAG1 - 3) > LENCODE - 3) Then
                    TMSG = "Source code sho" & _
                           Param14 & vbLf & _
                           "Pl" & Param10 & "eces and then " & vbLf & _
                           "r" & "e" & "r" & "u" & "n" & "OmegaChart"
                    MsgBox(TMSG, MsgBoxStyle.SystemModal)
                    srd.Close()
                    fs.Close()
                    End
                End If
            ElseIf P = "S" Or P = "P" Then
                If ((2 * ITAG1 - 3) > LENSTD - 3) Then
                    TMSG = "Source code sho" & _
                           Param16 & vbLf & _
                           "Pl" & Param10 & "eces and then " & vbLf & _
                           "r" & "e" & "r" & "u" & "n" & "OmegaChart"
                    MsgBox(TMSG, MsgBoxStyle.SystemModal)
                    srd.Close()
                    fs.Close()
                    End
                End If
            End If
        Loop

        NTXT = ITAG1 - 1
        srd.Close()
        fs.Close()
        
        ' The raw line count is kept here, before conditioning runs, so run.log records the number
        ' of lines as read.
        TotalLoc_tmp = NTXT

        ' Only ILANG 1 and 3 to 7 have a conditioning step. ILANG 2 uses the Fortran grammar and
        ' splitter but skips conditioning.
        If ILANG = 1 Then
            Call FTN_Conditioning()
        ElseIf ILANG = 3 Then
            Call VB_Conditioning()
        ElseIf ILANG = 4 Then
            Call MAT_Conditioning()
        ElseIf ILANG = 5 Then
            Call NCL_Conditioning()
        ElseIf ILANG = 6 Then
            Call TCL_Conditioning()
        ElseIf ILANG = 7 Then
            Call C_Conditioning()
        ElseIf ILANG = 8 Then
            MsgBox("Form1.ILANG = 8")
            Stop
        ElseIf ILANG = 9 Then
            MsgBox("Form1.ILANG = 9")
            Stop
        ElseIf ILANG = 10 Then
            MsgBox("Form1.ILANG = 10")
            Stop
        ElseIf ILANG = 11 Then
            MsgBox("Form1.ILANG = 11")
            Stop
        ElseIf ILANG = 12 Then
            MsgBox("Form1.ILANG = 12")
            Stop
        ElseIf ILANG = 13 Then
            MsgBox("Form1.ILANG = 13")
            Stop
        ElseIf ILANG = 14 Then
            MsgBox("Form1.ILANG = 14")
            Stop
        End If

        ' The same registration check runs a second time, after conditioning and before splitting.
        If FileExist(DR & "\RegKey.dat") Then
            Dim fsReg As New System.IO.FileStream(DR & "\RegKey.dat", FileMode.Open, FileAccess.Read, FileShare.None)
            Dim srReg As New StreamReader(fsReg)
            Dim UNLOCK(14) As String
            Dim ireg As Integer

            For ireg = 1 To 14
                UNLOCK(ireg) = srReg.ReadLine
            Next
            srReg.Close()
            fsReg.Close()
            If Not THRU(UNLOCK) Then
                MsgBox(Param2)
                End
            End If
        End If


        ' After this call, ITMPFile is used as the number of temporary modules, named tmp1, tmp2
        ' and so on under DR.
        If ILANG = 1 Or ILANG = 2 Then
            Call FTN_Split(ITMPFile)
        ElseIf ILANG = 3 Then
            Call VB_Split(ITMPFile)
        ElseIf ILANG = 4 Then
            Call MAT_Split(ITMPFile)
        ElseIf ILANG = 5 Then
            Call NCL_Split(ITMPFile)
        ElseIf ILANG = 6 Then
            Call TCL_Split(ITMPFile)
        ElseIf ILANG = 7 Then
            Call C_Split(ITMPFile)
        ElseIf ILANG = 8 Then
            MsgBox("Form1.ILANG = 8")
            Stop
        ElseIf ILANG = 9 Then
            MsgBox("Form1.ILANG = 9")
            Stop
        ElseIf ILANG = 10 Then
            MsgBox("Form1.ILANG = 10")
            Stop
        ElseIf ILANG = 11 Then
            MsgBox("Form1.ILANG = 11")
            Stop
        ElseIf ILANG = 12 Then
            MsgBox("Form1.ILANG = 12")
            Stop
        ElseIf ILANG = 13 Then
            MsgBox("Form1.ILANG = 13")
            Stop
        ElseIf ILANG = 14 Then
            MsgBox("Form1.ILANG = 14")
            Stop
        End If

        ' When Estimate returns IREPT = 2, the run stops after deleting the temporary files, and
        ' nothing is charted.
        Call Estimate(NTXT, ITMPFile, IREPT)

        If IREPT = 2 Then
            Kill(DR & "\tmp*")
            Exit Sub
        End If

        ' For P = "D", when Param1/Param7 is below this constant, at most the first three modules
        ' are processed. For example, an ITMPFile of 7 becomes 3.
        If ((P = "D") And (153.33333333333334 > (Param1 / Param7)) And (ITMPFile >= 4)) Then
            ITMPFile = 3
        End If

        ' For ILANG 4, the header border is Len(InFileName)+26 characters wide, matching the 26
        ' fixed characters of the title line. A 10-character name gives a 36-character row of '=',
        ' indented by 20 spaces.
        LogFileName = Module12.ToLogFile(InFileName)

        Dim fsLog As New System.IO.FileStream(LogFileName, FileMode.Create, FileAccess.Write, FileShare.None)
        Dim swLog As New StreamWriter(fsLog)

        If ILANG = 4 Then
            Dim Ntmp As Integer, A1 As String
            Ntmp = Len(InFileName)
            A1 = rpt("=", Ntmp + 26)
            swLog.WriteLine(rpt(" ", 20) & A1)
            swLog.WriteLine(rpt(" ", 20) & "|  Analysis Report for " & InFileName & "  |")
            swLog.WriteLine(rpt(" ", 20) & A1)
            swLog.WriteLine("")
            swLog.WriteLine(rpt(".", 75))
            swLog.WriteLine("")
        End If

        If IBrowser = 1 Then
            ' Excel is driven through late-bound COM automation, and the workbook is saved to
            ' OutFile_X only after every module has been processed.
            objXL = CreateObject("Excel.Application")

            objXL.Application.Visible = True ' activate Excel sheets for editing
            MyWorkBook = objXL.Application.Workbooks.Add ' add a new workbook 

            ' In this mode, dummy.dat gives OmegaChartX a writer to work with, and the file is
            ' deleted once the loop ends.
            Dim ff4 As New System.IO.FileStream(DR & "\dummy.dat", System.IO.FileMode.Create, FileAccess.Write, FileShare.None)
            Dim sw4 As New StreamWriter(ff4)

            For Nmodule = 1 To ITMPFile
                ' CleanUp is called before each module. Str puts a leading space before positive
                ' numbers, so Str(3) gives " 3", which is trimmed to make the name tmp3.
                CleanUp()
                System.Console.WriteLine(" ")
                System.Console.WriteLine(">>> Processing module " + Str(Nmodule) + " of" + Str(ITMPFile))

                A = (Str(Nmodule)).TrimStart(" "c)

                Call OmegaChartX(sw4, DR & "\tmp" & A, B, swLog)
            Next

            sw4.Close()
            ff4.Close()
            Kill(DR & "\dummy.dat")

            ' The temporary module files are deleted only after every module has been charted. B
            ' is passed unchanged on each iteration.
            Kill(DR & "\tmp*")

            MyWorkBook.SaveAs(OutFile_X)
            MyWorkBook.Close()

            objXL.Quit()   ' exit Excel 
            objXL = Nothing
            MsgBox("Analysis Completed !!!")

        ElseIf IBrowser = 2 Then
            ' In HTML mode, menu.dat receives the writer for every module and is closed before
            ' MenuMerge is called with the module count.
            Dim ff5 As New System.IO.FileStream(DR & "\menu.dat", System.IO.FileMode.Create, FileAccess.Write, FileShare.None)
            Dim sw5 As New StreamWriter(ff5)

            For Nmodule = 1 To ITMPFile
                CleanUp()
                System.Console.WriteLine(" ")
                System.Console.WriteLine(">>> Processing module " + Str(Nmodule) + " of" + Str(ITMPFile))

                A = (Str(Nmodule)).TrimStart(" "c)

                Call OmegaChartX(sw5, DR & "\tmp" & A, B, swLog)
            Next

            sw5.Close()
            ff5.Close()

            Call MenuMerge(ITMPFile)

            Kill(DR & "\tmp*")
            MsgBox("Analysis Completed !!!" + vbLf + "Please use the Microsoft Intenet Explorer to view the generated chart !!! (index.htm)")

        ElseIf IBrowser = 3 Then
            ' Any existing OutFile_DAT is deleted first, so this run does not start with the
            ' previous contents.
            Dim ff5 As New System.IO.FileStream(DR & "\dummy.dat", System.IO.FileMode.Create, FileAccess.Write, FileShare.None)
            Dim sw5 As New StreamWriter(ff5)

            If FileExist(OutFile_DAT) Then
                Kill(OutFile_DAT)
            End If

            For Nmodule = 1 To ITMPFile
                CleanUp()
                System.Console.WriteLine(" ")
                System.Console.WriteLine(">>> Processing module " + Str(Nmodule) + " of" + Str(ITMPFile))

                A = (Str(Nmodule)).TrimStart(" "c)

                Call OmegaChartX(sw5, DR & "\tmp" & A, B, swLog)
            Next

            sw5.Close()
            ff5.Close()
            Kill(DR & "\dummy.dat")

            Kill(DR & "\tmp*")
            ' The viewer files are copied into OutDir_DAT alongside the generated data.
            FileCopy(DR & "\oc.xls", OutDir_DAT & "\oc.xls")
            FileCopy(DR & "\oc.vsd", OutDir_DAT & "\oc.vsd")
            FileCopy(DR & "\comdlg32.ocx", OutDir_DAT & "\comdlg32.ocx")
            MsgBox("Analysis Completed !!!" + vbLf + "Please use the viewer ( oc.xls or oc.vsd ) to view the generated chart !!!")

        End If

        ' The log is deleted for ILANG 1 to 3 and kept for the other languages.
        swLog.Close()
        fsLog.Close()

        If ILANG = 1 Or ILANG = 2 Or ILANG = 3 Then
            Kill(LogFileName)
        End If

        Dim fsr As New System.IO.FileStream(DR & "\starting.dat", FileMode.Open, FileAccess.Read, FileShare.None)
        Dim srr As New StreamReader(fsr)

        Dim A11, B11, CTrans As String
        CTrans = srr.ReadLine()
        srr.Close()
        fsr.Close()

        Dim IVal, ITime1, ITime2, ITime As Integer

        ' Elapsed time uses only hours and minutes, and a negative difference is wrapped past
        ' midnight. For example, a start at 23:50 (1430) and an end at 00:05 (5) give -1425 + 1440
        ' = 15 minutes. Seconds are ignored, and runs longer than a day are undercounted.
        IVal = (Hour(CDate(CTrans)) * 60 + Minute(CDate(CTrans)))
        ITime2 = (Hour(Now()) * 60 + Minute(Now()))
        ITime = ITime2 - IVal
        If ITime < 0 Then
            ITime = ITime + 1440
        End If

        ' Appends one line per run to run.log: the input name, the line count as read, and the
        ' minutes taken. Str adds a leading space before each number.
        Dim fsm As New System.IO.FileStream(DR & "\run.log", FileMode.Append, FileAccess.Write, FileShare.None)
        Dim swm As New StreamWriter(fsm)

        swm.WriteLine(InFileName & "," & Str(TotalLoc_tmp) & "," & Str(ITime))
        swm.Close()
        fsm.Close()

    End Sub

    ''' <summary>
    ''' Ends the application at once, without any of the cleanup Button1 performs.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        End
    End Sub

End Class
