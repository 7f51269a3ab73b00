Imports System.IO

Public Class EnumerateNetworkTests
    ''' <summary>
    ''' Opens Enumerate Network, presses the groups button, and once the enumeration has ended hands
    ''' the dialog to the step. Cross-thread use of a control throws meanwhile, as under a debugger.
    ''' </summary>
    Private Shared Sub AfterListingGroups(ByVal main As SyriLio.Form1, ByVal stepOnDialog As Action(Of SyriLio.frmEnumnet))
        ' Starts False so that the first call of the dialog step starts the enumeration, and every
        ' later call only checks whether it has ended.
        Dim started As Boolean = False
        ' With this check on, a control touched from a thread other than its own throws
        ' InvalidOperationException, so enumeration that updates the dialog from a worker fails
        ' the test.
        Control.CheckForIllegalCrossThreadCalls = True
        Try
            Ui.Run(Sub() main.EnumerateNetworkToolStripMenuItem.PerformClick(),
                   Function(dialog As Form) As DialogResult
                       Dim enumnet = DirectCast(dialog, SyriLio.frmEnumnet)
                       If Not started Then
                           started = True
                           ' Cleared before the click so that an empty list with an empty status
                           ' means the enumeration is still running, not that an earlier message
                           ' is left.
                           enumnet.ToolStripStatusLabel1.Text = ""
                           enumnet.Button1.PerformClick()
                           ' None leaves the dialog open, so the step is asked again while the
                           ' enumeration runs.
                           Return DialogResult.None
                       End If
                       ' Ended: the button is back, with groups listed or a status shown.
                       If Not enumnet.Button1.Enabled OrElse (enumnet.lv1.Items.Count = 0 AndAlso enumnet.ToolStripStatusLabel1.Text = "") Then Return DialogResult.None
                       stepOnDialog(enumnet)
                       ' Cancel closes the dialog, but only after the step has read or changed it.
                       Return DialogResult.Cancel
                   End Function)
        Finally
            ' In Finally so the check is switched off again even when the dialog step throws, and
            ' later tests keep the default.
            Control.CheckForIllegalCrossThreadCalls = False
        End Try
    End Sub

    <Fact>
    Public Sub ListsTheGroupsThenLoadsTheComputersOfTheCheckedOnes()
        Dim network As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "network-test.txt")
        ' A bracketed line starts a group and the lines after it are that group's hosts, so this
        ' file gives OFFICE with DESK1 and DESK2, and LAB with BENCH1.
        File.WriteAllLines(network, {"[OFFICE]", "DESK1", "DESK2", "[LAB]", "BENCH1"})
        ' The application reads the network list from the path in this variable, which makes the
        ' test independent of the real network.
        Environment.SetEnvironmentVariable("SYRILIO_NETWORK", network)
        Dim main As SyriLio.Form1 = Ui.MainForm()
        Dim groups As String() = Nothing
        Dim tree As String() = Nothing
        Dim status As String = Nothing
        Dim emptyStatus As String = Nothing
        AfterListingGroups(main, Sub(enumnet)
                                     groups = enumnet.lv1.Items.Cast(Of ListViewItem).Select(Function(i) i.Text).ToArray()
                                     For Each item As ListViewItem In enumnet.lv1.Items : item.Checked = True : Next
                                     enumnet.Button2.PerformClick()
                                     ' Flattens the main tree into "group/host" strings; group
                                     ' node texts carry a ".." prefix, as the expected values
                                     ' show.
                                     tree = main.Tv1.Nodes.Cast(Of TreeNode).SelectMany(Function(g) g.Nodes.Cast(Of TreeNode).Select(Function(n) g.Text & "/" & n.Text)).ToArray()
                                     status = main.lblInfo.Text
                                     ' Loading again with nothing checked must clear the tree as
                                     ' well: the status reads "Loaded 0 host(s)" and no group
                                     ' nodes are left.
                                     For Each item As ListViewItem In enumnet.lv1.Items : item.Checked = False : Next
                                     enumnet.Button2.PerformClick()
                                     emptyStatus = main.lblInfo.Text & " " & main.Tv1.Nodes.Count
                                 End Sub)
        Assert.Equal({"OFFICE", "LAB"}, groups)
        Assert.Equal({"..OFFICE/DESK1", "..OFFICE/DESK2", "..LAB/BENCH1"}, tree)
        Assert.Equal("Loaded 3 host(s)", status)
        Assert.Equal("Loaded 0 host(s) 0", emptyStatus)
    End Sub

    <Fact>
    Public Sub AFailedEnumerationIsShownAndTheButtonWorksAgain()
        Dim network As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "no-network.txt")
        ' Deleted so the enumeration fails. The test then expects an empty list, a status that
        ' names the file, and the groups button enabled again.
        File.Delete(network)
        Environment.SetEnvironmentVariable("SYRILIO_NETWORK", network)
        Dim main As SyriLio.Form1 = Ui.MainForm()
        Dim shown As String = Nothing
        AfterListingGroups(main, Sub(enumnet) shown = enumnet.lv1.Items.Count & ":" & enumnet.ToolStripStatusLabel1.Text)
        Assert.StartsWith("0:", shown)
        Assert.Contains("no-network.txt", shown)
    End Sub
End Class
