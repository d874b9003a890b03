' Stand-in for KERNEL32.DLL's INI calls, which Form1 declares and which exist only on Windows.
' Reads and writes the named INI file for real: [section] lines and key=value lines, names
' compared without regard to case. Compiled only when not building on Windows.
Imports System.IO
Imports System.Text

Module Kernel32

    Private Function ReadLines(ByVal lpFileName As String) As List(Of String)
        If File.Exists(lpFileName) Then Return New List(Of String)(File.ReadAllLines(lpFileName))
        Return New List(Of String)
    End Function

    Private Function SameName(ByVal a As String, ByVal b As String) As Boolean
        Return String.Equals(a.Trim(), b, StringComparison.OrdinalIgnoreCase)
    End Function

    ' Returns the line of the key in the section, or -1. insertAt is where a new key of the section
    ' goes, after its last line that is not blank, or -1 when the section is missing.
    Private Function FindKey(ByVal lines As List(Of String), ByVal section As String, ByVal key As String,
                             ByRef insertAt As Integer) As Integer
        Dim inSection As Boolean = False
        insertAt = -1
        For i As Integer = 0 To lines.Count - 1
            Dim t As String = lines(i).Trim()
            If t.StartsWith("[") AndAlso t.EndsWith("]") Then
                If inSection Then Exit For
                inSection = SameName(t.Substring(1, t.Length - 2), section)
            ElseIf inSection AndAlso t.Contains("=") AndAlso SameName(t.Substring(0, t.IndexOf("=")), key) Then
                Return i
            End If
            If inSection AndAlso t <> "" Then insertAt = i + 1
        Next
        Return -1
    End Function

    Private Function ReadValue(ByVal lpAppName As String, ByVal lpKeyName As String, ByVal lpFileName As String) As String
        Dim lines As List(Of String) = ReadLines(lpFileName)
        Dim at As Integer = FindKey(lines, lpAppName, lpKeyName, Nothing)
        If at < 0 Then Return Nothing
        Return lines(at).Substring(lines(at).IndexOf("=") + 1).Trim()
    End Function

    Public Function GetPrivateProfileString(ByVal lpAppName As String, ByVal lpKeyName As String,
                                            ByVal lpDefault As String, ByVal lpReturnedString As StringBuilder,
                                            ByVal nSize As Integer, ByVal lpFileName As String) As Integer
        Dim value As String = ReadValue(lpAppName, lpKeyName, lpFileName)
        If value Is Nothing Then value = lpDefault
        If value.Length > nSize - 1 Then value = value.Substring(0, Math.Max(nSize - 1, 0))
        lpReturnedString.Length = 0
        lpReturnedString.Append(value)
        Return value.Length
    End Function

    Public Function GetPrivateProfileInt(ByVal lpAppName As String, ByVal lpKeyName As String,
                                         ByVal nDefault As Integer, ByVal lpFileName As String) As Integer
        Dim value As String = ReadValue(lpAppName, lpKeyName, lpFileName)
        If value Is Nothing Then Return nDefault
        Return CInt(Val(value))
    End Function

    Public Function WritePrivateProfileString(ByVal lpAppName As String, ByVal lpKeyName As String,
                                              ByVal lpString As String, ByVal lpFileName As String) As Integer
        Dim lines As List(Of String) = ReadLines(lpFileName)
        Dim insertAt As Integer
        Dim at As Integer = FindKey(lines, lpAppName, lpKeyName, insertAt)
        If at >= 0 Then
            lines(at) = lpKeyName & "=" & lpString
        ElseIf insertAt >= 0 Then
            lines.Insert(insertAt, lpKeyName & "=" & lpString)
        Else
            lines.Add("[" & lpAppName & "]")
            lines.Add(lpKeyName & "=" & lpString)
        End If
        File.WriteAllLines(lpFileName, lines)
        Return 1
    End Function
End Module
