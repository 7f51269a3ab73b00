' Declares the main window's shared state for a network audit tool: ActiveLock licence and trial
' fields, audit bookkeeping (a worker array, thread counters, alternate credentials and Hashtable
' arrays), Win32 imports for folder lookup and synthetic key presses, registry constants, and the
' menu, toolbar, timer and background-worker controls. There are only declarations here, so every
' field starts at its type's default value. The WithEvents modifier lets Handles clauses bind
' event handlers to these controls, and assigning a new instance to one of these fields moves
' those handlers onto it.
Imports System.IO.File
Imports System.DirectoryServices
Imports System.Threading
Imports System.Management
Imports System.Runtime.InteropServices
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

#Region "Vars and Globals"

    '===ADDED  FOR ACTIVELOCK======================'
    Public MyActiveLock As ActiveLock3_6NET._IActiveLock
    Dim strKeyStorePath As String
    ' Filled by Acquire: its message, the trial figures and the registered licence details.
    Dim strMsg, strRemainingTrialDays, strRemainingTrialRuns, strTrialLength, strUsedDays, strExpirationDate As String
    ''' <summary>
    ''' As in the line above, one As String at the end of a comma-separated Dim gives every name in
    ''' the list the String type, so each of these is a String that starts as Nothing.
    ''' </summary>
    Dim strRegisteredUser, strRegisteredLevel, strLicenseClass, strMaxCount, strLicenseFileType As String
    '2. Product specific data
    Const LICENSE_ROOT = "SyriLio"     'Replace with the location in the registry where you will have your settings. 
    '=============================================================='
    Dim timerCount As Long
    ''' <summary>
    ''' A Boolean field starts False until something sets it.
    ''' </summary>
    Public TrialVersion As Boolean
    ''' <summary>
    ''' An unset Date holds Date.MinValue, so comparing a real time against this field before it is
    ''' assigned treats the last scheduled audit as infinitely old.
    ''' </summary>
    Public LastScheduleAudit As Date
    ''' <summary>
    ''' Declared without bounds, so the array is Nothing until ReDim sizes it, and indexing it
    ''' before then throws NullReferenceException.
    ''' </summary>
    Dim Workers() As System.ComponentModel.BackgroundWorker
    ''' <summary>
    ''' Both counters start at 0.
    ''' </summary>
    Dim ThreadCount As Integer
    Dim AssignedThreads As Integer
    Public AuditInProg As Boolean
    Dim SelectedHostname As String
    ''' <summary>
    ''' Both credential strings start as Nothing.
    ''' </summary>
    Dim AltUser As String
    Dim AltPass As String
    ''' <summary>
    ''' Each of these arrays is Nothing until ReDim sizes it, and each element stays Nothing until a
    ''' New Hashtable is assigned to it.
    ''' </summary>
    Dim groupTables() As Hashtable
    Dim groupTables2() As Hashtable
    Dim groupTables3() As Hashtable
    Dim groupTables4() As Hashtable
    ''' <summary>
    ''' No New here, so the list is Nothing and calling Add on it first throws.
    ''' </summary>
    Dim Nodelist As List(Of String)
    Dim Nodelisted As String
    ''' <summary>
    ''' The A alias binds the ANSI export. lpszPath must be a string already padded to at least
    ''' MAX_PATH (260) characters, because the function writes the path into that buffer. A True
    ''' fCreate asks Windows to create the folder if it is missing, and the return value is True on
    ''' success.
    ''' </summary>
    Private Declare Function SHGetSpecialFolderPath Lib "SHELL32.DLL" Alias "SHGetSpecialFolderPathA" (ByVal hWnd As IntPtr, ByVal lpszPath As String, ByVal nFolder As Integer, ByVal fCreate As Boolean) As Boolean
    ''' <summary>
    ''' A key press takes two calls for the same key, first with KEYEVENTF_KEYDOWN and then with
    ''' KEYEVENTF_KEYUP. If the second call is left out, Windows treats the key as still held down.
    ''' </summary>
    Private Declare Sub keybd_event Lib "user32" (ByVal bVk As Byte, ByVal bScan As Byte, ByVal dwFlags As Byte, ByVal dwExtraInfo As Byte)
    ''' <summary>
    ''' With no As clause these hex literals are Integer, so &amp;H80000000 is -2147483648, and code
    ''' expecting an unsigned handle must convert the bit pattern rather than the numeric value.
    ''' </summary>
    Public Const HKEY_CLASSES_ROOT = &H80000000
    Public Const HKEY_CURRENT_USER = &H80000001
    Public Const HKEY_LOCAL_MACHINE = &H80000002
    Public Const HKEY_USERS = &H80000003
    Public Const HKEY_CURRENT_CONFIG = &H80000005
    '  Data types ==============================================
    Public Const REG_SZ = 1
    ''' <summary>
    ''' These values are Windows registry value-type codes, and each one is inferred as Integer.
    ''' </summary>
    Public Const REG_EXPAND_SZ = 2
    Public Const REG_BINARY = 3
    Public Const REG_DWORD = 4
    Public Const REG_DWORD_BIG_ENDIAN = 5
    Public Const REG_LINK = 6
    Public Const REG_MULTI_SZ = 7
    Public Const REG_RESOURCE_LIST = 8
    Public Const REG_FULL_RESOURCE_DESCRIPTOR = 9
    Public Const REG_RESOURCE_REQUIREMENTS_LIST = 10
    Public Const REG_QWORD = 11

    ''' <summary>
    ''' 0x0D is the virtual-key code for Enter.
    ''' </summary>
    Private Const VK_RETURN As Byte = &HD
    Private Const KEYEVENTF_KEYDOWN As Byte = &H0
    Private Const KEYEVENTF_KEYUP As Byte = &H2
    ''=====added for time============='
    Public AuditStartTime As Date
    ''' <summary>
    ''' Subtracting AuditStartTime from this value gives the audit's duration as a TimeSpan. Both
    ''' fields are Date.MinValue until assigned, so the difference is zero before the first audit.
    ''' </summary>
    Public AuditEndTime As Date
    '================'
#End Region

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents ToolbTEnumNetwork As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolbTipRangeAudit As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolbTStartAudit As System.Windows.Forms.ToolStripButton
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents ApplicationToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ExitToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolbTverifysnap As System.Windows.Forms.ToolStripButton
    Friend WithEvents HostsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents EnumerateNetworkToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents LoadFromHostsFileToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents LoadPreAuditedHostsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ScanIPAddressRangesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ExportListedToHostsFileToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents OptionsFunctionsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PerformAuditToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PerformAuditIPRangesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents AbortAuditToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ReportsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ReportOfAllHostsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    ''' <summary>
    ''' A Windows Forms Timer raises Tick on the UI thread, so its handlers may touch controls
    ''' directly, but a long handler freezes the window.
    ''' </summary>
    Friend WithEvents tmrThread As System.Windows.Forms.Timer
    Friend WithEvents ToolStripSeparator6 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ProgramSettingsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents img16x16 As System.Windows.Forms.ImageList
    Friend WithEvents img24x24 As System.Windows.Forms.ImageList
    ''' <summary>
    ''' DoWork runs on a thread-pool thread and must not touch controls. Results reach the UI
    ''' through ReportProgress and RunWorkerCompleted, and calling RunWorkerAsync while IsBusy is
    ''' True throws InvalidOperationException.
    ''' </summary>
    Friend WithEvents BgSoft As System.ComponentModel.BackgroundWorker
    Friend WithEvents lblInfo As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents EnumerateSoftwareInstallationsToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ExportSoftwareListToExcelToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents VerifyAgainstSnapshotsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TakeSnapshotsOfAllHostsToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AbortGracefullyToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolbTsoftwareAccounting As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolbTloadAudited As System.Windows.Forms.ToolStripButton
    Friend WithEvents TableLayoutPanel3 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents OnlineHelpToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator7 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents LicensingToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AboutToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents llabel_purchase As System.Windows.Forms.LinkLabel
    Friend WithEvents llabel_soltenia As System.Windows.Forms.LinkLabel
    ''' <summary>
    ''' The same threading rules as BgSoft apply to this worker.
    ''' </summary>
    Friend WithEvents BgHardwareReport As System.ComponentModel.BackgroundWorker
    Friend WithEvents StLblHardwareReportStatus As System.Windows.Forms.ToolStripStatusLabel
    ''' <summary>
    ''' This timer also ticks on the UI thread. A tick can arrive while AuditInProg is True, so that
    ''' flag is available to stop one audit from starting on top of another.
    ''' </summary>
    Friend WithEvents tmrSchedule As System.Windows.Forms.Timer
    ''' <summary>
    ''' The tray icon stays visible until Visible is set to False or it is disposed.
    ''' </summary>
    Friend WithEvents NotifyIcon1 As System.Windows.Forms.NotifyIcon
    Friend WithEvents cmdSearch As System.Windows.Forms.Button
    Friend WithEvents txtSearchbox As System.Windows.Forms.TextBox
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents lvSearch As System.Windows.Forms.ListView
    ''' <summary>
    ''' Searches on this worker must hand their results to lvSearch through RunWorkerCompleted or
    ''' ReportProgress, because ListView is not thread-safe.
    ''' </summary>
    Friend WithEvents BgSearch As System.ComponentModel.BackgroundWorker
    Friend WithEvents ToolStripSeparator8 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ViewAuditLogsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
End Class
