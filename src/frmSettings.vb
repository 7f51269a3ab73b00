''' <summary>
''' A settings dialog that keeps a list of alternate username and password pairs and saves them,
''' along with audit and schedule options, to application settings. Credentials typed into the text
''' boxes are added to the list view: the username is the item text, the password sits in the item's
''' Tag, and a masked subitem is shown. Clicking an item copies it back into the text boxes. The
''' credentials save button writes each item as one encrypted line to a file under Form1.AppPath,
''' then saves settings and closes. The audit save button copies check states and schedule values
''' into My.Settings.
''' </summary>
Public Class frmSettings

    Private Sub TabPage2_Click(sender As Object, e As EventArgs) Handles TabPage2.Click

    End Sub

    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click

        ' The radio choice is stored before the file is written, so it still reaches
        ' My.Settings.Save if writing fails, because the Catch only shows a message.
        If RadioUseAltCred.Checked Then
            My.Settings.UseAltCredentials = True
        Else
            My.Settings.UseAltCredentials = False
        End If
        'save alternate credentials to file
        Try

            Dim AltCredsFilePath As String = Form1.AppPath & "\Altcreads.txt"
            ' A StreamWriter opened on a path replaces the file, so it holds only the current
            ' list, and an empty list leaves an empty file.
            Using sw As New IO.StreamWriter(AltCredsFilePath)
                Dim data As String = ""
                For i As Integer = 0 To lvAltCreds.Items.Count - 1
                    If lvAltCreds.Items(i).Checked Then
                        ' The leading flag is 1 for a checked item and 0 otherwise, so checked
                        ' user "admin" with password "pw" becomes "1|admin|pw" before encryption.
                        data = "1" & "|" & lvAltCreds.Items(i).Text & "|" & lvAltCreds.Items(i).Tag
                    Else
                        data = "0" & "|" & lvAltCreds.Items(i).Text & "|" & lvAltCreds.Items(i).Tag
                    End If

                    ' Each line is encrypted on its own, so a reader must decrypt the file line by
                    ' line.
                    data = Crypto.Encrypt(data, "ENCRYPTION_KEY_PLACEHOLDER")
                    sw.WriteLine(data)
                Next
            End Using

        Catch ex As Exception
            MessageBox.Show("Error saving credentials. Close and try again", "CydaVia 3", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

        'save settings
        My.Settings.Save()

        Me.Close()


    End Sub

    Private Sub lvAltCreds_Click(sender As Object, e As EventArgs) Handles lvAltCreds.Click
        txtUsername.Text = lvAltCreds.FocusedItem.Text
        ' The password comes from the Tag slot that Button1 fills when the item is added.
        txtPassword.Text = CStr(lvAltCreds.Items(lvAltCreds.FocusedItem.Index).Tag)

    End Sub

    Private Sub Button1_Click_1(sender As Object, e As EventArgs) Handles Button1.Click
        lvAltCreds.Items.Add(txtUsername.Text)
        lvAltCreds.Items(lvAltCreds.Items.Count - 1).Tag = txtPassword.Text
        ' The mask has one asterisk per password character, so "abc" shows "***"; an empty
        ' password still shows "*" because PadRight never shortens a string.
        lvAltCreds.Items(lvAltCreds.Items.Count - 1).SubItems.Add("*".PadRight(txtPassword.Text.Length, "*"c))
        txtPassword.Text = ""
        txtUsername.Text = ""
    End Sub

    Private Sub Button2_Click_1(sender As Object, e As EventArgs) Handles Button2.Click
        Dim dlg As DialogResult = MessageBox.Show("Delete selected Credentials?", "", MessageBoxButtons.YesNo)
        ' The prompt appears before these checks, but an item is removed only on Yes with a
        ' focused item present.
        If lvAltCreds.Items.Count >= 1 AndAlso lvAltCreds.FocusedItem IsNot Nothing AndAlso dlg = Windows.Forms.DialogResult.Yes Then
            lvAltCreds.FocusedItem.Remove()
            txtPassword.Text = ""
            txtUsername.Text = ""
        End If

    End Sub

    Private Sub btnAddRange_Click(sender As Object, e As EventArgs)

    End Sub

    Private Sub BtnRemoveRange_Click(sender As Object, e As EventArgs)

    End Sub

    Private Sub Button4_Click(sender As Object, e As EventArgs)

    End Sub

    Private Sub TabPage3_Click(sender As Object, e As EventArgs)

    End Sub

    Private Sub btnSaveAuditSettings_Click(sender As Object, e As EventArgs) Handles btnSaveAuditSettings.Click
        My.Settings.MaxThreads = MaxThreads.Value.ToString()
        My.Settings.HardwareAudit = chkHardwareAudit.CheckState
        My.Settings.EnvironAudit = chkEnvironAudit.CheckState
        My.Settings.HotfixAudit = chkHotfixAudit.CheckState
        My.Settings.ProcessAudit = chkProcessAudit.CheckState
        My.Settings.ProgramFilesAudit = chkProgramfilesAudit.CheckState
        My.Settings.ServicesAudit = chkServiceAudit.CheckState
        My.Settings.SoftwareAudit = chkSoftwareAudit.CheckState
        My.Settings.UserAccountAudit = chkUseraccountAudit.CheckState
        My.Settings.ShareAudit = chkShareAudit.CheckState
        My.Settings.OperatingSystemAudit = chkOSAudit.CheckState
        My.Settings.EnableSchedules = chkEnableScheduledAudits.CheckState
        My.Settings.IPschedule = RbIPSchedule.Checked
        My.Settings.HostSchedule = RbHostSchedule.Checked
        ' The hour value is converted to Integer before it is stored in ScheduleHour.
        My.Settings.ScheduleHour = Convert.ToInt32(ScheduledHour.Value)
        My.Settings.Save()
        Me.Close()

    End Sub

    Private Sub BtnClearIPList_Click(sender As Object, e As EventArgs)

    End Sub

    Private Sub chkEnableScheduledAudits_CheckedChanged(sender As Object, e As EventArgs) Handles chkEnableScheduledAudits.CheckedChanged
        ' The schedule controls are enabled exactly when scheduled audits are checked.
        If chkEnableScheduledAudits.Checked = True Then
            RbIPSchedule.Enabled = True
            RbHostSchedule.Enabled = True
            ScheduledHour.Enabled = True
            Panel1.Enabled = True
            Label7.Enabled = True
        Else
            RbIPSchedule.Enabled = False
            RbHostSchedule.Enabled = False
            ScheduledHour.Enabled = False
            Panel1.Enabled = False
            Label7.Enabled = False
        End If
    End Sub
End Class
