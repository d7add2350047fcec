' Turns raw source lines into token lists in two stages, steered by the language code in
' Form1.ILANG. pre1 makes logical statements out of x. It joins continuation lines (column-6 ones
' for language 1, trailing-& ones for all), drops blank, divider and # lines, and masks !, ; and "
' inside quoted text. It then moves each trailing ! comment onto a line of its own and splits
' statements at ;, leaving them in y, with Form1.seq holding each one's source line number and
' Form1.mline their count. pre2 walks the first Form1.mline lines of its array, so it relies on
' the count pre1 leaves there: addspace pads operators with blanks, SingleLine cuts the padded
' line at blanks while keeping quoted strings whole, and combine glues back multi-character
' operators, keywords and numeric literals. The items land in Form1.z and their count in
' Form1.NItem, while EmptyQ, DividerQ, BreakLine and the three TrailingForm tests serve as helpers
' for these steps.
Option Strict Off
Option Explicit On
Module Module2
	
	
	''' <summary>
	''' Reads nline raw lines from x(1..nline) and leaves processed statements in y(1..Form1.mline),
	''' with Form1.seq(k) giving the x line that y(k) came from; every pass keeps seq in step with y
	''' so a statement can always be traced to its source line.
	''' </summary>
	Sub pre1(ByVal nline As Integer, ByVal x() As String, ByRef y() As String)
		Dim q As Integer
		Dim currentline As Integer
		Dim NN As Integer
		' tmp and NNN are working copies of line text and source line numbers with 20001 slots
		' each; each pass below copies y and Form1.seq into them and writes its compacted result
		' back.
		Dim tmp(20000) As String
		Dim NNN(20000) As Integer
		Dim m As Integer
		
		Dim tmpr0 As String
		Dim separater As String
		Dim tmpr As String
		Dim tmpr2 As String
		Dim signal1 As Boolean
		Dim tmp1 As Integer
		Dim tmp2 As Integer
		
		Dim tmpr1 As Integer
		Dim ok2 As Integer
		Dim nseg As Integer
		
		Dim seg() As String
		Dim p As Integer
		Dim i As Integer
		Dim tmp0_ar() As Integer
		Dim tmp1_ar() As Integer
		Dim j As Integer
		
		' Only language 1 gets the fixed-column handling; for example "      x = a +" followed by
		' "     &    b" becomes the single entry "      x = a +    b".
		If Form1.ILANG = 1 Then
			' pre-processing for pre1 (combine continuation lines)
			NN = 0
			For q = 1 To nline
				Util.RemoveTrailingBlank(x(q))
				' None of the empty branches store anything, so blank lines, dividers, lines under
				' 5 characters starting with c, * or a first non-blank !, and lines starting with
				' # are all dropped here.
				If DividerQ(x(q)) OrElse EmptyQ(x(q)) Then
				Else
					' **** Added 2000.8.20. to exclude C lines in Fortran ****
					If EmptyQ(x(q)) OrElse (Len(x(q)) < 5 AndAlso (StrComp(Left(x(q), 1).ToLower, "c") = 0 OrElse StrComp(Left(x(q), 1), "*") = 0 OrElse StrComp(Util.FirstNoneSpace(x(q)), "!") = 0)) Then
						' this is a C line or ! line of Fortran90, it will be removed out
					ElseIf StrComp(Left(x(q), 1), "#") = 0 Then
						' directive line
					Else
						' Comment lines of 5 or more characters are kept as their own entries and
						' jump past the column 6 test, so their text is never appended to a
						' statement.
						If Len(x(q)) >= 5 Then
							If StrComp(LCase(Left(x(q), 1)), "c") = 0 OrElse StrComp(Left(x(q), 1), "*") = 0 OrElse StrComp(Util.FirstNoneSpace(x(q)), "!") = 0 Then
								NN = NN + 1
								tmp(NN) = x(q)
								NNN(NN) = q
								GoTo nextline1
							End If
						End If
						' A line shorter than 6 or with a blank column 6 starts a new entry; any
						' other character in column 6 marks a continuation whose text from column
						' 7 on is appended to the last kept entry.
						If Len(x(q)) < 6 OrElse StrComp(Mid(x(q), 6, 1), " ") = 0 Then
							NN = NN + 1
							tmp(NN) = x(q)
							NNN(NN) = q
						Else
							tmp(NN) = tmp(NN) & Right(x(q), Len(x(q)) - 6)
						End If
					End If
				End If
nextline1: 
			Next q
			currentline = NN
		Else
			' Other languages keep every line, numbered one to one.
			currentline = nline
			
			For q = 1 To currentline
				tmp(q) = x(q)
				NNN(q) = q
			Next q
		End If
		
		
		
		' change the line from FIDASCII to FNRC
		For q = 1 To currentline
			
			' Free-form continuation: a statement ending in & absorbs following lines until one
			' has no trailing &; each absorbed line loses its trailing & and, when its first
			' non-blank character is &, everything up to that leading &.
			y(q) = tmp(q)
			
			Form1.seq(q) = NNN(q)
			NN = 0
			' Comment-like lines (5 or more characters starting with c, * or a first non-blank !)
			' are copied unchanged even if they end in &.
			If Len(tmp(q)) >= 5 AndAlso (StrComp(LCase(Left(tmp(q), 1)), "c") = 0 OrElse StrComp(Left(tmp(q), 1), "*") = 0 OrElse StrComp(Util.FirstNoneSpace(tmp(q)), "!") = 0) Then
			Else
				
				If StrComp(Right(tmp(q), 1), "&") = 0 Then
					y(q) = Left(tmp(q), Len(tmp(q)) - 1)
					NN = 1
					Do 
						If StrComp(Right(tmp(q + NN), 1), "&") = 0 Then
							tmpr0 = Left(tmp(q + NN), Len(tmp(q + NN)) - 1)
							If StrComp(Util.FirstNoneSpace(tmpr0), "&") = 0 Then
								tmp1 = InStr(tmpr0, "&")
								tmpr0 = Right(tmpr0, Len(tmpr0) - tmp1)
							End If
							y(q) = y(q) & tmpr0
						Else
							separater = tmp(q + NN)
							If StrComp(Util.FirstNoneSpace(separater), "&") = 0 Then
								tmp2 = InStr(separater, "&")
								separater = Right(separater, Len(separater) - tmp2)
							End If
							y(q) = y(q) & separater
						End If
						NN = NN + 1
						
					Loop Until StrComp(Right(tmp(q + NN - 1), 1), "&") <> 0
				End If
			End If
			' After a join NN counts the lines consumed, first included, so q jumps to the last
			' absorbed line and Next moves past it; y and seq slots of the absorbed lines are not
			' written in this pass.
			If NN >= 1 Then
				q = q + NN - 1
			End If
		Next q
		If NN >= 1 Then
			Form1.mline = q - 3 + NN
		Else
			Form1.mline = q - 1
		End If
		
		currentline = Form1.mline
		For q = 1 To currentline
			tmp(q) = y(q)
			NNN(q) = Form1.seq(q)
		Next q
		' Compaction: every entry equal to an empty string (a Nothing element also compares equal)
		' is dropped and the rest move down with their seq numbers.
		NN = 0
		For q = 1 To currentline
			If tmp(q) = "" Then
			Else
				NN = NN + 1
				y(NN) = tmp(q)
				Form1.seq(NN) = NNN(q)
			End If
		Next q
		
		Form1.mline = NN
		
		' pre-processing for pre1 (blank out ! ; " inside quoted parts)
		currentline = Form1.mline
		For q = 1 To currentline
			tmp(q) = y(q)
			NNN(q) = Form1.seq(q)
		Next q
		' Quote masking: the first loop records the start and end of each quoted run, opened by '
		' or " and closed only by the same character; the second replaces any !, ; or " strictly
		' between them with a blank, so 'a!b;c' becomes 'a b c' and the cuts below ignore it. A
		' quote left open keeps end position 0, so nothing after it is masked.
		For p = 1 To currentline
			ReDim tmp0_ar(200)
			ReDim tmp1_ar(200)
			m = 0
			signal1 = False
			For i = 1 To Len(tmp(p))
				If StrComp(Mid(tmp(p), i, 1), "'") = 0 OrElse StrComp(Mid(tmp(p), i, 1), """") = 0 Then
					If signal1 = False Then
						m = m + 1
						tmp0_ar(m) = i
						signal1 = True
						separater = Mid(tmp(p), i, 1)
						GoTo nextchar
					End If
				End If
				If StrComp(Mid(tmp(p), i, 1), separater) = 0 Then
					If signal1 = True Then
						tmp1_ar(m) = i
						signal1 = False
						separater = ""
					End If
				End If
nextchar: 
			Next i
			For i = 1 To Len(tmp(p))
				If StrComp(Mid(tmp(p), i, 1), "!") = 0 OrElse StrComp(Mid(tmp(p), i, 1), ";") = 0 OrElse StrComp(Mid(tmp(p), i, 1), """") = 0 Then
					For j = 1 To m
						If tmp0_ar(j) < i AndAlso i < tmp1_ar(j) Then
							Mid(tmp(p), i, 1) = " "
						End If
					Next j
				End If
			Next i
		Next p
		
		' change the line from FIDASCII to FNRC FNRC SHOULD BE WRITEN FROM THIS STEP
		NN = 0
		' Lines are filtered as in the first pass (dividers, blanks, short comments and # lines
		' dropped, longer comment lines kept whole); a statement still holding a ! after masking
		' is split into a statement entry and a comment entry prefixed with "! ".
		For p = 1 To currentline
			If DividerQ(tmp(p)) Then
			Else
				If EmptyQ(tmp(p)) OrElse (Len(tmp(p)) < 5 AndAlso (StrComp(Left(tmp(p), 1).ToLower, "c") = 0 OrElse StrComp(Left(tmp(p), 1), "*") = 0 OrElse StrComp(Util.FirstNoneSpace(tmp(p)), "!") = 0)) Then
					' this is a C line or ! line of Fortran90, it will be removed out
				ElseIf StrComp(Left(tmp(p), 1), "#") = 0 Then
					' directive line
				Else
					If Len(tmp(p)) >= 5 Then
						If StrComp(LCase(Left(tmp(p), 1)), "c") = 0 OrElse StrComp(Left(tmp(p), 1), "*") = 0 OrElse StrComp(Util.FirstNoneSpace(tmp(p)), "!") = 0 Then
							NN = NN + 1
							y(NN) = tmp(p)
							Form1.seq(NN) = NNN(p)
							GoTo nextline2
						End If
					End If
					
					tmpr1 = InStr(tmp(p), "!") 'Note: A good way but a handy cutter
					If tmpr1 > 0 Then
						tmpr = tmp(p)
						Util.TakeHead(tmpr, "!", tmpr2)
						' When Form1.CommentAfter is True the comment entry is written first,
						' otherwise the statement first; both carry the same seq number.
						If Form1.CommentAfter = True Then
							NN = NN + 1
							y(NN) = "! " & tmpr
							Form1.seq(NN) = NNN(p)
							NN = NN + 1
							y(NN) = tmpr2
							Form1.seq(NN) = NNN(p)
						Else
							NN = NN + 1
							y(NN) = tmpr2
							Form1.seq(NN) = NNN(p)
							NN = NN + 1
							y(NN) = "! " & tmpr
							Form1.seq(NN) = NNN(p)
						End If
					Else
						NN = NN + 1
						y(NN) = tmp(p)
						Form1.seq(NN) = NNN(p)
					End If
				End If
			End If
nextline2: 
			
		Next p
		Form1.mline = NN
		
		
		currentline = Form1.mline
		For q = 1 To currentline
			tmp(q) = y(q)
			NNN(q) = Form1.seq(q)
		Next q
		NN = 0
		' Semicolon split: each non-comment line is cut by BreakLine at every ; into separate
		' entries that all share the source line's seq number.
		For p = 1 To currentline
			If Len(tmp(p)) >= 5 Then
				If StrComp(LCase(Left(tmp(p), 1)), "c") = 0 OrElse StrComp(Left(tmp(p), 1), "*") = 0 OrElse StrComp(Util.FirstNoneSpace(tmp(p)), "!") = 0 Then
					NN = NN + 1
					y(NN) = tmp(p)
					Form1.seq(NN) = NNN(p)
					GoTo nextline3
				End If
			End If
			' seg is re-created with 51 slots for each line.
			ReDim seg(50)
			BreakLine(tmp(p), ";", nseg, seg)
			For ok2 = 1 To nseg
				NN = NN + 1
				y(NN) = seg(ok2)
				Form1.seq(NN) = NNN(p)
			Next ok2
nextline3: 
		Next p
		Form1.mline = NN
	End Sub
	
	''' <summary>
	''' Tokenizes each of the Form1.mline lines of y into Form1.z(m, 1..NItem(m)). y is passed
	''' ByVal, but as an array its elements are shared with the caller, so the Chr(174) replacement
	''' below shows in the caller's array.
	''' </summary>
	Sub pre2(ByVal y() As String)
		Dim x(0 To 5000) As String
		Dim m As Integer
		Dim tmp() As String
		Dim itemcount As Integer
		Dim separater As String
		Dim j As Integer
		
		Dim Instr0 As String
		For m = 1 To Form1.mline
			' due to Matchq(* <<<text>>>, 1,124,x) using ::e   added 2002.3.18
			' due to Matchq(* <<<text>>non capital integer>>, 1, 3, x) the letter integer can not be a num
			Util.RepStrg(y(m), Chr(174), ":", Instr0)
			y(m) = Instr0
			' x is reset to empty strings for every line because combine peeks past the last item
			' and must not see items left from the previous line.
			For j = 1 To 5000
				x(j) = ""
			Next j
			ReDim tmp(1)
			tmp(1) = y(m)
			' Lines the Match tests flag as comments are stored whole as a single item and skip
			' the tokenizer.
			If Match.CommentStrgQ(1, tmp) = True OrElse Match.NCLCommentStrgQ(1, tmp) = True Then
				itemcount = 1
				x(1) = y(m)
			Else
				' The order matters: addspace pads operators so SingleLine can split on blanks,
				' and combine then rejoins pieces such as 1 . 5e + 3 into 1.5e+3.
				addspace(y(m), separater)
				SingleLine(separater, itemcount, x)
				combine(itemcount, x)
			End If
			' z slots beyond itemcount are not cleared here, so readers must stop at NItem(m).
			Form1.NItem(m) = itemcount
			For j = 1 To itemcount
				Form1.z(m, j) = x(j)
			Next j
		Next m
	End Sub
	
	''' <summary>
	''' Returns True for an empty string or one made only of spaces; a tab or any other character
	''' makes it False. The result is typed Object, so callers get a boxed Boolean.
	''' </summary>
	Function EmptyQ(ByVal A As String) As Object
		Dim k As Integer
		If StrComp(A, "") = 0 Then
			EmptyQ = True
		Else
			EmptyQ = True
			For k = 1 To Len(A)
				EmptyQ = EmptyQ AndAlso StrComp(Mid(A, k, 1), " ") = 0
			Next k
		End If
	End Function
	
	''' <summary>
	''' Decides whether a line is a decorative separator: it must start with the comment marker of
	''' the language in Form1.ILANG, and its most frequent non-blank character must make up more
	''' than Form1.DividerRatio of the whole length, blanks included. For "c=========" (10
	''' characters) '=' occurs 9 times, ratio 0.9, while "c compute x" peaks at 2 of 11, about 0.18.
	''' </summary>
	Function DividerQ(ByVal x As String) As Object
		Dim ssep(50) As String
		Dim key(50) As Integer
		Dim imax As Integer
		Dim smax As String
		Dim nmax As Integer
		Dim si As Boolean
		Dim sep As Integer
		
		Dim nnn As Integer
		Dim j As Integer
		Dim k As Integer
		
		' Languages 2, 3, 4 and 6 strip leading blanks before the marker test, so their markers
		' may be indented; languages 1 and 5 need the marker in column 1.
		If Form1.ILANG = 1 Then
			DividerQ = (StrComp(Left(x, 1).ToLower, "c") = 0 OrElse StrComp(Left(x, 1), "*") = 0 OrElse StrComp(Left(x, 1), "!") = 0)
		ElseIf Form1.ILANG = 2 Then
			Util.RemoveLeadingBlank(x)
			DividerQ = (StrComp(Left(x, 1), "*") = 0 OrElse StrComp(Left(x, 1), "!") = 0)
		ElseIf Form1.ILANG = 3 Then
			Util.RemoveLeadingBlank(x)
			DividerQ = (StrComp(Left(x, 1), "'") = 0)
		ElseIf Form1.ILANG = 4 Then
			Util.RemoveLeadingBlank(x)
			DividerQ = (StrComp(Left(x, 1), "%") = 0)
		ElseIf Form1.ILANG = 5 Then
			DividerQ = (StrComp(Left(x, 2), "$$") = 0 OrElse StrComp(Left(x, 1), "%") = 0)
		ElseIf Form1.ILANG = 6 Then
			Util.RemoveLeadingBlank(x)
			DividerQ = (StrComp(Left(x, 1), "#") = 0)
		ElseIf Form1.ILANG = 7 Then
			MsgBox("form1.ILANG = 7")
			Stop
		End If
		If Not DividerQ Then
		Else
			DividerQ = False
			nnn = Len(x)
			If nnn = 0 Then
				DividerQ = True
			Else
				' ssep holds each distinct non-blank character in order of first appearance and
				' key its count, with room for 50 distinct characters.
				For k = 1 To nnn
					If StrComp(Mid(x, k, 1), " ") <> 0 Then
						imax = 1
						ssep(imax) = Mid(x, k, 1)
						key(imax) = 1
						sep = k
						Exit For
					End If
				Next k
				For k = sep + 1 To nnn
					If StrComp(Mid(x, k, 1), " ") <> 0 Then
						si = False
						For j = 1 To imax
							If StrComp(ssep(j), Mid(x, k, 1)) = 0 Then
								key(j) = key(j) + 1
								si = True
							End If
						Next j
						If si = False Then
							imax = imax + 1
							ssep(imax) = Mid(x, k, 1)
							key(imax) = 1
						End If
					End If
				Next k
				nmax = 0
				For j = 1 To imax
					If key(j) > nmax Then
						nmax = key(j)
						smax = ssep(j)
					End If
				Next j
				' The ratio divides by the full length nnn, so blanks lower it just as other
				' characters do.
				If CSng(nmax) / CSng(nnn) > Form1.DividerRatio Then
					DividerQ = True
				End If
			End If
		End If
	End Function
	
	''' <summary>
	''' Copies A into B with a blank on each side of every operator and bracket found outside
	''' quotes, so SingleLine can split at blanks. signal holds the quote character of the string
	''' currently open, empty when none, and every padding branch requires it to be empty. The loop
	''' variable i is advanced inside the body to skip the rest of a multi-character operator.
	''' </summary>
	Sub addspace(ByVal A As String, ByRef B As String)
		
		Dim BB As Boolean
		Dim tmp1 As Integer
		Dim i As Integer
		Dim signal As String
		
		' *** this line is already checked that it is not a CommentRStr or LineSegment or Format line. ::ssss
		
		' *** single line, said !, is recognized as a comment
		' *** from here on, lines come from the following
		'         ! comments at the end of program statements
		'       - comments which follow ! directly
		' *****************************
		BB = False
		' Language 2 treats a leading ! as a comment, and languages 1, 3 and 4 ask Match.MatchQx
		' with the CommentQ pattern; no other language is treated as a comment here.
		If Form1.ILANG = 2 Then
			If StrComp(Util.FirstNoneSpace(A), "!") = 0 Then
				BB = True
			End If
		ElseIf Form1.ILANG = 1 OrElse Form1.ILANG = 3 OrElse Form1.ILANG = 4 Then
			Dim x(5000) As String
			x(1) = A
			If Match.MatchQx("<<<CommentQ>>>", 1, x) = True Then
				BB = True
			End If
		End If
		
		' Comment lines skip the padding but still go through the trailing-blank trimming at
		' exit0.
		If BB Then
			B = A
			GoTo exit0
		End If
		
		tmp1 = Len(A)
		
		B = ""
		
		signal = ""
		For i = 1 To tmp1
			' A quote in the first column is copied without padding and, except in language 4,
			' opens a string.
			If i = 1 Then
				If StrComp(Mid(A, i, 1), "'") = 0 OrElse StrComp(Mid(A, i, 1), """") = 0 Then
					B = B & Mid(A, i, 1)
					If Form1.ILANG <> 4 Then
						If StrComp(Mid(A, i, 1), "'") = 0 Then
							signal = "'"
							GoTo nextloop
						End If
					End If
					If Form1.ILANG <> 4 Then
						If StrComp(Mid(A, i, 1), """") = 0 Then
							signal = """"
							GoTo nextloop
						End If
					End If
					GoTo nextloop
				End If
			End If
			' A quote as the last character is copied unpadded, so no trailing blank follows it.
			If i = tmp1 Then
				If StrComp(Mid(A, i, 1), "'") = 0 OrElse StrComp(Mid(A, i, 1), """") = 0 Then
					B = B & Mid(A, i, 1)
					GoTo nextloop
				End If
			End If
			
			' Language 4 never sets signal, so operators inside its quoted text are padded like
			' any others.
			If Form1.ILANG <> 4 AndAlso StrComp(Mid(A, i, 1), "'") = 0 AndAlso StrComp(signal, "'") = 0 Then
				B = B & Mid(A, i, 1) & " "
				signal = ""
			ElseIf Form1.ILANG <> 4 AndAlso StrComp(Mid(A, i, 1), "'") = 0 AndAlso StrComp(signal, "") = 0 Then 
				B = " " & B & Mid(A, i, 1)
				signal = "'"
			ElseIf Form1.ILANG <> 4 AndAlso StrComp(Mid(A, i, 1), """") = 0 AndAlso StrComp(signal, """") = 0 Then 
				B = B & Mid(A, i, 1) & " "
				signal = ""
			ElseIf Form1.ILANG <> 4 AndAlso StrComp(Mid(A, i, 1), """") = 0 AndAlso StrComp(signal, "") = 0 Then 
				B = " " & B & Mid(A, i, 1)
				signal = """"
			ElseIf StrComp(Mid(A, i, 4).ToLower, ".eq.") = 0 AndAlso StrComp(signal, "") = 0 Then
				B = B & " .eq. "
				i = i + 3
			ElseIf StrComp(Mid(A, i, 5).ToLower, ".eqv.") = 0 AndAlso StrComp(signal, "") = 0 Then 
				B = B & " .eq. "
				i = i + 4
			ElseIf StrComp(Mid(A, i, 4).ToLower, ".ne.") = 0 AndAlso StrComp(signal, "") = 0 Then 
				B = B & " .ne. "
				i = i + 3
			ElseIf StrComp(Mid(A, i, 6).ToLower, ".neqv.") = 0 AndAlso StrComp(signal, "") = 0 Then 
				B = B & " .ne. "
				i = i + 5
			ElseIf StrComp(Mid(A, i, 4).ToLower, ".gt.") = 0 AndAlso StrComp(signal, "") = 0 Then 
				B = B & " .gt. "
				i = i + 3
			ElseIf StrComp(Mid(A, i, 4).ToLower, ".ge.") = 0 AndAlso StrComp(signal, "") = 0 Then 
				B = B & " .ge. "
				i = i + 3
			ElseIf StrComp(Mid(A, i, 4).ToLower, ".lt.") = 0 AndAlso StrComp(signal, "") = 0 Then 
				B = B & " .lt. "
				i = i + 3
			ElseIf StrComp(Mid(A, i, 4).ToLower, ".le.") = 0 AndAlso StrComp(signal, "") = 0 Then 
				B = B & " .le. "
				i = i + 3
			ElseIf StrComp(Mid(A, i, 5).ToLower, ".and.") = 0 AndAlso StrComp(signal, "") = 0 Then 
				B = B & " .and. "
				i = i + 4
			ElseIf StrComp(Mid(A, i, 4).ToLower, ".or.") = 0 AndAlso StrComp(signal, "") = 0 Then 
				B = B & " .or. "
				i = i + 3
			ElseIf StrComp(Mid(A, i, 5).ToLower, ".not.") = 0 AndAlso StrComp(signal, "") = 0 Then 
				B = B & " .not. "
				i = i + 4
			ElseIf StrComp(Mid(A, i, 6).ToLower, ".true.") = 0 AndAlso StrComp(signal, "") = 0 Then 
				B = B & " .true. "
				i = i + 5
			ElseIf StrComp(Mid(A, i, 7).ToLower, ".false.") = 0 AndAlso StrComp(signal, "") = 0 Then 
				B = B & " .false. "
				i = i + 6
			ElseIf StrComp(Mid(A, i, 5).ToLower, "stop'") = 0 AndAlso StrComp(signal, "") = 0 Then 
				B = B & "stop '"
				i = i + 4
			ElseIf StrComp(Mid(A, i, 5).ToLower, "stop!") = 0 AndAlso StrComp(signal, "") = 0 Then 
				B = B & "stop !"
				i = i + 4
			ElseIf StrComp(Mid(A, i, 4).ToLower, "end'") = 0 AndAlso StrComp(signal, "") = 0 Then 
				B = B & "end '"
				i = i + 3
			ElseIf StrComp(Mid(A, i, 4).ToLower, "end!") = 0 AndAlso StrComp(signal, "") = 0 Then 
				B = B & "end !"
				i = i + 3
			ElseIf StrComp(Mid(A, i, 1), ",") = 0 AndAlso StrComp(signal, "") = 0 Then 
				B = B & " , "
			ElseIf StrComp(Mid(A, i, 1), "(") = 0 AndAlso StrComp(signal, "") = 0 Then 
				B = B & " ( "
			ElseIf StrComp(Mid(A, i, 1), ")") = 0 AndAlso StrComp(signal, "") = 0 Then 
				B = B & " ) "
			ElseIf StrComp(Mid(A, i, 1), "[") = 0 AndAlso StrComp(signal, "") = 0 Then 
				B = B & " [ "
			ElseIf StrComp(Mid(A, i, 1), "]") = 0 AndAlso StrComp(signal, "") = 0 Then 
				B = B & " ] "
			ElseIf StrComp(Mid(A, i, 1), "{") = 0 AndAlso StrComp(signal, "") = 0 Then 
				B = B & " { "
			ElseIf StrComp(Mid(A, i, 1), "}") = 0 AndAlso StrComp(signal, "") = 0 Then 
				B = B & " } "
			ElseIf StrComp(Mid(A, i, 1), "+") = 0 AndAlso StrComp(signal, "") = 0 Then 
				B = B & " + "
			ElseIf StrComp(Mid(A, i, 1), "-") = 0 AndAlso StrComp(signal, "") = 0 Then 
				B = B & " - "
			ElseIf StrComp(Mid(A, i, 1), ":") = 0 AndAlso StrComp(signal, "") = 0 Then 
				B = B & " : "
			ElseIf StrComp(Mid(A, i, 2), "**") = 0 AndAlso StrComp(signal, "") = 0 Then 
				B = B & " ** "
				i = i + 1
			ElseIf StrComp(Mid(A, i, 1), "*") = 0 AndAlso StrComp(signal, "") = 0 Then 
				B = B & " * "
			ElseIf StrComp(Mid(A, i, 1), "!") = 0 AndAlso StrComp(signal, "") = 0 Then 
				B = B & " ! "
			ElseIf StrComp(Mid(A, i, 2), "//") = 0 AndAlso StrComp(signal, "") = 0 Then 
				B = B & " // "
				i = i + 1
			ElseIf StrComp(Mid(A, i, 1), "/") = 0 AndAlso StrComp(signal, "") = 0 Then 
				B = B & " / "
			ElseIf StrComp(Mid(A, i, 1), "\") = 0 AndAlso StrComp(signal, "") = 0 Then 
				B = B & " \ "
			ElseIf StrComp(Mid(A, i, 1), "=") = 0 AndAlso StrComp(signal, "") = 0 Then 
				B = B & " = "
			ElseIf StrComp(Mid(A, i, 1), ">") = 0 AndAlso StrComp(signal, "") = 0 Then 
				B = B & " > "
			ElseIf StrComp(Mid(A, i, 1), "<") = 0 AndAlso StrComp(signal, "") = 0 Then 
				B = B & " < "
			ElseIf StrComp(Mid(A, i, 1), ".") = 0 AndAlso StrComp(signal, "") = 0 Then 
				B = B & " . "
			ElseIf StrComp(Mid(A, i, 1), "~") = 0 AndAlso StrComp(signal, "") = 0 Then 
				B = B & " ~ "
			ElseIf Form1.ILANG <> 3 AndAlso StrComp(Mid(A, i, 1), "%") = 0 AndAlso StrComp(signal, "") = 0 Then 
				B = B & " % "
			ElseIf Form1.ILANG <> 3 AndAlso StrComp(Mid(A, i, 1), "&") = 0 AndAlso StrComp(signal, "") = 0 Then 
				B = B & " & "
				' the last two choices were rejected by ifc, but are accepted by  VF.
				' added 2002.2.4.
			ElseIf Form1.ILANG = 4 AndAlso StrComp(Mid(A, i, 1), ";") = 0 AndAlso StrComp(signal, "") = 0 Then 
				B = B & " ; "
			ElseIf Form1.ILANG = 4 AndAlso StrComp(Mid(A, i, 1), "^") = 0 AndAlso StrComp(signal, "") = 0 Then 
				B = B & " ^ "
			Else
				B = B & Mid(A, i, 1)
			End If
nextloop: 
		Next i
		GoTo exit0
' The remove/exit0 loop strips trailing blanks one at a time; an empty B ends it at once because
' Right returns an empty string.
remove: 
		tmp1 = Len(B)
		B = Left(B, tmp1 - 1)
exit0: 
		If StrComp(Right(B, 1), " ") = 0 Then GoTo remove
	End Sub
	
	''' <summary>
	''' Splits A into blank-separated items B(1..n), keeping a quoted string with its embedded
	''' blanks as one item: x = 'a b' + 1 yields x, =, 'a b', + and 1. Module12.QuoteHandling runs
	''' on A first, a comment line or a one-character line becomes a single item, and a trailing ;
	''' is dropped before splitting.
	''' </summary>
	Sub SingleLine(ByVal A As String, ByRef n As Integer, ByRef B() As String)
		
		Dim BB As Boolean
		Dim i As Integer
		Dim pos1 As Integer
		Dim pos2 As Integer
		Dim length As Integer
		Dim buffer As Integer
		Dim temp As String
		
		Dim msgtxt As String
		Dim response As Integer
		
		Module12.QuoteHandling(A)
		' *** this line is already checked that it is not a CommentRStr or LineSegment or Format line. ::ssss
		
		' *** single line, said !, is recognized as a comment
		' *** from here on, lines come from the following
		' 1. NCL code can have a whole comment line (not single)
		' 2. command line is not checked in
		'    Thus, NOit takes sometime (2sec ) to deal with a command line, but it is OK
		
		
		' ***
		BB = False
		' Every language goes through the CommentQ pattern unless language 2 already matched on a
		' leading !.
		If Form1.ILANG = 2 AndAlso StrComp(Util.FirstNoneSpace(A), "!") = 0 Then
			BB = True
		Else
			Dim x(5000) As String
			x(1) = A
			If Match.MatchQx("<<<CommentQ>>>", 1, x) = True Then
				BB = True
			End If
		End If
		
		If BB Then
			n = 1
			B(1) = A
			GoTo err
		End If
		
		Util.RemoveTrailingBlank(A)
		If StrComp(Right(A, 1), ";") = 0 Then
			A = Left(A, Len(A) - 1)
		End If
		
		Util.RemoveTrailingBlank(A)
		
		length = Len(A)
		n = 0
		' *** remove all the blanks, and leave one blank between adjacent items
		
		If length = 1 Then
			n = 1
			B(n) = A
			GoTo err
		End If
		
		' Language 4 with exactly one ' on the line: the quote gets a blank in front and the line
		' is split purely at blanks, so the lone ' never opens a string.
		If Form1.ILANG = 4 AndAlso Util.CountOccurance(A, "'") = 1 Then
			Util.RepStrg(A, "'", " '", temp)
			A = temp
			length = Len(A)
			' pos1 marks where the current word began; a word is emitted when the next character
			' is a blank or the line ends, and a single character between blanks is emitted
			' directly.
			For i = 1 To length
				If i = 1 Then
					If StrComp(Mid(A, i, 1), " ") <> 0 AndAlso StrComp(Mid(A, i + 1, 1), " ") <> 0 Then
						pos1 = 1
					ElseIf StrComp(Mid(A, i, 1), " ") <> 0 AndAlso StrComp(Mid(A, i + 1, 1), " ") = 0 Then 
						n = n + 1
						B(n) = Mid(A, 1, 1)
					End If
				ElseIf i = length Then 
					If StrComp(Mid(A, i, 1), " ") <> 0 AndAlso StrComp(Mid(A, i - 1, 1), " ") <> 0 Then
						n = n + 1
						B(n) = Mid(A, pos1, i - pos1 + 1)
					ElseIf StrComp(Mid(A, i, 1), " ") <> 0 AndAlso StrComp(Mid(A, i - 1, 1), " ") = 0 Then 
						n = n + 1
						B(n) = Mid(A, i, 1)
					End If
					
				ElseIf StrComp(Mid(A, i, 1), " ") <> 0 AndAlso StrComp(Mid(A, i - 1, 1), " ") = 0 AndAlso StrComp(Mid(A, i + 1, 1), " ") = 0 Then 
					n = n + 1
					B(n) = Mid(A, i, 1)
				ElseIf StrComp(Mid(A, i, 1), " ") <> 0 AndAlso StrComp(Mid(A, i - 1, 1), " ") = 0 Then 
					pos1 = i
				ElseIf StrComp(Mid(A, i, 1), " ") <> 0 AndAlso StrComp(Mid(A, i + 1, 1), " ") = 0 Then 
					n = n + 1
					B(n) = Mid(A, pos1, i - pos1 + 1)
				End If
			Next i
			
		Else
			
			For i = 1 To length
				' An empty string '' or "" becomes one two-character item.
				If StrComp(Mid(A, i, 2), "''") = 0 Then
					' ::ssss from here
					pos1 = i
					pos2 = i + 1
					n = n + 1
					B(n) = Mid(A, pos1, pos2 - pos1 + 1)
					i = pos2
					pos2 = 0
					' ::ssss to here
				ElseIf StrComp(Mid(A, i, 2), """""") = 0 Then 
					' ::ssss from here
					pos1 = i
					pos2 = i + 1
					n = n + 1
					B(n) = Mid(A, pos1, pos2 - pos1 + 1)
					i = pos2
					pos2 = 0
					' ::ssss to here
				ElseIf StrComp(Mid(A, i, 1), "'") = 0 AndAlso StrComp(Mid(A, i + 1, 1), "'") <> 0 Then 
					pos1 = i
					pos2 = 0
					' ::ssss from here
					For buffer = pos1 + 1 To length
						If StrComp(Mid(A, buffer, 1), "'") = 0 AndAlso buffer = length Then
							pos2 = buffer
							Exit For
						ElseIf StrComp(Mid(A, buffer, 1), "'") = 0 AndAlso StrComp(Mid(A, buffer + 1, 1), "'") <> 0 Then 
							pos2 = buffer
							Exit For
						End If
					Next buffer
					n = n + 1
					' pos2 is reset to 0 after each string, so an unclosed quote leaves it at 0,
					' the length test fails and a message box shows the line; its OK button
					' returns 1, and End then stops the program.
					If pos2 - pos1 + 1 <= 0 Then
						msgtxt = "Error in pre-processing the input file." & Chr(10) & "Please make sure your source code can pass through the compiler !!!" & Chr(10) & "OmegaChart stopped !!!" & Chr(10) & Chr(10) & "Trouble Maker:" & Chr(10) & A
						response = MsgBox(msgtxt)
						If response = 1 Then
							End
						End If
					End If
					B(n) = Mid(A, pos1, pos2 - pos1 + 1)
					i = pos2
					pos2 = 0
					
				ElseIf StrComp(Mid(A, i, 1), """") = 0 AndAlso StrComp(Mid(A, i + 1, 1), """") <> 0 Then 
					pos1 = i
					' ::ssss from here
					For buffer = pos1 + 1 To length
						If StrComp(Mid(A, buffer, 1), """") = 0 AndAlso buffer = length Then
							pos2 = buffer
							Exit For
						ElseIf StrComp(Mid(A, buffer, 1), """") = 0 AndAlso StrComp(Mid(A, buffer + 1, 1), """") <> 0 Then 
							pos2 = buffer
							Exit For
						End If
					Next buffer
					n = n + 1
					If pos2 - pos1 + 1 <= 0 Then
						msgtxt = "Error in pre-processing the input file." & Chr(10) & "Please make sure your source code can pass through the compiler !!!" & Chr(10) & "OmegaChart stopped !!!" & Chr(10) & Chr(10) & "Trouble Maker:" & Chr(10) & A
						response = MsgBox(msgtxt)
						If response = 1 Then
							End
						End If
					End If
					B(n) = Mid(A, pos1, pos2 - pos1 + 1)
					i = pos2
					pos2 = 0
				ElseIf i = 1 Then 
					If StrComp(Mid(A, i, 1), " ") <> 0 Then
						If StrComp(Mid(A, i + 1, 1), " ") <> 0 Then
							pos1 = 1
						ElseIf StrComp(Mid(A, i + 1, 1), " ") = 0 Then 
							n = n + 1
							B(n) = Mid(A, 1, 1)
						End If
					End If
				ElseIf i = length Then 
					If StrComp(Mid(A, i, 1), " ") <> 0 Then
						' A character right after a closing quote is emitted alone, because pos1
						' still points at that string's opening quote.
						If StrComp(Mid(A, i - 1, 1), " ") = 0 OrElse StrComp(Mid(A, i - 1, 1), """") = 0 OrElse StrComp(Mid(A, i - 1, 1), "'") = 0 Then
							n = n + 1
							B(n) = Mid(A, i, 1)
						ElseIf StrComp(Mid(A, i - 1, 1), " ") <> 0 Then 
							n = n + 1
							B(n) = Mid(A, pos1, i - pos1 + 1)
						End If
					End If
				Else
					If StrComp(Mid(A, i, 1), " ") <> 0 Then
						If StrComp(Mid(A, i - 1, 1), " ") = 0 AndAlso StrComp(Mid(A, i + 1, 1), " ") = 0 Then
							n = n + 1
							B(n) = Mid(A, i, 1)
						ElseIf StrComp(Mid(A, i - 1, 1), " ") = 0 Then 
							pos1 = i
						ElseIf StrComp(Mid(A, i + 1, 1), " ") = 0 Then 
							If StrComp(Mid(A, i - 1, 1), """") = 0 OrElse StrComp(Mid(A, i - 1, 1), "'") = 0 Then
								n = n + 1
								B(n) = Mid(A, i, 1)
							Else
								n = n + 1
								B(n) = Mid(A, pos1, i - pos1 + 1)
							End If
						End If
					End If
				End If
			Next i
		End If
err: 
	End Sub
	
	''' <summary>
	''' Rebuilds the items tmp(1..n) in four passes, each copying into CC and back so that the next
	''' pass sees the joined items. A pass peeks up to four items past m; slots past n are blanked
	''' after each of the first three passes, so those peeks see empty strings.
	''' </summary>
	Sub combine(ByRef n As Integer, ByRef tmp() As String)
		Dim t1 As String
		Dim t2 As String
		Dim t3 As String
		Dim m As Integer
		Dim k As Integer
		Dim CC(5000) As String
		
		If n <= 1 Then Exit Sub
		
		k = 0
		m = 1
		Do While m <= n
			t1 = tmp(m)
			t2 = tmp(m + 1)
			t3 = tmp(m + 2)
			' Pass 1 rejoins a '.', a relational or logical word and a '.' into one item with its
			' case kept, e.g. . GT . into .GT.
			If StrComp(t1, ".") = 0 AndAlso StrComp(t2.ToLower, "gt") = 0 AndAlso StrComp(t3, ".") = 0 Then
				k = k + 1
				CC(k) = t1 & t2 & t3
				m = m + 3
			ElseIf StrComp(t1, ".") = 0 AndAlso StrComp(t2.ToLower, "ge") = 0 AndAlso StrComp(t3, ".") = 0 Then 
				k = k + 1
				CC(k) = t1 & t2 & t3
				m = m + 3
			ElseIf StrComp(t1, ".") = 0 AndAlso StrComp(t2.ToLower, "lt") = 0 AndAlso StrComp(t3, ".") = 0 Then 
				k = k + 1
				CC(k) = t1 & t2 & t3
				m = m + 3
			ElseIf StrComp(t1, ".") = 0 AndAlso StrComp(t2.ToLower, "le") = 0 AndAlso StrComp(t3, ".") = 0 Then 
				k = k + 1
				CC(k) = t1 & t2 & t3
				m = m + 3
			ElseIf StrComp(t1, ".") = 0 AndAlso StrComp(t2.ToLower, "eq") = 0 AndAlso StrComp(t3, ".") = 0 Then 
				k = k + 1
				CC(k) = t1 & t2 & t3
				m = m + 3
			ElseIf StrComp(t1, ".") = 0 AndAlso StrComp(t2.ToLower, "ne") = 0 AndAlso StrComp(t3, ".") = 0 Then 
				k = k + 1
				CC(k) = t1 & t2 & t3
				m = m + 3
			ElseIf StrComp(t1, ".") = 0 AndAlso StrComp(t2.ToLower, "true") = 0 AndAlso StrComp(t3, ".") = 0 Then 
				k = k + 1
				CC(k) = t1 & t2 & t3
				m = m + 3
			ElseIf StrComp(t1, ".") = 0 AndAlso StrComp(t2.ToLower, "false") = 0 AndAlso StrComp(t3, ".") = 0 Then 
				k = k + 1
				CC(k) = t1 & t2 & t3
				m = m + 3
			ElseIf StrComp(t1, ".") = 0 AndAlso StrComp(t2.ToLower, "and") = 0 AndAlso StrComp(t3, ".") = 0 Then 
				k = k + 1
				CC(k) = t1 & t2 & t3
				m = m + 3
			ElseIf StrComp(t1, ".") = 0 AndAlso StrComp(t2.ToLower, "or") = 0 AndAlso StrComp(t3, ".") = 0 Then 
				k = k + 1
				CC(k) = t1 & t2 & t3
				m = m + 3
			Else
				k = k + 1
				CC(k) = tmp(m)
				m = m + 1
			End If
		Loop 
		n = k
		For m = 1 To n
			tmp(m) = CC(m)
		Next m
		For m = n + 1 To 5000
			tmp(m) = ""
		Next m
		
		m = 1
		k = 0
		
		' Pass 2 rebuilds numeric literals split at ., + and -: for the items 1, ., 5e, +, 3,
		' TrailingForm1 accepts 5e and all five join into 1.5e+3, while .5 and 3.14 join from two
		' and three items when Match.IntegerQ accepts their digits.
		Do While m <= n
			If StrComp(tmp(m), ".") = 0 Then
				' *** work on E/e/d/D format
				If TrailingForm1(tmp(m + 1)) Then
					If (StrComp(tmp(m + 2), "+") = 0 OrElse StrComp(tmp(m + 2), "-") = 0) AndAlso Match.IntegerQ(tmp(m + 3)) Then
						k = k + 1
						CC(k) = tmp(m) & tmp(m + 1) & tmp(m + 2) & tmp(m + 3)
						m = m + 4
					Else
						k = k + 1
						CC(k) = tmp(m) & tmp(m + 1)
						m = m + 2
					End If
				ElseIf TrailingForm2(tmp(m + 1)) Then 
					k = k + 1
					CC(k) = tmp(m) & tmp(m + 1)
					m = m + 2
				ElseIf Match.IntegerQ(tmp(m + 1)) Then 
					k = k + 1
					CC(k) = tmp(m) & tmp(m + 1)
					m = m + 2
				Else
					k = k + 1
					CC(k) = tmp(m)
					m = m + 1
				End If
			ElseIf Match.IntegerQ(tmp(m)) AndAlso StrComp(tmp(m + 1), ".") = 0 Then 
				If TrailingForm1(tmp(m + 2)) Then
					If (StrComp(tmp(m + 3), "+") = 0 OrElse StrComp(tmp(m + 3), "-") = 0) AndAlso Match.IntegerQ(tmp(m + 4)) Then
						k = k + 1
						CC(k) = tmp(m) & tmp(m + 1) & tmp(m + 2) & tmp(m + 3) & tmp(m + 4)
						m = m + 5
					Else
						k = k + 1
						CC(k) = tmp(m) & tmp(m + 1) & tmp(m + 2)
						m = m + 3
					End If
				ElseIf TrailingForm2(tmp(m + 2)) Then 
					k = k + 1
					CC(k) = tmp(m) & tmp(m + 1) & tmp(m + 2)
					m = m + 3
				ElseIf Match.IntegerQ(tmp(m + 2)) Then 
					k = k + 1
					CC(k) = tmp(m) & tmp(m + 1) & tmp(m + 2)
					m = m + 3
				Else
					' Here the item after the dot is not a number: a lone e or d with a signed
					' integer (1.e+3) joins five items, an e3-style item accepted by TrailingForm3
					' joins three, and otherwise only the integer and the dot join, as in 1.
					If StrComp(tmp(m + 2).ToLower, "e") = 0 OrElse StrComp(tmp(m + 2).ToLower, "d") = 0 Then 
						If StrComp(tmp(m + 3), "+") = 0 OrElse StrComp(tmp(m + 3), "-") = 0 Then
							If Match.IntegerQ(tmp(m + 4)) Then
								k = k + 1
								CC(k) = tmp(m) & tmp(m + 1) & tmp(m + 2) & tmp(m + 3) & tmp(m + 4)
								m = m + 5
								GoTo nextitem
							End If
						End If
					End If
					If TrailingForm3(tmp(m + 2)) Then 
						k = k + 1
						CC(k) = tmp(m) & tmp(m + 1) & tmp(m + 2)
						m = m + 3
					Else
						k = k + 1
						CC(k) = tmp(m) & tmp(m + 1)
						m = m + 2
					End If
				End If
			Else
				' **** removing E i.e. 2.3e4 But 2.3e+4 is not removed.
				If TrailingForm1(tmp(m)) Then
					If StrComp(tmp(m + 1), "+") = 0 OrElse StrComp(tmp(m + 1), "-") = 0 Then
						If Match.IntegerQ(tmp(m + 2)) Then
							k = k + 1
							CC(k) = tmp(m) & tmp(m + 1) & tmp(m + 2)
							m = m + 3
							GoTo nextitem
						End If
					End If
				End If
				If TrailingForm2(tmp(m)) Then
					k = k + 1
					CC(k) = tmp(m)
					m = m + 1
				Else
					k = k + 1
					CC(k) = tmp(m)
					m = m + 1
				End If
			End If
nextitem: 
		Loop 
		n = k
		For m = 1 To n
			tmp(m) = CC(m)
		Next m
		For m = n + 1 To 5000
			tmp(m) = ""
		Next m
		
		m = 1
		k = 0
		
		' Pass 3: & H... & joins three items, and in language 3 an integer followed by & or %, or
		' & followed by an item starting with capital H, joins two.
		Do While m <= n
			t1 = tmp(m)
			t2 = tmp(m + 1)
			t3 = tmp(m + 2)
			' *** work on H of & H format new added 2002.1.21
			If StrComp(t1, "&") = 0 AndAlso StrComp(Left(t2, 1), "H") = 0 AndAlso StrComp(t3, "&") = 0 Then
				k = k + 1
				CC(k) = t1 & t2 & t3
				m = m + 3
			ElseIf Form1.ILANG = 3 AndAlso Match.IntegerQ(t1) AndAlso StrComp(t2, "&") = 0 Then 
				k = k + 1
				CC(k) = t1 & t2
				m = m + 2
			ElseIf Form1.ILANG = 3 AndAlso Match.IntegerQ(t1) AndAlso StrComp(t2, "%") = 0 Then 
				k = k + 1
				CC(k) = t1 & t2
				m = m + 2
			ElseIf Form1.ILANG = 3 AndAlso StrComp(t1, "&") = 0 AndAlso StrComp(Left(t2, 1), "H") = 0 Then 
				k = k + 1
				CC(k) = t1 & t2
				m = m + 2
			Else
				k = k + 1
				CC(k) = tmp(m)
				m = m + 1
			End If
		Loop 
		n = k
		For m = 1 To n
			tmp(m) = CC(m)
		Next m
		For m = n + 1 To 5000
			tmp(m) = ""
		Next m
		
		m = 1
		k = 0
		
		' Pass 4 glues two-item keywords and operators: go to, else if, end if and end do lose
		' their blank, and pairs such as * *, / /, ::, <=, >=, ==, /=, <> and += become single
		' items, with further pairs for languages 4, 6 and 7. Keyword tests ignore case; symbol
		' tests are exact.
		Do While m <= n
			t1 = tmp(m)
			t2 = tmp(m + 1)
			t3 = tmp(m + 2)
			If StrComp(t1.ToLower, "go") = 0 AndAlso StrComp(t2.ToLower, "to") = 0 AndAlso n >= 2 Then
				k = k + 1
				CC(k) = t1 & t2
				m = m + 2
			ElseIf StrComp(t1.ToLower, "else") = 0 AndAlso StrComp(t2.ToLower, "if") = 0 AndAlso n >= 2 Then 
				k = k + 1
				CC(k) = t1 & t2
				m = m + 2
			ElseIf StrComp(t1.ToLower, "end") = 0 AndAlso StrComp(t2.ToLower, "if") = 0 Then 
				k = k + 1
				CC(k) = t1 & t2
				m = m + 2
			ElseIf StrComp(t1.ToLower, "end") = 0 AndAlso StrComp(t2.ToLower, "do") = 0 Then 
				k = k + 1
				CC(k) = t1 & t2
				m = m + 2
			ElseIf StrComp(t1, "*") = 0 AndAlso StrComp(t2, "*") = 0 Then 
				k = k + 1
				CC(k) = t1 & t2
				m = m + 2
			ElseIf StrComp(t1, "/") = 0 AndAlso StrComp(t2, "/") = 0 Then 
				k = k + 1
				CC(k) = t1 & t2
				m = m + 2
			ElseIf StrComp(t1, "/") = 0 AndAlso StrComp(t2, "=") = 0 Then 
				k = k + 1
				CC(k) = t1 & t2
				m = m + 2
			ElseIf StrComp(t1, "=") = 0 AndAlso StrComp(t2, "/") = 0 Then 
				k = k + 1
				CC(k) = t1 & t2
				m = m + 2
			ElseIf StrComp(t1, ":") = 0 AndAlso StrComp(t2, ":") = 0 Then 
				k = k + 1
				CC(k) = t1 & t2
				m = m + 2
			ElseIf StrComp(t1, ":") = 0 AndAlso StrComp(t2, "=") = 0 Then 
				k = k + 1
				CC(k) = t1 & t2
				m = m + 2
			ElseIf StrComp(t1, "<") = 0 AndAlso StrComp(t2, "=") = 0 Then 
				k = k + 1
				CC(k) = t1 & t2
				m = m + 2
			ElseIf StrComp(t1, "=") = 0 AndAlso StrComp(t2, "=") = 0 Then 
				k = k + 1
				CC(k) = t1 & t2
				m = m + 2
			ElseIf StrComp(t1, ">") = 0 AndAlso StrComp(t2, "=") = 0 Then 
				k = k + 1
				CC(k) = t1 & t2
				m = m + 2
			ElseIf StrComp(t1, "=") = 0 AndAlso StrComp(t2, "<") = 0 Then 
				k = k + 1
				CC(k) = t1 & t2
				m = m + 2
			ElseIf StrComp(t1, "=") = 0 AndAlso StrComp(t2, ">") = 0 Then 
				k = k + 1
				CC(k) = t1 & t2
				m = m + 2
			ElseIf StrComp(t1, "<") = 0 AndAlso StrComp(t2, ">") = 0 Then 
				k = k + 1
				CC(k) = t1 & t2
				m = m + 2
			ElseIf StrComp(t1, "+") = 0 AndAlso StrComp(t2, "=") = 0 Then 
				k = k + 1
				CC(k) = t1 & t2
				m = m + 2
			ElseIf StrComp(t1, "-") = 0 AndAlso StrComp(t2, "=") = 0 Then 
				k = k + 1
				CC(k) = t1 & t2
				m = m + 2
			ElseIf Form1.ILANG = 4 AndAlso StrComp(t1, ".") = 0 AndAlso StrComp(t2, "*") = 0 Then 
				k = k + 1
				CC(k) = t1 & t2
				m = m + 2
			ElseIf Form1.ILANG = 4 AndAlso StrComp(t1, ".") = 0 AndAlso StrComp(t2, "^") = 0 Then 
				k = k + 1
				CC(k) = t1 & t2
				m = m + 2
			ElseIf Form1.ILANG = 4 AndAlso StrComp(t1, ".") = 0 AndAlso StrComp(t2, "\") = 0 Then 
				k = k + 1
				CC(k) = t1 & t2
				m = m + 2
			ElseIf Form1.ILANG = 4 AndAlso StrComp(t1, ".") = 0 AndAlso StrComp(t2, "/") = 0 Then 
				k = k + 1
				CC(k) = t1 & t2
				m = m + 2
			ElseIf Form1.ILANG = 4 AndAlso StrComp(t1, ".") = 0 AndAlso StrComp(t2, "'") = 0 Then 
				k = k + 1
				CC(k) = t1 & t2
				m = m + 2
			ElseIf Form1.ILANG = 4 AndAlso StrComp(t1, "~") = 0 AndAlso StrComp(t2, "=") = 0 Then 
				k = k + 1
				CC(k) = t1 & t2
				m = m + 2
			ElseIf Form1.ILANG = 4 AndAlso StrComp(t1, "&") = 0 AndAlso StrComp(t2, "&") = 0 Then 
				k = k + 1
				CC(k) = t1 & t2
				m = m + 2
				
			ElseIf Form1.ILANG = 6 AndAlso StrComp(t1, "-") = 0 AndAlso StrComp(t2, "-") = 0 Then 
				k = k + 1
				CC(k) = t1 & t2
				m = m + 2
				
			ElseIf Form1.ILANG = 6 AndAlso StrComp(t1, "-") = 0 AndAlso StrComp(t2, "exact") = 0 Then 
				k = k + 1
				CC(k) = t1 & t2
				m = m + 2
				
			ElseIf Form1.ILANG = 6 AndAlso StrComp(t1, "-") = 0 AndAlso StrComp(t2, "glob") = 0 Then 
				k = k + 1
				CC(k) = t1 & t2
				m = m + 2
				
			ElseIf Form1.ILANG = 6 AndAlso StrComp(t1, "-") = 0 AndAlso StrComp(t2, "regexp") = 0 Then 
				k = k + 1
				CC(k) = t1 & t2
				m = m + 2
				
			ElseIf Form1.ILANG = 6 AndAlso StrComp(t1, "-") = 0 AndAlso StrComp(t2, "nocase") = 0 Then 
				k = k + 1
				CC(k) = t1 & t2
				m = m + 2
				
			ElseIf Form1.ILANG = 6 AndAlso StrComp(t1, "-") = 0 AndAlso StrComp(t2, "matchvar") = 0 Then 
				k = k + 1
				CC(k) = t1 & t2
				m = m + 2
				
			ElseIf Form1.ILANG = 6 AndAlso StrComp(t1, "-") = 0 AndAlso StrComp(t2, "indexvar") = 0 Then 
				k = k + 1
				CC(k) = t1 & t2
				m = m + 2
				
			ElseIf Form1.ILANG = 7 AndAlso StrComp(t1, "+") = 0 AndAlso StrComp(t2, "+") = 0 Then 
				k = k + 1
				CC(k) = t1 & t2
				m = m + 2
		
			ElseIf Form1.ILANG = 7 AndAlso StrComp(t1, "-") = 0 AndAlso StrComp(t2, "-") = 0 Then 
				k = k + 1
				CC(k) = t1 & t2
				m = m + 2
		
			ElseIf Form1.ILANG = 7 AndAlso StrComp(t1, "&") = 0 AndAlso StrComp(t2, "&") = 0 Then 
				k = k + 1
				CC(k) = t1 & t2
				m = m + 2
		
			ElseIf Form1.ILANG = 7 AndAlso StrComp(t1, "+") = 0 AndAlso StrComp(t2, "=") = 0 Then 
				k = k + 1
				CC(k) = t1 & t2
				m = m + 2
		
			ElseIf Form1.ILANG = 7 AndAlso StrComp(t1, "!") = 0 AndAlso StrComp(t2, "=") = 0 Then 
				k = k + 1
				CC(k) = t1 & t2
				m = m + 2
		
			ElseIf Form1.ILANG = 7 AndAlso StrComp(t1, "-") = 0 AndAlso StrComp(t2, "=") = 0 Then 
				k = k + 1
				CC(k) = t1 & t2
				m = m + 2
		
			ElseIf Form1.ILANG = 7 AndAlso StrComp(t1, "*") = 0 AndAlso StrComp(t2, "=") = 0 Then 
				k = k + 1
				CC(k) = t1 & t2
				m = m + 2
		
			ElseIf Form1.ILANG = 7 AndAlso StrComp(t1, "/") = 0 AndAlso StrComp(t2, "=") = 0 Then 
				k = k + 1
				CC(k) = t1 & t2
				m = m + 2
		
			ElseIf Form1.ILANG = 7 AndAlso StrComp(t1, "%") = 0 AndAlso StrComp(t2, "=") = 0 Then 
				k = k + 1
				CC(k) = t1 & t2
				m = m + 2
		
			ElseIf Form1.ILANG = 7 AndAlso StrComp(t1, ">") = 0 AndAlso StrComp(t2, ">") = 0 Then 
				k = k + 1
				CC(k) = t1 & t2
				m = m + 2
		
			ElseIf Form1.ILANG = 7 AndAlso StrComp(t1, "<") = 0 AndAlso StrComp(t2, "<") = 0 Then 
				k = k + 1
				CC(k) = t1 & t2
				m = m + 2
		
			ElseIf Form1.ILANG = 7 AndAlso StrComp(t1, "!") = 0 AndAlso StrComp(t2, "=") = 0 Then 
				k = k + 1
				CC(k) = t1 & t2
				m = m + 2
		
			ElseIf Form1.ILANG = 7 AndAlso StrComp(t1, "-") = 0 AndAlso StrComp(t2, ">") = 0 Then 
				k = k + 1
				CC(k) = t1 & t2
				m = m + 2
		
			ElseIf Form1.ILANG = 7 AndAlso StrComp(t1, "/") = 0 AndAlso StrComp(t2, "/") = 0 Then 
				k = k + 1
				CC(k) = t1 & t2
				m = m + 2
			ElseIf StrComp(Right(t2, 1), "#") = 0 Then 
				If Len(t2) >= 2 Then
					If StrComp(Right(t1, 1), ".") = 0 Then
						If Match.IntegerQ(Left(t2, Len(t2) - 1)) Then
							k = k + 1
							CC(k) = t1 & t2
							m = m + 2
						End If
					Else
						k = k + 1
						CC(k) = tmp(m)
						m = m + 1
					End If
				Else
					k = k + 1
					CC(k) = tmp(m)
					m = m + 1
				End If
			Else
				k = k + 1
				CC(k) = tmp(m)
				m = m + 1
			End If
		Loop 
		n = k
		For m = 1 To n
			tmp(m) = CC(m)
		Next m
	End Sub
	
	''' <summary>
	''' Splits InTxt at each sep into seg(1..nseg) by peeling off the head with Util.TakeHead and
	''' recursing on the rest. A text without sep, or whose first sep is its last character, is one
	''' segment, so a final separator is not split off. Each recursion level collects its tail in a
	''' local array of 51 slots.
	''' </summary>
	Sub BreakLine(ByVal InTxt As String, ByVal sep As String, ByRef nseg As Integer, ByRef seg() As String)
		Dim lft As String
		Dim im As Integer
		Dim m As Integer
		
		Dim tmp(50) As String
		
		Util.RemoveTrailingBlank(InTxt)
		im = InStr(InTxt, sep)
		If im = 0 OrElse im = Len(InTxt) Then
			nseg = 1
			seg(1) = InTxt
			Exit Sub
		End If
		Util.TakeHead(InTxt, sep, lft)
		BreakLine(InTxt, sep, m, tmp)
		nseg = m + 1
		seg(1) = lft
		For im = 1 To m
			seg(im + 1) = tmp(im)
		Next im
	End Sub
	
	''' <summary>
	''' True for an item of two or more characters ending in d or e (any case) whose rest passes
	''' Match.IntegerQ, such as 5e or 12D; a bare e fails the length test.
	''' </summary>
	Function TrailingForm1(ByVal x As String) As Boolean
		x = x.ToLower
		Dim ta As String
		Dim tb As String
		
		If Len(x) <= 1 Then
			TrailingForm1 = False
		Else
			ta = Left(x, Len(x) - 1)
			tb = Right(x, 1)
			TrailingForm1 = (StrComp(tb, "d") = 0 OrElse StrComp(tb, "e") = 0) AndAlso Match.IntegerQ(ta)
		End If
	End Function
	
	''' <summary>
	''' Splits at the first d, or at the first e when there is no d, and is True only when both
	''' parts are nonempty and pass Match.IntegerQ, as for 5e3 or 1d10; e3 and 5e fail because one
	''' side is empty.
	''' </summary>
	Function TrailingForm2(ByVal x As String) As Boolean
		x = x.ToLower
		' + does NOt work, since the order of elements in the array is mixed up.
		Dim a As Integer
		a = InStr(x, "d")
		If a = 0 Then
			a = InStr(x, "e")
		End If
		If a = 0 Then
			TrailingForm2 = False
		Else
			Dim ta As String
			ta = Left(x, a - 1)
			Dim tb As String
			tb = Right(x, Len(x) - a)
			If Len(ta) = 0 Then
				TrailingForm2 = False
			ElseIf Len(tb) = 0 Then 
				TrailingForm2 = False
			Else
				TrailingForm2 = (Match.IntegerQ(ta) AndAlso Match.IntegerQ(tb))
			End If
		End If
	End Function
	
	''' <summary>
	''' True for d or e (any case) followed by an integer, such as e3, the form an exponent takes
	''' when written straight after a bare dot.
	''' </summary>
	Function TrailingForm3(ByVal x As String) As Boolean
		x = x.ToLower
		Dim ta As String
		Dim tb As String
		
		If Len(x) <= 1 Then
			TrailingForm3 = False
		Else
			ta = Left(x, 1)
			tb = Right(x, Len(x) - 1)
			TrailingForm3 = (StrComp(ta, "d") = 0 OrElse StrComp(ta, "e") = 0) AndAlso Match.IntegerQ(tb)
		End If
	End Function
End Module
