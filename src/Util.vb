Module Util
    Public Sub RemoveLeadingBlank(ByRef x As String)
        Dim i As Long
        Dim p As Long = -1000
        Dim LenX As Long

        LenX = Len(x)
        For i = 1 To LenX
            If Mid(x, i, 1) <> " " Then
                p = i
                Exit For
            End If
        Next i

        ' p keeps the sentinel only when x is empty or all spaces, and then x becomes "". Only " "
        ' counts as blank, so tabs are kept.
        If p = -1000 Then
            x = ""
        Else
            ' For "  ab": LenX=4, p=3, and Right(x, 2) gives "ab".
            x = Right(x, LenX - p + 1)
        End If

    End Sub
    Public Sub RemoveTrailingBlank(ByRef x As String)
        Dim i As Long
        Dim p As Long = -1000
        Dim LenX As Long

        LenX = Len(x)
        For i = LenX To 1 Step -1
            If Mid(x, i, 1) <> " " Then
                p = i
                Exit For
            End If
        Next i

        If p = -1000 Then
            x = ""
        Else
            x = Left(x, p)
        End If

    End Sub
    Public Sub RepStrg(ByVal OldStrg As String, ByVal OldChars As String, ByVal NewChars As String, ByRef NewStrg As String)
        'STRING MANIPULATION : REPLACE 1ST OCCURANCE OF OLDCHARS WITH NEWCHARS
        '                                OLDCHARS ARE CHANGED TO NEWCHARS IN OLDSTRG
        Dim punkt As Long
        Dim a1, a2 As String
        Dim a3 As Long

        punkt = InStr(OldStrg, OldChars)
        If punkt = 0 Then NewStrg = OldStrg : Exit Sub
        If punkt = 1 Then
            a1 = ""
            a3 = Len(OldStrg) - Len(OldChars)
            a2 = Right(OldStrg, a3)
            NewStrg = a1 + NewChars + a2
        Else
            a1 = Left(OldStrg, punkt - 1)
            ' This is the length after the match. For "abcabc" and "b": punkt=2, a3=6-(1+1)=4,
            ' giving "a" + NewChars + "cabc".
            a3 = Len(OldStrg) - (punkt - 1 + Len(OldChars))
            a2 = Right(OldStrg, a3)
            NewStrg = a1 + NewChars + a2
        End If
    End Sub
    Public Sub RepStrgAll(ByVal OldStrg As String, ByVal OldChars As String, ByVal NewChars As String, ByRef NewStrg As String)
        'STRING MANIPULATION : REPLACE ALL OCCURANCES OF OLDCHARS WITH NEWCHARS
        '                                OLDCHARS ARE CHANGED TO NEWCHARS IN OLDSTRG
        '                                RECURSIV CALL OF PROCEDURE
        Dim punkt As Long
        Dim a1, a2, b1, b2 As String
        Dim a3 As Long

        ' Only the text after each match is searched again, so NewChars is never rescanned.
        ' OldChars must not be empty, because InStr then returns 1 and the same string is passed
        ' on again.
        punkt = InStr(OldStrg, OldChars)
        If punkt = 0 Then NewStrg = OldStrg : Exit Sub
        If punkt = 1 Then
            a3 = Len(OldStrg) - Len(OldChars)
            a2 = Right(OldStrg, a3)
            RepStrgAll(a2, OldChars, NewChars, b1)
            NewStrg = NewChars + b1
        Else
            a1 = Left(OldStrg, punkt - 1)
            a3 = Len(OldStrg) - (punkt - 1 + Len(OldChars))
            a2 = Right(OldStrg, a3)
            RepStrgAll(a2, OldChars, NewChars, b2)
            NewStrg = a1 + NewChars + b2
        End If
    End Sub
    Public Function SAME(ByVal x As String, ByVal y As String) As Boolean
        'STRING MANIPULATION :COMPARE IGNORING CASE
        If x.ToLower = y.ToLower Then
            SAME = True
        Else
            SAME = False
        End If
    End Function
    ''' <summary>
    ''' Returns Nothing when x is empty or all spaces.
    ''' </summary>
    Public Function FirstNoneSpace(ByVal x As String) As String
        'RETURN FIRST CHARACTER OF STRING x
        '    THAT DIFFERS FROM " "
        'RETURN VALUE: FIRSTNONESPACE
        Dim i As Integer

        For i = 1 To Len(x)
            If Mid(x, i, 1) <> " " Then
                FirstNoneSpace = Mid(x, i, 1)
                Exit For
            End If
        Next i
    End Function
    Public Sub TakeHead(ByRef x As String, ByVal sep As String, ByRef a As String)
        'RETURN FIRST OCCURANCE OF STRING SEP IN x
        '        IN STRING a (* = hedad)
        '        remove hedad from x
        Dim LenX As Long
        Dim i, anf, ende As Integer
        Dim x1 As String
        Dim LenSep As Integer

        LenX = Len(x)
        LenSep = Len(sep)

        'remove leading spaces
        For i = 1 To LenX
            If Mid(x, i, 1) <> " " Then
                anf = i
                Exit For
            End If
        Next i
        ' anf is 0 only when x is empty or all spaces, so the search then starts at 1.
        If anf = 0 Then anf = 1

        ende = 0
        For i = anf To LenX - LenSep + 1
            If Mid(x, i, LenSep) = sep Then
                ende = i
                Exit For
            End If
        Next i


        If ende > 0 Then
            ' Leading spaces are skipped only for the search, and a keeps them. For "ab, cd" with
            ' ", ": ende=3, a="ab", and x becomes "cd".
            a = Left(x, ende - 1)
            x1 = Right(x, LenX - ende - LenSep + 1)
            x = x1
        Else
            'if sep not found return x
            'and set x to zero
            a = x
            x = ""
        End If
    End Sub
    Public Function CountOccurance(ByVal x As String, ByVal c As String) As Integer
        'Return count of occurances of character c in string x
        Dim res As Integer = 0
        Dim i As Integer
        For i = 1 To Len(x)
            ' c is compared with one character, so a longer c never matches and the count stays 0.
            If Mid(x, i, 1) = c Then
                res = res + 1
            End If
        Next i

        Return res
    End Function
End Module
