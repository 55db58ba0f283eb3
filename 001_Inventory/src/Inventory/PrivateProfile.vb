Imports System.IO
Imports System.Text
Namespace Inventory
''' <summary>
''' The two kernel32 INI functions the program declared, in managed code, so that INIRead and
''' INIWrite of Module1 and of the forms work where kernel32 does not exist (Mono). Same contract:
''' sections and keys match without regard to case, a missing key gives the default, and the
''' value is copied into the caller's buffer with the count of characters as the result.
''' </summary>
Module PrivateProfile

    ''' <summary>Reads [Section] Key= from the file into lpReturnedString (at most nSize - 1 characters).</summary>
    Public Function GetPrivateProfileString(ByVal lpApplicationName As String, ByVal lpKeyName As String, ByVal lpDefault As String, _
                                            ByRef lpReturnedString As String, ByVal nSize As Integer, ByVal lpFileName As String) As Integer
        Dim value As String = If(lpDefault, "").Trim()
        If File.Exists(lpFileName) Then
            Dim section As String = Nothing
            For Each line As String In File.ReadAllLines(lpFileName, Encoding.Default)
                Dim t As String = line.Trim()
                If t.StartsWith("[") AndAlso t.EndsWith("]") Then
                    section = t.Substring(1, t.Length - 2).Trim()
                ElseIf section IsNot Nothing AndAlso String.Equals(section, lpApplicationName, StringComparison.OrdinalIgnoreCase) AndAlso t.Contains("=") Then
                    Dim k As Integer = t.IndexOf("="c)
                    If String.Equals(t.Substring(0, k).Trim(), lpKeyName, StringComparison.OrdinalIgnoreCase) Then
                        value = t.Substring(k + 1).Trim()
                        If value.Length >= 2 AndAlso value.StartsWith("""") AndAlso value.EndsWith("""") Then value = value.Substring(1, value.Length - 2)
                        Exit For
                    End If
                End If
            Next
        End If
        If nSize <= 0 Then Return 0
        If value.Length > nSize - 1 Then value = value.Substring(0, nSize - 1)
        lpReturnedString = (value & ChrW(0)).PadRight(Math.Max(nSize, value.Length + 1))
        Return value.Length
    End Function

    ''' <summary>Sets [Section] Key=Value in the file, adding the section or key when missing; a Nothing
    ''' value removes the key and a Nothing key removes the section.</summary>
    Public Function WritePrivateProfileString(ByVal lpApplicationName As String, ByVal lpKeyName As String, ByVal lpString As String, ByVal lpFileName As String) As Integer
        Dim lines As New List(Of String)
        If File.Exists(lpFileName) Then lines.AddRange(File.ReadAllLines(lpFileName, Encoding.Default))
        Dim start As Integer = -1
        Dim finish As Integer = lines.Count
        For i As Integer = 0 To lines.Count - 1
            Dim t As String = lines(i).Trim()
            If t.StartsWith("[") AndAlso t.EndsWith("]") Then
                If start >= 0 Then
                    finish = i
                    Exit For
                End If
                If String.Equals(t.Substring(1, t.Length - 2).Trim(), lpApplicationName, StringComparison.OrdinalIgnoreCase) Then start = i
            End If
        Next
        If lpKeyName Is Nothing Then
            If start >= 0 Then lines.RemoveRange(start, finish - start)
        ElseIf start < 0 Then
            If lpString Is Nothing Then Return 1
            lines.Add("[" & lpApplicationName & "]")
            lines.Add(lpKeyName & "=" & lpString)
        Else
            Dim found As Integer = -1
            For i As Integer = start + 1 To finish - 1
                Dim t As String = lines(i)
                Dim k As Integer = t.IndexOf("="c)
                If k > 0 AndAlso String.Equals(t.Substring(0, k).Trim(), lpKeyName, StringComparison.OrdinalIgnoreCase) Then
                    found = i
                    Exit For
                End If
            Next
            If lpString Is Nothing Then
                If found >= 0 Then lines.RemoveAt(found)
            ElseIf found >= 0 Then
                lines(found) = lpKeyName & "=" & lpString
            Else
                Dim at As Integer = finish
                While at > start + 1 AndAlso lines(at - 1).Trim() = ""
                    at -= 1
                End While
                lines.Insert(at, lpKeyName & "=" & lpString)
            End If
        End If
        Try
            File.WriteAllLines(lpFileName, lines.ToArray(), Encoding.Default)
        Catch ex As IOException
            Return 0
        Catch ex As UnauthorizedAccessException
            Return 0
        End Try
        Return 1
    End Function
End Module
End Namespace
