' Stand-in for the two Windows profile functions of kernel32 (GetPrivateProfileString and
' WritePrivateProfileString), written in VB so that they run under Mono. Same rules as Windows:
' section and key names are case-insensitive; a missing key gives the default; a value loses
' the blanks and one pair of quotes around it; at most size - 1 characters are copied; a write
' creates the file, section or key; a value Nothing deletes the key and a key Nothing deletes
' the section. Other lines are kept. Files are read and written as UTF-8.
Imports System.IO
Imports System.Text

Namespace KDSDK

    Public Module Kernel32

        ' Returns the number of characters copied into returned (without the ending null).
        ' A key Nothing lists the section's keys, a section Nothing lists the sections, each name
        ' ended by a null and the list by a second null.
        Public Function GetPrivateProfileString(ByVal section As String, ByVal key As String, ByVal defaultValue As String,
                                                ByRef returned As String, ByVal size As Integer, ByVal file As String) As Integer
            If size <= 0 Then Return 0

            Dim lines As List(Of String) = ReadLines(file)
            Dim text As String

            If section Is Nothing Or key Is Nothing Then
                Dim names As New List(Of String)
                Dim inSection As Boolean = False
                For Each line As String In lines
                    If IsSectionLine(line) Then
                        inSection = section IsNot Nothing AndAlso SameName(SectionName(line), section)
                        If section Is Nothing Then names.Add(SectionName(line))
                    ElseIf inSection And KeyName(line) IsNot Nothing Then
                        names.Add(KeyName(line))
                    End If
                Next
                text = ""
                For Each name As String In names
                    text = text & name & ChrW(0)
                Next
                If text.Length > size - 2 Then text = text.Substring(0, Math.Max(size - 2, 0))
                Fill(returned, text)
                Return text.Length
            End If

            Dim index As Integer = FindKey(lines, section, key)
            If index >= 0 Then
                text = KeyValue(lines(index))
            Else
                text = If(defaultValue, "").TrimEnd(" "c)
            End If
            If text.Length > size - 1 Then text = text.Substring(0, size - 1)
            Fill(returned, text)
            Return text.Length
        End Function

        ' Returns 1 on success, 0 on failure.
        Public Function WritePrivateProfileString(ByVal section As String, ByVal key As String, ByVal value As String, ByVal file As String) As Integer
            If section Is Nothing Or file Is Nothing Then Return 0

            Dim lines As List(Of String) = ReadLines(file)
            Dim start As Integer = FindSection(lines, section)

            If key Is Nothing Then
                ' Delete the whole section, up to the next section line.
                If start >= 0 Then
                    Dim last As Integer = SectionEnd(lines, start)
                    lines.RemoveRange(start, last - start + 1)
                End If
            ElseIf value Is Nothing Then
                Dim index As Integer = FindKey(lines, section, key)
                If index >= 0 Then lines.RemoveAt(index)
            Else
                Dim index As Integer = FindKey(lines, section, key)
                If index >= 0 Then
                    lines(index) = KeyName(lines(index)) & "=" & value
                ElseIf start >= 0 Then
                    ' After the last non-blank line of the section.
                    Dim last As Integer = SectionEnd(lines, start)
                    While last > start AndAlso lines(last).Trim() = ""
                        last = last - 1
                    End While
                    lines.Insert(last + 1, key & "=" & value)
                Else
                    lines.Add("[" & section & "]")
                    lines.Add(key & "=" & value)
                End If
            End If

            Try
                IO.File.WriteAllLines(LocalPath(file), lines, New UTF8Encoding(False))
            Catch ex As Exception
                Return 0
            End Try
            Return 1
        End Function

        ' Windows paths use "\"; on Mono under Unix it is turned into "/".
        Private Function LocalPath(ByVal file As String) As String
            If Path.DirectorySeparatorChar <> "\"c Then
                Return file.Replace("\"c, Path.DirectorySeparatorChar)
            End If
            Return file
        End Function

        Private Function ReadLines(ByVal file As String) As List(Of String)
            If file Is Nothing Then Return New List(Of String)
            Dim local As String = LocalPath(file)
            If Not IO.File.Exists(local) Then Return New List(Of String)
            Return New List(Of String)(IO.File.ReadAllLines(local, Encoding.UTF8))
        End Function

        ' Copies text into the caller's buffer as Windows does: the text, a null, then whatever
        ' the buffer held after it.
        Private Sub Fill(ByRef returned As String, ByVal text As String)
            Dim old As String = If(returned, "")
            If old.Length > text.Length + 1 Then
                returned = text & ChrW(0) & old.Substring(text.Length + 1)
            Else
                returned = text & ChrW(0)
            End If
        End Sub

        Private Function SameName(ByVal a As String, ByVal b As String) As Boolean
            Return String.Equals(a.Trim(), b.Trim(), StringComparison.OrdinalIgnoreCase)
        End Function

        Private Function IsSectionLine(ByVal line As String) As Boolean
            Return line.Trim().StartsWith("[")
        End Function

        Private Function SectionName(ByVal line As String) As String
            Dim s As String = line.Trim().Substring(1)
            Dim i As Integer = s.IndexOf("]"c)
            If i >= 0 Then s = s.Substring(0, i)
            Return s.Trim()
        End Function

        ' The key of a "key=value" line, or Nothing for a comment or a line without "=".
        Private Function KeyName(ByVal line As String) As String
            Dim s As String = line.Trim()
            If s.StartsWith(";") Then Return Nothing
            Dim i As Integer = s.IndexOf("="c)
            If i < 0 Then Return Nothing
            Return s.Substring(0, i).Trim()
        End Function

        ' The value after "=", without the blanks around it and without one pair of enclosing
        ' quotes (" or ').
        Private Function KeyValue(ByVal line As String) As String
            Dim s As String = line.Substring(line.IndexOf("="c) + 1).Trim()
            If s.Length >= 2 AndAlso (s(0) = """"c Or s(0) = "'"c) AndAlso s(s.Length - 1) = s(0) Then
                s = s.Substring(1, s.Length - 2)
            End If
            Return s
        End Function

        Private Function FindSection(ByVal lines As List(Of String), ByVal section As String) As Integer
            For i As Integer = 0 To lines.Count - 1
                If IsSectionLine(lines(i)) AndAlso SameName(SectionName(lines(i)), section) Then Return i
            Next
            Return -1
        End Function

        ' The last line of the section that starts at start.
        Private Function SectionEnd(ByVal lines As List(Of String), ByVal start As Integer) As Integer
            Dim i As Integer = start + 1
            While i < lines.Count AndAlso Not IsSectionLine(lines(i))
                i = i + 1
            End While
            Return i - 1
        End Function

        Private Function FindKey(ByVal lines As List(Of String), ByVal section As String, ByVal key As String) As Integer
            Dim start As Integer = FindSection(lines, section)
            If start < 0 Then Return -1
            For i As Integer = start + 1 To SectionEnd(lines, start)
                Dim name As String = KeyName(lines(i))
                If name IsNot Nothing AndAlso SameName(name, key) Then Return i
            Next
            Return -1
        End Function

    End Module

End Namespace
