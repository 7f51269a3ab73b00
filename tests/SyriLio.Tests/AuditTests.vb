Imports System.IO

''' <summary>
''' Two WMI host stand-ins on loopback, started once: PC01 on 127.0.0.2 takes the logon
''' identity, PC02 on 127.0.0.3 only the account auditor/secret. Nothing listens on 127.0.0.4.
''' </summary>
Friend Module WmiHosts
    Public Const Open As String = "127.0.0.2"
    Public Const Guarded As String = "127.0.0.3"
    Public Const Closed As String = "127.0.0.4"
    Private started As Boolean

    Public Sub EnsureStarted()
        If started Then Return
        Dim sample As String = File.ReadAllText(AppFiles.InFolder("wmi-sample.txt"))
        File.WriteAllText(AppFiles.InFolder("wmi-pc01.txt"), sample)
        File.WriteAllText(AppFiles.InFolder("wmi-pc02.txt"), sample.Replace("Name=PC01", "Name=PC02") & vbLf & "[account]" & vbLf & "User=auditor" & vbLf & "Password=secret" & vbLf)
        Call New WmiHost.HostServer(Open, AppFiles.InFolder("wmi-pc01.txt")).Start()
        Call New WmiHost.HostServer(Guarded, AppFiles.InFolder("wmi-pc02.txt")).Start()
        started = True
    End Sub

    ''' <summary>
    ''' Lists the hosts in the tree by quick add, as the user types them.
    ''' </summary>
    Public Sub QuickAdd(ByVal main As SyriLio.Form1, ParamArray hosts() As String)
        Ui.Run(Sub()
                   main.Tv1.Nodes.Clear()
                   main.Tv1.Nodes.Add("..Pre Audited")
                   main.chkAddhost.Checked = True
                   For Each host As String In hosts
                       main.txtHostnameInput.Text = host
                       AppFiles.Raise(main.txtHostnameInput, "OnKeyPress", New KeyPressEventArgs(ChrW(13)))
                   Next
                   main.chkAddhost.Checked = False
               End Sub)
    End Sub

    Public Sub WaitForAuditEnd(ByVal main As SyriLio.Form1)
        Ui.WaitFor(Function() main.lblAuditTime.Text <> "--" AndAlso Not main.AuditInProg, 120)
    End Sub

    ''' <summary>
    ''' Each row of the audit list as host=status:message.
    ''' </summary>
    Public Function AuditRows(ByVal main As SyriLio.Form1) As Dictionary(Of String, String)
        Dim rows As Dictionary(Of String, String) = Nothing
        Ui.Run(Sub() rows = main.lv1.Items.Cast(Of ListViewItem).ToDictionary(Function(i) i.Text, Function(i) i.SubItems(1).Text & ":" & i.SubItems(2).Text))
        Return rows
    End Function

    Public Function Audited(ByVal name As String) As String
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
        If Directory.Exists(logs) Then Directory.Delete(logs, True)
        WmiHosts.QuickAdd(main, WmiHosts.Open, WmiHosts.Guarded, WmiHosts.Closed)
        Ui.Run(Sub() main.ToolbTStartAudit.PerformClick(), Function(d) DialogResult.Yes)
        WmiHosts.WaitForAuditEnd(main)

        Dim rows = WmiHosts.AuditRows(main)
        Assert.Equal("Finished:Audit Complete", rows(WmiHosts.Open))
        Assert.Equal("Finished:Error. Access is denied.", rows(WmiHosts.Guarded))
        Assert.Equal("Finished:Error. Port 135 not open", rows(WmiHosts.Closed))
        Ui.Run(Sub() Assert.Equal({"3", "1", "2"}, {main.lblTotalHostsTobeAudited.Text, main.lblAuditSuccess.Text, main.lblAuditFailure.Text}))

        Dim pc01 As String = WmiHosts.Audited("PC01")
        For Each section As String In {"#1#HEAD#,Summary Information", "#2#HEAD#,System Hardware", "#3#HEAD#,Processor", "#4#HEAD#,System Memory",
                                       "#5#HEAD#,Display details", "#6#HEAD#,Storage details", "#7#HEAD#,Network details", "#8#HEAD#,OS Information",
                                       "#9#HEAD#,Softwares", "#10#HEAD#,Services", "#11#HEAD#,Shared Folders", "#12#HEAD#,Hotfix details"}
            Assert.Contains(section, pc01)
        Next
        Assert.Contains("#1#,Operating system information,Product Key,BCDFG-HJKMP-QRTVW-XY234-6789B", pc01)
        Assert.Contains("#1#,Hardware Summary,Physical memory,8192 MB", pc01)
        Assert.Contains("#1#,Hardware Summary,Network adapter , Intel(R) Ethernet Connection (2) I219-LM", pc01)
        Assert.Contains("#7#,Network Information,IP Address,127.0.0.2", pc01)
        Assert.Contains("#9#,Installed Softwares (32bit),Text Editor,8.5", pc01)
        Assert.Contains("#9#,Installed Softwares (64bit),Office Suite,16.0.4266", pc01)
        Assert.Contains("#10#,Services - Running,Windows Update,Running", pc01)
        Assert.False(File.Exists(Path.Combine(AppFiles.Folder, "collectionDB", "PC02.txt")))

        Dim log As String() = File.ReadAllLines(Directory.GetFiles(logs).Single())
        Assert.Contains("127.0.0.2,Audit Complete", log)
        Assert.Contains("127.0.0.4,Error. Port 135 not open", log)
        Assert.Contains("Total audit failure = 2", log)
    End Sub
End Class
