Option Strict Off
Option Explicit On

Imports System.IO
Imports System.Text

Imports Branevik.Lib.Tra

Public Module Util

    '-----------------------------------------------------------------
    ' API Declares and Constants
    '-----------------------------------------------------------------
    Private Declare Function FindWindow Lib "User32" Alias "FindWindowA" (ByVal lpClassName As String, ByVal lpWindowName As String) As Integer
    Private Declare Function FindWindowByClassName Lib "User32" Alias "FindWindowA" (ByVal lpClassName As String, ByVal lpWindowName As Integer) As Integer
    Private Declare Function FindWindowByTitle Lib "User32" Alias "FindWindowA" (ByVal lpClassName As Integer, ByVal lpWindowName As String) As Integer
    Private Declare Function GetPrivateProfileSectionKeys Lib "kernel32" Alias "GetPrivateProfileStringA" (ByVal lpApplicationName As String, ByVal lpKeyName As Integer, ByVal lpDefault As String, ByVal lpReturnedString As String, ByVal nSize As Integer, ByVal lpFileName As String) As Integer
    Private Declare Function GetPrivateProfileSectionNames Lib "kernel32" Alias "GetPrivateProfileSectionNamesA" (ByVal lpReturnedString As String, ByVal nSize As Integer, ByVal lpFileName As String) As Integer
    Public Declare Function GetPrivateProfileInt Lib "kernel32" Alias "GetPrivateProfileIntA" (ByVal lpApplicationName As String, ByVal lpKeyName As String, ByVal nDefault As Integer, ByVal lpFileName As String) As Integer
    Private Declare Function GetShortPathName Lib "kernel32" Alias "GetShortPathNameA" (ByVal lpszLongPath As String, ByVal lpszShortPath As String, ByVal cchBuffer As Integer) As Integer
    Private Declare Function GetLastError Lib "kernel32" () As Integer

    Private Declare Function GetFileVersionInfoSize Lib "Version" Alias "GetFileVersionInfoSizeA" (ByVal fileName As String, ByVal Handle As Integer) As Integer
    Private Declare Function GetFileVersionInfo Lib "Version" Alias "GetFileVersionInfoA" (ByVal fileName As String, ByVal Handle As Integer, ByVal Length As Integer, ByVal VersionInfo As String) As Integer
    Private Declare Function VerQueryValue Lib "Version" Alias "VerQueryValueA" (ByVal VersionInfo As String, ByVal ValueName As String, ByRef ValueText As Integer, ByRef ValueLength As Integer) As Integer
    Private Declare Sub CopyString Lib "kernel32" Alias "RtlMoveMemory" (ByVal Destination As String, ByVal Source As Integer, ByVal Length As Integer)
    Public Declare Sub CopyToInteger Lib "kernel32" Alias "RtlMoveMemory" (ByVal Destination As Integer, ByVal Source As Byte, ByVal Length As Integer)

    Public Declare Function ShellExecute Lib "shell32" Alias "ShellExecuteA" (ByVal hwnd As Integer, ByVal Op As String, ByVal Operand As String, ByVal Params As String, ByVal Folder As String, ByVal nShowCmd As Integer) As Integer
    Public Const SW_SHOWNORMAL As Integer = 1
    Public Const SE_ERR_NOASSOC As Integer = 31



    Public Const MAX_PATH As Integer = 260
    Public Const szEmpty As String = ""

    '-------------- END OF API -----------------------------
    'Copied from Tra.Bas


    '
    'Purpose : Retrieve the name of the state manager assigned to
    '          handle interfacing to Swift
    '
    'Inputs  : -
    '
    'Returns : The name of the EXE.  Searches the Tra.INI for "ApplicationName=('appname')"
    '          underneath the [Vendor] section. If nothing is found, then assume it is "TRA.EXE"
    '          Note that this is a generic function.  It will work for non-Swift State Managers
    '          (for example, ExCalibur), although that is not what it was designed to do.  Nor
    '          have we run this code against a non-Swift State Manager.
    '
    'Kludges : I got ExCalibur to insert through the address problem by putting a Vendor section
    '          with an ApplicationName key in the Tra.INI, under the applicable business unit

    Public Function GetAppraisalApp() As String

        Dim szApp As String

        ' See if an application name is in TRA.INI.  If not, assume TRA.EXE
        szApp = ProfileString(szTraIni, "Vendor", "ApplicationName")
        If szApp = szEmpty Then szApp = "TRA.EXE"

        GetAppraisalApp = szApp
    End Function


    ' 
    ' Purpose: Finds the State manger registered in the Currently selected TRA.INI
    '
    ' Inputs: None
    ' Returns: True if the State Manager is running. False if it is not running.
    '
    ' Kludges: Presently only checks the TRA.INI in the APPRAISE directory of the boot device
    '          or the one pointed to by the TRAINI environment variable.  Other TRA.INI's will be
    '          ignored. The user may have to modify this code if he/she wants to use multiple TRA.INI's
    '
    Public Function AppraisalAppIsRunning() As Boolean

        AppraisalAppIsRunning = TraUtility.IsRunning

    End Function

    '
    'Purpose: Write an entry to an INI file
    '
    'Inputs: iniFile, section, entry and the value to write
    'Returns: True if successful, False if unsuccessful
    '
    'Kludges: None
    '
    Public Function WriteProfileString(ByVal iniFile As String, ByVal section As String, ByVal entry As String, ByVal value As String) As Boolean

        WriteProfileString = (WritePrivateProfileString(section, entry, value, iniFile) <> 0)

    End Function

    'Purpose : Read an entry from an INI file.  if entry is "", then
    '          returns a vbNullChar separated list of all of the
    '          entries in the section.
    '
    '
    'Inputs  : iniFile - name of .INI file
    '          section - name of section to get keys from
    '          entry   - name of entry to get
    '
    'Returns : entry value (string)
    '
    'Kludges : None
    '
    Public Function ProfileString(ByVal iniFile As String, ByVal section As String, ByVal entry As String) As String

        Dim szBuf As String
        Dim lRet As Integer

        If Len(iniFile) Then
            If Len(entry) Then
                szBuf = StrDup(1024, vbNullChar)
                lRet = GetPrivateProfileString(section, entry, szEmpty, szBuf, Len(szBuf), iniFile)
            Else
                szBuf = StrDup(6000, vbNullChar)
                lRet = GetPrivateProfileSectionKeys(section, 0, szEmpty, szBuf, Len(szBuf), iniFile)
            End If
            ProfileString = Trim(Left(szBuf, lRet))
        Else
            ProfileString = ""
        End If

    End Function

    '
    'Purpose: get a list of the section names in an INI file
    '
    'Inputs: iniFile.  If the fully qualified path is not specified,
    '                  we assume it is in the path
    '
    'Returns: A vbNullChar delimited list of the section names
    '
    Public Function ProfileSectionNames(ByVal iniFile As String) As String

        If Len(iniFile) Then

            Dim szBuf As String
            Dim lRet As Integer

            szBuf = StrDup(4096, vbNullChar)
            lRet = GetPrivateProfileSectionNames(szBuf, Len(szBuf), iniFile)
            ProfileSectionNames = Trim(Left(szBuf, lRet))
        Else
            ProfileSectionNames = ""
        End If

    End Function

    '
    'Purpose: Find a windows handle given the class name and
    '         the window title.  Given just the class name, only
    '         search for windows of class name szClassName.
    '         Given just the title, only search for windows with
    '         title of szTitle.
    '
    'Inputs: ClassName - a String containing the name of the
    '           window class (in case-sensitive form).
    '        Title - a String containing the title of the window
    '                (in case-sensitive form)
    '
    'Outputs: the window handle desired
    '
    'Exit : None
    '

    Public Function GetWindowHandle(ByVal ClassName As String, ByVal Title As String) As Integer

        If ClassName <> szEmpty Then
            If Title <> szEmpty Then
                GetWindowHandle = FindWindow(ClassName, Title)
            Else
                GetWindowHandle = FindWindowByClassName(ClassName, 0)
            End If
        ElseIf Title <> szEmpty Then
            GetWindowHandle = FindWindowByTitle(0, Title)
        Else
            GetWindowHandle = 0
        End If

    End Function


    '
    'Purpose: get the short (8.3) filename for the given long filename
    '
    'Inputs: szLongPath - result from the common dialog or whatever
    '
    'Returns: a string containing the short path name
    '
    Public Function ShortPathName(ByVal longPath As String) As String

        Dim lRet As Long
        Dim shortPath As String

        'can't make a file any shorter than 256 (but it allocates
        '  space on the stack so let's try not to use 65534...)
        shortPath = StrDup(MAX_PATH, vbNullChar)

        'this API call will return the length of the string it copied
        'into the shortpath big enough to hold the string, if it was too
        'small it returns the needed size...

        lRet = GetShortPathName(longPath, shortPath, Len(shortPath))
        If (lRet <> 0) Then
            'Good!  Trim off the vbNullChar(s) and return the string
            ShortPathName = Left(shortPath, lRet)
        Else
            'API Call failed
            ShortPathName = ""
            errLog.LogEvent("Error getting short pathname of '" & longPath & "'.  GetLastError returned " & GetLastError(), Logger.LogMsgType.LogError)

        End If

    End Function

    Public Function ReadString(ByRef InStream As FileStream, ByVal count As Integer) As String

        If count <= 0 Then
            ReadString = ""
            Exit Function
        End If

        'Read the specified length of data from a FileStream object
        Dim ByteArray(count - 1) As Byte
        Dim nActualSize As Integer = InStream.Read(ByteArray, 0, count)

        If nActualSize = 0 Then
            Throw New IOException("Unable to read from stream in myUtil.ReadString")
        End If

        Dim ChArray(nActualSize - 1) As Char
        Dim index As Integer

        For index = 0 To UBound(ChArray)
            ChArray(index) = Microsoft.VisualBasic.ChrW(ByteArray(index))
        Next

        ReadString = New String(ChArray)

        'Trim any nulls off of the end of the string
        Dim pos As Integer = InStr(ReadString, vbNullChar)
        If pos > 0 Then
            ReadString = Microsoft.VisualBasic.Left(ReadString, pos - 1)
        End If

    End Function

    Public Function ReadString(ByRef inData() As Byte, ByRef position As Integer, ByVal count As Integer) As String

        Dim ChArray() As Char
        If count <= inData.Length - position Then
            ReDim ChArray(count - 1)
        Else
            ReDim ChArray(inData.Length - position - 1)
        End If

        Dim index As Integer
        For index = 0 To UBound(ChArray)
            ChArray(index) = Microsoft.VisualBasic.ChrW(inData(position))
            position += 1
        Next

        ReadString = New String(ChArray)

        'Trim any nulls off of the end of the string
        Dim pos As Integer = InStr(ReadString, vbNullChar)
        If pos > 0 Then
            ReadString = Microsoft.VisualBasic.Left(ReadString, pos - 1)
        End If

    End Function

    Public Sub WriteString(ByRef OutStream As FileStream, ByVal value As String, ByVal count As Integer)

        'Write the specified length of data to a FileStream object
        Dim src() As Char = value.ToCharArray
        Dim dest(count) As Byte

        Dim index As Integer
        For index = 0 To count - 1
            If index <= UBound(src) Then
                dest(index) = AscW(src(index))
            Else
                dest(index) = 0
            End If
        Next
        OutStream.Write(dest, 0, count)
    End Sub

    Public Function ReadInt16(ByRef InStream As FileStream) As Int16

        ReadInt16 = -1

        Dim values(2) As Byte
        Dim nActualSize As Integer = InStream.Read(values, 0, 2)

        If nActualSize = 2 Then
            ReadInt16 = CShort(values(1)) << 8 Or values(0)
        End If

    End Function

    Public Sub WriteInt16(ByRef OutStream As FileStream, ByVal value As Int16)

        Dim buf(1) As Byte
        buf(0) = value And &HFF
        buf(1) = (value >> 8) And &HFF

        OutStream.Write(buf, 0, 2)
    End Sub

    Public Function ExtractString(ByRef ByteArray() As Byte, ByVal offset As Integer, ByVal length As Integer) As String

        'Extract a string from a byte array pointed to by the "offset" with the proper length.

        'Returns the decoded string starting from offset with the specified length from a byte array.

        'Byte-array is the source byte array.

        'offset is the starting position of the encoded string in the byte array.

        'length is the length of the encoded string in the byte array.

        If length >= 0 Or (offset >= 0 And offset < ByteArray.Length) Then

            If offset + length > ByteArray.Length Then
                length = ByteArray.Length - offset
            End If
            Dim ChArray(length - 1) As Char
            Dim index As Integer
            For index = 0 To UBound(ChArray)
                ChArray(index) = Microsoft.VisualBasic.ChrW(ByteArray(offset + index))
            Next
            ExtractString = New String(ChArray)
        Else
            ExtractString = ""
        End If

    End Function


    '
    'Purpose : Extract the path portion from a fully qualified file name
    '
    'Inputs  : File - the fully qualified file name
    '
    'Returns : The Path portion of the fully qualified file name
    '
    'Kludges : NONE
    '
    Public Function GetPath(ByVal File As String) As String

        Dim I As Integer

        GetPath = szEmpty
        If File <> szEmpty Then
            I = InStrRev(File, "\")
            If I > 0 Then
                GetPath = Mid(File, 1, I - 1)
            Else
                I = InStr(File, ":")
                If I > 0 Then GetPath = Mid(File, 1, I)
            End If
        End If

    End Function


    '
    'Purpose: add the directory separator to the end of a path
    '
    'Inputs: the path
    'Outputs: path with '\' at the end
    '
    Public Function AddDirSep(ByVal Path As String) As String

        AddDirSep = "\"
        If Not Path Is Nothing Then
            If Path <> szEmpty Then
                If Right(Path, 1) = "\" Then
                    AddDirSep = Path
                Else
                    AddDirSep = Path & "\"
                End If
            End If
        End If

    End Function

    '
    'Purpose : Get the version number of the specified file
    '
    'Inputs  : File - the fully qualified file name
    '
    'Returns : The Version number of the file, 0 if an error occured
    '
    'Kludges : None
    '
    Public Function GetVersion(ByVal File As String) As Double

        Dim BufLen As Long
        Dim FileVerStr As String
        Dim Buf As String
        Dim Pos As Long

        Dim Temp As Long
        Dim VerLen As Long

        On Error GoTo L0

        If System.IO.File.Exists(File) Then

            BufLen = GetFileVersionInfoSize(File, Temp)

            If BufLen > 0 Then

                'Allocate buffer
                FileVerStr = Space(BufLen)

                'Retrieve version information block
                If GetFileVersionInfo(File, Temp, BufLen, FileVerStr) <> 0 Then
                    Buf = Space(64)
                    If VerQueryValue(FileVerStr, "\StringFileInfo\040904E4\FileVersion", Pos, VerLen) <> 0 Then
                        Buf = Space(VerLen - 1)
                        CopyString(Buf, Pos, VerLen - 1)

                        GetVersion = Val(Buf)
                        Exit Function

                    End If
                End If
            End If
        End If

L0:
        MsgBox("Unable to retrieve the version number of the file '" & File & "'.", MsgBoxStyle.Critical Or MsgBoxStyle.OkOnly, Title)
        Return 0

    End Function


    '
    'Purpose : Get the windows directory
    '
    'Inputs  :
    '
    'Returns : The windows directory with directory separator
    '
    'Kludges : NONE
    '
    Public Function GetWindowsDir() As String

        Dim Buf As String
        Dim RetVal As Int32

        Buf = Space(MAX_PATH)
        RetVal = GetWindowsDirectory(Buf, MAX_PATH)
        GetWindowsDir = Left(Buf, RetVal)

    End Function


    '
    'Purpose: display text in user-visible form in notepad
    '
    'Inputs: file - the file to display
    '
    'Returns: nothing
    '
    Public Sub ShowInNotepad(ByVal szFile As String)

        'Get the path to the windows directory

        Dim iRetVal As Integer
        Dim szHelp As String

        On Error GoTo L0

        If System.IO.File.Exists(szFile) Then
            szHelp = AddDirSep(GetWindowsDir()) & "NotePad.exe " & szFile
            iRetVal = Shell(szHelp, AppWinStyle.NormalFocus)
            Exit Sub
        End If

L0:
        MsgBox("Could not open file '" & szFile & "' in Notepad", MsgBoxStyle.Critical Or MsgBoxStyle.OkOnly, Title)
    End Sub


    Public Sub DumpToFile(ByVal File As String, ByVal Text As String)
        Dim sw As StreamWriter
        Dim Errored As Boolean

        On Error GoTo L0

        sw = System.IO.File.CreateText(File)
        sw.Write(Text)
        sw.Close()

        If Errored Then MsgBox("An Error occurred while writing to '" & vbCrLf & File, MsgBoxStyle.Exclamation Or MsgBoxStyle.OkOnly, Title)
        Exit Sub

L0:
        Errored = True
        Resume Next

    End Sub


    Public Function Encrypt(ByVal text As String) As String
        '
        'Purpose : To encrypt and decrypt text using a simple obfuscation scheme.
        'Inputs  : The 'text' to be encrypted or decrypted
        'Returns : The encrypted or decrypted result string
        'Kludges : None
        '

        Dim pos As Integer
        Dim ch As Integer

        Encrypt = szEmpty
        If text = szEmpty Then
            Exit Function
        End If

        Dim result As New StringBuilder(Len(text))

        For pos = 1 To Len(text)
            ch = Asc(Mid(text, pos, 1))

            Select Case ch

                Case Asc("0") To Asc("9")
                    ch = Asc("9") - (ch - Asc("0"))

                Case Asc("A") To Asc("Z")
                    ch = Asc("Z") - (ch - Asc("A"))

                Case Asc("a") To Asc("z")
                    ch = Asc("z") - (ch - Asc("a"))


            End Select

            result.Append((Chr(ch)))

        Next

        Encrypt = result.ToString()

    End Function


    Public Function DeEncrypt(ByVal text As String) As String

        'For the simple obfuscation we are using encryption scheme is its own inverse.  So, all
        'we need to do here is call through to Encrypt().

        DeEncrypt = Encrypt(text)

    End Function

End Module
