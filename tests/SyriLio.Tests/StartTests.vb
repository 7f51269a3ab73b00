''' <summary>
''' Checks the main window as the program first shows it, then checks the licence dialog. Both test
''' classes share the one main form from Ui.MainForm, whose start texts are captured only once. On
''' start it must show a trial title, the audited hosts under a group node, and About's status and
''' level. The licence dialog must show a request code, answer a typed key with an error box, and
''' leave the title in trial.
''' </summary>
Public Class StartTests
    <Fact>
    Public Sub OpensInTrialModeWithThePreAuditedHosts()
        Dim main As SyriLio.Form1 = Ui.MainForm()
        Dim started = Ui.StartState
        Assert.EndsWith("(trial)", started(0))
        ' Index 5 is the group node's text, so host nodes start at 6.
        Assert.Equal({"True", "Loaded 2 host(s)", "Trial", "20", "..Pre Audited"}, started.Skip(1).Take(5))
        Assert.Equal({"ALPHA", "BETA"}, started.Skip(6).OrderBy(Function(t) t))
        Ui.Run(Sub() Assert.True(main.TrialVersion))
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
                               ' The click is posted so this answer returns None first and leaves
                               ' the dialog open. The error box it raises is then closed with OK
                               ' by the branch above, and its text is collected.
                               licence.BeginInvoke(New MethodInvoker(AddressOf licence.Button1.PerformClick))
                               Return DialogResult.None
                           End Function)
        Assert.False(String.IsNullOrEmpty(code))
        Assert.Contains("Error applying license", texts)
        Ui.Run(Sub() Assert.EndsWith("(trial)", main.Text))
    End Sub
End Class
