' Stand-in for KERNEL32.DLL's INI calls, which Form1 declares and which exist only on Windows.
' Reads and writes the named INI file for real: [section] lines and key=value lines, names
' compared without regard to case. Compiled only when not building on Windows.
Imports System.IO
Imports System.Text

Module Kernel32

    Private Function FindValue(ByVal lines As String(), ByVal section As String, ByVal key As String) As String
        Dim inSection As Boolean = False
        For Each line As String In lines
            Dim t As String = line.Trim()
            If t.StartsWith("[") AndAlso t.EndsWith("]") Then
                inSection = String.Equals(t.Substring(1, t.Length - 2).Trim(), section, StringComparison.OrdinalIgnoreCase)
            ElseIf inSection AndAlso t.Contains("=") Then
                Dim eq As Integer = t.IndexOf("=")
                If String.Equals(t.Substring(0, eq).Trim(), key, StringComparison.OrdinalIgnoreCase) Then
                    Return t.Substring(eq + 1).Trim()
                End If
            End If
        Next
        Return Nothing
    End Function

    Private Function ReadLines(ByVal lpFileName As String) As String()
        If File.Exists(lpFileName) Then Return File.ReadAllLines(lpFileName)
        Return New String() {}
    End Function

    Public Function GetPrivateProfileString(ByVal lpAppName As String, ByVal lpKeyName As String,
                                            ByVal lpDefault As String, ByVal lpReturnedString As StringBuilder,
                                            ByVal nSize As Integer, ByVal lpFileName As String) As Integer
        Dim value As String = FindValue(ReadLines(lpFileName), lpAppName, lpKeyName)
        If value Is Nothing Then value = lpDefault
        If value.Length > nSize - 1 Then value = value.Substring(0, Math.Max(nSize - 1, 0))
        lpReturnedString.Length = 0
        lpReturnedString.Append(value)
        Return value.Length
    End Function

    Public Function GetPrivateProfileInt(ByVal lpAppName As String, ByVal lpKeyName As String,
                                         ByVal nDefault As Integer, ByVal lpFileName As String) As Integer
        Dim value As String = FindValue(ReadLines(lpFileName), lpAppName, lpKeyName)
        If value Is Nothing Then Return nDefault
        Return CInt(Val(value))
    End Function

    Public Function WritePrivateProfileString(ByVal lpAppName As String, ByVal lpKeyName As String,
                                              ByVal lpString As String, ByVal lpFileName As String) As Integer
        Dim lines As New List(Of String)(ReadLines(lpFileName))
        Dim sectionAt As Integer = -1
        Dim insertAt As Integer = lines.Count
        For i As Integer = 0 To lines.Count - 1
            Dim t As String = lines(i).Trim()
            If t.StartsWith("[") AndAlso t.EndsWith("]") Then
                If sectionAt >= 0 Then Exit For
                If String.Equals(t.Substring(1, t.Length - 2).Trim(), lpAppName, StringComparison.OrdinalIgnoreCase) Then sectionAt = i
            ElseIf sectionAt >= 0 AndAlso t.Contains("=") Then
                If String.Equals(t.Substring(0, t.IndexOf("=")).Trim(), lpKeyName, StringComparison.OrdinalIgnoreCase) Then
                    lines(i) = lpKeyName & "=" & lpString
                    File.WriteAllLines(lpFileName, lines)
                    Return 1
                End If
            End If
            If sectionAt >= 0 AndAlso t <> "" Then insertAt = i + 1
        Next
        If sectionAt < 0 Then
            lines.Add("[" & lpAppName & "]")
            insertAt = lines.Count
        End If
        lines.Insert(insertAt, lpKeyName & "=" & lpString)
        File.WriteAllLines(lpFileName, lines)
        Return 1
    End Function
End Module
