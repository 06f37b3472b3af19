' Stands in for kernel32's GetPrivateProfileString / WritePrivateProfileString (Windows INI files).
' Sections and keys are found without regard to case; backslashes in the path are path separators.

Public Module PrivateProfile

    Public Function GetPrivateProfileString(ByVal section As String, ByVal key As String, ByVal def As String, ByVal retVal As System.Text.StringBuilder, ByVal size As Integer, ByVal filePath As String) As Integer
        Dim s As String = If(def, "").TrimEnd(" "c)
        Dim f As String = IniPath(filePath)
        ' Unlike Windows, which copies the names of all sections when section is Nothing, or all
        ' keys of the section when key is Nothing, this stub hands back the default for both.
        If File.Exists(f) And section IsNot Nothing And key IsNot Nothing Then
            Dim l As List(Of String) = File.ReadAllLines(f, System.Text.Encoding.Default).ToList
            Dim i As Integer = FindKey(l, section, key)
            If i >= 0 Then
                s = l(i).Substring(l(i).IndexOf("="c) + 1).Trim
                If s.Length >= 2 AndAlso (s(0) = """"c Or s(0) = "'"c) AndAlso s(s.Length - 1) = s(0) Then s = s.Substring(1, s.Length - 2)
            End If
        End If
        ' Like Windows: at most size - 1 characters are copied.
        If size <= 0 Then s = "" Else If s.Length > size - 1 Then s = s.Substring(0, size - 1)
        retVal.Length = 0
        retVal.Append(s)
        Return s.Length
    End Function

    ' A value of Nothing deletes the key, a key of Nothing deletes the whole section.
    Public Function WritePrivateProfileString(ByVal section As String, ByVal key As String, ByVal val As String, ByVal filePath As String) As Long
        If section Is Nothing Then Return 0
        Try
            Dim f As String = IniPath(filePath)
            Dim l As New List(Of String)
            If File.Exists(f) Then l = File.ReadAllLines(f, System.Text.Encoding.Default).ToList
            Dim sec As Integer = FindSection(l, section)
            If key Is Nothing Then
                If sec >= 0 Then l.RemoveRange(sec, SectionEnd(l, sec) - sec)
            Else
                Dim i As Integer = FindKey(l, section, key)
                If val Is Nothing Then
                    If i >= 0 Then l.RemoveAt(i)
                ElseIf i >= 0 Then
                    l(i) = key & "=" & val
                ElseIf sec >= 0 Then
                    Dim e As Integer = SectionEnd(l, sec)
                    Do While e > sec + 1 AndAlso l(e - 1).Trim = ""
                        e -= 1
                    Loop
                    l.Insert(e, key & "=" & val)
                Else
                    l.Add("[" & section & "]")
                    l.Add(key & "=" & val)
                End If
            End If
            If Path.GetDirectoryName(f) <> "" Then Directory.CreateDirectory(Path.GetDirectoryName(f))
            File.WriteAllLines(f, l, New System.Text.UTF8Encoding(False))
            Return 1
        Catch ex As Exception
            Return 0
        End Try
    End Function

    ''' <summary>
    ''' A path without folders is taken relative to the current directory here, while Windows looks
    ''' for such a file in the Windows folder.
    ''' </summary>
    Private Function IniPath(ByVal p As String) As String
        If Path.DirectorySeparatorChar = "/"c Then Return p.Replace("\", "/")
        Return p
    End Function

    Private Function SectionName(ByVal line As String) As String
        line = line.Trim
        If line.StartsWith("[") And line.Contains("]") Then Return line.Substring(1, line.IndexOf("]"c) - 1).Trim
        Return Nothing
    End Function

    Private Function FindSection(ByVal l As List(Of String), ByVal section As String) As Integer
        For i As Integer = 0 To l.Count - 1
            If String.Equals(SectionName(l(i)), section.Trim, StringComparison.OrdinalIgnoreCase) Then Return i
        Next
        Return -1
    End Function

    ' Index of the line after the last line of the section starting at sec.
    Private Function SectionEnd(ByVal l As List(Of String), ByVal sec As Integer) As Integer
        Dim i As Integer = sec + 1
        Do While i < l.Count AndAlso SectionName(l(i)) Is Nothing
            i += 1
        Loop
        Return i
    End Function

    Private Function FindKey(ByVal l As List(Of String), ByVal section As String, ByVal key As String) As Integer
        Dim sec As Integer = FindSection(l, section)
        If sec < 0 Then Return -1
        For i As Integer = sec + 1 To SectionEnd(l, sec) - 1
            Dim p As Integer = l(i).IndexOf("="c)
            If p > 0 AndAlso String.Equals(l(i).Substring(0, p).Trim, key.Trim, StringComparison.OrdinalIgnoreCase) Then Return i
        Next
        Return -1
    End Function

End Module
