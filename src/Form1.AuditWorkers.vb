' A timer tick scans the list view for hosts not yet started and launches one BackgroundWorker per
' host, up to the configured thread limit. Each worker runs Audit, which pings the host, then
' tries a TCP connection to port 135, and calls PerformAudit only when both succeed; otherwise the
' row ends as Finished with an error message. Worker code runs off the UI thread, so every status
' change reaches the list view through lv1.Invoke with receiveListItem. AssignedThreads is the
' shared counter that caps how many workers this tick starts.
Imports System.Management
Imports System.Net
Imports System.Net.NetworkInformation
Imports System.DirectoryServices
Imports System.Net.Sockets
Imports System.Runtime.InteropServices
Imports System.Security.Permissions
Imports System.ComponentModel

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    Private Sub tmrThread_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmrThread.Tick
        ' The limit is zero-based against AssignedThreads. For example, MaxThreads 5 gives x = 4,
        ' so this tick stops once five workers have been counted.
        Dim x As Integer = CInt(My.Settings.MaxThreads) - 1

        ' A row is started only when its status column is not "-", "Working" or "Finished".
        For i = 0 To lv1.Items.Count - 1
            If AssignedThreads > x Then
                Exit For
            Else
                If lv1.Items(i).SubItems(1).Text <> "-" And lv1.Items(i).SubItems(1).Text <> "Working" And lv1.Items(i).SubItems(1).Text <> "Finished" Then 'Retest this !!!!

                    lblInfo.Text = "Audit in progress"
                    AuditInProg = True
                    PictureBox1.Image = img16x16.Images(20)
                    lblHostname.Text = "Audit In Progress.."
                    pbshowArrowright.Visible = False
                    lblMain.Text = ""

                    ' The counter is raised before the worker starts, so the limit check at the
                    ' top of the next iteration already includes this host.
                    AssignedThreads = AssignedThreads + 1

                    Dim args As New ArgumentType
                    args._Hostname = lv1.Items(i).Text
                    args._Status = "Working"

                    ' Marking the row Working at once keeps a later tick from starting a second
                    ' worker for the same host.
                    lv1.Items(i).SubItems(1).Text = "Working"

                    ' The worker slot matches the row index; for example, row 3 uses Workers(3)
                    ' and passes 3 as args._WorkerNum.
                    NumWorkers = i
                    args._WorkerNum = i

                    ReDim Workers(NumWorkers)
                    Workers(NumWorkers) = New System.ComponentModel.BackgroundWorker
                    Workers(NumWorkers).WorkerReportsProgress = False
                    Workers(NumWorkers).WorkerSupportsCancellation = True
                    ' DoWork runs on a thread-pool thread. With WorkerReportsProgress set to
                    ' False, ProgressChanged is not raised, and both other handlers are empty.
                    AddHandler Workers(NumWorkers).DoWork, AddressOf Me.WorkerDoWork
                    AddHandler Workers(NumWorkers).ProgressChanged, AddressOf Me.WorkerProgressChanged
                    AddHandler Workers(NumWorkers).RunWorkerCompleted, AddressOf Me.WorkerCompleted
                    Workers(NumWorkers).Dispose()
                    Workers(NumWorkers).RunWorkerAsync(args)
                    Workers(NumWorkers).Dispose()

                End If

            End If
        Next i
    End Sub

    Private Sub WorkerDoWork(sender As Object, e As DoWorkEventArgs)

        Dim args As ArgumentType = CType(e.Argument, ArgumentType)
        ' lv1.Invoke waits until the UI thread has applied the row update, so the status messages
        ' appear in the order they are sent.
        lv1.Invoke(New receiveitem(AddressOf receiveListItem), New Object() {args._Hostname, "Working", "Started Audit of " & args._Hostname})
        ' An error that escapes the audit ends the row as a failure, as PerformAudit's own do.
        Try
            Audit(args._Hostname)
        Catch ex As Exception
            SendUpdate(args._Hostname, "Finished", "Error. " & ex.Message)
        End Try

    End Sub

    Private Sub WorkerProgressChanged(sender As Object, e As ProgressChangedEventArgs)

    End Sub

    Private Sub WorkerCompleted(sender As Object, e As RunWorkerCompletedEventArgs)

    End Sub

    Private Sub ExitToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExitToolStripMenuItem.Click
        ' End stops the process immediately after the form is closed and the message loop is told
        ' to exit.
        Me.Close()
        Application.Exit()
        End

    End Sub
    ''' <summary>
    ''' Runs on the worker thread. Each stage reports its progress to the host's row before it runs.
    ''' </summary>
    Public Sub Audit(ByVal hostname As String)
        lv1.Invoke(New receiveitem(AddressOf receiveListItem), New Object() {hostname, "Working", "Pinging.. "})
        If IsHostPingable(hostname) = True Then
            lv1.Invoke(New receiveitem(AddressOf receiveListItem), New Object() {hostname, "Working", "Checking port 135.. "})
            If IsPortOpen(hostname, 135) = True Then
                lv1.Invoke(New receiveitem(AddressOf receiveListItem), New Object() {hostname, "Working", "Ready for audit "})
                PerformAudit(hostname)

            Else
                lv1.Invoke(New receiveitem(AddressOf receiveListItem), New Object() {hostname, "Finished", "Error. Port 135 not open"})
            End If
        Else
            lv1.Invoke(New receiveitem(AddressOf receiveListItem), New Object() {hostname, "Finished", "Error. Ping failure"})
        End If
    End Sub

    ''' <summary>
    ''' Wraps the same marshalled row update so that code running on a worker thread can report a
    ''' status and message.
    ''' </summary>
    Public Sub SendUpdate(ByVal Hostname As String, ByVal Status As String, ByVal Message As String)
        lv1.Invoke(New receiveitem(AddressOf receiveListItem), New Object() {Hostname, Status, Message})
    End Sub
    Public Function IsHostPingable(ByVal HostName As String) As Boolean

        Dim _IsHostPingable As Boolean = False

        Try
            ' AndAlso skips the ping when no network is available. The timeout is 1000 ms. Ping,
            ' network and name resolution exceptions leave the result False.
            _IsHostPingable = My.Computer.Network.IsAvailable AndAlso My.Computer.Network.Ping(HostName, 1000)

        Catch ex As NetworkInformation.PingException
        Catch ex As NetworkInformation.NetworkInformationException
        Catch ex As SocketException
        End Try

        Return _IsHostPingable

    End Function


    Public Function IsPortOpen(ByVal Host As String, ByVal PortNumber As Integer) As Boolean
        Dim tcp As TcpClient = Nothing
        Try
            ' The constructor connects synchronously, so this call waits until the connection is
            ' accepted or refused; any SocketException counts as closed.
            tcp = New TcpClient(Host, PortNumber)
            Return True
        Catch sox As SocketException
            Return False
        Finally
            ' Finally also runs after Return True, so a successful probe connection is closed
            ' straight away.
            If (Not tcp Is Nothing) Then tcp.Close()
        End Try
    End Function
    Public Function ResolveHost(ByVal HostName As String) As String

        Dim strIPAddress As String

        Try

            ' Only the first address DNS returns is used. A SocketException, for example from an
            ' unknown name, yields the text "Fail" rather than an address.
            strIPAddress = System.Net.Dns.GetHostByName(HostName).AddressList(0).ToString

            Return strIPAddress
        Catch ex As NetworkInformation.PingException

        Catch ex As NetworkInformation.NetworkInformationException

            Return "Fail"
        Catch ex As SocketException

            Return "Fail"

        End Try

    End Function

End Class 'w00t!
