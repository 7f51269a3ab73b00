Imports System.IO

Public Class EnumerateNetworkTests
    <Fact>
    Public Sub ListsTheGroupsThenLoadsTheComputersOfTheCheckedOnes()
        Dim network As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "network-test.txt")
        File.WriteAllLines(network, {"[OFFICE]", "DESK1", "DESK2", "[LAB]", "BENCH1"})
        Environment.SetEnvironmentVariable("SYRILIO_NETWORK", network)
        Dim main As SyriLio.Form1 = Ui.MainForm()
        Dim groups As String() = Nothing
        Dim tree As String() = Nothing
        Dim status As String = Nothing
        Dim emptyStatus As String = Nothing
        Dim started As Boolean = False
        Ui.Run(Sub() main.EnumerateNetworkToolStripMenuItem.PerformClick(),
               Function(dialog As Form) As DialogResult
                   Dim enumnet = DirectCast(dialog, SyriLio.frmEnumnet)
                   If Not started Then
                       started = True
                       enumnet.Button1.PerformClick()
                       Return DialogResult.None
                   End If
                   If enumnet.lv1.Items.Count < 2 OrElse Not enumnet.Button1.Enabled Then Return DialogResult.None
                   groups = enumnet.lv1.Items.Cast(Of ListViewItem).Select(Function(i) i.Text).ToArray()
                   For Each item As ListViewItem In enumnet.lv1.Items : item.Checked = True : Next
                   enumnet.Button2.PerformClick()
                   tree = main.Tv1.Nodes.Cast(Of TreeNode).SelectMany(Function(g) g.Nodes.Cast(Of TreeNode).Select(Function(n) g.Text & "/" & n.Text)).ToArray()
                   status = main.lblInfo.Text
                   For Each item As ListViewItem In enumnet.lv1.Items : item.Checked = False : Next
                   enumnet.Button2.PerformClick()
                   emptyStatus = main.lblInfo.Text & " " & main.Tv1.Nodes.Count
                   Return DialogResult.Cancel
               End Function)
        Assert.Equal({"OFFICE", "LAB"}, groups)
        Assert.Equal({"..OFFICE/DESK1", "..OFFICE/DESK2", "..LAB/BENCH1"}, tree)
        Assert.Equal("Loaded 3 host(s)", status)
        Assert.Equal("Loaded 0 host(s) 0", emptyStatus)
    End Sub
End Class
