<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSettings
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSettings))
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.ScheduledHour = New System.Windows.Forms.NumericUpDown()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.chkEnableScheduledAudits = New System.Windows.Forms.CheckBox()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.RbHostSchedule = New System.Windows.Forms.RadioButton()
        Me.RbIPSchedule = New System.Windows.Forms.RadioButton()
        Me.btnSaveAuditSettings = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.MaxThreads = New System.Windows.Forms.NumericUpDown()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.chkOSAudit = New System.Windows.Forms.CheckBox()
        Me.chkHotfixAudit = New System.Windows.Forms.CheckBox()
        Me.chkUseraccountAudit = New System.Windows.Forms.CheckBox()
        Me.chkProgramfilesAudit = New System.Windows.Forms.CheckBox()
        Me.chkEnvironAudit = New System.Windows.Forms.CheckBox()
        Me.chkShareAudit = New System.Windows.Forms.CheckBox()
        Me.chkProcessAudit = New System.Windows.Forms.CheckBox()
        Me.chkServiceAudit = New System.Windows.Forms.CheckBox()
        Me.chkSoftwareAudit = New System.Windows.Forms.CheckBox()
        Me.chkHardwareAudit = New System.Windows.Forms.CheckBox()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.RadioUseAltCred = New System.Windows.Forms.RadioButton()
        Me.RadioUseDefaultCred = New System.Windows.Forms.RadioButton()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtPassword = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtUsername = New System.Windows.Forms.TextBox()
        Me.lvAltCreds = New System.Windows.Forms.ListView()
        Me.ColumnHeader1 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader2 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.Button3 = New System.Windows.Forms.Button()
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        CType(Me.ScheduledHour, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MaxThreads, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.SuspendLayout()
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TabControl1.Location = New System.Drawing.Point(0, 12)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(530, 367)
        Me.TabControl1.TabIndex = 0
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.ScheduledHour)
        Me.TabPage1.Controls.Add(Me.Label7)
        Me.TabPage1.Controls.Add(Me.Label6)
        Me.TabPage1.Controls.Add(Me.chkEnableScheduledAudits)
        Me.TabPage1.Controls.Add(Me.Panel1)
        Me.TabPage1.Controls.Add(Me.RbHostSchedule)
        Me.TabPage1.Controls.Add(Me.RbIPSchedule)
        Me.TabPage1.Controls.Add(Me.btnSaveAuditSettings)
        Me.TabPage1.Controls.Add(Me.Label1)
        Me.TabPage1.Controls.Add(Me.MaxThreads)
        Me.TabPage1.Controls.Add(Me.GroupBox1)
        Me.TabPage1.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TabPage1.Location = New System.Drawing.Point(4, 26)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(522, 337)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "Audit Settings"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'ScheduledHour
        '
        Me.ScheduledHour.Location = New System.Drawing.Point(255, 257)
        Me.ScheduledHour.Maximum = New Decimal(New Integer() {24, 0, 0, 0})
        Me.ScheduledHour.Name = "ScheduledHour"
        Me.ScheduledHour.Size = New System.Drawing.Size(37, 22)
        Me.ScheduledHour.TabIndex = 13
        Me.ScheduledHour.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(298, 261)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(185, 13)
        Me.Label7.TabIndex = 11
        Me.Label7.Text = "hours [ only when app is running ]"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(230, 261)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(18, 13)
        Me.Label6.TabIndex = 9
        Me.Label6.Text = "@"
        '
        'chkEnableScheduledAudits
        '
        Me.chkEnableScheduledAudits.AutoSize = True
        Me.chkEnableScheduledAudits.Location = New System.Drawing.Point(23, 206)
        Me.chkEnableScheduledAudits.Name = "chkEnableScheduledAudits"
        Me.chkEnableScheduledAudits.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.chkEnableScheduledAudits.Size = New System.Drawing.Size(152, 17)
        Me.chkEnableScheduledAudits.TabIndex = 8
        Me.chkEnableScheduledAudits.Text = "Enable scheduled audits"
        Me.chkEnableScheduledAudits.UseVisualStyleBackColor = True
        '
        'Panel1
        '
        Me.Panel1.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.Panel1.BackgroundImage = CType(resources.GetObject("Panel1.BackgroundImage"), System.Drawing.Image)
        Me.Panel1.Location = New System.Drawing.Point(181, 245)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(42, 49)
        Me.Panel1.TabIndex = 7
        '
        'RbHostSchedule
        '
        Me.RbHostSchedule.AutoSize = True
        Me.RbHostSchedule.Location = New System.Drawing.Point(8, 277)
        Me.RbHostSchedule.Name = "RbHostSchedule"
        Me.RbHostSchedule.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.RbHostSchedule.Size = New System.Drawing.Size(167, 17)
        Me.RbHostSchedule.TabIndex = 6
        Me.RbHostSchedule.TabStop = True
        Me.RbHostSchedule.Text = "Schedule audits of all hosts"
        Me.RbHostSchedule.UseVisualStyleBackColor = True
        '
        'RbIPSchedule
        '
        Me.RbIPSchedule.AutoSize = True
        Me.RbIPSchedule.Location = New System.Drawing.Point(23, 243)
        Me.RbIPSchedule.Name = "RbIPSchedule"
        Me.RbIPSchedule.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.RbIPSchedule.Size = New System.Drawing.Size(152, 17)
        Me.RbIPSchedule.TabIndex = 5
        Me.RbIPSchedule.TabStop = True
        Me.RbIPSchedule.Text = "Schedule IP range audits"
        Me.RbIPSchedule.UseVisualStyleBackColor = True
        '
        'btnSaveAuditSettings
        '
        Me.btnSaveAuditSettings.Location = New System.Drawing.Point(385, 303)
        Me.btnSaveAuditSettings.Name = "btnSaveAuditSettings"
        Me.btnSaveAuditSettings.Size = New System.Drawing.Size(75, 23)
        Me.btnSaveAuditSettings.TabIndex = 4
        Me.btnSaveAuditSettings.Text = "Save"
        Me.btnSaveAuditSettings.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(298, 207)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(130, 13)
        Me.Label1.TabIndex = 3
        Me.Label1.Text = "Maximum Audit Threads"
        '
        'MaxThreads
        '
        Me.MaxThreads.Location = New System.Drawing.Point(436, 201)
        Me.MaxThreads.Maximum = New Decimal(New Integer() {15, 0, 0, 0})
        Me.MaxThreads.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.MaxThreads.Name = "MaxThreads"
        Me.MaxThreads.Size = New System.Drawing.Size(39, 22)
        Me.MaxThreads.TabIndex = 2
        Me.MaxThreads.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.chkOSAudit)
        Me.GroupBox1.Controls.Add(Me.chkHotfixAudit)
        Me.GroupBox1.Controls.Add(Me.chkUseraccountAudit)
        Me.GroupBox1.Controls.Add(Me.chkProgramfilesAudit)
        Me.GroupBox1.Controls.Add(Me.chkEnvironAudit)
        Me.GroupBox1.Controls.Add(Me.chkShareAudit)
        Me.GroupBox1.Controls.Add(Me.chkProcessAudit)
        Me.GroupBox1.Controls.Add(Me.chkServiceAudit)
        Me.GroupBox1.Controls.Add(Me.chkSoftwareAudit)
        Me.GroupBox1.Controls.Add(Me.chkHardwareAudit)
        Me.GroupBox1.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox1.Location = New System.Drawing.Point(8, 15)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(504, 174)
        Me.GroupBox1.TabIndex = 1
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Audit Options"
        '
        'chkOSAudit
        '
        Me.chkOSAudit.AutoSize = True
        Me.chkOSAudit.Checked = True
        Me.chkOSAudit.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkOSAudit.Location = New System.Drawing.Point(7, 141)
        Me.chkOSAudit.Name = "chkOSAudit"
        Me.chkOSAudit.Size = New System.Drawing.Size(146, 17)
        Me.chkOSAudit.TabIndex = 9
        Me.chkOSAudit.Text = "Operating system audit"
        Me.chkOSAudit.UseVisualStyleBackColor = True
        '
        'chkHotfixAudit
        '
        Me.chkHotfixAudit.AutoSize = True
        Me.chkHotfixAudit.Checked = True
        Me.chkHotfixAudit.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkHotfixAudit.Location = New System.Drawing.Point(340, 101)
        Me.chkHotfixAudit.Name = "chkHotfixAudit"
        Me.chkHotfixAudit.Size = New System.Drawing.Size(95, 17)
        Me.chkHotfixAudit.TabIndex = 8
        Me.chkHotfixAudit.Text = "Hot fix audits"
        Me.chkHotfixAudit.UseVisualStyleBackColor = True
        '
        'chkUseraccountAudit
        '
        Me.chkUseraccountAudit.AutoSize = True
        Me.chkUseraccountAudit.Checked = True
        Me.chkUseraccountAudit.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkUseraccountAudit.Location = New System.Drawing.Point(162, 101)
        Me.chkUseraccountAudit.Name = "chkUseraccountAudit"
        Me.chkUseraccountAudit.Size = New System.Drawing.Size(98, 17)
        Me.chkUseraccountAudit.TabIndex = 7
        Me.chkUseraccountAudit.Text = "User accounts"
        Me.chkUseraccountAudit.UseVisualStyleBackColor = True
        '
        'chkProgramfilesAudit
        '
        Me.chkProgramfilesAudit.AutoSize = True
        Me.chkProgramfilesAudit.Checked = True
        Me.chkProgramfilesAudit.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkProgramfilesAudit.Location = New System.Drawing.Point(7, 101)
        Me.chkProgramfilesAudit.Name = "chkProgramfilesAudit"
        Me.chkProgramfilesAudit.Size = New System.Drawing.Size(127, 17)
        Me.chkProgramfilesAudit.TabIndex = 6
        Me.chkProgramfilesAudit.Text = "Program files folder"
        Me.chkProgramfilesAudit.UseVisualStyleBackColor = True
        '
        'chkEnvironAudit
        '
        Me.chkEnvironAudit.AutoSize = True
        Me.chkEnvironAudit.Checked = True
        Me.chkEnvironAudit.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkEnvironAudit.Location = New System.Drawing.Point(340, 65)
        Me.chkEnvironAudit.Name = "chkEnvironAudit"
        Me.chkEnvironAudit.Size = New System.Drawing.Size(148, 17)
        Me.chkEnvironAudit.TabIndex = 5
        Me.chkEnvironAudit.Text = "Environmental variables"
        Me.chkEnvironAudit.UseVisualStyleBackColor = True
        '
        'chkShareAudit
        '
        Me.chkShareAudit.AutoSize = True
        Me.chkShareAudit.Checked = True
        Me.chkShareAudit.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkShareAudit.Location = New System.Drawing.Point(340, 27)
        Me.chkShareAudit.Name = "chkShareAudit"
        Me.chkShareAudit.Size = New System.Drawing.Size(136, 17)
        Me.chkShareAudit.TabIndex = 4
        Me.chkShareAudit.Text = "Shared folders audits"
        Me.chkShareAudit.UseVisualStyleBackColor = True
        '
        'chkProcessAudit
        '
        Me.chkProcessAudit.AutoSize = True
        Me.chkProcessAudit.Checked = True
        Me.chkProcessAudit.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkProcessAudit.Location = New System.Drawing.Point(162, 65)
        Me.chkProcessAudit.Name = "chkProcessAudit"
        Me.chkProcessAudit.Size = New System.Drawing.Size(147, 17)
        Me.chkProcessAudit.TabIndex = 3
        Me.chkProcessAudit.Text = "Running Process audits"
        Me.chkProcessAudit.UseVisualStyleBackColor = True
        '
        'chkServiceAudit
        '
        Me.chkServiceAudit.AutoSize = True
        Me.chkServiceAudit.Checked = True
        Me.chkServiceAudit.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkServiceAudit.Location = New System.Drawing.Point(162, 27)
        Me.chkServiceAudit.Name = "chkServiceAudit"
        Me.chkServiceAudit.Size = New System.Drawing.Size(101, 17)
        Me.chkServiceAudit.TabIndex = 2
        Me.chkServiceAudit.Text = "Services audits"
        Me.chkServiceAudit.UseVisualStyleBackColor = True
        '
        'chkSoftwareAudit
        '
        Me.chkSoftwareAudit.AutoSize = True
        Me.chkSoftwareAudit.Checked = True
        Me.chkSoftwareAudit.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkSoftwareAudit.Location = New System.Drawing.Point(7, 65)
        Me.chkSoftwareAudit.Name = "chkSoftwareAudit"
        Me.chkSoftwareAudit.Size = New System.Drawing.Size(107, 17)
        Me.chkSoftwareAudit.TabIndex = 1
        Me.chkSoftwareAudit.Text = "Software audits"
        Me.chkSoftwareAudit.UseVisualStyleBackColor = True
        '
        'chkHardwareAudit
        '
        Me.chkHardwareAudit.AutoSize = True
        Me.chkHardwareAudit.Checked = True
        Me.chkHardwareAudit.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkHardwareAudit.Location = New System.Drawing.Point(7, 27)
        Me.chkHardwareAudit.Name = "chkHardwareAudit"
        Me.chkHardwareAudit.Size = New System.Drawing.Size(111, 17)
        Me.chkHardwareAudit.TabIndex = 0
        Me.chkHardwareAudit.Text = "Hardware audits"
        Me.chkHardwareAudit.UseVisualStyleBackColor = True
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.RadioUseAltCred)
        Me.TabPage2.Controls.Add(Me.RadioUseDefaultCred)
        Me.TabPage2.Controls.Add(Me.GroupBox2)
        Me.TabPage2.Controls.Add(Me.Button3)
        Me.TabPage2.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TabPage2.Location = New System.Drawing.Point(4, 26)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(522, 337)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "Audit Credentials"
        Me.TabPage2.UseVisualStyleBackColor = True
        '
        'RadioUseAltCred
        '
        Me.RadioUseAltCred.AutoSize = True
        Me.RadioUseAltCred.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RadioUseAltCred.Location = New System.Drawing.Point(309, 104)
        Me.RadioUseAltCred.Name = "RadioUseAltCred"
        Me.RadioUseAltCred.Size = New System.Drawing.Size(175, 17)
        Me.RadioUseAltCred.TabIndex = 14
        Me.RadioUseAltCred.Text = "Use Alternate Credentials List"
        Me.RadioUseAltCred.UseVisualStyleBackColor = True
        '
        'RadioUseDefaultCred
        '
        Me.RadioUseDefaultCred.AutoSize = True
        Me.RadioUseDefaultCred.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RadioUseDefaultCred.Location = New System.Drawing.Point(309, 52)
        Me.RadioUseDefaultCred.Name = "RadioUseDefaultCred"
        Me.RadioUseDefaultCred.Size = New System.Drawing.Size(184, 19)
        Me.RadioUseDefaultCred.TabIndex = 13
        Me.RadioUseDefaultCred.Text = "Use Default Logon Credentials"
        Me.RadioUseDefaultCred.UseVisualStyleBackColor = True
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.Label5)
        Me.GroupBox2.Controls.Add(Me.Button2)
        Me.GroupBox2.Controls.Add(Me.Button1)
        Me.GroupBox2.Controls.Add(Me.Label4)
        Me.GroupBox2.Controls.Add(Me.Label3)
        Me.GroupBox2.Controls.Add(Me.txtPassword)
        Me.GroupBox2.Controls.Add(Me.Label2)
        Me.GroupBox2.Controls.Add(Me.txtUsername)
        Me.GroupBox2.Controls.Add(Me.lvAltCreds)
        Me.GroupBox2.Location = New System.Drawing.Point(8, 16)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(284, 316)
        Me.GroupBox2.TabIndex = 10
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Alternate Credentials"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(8, -71)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(115, 13)
        Me.Label5.TabIndex = 17
        Me.Label5.Text = "Alternate Credentials"
        '
        'Button2
        '
        Me.Button2.Location = New System.Drawing.Point(56, 287)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(75, 23)
        Me.Button2.TabIndex = 16
        Me.Button2.Text = "Delete"
        Me.Button2.UseVisualStyleBackColor = True
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(149, 287)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(75, 23)
        Me.Button1.TabIndex = 15
        Me.Button1.Text = "Add"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(53, 198)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(165, 13)
        Me.Label4.TabIndex = 14
        Me.Label4.Text = "Add New Alternate Credentials"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(149, 224)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(56, 13)
        Me.Label3.TabIndex = 13
        Me.Label3.Text = "Password"
        '
        'txtPassword
        '
        Me.txtPassword.Location = New System.Drawing.Point(149, 243)
        Me.txtPassword.Name = "txtPassword"
        Me.txtPassword.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtPassword.Size = New System.Drawing.Size(124, 22)
        Me.txtPassword.TabIndex = 12
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(6, 224)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(58, 13)
        Me.Label2.TabIndex = 11
        Me.Label2.Text = "Username"
        '
        'txtUsername
        '
        Me.txtUsername.Location = New System.Drawing.Point(6, 243)
        Me.txtUsername.Name = "txtUsername"
        Me.txtUsername.Size = New System.Drawing.Size(125, 22)
        Me.txtUsername.TabIndex = 10
        '
        'lvAltCreds
        '
        Me.lvAltCreds.CheckBoxes = True
        Me.lvAltCreds.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader1, Me.ColumnHeader2})
        Me.lvAltCreds.FullRowSelect = True
        Me.lvAltCreds.GridLines = True
        Me.lvAltCreds.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.Nonclickable
        Me.lvAltCreds.Location = New System.Drawing.Point(6, 36)
        Me.lvAltCreds.MultiSelect = False
        Me.lvAltCreds.Name = "lvAltCreds"
        Me.lvAltCreds.Size = New System.Drawing.Size(267, 145)
        Me.lvAltCreds.TabIndex = 9
        Me.lvAltCreds.UseCompatibleStateImageBehavior = False
        Me.lvAltCreds.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader1
        '
        Me.ColumnHeader1.Text = "Username"
        Me.ColumnHeader1.Width = 100
        '
        'ColumnHeader2
        '
        Me.ColumnHeader2.Text = "Password"
        Me.ColumnHeader2.Width = 100
        '
        'Button3
        '
        Me.Button3.Location = New System.Drawing.Point(385, 303)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(75, 23)
        Me.Button3.TabIndex = 9
        Me.Button3.Text = "Save"
        Me.Button3.UseVisualStyleBackColor = True
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 381)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(528, 22)
        Me.StatusStrip1.TabIndex = 1
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'frmSettings
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(528, 403)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.TabControl1)
        Me.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmSettings"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Program Settings"
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage1.PerformLayout()
        CType(Me.ScheduledHour, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MaxThreads, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.TabPage2.ResumeLayout(False)
        Me.TabPage2.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents MaxThreads As System.Windows.Forms.NumericUpDown
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents chkShareAudit As System.Windows.Forms.CheckBox
    Friend WithEvents chkProcessAudit As System.Windows.Forms.CheckBox
    Friend WithEvents chkServiceAudit As System.Windows.Forms.CheckBox
    Friend WithEvents chkSoftwareAudit As System.Windows.Forms.CheckBox
    Friend WithEvents chkHardwareAudit As System.Windows.Forms.CheckBox
    Friend WithEvents btnSaveAuditSettings As System.Windows.Forms.Button
    Public WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtPassword As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtUsername As System.Windows.Forms.TextBox
    Public WithEvents lvAltCreds As System.Windows.Forms.ListView
    Friend WithEvents ColumnHeader1 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader2 As System.Windows.Forms.ColumnHeader
    Public WithEvents RadioUseAltCred As System.Windows.Forms.RadioButton
    Public WithEvents RadioUseDefaultCred As System.Windows.Forms.RadioButton
    Friend WithEvents chkHotfixAudit As System.Windows.Forms.CheckBox
    Friend WithEvents chkUseraccountAudit As System.Windows.Forms.CheckBox
    Friend WithEvents chkProgramfilesAudit As System.Windows.Forms.CheckBox
    Friend WithEvents chkEnvironAudit As System.Windows.Forms.CheckBox
    Friend WithEvents chkOSAudit As System.Windows.Forms.CheckBox
    Friend WithEvents RbHostSchedule As System.Windows.Forms.RadioButton
    Friend WithEvents RbIPSchedule As System.Windows.Forms.RadioButton
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents chkEnableScheduledAudits As System.Windows.Forms.CheckBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents ScheduledHour As System.Windows.Forms.NumericUpDown
End Class
