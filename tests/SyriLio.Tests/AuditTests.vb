Imports System.IO

''' <summary>
''' Two WMI host stand-ins on loopback, started once: PC01 on 127.0.0.12 takes the logon
''' identity, PC02 on 127.0.0.13 only the account auditor/secret, and its video controller reports
''' no driver date. Nothing listens on 127.0.0.14.
''' </summary>
Friend Module WmiHosts
    Public Const Open As String = "127.0.0.12"
    Public Const Guarded As String = "127.0.0.13"
    Public Const Closed As String = "127.0.0.14"
    ''' <summary>
    ''' Guards the two listeners. A second TcpListener started on the same address and port 135
    ''' would throw SocketException, because the port is already bound.
    ''' </summary>
    Private started As Boolean

    Public Sub EnsureStarted()
        If started Then Return
        ' PC02's file is derived from the sample. Renaming Name=PC01 gives it its own collection
        ' file. Prefixing each DriverDate= with # turns those lines into comments the host skips.
        ' The appended [account] section, begun with vbLf so it starts on its own line, makes the
        ' host deny everyone but auditor/secret.
        Dim sample As String = File.ReadAllText(AppFiles.InFolder("wmi-sample.txt"))
        File.WriteAllText(AppFiles.InFolder("wmi-pc01.txt"), sample)
        File.WriteAllText(AppFiles.InFolder("wmi-pc02.txt"), sample.Replace("Name=PC01", "Name=PC02").Replace("DriverDate=", "#DriverDate=") & vbLf & "[account]" & vbLf & "User=auditor" & vbLf & "Password=secret" & vbLf)
        Call New WmiHost.HostServer(Open, AppFiles.InFolder("wmi-pc01.txt")).Start()
        Call New WmiHost.HostServer(Guarded, AppFiles.InFolder("wmi-pc02.txt")).Start()
        started = True
    End Sub

    ''' <summary>
    ''' Lists the hosts in the tree by quick add, as the user types them.
    ''' </summary>
    Public Sub QuickAdd(ByVal main As SyriLio.Form1, ParamArray hosts() As String)
        Ui.Run(Sub()
                   ' The tree restarts from a single "..Pre Audited" node on each call, so hosts
                   ' from an earlier test do not carry over.
                   main.Tv1.Nodes.Clear()
                   main.Tv1.Nodes.Add("..Pre Audited")
                   main.chkAddhost.Checked = True
                   For Each host As String In hosts
                       main.txtHostnameInput.Text = host
                       ' A KeyPress of ChrW(13), the Enter key, is raised for each host while
                       ' chkAddhost is checked, as a user typing the address and pressing Enter
                       ' would.
                       AppFiles.Raise(main.txtHostnameInput, "OnKeyPress", New KeyPressEventArgs(ChrW(13)))
                   Next
                   main.chkAddhost.Checked = False
               End Sub)
    End Sub

    Public Sub WaitForAuditEnd(ByVal main As SyriLio.Form1)
        ' Returns once lblAuditTime no longer shows "--" and AuditInProg is False, with 120 passed
        ' as the limit.
        Ui.WaitFor(Function() main.lblAuditTime.Text <> "--" AndAlso Not main.AuditInProg, 120)
    End Sub

    ''' <summary>
    ''' Each row of the audit list as host=status:message.
    ''' </summary>
    Public Function AuditRows(ByVal main As SyriLio.Form1) As Dictionary(Of String, String)
        Dim rows As Dictionary(Of String, String) = Nothing
        ' Rows are keyed by their first column, so a list holding the same host twice would make
        ' ToDictionary throw ArgumentException. The abort test, which lists Open three times,
        ' reads lv1 directly instead.
        Ui.Run(Sub() rows = main.lv1.Items.Cast(Of ListViewItem).ToDictionary(Function(i) i.Text, Function(i) i.SubItems(1).Text & ":" & i.SubItems(2).Text))
        Return rows
    End Function

    Public Function Audited(ByVal name As String) As String
        ' The file is collectionDB\<name>.txt under the application folder. File.ReadAllText
        ' throws FileNotFoundException for a host that got no collection file.
        Return File.ReadAllText(Path.Combine(AppFiles.Folder, "collectionDB", name & ".txt"))
    End Function
End Module

Public Class AuditTests
    <Fact>
    Public Sub AuditsTheListedHostsIntoCollectionFilesAndALog()
        Dim main = Ui.MainForm()
        WmiHosts.EnsureStarted()
        AppFiles.Reset()
        Dim logs As String = AppFiles.InFolder("logs")
        ' Removing the logs folder leaves only this run's log, which the Single() call further
        ' down requires.
        If Directory.Exists(logs) Then Directory.Delete(logs, True)
        WmiHosts.QuickAdd(main, WmiHosts.Open, WmiHosts.Guarded, WmiHosts.Closed)
        Ui.Run(Sub() main.ToolbTStartAudit.PerformClick(), Function(d) DialogResult.Yes)
        WmiHosts.WaitForAuditEnd(main)

        Dim rows = WmiHosts.AuditRows(main)
        Assert.Equal("Finished:Audit Complete", rows(WmiHosts.Open))
        Assert.Equal("Finished:Error. Access is denied.", rows(WmiHosts.Guarded))
        Assert.Equal("Finished:Error. Port 135 not open", rows(WmiHosts.Closed))
        ' Three hosts were listed: one succeeded and two failed, the denied host and the closed
        ' one.
        Ui.Run(Sub() Assert.Equal({"3", "1", "2"}, {main.lblTotalHostsTobeAudited.Text, main.lblAuditSuccess.Text, main.lblAuditFailure.Text}))

        ' The collection file is looked up by the name the sample host reports, PC01, while the
        ' audit rows are keyed by address.
        Dim pc01 As String = WmiHosts.Audited("PC01")
        For Each section As String In {"#1#HEAD#,Summary Information", "#2#HEAD#,System Hardware", "#3#HEAD#,Processor", "#4#HEAD#,System Memory",
                                       "#5#HEAD#,Display details", "#6#HEAD#,Storage details", "#7#HEAD#,Network details", "#8#HEAD#,OS Information",
                                       "#9#HEAD#,Softwares", "#10#HEAD#,Services", "#11#HEAD#,Shared Folders", "#12#HEAD#,Hotfix details"}
            Assert.Contains(section, pc01)
        Next
        Assert.Contains("#1#,Operating system information,Product Key,BCDFG-HJKMP-QRTVW-XY234-6789B", pc01)
        Assert.Contains("#1#,Hardware Summary,Physical memory,8192 MB", pc01)
        Assert.Contains("#3#,Core Details,L2 Cache Size,1024 KB", pc01)
        Assert.Contains("#1#,Hardware Summary,Network adapter , Intel(R) Ethernet Connection (2) I219-LM", pc01)
        Assert.Contains("#7#,Network Information,IP Address,127.0.0.2", pc01)
        Assert.Contains("#9#,Installed Softwares (32bit),Text Editor,8.5", pc01)
        Assert.Contains("#9#,Installed Softwares (64bit),Office Suite,16.0.4266", pc01)
        Assert.Contains("#10#,Services - Running,Windows Update,Running", pc01)
        ' The denied host must leave no collection file behind.
        Assert.False(File.Exists(Path.Combine(AppFiles.Folder, "collectionDB", "PC02.txt")))

        ' Log lines are keyed by address. The denied host's line is not asserted, but the failure
        ' total of 2 counts it.
        Dim log As String() = File.ReadAllLines(Directory.GetFiles(logs).Single())
        Assert.Contains("127.0.0.12,Audit Complete", log)
        Assert.Contains("127.0.0.14,Error. Port 135 not open", log)
        Assert.Contains("Total audit failure = 2", log)
    End Sub

    ''' <summary>
    ''' Audits PC02 with alternate credentials on and the credential file holding the given lines.
    ''' </summary>
    Private Shared Sub AuditGuardedWithCredentials(ByVal main As SyriLio.Form1, ParamArray lines() As String)
        ' The credential file and the UseAltCredentials setting are restored in Finally, so later
        ' tests audit with the logon identity again.
        File.WriteAllLines(AppFiles.InFolder("Altcreads.txt"), lines)
        SyriLio.My.MySettings.Default.UseAltCredentials = True
        Try
            WmiHosts.QuickAdd(main, WmiHosts.Guarded)
            Ui.Run(Sub() main.PerformAuditToolStripMenuItem.PerformClick(), Function(d) DialogResult.Yes)
            WmiHosts.WaitForAuditEnd(main)
        Finally
            SyriLio.My.MySettings.Default.UseAltCredentials = False
            File.Delete(AppFiles.InFolder("Altcreads.txt"))
        End Try
    End Sub

    <Fact>
    Public Sub AuditsWithTheCheckedAlternateCredential()
        Dim main = Ui.MainForm()
        WmiHosts.EnsureStarted()
        AppFiles.Reset()
        ' A line that is not a credential record must still end in an error row. Only its "Error.
        ' " prefix is checked, not the message.
        AuditGuardedWithCredentials(main, "not a credential record")
        Assert.StartsWith("Finished:Error. ", WmiHosts.AuditRows(main)(WmiHosts.Guarded))

        ' Both records name auditor. The first, marked 0, holds a password the host would deny. A
        ' completed audit therefore shows the record marked 1 was the one used.
        AuditGuardedWithCredentials(main,
            SyriLio.Crypto.Encrypt("0|auditor|wrong", "ENCRYPTION_KEY_PLACEHOLDER"),
            SyriLio.Crypto.Encrypt("1|auditor|secret", "ENCRYPTION_KEY_PLACEHOLDER"))
        Assert.Equal("Finished:Audit Complete", WmiHosts.AuditRows(main)(WmiHosts.Guarded))
        ' PC02's file was copied from the sample, so it reports the same product key as PC01.
        Assert.Contains("#1#,Operating system information,Product Key,BCDFG-HJKMP-QRTVW-XY234-6789B", WmiHosts.Audited("PC02"))
    End Sub

    <Fact>
    Public Sub DefinesIpRangesAndAuditsTheCheckedOnes()
        Dim main = Ui.MainForm()
        WmiHosts.EnsureStarted()
        AppFiles.Reset()
        ' The range dialog starts from an empty list once the saved ranges file is gone.
        File.Delete(AppFiles.InFolder("IpRanges.txt"))
        Dim added As String = Nothing
        Ui.Run(Sub() main.ScanIPAddressRangesToolStripMenuItem.PerformClick(),
               Function(d)
                   Dim ranges = DirectCast(d, SyriLio.frmIPRange)
                   For Each range As String() In {New String() {"127.0.0.12", "127.0.0.12"}, New String() {"127.0.1.250", "127.0.2.5"}, New String() {"127.0.0.9", "127.0.0.9"}}
                       ranges.txtStartIP.Text = range(0)
                       ranges.txtEndIP.Text = range(1)
                       ranges.cmdAdd.PerformClick()
                   Next
                   ranges.LvIpList.Items(2).Selected = True
                   ranges.cmdDel.PerformClick()
                   ranges.LvIpList.Items(0).Checked = True
                   ' The list is read before Save as start-end=count, one entry per remaining row.
                   added = String.Join(";", ranges.LvIpList.Items.Cast(Of ListViewItem).Select(Function(i) i.Text & "-" & i.SubItems(1).Text & "=" & i.SubItems(2).Text))
                   ranges.cmdSave.PerformClick()
                   Return DialogResult.None
               End Function)
        Assert.Equal("127.0.0.12-127.0.0.12=1;127.0.1.250-127.0.2.5=10", added)
        Dim reopened As String = Nothing
        ' Setting the My.Forms default instance to Nothing disposes the open dialog. The next open
        ' therefore builds a new form, whose list and check marks can only come from the saved
        ' file.
        Ui.Run(Sub() SyriLio.My.MyProject.Forms.frmIPRange = Nothing)
        Ui.Run(Sub() main.ToolbTipRangeAudit.PerformClick(),
               Function(d)
                   Dim ranges = DirectCast(d, SyriLio.frmIPRange)
                   reopened = String.Join(";", ranges.LvIpList.Items.Cast(Of ListViewItem).Select(Function(i) i.Text & "=" & i.Checked))
                   Return DialogResult.Cancel
               End Function)
        Assert.Equal("127.0.0.12=True;127.0.1.250=False", reopened)

        ' The confirmation counts 1 IP, the checked single-address range, not the 10 addresses of
        ' the unchecked one.
        Dim asked = Ui.Run(Sub() main.PerformAuditIPRangesToolStripMenuItem.PerformClick(), Function(d) DialogResult.Yes)
        Assert.Equal({"Start Audit of listed [1] IPs?"}, asked)
        WmiHosts.WaitForAuditEnd(main)
        ' Only the checked range's address appears in the audit list.
        Assert.Equal({WmiHosts.Open}, WmiHosts.AuditRows(main).Keys)
        Assert.Equal("Finished:Audit Complete", WmiHosts.AuditRows(main)(WmiHosts.Open))
        File.Delete(AppFiles.InFolder("IpRanges.txt"))
    End Sub

    <Fact>
    Public Sub ARangeWithABadAddressOrThatCannotBeSavedIsReported()
        Ui.MainForm()
        Dim ranges As SyriLio.frmIPRange = Nothing
        Dim saved As String = AppFiles.InFolder("IpRanges.txt")
        File.Delete(saved)
        ' A directory with the ranges file's name makes writing that file fail, so Save must
        ' report an error. The Finally block removes the directory, which stays empty.
        Directory.CreateDirectory(saved)
        Try
            Dim told = Ui.Run(Sub()
                                  ranges = New SyriLio.frmIPRange()
                                  ranges.txtStartIP.Text = ""
                                  ranges.txtEndIP.Text = "127.0.0.5"
                                  AppFiles.Raise(ranges.cmdAdd, "OnClick", EventArgs.Empty)
                                  ranges.txtStartIP.Text = "127.0.0.1"
                                  AppFiles.Raise(ranges.cmdAdd, "OnClick", EventArgs.Empty)
                                  AppFiles.Raise(ranges.cmdSave, "OnClick", EventArgs.Empty)
                              End Sub)
            ' Exactly two messages are expected, in order: the rejected address, then the failed
            ' save. The list keeps only the valid range.
            Assert.Equal("Invalid IP address.", told(0))
            Assert.StartsWith("Error saving IP ranges.", told(1))
            Assert.Equal(2, told.Count)
            Ui.Run(Sub() Assert.Equal({"127.0.0.1"}, ranges.LvIpList.Items.Cast(Of ListViewItem).Select(Function(i) i.Text)))
        Finally
            Directory.Delete(saved)
        End Try
    End Sub

    <Fact>
    Public Sub AbortGracefullyStartsNoFurtherHosts()
        Dim main = Ui.MainForm()
        WmiHosts.EnsureStarted()
        AppFiles.Reset()
        ' With one thread, the three hosts are audited one after another, so an abort issued right
        ' after the start should leave the later rows untouched. The Finally block restores "5".
        SyriLio.My.MySettings.Default.MaxThreads = "1"
        Try
            WmiHosts.QuickAdd(main, WmiHosts.Open, WmiHosts.Open, WmiHosts.Open)
            Ui.Run(Sub() main.ToolbTStartAudit.PerformClick(), Function(d) DialogResult.Yes)
            Ui.Run(Sub() main.AbortGracefullyToolStripMenuItem.PerformClick())
            Ui.Run(Sub()
                       Assert.Equal("Audit stopped", main.lblInfo.Text)
                       Assert.False(main.AuditInProg)
                   End Sub)
            ' After the pause, the third row's status column must still be empty, showing no
            ' further host was started once the abort took effect.
            Threading.Thread.Sleep(3000)
            Ui.Run(Sub() Assert.Equal("", main.lv1.Items(2).SubItems(1).Text))
        Finally
            SyriLio.My.MySettings.Default.MaxThreads = "5"
        End Try
    End Sub

    <Fact>
    Public Sub TheScheduleStartsTheHostAuditOnceADay()
        Dim main = Ui.MainForm()
        WmiHosts.EnsureStarted()
        AppFiles.Reset()
        With SyriLio.My.MySettings.Default
            ' The schedule hour is set to the current hour with only the host schedule on, so the
            ' raised tick falls inside the scheduled hour.
            .EnableSchedules = True : .HostSchedule = True : .IPschedule = False : .ScheduleHour = Date.Now.Hour
        End With
        Try
            WmiHosts.QuickAdd(main, WmiHosts.Open)
            Ui.Run(Sub()
                       main.lv1.Items.Clear()
                       ' Dating the last scheduled audit yesterday makes the tick due. The list is
                       ' cleared so that only rows added by the schedule remain.
                       main.LastScheduleAudit = Date.Today.AddDays(-1)
                       AppFiles.Raise(main.tmrSchedule, "OnTick", EventArgs.Empty)
                   End Sub)
            WmiHosts.WaitForAuditEnd(main)
            Assert.Equal("Finished:Audit Complete", WmiHosts.AuditRows(main)(WmiHosts.Open))
            Ui.Run(Sub()
                       ' The scheduled run stamps today's date. A second tick on the same day must
                       ' add no rows.
                       Assert.Equal(Date.Today, main.LastScheduleAudit)
                       main.lv1.Items.Clear()
                       AppFiles.Raise(main.tmrSchedule, "OnTick", EventArgs.Empty)
                       Assert.Equal(0, main.lv1.Items.Count)
                   End Sub)
        Finally
            With SyriLio.My.MySettings.Default
                ' The schedule settings are put back to off, host schedule on and hour 0 for the
                ' tests that follow.
                .EnableSchedules = False : .HostSchedule = True : .ScheduleHour = 0
            End With
        End Try
    End Sub

    <Fact>
    Public Sub AnUncheckedAuditOptionLeavesItsSectionOut()
        Dim main = Ui.MainForm()
        WmiHosts.EnsureStarted()
        AppFiles.Reset()
        ' The option is restored in Finally before the asserts, so a failing assert cannot leave
        ' services auditing off for other tests.
        SyriLio.My.MySettings.Default.ServicesAudit = False
        Try
            WmiHosts.QuickAdd(main, WmiHosts.Open)
            Ui.Run(Sub() main.ToolbTStartAudit.PerformClick(), Function(d) DialogResult.Yes)
            WmiHosts.WaitForAuditEnd(main)
        Finally
            SyriLio.My.MySettings.Default.ServicesAudit = True
        End Try
        Dim pc01 As String = WmiHosts.Audited("PC01")
        ' Only the unchecked section 10 is missing. Section 11, which follows it, is still
        ' written.
        Assert.DoesNotContain("#10#HEAD#,Services", pc01)
        Assert.Contains("#11#HEAD#,Shared Folders", pc01)
    End Sub
End Class
