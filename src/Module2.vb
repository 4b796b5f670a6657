''' <summary>
''' Shared file path and loaded text used by ProcessFile.
''' </summary>
Module Module2
    Public fileName As String
    Public vowels() As String = {"a", "e", "i", "o", "u"}
    Public contents As String
    Public isStart As Boolean
    Public sStart As String
End Module
