''' <summary>
''' Prepares NCL source text held in Form1.InTxt for later stages. NCL_Conditioning turns tabs into
''' spaces and cuts lines to 72 characters. NCL_Split uses NCLCodeUnitStart and NCLCodeUnitEnd to
''' find macro…termac units and writes each, preceded by the lines since the previous unit as
''' comments, to numbered tmp files under Form1.DR. NCL_pre1 separates trailing comments, truncates
''' after the first "$" continuation mark, joins continued lines and compacts the non-empty results
''' into y, recording the source line of each in Form1.seq and their count in Form1.mline.
''' </summary>
Module NCL_Spec
    Sub NCL_Conditioning()
        Dim j As Integer
        For j = 1 To Form1.NTXT
            Dim s1 As String
            RepStrgAll(Form1.InTxt(j), vbTab, " ", s1)
            Form1.InTxt(j) = s1
            ' Each tab counts as one character here, since it was replaced by a single space
            ' before the cut.
            s1 = Left(Form1.InTxt(j), 72)
            Form1.InTxt(j) = s1
        Next j
    End Sub


    Sub NCL_Split(ByRef ICNT As Integer)
        ICNT = 0
        ' Use tmp$ to save macro and code segment.
        Dim lsp, lsp_i, i_start, i As Integer
        Dim j As Integer
        lsp = 0
        For i = 1 To Form1.NTXT
            ' A second start before any end just moves i_start, so the earlier unclosed lines
            ' become commented preamble of the next unit; an end with no pending start is ignored.
            If NCLCodeUnitStart(Form1.InTxt(i)) Then
                i_start = i
            ElseIf NCLCodeUnitEnd(Form1.InTxt(i)) AndAlso i_start > 0 Then
                lsp_i = i
                ICNT = ICNT + 1
                Dim XX As String = Str(ICNT)
                ' Str gives positive numbers a leading space, trimmed here so the files are named
                ' tmp1, tmp2 and so on.
                Dim fn As String = Form1.DR & "\tmp" & XX.TrimStart(" "c)
                Dim stm As System.IO.FileStream
                stm = New System.IO.FileStream(fn, IO.FileMode.Create, IO.FileAccess.Write, IO.FileShare.None)
                Dim f1 As New System.IO.StreamWriter(stm)
                ' Lines between the previous unit and this one are kept as comments: any not
                ' already starting with "$" or "%" gets "$$ ", so "x=1" becomes "$$ x=1".
                For j = lsp + 1 To i_start - 1
                    If (FirstNoneSpace(Form1.InTxt(j)) = "$" OrElse FirstNoneSpace(Form1.InTxt(j)) = "%") Then
                        f1.WriteLine(Form1.InTxt(j))
                    Else
                        f1.WriteLine("$$ " & Form1.InTxt(j))
                    End If
                Next j
                For j = i_start To lsp_i
                    f1.WriteLine(Form1.InTxt(j))
                Next j
                f1.Close()
                stm.Close()
                ' Once at least one unit is found, lines after the last termac are never written.
                lsp = lsp_i
                i_start = 0
            End If
        Next i
        ' With no complete unit, the whole text goes unchanged to tmp1 and ICNT reports 1.
        If ICNT = 0 Then
            ICNT = 1
            Dim stm As System.IO.FileStream
            stm = New System.IO.FileStream(Form1.DR & "\tmp1", IO.FileMode.Create, IO.FileAccess.Write, IO.FileShare.None)
            Dim f1 As New System.IO.StreamWriter(stm)
            For j = 1 To Form1.NTXT
                f1.WriteLine(Form1.InTxt(j))
            Next j
            f1.Close()
            stm.Close()
        End If
    End Sub

    Function NCLCodeUnitStart(ByVal x As String) As Boolean
        RemoveLeadingBlank(x)
        RemoveTrailingBlank(x)
        ' Matches loosely, case-insensitively: any line containing both "=" and "macro", such as
        ' "a=MACRO/b".
        NCLCodeUnitStart = InStr(x, "=") > 0 AndAlso InStr(x.ToLower, "macro") > 0
    End Function

    Function NCLCodeUnitEnd(ByVal x As String) As Boolean
        RemoveLeadingBlank(x)
        RemoveTrailingBlank(x)
        ' Any occurrence of "termac", even inside a comment, counts as an end.
        NCLCodeUnitEnd = InStr(x.ToLower, "termac") > 0
    End Function

    Sub NCL_pre1(ByVal nline As Integer, ByRef x() As String, ByRef y() As String)
        Dim i, j, kc, ic As Integer
        Dim s1, s2 As String
        Dim x1() As String
        Dim seq() As Integer
        ' Each input line yields at most two pieces, so 2*nline slots suffice; y must also hold
        ' that many.
        ReDim x1(2 * nline), seq(2 * nline)
        Dim mline As Integer = 0
        For i = 1 To nline
            s2 = x(i)
            RemoveLeadingBlank(s2)
            ' "$$" is looked for first, "%" only when there is no "$$". "GOTO/P1 $$ note" gives
            ' j=9 and the pieces "GOTO/P1 " and "$$ note", both with the same seq.
            j = InStr(s2, "$$")
            If j = 0 Then
                j = InStr(s2, "%")
            End If
            Select Case j
                Case 0
                    mline += 1
                    x1(mline) = s2
                    seq(mline) = i
                Case 1          'comment line with "$$" or "%", save the whole row
                    mline += 1
                    x1(mline) = s2
                    seq(mline) = i
                Case Else       'current row contain some information before "$$", so divide current row into two pieces
                    s1 = Left$(s2, j - 1)
                    s2 = Right$(s2, Len(s2) - j + 1)
                    mline += 1
                    x1(mline) = s1
                    seq(mline) = i
                    mline += 1
                    x1(mline) = s2
                    seq(mline) = i
            End Select
        Next i

        For i = 1 To mline
            If Left(x1(i), 2) = "$$" OrElse Left(x1(i), 1) = "%" Then
                y(i) = x1(i)
            Else
                ' Text up to and including the first "$" is kept as the continuation mark: "A=B $
                ' junk" becomes "A=B $".
                ic = InStr(x1(i), "$")
                If ic = 0 Then
                    y(i) = x1(i)
                Else
                    y(i) = Left(x1(i), ic)
                End If
            End If
        Next i

        ' handle code lines
        Form1.mline = mline
        mline = Form1.mline
        For i = 1 To mline
            x1(i) = y(i)
            RemoveTrailingBlank(x1(i))
            RemoveLeadingBlank(x1(i))
        Next i
        For i = 1 To mline
            y(i) = ""
        Next i
        For i = 1 To mline
            y(i) = x1(i)
            kc = 0
            Dim zz(1) As String
            zz(1) = x1(i)
            ' Divider and empty lines are blanked here and removed by the final compaction.
            If (DividerQ(x1(i)) OrElse EmptyQ(x1(i))) Then
                y(i) = ""
            ElseIf Not Match.CommentStrgQ(1, zz) Then
                ' Following lines are appended, skipping blank ones and split-off comments, until one
                ' neither ends in "$" nor is blank.
                If Right(x1(i), 1) = "$" Then
                    y(i) = Left(x1(i), Len(x1(i)) - 1)
                    kc = 1
                    Do
                        If i + kc > mline Then Exit Do
                        ' A piece with the same seq as the one before is a split-off comment of
                        ' that source line and is not appended.
                        If Not EmptyQ(x1(i + kc)) AndAlso seq(i + kc) <> seq(i + kc - 1) Then
                            If Right(x1(i + kc), 1) = "$" Then
                                s2 = Left(x1(i + kc), Len(x1(i + kc)) - 1)
                                y(i) = y(i) & s2
                            Else
                                y(i) = y(i) & x1(i + kc)
                            End If
                        End If
                        kc = kc + 1
                    Loop While Right(x1(i + kc - 1), 1) = "$" OrElse EmptyQ(x1(i + kc - 1)) OrElse seq(i + kc - 1) = seq(i + kc - 2)
                End If
            End If
            ' Lines consumed by the join stay "" in y, and the loop resumes at the first line not
            ' consumed.
            If kc >= 1 Then
                i = i + kc - 1
            End If
        Next i

        Form1.mline = mline
        mline = Form1.mline
        For i = 1 To mline
            x1(i) = y(i)
        Next i
        kc = 0
        ' Compaction keeps non-empty lines in order, pairing each with its 1-based input line
        ' number in Form1.seq.
        For i = 1 To mline
            If x1(i) <> "" Then
                kc = kc + 1
                y(kc) = x1(i)
                Form1.seq(kc) = seq(i)
            End If
        Next i
        Form1.mline = kc
    End Sub

End Module
