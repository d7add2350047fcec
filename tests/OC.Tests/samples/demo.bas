Module Demo
    Function Total(ByVal n As Integer) As Integer
        Dim i As Integer
        Dim s As Integer
        s = 0
        For i = 1 To n
            s = s + i
        Next
        For i = 1 To n Step 2
            s = s - 1
        Next
        If s > 10 Then
            s = 10
        ElseIf s > 5 Then
            s = 5
        Else
            s = 0
        End If
        Return s
    End Function
    Sub Show(ByVal items() As Integer)
        Dim k As Integer
        For Each k In items
            Console.WriteLine(k)
        Next
        Do While k > 0
            k = k - 1
        Loop
        Select Case k
            Case 0
                Console.WriteLine("zero")
            Case Else
                Console.WriteLine("other")
        End Select
        Call Report(Total(k))
    End Sub
    Sub LibraryRate()
        Dim rate As Decimal
        rate = 1.5D
    End Sub
End Module
