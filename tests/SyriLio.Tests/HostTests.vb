Imports System.IO

Public Class HostTests
    ''' <summary>
    ''' Skips the group level and returns the host node texts in tree order, first group first.
    ''' </summary>
    Private Shared Function Hosts(ByVal tree As TreeView) As String()
        Return tree.Nodes.Cast(Of TreeNode).SelectMany(Function(g) g.Nodes.Cast(Of TreeNode)).Select(Function(n) n.Text).ToArray()
    End Function

    <Fact>
    Public Sub SelectingAHostShowsItsSummaryAndSectionsThenASection()
        Dim main = Ui.MainForm()
        ' The audit files are written after the reset, so the loaded hosts are only the ones this
        ' test writes.
        AppFiles.Reset()
        AppFiles.WriteAudit("PC01", "Office,1.0")
        Ui.Run(Sub()
                   main.LoadPreAuditedHosts()
                   ' Selecting a host node loads its summary at once, so the assertions that
                   ' follow run without waiting.
                   main.Tv1.SelectedNode = main.Tv1.Nodes(0).Nodes(0)
                   Assert.Equal("PC01", main.lblHostname.Text)
                   Assert.Equal("Summary Information", main.lblMain.Text)
                   ' Each summary row becomes "name=value@section", taken from columns 0, 1 and 2.
                   Dim summary = main.lv2.Items.Cast(Of ListViewItem).Select(Function(i) i.Text & "=" & i.SubItems(1).Text & "@" & i.SubItems(2).Text).ToArray()
                   Assert.Contains("CPU=1x Test CPU PC01@Hardware Summary", summary)
                   Assert.Contains("Host name=PC01@Audit Information", summary)
                   ' The model line belongs only to the System Hardware section, as the check
                   ' after selecting that section shows.
                   Assert.DoesNotContain(summary, Function(s) s.StartsWith("Model"))
                   ' Menu texts are trimmed before lookup and map to the description in column 1.
                   Dim menu = main.lvMenu.Items.Cast(Of ListViewItem).ToDictionary(Function(i) i.Text.Trim(), Function(i) i.SubItems(1).Text)
                   Assert.Equal("Basic System Summary", menu("Summary Information"))
                   Assert.Equal("Hardware Informations", menu("System Hardware"))
                   Assert.Equal("Software Informations", menu("Softwares"))

                   Dim hardware = main.lvMenu.Items.Cast(Of ListViewItem).First(Function(i) i.Text.Trim() = "System Hardware")
                   ' Focus and selection are both set, as a mouse click on the row would set them.
                   main.lvMenu.FocusedItem = hardware
                   hardware.Selected = True
                   Assert.Equal("System Hardware", main.lblMain.Text)
                   Assert.Equal({"Model=Model PC01"}, main.lv2.Items.Cast(Of ListViewItem).Select(Function(i) i.Text & "=" & i.SubItems(1).Text).ToArray())

                   ' Selecting a group node instead of a host resets the host label and empties
                   ' the section menu.
                   main.Tv1.SelectedNode = main.Tv1.Nodes(0)
                   Assert.Equal("Select Host..", main.lblHostname.Text)
                   Assert.Equal(0, main.lvMenu.Items.Count)
               End Sub)
    End Sub

    <Fact>
    Public Sub LoadsAuditedHostsAndAHostsFileUpToTheTrialCap()
        Dim main = Ui.MainForm()
        AppFiles.Reset()
        AppFiles.WriteAudit("PC01")
        AppFiles.WriteAudit("pc02")
        Dim hostsFile As String = AppFiles.InFolder("hosts-in.txt")
        ' Writes 25 host names, but only the first 20 are expected back, in file order and upper
        ' case, under a "..HOSTS FILE" group.
        File.WriteAllLines(hostsFile, Enumerable.Range(1, 25).Select(Function(i) "host" & i))
        Ui.Run(Sub()
                   ' The tree is cleared before each load so that each assertion sees only that
                   ' load's hosts.
                   main.Tv1.Nodes.Clear()
                   main.ToolbTloadAudited.PerformClick()
                   ' pc02 comes back as PC02, so names are upper-cased. The list is sorted because
                   ' load order is not part of the check.
                   Assert.Equal({"PC01", "PC02"}, Hosts(main.Tv1).OrderBy(Function(h) h))
                   main.Tv1.Nodes.Clear()
                   main.LoadPreAuditedHostsToolStripMenuItem.PerformClick()
                   Assert.Equal("Loaded 2 host(s)", main.lblInfo.Text)
               End Sub)
        ' The file dialog opened by the menu is answered by choosing hostsFile.
        Ui.Run(Sub() main.LoadFromHostsFileToolStripMenuItem.PerformClick(), Function(d) AppFiles.ChooseFile(d, hostsFile))
        Ui.Run(Sub()
                   Assert.Equal("..HOSTS FILE", main.Tv1.Nodes(0).Text)
                   Assert.Equal(Enumerable.Range(1, 20).Select(Function(i) "HOST" & i), Hosts(main.Tv1))
                   Assert.Equal("Loaded 20 host(s)", main.lblInfo.Text)
               End Sub)
    End Sub

    <Fact>
    Public Sub ExportsTheListedHostsOneALine()
        Dim main = Ui.MainForm()
        AppFiles.Reset()
        AppFiles.WriteAudit("PC01")
        AppFiles.WriteAudit("PC02")
        Dim exported As String = AppFiles.InFolder("hosts-out.txt")
        ' Deleted first so that the lines read back can only come from this export.
        File.Delete(exported)
        Ui.Run(Sub() main.LoadPreAuditedHosts())
        Ui.Run(Sub() main.ExportListedToHostsFileToolStripMenuItem.PerformClick(), Function(d) AppFiles.ChooseFile(d, exported))
        Assert.Equal({"PC01", "PC02"}, File.ReadAllLines(exported).OrderBy(Function(h) h))
    End Sub

    <Fact>
    Public Sub QuickAddsAHostAndQuickSearchHighlightsTheMatches()
        Dim main = Ui.MainForm()
        AppFiles.Reset()
        AppFiles.WriteAudit("PC01")
        AppFiles.WriteAudit("PC02")
        AppFiles.WriteAudit("SRV01")
        Ui.Run(Sub()
                   main.LoadPreAuditedHosts()
                   main.chkAddhost.Checked = True
                   main.txtHostnameInput.Text = "laptop9"
                   ' Enter (character 13) with add-host checked adds "laptop9" upper-cased as
                   ' LAPTOP9 and empties the input box.
                   AppFiles.Raise(main.txtHostnameInput, "OnKeyPress", New KeyPressEventArgs(ChrW(13)))
                   Assert.Contains("LAPTOP9", Hosts(main.Tv1))
                   Assert.Equal("", main.txtHostnameInput.Text)

                   ' Checking the filter box unchecks add-host, so typing in the box searches
                   ' instead of adding.
                   main.chkFilter.Checked = True
                   Assert.False(main.chkAddhost.Checked)
                   ' Setting the text runs the search at once. The search is case-insensitive, so
                   ' "pc0" matches PC01 and PC02 but not SRV01 or LAPTOP9, giving a count of 2.
                   main.txtHostnameInput.Text = "pc0"
                   Assert.Equal("2 host(s) found", main.lblInfo.Text)
                   ' Matches are marked by a yellow background rather than by hiding the other
                   ' nodes.
                   Dim yellow = main.Tv1.Nodes(0).Nodes.Cast(Of TreeNode).Where(Function(n) n.BackColor = Drawing.Color.Yellow).Select(Function(n) n.Text)
                   Assert.Equal({"PC01", "PC02"}, yellow.OrderBy(Function(h) h))
                   main.chkFilter.Checked = False
               End Sub)
    End Sub

    <Fact>
    Public Sub SearchListsTheMatchingLinesOfEveryAuditFile()
        Dim main = Ui.MainForm()
        AppFiles.Reset()
        AppFiles.WriteAudit("PC01", "Office,1.0")
        AppFiles.WriteAudit("PC02", "Office,2.0")
        ' The embedded line break splits PC03's software into a line "Office" with no comma and a
        ' line "Suite,1.0". The match is therefore "Office" with an empty version, and the
        ' "Suite,1.0" line does not contain the search string.
        AppFiles.WriteAudit("PC03", "Editor,3.0", "Office" & vbCrLf & "Suite,1.0")
        Ui.Run(Sub()
                   main.lvSearch.Items.Clear()
                   main.txtSearchbox.Text = ""
                   main.cmdSearch.PerformClick()
                   ' An empty search string does not start the background search.
                   Assert.False(main.BgSearch.IsBusy)
                   main.txtSearchbox.Text = "office"
               End Sub)
        ' The search runs on the BgSearch worker, so the click goes through Ui.RunWorker with that
        ' worker rather than through Ui.Run.
        Ui.RunWorker(main.BgSearch, Sub() main.cmdSearch.PerformClick())
        Ui.Run(Sub()
                   ' The column header counts the matching files: here all 3 of the 3 audit files
                   ' written above.
                   Assert.Equal("3 of 3 audit files contains the search string", main.lvSearch.Columns(0).Text)
                   Dim rows = main.lvSearch.Items.Cast(Of ListViewItem).Select(Function(i) i.SubItems(2).Text & ":" & i.Text & "=" & i.SubItems(1).Text)
                   ' Rows read "host:program=version" and are sorted because the files are
                   ' searched in no checked order.
                   Assert.Equal({"PC01:Office=1.0", "PC02:Office=2.0", "PC03:Office="}, rows.OrderBy(Function(r) r))
               End Sub)
    End Sub
End Class
