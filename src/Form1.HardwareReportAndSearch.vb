' Builds a hardware report and a text search from the per-host .txt files in the collectionDB
' folder under AppPath, and handles the form's links, menus, schedule timer and disposal. Each
' file line is comma-separated: a marker in field 0, a name in field 2 and a value in field 3.
' BgHardwareReport gives each file one row in lvReport and fills a cell wherever field 2 equals a
' column header. BgSearch lists every non-header line that contains the search text, tagged with
' the host taken from the file name, and then groups the results by host. The schedule timer
' starts the audits at most once per calendar day, at the configured hour.
Imports System.IO
Imports System.DirectoryServices
Imports System.ComponentModel
Imports Microsoft.Win32
Imports System.Runtime.InteropServices
Imports System.Management
Imports System.Net.NetworkInformation

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer

    Private Sub llabel_soltenia_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles llabel_soltenia.LinkClicked
        ' Starts a process with the label's own text as its target, so the shell opens whatever
        ' the label shows.
        System.Diagnostics.Process.Start(llabel_soltenia.Text)
    End Sub

    Private Sub llabel_purchase_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles llabel_purchase.LinkClicked
        ' Opens the purchase page through the shell's default handler.
        System.Diagnostics.Process.Start("http://www.product-site.example/si.htm#purchase")
    End Sub

    Private Sub lv2_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lv2.MouseClick

    End Sub

    Private Sub lv2_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lv2.SelectedIndexChanged

    End Sub

    Private Sub BgHardwareReport_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles BgHardwareReport.DoWork
        ' When the folder is missing it is created and the report stops, since a new folder holds
        ' no files to read.
        If Directory.Exists(AppPath & "\collectionDB") = False Then
            Directory.CreateDirectory(AppPath & "\collectionDB")
            Return
        End If

        Try
            lvReport.BringToFront()
            lvReport.Dock = DockStyle.Fill
            lvReport.Visible = True
            WbReport1.Dock = DockStyle.None
            WbReport1.SendToBack()
            WbReport1.Visible = False

            Dim filepath As String
            lvReport.Items.Clear()
            Dim di As DirectoryInfo = New DirectoryInfo(AppPath & "\collectionDB")
            Dim diar1() As FileInfo = di.GetFiles("*.txt")
            Dim dra As FileInfo
            Dim incr1 As Integer = 0
            Dim index As Integer = 0
            Dim bufferstring1 As String
            Dim bufferstring() As String
            For Each dra In diar1
                ' One placeholder row of dashes is added per file before any file is read, so the
                ' next loop can address rows by file position.
                lvReport.Items.Add(New ListViewItem(New String() {"-", "-", "-", "-", "-", "-", "-", "-", "-", "-", "-", "-", "-", "-", "-", "-", "-", "-", "-"}))
            Next

            For Each dra In diar1
                filepath = AppPath & "\collectionDB\" & dra.Name
                If File.Exists(filepath) = True Then
                    ' The first count is the number of files finished so far, so the first of five
                    ' files shows "Processing 0/5".
                    StLblHardwareReportStatus.Text = "Hardware Report: Processing " & incr1 & "/" & lvReport.Items.Count
                    ' The file is reopened and read in full once per column. A matching line
                    ' copies field 3 into that column, and if several lines match, the last one
                    ' wins. For example, "#1#,x,CPU,3.2GHz" puts "3.2GHz" in the column headed
                    ' "CPU".
                    For i As Integer = 0 To lvReport.Columns.Count - 1
                        Using t As New IO.StreamReader(filepath)

                            Do While t.Peek <> -1
                                bufferstring1 = t.ReadLine.Trim
                                bufferstring = bufferstring1.Split(","c)
                                ' A line with fewer than four fields is padded with empty ones.
                                If bufferstring.Length < 4 Then ReDim Preserve bufferstring(3)

                                ' The comparison is case-sensitive, and lines with any other
                                ' marker are ignored by the report.
                                If (String.Compare(bufferstring(0), "#1#") = 0 Or String.Compare(bufferstring(0), "#7#") = 0) Then
                                    If (bufferstring(2) = lvReport.Columns(i).Text) Then
                                        If (i = 0) Then
                                            lvReport.Items(index).Text = bufferstring(3)
                                        Else
                                            lvReport.Items(index).SubItems(i).Text = bufferstring(3)
                                        End If
                                    End If
                                End If
                            Loop
                        End Using
                    Next
                End If
                ' The row index advances even when the file has vanished, so later files keep
                ' writing to their own rows.
                index = index + 1
                incr1 = incr1 + 1
            Next
            For k As Integer = 0 To lvReport.Columns.Count - 1
                ' A width of -1 sizes each column to its widest cell text.
                lvReport.Columns(k).Width = -1
            Next
        Catch ex As Exception
        End Try
        ' Runs after the Try block whether or not an exception ended the pass, which leaves any
        ' rows filled before the exception in place.
        StLblHardwareReportStatus.Text = "-"
    End Sub

    Private Sub OnlineHelpToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OnlineHelpToolStripMenuItem.Click
        ' Opens the online help page by passing it to the browser executable named in the call.
        Process.Start("IEXPLORE.exe", "http://www.product-site.example/si3_help.htm")
    End Sub

    Private Sub tmrSchedule_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmrSchedule.Tick

        If (My.Settings.EnableSchedules = True) Then
            ' The timer may tick many times within the configured hour, so the check below limits
            ' the run to once per day.
            If My.Settings.ScheduleHour = Hour(Now) Then ' perform the schedule
                ' Recording today's date before starting the audits keeps later ticks in the same
                ' hour from starting them again.
                If (Me.LastScheduleAudit <> Date.Today) Then
                    Me.LastScheduleAudit = Date.Today

                    ' The IP-range and host schedules are independent, so both can run on the same
                    ' tick, and each resets AuditStartTime before it starts.
                    If (My.Settings.IPschedule = True) Then
                        AuditStartTime = Date.Now()
                        ScheduledAddIPRangestoList()
                    End If

                    If (My.Settings.HostSchedule = True) Then
                        AuditStartTime = Date.Now()
                        PrepareAudit()
                    End If
                End If
            End If
        End If
    End Sub

    Private Sub NotifyIcon1_MouseDoubleClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles NotifyIcon1.MouseDoubleClick
        ' Shows the form again when the tray icon is double-clicked.
        Me.Show()
    End Sub

    Private Sub Button3_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Public Sub SearchString(ByVal searchstr As String)

    End Sub

    Private Sub cmdSearch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSearch.Click
        ' In VB an empty string equals Nothing, so an empty box stops the search here.
        If txtSearchbox.Text = Nothing Then
            Exit Sub
        End If
        ' The IsBusy guard prevents a second RunWorkerAsync call while a search is still running,
        ' which would throw. The results tab is enabled and selected first so the results show up
        ' there.
        If Not BgSearch.IsBusy = True Then
            TabControl1.TabPages(5).Enabled = True
            TabControl1.SelectedIndex = 5
            BgSearch.RunWorkerAsync()
        End If
    End Sub

    Private Sub BgSearch_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles BgSearch.DoWork
        Dim filepath As String
        Dim hostname As String
        Dim FileCount As Integer = 0
        Dim auditcount As Integer = 0
        Dim temptext As String
        Dim temptext1() As String
        Dim status As Boolean = False

        Dim di As DirectoryInfo = New DirectoryInfo(AppPath & "\collectionDB")
        Dim diar1() As FileInfo = di.GetFiles("*.txt")
        Dim dra As FileInfo

        If Not txtSearchbox.Text = Nothing Then
            Cursor.Current = Cursors.WaitCursor
            ' Counts the listed files for the summary header.
            For Each dra In diar1
                FileCount = FileCount + 1
            Next
            lblInfo.Text = "Searching.."
            lvSearch.Items.Clear()
            ' The header is blanked while searching and is replaced by the summary at the end.
            lvSearch.Columns(0).Text = ""

            For Each dra In diar1
                filepath = AppPath & "\collectionDB\" & dra.Name
                If File.Exists(filepath) = True Then
                    ' The host is the file name without extension, upper-cased, so "pc01.txt"
                    ' becomes "PC01".
                    hostname = UCase(System.IO.Path.GetFileNameWithoutExtension(dra.ToString))

                    Dim t As New IO.StreamReader(filepath)
                    status = False
                    Do While t.Peek <> -1
                        temptext = t.ReadLine
                        temptext = temptext.Trim

                        ' Header and subheader lines are never listed as hits.
                        If (Not temptext.Contains("#HEAD#")) And (Not temptext.Contains("#SUBHEAD#")) Then
                            ' Lower-casing both sides makes the match case-insensitive. The text
                            ' can match anywhere in the line, but only fields 2 and 3 are shown.
                            If LCase(temptext).Contains(LCase(txtSearchbox.Text)) Then
                                temptext1 = temptext.Split(","c)
                                ' A line with fewer than four fields is padded with empty ones.
                                If temptext1.Length < 4 Then ReDim Preserve temptext1(3)
                                Dim s1 As String = hostname
                                Dim s2 As String = temptext1(2)
                                Dim s3 As String = temptext1(3)
                                ' The row columns are name, value and host, in that order.
                                lvSearch.Items.Add(New ListViewItem(New String() {s2, s3, s1}))
                                status = True
                            End If
                        End If
                    Loop
                    t.Close()
                End If
                ' A file counts once however many of its lines matched.
                If status = True Then
                    auditcount = auditcount + 1
                End If

            Next
            ' For example, hits in three of ten files give "3 of 10 audit files contains the
            ' search string".
            lvSearch.Columns(0).Text = auditcount & " of " & FileCount & " audit files contains the search string"

            If isRunningXPOrLater Then
                ' ReDim sets the upper bound to the column count, leaving one spare slot beyond
                ' the per-column tables.
                ReDim groupTables4(lvSearch.Columns.Count)
                For i As Integer = 0 To lvSearch.Columns.Count - 1 ' Create a hash table for each column.
                    groupTables4(i) = CreateGroupsTable4(i)
                Next i
                ' Index 2 is the host column, so the results are grouped by host.
                SetGroups4(2)

            End If
            Cursor.Current = Cursors.Default

        End If
    End Sub

    Private Sub txtSearchbox_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtSearchbox.KeyPress
        ' Character 13 is Enter, and pressing it takes the same path as the Search button.
        If e.KeyChar = Chr(13) Then

            If txtSearchbox.Text = Nothing Then
                Exit Sub
            End If
            If Not BgSearch.IsBusy = True Then
                TabControl1.TabPages(5).Enabled = True
                TabControl1.SelectedIndex = 5
                BgSearch.RunWorkerAsync()
            End If
        End If
    End Sub

    Private Sub ViewAuditLogsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ViewAuditLogsToolStripMenuItem.Click
        ' When the logs folder exists it is opened through the shell; otherwise the command does
        ' nothing.
        If Directory.Exists(AppPath & "\logs\") = True Then
            System.Diagnostics.Process.Start(AppPath & "\logs\")
        Else
            Exit Sub
        End If
    End Sub

    Private Sub txtSearchbox_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtSearchbox.TextChanged
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block makes sure the base class is disposed even if disposing the components
        ' throws.
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
