Imports System.IO
Namespace Lob_ini
    ''' <summary>
    ''' 读写INI文件：[节] 下的 键=值 ，写入时保留其他的键和节
    ''' </summary>
    Public Class cIni
        ''' <summary>
        ''' Path of the INI file. Nothing is cached, so every read and every write opens the file
        ''' again and sees any changes made to it in between.
        ''' </summary>
        Private ReadOnly iniPath As String

        Public Sub New(ByVal path As String)
            iniPath = path
        End Sub

        ''' <summary>
        ''' Gives the text after the first "=" on the key's line, trimmed, so " pic = 154,189 "
        ''' yields "154,189". The default comes back only when the section or the key is absent. A
        ''' key with nothing after "=" gives an empty string.
        ''' </summary>
        Public Function ReadValue(ByVal section As String, ByVal key As String, ByVal defaultValue As String) As String
            Dim lines As List(Of String) = ReadLines()
            Dim i As Integer = FindKey(lines, section, key)
            If i < 0 Then Return defaultValue
            Return lines(i).Substring(lines(i).IndexOf("=") + 1).Trim()
        End Function

        Public Sub WriteValue(ByVal section As String, ByVal key As String, ByVal value As String)
            Dim lines As List(Of String) = ReadLines()
            Dim i As Integer = FindKey(lines, section, key)
            ' The whole line is replaced, so its spacing and the key's spelling become key & "=" &
            ' value.
            If i >= 0 Then
                lines(i) = key & "=" & value
            Else
                Dim start As Integer = FindSection(lines, section)
                ' A missing section is appended, with its key, at the end of the file.
                If start < 0 Then
                    lines.Add("[" & section & "]")
                    lines.Add(key & "=" & value)
                Else
                    '插在节的最后一个非空行之后
                    Dim last As Integer = start
                    ' Example: [setup] at 0, keys at 1 and 2, a blank line at 3 and [other] at 4
                    ' leave last at 2. The key then goes in at 3, which keeps the blank line
                    ' before the next section.
                    For j As Integer = start + 1 To lines.Count - 1
                        If lines(j).Trim().StartsWith("[") Then Exit For
                        If lines(j).Trim() <> "" Then last = j
                    Next
                    lines.Insert(last + 1, key & "=" & value)
                End If
            End If
            ' Rewrites the whole file from the list, creating it if it did not exist.
            File.WriteAllLines(iniPath, lines)
        End Sub

        Private Function ReadLines() As List(Of String)
            ' A missing file reads as no lines, so ReadValue returns defaults and WriteValue
            ' starts a new file.
            If Not File.Exists(iniPath) Then Return New List(Of String)
            Return New List(Of String)(File.ReadAllLines(iniPath))
        End Function

        Private Shared Function FindSection(ByVal lines As List(Of String), ByVal section As String) As Integer
            For i As Integer = 0 To lines.Count - 1
                ' Compares trimmed lines case-insensitively. Only the first matching header
                ' counts, so keys under a repeated section further down are never found.
                If String.Equals(lines(i).Trim(), "[" & section & "]", StringComparison.OrdinalIgnoreCase) Then Return i
            Next
            Return -1
        End Function

        Private Shared Function FindKey(ByVal lines As List(Of String), ByVal section As String, ByVal key As String) As Integer
            Dim start As Integer = FindSection(lines, section)
            If start < 0 Then Return -1
            For i As Integer = start + 1 To lines.Count - 1
                Dim t As String = lines(i).Trim()
                ' Stops at the next line starting with "[" and skips lines without "=". The first
                ' trimmed key that matches case-insensitively wins.
                If t.StartsWith("[") Then Exit For
                If t.Contains("=") AndAlso String.Equals(t.Substring(0, t.IndexOf("=")).Trim(), key, StringComparison.OrdinalIgnoreCase) Then Return i
            Next
            Return -1
        End Function
    End Class
End Namespace
