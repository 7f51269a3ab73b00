Imports System.IO

Public Class SettingsTests
    ''' <summary>
    ''' Key given to Crypto.Decrypt to read the saved credential line back.
    ''' </summary>
    Private Const CredentialKey As String = "ENCRYPTION_KEY_PLACEHOLDER"

    ''' <summary>
    ''' Opens Program Settings on a new dialog, as after a restart, and hands it to the step.
    ''' </summary>
    Private Shared Sub WithSettingsDialog(ByVal main As SyriLio.Form1, ByVal stepOnDialog As Func(Of SyriLio.frmSettings, Form, DialogResult))
        ' Clearing the default form instance makes the menu build a new settings dialog, so its
        ' controls show the saved settings rather than values left on an earlier dialog.
        Ui.Run(Sub() SyriLio.My.MyProject.Forms.frmSettings = Nothing)
        ' The step gets both the settings form and whichever dialog is showing, which can be a
        ' message box raised from the settings form.
        Ui.Run(Sub() main.ProgramSettingsToolStripMenuItem.PerformClick(),
               Function(d) stepOnDialog(SyriLio.My.MyProject.Forms.frmSettings, d))
    End Sub

    <Fact>
    Public Sub AuditSettingsAreSavedAndShownAgain()
        Dim main = Ui.MainForm()
        Try
            ' Changes several audit and schedule settings, then saves them, while the first dialog
            ' is open.
            WithSettingsDialog(main, Function(s, d)
                                         s.chkOSAudit.Checked = False
                                         s.chkServiceAudit.Checked = False
                                         s.MaxThreads.Value = 7
                                         s.chkEnableScheduledAudits.Checked = True
                                         s.RbIPSchedule.Checked = True
                                         s.ScheduledHour.Value = 3
                                         s.btnSaveAuditSettings.PerformClick()
                                         Return DialogResult.None
                                     End Function)
            Dim shown As String = Nothing
            WithSettingsDialog(main, Function(s, d)
                                         ' Hardware audit was never changed and stays True. Host
                                         ' schedule reads False because choosing the IP schedule
                                         ' clears its radio partner.
                                         shown = String.Join(",", s.chkOSAudit.Checked, s.chkServiceAudit.Checked, s.chkHardwareAudit.Checked,
                                                             s.MaxThreads.Value, s.chkEnableScheduledAudits.Checked, s.RbIPSchedule.Checked, s.RbHostSchedule.Checked, s.ScheduledHour.Value)
                                         Return DialogResult.Cancel
                                     End Function)
            Assert.Equal("False,False,True,7,True,True,False,3", shown)
        Finally
            ' Settings persist between tests, so the defaults are written back here and then
            ' reloaded into the main form.
            With SyriLio.My.MySettings.Default
                .OperatingSystemAudit = True : .ServicesAudit = True : .MaxThreads = "5"
                .EnableSchedules = False : .IPschedule = False : .HostSchedule = True : .ScheduleHour = 0
            End With
            Ui.Run(Sub() main.LoadSettings())
        End Try
    End Sub

    <Fact>
    Public Sub AlternateCredentialsAreListedDeletedSavedEncryptedAndReadBack()
        Dim main = Ui.MainForm()
        Dim credsFile As String = AppFiles.InFolder("Altcreads.txt")
        ' Deleted so the file holds only what this test saves.
        File.Delete(credsFile)
        Dim stage As Integer = 0
        Dim listed As String = Nothing
        Dim afterDelete As String = Nothing
        WithSettingsDialog(main, Function(s, d)
                                     ' Any dialog other than the settings form, such as a delete
                                     ' confirmation, is answered Yes.
                                     If d IsNot s Then Return DialogResult.Yes
                                     ' Counts only the calls in which the settings form itself is
                                     ' the dialog: stage 1 adds credentials, stage 2 waits, and
                                     ' later stages save.
                                     stage += 1
                                     If stage = 1 Then
                                         s.TabControl1.SelectedTab = s.TabPage2
                                         For Each cred As String() In {New String() {"admin", "secret"}, New String() {"guest", "pw"}}
                                             s.txtUsername.Text = cred(0)
                                             s.txtPassword.Text = cred(1)
                                             s.Button1.PerformClick()
                                         Next
                                         ' Checking the admin row lets the reopened dialog show
                                         ' that the checked state is saved too.
                                         s.lvAltCreds.Items(0).Checked = True
                                         ' Passwords are listed as one asterisk per character:
                                         ' "secret" shows as 6 and "pw" as 2.
                                         listed = String.Join(";", s.lvAltCreds.Items.Cast(Of ListViewItem).Select(Function(i) i.Text & "=" & i.SubItems(1).Text))
                                         s.lvAltCreds.FocusedItem = s.lvAltCreds.Items(1)
                                         ' Queued with BeginInvoke so the delete of the focused
                                         ' guest row runs after this step returns, and its
                                         ' confirmation reaches the handler and is answered Yes.
                                         s.BeginInvoke(New MethodInvoker(AddressOf s.Button2.PerformClick))
                                         Return DialogResult.None
                                     End If
                                     ' Stage 2 returns None while the queued delete runs.
                                     If stage = 2 Then Return DialogResult.None
                                     afterDelete = String.Join(";", s.lvAltCreds.Items.Cast(Of ListViewItem).Select(Function(i) i.Text))
                                     ' Saves the remaining credentials, which writes the single
                                     ' admin line checked below.
                                     s.Button3.PerformClick()
                                     Return DialogResult.None
                                 End Function)
        Assert.Equal("admin=******;guest=**", listed)
        Assert.Equal("admin", afterDelete)
        Dim saved As String() = File.ReadAllLines(credsFile)
        Assert.Single(saved)
        Assert.DoesNotContain("secret", saved(0))
        ' The saved line holds the checked flag, user name and password joined by "|", and is
        ' stored only in encrypted form. The 1 matches the admin row checked earlier.
        Assert.Equal("1|admin|secret", SyriLio.Crypto.Decrypt(saved(0), CredentialKey))

        Dim reopened As String = Nothing
        WithSettingsDialog(main, Function(s, d)
                                     s.TabControl1.SelectedTab = s.TabPage2
                                     Dim row = s.lvAltCreds.Items(0)
                                     s.lvAltCreds.FocusedItem = row
                                     ' Clicking the focused row fills the user name and password
                                     ' boxes with the decrypted values.
                                     AppFiles.Raise(s.lvAltCreds, "OnClick", EventArgs.Empty)
                                     reopened = String.Join(",", s.lvAltCreds.Items.Count, row.Text, row.Checked, row.SubItems(1).Text, s.txtUsername.Text, s.txtPassword.Text)
                                     Return DialogResult.Cancel
                                 End Function)
        Assert.Equal("1,admin,True,******,admin,secret", reopened)
        File.Delete(credsFile)
    End Sub

    <Fact>
    Public Sub ClosingHidesTheWindowAndTheTrayIconShowsItAgain()
        Dim main = Ui.MainForm()
        ' Closing hides the main window instead of ending it, and a double-click on the tray icon
        ' shows it again.
        Ui.Run(Sub() main.Close())
        Ui.Run(Sub()
                   Assert.False(main.Visible)
                   AppFiles.Raise(main.NotifyIcon1, "OnMouseDoubleClick", New MouseEventArgs(MouseButtons.Left, 2, 0, 0, 0))
                   Assert.True(main.Visible)
               End Sub)
    End Sub
End Class
