' All tests sit in one class, so that they run one at a time: they share Console and Module2's state.
Public Class CaseConvertTests

    ''' <summary>
    ''' Sentences start at indices 0, 13, 27 and 32, which the mode 3 test relies on.
    ''' </summary>
    Private Const Sample As String = "hello World. this IS fine? Yes! ok"

    ' Runs Main on a temporary file holding text; returns its exit code and what it wrote.
    Private Function Run(ByVal text As String, ByRef output As String, ParamArray mode() As String) As Integer
        Dim path As String = System.IO.Path.GetTempFileName()
        File.WriteAllText(path, text)
        Dim out As New StringWriter()
        Dim saved As TextWriter = Console.Out
        Console.SetOut(out)
        Try
            ' Main receives the temporary path followed by any mode, so passing no mode gives one
            ' argument and exercises the default of "1".
            Run = Main({path}.Concat(mode).ToArray())
        Finally
            ' Restoring in Finally keeps a throwing Main from leaving later tests writing into
            ' this StringWriter.
            Console.SetOut(saved)
            File.Delete(path)
        End Try
        output = out.ToString()
    End Function

    <Fact>
    Public Sub Mode1AndNoModeGiveSentenceCase()
        Dim output As String = Nothing
        Assert.Equal(0, Run(Sample, output))
        Assert.Equal("Hello world. This is fine? Yes! Ok", output)
        Assert.Equal(0, Run(Sample, output, "1"))
        Assert.Equal("Hello world. This is fine? Yes! Ok", output)
        Assert.Equal(0, Run("", output, "1"))
        Assert.Equal("", output)
    End Sub

    <Fact>
    Public Sub Mode2LowersSentenceStartsOnly()
        Dim output As String = Nothing
        Assert.Equal(0, Run(Sample, output, "2"))
        Assert.Equal("hello World. this IS fine? yes! ok", output)
        Assert.Equal(0, Run("", output, "2"))
        Assert.Equal("", output)
    End Sub

    <Fact>
    Public Sub Mode3ChangesOnlyTheCaseOfSentenceStarts()
        Dim output As String = Nothing
        ' These are the indices of the first letters of Sample's four sentences.
        Dim starts() As Integer = {0, 13, 27, 32}
        Assert.Equal(0, Run(Sample, output, "3"))
        Assert.Equal(Sample.Length, output.Length)
        For i = 0 To Sample.Length - 1
            If starts.Contains(i) Then
                ' At a sentence start either case may appear, so only the lowered characters are
                ' compared; every other character must match exactly.
                Assert.Equal(Char.ToLower(Sample(i)), Char.ToLower(output(i)))
            Else
                Assert.Equal(Sample(i), output(i))
            End If
        Next
        Assert.Equal(0, Run("", output, "3"))
        Assert.Equal("", output)
    End Sub

    <Fact>
    Public Sub UsageErrorsAndUnreadableFileReturn1()
        Dim output As String = Nothing
        ' With no arguments UBound is -1, so Main reports usage and returns 1 before touching any
        ' file.
        Assert.Equal(1, Main({}))
        Assert.Equal(1, Run(Sample, output, "4"))
        Assert.Equal("", output)
        ' The directory does not exist, so Main fails while reading and returns 1 from its Catch.
        Assert.Equal(1, Main({Path.Combine(Path.GetTempPath(), "no such dir", "x.txt")}))
    End Sub

    <Fact>
    Public Sub SentenceEndsAndStarts()
        Assert.Equal("One? Two! Three. Four", SentenceCase("one? two! three. four"))
        Assert.Equal("One." & vbCrLf & "Two", SentenceCase("one." & vbCrLf & "two"))
        Assert.Equal("See (a) next", SentenceCase("see (a) next"))
        ' "e." followed by lowercase "this" is still counted as a sentence end, so only the first
        ' letter changes.
        Assert.Equal("See e.g. this", SentenceCase("see e.g. this"))
        Assert.Equal("12 ""Apples"". 3 (Pears)", SentenceCase("12 ""apples"". 3 (pears)"))
    End Sub

End Class
