' Sets up the main window's list views, toolbar images and saved settings, then checks the
' ActiveLock license; the result decides the host cap MaxHost and whether trial mode applies.
' Hosts go into the Tv1 tree from the *.txt files in the collectionDB folder or from a chosen
' hosts file, and both loaders stop at MaxHost. Starting an audit copies every tree node whose
' text lacks ".." into lv1 as a row. receiveListItem then updates those rows from worker messages,
' recounts the totals, and writes a log once every row is Finished. The filter and colour-reset
' helpers walk the same tree recursively.
Imports System.IO
Imports System.ComponentModel
Imports System.Text.RegularExpressions
Imports Microsoft.Win32
Imports System.Resources
Imports System.Management
Imports ActiveLock3_6NET

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Holds ActiveLock's event notifier. Because the field is WithEvents, any Handles clauses on
    ''' it take effect when Form1_Load assigns MyActiveLock.EventNotifier to it.
    ''' </summary>
    Private WithEvents ActiveLockEventSink As ActiveLock3_6NET.ActiveLockEventNotifier


    Private Sub ToolStrip1_ItemClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles ToolStrip1.ItemClicked
    End Sub

    ''' <summary>
    ''' Cancelling the close and hiding the form keeps the window and all its state alive, so
    ''' closing it only takes it off screen.
    ''' </summary>
    Private Sub Form1_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        e.Cancel = True
        Me.Hide()
    End Sub
    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Turns off WinForms cross-thread call detection, so touching controls such as lv1 or the
        ' labels from another thread no longer raises an exception.
        Control.CheckForIllegalCrossThreadCalls = False

        'Task list
        With lv1
            ' Column order here matters: receiveListItem writes status to SubItems(1) and the
            ' message to SubItems(2), which line up with the second and third columns.
            .Dock = DockStyle.Fill
            .View = View.Details
            .GridLines = False
            .Columns.Add("Hostname", 200)
            .Columns.Add("Audit Status", 100)
            .Columns.Add("Status Message", 200)

            .Font = New Font(New System.Drawing.FontFamily("Segoe UI"), 9, FontStyle.Regular)
            .Scrollable = True

            .BorderStyle = System.Windows.Forms.BorderStyle.None
            .FullRowSelect = True
        End With

        'lv2 - software listing
        With lv2
            .Dock = DockStyle.Fill
            .View = View.Details
            .GridLines = False
            .Columns.Add("", 300)
            .Columns.Add("", 300)
            ' The third column has zero width, so it stays out of view.
            .Columns.Add("", 0)
            .Scrollable = True
            .BorderStyle = System.Windows.Forms.BorderStyle.None
            .Sorting = SortOrder.Ascending
            .FullRowSelect = True
            .Font = New Font(New System.Drawing.FontFamily("Segoe UI"), 9, FontStyle.Regular)

        End With

        'lvMenu - Audit subscription menu
        With lvMenu
            ' Clear removes any existing columns and items first, so the three columns added next
            ' are the only ones.
            .Clear()
            .Columns.Add("", 200)
            .Columns.Add("", 0)
            .Columns.Add("", 0)
            .Sorting = SortOrder.Ascending
        End With

        'lv4 - sw vs optimum license
        With lv4
            .GridLines = True
            .View = View.Details
            .Scrollable = True
            .BorderStyle = System.Windows.Forms.BorderStyle.None
            .Columns.Add("Title and version", 300)
            .Columns.Add("Copies found", 100)
            .Columns.Add("License limit", 100)
            .Columns.Add("Over limit", 100)
            .Columns.Add("hosts", 400)
            .Sorting = SortOrder.Ascending
            .Font = New Font(New System.Drawing.FontFamily("Segoe UI"), 9, FontStyle.Regular)
        End With

        'lvReport - Audit list and then softwares
        With lvReport
            .GridLines = True
            .View = View.Details
            .Scrollable = True

            .Columns.Add("Audit date", 100)
            ' These widths are only starting values; the loop below replaces every lvReport column
            ' width.
            .Columns.Add("Host name", 20)
            .Columns.Add("Workgroup/Domain", 50)
            .Columns.Add("Name", 400)
            .Columns.Add("Service pack", 400)
            .Columns.Add("Version", 400)
            .Columns.Add("Architecture", 400)
            .Columns.Add("Product Key", 400)
            .Columns.Add("CPU", 400)
            .Columns.Add("Motherboard", 400)
            .Columns.Add("Physical memory", 400)
            .Columns.Add("Video adapter", 400)
            .Columns.Add("Hard drive ", 400)
            .Columns.Add("Optical drive ", 400)
            .Columns.Add("Network adapter ", 400)
            .Columns.Add("Sound devices ", 400)
            .Columns.Add("Printer ", 400)
            .Columns.Add("MAC Address", 400)
            .Columns.Add("IP Address", 400)
            .Sorting = SortOrder.Ascending
            .Font = New Font(New System.Drawing.FontFamily("Segoe UI"), 8, FontStyle.Regular)

        End With

        ' BringToFront puts lvReport at the top of the z-order among its siblings, so with Dock
        ' Fill it is the list shown where filled controls overlap.
        lvReport.BringToFront()
        lvReport.Dock = DockStyle.Fill
        lvReport.Visible = True

        Dim col As Integer
        ' Runs after all columns exist, so it covers each of the columns added above.
        For col = 0 To lvReport.Columns.Count - 1
            ' Automatically get best sizing based on header and contents
            lvReport.Columns(col).Width = -1
        Next


        'lvSearch - search
        With lvSearch
            .Dock = DockStyle.Fill
            .View = View.Details
            .GridLines = False
            .Columns.Add("", 350)
            .Columns.Add("", 350)
            .Columns.Add("", 0)
            .Scrollable = True
            .BorderStyle = System.Windows.Forms.BorderStyle.None
            .Sorting = SortOrder.Ascending
            .FullRowSelect = True
            .Font = New Font(New System.Drawing.FontFamily("Segoe UI"), 9, FontStyle.Regular)

        End With

        ' Set the images for the tool bar options
        Me.ToolbTloadAudited.Image = img16x16.Images(5)
        Me.ToolbTEnumNetwork.Image = img16x16.Images(24)
        Me.ToolbTipRangeAudit.Image = img16x16.Images(21)
        Me.ToolbTStartAudit.Image = img16x16.Images(20)
        Me.ToolbTverifysnap.Image = img16x16.Images(22)
        ToolbTsoftwareAccounting.Image = img16x16.Images(23)

        ' Set the images for the dropdown with export formats
        Me.ToolStripDropDownButton1.Image = img16x16.Images(27)
        Me.ExporttoCsv.Image = img16x16.Images(30)
        Me.ReportOfAllHostsToolStripMenuItem.Image = img16x16.Images(30)
        Me.PrintableReportToolStripMenuItem.Image = img16x16.Images(31)
        Me.GeneratePrintableReportToolStripMenuItem.Image = img16x16.Images(31)
        Me.ExportSoftwareListToCsvToolStripMenuItem.Image = img16x16.Images(23)

        ' Set the images for the dropdown with enable network and manual add hosts
        Me.EnumerateNetworkToolStripMenuItem.Image = img16x16.Images(24)
        Me.ScanIPAddressRangesToolStripMenuItem.Image = img16x16.Images(21)
        Me.LoadPreAuditedHostsToolStripMenuItem.Image = img16x16.Images(5)
        Me.LoadFromHostsFileToolStripMenuItem.Image = img16x16.Images(35)

        ' Sized once, at load, to the tab control's width minus 3; it does not follow later
        ' resizes.
        Me.lblHostname.Width = Me.TabControl1.Width - 3
        ' Called before the license block, so the settings form and the schedule timer are
        ' prepared even if licensing fails.
        Call LoadSettings()
        'user license

        On Error GoTo license
        Dim g As New Globals
        MyActiveLock = g.NewInstance()
        With MyActiveLock
            .SoftwareName = LICENSE_ROOT
            .SoftwareVersion = "3.0"
            .SoftwarePassword = "YOUR_SOFTWARE_PASSWORD"
            .LicenseKeyType = IActiveLock.ALLicenseKeyTypes.alsRSA
            .TrialType = IActiveLock.ALTrialTypes.trialNone
            .KeyStorePath = AppPath + "\license.lic"
            .TrialHideType = CType(1, IActiveLock.ALTrialHideTypes)
            .TrialWarning = IActiveLock.ALTrialWarningTypes.trialWarningPersistent
            .SoftwareCode = "RSA1024<RSAKeyValue><Modulus>xk2SXf45uz0Ve87pxfuQ7FxAKyaPVR7HkAjz23bTBTOT5hs06YUSPfqNiGIKLZXcnDH71JAyg5N8e8P050m4by8lCqLDXb8054j3aLlghyDsLGd7zIwOb/lBBv6g71YZaM+yoecMpjQIkkmthhT4WQkaTO12hYzfspSil3AHpD8=</Modulus><Exponent>AQAB</Exponent></RSAKeyValue>"
            .LockType = CType(1, IActiveLock.ALLockTypes)
            .KeyStoreType = IActiveLock.LicStoreType.alsFile
            .LicenseFileType = IActiveLock.ALLicenseFileTypes.alsLicenseFileEncrypted

            Call VerifyActiveLockNETdll()

            strKeyStorePath = AppPath + "\license.lic"
            .KeyStorePath = strKeyStorePath

            ' Assigned before Init and Acquire, so events raised during those calls reach this
            ' form's handlers.
            ActiveLockEventSink = .EventNotifier

            'Initiate the license
            .Init(Application.StartupPath, strKeyStorePath)

            Dim strDescr As String = ""

            'Acquire the license
            .Acquire(strMsg, strRemainingTrialDays, strRemainingTrialRuns, _
                       strTrialLength, strUsedDays, strExpirationDate, _
                       strRegisteredUser, strRegisteredLevel, strLicenseClass, _
                       strMaxCount, strLicenseFileType, strDescr)
        End With

        ' A non-empty message is treated as trial use with a cap of 20 hosts. Unlike the error
        ' path, this branch neither calls LoadPreAuditedHosts nor enables the tool and menu
        ' strips.
        If strMsg <> "" Then

            Dim values As Array = strMsg.Split(vbNewLine)

            Me.Text &= " (trial)"
            TrialVersion = True
            MaxHost = 20
        Else
            About.lblReglevel.Text = strRegisteredLevel
            ' The registered level becomes the host cap that LoadPreAuditedHosts and the
            ' hosts-file loader compare their counts against.
            MaxHost = strRegisteredLevel
            About.lbllicenseStatus.Text = "Registered"
            TrialVersion = True
            llabel_purchase.Visible = False

            ToolStrip1.Enabled = True
            MenuStrip1.Enabled = True
            LoadPreAuditedHosts()

        End If
        ' Stops the normal path before it reaches the error handler below.
        Exit Sub
license:
        ' Only an error whose description matches "no valid license" through Instring switches to
        ' trial mode and loads hosts. Any other error skips both and at most shows strMsg.
        If Instring(Err.Description, "no valid license") Then
            TrialVersion = True
            Call SetTrialMode()
            Call LoadPreAuditedHosts()
        End If

        If strMsg <> "" Then MsgBox(strMsg, vbInformation)

    End Sub

    ''' <summary>
    ''' Applies the trial limits: a 20-host cap, "Trial" status in the About form, a visible
    ''' purchase link and enabled tool and menu strips.
    ''' </summary>
    Sub SetTrialMode()

        Me.Text &= " (trial)"

        About.lblReglevel.Text = "20"
        About.lbllicenseStatus.Text = "Trial"
        TrialVersion = True
        MaxHost = 20

        llabel_purchase.Visible = True

        ToolStrip1.Enabled = True
        MenuStrip1.Enabled = True


    End Sub

    ''' <summary>
    ''' Copies each stored setting into the matching frmSettings control. The schedule controls and
    ''' tmrSchedule are enabled only when scheduled audits are switched on.
    ''' </summary>
    Public Sub LoadSettings()
        'prepare default values

        If My.Settings.UseAltCredentials = True Then
            frmSettings.RadioUseAltCred.Checked = True
        Else
            frmSettings.RadioUseDefaultCred.Checked = True
        End If
        ' CInt converts the stored value to the Integer that the numeric control is given here.
        frmSettings.MaxThreads.Value = CInt(My.Settings.MaxThreads)
        frmSettings.chkHardwareAudit.Checked = My.Settings.HardwareAudit
        frmSettings.chkEnvironAudit.Checked = My.Settings.EnvironAudit
        frmSettings.chkHotfixAudit.Checked = My.Settings.HotfixAudit
        frmSettings.chkProcessAudit.Checked = My.Settings.ProcessAudit
        frmSettings.chkProgramfilesAudit.Checked = My.Settings.ProgramFilesAudit
        frmSettings.chkServiceAudit.Checked = My.Settings.ServicesAudit
        frmSettings.chkShareAudit.Checked = My.Settings.ShareAudit
        frmSettings.chkUseraccountAudit.Checked = My.Settings.UserAccountAudit
        frmSettings.chkSoftwareAudit.Checked = My.Settings.SoftwareAudit
        frmSettings.chkOSAudit.Checked = My.Settings.OperatingSystemAudit
        frmSettings.chkEnableScheduledAudits.Checked = My.Settings.EnableSchedules
        frmSettings.RbHostSchedule.Checked = My.Settings.HostSchedule
        frmSettings.RbIPSchedule.Checked = My.Settings.IPschedule
        frmSettings.ScheduledHour.Value = My.Settings.ScheduleHour

        If frmSettings.chkEnableScheduledAudits.Checked = True Then
            frmSettings.RbIPSchedule.Enabled = True
            frmSettings.RbHostSchedule.Enabled = True
            frmSettings.ScheduledHour.Enabled = True

            tmrSchedule.Enabled = True
        Else
            frmSettings.RbIPSchedule.Enabled = False
            frmSettings.RbHostSchedule.Enabled = False
            frmSettings.ScheduledHour.Enabled = False
            tmrSchedule.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds Tv1 from the collectionDB folder. Each *.txt file becomes one upper-cased host node
    ''' named after the file without its extension, so "pc01.txt" shows as "PC01". If the folder is
    ''' missing, it is created and the tree gets an empty root.
    ''' </summary>
    Public Sub LoadPreAuditedHosts()
        Dim strpath As String = AppPath + "\collectionDB\"
        Dim strItemName As String
        Dim count As Integer = 0

        If Directory.Exists(strpath) Then
            Dim di As New IO.DirectoryInfo(strpath)
            Dim aryFi As IO.FileInfo() = di.GetFiles("*.txt")
            Tv1.Nodes.Clear()
            Dim masterNode As TreeNode

            ' The root's ".." prefix is what RecurseNodes and the audit use to skip it as a group
            ' node.
            masterNode = New TreeNode("..Pre Audited")
            Tv1.Nodes.Add(masterNode)

            masterNode.ImageIndex = 5
            masterNode.StateImageIndex = 5
            masterNode.SelectedImageIndex = 5

            For Each fi As IO.FileInfo In aryFi
                count += 1

                strItemName = UCase(System.IO.Path.GetFileNameWithoutExtension(fi.ToString))
                Dim node As New TreeNode(strItemName)
                node.ImageIndex = 4
                node.SelectedImageIndex = 4
                node.StateImageIndex = 4
                masterNode.Nodes.Add(node)

                ' The cap is checked after the node is added. With MaxHost = 20 and 25 files, 20
                ' nodes load; with MaxHost = 0, one node still loads, because count is 1 at the
                ' first check.
                If count >= MaxHost Then
                    Exit For
                End If

            Next
            PictureBox1.Image = img16x16.Images(16)
            Tv1.ExpandAll()

            ' An empty root means the folder had no *.txt files, so the user is prompted to add
            ' hosts instead of selecting one.
            If masterNode.Nodes.Count = 0 Then 'db load failed
                PictureBox1.Image = img16x16.Images(16)
                lblHostname.Text = "Enumerate or add hosts.."
                lblMain.Text = "--"
            Else
                PictureBox1.Image = img16x16.Images(6)
                lblHostname.Text = "Select a host to view details.."
                lblMain.Text = "--"
            End If


            ' Marks the root and each host node as checked, reaching Checked on each child through
            ' late binding. Any exception here is swallowed, so the tree stays loaded either way.
            Try
                masterNode.Checked = True

                For Each NewNode As Object In masterNode.Nodes
                    NewNode.Checked = True
                Next
            Catch ex As Exception

            End Try

        Else
            ' With a fresh folder no files are read and count stays 0, so the label reads "Loaded
            ' 0 host(s)".
            System.IO.Directory.CreateDirectory(strpath)

            Tv1.Nodes.Clear()

            Dim masterNode As TreeNode

            masterNode = New TreeNode("..Pre Audited")
            Tv1.Nodes.Add(masterNode)

            masterNode.ImageIndex = 5
            masterNode.StateImageIndex = 5
            masterNode.SelectedImageIndex = 5

            PictureBox1.Image = img16x16.Images(16)
            lblHostname.Text = "Enumerate or add hosts.."
            lblMain.Text = "--"

        End If
        lblInfo.Text = "Loaded " & count & " host(s)"
    End Sub


    ''' <summary>
    ''' Replaces the tree with one upper-cased node per line of the chosen file, blank lines
    ''' included, under a "..HOSTS FILE" root, stopping at MaxHost as LoadPreAuditedHosts does.
    ''' Cancelling the dialog leaves the tree and lblInfo untouched.
    ''' </summary>
    Private Sub LoadFromHostsFileToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LoadFromHostsFileToolStripMenuItem.Click
        Dim count As Integer
        Dim strItemName As String

        If OpenFileDialog1.ShowDialog() = Windows.Forms.DialogResult.Cancel Then
            Exit Sub
        Else

            Dim strDBFile As String = OpenFileDialog1.FileName


            If File.Exists(strDBFile) Then
                Tv1.Nodes.Clear()
                Dim masterNode As TreeNode

                masterNode = New TreeNode("..HOSTS FILE")
                Tv1.Nodes.Add(masterNode)

                masterNode.ImageIndex = 5
                masterNode.StateImageIndex = 5
                masterNode.SelectedImageIndex = 5

                Dim hostsReader As StreamReader = New StreamReader(strDBFile)
                ' Peek returns -1 at the end of the stream, so reading stops at end of file or at
                ' the host cap, whichever comes first.
                While hostsReader.Peek() <> -1
                    strItemName = UCase(hostsReader.ReadLine())
                    Dim node As New TreeNode(strItemName)
                    node.ImageIndex = 4
                    node.SelectedImageIndex = 4
                    node.StateImageIndex = 4
                    masterNode.Nodes.Add(node)


                    count += 1
                    If count >= MaxHost Then
                        Exit While
                    End If

                End While
                hostsReader.Close()
                Tv1.ExpandAll()


            Else
                ' count is still 0 here, so the label below reports "Loaded 0 host(s)".
                MessageBox.Show("File Does Not Exist")
            End If

        End If

        lblInfo.Text = "Loaded " & count & " host(s)"

    End Sub

    Private Sub ToolStripButton2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolbTipRangeAudit.Click

        frmIPRange.ShowDialog()

    End Sub

    ''' <summary>
    ''' Does nothing while AuditInProg is True. Otherwise it resets lv1 and the counters, stamps
    ''' AuditStartTime, fills lv1 from the tree, and enables tmrThread only if at least one row was
    ''' added.
    ''' </summary>
    Private Sub PrepareAudit()
        TabControl1.SelectedIndex = 0

        If AuditInProg = True Then

        Else

            lv1.Dock = DockStyle.Fill
            lv1.Visible = True
            lv1.Items.Clear()
            lv1.SmallImageList = img16x16

            lblTotalHostsTobeAudited.Text = "--"
            lblAuditSuccess.Text = "--"
            lblAuditFailure.Text = "--"

            lblAuditTime.Text = "--"
            lblAuditinProg.Text = "--"
            ' receiveListItem subtracts this start time from the end time to show the total audit
            ' duration.
            AuditStartTime = Date.Now

            Call RecurseNodes(Tv1.Nodes)

            ' An empty lv1 means the tree held only ".." group nodes, or nothing at all.
            If lv1.Items.Count = 0 Then
                'No hosts selected
                MessageBox.Show("No hosts selected for audits.", Nothing, MessageBoxButtons.OK, MessageBoxIcon.Information)
                AuditInProg = False
                lblAuditinProg.Text = "--"
                tmrThread.Enabled = False
            Else
                tmrThread.Enabled = True
                lblInfo.Text = "Audit started"
            End If

        End If
    End Sub

    Private Sub PerformAuditToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PerformAuditToolStripMenuItem.Click

        If AuditInProg = True Then
            'already in progress

        Else
            If MessageBox.Show("Start Audit of listed hosts?", "", MessageBoxButtons.YesNo) = Windows.Forms.DialogResult.Yes Then
                Call PrepareAudit()
            End If

        End If

    End Sub


    Private Sub ToolStripButton5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolbTverifysnap.Click
        'observe diffrences

        CompareSnapShotAllHosts()
    End Sub

    ''' <summary>
    ''' Resets lv1 and the counters the same way PrepareAudit does, but without the AuditInProg
    ''' check. Its rows come from AddIPRangestoList rather than the tree, and it does not enable
    ''' tmrThread itself.
    ''' </summary>
    Private Sub PrepareIPAudit()
        TabControl1.SelectedIndex = 0

        lv1.Visible = True
        lv1.Items.Clear()
        lv1.SmallImageList = img16x16

        lblTotalHostsTobeAudited.Text = "--"
        lblAuditSuccess.Text = "--"
        lblAuditFailure.Text = "--"

        lblAuditTime.Text = "--"
        lblAuditinProg.Text = "--"

        AuditStartTime = Date.Now
        AddIPRangestoList()
    End Sub

    ''' <summary>
    ''' Walks the tree depth first and adds one lv1 row per node whose text has no "..". The Checked
    ''' state is not consulted. For a root "..Pre Audited" holding PC01 and PC02, this gives two
    ''' rows, a progress maximum of 2 and a total label of 2.
    ''' </summary>
    Private Sub RecurseNodes(ByVal col As TreeNodeCollection)

        For Each node As TreeNode In col

            'skip group nodes
            If node.Text.Contains("..") Then
                'do nothing
            Else

                ' The two empty subitems are the slots that receiveListItem later fills: status in
                ' SubItems(1) and message in SubItems(2).
                With lv1.Items.Add(node.Text, 2)
                    .SubItems.Add("")
                    .SubItems.Add("") 'Audit status

                End With


            End If

            ' Nested calls also reset the progress bar, but the outermost call runs these lines
            ' last, so its totals are the ones left.
            If node.Nodes.Count > 0 Then
                Call RecurseNodes(node.Nodes)
            End If
        Next

        ProgressBar1.Value = 0
        ProgressBar1.Maximum = lv1.Items.Count
        lblTotalHostsTobeAudited.Text = lv1.Items.Count

    End Sub

    ''' <summary>
    ''' Highlights descendants of tNode whose text matches the input, read as a regular expression.
    ''' "PC.1" matches "PC01" because "." matches any character. Upper-casing the input lines it up
    ''' with the upper-cased host names the loaders create. A malformed pattern makes Regex.IsMatch
    ''' throw.
    ''' </summary>
    Private Sub RecurseNodesFilter(ByVal tNode As TreeNode)
        Dim count As Integer

        For Each nn As TreeNode In tNode.Nodes

            If System.Text.RegularExpressions.Regex.IsMatch(nn.Text, UCase(txtHostnameInput.Text)) Then
                nn.BackColor = Color.Yellow
                count += 1
            End If
            Call RecurseNodesFilter(nn)

        Next

        lblInfo.Text = count & " host(s) found"

    End Sub

    ''' <summary>
    ''' Resets the back colour of every node below the top-level nodes. The top-level nodes keep
    ''' theirs, which matches RecurseNodesFilter colouring only descendants.
    ''' </summary>
    Private Sub ClearBackColor()
        Dim gtn As TreeNodeCollection
        gtn = Tv1.Nodes
        For Each tnCol As TreeNode In gtn
            ClearRecursive(tnCol)
        Next tnCol
    End Sub
    Private Sub ClearRecursive(ByVal treeNode As TreeNode)
        For Each tn1 As TreeNode In treeNode.Nodes
            tn1.BackColor = Color.White
            Call ClearRecursive(tn1)
        Next
    End Sub

    ''' <summary>
    ''' Applies one status update from an audit worker. Rows are matched by exact host text, so
    ''' duplicate host names all receive the same update. Each "Finished" message lowers
    ''' AssignedThreads by one.
    ''' </summary>
    Private Sub receiveListItem(ByVal HostnameStr As String, ByVal StatusStr As String, ByVal MsgStr As String)

        If StatusStr = "Finished" Then
            AssignedThreads -= 1
        End If

        ' The counters start at 0 on each call, because the totals below are rebuilt from all rows
        ' rather than adjusted.
        Dim z, place, success, failure, i As Integer
        Dim f As String
        For place = 0 To lv1.Items.Count - 1
            If lv1.Items(place).Text = HostnameStr Then

                If StatusStr = "Finished" Then
                    lv1.Items(place).SubItems(1).Text = StatusStr
                    lv1.Items(place).SubItems(2).Text = MsgStr

                    ' Among Finished rows, a message containing "Error" gets image 3, and "Ping
                    ' failure" overrides that with image 2. Any other message leaves the image as
                    ' it was.
                    If MsgStr.Contains("Error") Then
                        lv1.Items(place).ImageIndex = 3

                        If MsgStr.Contains("Ping failure") Then
                            lv1.Items(place).ImageIndex = 2
                        End If

                    End If
                End If


                ' Statuses other than "Finished" and "Working" leave the row alone, but the totals
                ' below are still recomputed.
                If StatusStr = "Working" Then
                    lv1.Items(place).SubItems(1).Text = StatusStr
                    lv1.Items(place).SubItems(2).Text = MsgStr
                    lv1.Items(place).ImageIndex = 4
                End If

            End If

        Next

        z = 0

        ProgressBar1.Minimum = 0
        ProgressBar1.Maximum = lv1.Items.Count

        For place = 0 To lv1.Items.Count - 1
            If lv1.Items(place).SubItems(1).Text = "Finished" Then
                z += 1
            End If
        Next

        ' One message can count in more than one total, for example when it contains both "Error"
        ' and "Complete". Three rows, two Finished (one "Complete", one "Error") and one Working,
        ' give progress 2, success 1, failure 1 and in progress 1.
        For place = 0 To lv1.Items.Count - 1
            Dim sta As String = lv1.Items(place).SubItems(2).Text
            If sta.Contains("Error") Then
                failure += 1
            End If
            If sta.Contains("Complete") Then
                success += 1
            End If
            If lv1.Items(place).SubItems(1).Text.Contains("Working") Then
                i += 1
            End If
        Next

        ProgressBar1.Value = z : lblAuditSuccess.Text = success.ToString
        lblAuditFailure.Text = failure.ToString : lblAuditinProg.Text = i.ToString

        ' The audit ends when every row is Finished. If lv1 is empty, z and the count are both 0,
        ' so this end path runs too.
        If z = lv1.Items.Count Then 'audit ended

            tmrThread.Enabled = False
            AuditEndTime = Date.Now

            Dim result As TimeSpan = AuditEndTime.Subtract(AuditStartTime)

            ' The days part of the TimeSpan is not in this format, so a run of 1 day and 2 hours
            ' shows as 02:00:00.
            lblAuditTime.Text = result.ToString("hh':'mm':'ss")
            ProgressBar1.Value = 0 : AuditInProg = False
            PictureBox1.Image = img16x16.Images(16)
            lblHostname.Text = "Select Host.." : lblInfo.Text = ""

            'write all to log
            Directory.CreateDirectory(AppPath + "\logs\")

            ' Each finished audit gets its own file, named from the current time to the second in
            ' the pattern yyyy-MM-dd_HH.mm.ss.
            f = AppPath + "\logs\" + Format(Now, "yyyy-MM-dd_HH.mm.ss") & ".txt"

            ' Any write failure is swallowed. The on-screen state has already been reset above, so
            ' only the log is lost.
            Try
                Using sw As New StreamWriter(f)
                    sw.Write("Audit status report - Generated by CydaVia 3.0.x" + vbNewLine)

                    sw.Write("  " + vbNewLine)
                    sw.Write("##########################################" + vbNewLine)
                    sw.Write("Audit report Time = " & Now & vbNewLine)
                    sw.Write("Total hosts audited = " & lblTotalHostsTobeAudited.Text & vbNewLine)
                    sw.Write("Total audit success = " & lblAuditSuccess.Text & vbNewLine)
                    sw.Write("Total audit failure = " & lblAuditFailure.Text & vbNewLine)
                    sw.Write("Total time taken = " & lblAuditTime.Text & vbNewLine)
                    sw.Write("##########################################" + vbNewLine)
                    sw.Write("  " + vbNewLine)

                    ' One line per row: the host name, a comma, then the message from SubItems(2).
                    For place = 0 To lv1.Items.Count - 1
                        sw.Write(lv1.Items(place).Text & "," & lv1.Items(place).SubItems(2).Text & vbNewLine)
                    Next
                End Using
            Catch exc As Exception
            End Try


        End If

    End Sub


End Class
