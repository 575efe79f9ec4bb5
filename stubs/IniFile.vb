' Stand-in for GetPrivateProfileString and WritePrivateProfileString of KERNEL32.DLL, which
' can't be called here: the same names, parameters and results, reading and writing the
' Shift-JIS ini file in Visual Basic.
Imports System.IO
Imports System.Text

Public Module IniFile

    ''' <summary>
    ''' Copies the key's value, or lpDefault when the file, section or key is missing, into
    ''' lpReturnedString followed by Chr(0), cut to nSize - 1 characters, and returns the number of
    ''' characters copied.
    ''' </summary>
    Public Function GetPrivateProfileString(ByVal lpAppName As String, ByVal lpKeyName As String, ByVal lpDefault As String,
                                            ByRef lpReturnedString As String, ByVal nSize As Integer, ByVal lpFileName As String) As Integer
        Dim lines As List(Of String) = ReadLines(lpFileName)
        Dim value As String = If(lpDefault, "")
        Dim index As Integer = FindKey(lines, lpAppName, lpKeyName, 0)
        If index >= 0 Then value = lines(index).Substring(lines(index).IndexOf("="c) + 1).Trim()
        If value.Length > nSize - 1 Then value = value.Substring(0, nSize - 1)
        lpReturnedString = value & Chr(0)
        Return value.Length
    End Function

    ''' <summary>
    ''' Sets the key's value, making the file, section or key where missing and leaving the other
    ''' lines alone. Returns 0 when the file can't be written.
    ''' </summary>
    Public Function WritePrivateProfileString(ByVal lpAppName As String, ByVal lpKeyName As String, ByVal lpString As String,
                                              ByVal lpFileName As String) As Integer
        Dim lines As List(Of String) = ReadLines(lpFileName)
        Dim sectionEnd As Integer = -1
        Dim index As Integer = FindKey(lines, lpAppName, lpKeyName, sectionEnd)
        If index >= 0 Then
            lines(index) = lpKeyName & "=" & lpString
        ElseIf sectionEnd >= 0 Then
            lines.Insert(sectionEnd, lpKeyName & "=" & lpString)
        Else
            lines.Add("[" & lpAppName & "]")
            lines.Add(lpKeyName & "=" & lpString)
        End If
        Try
            File.WriteAllLines(lpFileName, lines, Encoding.GetEncoding("shift_jis"))
        Catch ex As Exception
            Return 0
        End Try
        Return 1
    End Function

    Private Function ReadLines(ByVal fileName As String) As List(Of String)
        If Not File.Exists(fileName) Then Return New List(Of String)
        Return File.ReadAllLines(fileName, Encoding.GetEncoding("shift_jis")).ToList()
    End Function

    ''' <summary>
    ''' The line of the key in the section, or -1; sectionEnd is set to the line after the
    ''' section's last key, or stays as it was when there is no such section.
    ''' </summary>
    Private Function FindKey(ByVal lines As List(Of String), ByVal section As String, ByVal key As String, ByRef sectionEnd As Integer) As Integer
        Dim inSection As Boolean = False
        For i As Integer = 0 To lines.Count - 1
            Dim line As String = lines(i).Trim()
            If line.StartsWith("[") AndAlso line.EndsWith("]") Then
                inSection = String.Equals(line.Substring(1, line.Length - 2).Trim(), section, StringComparison.OrdinalIgnoreCase)
                If inSection Then sectionEnd = i + 1
            ElseIf inSection AndAlso line.Contains("=") Then
                If String.Equals(line.Substring(0, line.IndexOf("="c)).Trim(), key, StringComparison.OrdinalIgnoreCase) Then Return i
                sectionEnd = i + 1
            End If
        Next
        Return -1
    End Function

End Module
