''' <summary>Reading and writing INI files: [Section] lines and key=value lines, names without case.</summary>
Module ModIni

    ''' <summary>Reads a value; True when the key is there. A missing key leaves value as it is, or "" if it was Nothing.</summary>
    Public Function IniRead(section As String, key As String, iniFile As String, ByRef value As String) As Boolean
        ' value is set to "" first, so callers never get Nothing back, even when the file does not
        ' exist.
        If value Is Nothing Then value = ""
        If Not IO.File.Exists(iniFile) Then Return False
        Dim insection As Boolean = False
        For Each line As String In IO.File.ReadAllLines(iniFile)
            Dim l As String = line.Trim
            ' Every bracketed line switches insection, so only keys under a matching header count.
            ' Names match without case: "[MAIN]" matches section "main". Lines before any header
            ' never match.
            If l.StartsWith("[") And l.EndsWith("]") Then
                insection = String.Equals(l.Substring(1, l.Length - 2).Trim, section, StringComparison.OrdinalIgnoreCase)
            ElseIf insection And l.Contains("=") And Not l.StartsWith(";") Then
                If String.Equals(l.Substring(0, l.IndexOf("=")).Trim, key, StringComparison.OrdinalIgnoreCase) Then
                    value = l.Substring(l.IndexOf("=") + 1).Trim
                    Return True
                End If
            End If
        Next
        Return False
    End Function

    Public Function IniRead(section As String, key As String, iniFile As String, ByRef value As Integer) As Boolean
        Dim s As String = ""
        ' This returns False when the key is missing or the text is not an integer. In the second
        ' case, TryParse sets value to 0.
        Return IniRead(section, key, iniFile, s) AndAlso Integer.TryParse(s, value)
    End Function

    Public Function IniRead(section As String, key As String, iniFile As String, ByRef value As Boolean) As Boolean
        Dim s As String = ""
        If Not IniRead(section, key, iniFile, s) Then Return False
        Dim i As Integer
        ' Integers are tried first: "0" gives False and any other integer gives True. Otherwise
        ' "true" or "false", in any case, are accepted. If both parses fail, TryParse leaves value
        ' False.
        If Integer.TryParse(s, i) Then
            value = (i <> 0)
            Return True
        End If
        Return Boolean.TryParse(s, value)
    End Function

    ''' <summary>Writes key=value into its section, adding the section or key where missing.</summary>
    Public Sub INI_Write(section As String, key As String, value As String, iniFile As String)
        Dim lines As New List(Of String)
        If IO.File.Exists(iniFile) Then lines.AddRange(IO.File.ReadAllLines(iniFile))
        Dim insection As Boolean = False, sectionend As Integer = -1
        ' sectionend points just after the last non-blank line of the matching section, so a new
        ' key goes there rather than after trailing blank lines. If the section appears twice, its
        ' later occurrence wins.
        For i As Integer = 0 To lines.Count - 1
            Dim l As String = lines(i).Trim
            If l.StartsWith("[") And l.EndsWith("]") Then
                insection = String.Equals(l.Substring(1, l.Length - 2).Trim, section, StringComparison.OrdinalIgnoreCase)
                If insection Then sectionend = i + 1
            ElseIf insection Then
                If l.Contains("=") AndAlso String.Equals(l.Substring(0, l.IndexOf("=")).Trim, key, StringComparison.OrdinalIgnoreCase) Then
                    ' The whole line is replaced with key and value as passed, which drops the old
                    ' spacing and casing. All other lines are written back unchanged.
                    lines(i) = key & "=" & value
                    IO.File.WriteAllLines(iniFile, lines)
                    Exit Sub
                End If
                If l.Length > 0 Then sectionend = i + 1
            End If
        Next
        ' If the section is missing, its header and then the key are appended at the end of the
        ' file.
        If sectionend < 0 Then
            lines.Add("[" & section & "]")
            sectionend = lines.Count
        End If
        lines.Insert(sectionend, key & "=" & value)
        IO.File.WriteAllLines(iniFile, lines)
    End Sub
End Module
