Imports System.IO
Imports System.Text

''' <summary>
''' String helpers shared by the tools and their dialogs.
''' </summary>
Public Module StringEx

    Private mRandom As New Random()

    ''' <summary>
    ''' Upper-case letters and digits, used to give result files unique names.
    ''' </summary>
    Public Function RandomString(ByVal length As Integer) As String
        Const chars As String = "ABCDEFGHIJKLMNOPQRSTUVWXYZ0123456789"
        Dim sb As New StringBuilder(length)
        ' Tools run on their own threads and share the one generator.
        SyncLock mRandom
            For i As Integer = 1 To length
                sb.Append(chars(mRandom.Next(chars.Length)))
            Next
        End SyncLock
        Return sb.ToString
    End Function

    ''' <summary>
    ''' Drops every control character. With keepCrLf set, carriage returns and line feeds stay.
    ''' </summary>
    Public Function StripControlChars(ByVal source As String, Optional ByVal keepCrLf As Boolean = True) As String
        Dim sb As New StringBuilder(source.Length)
        For Each c As Char In source
            If Not Char.IsControl(c) OrElse (keepCrLf AndAlso (c = ControlChars.Cr OrElse c = ControlChars.Lf)) Then
                sb.Append(c)
            End If
        Next
        Return sb.ToString
    End Function

    ''' <summary>
    ''' Splits a line on the delimiter, except inside a field enclosed in the qualifier. The
    ''' qualifiers themselves are left out: "a","b,c",d gives a | b,c | d.
    ''' </summary>
    Public Function SplitQuoted(ByVal line As String, ByVal delimiter As String, ByVal qualifier As String) As String()
        Dim fields As New List(Of String)
        Dim field As New StringBuilder
        Dim inQualifier As Boolean = False
        For Each c As Char In line
            If c = qualifier(0) Then
                inQualifier = Not inQualifier
            ElseIf c = delimiter(0) AndAlso Not inQualifier Then
                fields.Add(field.ToString)
                field.Length = 0
            Else
                field.Append(c)
            End If
        Next
        fields.Add(field.ToString)
        Return fields.ToArray
    End Function

    ''' <summary>
    ''' The digits of the string only: "(555) 123-4567" gives "5551234567".
    ''' </summary>
    Public Function ReturnNumeric(ByVal source As String) As String
        Dim sb As New StringBuilder
        For Each c As Char In source
            If Char.IsDigit(c) Then sb.Append(c)
        Next
        Return sb.ToString
    End Function

    ''' <summary>
    ''' The letters and digits of the string only: "555-CALL now" gives "555CALLnow".
    ''' </summary>
    Public Function ReturnNumbersAndLetters(ByVal source As String) As String
        Dim sb As New StringBuilder
        For Each c As Char In source
            If Char.IsLetterOrDigit(c) Then sb.Append(c)
        Next
        Return sb.ToString
    End Function

    ''' <summary>
    ''' The first ten lines of a file, for the sample boxes of the tool dialogs.
    ''' </summary>
    Public Function Get_FileSample(ByVal fileName As String) As String
        Dim sb As New StringBuilder
        Using sr As StreamReader = File.OpenText(fileName)
            Dim l As Integer = 0
            While sr.Peek <> -1 AndAlso l < 10
                l += 1
                sb.AppendLine(sr.ReadLine)
            End While
        End Using
        Return sb.ToString
    End Function

    ''' <summary>
    ''' The folder path with one trailing backslash, so file names can be joined to it.
    ''' </summary>
    Public Function AddBackSlash(ByVal folder As String) As String
        If folder.EndsWith("\") Then Return folder
        Return folder & "\"
    End Function

End Module
