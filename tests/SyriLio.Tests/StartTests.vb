Imports System.IO

Public Class StartTests
    <Fact>
    Public Sub OpensInTrialModeWithThePreAuditedHosts()
        Dim db As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "collectionDB")
        Directory.CreateDirectory(db)
        For Each f As String In Directory.GetFiles(db) : File.Delete(f) : Next
        File.WriteAllText(Path.Combine(db, "alpha.txt"), vbCrLf & "#1#HEAD#,Summary Information")
        File.WriteAllText(Path.Combine(db, "beta.txt"), vbCrLf & "#1#HEAD#,Summary Information")

        Dim main As SyriLio.Form1 = Ui.MainForm()
        Ui.Run(Sub()
                   Assert.EndsWith("(trial)", main.Text)
                   Assert.True(main.TrialVersion)
                   Assert.True(main.llabel_purchase.Visible)
                   Assert.Equal("..Pre Audited", main.Tv1.Nodes(0).Text)
                   Assert.Equal({"ALPHA", "BETA"}, main.Tv1.Nodes(0).Nodes.Cast(Of TreeNode).Select(Function(n) n.Text).OrderBy(Function(t) t))
                   Assert.Equal("Loaded 2 host(s)", main.lblInfo.Text)
                   Assert.Equal("Trial", SyriLio.My.MyProject.Forms.About.lbllicenseStatus.Text)
                   Assert.Equal("20", SyriLio.My.MyProject.Forms.About.lblReglevel.Text)
               End Sub)
    End Sub
End Class

Public Class LicenceTests
    <Fact>
    Public Sub ApplyLicenseShowsACodeAndRefusesAnyKey()
        Dim main As SyriLio.Form1 = Ui.MainForm()
        Dim code As String = Nothing
        Dim clicked As Boolean = False
        Dim texts = Ui.Run(Sub() main.LicensingToolStripMenuItem.PerformClick(),
                           Function(dialog As Form) As DialogResult
                               Dim licence = TryCast(dialog, SyriLio.frmApplyLicense)
                               If licence Is Nothing Then Return DialogResult.OK
                               If clicked Then Return DialogResult.Cancel
                               code = licence.txtReqCodeGen.Text
                               licence.txtLibKeyIn.Text = "ANY-KEY"
                               clicked = True
                               licence.BeginInvoke(New MethodInvoker(AddressOf licence.Button1.PerformClick))
                               Return DialogResult.None
                           End Function)
        Assert.False(String.IsNullOrEmpty(code))
        Assert.Contains("Error applying license", texts)
        Ui.Run(Sub() Assert.EndsWith("(trial)", main.Text))
    End Sub
End Class
