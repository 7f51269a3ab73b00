Partial Class Form1
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form1))
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.ApplicationToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ExitToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.HostsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.EnumerateNetworkToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.LoadFromHostsFileToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.LoadPreAuditedHostsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ScanIPAddressRangesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.ExportListedToHostsFileToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.OptionsFunctionsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PerformAuditToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PerformAuditIPRangesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.AbortAuditToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AbortGracefullyToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripMenuItem2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.VerifyAgainstSnapshotsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.TakeSnapshotsOfAllHostsToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.EnumerateSoftwareInstallationsToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ExportSoftwareListToExcelToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator6 = New System.Windows.Forms.ToolStripSeparator()
        Me.ProgramSettingsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ReportsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ReportOfAllHostsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.GeneratePrintableReportToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator8 = New System.Windows.Forms.ToolStripSeparator()
        Me.ViewAuditLogsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.HelpToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.OnlineHelpToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator7 = New System.Windows.Forms.ToolStripSeparator()
        Me.LicensingToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AboutToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.ProgressBar1 = New System.Windows.Forms.ToolStripProgressBar()
        Me.lblInfo = New System.Windows.Forms.ToolStripStatusLabel()
        Me.StLblHardwareReportStatus = New System.Windows.Forms.ToolStripStatusLabel()
        Me.img16x16 = New System.Windows.Forms.ImageList(Me.components)
        Me.img24x24 = New System.Windows.Forms.ImageList(Me.components)
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.tmrThread = New System.Windows.Forms.Timer(Me.components)
        Me.BgSoft = New System.ComponentModel.BackgroundWorker()
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.ToolbTloadAudited = New System.Windows.Forms.ToolStripButton()
        Me.ToolbTEnumNetwork = New System.Windows.Forms.ToolStripButton()
        Me.ToolbTipRangeAudit = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolbTStartAudit = New System.Windows.Forms.ToolStripButton()
        Me.ToolbTverifysnap = New System.Windows.Forms.ToolStripButton()
        Me.ToolbTsoftwareAccounting = New System.Windows.Forms.ToolStripButton()
        Me.TableLayoutPanel3 = New System.Windows.Forms.TableLayoutPanel()
        Me.Panel4 = New System.Windows.Forms.Panel()
        Me.chkAddhost = New System.Windows.Forms.CheckBox()
        Me.chkFilter = New System.Windows.Forms.CheckBox()
        Me.lblquickinfo = New System.Windows.Forms.Label()
        Me.txtHostnameInput = New System.Windows.Forms.TextBox()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.Audittab = New System.Windows.Forms.TabPage()
        Me.TableLayoutPanel4 = New System.Windows.Forms.TableLayoutPanel()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.lblAuditinProg = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.ListView1 = New System.Windows.Forms.ListView()
        Me.ColumnHeader2 = CType(New System.Windows.Forms.ColumnHeader(),System.Windows.Forms.ColumnHeader)
        Me.lblAuditTime = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.lblAuditFailure = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.lblAuditSuccess = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.lblTotalHostsTobeAudited = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.lv1 = New System.Windows.Forms.ListView()
        Me.AuditReportTab = New System.Windows.Forms.TabPage()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.lvMenu = New System.Windows.Forms.ListView()
        Me.lv2 = New System.Windows.Forms.ListView()
        Me.SnapTab = New System.Windows.Forms.TabPage()
        Me.SoftwareTab = New System.Windows.Forms.TabPage()
        Me.TableLayoutPanel2 = New System.Windows.Forms.TableLayoutPanel()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.ListView2 = New System.Windows.Forms.ListView()
        Me.ColumnHeader3 = CType(New System.Windows.Forms.ColumnHeader(),System.Windows.Forms.ColumnHeader)
        Me.lvInstalledIn = New System.Windows.Forms.ListView()
        Me.ColumnHeader1 = CType(New System.Windows.Forms.ColumnHeader(),System.Windows.Forms.ColumnHeader)
        Me.txtSelectedLicLimit = New System.Windows.Forms.TextBox()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.txtSelectedSoftware = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.lblOutofLimit = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.lblTotalSoftwares = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.lv4 = New System.Windows.Forms.ListView()
        Me.ReportTab = New System.Windows.Forms.TabPage()
        Me.WbReport1 = New System.Windows.Forms.WebBrowser()
        Me.lvReport = New System.Windows.Forms.ListView()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.lvSearch = New System.Windows.Forms.ListView()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.cmdSearch = New System.Windows.Forms.Button()
        Me.txtSearchbox = New System.Windows.Forms.TextBox()
        Me.ToolStrip2 = New System.Windows.Forms.ToolStrip()
        Me.ToolStripDropDownButton1 = New System.Windows.Forms.ToolStripDropDownButton()
        Me.ExporttoCsv = New System.Windows.Forms.ToolStripMenuItem()
        Me.PrintableReportToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ExportSoftwareListToCsvToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.lblHostname = New System.Windows.Forms.Label()
        Me.lblMain = New System.Windows.Forms.Label()
        Me.pbshowArrowright = New System.Windows.Forms.PictureBox()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.Tv1 = New System.Windows.Forms.TreeView()
        Me.llabel_purchase = New System.Windows.Forms.LinkLabel()
        Me.llabel_soltenia = New System.Windows.Forms.LinkLabel()
        Me.BgHardwareReport = New System.ComponentModel.BackgroundWorker()
        Me.tmrSchedule = New System.Windows.Forms.Timer(Me.components)
        Me.NotifyIcon1 = New System.Windows.Forms.NotifyIcon(Me.components)
        Me.BgSearch = New System.ComponentModel.BackgroundWorker()
        Me.MenuStrip1.SuspendLayout
        Me.StatusStrip1.SuspendLayout
        Me.ToolStrip1.SuspendLayout
        Me.TableLayoutPanel3.SuspendLayout
        Me.Panel4.SuspendLayout
        Me.TabControl1.SuspendLayout
        Me.Audittab.SuspendLayout
        Me.TableLayoutPanel4.SuspendLayout
        Me.Panel3.SuspendLayout
        Me.AuditReportTab.SuspendLayout
        Me.TableLayoutPanel1.SuspendLayout
        Me.SoftwareTab.SuspendLayout
        Me.TableLayoutPanel2.SuspendLayout
        Me.Panel2.SuspendLayout
        Me.ReportTab.SuspendLayout
        Me.TabPage1.SuspendLayout
        Me.Panel1.SuspendLayout
        Me.ToolStrip2.SuspendLayout
        CType(Me.pbshowArrowright,System.ComponentModel.ISupportInitialize).BeginInit
        CType(Me.PictureBox1,System.ComponentModel.ISupportInitialize).BeginInit
        Me.SuspendLayout
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ApplicationToolStripMenuItem, Me.HostsToolStripMenuItem, Me.OptionsFunctionsToolStripMenuItem, Me.ReportsToolStripMenuItem, Me.HelpToolStripMenuItem})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Padding = New System.Windows.Forms.Padding(7, 2, 0, 2)
        Me.MenuStrip1.Size = New System.Drawing.Size(986, 24)
        Me.MenuStrip1.TabIndex = 1
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'ApplicationToolStripMenuItem
        '
        Me.ApplicationToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ExitToolStripMenuItem})
        Me.ApplicationToolStripMenuItem.Name = "ApplicationToolStripMenuItem"
        Me.ApplicationToolStripMenuItem.Size = New System.Drawing.Size(80, 20)
        Me.ApplicationToolStripMenuItem.Text = "Application"
        '
        'ExitToolStripMenuItem
        '
        Me.ExitToolStripMenuItem.Name = "ExitToolStripMenuItem"
        Me.ExitToolStripMenuItem.Size = New System.Drawing.Size(92, 22)
        Me.ExitToolStripMenuItem.Text = "Exit"
        '
        'HostsToolStripMenuItem
        '
        Me.HostsToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.EnumerateNetworkToolStripMenuItem, Me.LoadFromHostsFileToolStripMenuItem, Me.LoadPreAuditedHostsToolStripMenuItem, Me.ScanIPAddressRangesToolStripMenuItem, Me.ToolStripSeparator2, Me.ExportListedToHostsFileToolStripMenuItem})
        Me.HostsToolStripMenuItem.Name = "HostsToolStripMenuItem"
        Me.HostsToolStripMenuItem.Size = New System.Drawing.Size(49, 20)
        Me.HostsToolStripMenuItem.Text = "Hosts"
        '
        'EnumerateNetworkToolStripMenuItem
        '
        Me.EnumerateNetworkToolStripMenuItem.Name = "EnumerateNetworkToolStripMenuItem"
        Me.EnumerateNetworkToolStripMenuItem.Size = New System.Drawing.Size(209, 22)
        Me.EnumerateNetworkToolStripMenuItem.Text = "Enumerate Network"
        '
        'LoadFromHostsFileToolStripMenuItem
        '
        Me.LoadFromHostsFileToolStripMenuItem.Name = "LoadFromHostsFileToolStripMenuItem"
        Me.LoadFromHostsFileToolStripMenuItem.Size = New System.Drawing.Size(209, 22)
        Me.LoadFromHostsFileToolStripMenuItem.Text = "Load from Hosts File"
        '
        'LoadPreAuditedHostsToolStripMenuItem
        '
        Me.LoadPreAuditedHostsToolStripMenuItem.Name = "LoadPreAuditedHostsToolStripMenuItem"
        Me.LoadPreAuditedHostsToolStripMenuItem.Size = New System.Drawing.Size(209, 22)
        Me.LoadPreAuditedHostsToolStripMenuItem.Text = "Load pre-Audited hosts"
        '
        'ScanIPAddressRangesToolStripMenuItem
        '
        Me.ScanIPAddressRangesToolStripMenuItem.Name = "ScanIPAddressRangesToolStripMenuItem"
        Me.ScanIPAddressRangesToolStripMenuItem.Size = New System.Drawing.Size(209, 22)
        Me.ScanIPAddressRangesToolStripMenuItem.Text = "Define IP Address Ranges"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(206, 6)
        '
        'ExportListedToHostsFileToolStripMenuItem
        '
        Me.ExportListedToHostsFileToolStripMenuItem.Name = "ExportListedToHostsFileToolStripMenuItem"
        Me.ExportListedToHostsFileToolStripMenuItem.Size = New System.Drawing.Size(209, 22)
        Me.ExportListedToHostsFileToolStripMenuItem.Text = "Export Listed Hosts to File"
        '
        'OptionsFunctionsToolStripMenuItem
        '
        Me.OptionsFunctionsToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.PerformAuditToolStripMenuItem, Me.PerformAuditIPRangesToolStripMenuItem, Me.ToolStripSeparator3, Me.AbortAuditToolStripMenuItem, Me.ToolStripSeparator4, Me.ToolStripMenuItem2, Me.ToolStripSeparator5, Me.ToolStripMenuItem1, Me.ToolStripSeparator6, Me.ProgramSettingsToolStripMenuItem})
        Me.OptionsFunctionsToolStripMenuItem.Name = "OptionsFunctionsToolStripMenuItem"
        Me.OptionsFunctionsToolStripMenuItem.Size = New System.Drawing.Size(71, 20)
        Me.OptionsFunctionsToolStripMenuItem.Text = "Functions"
        '
        'PerformAuditToolStripMenuItem
        '
        Me.PerformAuditToolStripMenuItem.Name = "PerformAuditToolStripMenuItem"
        Me.PerformAuditToolStripMenuItem.Size = New System.Drawing.Size(211, 22)
        Me.PerformAuditToolStripMenuItem.Text = "Perform Audit"
        '
        'PerformAuditIPRangesToolStripMenuItem
        '
        Me.PerformAuditIPRangesToolStripMenuItem.Name = "PerformAuditIPRangesToolStripMenuItem"
        Me.PerformAuditIPRangesToolStripMenuItem.Size = New System.Drawing.Size(211, 22)
        Me.PerformAuditIPRangesToolStripMenuItem.Text = "Perform Audit - IP Ranges"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(208, 6)
        '
        'AbortAuditToolStripMenuItem
        '
        Me.AbortAuditToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AbortGracefullyToolStripMenuItem})
        Me.AbortAuditToolStripMenuItem.Name = "AbortAuditToolStripMenuItem"
        Me.AbortAuditToolStripMenuItem.Size = New System.Drawing.Size(211, 22)
        Me.AbortAuditToolStripMenuItem.Text = "Abort Audit"
        '
        'AbortGracefullyToolStripMenuItem
        '
        Me.AbortGracefullyToolStripMenuItem.Name = "AbortGracefullyToolStripMenuItem"
        Me.AbortGracefullyToolStripMenuItem.Size = New System.Drawing.Size(160, 22)
        Me.AbortGracefullyToolStripMenuItem.Text = "Abort Gracefully"
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(208, 6)
        '
        'ToolStripMenuItem2
        '
        Me.ToolStripMenuItem2.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.VerifyAgainstSnapshotsToolStripMenuItem, Me.TakeSnapshotsOfAllHostsToolStripMenuItem1})
        Me.ToolStripMenuItem2.Name = "ToolStripMenuItem2"
        Me.ToolStripMenuItem2.Size = New System.Drawing.Size(211, 22)
        Me.ToolStripMenuItem2.Text = "Config Snapshot"
        '
        'VerifyAgainstSnapshotsToolStripMenuItem
        '
        Me.VerifyAgainstSnapshotsToolStripMenuItem.Name = "VerifyAgainstSnapshotsToolStripMenuItem"
        Me.VerifyAgainstSnapshotsToolStripMenuItem.Size = New System.Drawing.Size(215, 22)
        Me.VerifyAgainstSnapshotsToolStripMenuItem.Text = "Verify against Snapshots"
        '
        'TakeSnapshotsOfAllHostsToolStripMenuItem1
        '
        Me.TakeSnapshotsOfAllHostsToolStripMenuItem1.Name = "TakeSnapshotsOfAllHostsToolStripMenuItem1"
        Me.TakeSnapshotsOfAllHostsToolStripMenuItem1.Size = New System.Drawing.Size(215, 22)
        Me.TakeSnapshotsOfAllHostsToolStripMenuItem1.Text = "Take Snapshots of all hosts"
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        Me.ToolStripSeparator5.Size = New System.Drawing.Size(208, 6)
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.EnumerateSoftwareInstallationsToolStripMenuItem1, Me.ExportSoftwareListToExcelToolStripMenuItem})
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(211, 22)
        Me.ToolStripMenuItem1.Text = "Software Accounting"
        '
        'EnumerateSoftwareInstallationsToolStripMenuItem1
        '
        Me.EnumerateSoftwareInstallationsToolStripMenuItem1.Name = "EnumerateSoftwareInstallationsToolStripMenuItem1"
        Me.EnumerateSoftwareInstallationsToolStripMenuItem1.Size = New System.Drawing.Size(246, 22)
        Me.EnumerateSoftwareInstallationsToolStripMenuItem1.Text = "Enumerate Software Installations"
        '
        'ExportSoftwareListToExcelToolStripMenuItem
        '
        Me.ExportSoftwareListToExcelToolStripMenuItem.Name = "ExportSoftwareListToExcelToolStripMenuItem"
        Me.ExportSoftwareListToExcelToolStripMenuItem.Size = New System.Drawing.Size(246, 22)
        Me.ExportSoftwareListToExcelToolStripMenuItem.Text = "Export Software List to CSV"
        '
        'ToolStripSeparator6
        '
        Me.ToolStripSeparator6.Name = "ToolStripSeparator6"
        Me.ToolStripSeparator6.Size = New System.Drawing.Size(208, 6)
        '
        'ProgramSettingsToolStripMenuItem
        '
        Me.ProgramSettingsToolStripMenuItem.Name = "ProgramSettingsToolStripMenuItem"
        Me.ProgramSettingsToolStripMenuItem.Size = New System.Drawing.Size(211, 22)
        Me.ProgramSettingsToolStripMenuItem.Text = "Program Settings"
        '
        'ReportsToolStripMenuItem
        '
        Me.ReportsToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ReportOfAllHostsToolStripMenuItem, Me.GeneratePrintableReportToolStripMenuItem, Me.ToolStripSeparator8, Me.ViewAuditLogsToolStripMenuItem})
        Me.ReportsToolStripMenuItem.Name = "ReportsToolStripMenuItem"
        Me.ReportsToolStripMenuItem.Size = New System.Drawing.Size(59, 20)
        Me.ReportsToolStripMenuItem.Text = "Reports"
        '
        'ReportOfAllHostsToolStripMenuItem
        '
        Me.ReportOfAllHostsToolStripMenuItem.Name = "ReportOfAllHostsToolStripMenuItem"
        Me.ReportOfAllHostsToolStripMenuItem.Size = New System.Drawing.Size(206, 22)
        Me.ReportOfAllHostsToolStripMenuItem.Text = "Generate table report"
        '
        'GeneratePrintableReportToolStripMenuItem
        '
        Me.GeneratePrintableReportToolStripMenuItem.Name = "GeneratePrintableReportToolStripMenuItem"
        Me.GeneratePrintableReportToolStripMenuItem.Size = New System.Drawing.Size(206, 22)
        Me.GeneratePrintableReportToolStripMenuItem.Text = "Generate printable report"
        '
        'ToolStripSeparator8
        '
        Me.ToolStripSeparator8.Name = "ToolStripSeparator8"
        Me.ToolStripSeparator8.Size = New System.Drawing.Size(203, 6)
        '
        'ViewAuditLogsToolStripMenuItem
        '
        Me.ViewAuditLogsToolStripMenuItem.Name = "ViewAuditLogsToolStripMenuItem"
        Me.ViewAuditLogsToolStripMenuItem.Size = New System.Drawing.Size(206, 22)
        Me.ViewAuditLogsToolStripMenuItem.Text = "View audit logs"
        '
        'HelpToolStripMenuItem
        '
        Me.HelpToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.OnlineHelpToolStripMenuItem, Me.ToolStripSeparator7, Me.LicensingToolStripMenuItem, Me.AboutToolStripMenuItem})
        Me.HelpToolStripMenuItem.Name = "HelpToolStripMenuItem"
        Me.HelpToolStripMenuItem.Size = New System.Drawing.Size(44, 20)
        Me.HelpToolStripMenuItem.Text = "Help"
        '
        'OnlineHelpToolStripMenuItem
        '
        Me.OnlineHelpToolStripMenuItem.Name = "OnlineHelpToolStripMenuItem"
        Me.OnlineHelpToolStripMenuItem.Size = New System.Drawing.Size(236, 22)
        Me.OnlineHelpToolStripMenuItem.Text = "Open online help"
        '
        'ToolStripSeparator7
        '
        Me.ToolStripSeparator7.Name = "ToolStripSeparator7"
        Me.ToolStripSeparator7.Size = New System.Drawing.Size(233, 6)
        '
        'LicensingToolStripMenuItem
        '
        Me.LicensingToolStripMenuItem.Name = "LicensingToolStripMenuItem"
        Me.LicensingToolStripMenuItem.Size = New System.Drawing.Size(236, 22)
        Me.LicensingToolStripMenuItem.Text = "Apply license"
        '
        'AboutToolStripMenuItem
        '
        Me.AboutToolStripMenuItem.Name = "AboutToolStripMenuItem"
        Me.AboutToolStripMenuItem.Size = New System.Drawing.Size(236, 22)
        Me.AboutToolStripMenuItem.Text = "About CydaVia"
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ProgressBar1, Me.lblInfo, Me.StLblHardwareReportStatus})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 534)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Padding = New System.Windows.Forms.Padding(1, 0, 16, 0)
        Me.StatusStrip1.Size = New System.Drawing.Size(986, 24)
        Me.StatusStrip1.TabIndex = 2
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'ProgressBar1
        '
        Me.ProgressBar1.Name = "ProgressBar1"
        Me.ProgressBar1.Size = New System.Drawing.Size(117, 18)
        Me.ProgressBar1.Step = 1
        Me.ProgressBar1.Style = System.Windows.Forms.ProgressBarStyle.Continuous
        '
        'lblInfo
        '
        Me.lblInfo.Name = "lblInfo"
        Me.lblInfo.Size = New System.Drawing.Size(12, 19)
        Me.lblInfo.Text = "-"
        '
        'StLblHardwareReportStatus
        '
        Me.StLblHardwareReportStatus.Name = "StLblHardwareReportStatus"
        Me.StLblHardwareReportStatus.Size = New System.Drawing.Size(12, 19)
        Me.StLblHardwareReportStatus.Text = "-"
        '
        'img16x16
        '
        Me.img16x16.ImageStream = CType(resources.GetObject("img16x16.ImageStream"),System.Windows.Forms.ImageListStreamer)
        Me.img16x16.TransparentColor = System.Drawing.Color.Transparent
        Me.img16x16.Images.SetKeyName(0, "Alert-icon.png")
        Me.img16x16.Images.SetKeyName(1, "ok.ico")
        Me.img16x16.Images.SetKeyName(2, "computer_grey_1616.png")
        Me.img16x16.Images.SetKeyName(3, "computer_red_1616.png")
        Me.img16x16.Images.SetKeyName(4, "computer_blue_1616.png")
        Me.img16x16.Images.SetKeyName(5, "comp_comp_16x16.png")
        Me.img16x16.Images.SetKeyName(6, "computer-icon.png")
        Me.img16x16.Images.SetKeyName(7, "motherboard-icon.png")
        Me.img16x16.Images.SetKeyName(8, "processor-icon.png")
        Me.img16x16.Images.SetKeyName(9, "ddr-memory-icon.png")
        Me.img16x16.Images.SetKeyName(10, "Devices-video-display-icon.png")
        Me.img16x16.Images.SetKeyName(11, "hard-disk-icon.png")
        Me.img16x16.Images.SetKeyName(12, "network-adapter-icon.png")
        Me.img16x16.Images.SetKeyName(13, "social-windows-box-icon.png")
        Me.img16x16.Images.SetKeyName(14, "reload-icon.png")
        Me.img16x16.Images.SetKeyName(15, "report-edit-icon.png")
        Me.img16x16.Images.SetKeyName(16, "info-rhombus-icon.png")
        Me.img16x16.Images.SetKeyName(17, "application-side-boxes-icon.png")
        Me.img16x16.Images.SetKeyName(18, "Editing-Compare-icon.png")
        Me.img16x16.Images.SetKeyName(19, "Mimetypes-blank-cd-icon.png")
        Me.img16x16.Images.SetKeyName(20, "arrow-refresh-icon.png")
        Me.img16x16.Images.SetKeyName(21, "ip-icon.png")
        Me.img16x16.Images.SetKeyName(22, "price-comparison-icon.png")
        Me.img16x16.Images.SetKeyName(23, "software_list.png")
        Me.img16x16.Images.SetKeyName(24, "Places-network-workgroup-icon.png")
        Me.img16x16.Images.SetKeyName(25, "Science-Plus2-Math-icon.png")
        Me.img16x16.Images.SetKeyName(26, "filter-icon.png")
        Me.img16x16.Images.SetKeyName(27, "reports-icon.png")
        Me.img16x16.Images.SetKeyName(28, "data-table-icon.png")
        Me.img16x16.Images.SetKeyName(29, "page-white-excel-icon.png")
        Me.img16x16.Images.SetKeyName(30, "File-CSV-icon.png")
        Me.img16x16.Images.SetKeyName(31, "print-icon.png")
        Me.img16x16.Images.SetKeyName(32, "k-services-icon.png")
        Me.img16x16.Images.SetKeyName(33, "share-icon.png")
        Me.img16x16.Images.SetKeyName(34, "pill-icon.png")
        Me.img16x16.Images.SetKeyName(35, "Actions-edit-copy-icon.png")
        Me.img16x16.Images.SetKeyName(36, "Actions-zoom-out-icon.png")
        Me.img16x16.Images.SetKeyName(37, "folder-icon.png")
        Me.img16x16.Images.SetKeyName(38, "environment.png")
        Me.img16x16.Images.SetKeyName(39, "group-key-icon.png")
        Me.img16x16.Images.SetKeyName(40, "process.png")
        Me.img16x16.Images.SetKeyName(41, "Status-security-high-icon.png")
        '
        'img24x24
        '
        Me.img24x24.ImageStream = CType(resources.GetObject("img24x24.ImageStream"),System.Windows.Forms.ImageListStreamer)
        Me.img24x24.TransparentColor = System.Drawing.Color.Transparent
        Me.img24x24.Images.SetKeyName(0, "comp_comp_2424.png")
        Me.img24x24.Images.SetKeyName(1, "computer_.ico")
        Me.img24x24.Images.SetKeyName(2, "server-icon.png")
        Me.img24x24.Images.SetKeyName(3, "App-kcm-processor-cpu-icon.png")
        Me.img24x24.Images.SetKeyName(4, "Memory-icon.png")
        Me.img24x24.Images.SetKeyName(5, "motherboard-icon.png")
        '
        'tmrThread
        '
        Me.tmrThread.Interval = 1
        '
        'ToolStrip1
        '
        Me.ToolStrip1.AllowMerge = false
        Me.ToolStrip1.AutoSize = false
        Me.ToolStrip1.ImageScalingSize = New System.Drawing.Size(24, 24)
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolbTloadAudited, Me.ToolbTEnumNetwork, Me.ToolbTipRangeAudit, Me.ToolStripSeparator1, Me.ToolbTStartAudit, Me.ToolbTverifysnap, Me.ToolbTsoftwareAccounting})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 24)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(986, 40)
        Me.ToolStrip1.TabIndex = 0
        Me.ToolStrip1.Text = "ToolStrip1"
        '
        'ToolbTloadAudited
        '
        Me.ToolbTloadAudited.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.ToolbTloadAudited.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolbTloadAudited.Name = "ToolbTloadAudited"
        Me.ToolbTloadAudited.Size = New System.Drawing.Size(111, 37)
        Me.ToolbTloadAudited.Text = "Load audited hosts"
        Me.ToolbTloadAudited.ToolTipText = "Load the hosts for which audit files exist."
        '
        'ToolbTEnumNetwork
        '
        Me.ToolbTEnumNetwork.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.ToolbTEnumNetwork.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ToolbTEnumNetwork.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.ToolbTEnumNetwork.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolbTEnumNetwork.Name = "ToolbTEnumNetwork"
        Me.ToolbTEnumNetwork.Size = New System.Drawing.Size(114, 37)
        Me.ToolbTEnumNetwork.Text = "Enumerate network"
        Me.ToolbTEnumNetwork.ToolTipText = "Enumerate workgroup or domain for hosts."
        '
        'ToolbTipRangeAudit
        '
        Me.ToolbTipRangeAudit.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.ToolbTipRangeAudit.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolbTipRangeAudit.Name = "ToolbTipRangeAudit"
        Me.ToolbTipRangeAudit.Size = New System.Drawing.Size(96, 37)
        Me.ToolbTipRangeAudit.Text = "Define IP ranges"
        Me.ToolbTipRangeAudit.ToolTipText = "Define set of IP ranges to be audited."
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 40)
        '
        'ToolbTStartAudit
        '
        Me.ToolbTStartAudit.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.ToolbTStartAudit.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolbTStartAudit.Name = "ToolbTStartAudit"
        Me.ToolbTStartAudit.Size = New System.Drawing.Size(65, 37)
        Me.ToolbTStartAudit.Text = "Start audit"
        Me.ToolbTStartAudit.ToolTipText = "Start audit of all listed hosts."
        '
        'ToolbTverifysnap
        '
        Me.ToolbTverifysnap.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.ToolbTverifysnap.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolbTverifysnap.Name = "ToolbTverifysnap"
        Me.ToolbTverifysnap.Size = New System.Drawing.Size(91, 37)
        Me.ToolbTverifysnap.Text = "Verify snapshot"
        Me.ToolbTverifysnap.ToolTipText = "Verify the current audit configuration against snapshot."
        '
        'ToolbTsoftwareAccounting
        '
        Me.ToolbTsoftwareAccounting.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.ToolbTsoftwareAccounting.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolbTsoftwareAccounting.Name = "ToolbTsoftwareAccounting"
        Me.ToolbTsoftwareAccounting.Size = New System.Drawing.Size(120, 37)
        Me.ToolbTsoftwareAccounting.Text = "Software accounting"
        Me.ToolbTsoftwareAccounting.ToolTipText = "Software accounting."
        '
        'TableLayoutPanel3
        '
        Me.TableLayoutPanel3.ColumnCount = 2
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 20!))
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 80!))
        Me.TableLayoutPanel3.Controls.Add(Me.Panel4, 0, 0)
        Me.TableLayoutPanel3.Controls.Add(Me.TabControl1, 1, 1)
        Me.TableLayoutPanel3.Controls.Add(Me.Panel1, 1, 0)
        Me.TableLayoutPanel3.Controls.Add(Me.Tv1, 0, 1)
        Me.TableLayoutPanel3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel3.Location = New System.Drawing.Point(0, 64)
        Me.TableLayoutPanel3.Name = "TableLayoutPanel3"
        Me.TableLayoutPanel3.RowCount = 2
        Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 10!))
        Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 90!))
        Me.TableLayoutPanel3.Size = New System.Drawing.Size(986, 470)
        Me.TableLayoutPanel3.TabIndex = 4
        '
        'Panel4
        '
        Me.Panel4.BackColor = System.Drawing.Color.LightSkyBlue
        Me.Panel4.Controls.Add(Me.chkAddhost)
        Me.Panel4.Controls.Add(Me.chkFilter)
        Me.Panel4.Controls.Add(Me.lblquickinfo)
        Me.Panel4.Controls.Add(Me.txtHostnameInput)
        Me.Panel4.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel4.Location = New System.Drawing.Point(0, 0)
        Me.Panel4.Margin = New System.Windows.Forms.Padding(0, 0, 1, 0)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(196, 47)
        Me.Panel4.TabIndex = 5
        '
        'chkAddhost
        '
        Me.chkAddhost.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.chkAddhost.Appearance = System.Windows.Forms.Appearance.Button
        Me.chkAddhost.AutoSize = true
        Me.chkAddhost.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.chkAddhost.Checked = true
        Me.chkAddhost.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkAddhost.Image = CType(resources.GetObject("chkAddhost.Image"),System.Drawing.Image)
        Me.chkAddhost.Location = New System.Drawing.Point(143, 19)
        Me.chkAddhost.Name = "chkAddhost"
        Me.chkAddhost.Size = New System.Drawing.Size(22, 22)
        Me.chkAddhost.TabIndex = 6
        Me.chkAddhost.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.chkAddhost.UseVisualStyleBackColor = true
        '
        'chkFilter
        '
        Me.chkFilter.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.chkFilter.Appearance = System.Windows.Forms.Appearance.Button
        Me.chkFilter.AutoSize = true
        Me.chkFilter.Image = CType(resources.GetObject("chkFilter.Image"),System.Drawing.Image)
        Me.chkFilter.Location = New System.Drawing.Point(171, 19)
        Me.chkFilter.Name = "chkFilter"
        Me.chkFilter.Size = New System.Drawing.Size(22, 22)
        Me.chkFilter.TabIndex = 5
        Me.chkFilter.UseVisualStyleBackColor = true
        '
        'lblquickinfo
        '
        Me.lblquickinfo.AutoSize = true
        Me.lblquickinfo.Location = New System.Drawing.Point(0, 2)
        Me.lblquickinfo.Name = "lblquickinfo"
        Me.lblquickinfo.Size = New System.Drawing.Size(87, 15)
        Me.lblquickinfo.TabIndex = 4
        Me.lblquickinfo.Text = "Quick add host"
        '
        'txtHostnameInput
        '
        Me.txtHostnameInput.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.txtHostnameInput.Location = New System.Drawing.Point(3, 18)
        Me.txtHostnameInput.Name = "txtHostnameInput"
        Me.txtHostnameInput.Size = New System.Drawing.Size(134, 23)
        Me.txtHostnameInput.TabIndex = 0
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.Audittab)
        Me.TabControl1.Controls.Add(Me.AuditReportTab)
        Me.TabControl1.Controls.Add(Me.SnapTab)
        Me.TabControl1.Controls.Add(Me.SoftwareTab)
        Me.TabControl1.Controls.Add(Me.ReportTab)
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabControl1.Font = New System.Drawing.Font("Segoe UI", 9!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.TabControl1.ImageList = Me.img16x16
        Me.TabControl1.Location = New System.Drawing.Point(198, 48)
        Me.TabControl1.Margin = New System.Windows.Forms.Padding(1)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(787, 421)
        Me.TabControl1.TabIndex = 13
        '
        'Audittab
        '
        Me.Audittab.Controls.Add(Me.TableLayoutPanel4)
        Me.Audittab.Font = New System.Drawing.Font("Segoe UI", 9!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.Audittab.ImageIndex = 20
        Me.Audittab.Location = New System.Drawing.Point(4, 24)
        Me.Audittab.Name = "Audittab"
        Me.Audittab.Size = New System.Drawing.Size(779, 393)
        Me.Audittab.TabIndex = 0
        Me.Audittab.Text = "Audit Stats"
        Me.Audittab.UseVisualStyleBackColor = true
        '
        'TableLayoutPanel4
        '
        Me.TableLayoutPanel4.AutoSize = true
        Me.TableLayoutPanel4.ColumnCount = 2
        Me.TableLayoutPanel4.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 75!))
        Me.TableLayoutPanel4.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25!))
        Me.TableLayoutPanel4.Controls.Add(Me.Panel3, 1, 0)
        Me.TableLayoutPanel4.Controls.Add(Me.lv1, 0, 0)
        Me.TableLayoutPanel4.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel4.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel4.Margin = New System.Windows.Forms.Padding(0)
        Me.TableLayoutPanel4.Name = "TableLayoutPanel4"
        Me.TableLayoutPanel4.RowCount = 1
        Me.TableLayoutPanel4.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100!))
        Me.TableLayoutPanel4.Size = New System.Drawing.Size(779, 393)
        Me.TableLayoutPanel4.TabIndex = 0
        '
        'Panel3
        '
        Me.Panel3.BackColor = System.Drawing.Color.FromArgb(CType(CType(224,Byte),Integer), CType(CType(224,Byte),Integer), CType(CType(224,Byte),Integer))
        Me.Panel3.Controls.Add(Me.lblAuditinProg)
        Me.Panel3.Controls.Add(Me.Label8)
        Me.Panel3.Controls.Add(Me.ListView1)
        Me.Panel3.Controls.Add(Me.lblAuditTime)
        Me.Panel3.Controls.Add(Me.Label13)
        Me.Panel3.Controls.Add(Me.lblAuditFailure)
        Me.Panel3.Controls.Add(Me.Label5)
        Me.Panel3.Controls.Add(Me.lblAuditSuccess)
        Me.Panel3.Controls.Add(Me.Label7)
        Me.Panel3.Controls.Add(Me.lblTotalHostsTobeAudited)
        Me.Panel3.Controls.Add(Me.Label9)
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel3.Location = New System.Drawing.Point(587, 3)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(189, 387)
        Me.Panel3.TabIndex = 1
        '
        'lblAuditinProg
        '
        Me.lblAuditinProg.AutoSize = true
        Me.lblAuditinProg.Font = New System.Drawing.Font("Segoe UI", 9!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.lblAuditinProg.Location = New System.Drawing.Point(121, 113)
        Me.lblAuditinProg.Name = "lblAuditinProg"
        Me.lblAuditinProg.Size = New System.Drawing.Size(17, 15)
        Me.lblAuditinProg.TabIndex = 21
        Me.lblAuditinProg.Text = "--"
        '
        'Label8
        '
        Me.Label8.AutoSize = true
        Me.Label8.Font = New System.Drawing.Font("Segoe UI", 9!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.Label8.Location = New System.Drawing.Point(3, 113)
        Me.Label8.Name = "Label8"
        Me.Label8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label8.Size = New System.Drawing.Size(103, 15)
        Me.Label8.TabIndex = 20
        Me.Label8.Text = "Audit in Progress :"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'ListView1
        '
        Me.ListView1.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.ListView1.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader2})
        Me.ListView1.Dock = System.Windows.Forms.DockStyle.Top
        Me.ListView1.ForeColor = System.Drawing.Color.Blue
        Me.ListView1.Location = New System.Drawing.Point(0, 0)
        Me.ListView1.Name = "ListView1"
        Me.ListView1.Scrollable = false
        Me.ListView1.Size = New System.Drawing.Size(189, 25)
        Me.ListView1.TabIndex = 19
        Me.ListView1.UseCompatibleStateImageBehavior = false
        Me.ListView1.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader2
        '
        Me.ColumnHeader2.Text = "Audit Status"
        Me.ColumnHeader2.Width = 300
        '
        'lblAuditTime
        '
        Me.lblAuditTime.AutoSize = true
        Me.lblAuditTime.Font = New System.Drawing.Font("Segoe UI", 9!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.lblAuditTime.Location = New System.Drawing.Point(121, 142)
        Me.lblAuditTime.Name = "lblAuditTime"
        Me.lblAuditTime.Size = New System.Drawing.Size(17, 15)
        Me.lblAuditTime.TabIndex = 18
        Me.lblAuditTime.Text = "--"
        '
        'Label13
        '
        Me.Label13.AutoSize = true
        Me.Label13.Font = New System.Drawing.Font("Segoe UI", 9!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.Label13.Location = New System.Drawing.Point(39, 141)
        Me.Label13.Name = "Label13"
        Me.Label13.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label13.Size = New System.Drawing.Size(66, 15)
        Me.Label13.TabIndex = 17
        Me.Label13.Text = "Total time :"
        Me.Label13.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblAuditFailure
        '
        Me.lblAuditFailure.AutoSize = true
        Me.lblAuditFailure.Font = New System.Drawing.Font("Segoe UI", 9!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.lblAuditFailure.Location = New System.Drawing.Point(121, 87)
        Me.lblAuditFailure.Name = "lblAuditFailure"
        Me.lblAuditFailure.Size = New System.Drawing.Size(17, 15)
        Me.lblAuditFailure.TabIndex = 16
        Me.lblAuditFailure.Text = "--"
        '
        'Label5
        '
        Me.Label5.AutoSize = true
        Me.Label5.Font = New System.Drawing.Font("Segoe UI", 9!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.Label5.Location = New System.Drawing.Point(28, 87)
        Me.Label5.Name = "Label5"
        Me.Label5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label5.Size = New System.Drawing.Size(78, 15)
        Me.Label5.TabIndex = 15
        Me.Label5.Text = "Audit failure :"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblAuditSuccess
        '
        Me.lblAuditSuccess.AutoSize = true
        Me.lblAuditSuccess.Font = New System.Drawing.Font("Segoe UI", 9!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.lblAuditSuccess.Location = New System.Drawing.Point(121, 63)
        Me.lblAuditSuccess.Name = "lblAuditSuccess"
        Me.lblAuditSuccess.Size = New System.Drawing.Size(17, 15)
        Me.lblAuditSuccess.TabIndex = 7
        Me.lblAuditSuccess.Text = "--"
        '
        'Label7
        '
        Me.Label7.AutoSize = true
        Me.Label7.Font = New System.Drawing.Font("Segoe UI", 9!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.Label7.Location = New System.Drawing.Point(21, 63)
        Me.Label7.Name = "Label7"
        Me.Label7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label7.Size = New System.Drawing.Size(85, 15)
        Me.Label7.TabIndex = 6
        Me.Label7.Text = "Audit success :"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblTotalHostsTobeAudited
        '
        Me.lblTotalHostsTobeAudited.AutoSize = true
        Me.lblTotalHostsTobeAudited.Font = New System.Drawing.Font("Segoe UI", 9!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.lblTotalHostsTobeAudited.Location = New System.Drawing.Point(121, 38)
        Me.lblTotalHostsTobeAudited.Name = "lblTotalHostsTobeAudited"
        Me.lblTotalHostsTobeAudited.Size = New System.Drawing.Size(17, 15)
        Me.lblTotalHostsTobeAudited.TabIndex = 5
        Me.lblTotalHostsTobeAudited.Text = "--"
        '
        'Label9
        '
        Me.Label9.AutoSize = true
        Me.Label9.Font = New System.Drawing.Font("Segoe UI", 9!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.Label9.Location = New System.Drawing.Point(33, 38)
        Me.Label9.Name = "Label9"
        Me.Label9.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label9.Size = New System.Drawing.Size(72, 15)
        Me.Label9.TabIndex = 4
        Me.Label9.Text = "Total Hosts :"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lv1
        '
        Me.lv1.BackgroundImageTiled = true
        Me.lv1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lv1.Location = New System.Drawing.Point(3, 3)
        Me.lv1.Name = "lv1"
        Me.lv1.Size = New System.Drawing.Size(578, 387)
        Me.lv1.TabIndex = 0
        Me.lv1.UseCompatibleStateImageBehavior = false
        '
        'AuditReportTab
        '
        Me.AuditReportTab.Controls.Add(Me.TableLayoutPanel1)
        Me.AuditReportTab.Font = New System.Drawing.Font("Segoe UI", 9!)
        Me.AuditReportTab.ImageIndex = 15
        Me.AuditReportTab.Location = New System.Drawing.Point(4, 24)
        Me.AuditReportTab.Name = "AuditReportTab"
        Me.AuditReportTab.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.AuditReportTab.Size = New System.Drawing.Size(779, 393)
        Me.AuditReportTab.TabIndex = 1
        Me.AuditReportTab.Text = "Audit Report"
        Me.AuditReportTab.UseVisualStyleBackColor = true
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.ColumnCount = 2
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 75!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25!))
        Me.TableLayoutPanel1.Controls.Add(Me.lvMenu, 1, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.lv2, 0, 0)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 1
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(779, 393)
        Me.TableLayoutPanel1.TabIndex = 1
        '
        'lvMenu
        '
        Me.lvMenu.Activation = System.Windows.Forms.ItemActivation.OneClick
        Me.lvMenu.BackColor = System.Drawing.Color.FromArgb(CType(CType(224,Byte),Integer), CType(CType(224,Byte),Integer), CType(CType(224,Byte),Integer))
        Me.lvMenu.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.lvMenu.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lvMenu.Font = New System.Drawing.Font("Segoe UI", 9!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.lvMenu.FullRowSelect = true
        Me.lvMenu.HideSelection = false
        Me.lvMenu.Location = New System.Drawing.Point(587, 3)
        Me.lvMenu.MultiSelect = false
        Me.lvMenu.Name = "lvMenu"
        Me.lvMenu.Size = New System.Drawing.Size(189, 387)
        Me.lvMenu.SmallImageList = Me.img16x16
        Me.lvMenu.Sorting = System.Windows.Forms.SortOrder.Ascending
        Me.lvMenu.TabIndex = 0
        Me.lvMenu.UseCompatibleStateImageBehavior = false
        Me.lvMenu.View = System.Windows.Forms.View.Details
        '
        'lv2
        '
        Me.lv2.BackColor = System.Drawing.Color.White
        Me.lv2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lv2.Location = New System.Drawing.Point(3, 3)
        Me.lv2.Name = "lv2"
        Me.lv2.ShowItemToolTips = true
        Me.lv2.Size = New System.Drawing.Size(578, 387)
        Me.lv2.TabIndex = 1
        Me.lv2.UseCompatibleStateImageBehavior = false
        '
        'SnapTab
        '
        Me.SnapTab.ImageIndex = 22
        Me.SnapTab.Location = New System.Drawing.Point(4, 24)
        Me.SnapTab.Name = "SnapTab"
        Me.SnapTab.Size = New System.Drawing.Size(779, 393)
        Me.SnapTab.TabIndex = 2
        Me.SnapTab.Text = "Snapshot View"
        Me.SnapTab.UseVisualStyleBackColor = true
        '
        'SoftwareTab
        '
        Me.SoftwareTab.Controls.Add(Me.TableLayoutPanel2)
        Me.SoftwareTab.ImageIndex = 23
        Me.SoftwareTab.Location = New System.Drawing.Point(4, 24)
        Me.SoftwareTab.Name = "SoftwareTab"
        Me.SoftwareTab.Size = New System.Drawing.Size(779, 393)
        Me.SoftwareTab.TabIndex = 3
        Me.SoftwareTab.Text = "Softwares Track"
        Me.SoftwareTab.UseVisualStyleBackColor = true
        '
        'TableLayoutPanel2
        '
        Me.TableLayoutPanel2.ColumnCount = 2
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 75!))
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25!))
        Me.TableLayoutPanel2.Controls.Add(Me.Panel2, 1, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.lv4, 0, 0)
        Me.TableLayoutPanel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel2.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel2.Margin = New System.Windows.Forms.Padding(0)
        Me.TableLayoutPanel2.Name = "TableLayoutPanel2"
        Me.TableLayoutPanel2.RowCount = 1
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100!))
        Me.TableLayoutPanel2.Size = New System.Drawing.Size(779, 393)
        Me.TableLayoutPanel2.TabIndex = 0
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.Color.FromArgb(CType(CType(224,Byte),Integer), CType(CType(224,Byte),Integer), CType(CType(224,Byte),Integer))
        Me.Panel2.Controls.Add(Me.ListView2)
        Me.Panel2.Controls.Add(Me.lvInstalledIn)
        Me.Panel2.Controls.Add(Me.txtSelectedLicLimit)
        Me.Panel2.Controls.Add(Me.Button2)
        Me.Panel2.Controls.Add(Me.Button1)
        Me.Panel2.Controls.Add(Me.txtSelectedSoftware)
        Me.Panel2.Controls.Add(Me.Label4)
        Me.Panel2.Controls.Add(Me.lblOutofLimit)
        Me.Panel2.Controls.Add(Me.Label3)
        Me.Panel2.Controls.Add(Me.lblTotalSoftwares)
        Me.Panel2.Controls.Add(Me.Label2)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel2.Location = New System.Drawing.Point(587, 3)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(189, 387)
        Me.Panel2.TabIndex = 0
        '
        'ListView2
        '
        Me.ListView2.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.ListView2.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader3})
        Me.ListView2.Dock = System.Windows.Forms.DockStyle.Top
        Me.ListView2.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.ListView2.Location = New System.Drawing.Point(0, 0)
        Me.ListView2.Name = "ListView2"
        Me.ListView2.Size = New System.Drawing.Size(189, 25)
        Me.ListView2.TabIndex = 16
        Me.ListView2.UseCompatibleStateImageBehavior = false
        Me.ListView2.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader3
        '
        Me.ColumnHeader3.Text = "Software accounting"
        Me.ColumnHeader3.Width = 200
        '
        'lvInstalledIn
        '
        Me.lvInstalledIn.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.lvInstalledIn.BackColor = System.Drawing.Color.FromArgb(CType(CType(224,Byte),Integer), CType(CType(224,Byte),Integer), CType(CType(224,Byte),Integer))
        Me.lvInstalledIn.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.lvInstalledIn.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader1})
        Me.lvInstalledIn.Font = New System.Drawing.Font("Segoe UI", 9!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.lvInstalledIn.Location = New System.Drawing.Point(3, 211)
        Me.lvInstalledIn.Name = "lvInstalledIn"
        Me.lvInstalledIn.Size = New System.Drawing.Size(183, 201)
        Me.lvInstalledIn.TabIndex = 15
        Me.lvInstalledIn.UseCompatibleStateImageBehavior = false
        Me.lvInstalledIn.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader1
        '
        Me.ColumnHeader1.Text = "Installed in"
        Me.ColumnHeader1.Width = 200
        '
        'txtSelectedLicLimit
        '
        Me.txtSelectedLicLimit.Location = New System.Drawing.Point(8, 163)
        Me.txtSelectedLicLimit.Name = "txtSelectedLicLimit"
        Me.txtSelectedLicLimit.Size = New System.Drawing.Size(66, 23)
        Me.txtSelectedLicLimit.TabIndex = 14
        Me.txtSelectedLicLimit.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Button2
        '
        Me.Button2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.Button2.Font = New System.Drawing.Font("Segoe UI", 9!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.Button2.Location = New System.Drawing.Point(140, 162)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(45, 27)
        Me.Button2.TabIndex = 13
        Me.Button2.Text = "Del"
        Me.Button2.UseVisualStyleBackColor = true
        '
        'Button1
        '
        Me.Button1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.Button1.Font = New System.Drawing.Font("Segoe UI", 9!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.Button1.Location = New System.Drawing.Point(88, 162)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(45, 27)
        Me.Button1.TabIndex = 12
        Me.Button1.Text = "Set"
        Me.Button1.UseVisualStyleBackColor = true
        '
        'txtSelectedSoftware
        '
        Me.txtSelectedSoftware.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.txtSelectedSoftware.BackColor = System.Drawing.Color.White
        Me.txtSelectedSoftware.Location = New System.Drawing.Point(8, 136)
        Me.txtSelectedSoftware.Name = "txtSelectedSoftware"
        Me.txtSelectedSoftware.ReadOnly = true
        Me.txtSelectedSoftware.Size = New System.Drawing.Size(177, 23)
        Me.txtSelectedSoftware.TabIndex = 11
        '
        'Label4
        '
        Me.Label4.AutoSize = true
        Me.Label4.Font = New System.Drawing.Font("Segoe UI", 9!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.Label4.Location = New System.Drawing.Point(5, 111)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(89, 15)
        Me.Label4.TabIndex = 10
        Me.Label4.Text = "Set license limit"
        '
        'lblOutofLimit
        '
        Me.lblOutofLimit.AutoSize = true
        Me.lblOutofLimit.Font = New System.Drawing.Font("Segoe UI", 9!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.lblOutofLimit.Location = New System.Drawing.Point(116, 67)
        Me.lblOutofLimit.Name = "lblOutofLimit"
        Me.lblOutofLimit.Size = New System.Drawing.Size(17, 15)
        Me.lblOutofLimit.TabIndex = 7
        Me.lblOutofLimit.Text = "--"
        '
        'Label3
        '
        Me.Label3.AutoSize = true
        Me.Label3.Font = New System.Drawing.Font("Segoe UI", 9!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.Label3.Location = New System.Drawing.Point(3, 67)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(101, 15)
        Me.Label3.TabIndex = 6
        Me.Label3.Text = "Total out of limit :"
        '
        'lblTotalSoftwares
        '
        Me.lblTotalSoftwares.AutoSize = true
        Me.lblTotalSoftwares.Font = New System.Drawing.Font("Segoe UI", 9!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.lblTotalSoftwares.Location = New System.Drawing.Point(116, 37)
        Me.lblTotalSoftwares.Name = "lblTotalSoftwares"
        Me.lblTotalSoftwares.Size = New System.Drawing.Size(17, 15)
        Me.lblTotalSoftwares.TabIndex = 5
        Me.lblTotalSoftwares.Text = "--"
        '
        'Label2
        '
        Me.Label2.AutoSize = true
        Me.Label2.Font = New System.Drawing.Font("Segoe UI", 9!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.Label2.Location = New System.Drawing.Point(31, 37)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(73, 15)
        Me.Label2.TabIndex = 4
        Me.Label2.Text = "Total Listed :"
        '
        'lv4
        '
        Me.lv4.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lv4.FullRowSelect = true
        Me.lv4.Location = New System.Drawing.Point(3, 3)
        Me.lv4.Name = "lv4"
        Me.lv4.Size = New System.Drawing.Size(578, 387)
        Me.lv4.TabIndex = 0
        Me.lv4.UseCompatibleStateImageBehavior = false
        '
        'ReportTab
        '
        Me.ReportTab.Controls.Add(Me.WbReport1)
        Me.ReportTab.Controls.Add(Me.lvReport)
        Me.ReportTab.ImageIndex = 28
        Me.ReportTab.Location = New System.Drawing.Point(4, 24)
        Me.ReportTab.Name = "ReportTab"
        Me.ReportTab.Size = New System.Drawing.Size(779, 393)
        Me.ReportTab.TabIndex = 4
        Me.ReportTab.Text = "View Reports"
        Me.ReportTab.UseVisualStyleBackColor = true
        '
        'WbReport1
        '
        Me.WbReport1.AllowNavigation = false
        Me.WbReport1.AllowWebBrowserDrop = false
        Me.WbReport1.Location = New System.Drawing.Point(402, 100)
        Me.WbReport1.MinimumSize = New System.Drawing.Size(20, 20)
        Me.WbReport1.Name = "WbReport1"
        Me.WbReport1.ScriptErrorsSuppressed = true
        Me.WbReport1.Size = New System.Drawing.Size(296, 262)
        Me.WbReport1.TabIndex = 4
        Me.WbReport1.WebBrowserShortcutsEnabled = false
        '
        'lvReport
        '
        Me.lvReport.BackColor = System.Drawing.Color.White
        Me.lvReport.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.lvReport.Location = New System.Drawing.Point(49, 79)
        Me.lvReport.Name = "lvReport"
        Me.lvReport.Size = New System.Drawing.Size(254, 257)
        Me.lvReport.TabIndex = 0
        Me.lvReport.UseCompatibleStateImageBehavior = false
        Me.lvReport.View = System.Windows.Forms.View.Details
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.lvSearch)
        Me.TabPage1.ImageIndex = 36
        Me.TabPage1.Location = New System.Drawing.Point(4, 24)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(779, 393)
        Me.TabPage1.TabIndex = 5
        Me.TabPage1.Text = "Search Results"
        Me.TabPage1.UseVisualStyleBackColor = true
        '
        'lvSearch
        '
        Me.lvSearch.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lvSearch.FullRowSelect = true
        Me.lvSearch.Location = New System.Drawing.Point(3, 3)
        Me.lvSearch.Name = "lvSearch"
        Me.lvSearch.Size = New System.Drawing.Size(773, 387)
        Me.lvSearch.TabIndex = 1
        Me.lvSearch.UseCompatibleStateImageBehavior = false
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.LightSkyBlue
        Me.Panel1.Controls.Add(Me.cmdSearch)
        Me.Panel1.Controls.Add(Me.txtSearchbox)
        Me.Panel1.Controls.Add(Me.ToolStrip2)
        Me.Panel1.Controls.Add(Me.lblHostname)
        Me.Panel1.Controls.Add(Me.lblMain)
        Me.Panel1.Controls.Add(Me.pbshowArrowright)
        Me.Panel1.Controls.Add(Me.PictureBox1)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel1.Location = New System.Drawing.Point(198, 0)
        Me.Panel1.Margin = New System.Windows.Forms.Padding(1, 0, 0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(788, 47)
        Me.Panel1.TabIndex = 16
        '
        'cmdSearch
        '
        Me.cmdSearch.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.cmdSearch.BackgroundImage = CType(resources.GetObject("cmdSearch.BackgroundImage"),System.Drawing.Image)
        Me.cmdSearch.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.cmdSearch.Location = New System.Drawing.Point(755, 18)
        Me.cmdSearch.Name = "cmdSearch"
        Me.cmdSearch.Size = New System.Drawing.Size(25, 23)
        Me.cmdSearch.TabIndex = 21
        Me.cmdSearch.UseVisualStyleBackColor = true
        '
        'txtSearchbox
        '
        Me.txtSearchbox.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.txtSearchbox.Location = New System.Drawing.Point(591, 18)
        Me.txtSearchbox.Name = "txtSearchbox"
        Me.txtSearchbox.Size = New System.Drawing.Size(160, 23)
        Me.txtSearchbox.TabIndex = 20
        '
        'ToolStrip2
        '
        Me.ToolStrip2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.ToolStrip2.AutoSize = false
        Me.ToolStrip2.BackColor = System.Drawing.Color.Transparent
        Me.ToolStrip2.Dock = System.Windows.Forms.DockStyle.None
        Me.ToolStrip2.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStrip2.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripDropDownButton1})
        Me.ToolStrip2.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.Table
        Me.ToolStrip2.Location = New System.Drawing.Point(518, 23)
        Me.ToolStrip2.Name = "ToolStrip2"
        Me.ToolStrip2.Size = New System.Drawing.Size(273, 25)
        Me.ToolStrip2.TabIndex = 19
        '
        'ToolStripDropDownButton1
        '
        Me.ToolStripDropDownButton1.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripDropDownButton1.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ExporttoCsv, Me.PrintableReportToolStripMenuItem, Me.ExportSoftwareListToCsvToolStripMenuItem})
        Me.ToolStripDropDownButton1.Image = CType(resources.GetObject("ToolStripDropDownButton1.Image"),System.Drawing.Image)
        Me.ToolStripDropDownButton1.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripDropDownButton1.Name = "ToolStripDropDownButton1"
        Me.ToolStripDropDownButton1.Size = New System.Drawing.Size(29, 20)
        '
        'ExporttoCsv
        '
        Me.ExporttoCsv.Name = "ExporttoCsv"
        Me.ExporttoCsv.Size = New System.Drawing.Size(211, 22)
        Me.ExporttoCsv.Text = "Export hardware list to csv"
        '
        'PrintableReportToolStripMenuItem
        '
        Me.PrintableReportToolStripMenuItem.Name = "PrintableReportToolStripMenuItem"
        Me.PrintableReportToolStripMenuItem.Size = New System.Drawing.Size(211, 22)
        Me.PrintableReportToolStripMenuItem.Text = "Printable hardware report"
        '
        'ExportSoftwareListToCsvToolStripMenuItem
        '
        Me.ExportSoftwareListToCsvToolStripMenuItem.Name = "ExportSoftwareListToCsvToolStripMenuItem"
        Me.ExportSoftwareListToCsvToolStripMenuItem.Size = New System.Drawing.Size(211, 22)
        Me.ExportSoftwareListToCsvToolStripMenuItem.Text = "Export software list to csv"
        '
        'lblHostname
        '
        Me.lblHostname.AutoSize = true
        Me.lblHostname.BackColor = System.Drawing.Color.Transparent
        Me.lblHostname.Font = New System.Drawing.Font("Segoe UI Semibold", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.lblHostname.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblHostname.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblHostname.ImageKey = "(none)"
        Me.lblHostname.Location = New System.Drawing.Point(26, 1)
        Me.lblHostname.Name = "lblHostname"
        Me.lblHostname.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblHostname.Size = New System.Drawing.Size(21, 20)
        Me.lblHostname.TabIndex = 15
        Me.lblHostname.Text = "--"
        Me.lblHostname.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lblMain
        '
        Me.lblMain.AutoSize = true
        Me.lblMain.BackColor = System.Drawing.Color.Transparent
        Me.lblMain.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.lblMain.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblMain.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblMain.ImageKey = "(none)"
        Me.lblMain.Location = New System.Drawing.Point(27, 25)
        Me.lblMain.Name = "lblMain"
        Me.lblMain.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblMain.Size = New System.Drawing.Size(18, 17)
        Me.lblMain.TabIndex = 17
        Me.lblMain.Text = "--"
        Me.lblMain.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'pbshowArrowright
        '
        Me.pbshowArrowright.Image = CType(resources.GetObject("pbshowArrowright.Image"),System.Drawing.Image)
        Me.pbshowArrowright.Location = New System.Drawing.Point(5, 26)
        Me.pbshowArrowright.Name = "pbshowArrowright"
        Me.pbshowArrowright.Size = New System.Drawing.Size(16, 16)
        Me.pbshowArrowright.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.pbshowArrowright.TabIndex = 18
        Me.pbshowArrowright.TabStop = false
        Me.pbshowArrowright.Visible = false
        '
        'PictureBox1
        '
        Me.PictureBox1.Location = New System.Drawing.Point(5, 2)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(16, 16)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PictureBox1.TabIndex = 16
        Me.PictureBox1.TabStop = false
        '
        'Tv1
        '
        Me.Tv1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.Tv1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Tv1.Font = New System.Drawing.Font("Segoe UI", 9!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.Tv1.ImageIndex = 0
        Me.Tv1.ImageList = Me.img16x16
        Me.Tv1.Location = New System.Drawing.Point(1, 48)
        Me.Tv1.Margin = New System.Windows.Forms.Padding(1)
        Me.Tv1.Name = "Tv1"
        Me.Tv1.SelectedImageIndex = 0
        Me.Tv1.Size = New System.Drawing.Size(195, 421)
        Me.Tv1.TabIndex = 12
        '
        'llabel_purchase
        '
        Me.llabel_purchase.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.llabel_purchase.AutoSize = true
        Me.llabel_purchase.BackColor = System.Drawing.Color.Transparent
        Me.llabel_purchase.Location = New System.Drawing.Point(762, 9)
        Me.llabel_purchase.Name = "llabel_purchase"
        Me.llabel_purchase.Size = New System.Drawing.Size(94, 15)
        Me.llabel_purchase.TabIndex = 5
        Me.llabel_purchase.TabStop = true
        Me.llabel_purchase.Text = "Purchase license"
        '
        'llabel_soltenia
        '
        Me.llabel_soltenia.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.llabel_soltenia.AutoSize = true
        Me.llabel_soltenia.BackColor = System.Drawing.Color.Transparent
        Me.llabel_soltenia.Location = New System.Drawing.Point(865, 9)
        Me.llabel_soltenia.Name = "llabel_soltenia"
        Me.llabel_soltenia.Size = New System.Drawing.Size(116, 15)
        Me.llabel_soltenia.TabIndex = 6
        Me.llabel_soltenia.TabStop = true
        Me.llabel_soltenia.Text = "www.inventory-vendor.example"
        '
        'tmrSchedule
        '
        Me.tmrSchedule.Interval = 60000
        '
        'NotifyIcon1
        '
        Me.NotifyIcon1.BalloonTipText = "CydaVia 3"
        Me.NotifyIcon1.BalloonTipTitle = "CydaVia 3"
        Me.NotifyIcon1.Icon = CType(resources.GetObject("NotifyIcon1.Icon"),System.Drawing.Icon)
        Me.NotifyIcon1.Text = "CydaVia 3"
        Me.NotifyIcon1.Visible = true
        '
        'BgSearch
        '
        Me.BgSearch.WorkerReportsProgress = true
        '
        'Form1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7!, 15!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(986, 558)
        Me.Controls.Add(Me.llabel_soltenia)
        Me.Controls.Add(Me.llabel_purchase)
        Me.Controls.Add(Me.TableLayoutPanel3)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Controls.Add(Me.MenuStrip1)
        Me.Font = New System.Drawing.Font("Segoe UI", 9!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"),System.Drawing.Icon)
        Me.MainMenuStrip = Me.MenuStrip1
        Me.Name = "Form1"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "CydaVia 3.0.2 (build 274)"
        Me.MenuStrip1.ResumeLayout(false)
        Me.MenuStrip1.PerformLayout
        Me.StatusStrip1.ResumeLayout(false)
        Me.StatusStrip1.PerformLayout
        Me.ToolStrip1.ResumeLayout(false)
        Me.ToolStrip1.PerformLayout
        Me.TableLayoutPanel3.ResumeLayout(false)
        Me.Panel4.ResumeLayout(false)
        Me.Panel4.PerformLayout
        Me.TabControl1.ResumeLayout(false)
        Me.Audittab.ResumeLayout(false)
        Me.Audittab.PerformLayout
        Me.TableLayoutPanel4.ResumeLayout(false)
        Me.Panel3.ResumeLayout(false)
        Me.Panel3.PerformLayout
        Me.AuditReportTab.ResumeLayout(false)
        Me.TableLayoutPanel1.ResumeLayout(false)
        Me.SoftwareTab.ResumeLayout(false)
        Me.TableLayoutPanel2.ResumeLayout(false)
        Me.Panel2.ResumeLayout(false)
        Me.Panel2.PerformLayout
        Me.ReportTab.ResumeLayout(false)
        Me.TabPage1.ResumeLayout(false)
        Me.Panel1.ResumeLayout(false)
        Me.Panel1.PerformLayout
        Me.ToolStrip2.ResumeLayout(false)
        Me.ToolStrip2.PerformLayout
        CType(Me.pbshowArrowright,System.ComponentModel.ISupportInitialize).EndInit
        CType(Me.PictureBox1,System.ComponentModel.ISupportInitialize).EndInit
        Me.ResumeLayout(false)
        Me.PerformLayout

End Sub
End Class
