Module Module3

    ''' <summary>
    ''' Start: CaseConvert FILE [1|2|3] writes FILE's text, converted by SentenceCase (1, the default),
    ''' SentenceCase2 (2) or SentenceCase3 (3), to standard output; returns 1 on a usage or read error.
    ''' </summary>
    Function Main(ByVal args() As String) As Integer
        Dim mode As String = "1", text As String
        If UBound(args) >= 1 Then mode = args(1)
        If UBound(args) < 0 Or InStr("123", mode) = 0 Or Len(mode) <> 1 Then
            Console.Error.WriteLine("usage: CaseConvert FILE [1|2|3]")
            Return 1
        End If

        fileName = args(0)
        Try
            text = ProcessFile()
        Catch ex As Exception
            Console.Error.WriteLine(ex.Message)
            Return 1
        End Try

        Randomize()
        Select Case mode
            Case "1" : Console.Write(SentenceCase(text))
            Case "2" : Console.Write(SentenceCase2(text))
            Case "3" : Console.Write(SentenceCase3(text))
        End Select
        Return 0
    End Function

End Module
