' STAND-IN for the WinNT provider of System.DirectoryServices, which Mono lacks. It holds only the
' DirectoryEntry members that frmEnumnet calls and serves the network described in a plain text
' file, named by the environment variable SYRILIO_NETWORK (default: network.txt beside the
' program). The file lists each workgroup or domain as a [name] line followed by its computers,
' one a line; blank lines and lines starting with # are skipped:
'
'   [WORKGROUP]
'   PC01
'   PC02
'
' "WinNT:" has the groups as children (schema class Domain); "WinNT://<group>" has that group's
' computers (schema class Computer).
Imports System.Collections.Generic

Namespace System.DirectoryServices

    Public Class DirectoryEntry
        Implements IDisposable

        Private Const Provider As String = "WinNT:"

        Public Property Path As String = ""
        Public Property Name As String = ""
        Public Property SchemaClassName As String = ""

        Public Sub New()
        End Sub

        Private Sub New(ByVal path As String, ByVal name As String, ByVal schemaClassName As String)
            Me.Path = path
            Me.Name = name
            Me.SchemaClassName = schemaClassName
        End Sub

        ''' <summary>
        ''' The groups under "WinNT:", or the computers of the group named in "WinNT://group".
        ''' </summary>
        Public ReadOnly Property Children As IEnumerable(Of DirectoryEntry)
            Get
                If Not Path.StartsWith(Provider, StringComparison.OrdinalIgnoreCase) Then
                    Throw New NotSupportedException("Unknown directory provider in '" & Path & "'.")
                End If
                Dim group As String = Path.Substring(Provider.Length).Trim("/"c)
                Dim network As Dictionary(Of String, List(Of String)) = ReadNetwork()
                Dim result As New List(Of DirectoryEntry)
                If group = "" Then
                    For Each g As String In network.Keys
                        result.Add(New DirectoryEntry(Provider & "//" & g, g, "Domain"))
                    Next
                Else
                    For Each g As String In network.Keys
                        If String.Equals(g, group, StringComparison.OrdinalIgnoreCase) Then
                            For Each computer As String In network(g)
                                result.Add(New DirectoryEntry(Provider & "//" & g & "/" & computer, computer, "Computer"))
                            Next
                        End If
                    Next
                End If
                Return result
            End Get
        End Property

        Private Shared Function ReadNetwork() As Dictionary(Of String, List(Of String))
            Dim file As String = Environment.GetEnvironmentVariable("SYRILIO_NETWORK")
            If String.IsNullOrEmpty(file) Then
                file = IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "network.txt")
            End If
            Dim network As New Dictionary(Of String, List(Of String))
            Dim current As List(Of String) = Nothing
            For Each raw As String In IO.File.ReadAllLines(file)
                Dim line As String = raw.Trim()
                If line = "" OrElse line.StartsWith("#") Then Continue For
                If line.StartsWith("[") AndAlso line.EndsWith("]") Then
                    current = New List(Of String)
                    network(line.Substring(1, line.Length - 2).Trim()) = current
                ElseIf current IsNot Nothing Then
                    current.Add(line)
                End If
            Next
            Return network
        End Function

        Public Sub Dispose() Implements IDisposable.Dispose
        End Sub
    End Class
End Namespace
