Imports System.IO

Public Class SnapshotTests
    <Fact>
    Public Sub TakesSnapshotsOfTheSummaryAndSoftwareLines()
        Dim main = Ui.MainForm()
        AppFiles.Reset()
        AppFiles.WriteAudit("PC01", "Office,1.0")
        ' The texts of the dialogs shown are collected; answering Yes confirms overwriting the
        ' snapshots.
        Dim asked = Ui.Run(Sub() main.TakeSnapshotsOfAllHostsToolStripMenuItem1.PerformClick(), Function(d) DialogResult.Yes)
        Assert.Contains(asked, Function(t) t.Contains("overwrite all existing snapshots"))
        ' Each host gets its own snapshot file under SnapshotDB. Blank lines are dropped before
        ' checking.
        Dim snapshot = File.ReadAllLines(AppFiles.InFolder("SnapshotDB/PC01.txt")).Where(Function(l) l <> "").ToArray()
        ' Only lines tagged #1# or #9# are kept, which are the summary and software lines named in
        ' the test.
        Assert.All(snapshot, Sub(l) Assert.True(l.StartsWith("#1#,") OrElse l.StartsWith("#9#,"), l))
        Assert.Contains("#1#,Hardware Summary,CPU,1x Test CPU PC01", snapshot)
        Assert.Contains("#9#,Installed Softwares (32bit),Office,1.0", snapshot)
    End Sub

    <Fact>
    Public Sub VerifyListsOnlyTheChangedHostAndShowsWhatChanged()
        Dim main = Ui.MainForm()
        AppFiles.Reset()
        AppFiles.WriteAudit("PC01", "Office,1.0")
        AppFiles.WriteAudit("PC02", "Editor,2.0")
        ' Calls the snapshot routine directly and confirms its prompt with Yes.
        Ui.Run(Sub() main.SnapShotAllHosts(), Function(d) DialogResult.Yes)
        ' Only PC01's version changes, from 1.0 to 1.1, so PC02 must not be listed.
        AppFiles.WriteAudit("PC01", "Office,1.1")
        Ui.Run(Sub()
                   main.ToolbTverifysnap.PerformClick()
                   Assert.Equal("..Change in Configuration", main.Tv1.Nodes(0).Text)
                   ' Verification replaces the tree with one group holding only the hosts that
                   ' differ from their snapshot.
                   Assert.Equal({"PC01"}, main.Tv1.Nodes(0).Nodes.Cast(Of TreeNode).Select(Function(n) n.Text))
                   main.Tv1.SelectedNode = main.Tv1.Nodes(0).Nodes(0)
                   ' Selecting a changed host switches to the third tab and lists the differing
                   ' lines, each tagged with the side it came from.
                   Assert.Equal(2, main.TabControl1.SelectedIndex)
                   Dim rows = main.lv3.Items.Cast(Of ListViewItem).Select(Function(i) i.SubItems(2).Text & ":" & i.Text & "=" & i.SubItems(1).Text)
                   Assert.Equal({"Current Configuration - PC01:Office=1.1", "Snapshot Configuration - PC01:Office=1.0"}, rows.OrderBy(Function(r) r))
               End Sub)

        ' Restoring the snapshotted content means verification finds no change, reports it, and
        ' reloads the pre-audited hosts.
        AppFiles.WriteAudit("PC01", "Office,1.0")
        Dim told = Ui.Run(Sub() main.VerifyAgainstSnapshotsToolStripMenuItem.PerformClick())
        Assert.Contains("No Change in configurations found", told)
        Ui.Run(Sub()
                   Assert.Equal("..Pre Audited", main.Tv1.Nodes(0).Text)
                   Assert.Equal(2, main.Tv1.Nodes(0).Nodes.Count)
               End Sub)
    End Sub

    <Fact>
    Public Sub VerifyFlagsAnAddedProgramAndAnAuditFileLeftWithNoSummaryOrSoftware()
        Dim main = Ui.MainForm()
        AppFiles.Reset()
        AppFiles.WriteAudit("PC01", "Office,1.0")
        AppFiles.WriteAudit("PC02", "Editor,2.0")
        Ui.Run(Sub() main.SnapShotAllHosts(), Function(d) DialogResult.Yes)
        ' PC01 gains Editor, so its only difference is a row on the current side.
        AppFiles.WriteAudit("PC01", "Office,1.0", "Editor,2.0")
        ' PC02's audit now has only a hardware header and no summary or software lines, so its
        ' snapshot lines appear only on the snapshot side.
        File.WriteAllText(AppFiles.InFolder("collectionDB/PC02.txt"), "#2#HEAD#,System Hardware")
        Ui.Run(Sub()
                   main.ToolbTverifysnap.PerformClick()
                   Dim changed = main.Tv1.Nodes(0).Nodes.Cast(Of TreeNode).ToDictionary(Function(n) n.Text)
                   Assert.Equal({"PC01", "PC02"}, changed.Keys.OrderBy(Function(h) h))
                   Dim rows = Function() main.lv3.Items.Cast(Of ListViewItem).Select(Function(i) i.SubItems(2).Text & ":" & i.Text & "=" & i.SubItems(1).Text).ToArray()
                   main.Tv1.SelectedNode = changed("PC01")
                   Assert.Equal({"Current Configuration - PC01:Editor=2.0"}, rows())
                   main.Tv1.SelectedNode = changed("PC02")
                   Assert.Contains("Snapshot Configuration - PC02:Editor=2.0", rows())
                   ' No current-side row is left for PC02, since nothing in its audit file is
                   ' compared.
                   Assert.DoesNotContain(rows(), Function(r) r.StartsWith("Current"))
               End Sub)
    End Sub
End Class

Public Class SoftwareTests
    ''' <summary>
    ''' Runs accounting as the menu does, with cross-thread use of a control throwing meanwhile, as
    ''' under a debugger.
    ''' </summary>
    Private Shared Sub RunAccounting(ByVal main As SyriLio.Form1)
        ' With this check on, accounting that touches controls from the BgSoft worker throws and
        ' fails the test.
        Control.CheckForIllegalCrossThreadCalls = True
        Try
            Ui.Run(Sub() main.EnumerateSoftwareInstallationsToolStripMenuItem1.PerformClick(), Function(d) DialogResult.Yes)
            ' Waits until BgSoft has finished before Finally turns the check off, so the whole run
            ' happens with the check on.
            Ui.WaitFor(Function() Not main.BgSoft.IsBusy)
        Finally
            Control.CheckForIllegalCrossThreadCalls = False
        End Try
        ' This status text is expected only after the accounting has finished.
        Ui.Run(Sub() Assert.Equal("Software accounting : Done.", main.lblInfo.Text))
    End Sub

    Private Shared Function Rows(ByVal list As ListView) As String()
        ' Joins every column of a row with "|" and sorts the rows, so the comparison ignores list
        ' order.
        Return list.Items.Cast(Of ListViewItem).Select(Function(i) String.Join("|", i.SubItems.Cast(Of ListViewItem.ListViewSubItem).Select(Function(s) s.Text))).OrderBy(Function(r) r).ToArray()
    End Function

    <Fact>
    Public Sub AccountingCountsEachProgramWithItsHostsLimitAndExcess()
        Dim main = Ui.MainForm()
        AppFiles.Reset()
        AppFiles.WriteAudit("PC01", "Office,1.0", "Editor,2.0")
        AppFiles.WriteAudit("PC02", "Office,1.0")
        AppFiles.WriteAudit("PC03", "Office,1.0")
        ' Each line gives a program name and its license limit, separated by a comma.
        File.WriteAllLines(AppFiles.InFolder("Liclimit.txt"), {"Office,2"})
        RunAccounting(main)
        Ui.Run(Sub()
                   ' Column 4 lists the hosts separated by spaces. Empty entries are dropped and
                   ' the names sorted before comparing.
                   Dim lists = main.lv4.Items.Cast(Of ListViewItem).ToDictionary(Function(i) i.Text, Function(i) String.Join(" ", i.SubItems(4).Text.Split({" "c}, StringSplitOptions.RemoveEmptyEntries).OrderBy(Function(h) h)))
                   ' The host column is cut off. Office has 3 copies against a limit of 2, so it
                   ' is over by 3 − 2 = 1. Editor has no limit and shows "-" twice.
                   Assert.Equal({"Editor|1|-|-", "Office|3|2|1"}, Rows(main.lv4).Select(Function(r) r.Substring(0, r.LastIndexOf("|"))))
                   Assert.Equal("PC01", lists("Editor"))
                   Assert.Equal("PC01 PC02 PC03", lists("Office"))
                   ' Two distinct programs are counted, and one of them, Office, is over its
                   ' limit.
                   Assert.Equal("2", main.lblTotalSoftwares.Text)
                   Assert.Equal("1", main.lblOutofLimit.Text)
                   Dim office = main.lv4.Items.Cast(Of ListViewItem).First(Function(i) i.Text = "Office")
                   main.lv4.FocusedItem = office
                   office.Selected = True
                   Assert.Equal("Office", main.txtSelectedSoftware.Text)
                   Assert.Equal("2", main.txtSelectedLicLimit.Text)
                   Assert.Equal({"PC01", "PC02", "PC03"}, main.lvInstalledIn.Items.Cast(Of ListViewItem).Select(Function(i) i.Text).OrderBy(Function(h) h))
               End Sub)
    End Sub

    <Fact>
    Public Sub SetSavesALimitDelRemovesItAndABadLimitSavesNothing()
        Dim main = Ui.MainForm()
        AppFiles.Reset()
        AppFiles.WriteAudit("PC01", "Editor,2.0")
        Dim limits As String = AppFiles.InFolder("Liclimit.txt")
        RunAccounting(main)
        ' An empty or non-numeric limit marks both boxes light pink and saves nothing.
        For Each bad As String In {"", "abc"}
            Ui.Run(Sub()
                       main.txtSelectedSoftware.Text = "Editor"
                       main.txtSelectedLicLimit.Text = bad
                       main.Button1.PerformClick()
                       Assert.Equal(Drawing.Color.LightPink, main.txtSelectedSoftware.BackColor)
                       Assert.Equal(Drawing.Color.LightPink, main.txtSelectedLicLimit.BackColor)
                   End Sub)
            ' No limit file may exist after either bad value.
            Assert.False(File.Exists(limits))
        Next
        Dim told = Ui.Run(Sub()
                              ' "0" is a valid limit. Editor then has 1 copy against a limit of 0
                              ' and is over by 1, as the next accounting run shows.
                              main.txtSelectedLicLimit.Text = "0"
                              main.Button1.PerformClick()
                          End Sub)
        Assert.Equal({"Saved"}, told)
        Assert.Equal({"Editor,0"}, File.ReadAllLines(limits))
        RunAccounting(main)
        Ui.Run(Sub()
                   ' The host column starts with two spaces before the first host name.
                   Assert.Equal({"Editor|1|0|1|  PC01"}, Rows(main.lv4))
                   Assert.Equal("1", main.lblOutofLimit.Text)
                   main.txtSelectedSoftware.Text = "Editor"
               End Sub)
        ' An unrelated line is added so that Del must remove only the line for Editor.
        File.AppendAllLines(limits, {"TextEditor,4"})
        told = Ui.Run(Sub() main.Button2.PerformClick())
        Assert.Equal({"Removed"}, told)
        Assert.Equal({"TextEditor,4"}, File.ReadAllLines(limits))
    End Sub

    <Fact>
    Public Sub ExportSoftwareListAsksToEnumerateFirstThenWritesTheList()
        Dim main = Ui.MainForm()
        AppFiles.Reset()
        AppFiles.WriteAudit("PC01", "Office,1.0")
        Dim csv As String = AppFiles.InFolder("software.csv")
        File.Delete(csv)
        Ui.Run(Sub() main.lv4.Items.Clear())
        ' With the software list empty, the export shows a prompt to enumerate first instead of
        ' writing a file.
        Dim told = Ui.Run(Sub() main.ExportSoftwareListToExcelToolStripMenuItem.PerformClick())
        Assert.Equal({"Please enumerate software list"}, told)
        RunAccounting(main)
        Ui.Run(Sub() main.ExportSoftwareListToCsvToolStripMenuItem.PerformClick(), Function(d) AppFiles.ChooseFile(d, csv))
        ' The CSV has a header line, then one line per program in the same column order as the
        ' list, with "-" for missing limits.
        Assert.Equal({"Title and version,Copies found,License limit,Over limit,hosts", "Office,1,-,-,  PC01"}, File.ReadAllLines(csv).Where(Function(l) l <> ""))
    End Sub
End Class

Public Class ReportTests
    <Fact>
    Public Sub TableReportHasARowAHostAndExportsToCsv()
        Dim main = Ui.MainForm()
        AppFiles.Reset()
        AppFiles.WriteAudit("PC01")
        AppFiles.WriteAudit("PC02")
        Dim csv As String = AppFiles.InFolder("hardware.csv")
        File.Delete(csv)
        ' The report is built on the BgHardwareReport worker, so the click runs through
        ' Ui.RunWorker.
        Ui.RunWorker(main.BgHardwareReport, Sub() main.ReportOfAllHostsToolStripMenuItem.PerformClick())
        Ui.Run(Sub()
                   ' Looks columns up by header text, so the test does not depend on column
                   ' positions.
                   Dim column = Function(name As String) main.lvReport.Columns.Cast(Of ColumnHeader).First(Function(c) c.Text = name).Index
                   Dim cells = main.lvReport.Items.Cast(Of ListViewItem).Select(Function(i) i.SubItems(column("Host name")).Text & ":" & i.SubItems(column("CPU")).Text & ":" & i.SubItems(column("MAC Address")).Text & ":" & i.Text)
                   ' The first column holds the audit date. The colons inside the MAC address show
                   ' up in the joined strings.
                   Assert.Equal({"PC01:1x Test CPU PC01:00:11:22:33:44:55:01/02/2026 10:00:00", "PC02:1x Test CPU PC02:00:11:22:33:44:55:01/02/2026 10:00:00"}, cells.OrderBy(Function(c) c))
               End Sub)
        Ui.Run(Sub() main.ExporttoCsv.PerformClick(), Function(d) AppFiles.ChooseFile(d, csv))
        Dim lines = File.ReadAllLines(csv).Where(Function(l) l <> "").ToArray()
        Assert.StartsWith("Audit date,Host name,Workgroup/Domain,", lines(0))
        ' One header line plus one line for each of the two hosts.
        Assert.Equal(3, lines.Length)
        ' The missing workgroup or domain is written as "-".
        Assert.Contains(lines, Function(l) l.StartsWith("01/02/2026 10:00:00,PC01,-,") AndAlso l.Contains(",1x Test CPU PC01,"))
    End Sub
End Class
