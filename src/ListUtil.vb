' Helpers for 1-based string lists, each held as a count plus an array, that slice, join, count
' and locate entries, split off a head at a top-level separator, and print. Callers size the
' output arrays, and no routine resizes them.
Option Strict Off
Option Explicit On 
Module ListUtil
    
    Sub EXTRT(ByVal NA As Integer, ByVal A() As String, ByVal IStart As Integer, ByVal IEnd As Integer, ByRef NB As Integer, ByRef B() As String)

		' If IEnd is less than IStart, NB is zero or negative and nothing is copied.
		NB = IEnd - IStart + 1
		Dim I As Integer
		For I = IStart To IEnd
			B(I - IStart + 1) = A(I)
		Next I
	End Sub
    
    Sub JoinList(ByVal na As Integer, ByVal A() As String, ByVal nb As Integer, ByVal B() As String, ByRef nc As Integer, ByRef C() As String)

		Dim I As Integer
		If na > 0 Then
			For I = 1 To na
				C(I) = A(I)
			Next I
		End If
		
		If nb > 0 Then
			For I = 1 To nb
				' B's entries follow A's, so C needs room for na + nb entries.
				C(na + I) = B(I)
			Next I
		End If
		
		nc = na + nb
	End Sub
    
    Function NthOccurance(ByVal NA As Integer, ByVal A() As String, ByVal x As String, ByVal n As Integer) As Integer

		Dim CTR As Integer
		Dim i As Integer
		CTR = 0
		' This stays 0 when x occurs fewer than n times, or when n is 0 or less.
		NthOccurance = 0
		For i = 1 To NA
			If SAME(x, A(i)) Then
				CTR = CTR + 1
				If CTR = n Then
					NthOccurance = i
					Exit For
				End If
			End If
		Next i
	End Function
    
    Function NumberOccurance(ByVal NA As Integer, ByVal A() As String, ByVal x As String) As Integer

		Dim CTR As Integer
		Dim I As Integer
		CTR = 0
		For I = 1 To NA
			If SAME(x, A(I)) Then CTR = CTR + 1
		Next I
		
		NumberOccurance = CTR
	End Function
    
    Function NumberOccurance_Txt(ByVal x As String, ByVal c As String) As Integer
		Dim CTR As Integer
		Dim I As Integer
        
		CTR = 0
		For I = 1 To Len(x)
			' A multi-character c never matches a single character.
			If Mid(x, I, 1) = c Then CTR = CTR + 1
		Next I
        
		NumberOccurance_Txt = CTR
	End Function
    
    Sub TakeListHead(ByRef n As Integer, ByRef x() As String, ByVal C As String, ByRef nhead As Integer, ByRef head() As String)

		Dim p(System.Math.Max(n, 500)) As Integer
		Dim i As Integer
		Dim j As Integer
				
		Call LineDepth(n, x, p)
		
		j = 0
		For i = 1 To n
			' Only a separator whose depth is 0 splits the list; p holds depths for entries 1 to
			' n.
			If x(i) = C And p(i) = 0 Then
				j = i
				Exit For
			End If
		Next i
		
		' Example: with n = 5 and the separator at 3, head gets entries 1 and 2, and entries 4 and
		' 5 move to 1 and 2, so n becomes 2.
		If j = 0 Then
			nhead = n
			For i = 1 To n
				head(i) = x(i)
			Next i
			n = 0
		Else
			nhead = j - 1
			For i = 1 To j - 1
				head(i) = x(i)
			Next i
			
			For i = j + 1 To n
				x(i - j) = x(i)
			Next i
			n = n - j
		End If
    End Sub
    
    Sub ListWrite(ByVal n As Integer, ByVal x() As String, ByVal head As String)
		Dim i As Integer
		Dim LineText As String
		LineText = head
				
		For i = 1 To n
			' Each entry is followed by a space, so the line ends with a trailing space.
			LineText = LineText & x(i) & " "
		Next i
        
		Console.WriteLine(LineText)
	End Sub
End Module
