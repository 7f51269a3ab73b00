' STAND-IN for the client side of System.Management (WMI), which throws NotImplementedException
' under Mono. It holds only the members SyriLio calls and asks the WMI host stand-in (stubs/WmiHost)
' listening on TCP port 135 of the scope's server. One request a connection, one tab-separated line:
'   verb, namespace, user name, password, provider architecture, then the verb's arguments
'   CONNECT
'   QUERY   <WQL>
'   INVOKE  <class> <method> <hDefKey> <sSubKeyName> <sValueName>
' The answer is "OK" or "ERR<tab>denied|invalid<tab>message", then for QUERY one "OBJECT" line
' per object and for INVOKE one "RETURN<tab>code" line, each followed by its properties written
' as in the host file: Name=text, Name[]=a,b,c for arrays, Name:hex=0A1B for binary values.
Imports System.Collections
Imports System.Collections.Generic
Imports System.Globalization
Imports System.IO
Imports System.Net.Sockets

Namespace System.Management

    Public Enum ImpersonationLevel
        Impersonate = 3
    End Enum

    Public Enum AuthenticationLevel
        PacketPrivacy = 6
    End Enum

    Public Class ManagementException
        Inherits SystemException
        Public Sub New(ByVal message As String)
            MyBase.New(message)
        End Sub
    End Class

    Public Class ObjectGetOptions
    End Class

    Public Class ObjectQuery
        Public Property QueryString As String
        Public Sub New(ByVal query As String)
            QueryString = query
        End Sub
    End Class

    ''' <summary>
    ''' A path such as \\server\root\CIMV2, or a class name such as StdRegProv.
    ''' </summary>
    Public Class ManagementPath
        Public Property Server As String = "."
        Private _namespacePath As String = "root\CIMV2"
        Public Property ClassName As String

        Public Sub New()
        End Sub

        Public Sub New(ByVal path As String)
            If path.StartsWith("\\") Then
                Dim rest As String = path.Substring(2)
                Dim cut As Integer = rest.IndexOf("\"c)
                Server = If(cut < 0, rest, rest.Substring(0, cut))
                NamespacePath = If(cut < 0, "", rest.Substring(cut + 1))
            ElseIf path.Contains("\") Then
                NamespacePath = path
            Else
                ClassName = path
            End If
        End Sub

        Public Property NamespacePath As String
            Get
                Return _namespacePath
            End Get
            Set(ByVal value As String)
                _namespacePath = If(value, "").Trim("\"c)
            End Set
        End Property
    End Class

    Public Class ManagementNamedValueCollection
        Inherits Dictionary(Of String, Object)
        Public Sub New()
            MyBase.New(StringComparer.OrdinalIgnoreCase)
        End Sub
        Public Overloads Sub Add(ByVal name As String, ByVal value As Object)
            Me(name) = value
        End Sub
    End Class

    Public Class ConnectionOptions
        Public Property Username As String
        Public Property Password As String
        Public Property Impersonation As ImpersonationLevel
        Public Property Authentication As AuthenticationLevel
        Public Property EnablePrivileges As Boolean
        Public ReadOnly Property Context As New ManagementNamedValueCollection
    End Class

    Public Class ManagementScope
        Public Property Path As ManagementPath
        Public Property Options As ConnectionOptions

        Public Sub New()
            Me.New(New ManagementPath(), New ConnectionOptions())
        End Sub

        Public Sub New(ByVal path As String)
            Me.New(New ManagementPath(path), New ConnectionOptions())
        End Sub

        Public Sub New(ByVal path As String, ByVal options As ConnectionOptions)
            Me.New(New ManagementPath(path), options)
        End Sub

        Public Sub New(ByVal path As ManagementPath, ByVal options As ConnectionOptions)
            Me.Path = path
            Me.Options = options
        End Sub

        ''' <summary>
        ''' Proves that the host answers and takes the connection's account.
        ''' </summary>
        Public Sub Connect()
            Request("CONNECT")
        End Sub

        ''' <summary>
        ''' Sends one request and returns the answer's lines after "OK".
        ''' </summary>
        Friend Function Request(ByVal verb As String, ParamArray args() As String) As List(Of String)
            Dim architecture As Object = Nothing
            Options.Context.TryGetValue("__ProviderArchitecture", architecture)
            Dim fields As New List(Of String) From {verb, Path.NamespacePath, If(Options.Username, ""), If(Options.Password, ""), If(architecture, "").ToString()}
            fields.AddRange(args)
            Dim client As New TcpClient()
            Try
                client.Connect(Path.Server, 135)
            Catch ex As SocketException
                client.Close()
                Throw New Runtime.InteropServices.COMException("The RPC server is unavailable.", &H800706BA)
            End Try
            Try
                Using stream As NetworkStream = client.GetStream(),
                      writer As New StreamWriter(stream), reader As New StreamReader(stream)
                    writer.WriteLine(String.Join(vbTab, fields.ConvertAll(Function(f) f.Replace(vbTab, " "))))
                    writer.Flush()
                    Dim status As String = reader.ReadLine()
                    If status Is Nothing Then Throw New ManagementException("Generic failure")
                    Dim parts() As String = status.Split(CChar(vbTab))
                    If parts(0) = "ERR" Then
                        If parts(1) = "denied" Then Throw New UnauthorizedAccessException(parts(2))
                        Throw New ManagementException(parts(2))
                    End If
                    Dim lines As New List(Of String)
                    Dim line As String = reader.ReadLine()
                    While line IsNot Nothing
                        lines.Add(line)
                        line = reader.ReadLine()
                    End While
                    Return lines
                End Using
            Finally
                client.Close()
            End Try
        End Function
    End Class

    Public Class PropertyData
        Public Property Value As Object
    End Class

    Public Class PropertyDataCollection
        Private ReadOnly owner As ManagementBaseObject
        Friend Sub New(ByVal owner As ManagementBaseObject)
            Me.owner = owner
        End Sub
        Default Public ReadOnly Property Item(ByVal name As String) As PropertyData
            Get
                Return New PropertyData With {.Value = owner(name)}
            End Get
        End Property
    End Class

    Public Class ManagementBaseObject
        Implements IDisposable

        Friend ReadOnly Values As New Dictionary(Of String, Object)(StringComparer.OrdinalIgnoreCase)

        ''' <summary>
        ''' A property's value, or Nothing where the object has none.
        ''' </summary>
        Default Public Property Item(ByVal name As String) As Object
            Get
                ' A property the object lacks gives Nothing here, through both this indexer and
                ' Properties(name).Value, unlike System.Management, which throws
                ' ManagementException for a property name it does not know.
                Dim value As Object = Nothing
                Values.TryGetValue(name, value)
                Return value
            End Get
            Set(ByVal value As Object)
                Values(name) = value
            End Set
        End Property

        Public ReadOnly Property Properties As PropertyDataCollection
            Get
                Return New PropertyDataCollection(Me)
            End Get
        End Property

        Public Sub SetPropertyValue(ByVal name As String, ByVal value As Object)
            Values(name) = value
        End Sub

        ''' <summary>
        ''' Reads one property line: Name=text, Name[]=a,b for arrays or Name:hex=0A1B for bytes.
        ''' </summary>
        Friend Sub ReadProperty(ByVal line As String)
            Dim cut As Integer = line.IndexOf("="c)
            If cut < 0 Then Return
            Dim name As String = line.Substring(0, cut).Trim()
            Dim text As String = line.Substring(cut + 1).Trim()
            If name.EndsWith("[]") Then
                Values(name.Substring(0, name.Length - 2)) = If(text = "", New String() {}, text.Split(","c))
            ElseIf name.EndsWith(":hex", StringComparison.OrdinalIgnoreCase) Then
                Dim bytes(text.Length \ 2 - 1) As Byte
                For i As Integer = 0 To bytes.Length - 1
                    bytes(i) = Byte.Parse(text.Substring(i * 2, 2), NumberStyles.HexNumber)
                Next
                Values(name.Substring(0, name.Length - 4)) = bytes
            Else
                Values(name) = text
            End If
        End Sub

        ''' <summary>
        ''' Does nothing in this stub, unlike System.Management, whose Dispose releases the
        ''' underlying WMI object.
        ''' </summary>
        Public Sub Dispose() Implements IDisposable.Dispose
        End Sub
    End Class

    Public Class ManagementObject
        Inherits ManagementBaseObject
    End Class

    Public Class ManagementObjectCollection
        Inherits List(Of ManagementObject)
    End Class

    Public Class ManagementObjectSearcher
        Implements IDisposable

        Private ReadOnly scope As ManagementScope
        Private ReadOnly query As ObjectQuery

        Public Sub New(ByVal scope As ManagementScope, ByVal query As ObjectQuery)
            Me.scope = scope
            Me.query = query
        End Sub

        Public Function [Get]() As ManagementObjectCollection
            Dim result As New ManagementObjectCollection
            For Each line As String In scope.Request("QUERY", query.QueryString)
                If line = "OBJECT" Then
                    result.Add(New ManagementObject())
                ElseIf result.Count > 0 Then
                    result(result.Count - 1).ReadProperty(line)
                End If
            Next
            Return result
        End Function

        Public Sub Dispose() Implements IDisposable.Dispose
        End Sub
    End Class

    ''' <summary>
    ''' A WMI class whose methods are invoked on the host: StdRegProv's EnumKey, GetStringValue and
    ''' GetBinaryValue.
    ''' </summary>
    Public Class ManagementClass
        Inherits ManagementObject

        Public Property Scope As ManagementScope
        Private ReadOnly className As String

        Public Sub New(ByVal path As String)
            Me.New(New ManagementScope(), New ManagementPath(path), Nothing)
        End Sub

        Public Sub New(ByVal scope As ManagementScope, ByVal path As ManagementPath, ByVal options As ObjectGetOptions)
            Me.Scope = scope
            className = path.ClassName
        End Sub

        Public Sub [Get]()
            Scope.Connect()
        End Sub

        Public Function GetMethodParameters(ByVal methodName As String) As ManagementBaseObject
            ' The method name is ignored and an empty object comes back, unlike System.Management,
            ' which returns an object holding the named method's declared in parameters and throws
            ' ManagementException for a method the class lacks.
            Return New ManagementBaseObject()
        End Function

        Public Function InvokeMethod(ByVal methodName As String, ByVal inParameters As ManagementBaseObject, ByVal options As Object) As ManagementBaseObject
            Dim result As New ManagementBaseObject
            ' The options argument is ignored, and only hDefKey, sSubKeyName and sValueName reach
            ' the host. Any other in parameter set on inParameters is dropped, unlike
            ' System.Management, which passes every in parameter to the method.
            Dim lines As List(Of String) = Scope.Request("INVOKE", className, methodName,
                                                         Convert.ToUInt64(inParameters("hDefKey")).ToString(),
                                                         Convert.ToString(inParameters("sSubKeyName")),
                                                         Convert.ToString(inParameters("sValueName")))
            result("ReturnValue") = UInteger.Parse(lines(0).Split(CChar(vbTab))(1))
            For Each line As String In lines.Skip(1)
                result.ReadProperty(line)
            Next
            Return result
        End Function

        ''' <summary>
        ''' Takes the in parameters in order (hDefKey, sSubKeyName, then sValueName for the Get
        ''' methods), writes the out value into the last element and returns the return code.
        ''' </summary>
        Public Function InvokeMethod(ByVal methodName As String, ByVal args() As Object) As Object
            Dim inParameters As New ManagementBaseObject
            Dim names() As String = {"hDefKey", "sSubKeyName", "sValueName"}
            For i As Integer = 0 To Math.Min(args.Length - 1, names.Length) - 1
                inParameters(names(i)) = args(i)
            Next
            Dim result As ManagementBaseObject = InvokeMethod(methodName, inParameters, Nothing)
            ' Every out value is written into the last element of args, so with several out
            ' parameters only the one read last survives. System.Management instead fills each out
            ' parameter's own position in the array.
            For Each pair As KeyValuePair(Of String, Object) In result.Values
                If pair.Key <> "ReturnValue" Then args(args.Length - 1) = pair.Value
            Next
            Return result("ReturnValue")
        End Function
    End Class

    Public NotInheritable Class ManagementDateTimeConverter
        Private Sub New()
        End Sub

        ''' <summary>
        ''' Converts a DMTF date (yyyymmddHHMMSS.mmmmmmsUUU, the offset in minutes) to local time.
        ''' </summary>
        Public Shared Function ToDateTime(ByVal dmtfDate As String) As DateTime
            Dim stamp As DateTime = DateTime.ParseExact(dmtfDate.Substring(0, 14), "yyyyMMddHHmmss", CultureInfo.InvariantCulture)
            If dmtfDate.Length >= 21 Then stamp = stamp.AddTicks(Long.Parse(dmtfDate.Substring(15, 6)) * 10)
            If dmtfDate.Length >= 25 Then
                Dim offset As Integer = Integer.Parse(dmtfDate.Substring(22, 3)) * If(dmtfDate(21) = "-"c, -1, 1)
                Return DateTime.SpecifyKind(stamp.AddMinutes(-offset), DateTimeKind.Utc).ToLocalTime()
            End If
            Return stamp
        End Function
    End Class
End Namespace
