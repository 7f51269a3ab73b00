''' <summary>
''' Small Windows and string helpers. Win32 calls made through Declare read the Windows and system
''' directories into null-filled ANSI buffers, and the result is cut back at the first null. Other
''' helpers probe whether a DLL can be loaded and raise an error when the licensing assembly is
''' missing beside this assembly. Instring does a case-insensitive substring test against any number
''' of candidates, and Dec hands its input back unchanged.
''' </summary>
Friend Module LicensingFunctions
    ''' <summary>
    ''' &amp;H1000 is the FormatMessage flag that takes the message text from the system's message
    ''' table.
    ''' </summary>
    Private Const FORMAT_MESSAGE_FROM_SYSTEM = CShort(4096)          'used in GetLastError
    Private Const MAX_MESSAGE_LENGTH = CShort(512)

    'Windows API functions
    Private Declare Function GetLastError Lib "kernel32" () As Integer

    Private Declare Function FormatMessage Lib "kernel32" Alias "FormatMessageA" (ByVal dwFlags As Integer, ByRef lpSource As Integer, ByVal dwMessageId As Integer, ByVal dwLanguageId As Integer, ByVal lpBuffer As String, ByVal nSize As Integer, ByRef Arguments As Integer) As Integer

    Private Declare Function LoadLibrary Lib "kernel32" Alias "LoadLibraryA" (ByVal lpLibFileName As String) As Integer

    Private Declare Function FreeLibrary Lib "kernel32" (ByVal hLibModule As Integer) As Integer

    Private Declare Function GetSystemDirectory Lib "kernel32" Alias "GetSystemDirectoryA" (ByVal lpBuffer As String, ByVal nSize As Integer) As Integer

    Private Declare Function GetWindowsDirectory Lib "kernel32" Alias "GetWindowsDirectoryA" (ByVal lpBuffer As String, ByVal nSize As Integer) As Integer

    Public Function LooseSpace(ByRef invoer As String) As String
        ' Win32 writes ANSI text into a buffer that is already filled, so the text ends at the
        ' first null; "C:\WINDOWS" followed by nulls becomes "C:\WINDOWS", and input with no null
        ' comes back whole.
        Dim positie As Integer = InStr(invoer, vbNullChar)
        If positie <> 0 Then Return Left(invoer, positie - 1) Else Return invoer
    End Function

    Public Function WindowsDirectory() As String
        ' The buffer starts as 145 nulls, so the end of the copied path is found by the first null
        ' after it.
        Dim invoer As String = New String(vbNullChar, 3 * 48 + 1)
        Dim t As Object = GetWindowsDirectory(invoer, 3 * 48 + 1) 'resultaat aflezen is belangrijk
        Return Left(invoer, InStr(invoer, vbNullChar) - 1)
    End Function

    Private Function IsDLLAvailable(DllFilename As String) As Boolean
        Dim DllHandle As Integer = LoadLibrary(DllFilename)
        ' Handles of 32 or below, including 0 for failure, count as not loadable. A loaded library
        ' is freed at once, so the probe keeps no reference of its own.
        If DllHandle > 32 Then
            FreeLibrary(DllHandle)
            Return True
        Else
            Return False
        End If
    End Function

    Public Function Instring(x As String, ParamArray MyArray As Object()) As Boolean
        ' Text comparison makes the match case-insensitive. The first match returns True; if
        ' nothing matches, or the list is empty, the function ends with the Boolean default False.
        For Each arrayItem In MyArray
            If InStr(1, x, arrayItem, CompareMethod.Text) > 0 Then Return True
        Next
    End Function

    Private Function WindowsSystemDirectory() As String
        Dim nSize As Integer = 254
        Dim lpBuffer As String = New String(vbNullChar, 254)
        ' nSize is passed ByVal and stays 254, so Left keeps the whole buffer and LooseSpace does
        ' the trimming at the first null.
        GetSystemDirectory(lpBuffer, nSize)
        Return LooseSpace(Left(lpBuffer, nSize))
    End Function

    ''' <summary>
    ''' Raises an error naming the licensing assembly when it is not beside the program.
    ''' </summary>
    Public Sub VerifyActiveLockNETdll()
        Const LicensingDll As String = "ActiveLock3_6NET.dll"
        ' The path is taken from the folder of the assembly that holds this module, not from the
        ' current directory.
        If Not IO.File.Exists(IO.Path.Combine(IO.Path.GetDirectoryName(Reflection.Assembly.GetExecutingAssembly().Location), LicensingDll)) Then
            Err.Raise(vbObjectError + 1, "VerifyActiveLockNETdll", LicensingDll & " could not be found beside the program.")
        End If
    End Sub

    ''' <summary>
    ''' Decoder of the program's hidden strings. No decoder ships with this build: the text is
    ''' handed back as it is.
    ''' </summary>
    Public Function Dec(ByVal encoded As String) As String
        Return encoded
    End Function
End Module
