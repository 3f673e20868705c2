''
'' Purpose : Swift Version-identification functions
''
'' Inputs  : None
''
'' Kludges : None
''
Friend Module Version

    '
    ' Purpose: To check given the specified TRA.INI if
    ' the TRA.EXE is of a specified minimum version
    '
    ' Inputs :
    ' Returns: Returns true if the TRA version meets or exceeds the current
    ' minimum TRA version, false otherwise.
    '
    ' Kludges:
    '
    Public Const MinTraVersion As String = "4.5"
    Public Function EnsureTraVersion() As Boolean

        Dim Answer As System.Version
        ' Compare current TRA version to TRA.EXE version
        Answer = FileVersion(AddDirSep(ProfileString(szTraIni, "Directories", "AppDir")) & "Tra.exe")

        EnsureTraVersion = (Answer >= New System.Version(MinTraVersion))

    End Function

    '
    ' Purpose: Gets the major and minor version number of the given file
    ' Inputs : the fully qualified file name
    ' Returns: The major and minor version numbers of the file.  Version 0.0 denotes an error
    ' Kludges: None
    '
    Private Function FileVersion(ByVal File As String) As System.Version

        Dim FileLen As Integer
        Dim FileVerStr As String
        Dim dummy As Integer

        Dim buf As String
        Dim Length As Integer

        Dim position As Integer
        Dim pos As Integer


        ' Default return value
        FileVersion = New System.Version(0, 0)

        On Error GoTo L0

        If Not System.IO.File.Exists(File) Then Exit Function

        ' Get file version info
        FileLen = GetFileVersionInfoSize(File, dummy)
        If FileLen <= 0 Then Exit Function

        ' Allocate buffer
        FileVerStr = Space(FileLen)

        ' Retrieve version information block
        If GetFileVersionInfo(File, dummy, FileLen, FileVerStr) = 0 Then Exit Function

        ' Query for correct buffer
        If VerQueryValue(FileVerStr, "\StringFileInfo\040904E4\FileVersion", position, Length) = 0 Then Exit Function

        buf = Space(Length - 1)
        CopyString(buf, position, Length - 1)

        pos = InStr(buf, ".")
        If pos Then pos = InStr(pos + 1, buf, ".")
        If pos Then buf = Left(buf, pos - 1)

        FileVersion = New System.Version(buf)
        Exit Function

L0:
        FileVersion = New System.Version(0, 0)

    End Function

End Module
