' STAND-IN for a Windows host's WMI service: serves one machine, described in a plain text file,
' on TCP port 135 of a loopback address, to the System.Management stand-in (stubs/WmiClient).
'
' The host file: blank lines and lines starting with # are skipped; every other line belongs to
' the section above it.
'   [account]                        optional: the one account that may connect
'   User=auditor                     (without it, the logon identity connects)
'   Password=secret
'   [Win32_OperatingSystem]          one WMI object of a root\CIMV2 class; repeat the section
'   Caption=Windows 10 Pro           for more objects of the class
'   [root\SecurityCenter2:AntivirusProduct]   an object in another namespace
'   [HKLM\SOFTWARE\Microsoft\Windows NT\CurrentVersion]   a registry key (HKCR, HKCU, HKLM,
'   ProductName=Windows 10 Pro                            HKU or HKCC), read through StdRegProv
' Properties and registry values are Name=text, Name[]=a,b,c for an array of strings, and
' Name:hex=A4000000 for binary data. A host whose Win32_ComputerSystem SystemType holds "x64" is
' 64-bit: there StdRegProv reads SOFTWARE\Wow6432Node for __ProviderArchitecture 32.
Imports System.Collections.Generic
Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports System.Text.RegularExpressions
Imports System.Threading

Public Class HostServer
    Private ReadOnly listener As TcpListener
    Private ReadOnly hostFile As String

    Public Sub New(ByVal address As String, ByVal hostFile As String)
        listener = New TcpListener(IPAddress.Parse(address), 135)
        Me.hostFile = hostFile
    End Sub

    Public Sub Start()
        listener.Start()
        Dim accepting As New Thread(AddressOf Accept) With {.IsBackground = True}
        accepting.Start()
    End Sub

    Private Sub Accept()
        Try
            Do
                Dim client As TcpClient = listener.AcceptTcpClient()
                ThreadPool.QueueUserWorkItem(Sub() Serve(client))
            Loop
        Catch ex As SocketException
        Catch ex As ObjectDisposedException
        End Try
    End Sub

    Private Sub Serve(ByVal client As TcpClient)
        Try
            Using stream As NetworkStream = client.GetStream(),
                  reader As New StreamReader(stream), writer As New StreamWriter(stream)
                Dim request As String = reader.ReadLine()
                If request IsNot Nothing Then writer.Write(Answer(request.Split(CChar(vbTab))))
            End Using
        Catch ex As Exception
            ' A request that breaks off or can't be read gets no answer.
        Finally
            client.Close()
        End Try
    End Sub

    Private Class Section
        Public Header As String
        Public ReadOnly Lines As New List(Of String)

        ''' <summary>
        ''' The text of a plain Name=text line, or Nothing.
        ''' </summary>
        Public Function Value(ByVal name As String) As String
            For Each line As String In Lines
                If line.StartsWith(name & "=", StringComparison.OrdinalIgnoreCase) Then Return line.Substring(name.Length + 1)
            Next
            Return Nothing
        End Function
    End Class

    Private Function ReadHost() As List(Of Section)
        Dim sections As New List(Of Section)
        For Each raw As String In File.ReadAllLines(hostFile)
            Dim line As String = raw.Trim()
            If line = "" OrElse line.StartsWith("#") Then Continue For
            If line.StartsWith("[") AndAlso line.EndsWith("]") Then
                sections.Add(New Section With {.Header = line.Substring(1, line.Length - 2).Trim()})
            ElseIf sections.Count > 0 Then
                sections(sections.Count - 1).Lines.Add(line)
            End If
        Next
        Return sections
    End Function

    ''' <summary>
    ''' The answer to one request: verb, namespace, user, password, architecture, arguments.
    ''' </summary>
    Private Function Answer(ByVal fields() As String) As String
        Dim host As List(Of Section) = ReadHost()
        Dim account As Section = host.Find(Function(s) s.Header.Equals("account", StringComparison.OrdinalIgnoreCase))
        If account IsNot Nothing AndAlso
           Not (String.Equals(account.Value("User"), fields(2), StringComparison.OrdinalIgnoreCase) AndAlso account.Value("Password") = fields(3)) Then
            Return "ERR" & vbTab & "denied" & vbTab & "Access is denied." & vbLf
        End If
        Dim space As String = fields(1).ToLowerInvariant()
        If space <> "root\cimv2" AndAlso space <> "root\securitycenter2" AndAlso space <> "root\default" Then
            Return "ERR" & vbTab & "invalid" & vbTab & "Invalid namespace" & vbLf
        End If
        Select Case fields(0)
            Case "CONNECT"
                Return "OK" & vbLf
            Case "QUERY"
                Return Query(host, space, fields(5))
            Case "INVOKE"
                Return Invoke(host, fields(4), fields(5), fields(6), fields(7), fields(8), fields(9))
        End Select
        Return "ERR" & vbTab & "invalid" & vbTab & "Generic failure" & vbLf
    End Function

    ''' <summary>
    ''' SELECT * FROM class [WHERE a = value [AND b = value]], quoted or bare values, with WQL's
    ''' doubled backslashes; names and values match without regard to case.
    ''' </summary>
    Private Function Query(ByVal host As List(Of Section), ByVal space As String, ByVal wql As String) As String
        Dim parsed As Match = Regex.Match(wql, "^\s*SELECT\s+\*\s+FROM\s+(\w+)(?:\s+WHERE\s+(.+?))?\s*$", RegexOptions.IgnoreCase)
        If Not parsed.Success Then Return "ERR" & vbTab & "invalid" & vbTab & "Invalid query" & vbLf
        Dim conditions As New List(Of KeyValuePair(Of String, String))
        If parsed.Groups(2).Success Then
            For Each part As String In Regex.Split(parsed.Groups(2).Value, "\s+AND\s+", RegexOptions.IgnoreCase)
                Dim condition As Match = Regex.Match(part, "^\s*(\w+)\s*=\s*(?:'([^']*)'|(\S+))\s*$")
                If Not condition.Success Then Return "ERR" & vbTab & "invalid" & vbTab & "Invalid query" & vbLf
                Dim value As String = If(condition.Groups(2).Success, condition.Groups(2).Value, condition.Groups(3).Value)
                conditions.Add(New KeyValuePair(Of String, String)(condition.Groups(1).Value, value.Replace("\\", "\")))
            Next
        End If
        Dim header As String = If(space = "root\cimv2", "", space & ":") & parsed.Groups(1).Value
        Dim answer As New Text.StringBuilder("OK" & vbLf)
        For Each obj As Section In host
            If Not obj.Header.Equals(header, StringComparison.OrdinalIgnoreCase) Then Continue For
            If conditions.TrueForAll(Function(c) String.Equals(obj.Value(c.Key), c.Value, StringComparison.OrdinalIgnoreCase)) Then
                answer.Append("OBJECT" & vbLf)
                For Each line As String In obj.Lines : answer.Append(line & vbLf) : Next
            End If
        Next
        Return answer.ToString()
    End Function

    ''' <summary>
    ''' StdRegProv's EnumKey, GetStringValue and GetBinaryValue: "RETURN 0" with the out value,
    ''' or a non-zero code where the key or value is missing.
    ''' </summary>
    Private Function Invoke(ByVal host As List(Of Section), ByVal architecture As String, ByVal className As String, ByVal method As String,
                            ByVal hive As String, ByVal keyPath As String, ByVal valueName As String) As String
        If Not className.Equals("StdRegProv", StringComparison.OrdinalIgnoreCase) Then
            Return "ERR" & vbTab & "invalid" & vbTab & "Invalid class" & vbLf
        End If
        Dim hives As New Dictionary(Of String, String) From {
            {"2147483648", "HKCR"}, {"2147483649", "HKCU"}, {"2147483650", "HKLM"}, {"2147483651", "HKU"}, {"2147483653", "HKCC"}}
        keyPath = keyPath.Trim("\"c)
        Dim system As Section = host.Find(Function(s) s.Header.Equals("Win32_ComputerSystem", StringComparison.OrdinalIgnoreCase))
        Dim is64 As Boolean = system IsNot Nothing AndAlso If(system.Value("SystemType"), "").Contains("x64")
        If architecture = "32" AndAlso is64 AndAlso keyPath.StartsWith("SOFTWARE\", StringComparison.OrdinalIgnoreCase) Then
            keyPath = "SOFTWARE\Wow6432Node\" & keyPath.Substring(9)
        End If
        Dim key As String = If(hives.ContainsKey(hive), hives(hive), hive) & "\" & keyPath
        Select Case method
            Case "EnumKey"
                Dim names As New List(Of String)
                Dim exists As Boolean = False
                For Each s As Section In host
                    If s.Header.Equals(key, StringComparison.OrdinalIgnoreCase) Then exists = True
                    If s.Header.StartsWith(key & "\", StringComparison.OrdinalIgnoreCase) Then
                        exists = True
                        Dim name As String = s.Header.Substring(key.Length + 1).Split("\"c)(0)
                        If Not names.Contains(name) Then names.Add(name)
                    End If
                Next
                If Not exists Then Return "OK" & vbLf & "RETURN" & vbTab & "2" & vbLf
                Return "OK" & vbLf & "RETURN" & vbTab & "0" & vbLf & "sNames[]=" & String.Join(",", names) & vbLf
            Case "GetStringValue", "GetBinaryValue"
                Dim suffix As String = If(method = "GetStringValue", "", ":hex")
                Dim value As String = host.Where(Function(s) s.Header.Equals(key, StringComparison.OrdinalIgnoreCase)).
                                           Select(Function(s) s.Value(valueName & suffix)).FirstOrDefault(Function(v) v IsNot Nothing)
                If value Is Nothing Then Return "OK" & vbLf & "RETURN" & vbTab & "1" & vbLf
                Dim outName As String = If(method = "GetStringValue", "sValue", "uValue:hex")
                Return "OK" & vbLf & "RETURN" & vbTab & "0" & vbLf & outName & "=" & value & vbLf
        End Select
        Return "ERR" & vbTab & "invalid" & vbTab & "Invalid method" & vbLf
    End Function
End Class
