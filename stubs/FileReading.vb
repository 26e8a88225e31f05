' Stand-in for Visual Basic's FileOpen, LineInput, EOF and FileClose. On Windows these read text in
' the ANSI code page, so the byte-order mark that OpenTextFileWriter puts ahead of a file arrives
' as the three characters "ï»¿", and the program relies on that. Mono's Microsoft.VisualBasic reads
' UTF-8 instead and drops them. These read in Windows code page 1252; the program only reads.
' Being in the global namespace, they are found before the ones of Microsoft.VisualBasic.
Imports System.Collections.Generic

Public Module FileReading
    Private ReadOnly readers As New Dictionary(Of Integer, IO.StreamReader)

    Public Sub FileOpen(ByVal FileNumber As Integer, ByVal FileName As String, ByVal Mode As OpenMode)
        readers(FileNumber) = New IO.StreamReader(FileName, Text.Encoding.GetEncoding(1252), False)
    End Sub

    Public Function LineInput(ByVal FileNumber As Integer) As String
        Return readers(FileNumber).ReadLine()
    End Function

    Public Function EOF(ByVal FileNumber As Integer) As Boolean
        Return readers(FileNumber).EndOfStream
    End Function

    ' With no number, every open file is closed.
    Public Sub FileClose(ByVal ParamArray FileNumbers() As Integer)
        Dim numbers As IEnumerable(Of Integer) = FileNumbers
        If FileNumbers.Length = 0 Then numbers = readers.Keys
        For Each number As Integer In New List(Of Integer)(numbers)
            readers(number).Close()
            readers.Remove(number)
        Next
    End Sub
End Module
