' Stand-in for the Windows API calls that the program reaches and Mono lacks: kernel32's profile
' strings and Windows folder, version.dll's file version and kernel32's RtlMoveMemory. Names and
' argument order are the API's; the buffers that Windows fills are taken ByRef. INI files are read
' and written on disk, sections and keys matched without regard to case; the Windows folder is the
' WINDIR environment variable; the version comes from the file's own version resource.
Friend Module WinApi

    Private Function IniLines(ByVal fileName As String) As List(Of String)
        If IO.File.Exists(fileName) Then Return New List(Of String)(IO.File.ReadAllLines(fileName))
        Return New List(Of String)
    End Function

    ''' <summary>The index of the section's header line and of the key's line, -1 where absent.</summary>
    Private Sub FindKey(ByVal lines As List(Of String), ByVal section As String, ByVal key As String, ByRef sectionAt As Integer, ByRef keyAt As Integer)
        sectionAt = -1 : keyAt = -1
        For i As Integer = 0 To lines.Count - 1
            Dim line As String = lines(i).Trim()
            If line.StartsWith("[") Then
                If sectionAt >= 0 Then Exit For
                If String.Equals(line.Trim("["c, "]"c), section, StringComparison.OrdinalIgnoreCase) Then sectionAt = i
            ElseIf sectionAt >= 0 AndAlso line.Contains("=") AndAlso
                    String.Equals(line.Split("="c)(0).Trim(), key, StringComparison.OrdinalIgnoreCase) Then
                keyAt = i
                Exit For
            End If
        Next
    End Sub

    Public Function GetPrivateProfileString(ByVal lpApplicationName As String, ByVal lpKeyName As String, ByVal lpDefault As String, ByRef lpReturnedString As String, ByVal nSize As Integer, ByVal lpFileName As String) As Integer
        Dim lines As List(Of String) = IniLines(lpFileName)
        Dim sectionAt, keyAt As Integer
        FindKey(lines, lpApplicationName, lpKeyName, sectionAt, keyAt)
        Dim value As String = If(keyAt < 0, lpDefault, lines(keyAt).Substring(lines(keyAt).IndexOf("="c) + 1).Trim())
        If value.Length > nSize - 1 Then value = value.Substring(0, nSize - 1)
        lpReturnedString = value & lpReturnedString.Substring(value.Length)
        Return value.Length
    End Function

    Public Function WritePrivateProfileString(ByVal lpApplicationName As String, ByVal lpKeyName As String, ByVal lpValue As String, ByVal lpFileName As String) As Integer
        Dim lines As List(Of String) = IniLines(lpFileName)
        Dim sectionAt, keyAt As Integer
        FindKey(lines, lpApplicationName, lpKeyName, sectionAt, keyAt)
        If keyAt >= 0 Then
            lines(keyAt) = lpKeyName & "=" & lpValue
        ElseIf sectionAt >= 0 Then
            lines.Insert(sectionAt + 1, lpKeyName & "=" & lpValue)
        Else
            lines.Add("[" & lpApplicationName & "]")
            lines.Add(lpKeyName & "=" & lpValue)
        End If
        IO.File.WriteAllLines(lpFileName, lines)
        Return 1
    End Function

    Public Function GetWindowsDirectory(ByRef lpBuffer As String, ByVal uSize As Integer) As Integer
        Dim folder As String = Environment.GetEnvironmentVariable("WINDIR")
        If folder Is Nothing OrElse folder.Length >= uSize Then Return 0
        lpBuffer = folder & lpBuffer.Substring(folder.Length)
        Return folder.Length
    End Function

    ''' <summary>Values that VerQueryValue has handed out; its "address" is an index into this list.</summary>
    Private ReadOnly queried As New List(Of String)

    ''' <summary>The file's version information block, empty when it has no version.</summary>
    Private Function VersionBlock(ByVal fileName As String) As String
        Dim version As String = FileVersionInfo.GetVersionInfo(fileName).FileVersion
        Return If(String.IsNullOrEmpty(version), "", "FileVersion=" & version)
    End Function

    Public Function GetFileVersionInfoSize(ByVal fileName As String, ByVal Handle As Integer) As Integer
        Return VersionBlock(fileName).Length
    End Function

    Public Function GetFileVersionInfo(ByVal fileName As String, ByVal Handle As Integer, ByVal Length As Integer, ByRef VersionInfo As String) As Integer
        Dim block As String = VersionBlock(fileName)
        If block = "" OrElse block.Length > Length Then Return 0
        VersionInfo = block & VersionInfo.Substring(block.Length)
        Return 1
    End Function

    Public Function VerQueryValue(ByVal VersionInfo As String, ByVal ValueName As String, ByRef ValueText As Integer, ByRef ValueLength As Integer) As Integer
        Dim name As String = ValueName.Substring(ValueName.LastIndexOf("\"c) + 1) & "="
        If Not VersionInfo.StartsWith(name) Then Return 0
        queried.Add(VersionInfo.Substring(name.Length).TrimEnd())
        ValueText = queried.Count - 1
        ValueLength = queried(ValueText).Length + 1
        Return 1
    End Function

    Public Sub CopyString(ByRef Destination As String, ByVal Source As Integer, ByVal Length As Integer)
        Destination = queried(Source).Substring(0, Length) & Destination.Substring(Length)
    End Sub

End Module
