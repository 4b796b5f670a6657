' Reads a text file into shared state and offers three variants of a pass that changes the casing
' of sentence-start letters. ProcessFile loads the file named by Module2's fileName into contents
' and sStart, so fileName must be set first. Each SentenceCase function finds the first letter of
' the text, then the first letter after each sentence-ending mark that is followed by a space or
' carriage return, and changes only those characters. SentenceCase lowercases everything and then
' capitalizes them, SentenceCase2 lowercases them and keeps the rest, and SentenceCase3 chooses
' upper or lower case at random for each one.
Imports System.Math
Imports System.String


Module Module1

    ''' <summary>
    ''' Both shared fields hold the same text after a call, and the return is delayed by a
    ''' half-second pause.
    ''' </summary>
    Function ProcessFile() As String
        contents = My.Computer.FileSystem.ReadAllText(fileName)
        sStart = contents
        System.Threading.Thread.Sleep(500)
        Return contents
    End Function

    ''' <summary>
    ''' Worked example: "hello. WORLD" becomes "hello. world", h at 1 is capitalized, the period at
    ''' 6 is followed by a space, and the search from 8 finds w, giving "Hello. World".
    ''' </summary>
    Function SentenceCase(ByVal stringToConvert As String) As String

        Dim rep As String, startChar As Integer, start As Integer
        startChar = 1
        rep = stringToConvert
        rep = LCase(rep)

        ' If the text has no letter, startChar stays 1 and the first character is passed to UCase
        ' unchanged in kind.
        For I = 1 To rep.Length
            If LCase(Mid(rep, I, 1)) >= "a" And LCase(Mid(rep, I, 1)) <= "z" Then
                startChar = I
                Exit For
            End If
        Next

        ' The empty check sits after the search because an empty string simply skips that loop; it
        ' keeps the casing step off empty input.
        If rep = "" Then Return rep
        Mid(rep, startChar, 1) = UCase(Mid(rep, startChar, 1))

        For start = 1 To rep.Length - 1
            Dim endWell As Integer = 0
            If Mid(rep, start, 1) = "?" Or Mid(rep, start, 1) = "!" Then endWell = 1

            ' A ")" or "." counts only when the character two places earlier is not "(" or "."
            ' respectively, so "(a)" and the last dot of "e.g." do not end a sentence; only ? and
            ' ! count at positions 1 and 2.
            If start > 2 Then
                If Mid(rep, start, 1) = ")" And Mid(rep, start - 2, 1) <> "(" Then endWell = 1
                If Mid(rep, start, 1) = "." And Mid(rep, start - 2, 1) <> "." Then endWell = 1
            End If


            ' A mark in the last two positions is ignored, and it must be followed by a space or
            ' carriage return.
            If start < rep.Length - 1 And endWell = 1 Then


                If Mid(rep, start + 1, 1) = " " Or Mid(rep, start + 1, 1) = vbCr Then

                    ' If no letter follows, startChar stays start + 2 and that character is cased
                    ' as it is.
                    startChar = start + 2
                    For i = start + 2 To rep.Length
                        If LCase(Mid(rep, i, 1)) >= "a" And LCase(Mid(rep, i, 1)) <= "z" Then
                            startChar = i
                            Exit For
                        End If
                    Next
                    Mid(rep, startChar, 1) = UCase(Mid(rep, startChar, 1))

                End If
            End If
        Next

        Return rep

    End Function

    ''' <summary>
    ''' Same detection as SentenceCase, but the text is not lowercased first.
    ''' </summary>
    Function SentenceCase2(ByVal stringToConvert As String) As String
        Dim rep As String, startChar As Integer, start As Integer
        startChar = 1
        rep = stringToConvert

        For I = 1 To rep.Length

            If LCase(Mid(rep, I, 1)) >= "a" And LCase(Mid(rep, I, 1)) <= "z" Then
                startChar = I
                Exit For
            End If

        Next

        If rep = "" Then Return rep
        Mid(rep, startChar, 1) = LCase(Mid(rep, startChar, 1))

        For start = 1 To rep.Length - 1
            Dim endWell As Integer = 0
            If Mid(rep, start, 1) = "?" Or Mid(rep, start, 1) = "!" Then endWell = 1

            If start > 2 Then
                If Mid(rep, start, 1) = ")" And Mid(rep, start - 2, 1) <> "(" Then endWell = 1
                If Mid(rep, start, 1) = "." And Mid(rep, start - 2, 1) <> "." Then endWell = 1
            End If


            If start < rep.Length - 1 And endWell = 1 Then


                If Mid(rep, start + 1, 1) = " " Or Mid(rep, start + 1, 1) = vbCr Then

                    startChar = start + 2
                    For i = start + 2 To rep.Length
                        If LCase(Mid(rep, i, 1)) >= "a" And LCase(Mid(rep, i, 1)) <= "z" Then
                            startChar = i
                            Exit For
                        End If
                    Next

                    Mid(rep, startChar, 1) = LCase(Mid(rep, startChar, 1))


                End If


            End If
        Next

        Return rep
    End Function

    Function SentenceCase3(ByVal stringToConvert As String) As String

        Dim rep As String, startChar As Integer, start As Integer
        startChar = 1
        rep = stringToConvert
        For I = 1 To rep.Length
            If LCase(Mid(rep, I, 1)) >= "a" And LCase(Mid(rep, I, 1)) <= "z" Then
                startChar = I
                Exit For

            End If

        Next

        If rep = "" Then Return rep
        ' Each sentence start gets its own draw from Rnd, so the casing follows the Rnd sequence
        ' and can differ between calls.
        If Rnd() < 0.5 Then
            Mid(rep, startChar, 1) = LCase(Mid(rep, startChar, 1))
        Else
            Mid(rep, startChar, 1) = UCase(Mid(rep, startChar, 1))
        End If

        For start = 1 To rep.Length - 1
            Dim endWell As Integer = 0
            If Mid(rep, start, 1) = "?" Or Mid(rep, start, 1) = "!" Then endWell = 1

            If start > 2 Then
                If Mid(rep, start, 1) = ")" And Mid(rep, start - 2, 1) <> "(" Then endWell = 1
                If Mid(rep, start, 1) = "." And Mid(rep, start - 2, 1) <> "." Then endWell = 1
            End If


            If start < rep.Length - 1 And endWell = 1 Then


                If Mid(rep, start + 1, 1) = " " Or Mid(rep, start + 1, 1) = vbCr Then

                    startChar = start + 2
                    For i = start + 2 To rep.Length
                        If LCase(Mid(rep, i, 1)) >= "a" And LCase(Mid(rep, i, 1)) <= "z" Then
                            startChar = i
                            Exit For
                        End If
                    Next
                    If Rnd() < 0.5 Then
                        Mid(rep, startChar, 1) = LCase(Mid(rep, startChar, 1))
                    Else
                        Mid(rep, startChar, 1) = UCase(Mid(rep, startChar, 1))
                    End If

                End If
            End If
        Next

        Return rep
    End Function

End Module
