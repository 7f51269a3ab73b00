' Audits one remote Windows host over WMI and writes what it finds to a text file in the
' collectionDB folder under AppPath, named after the computer name the host reports. PerformAudit
' first checks that the host can be reached. It uses either the logged-on identity or, in order,
' the decrypted user name and password records in Altcreads.txt, and it keeps the credentials that
' worked. Only after that check succeeds does it open a new CIMV2 scope, write a summary section
' unconditionally, and then add each optional section whose My.Settings flag is set. Progress and
' the final outcome go to SendUpdate as Working or Finished states, and every row builds up in one
' StringBuilder that is written to disk only at the very end.
Imports SyriLio.Crypto

Imports ActiveLock3_6Net
Imports System.IO
Imports System.Text
Imports Microsoft.Win32
Imports System.Net.Mail
Imports System.Management
Imports System.Net.NetworkInformation
Imports System.Net
Imports System.DirectoryServices
Imports System.ServiceProcess
Imports System.ComponentModel
Imports System.Windows.Forms


Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Hostname is the WMI server name and the key for every status update. The output file takes
    ''' its name from the Name property WMI returns, so auditing by IP address or alias still writes
    ''' the computer's own name, and a later audit of the same machine replaces the earlier file.
    ''' </summary>
    Sub PerformAudit(ByVal Hostname As String)

        ' Set from Win32_ComputerSystem.Name during the connection check and used only to name the
        ' output file.
        Dim hostCSName As String
        ' Scratch value reused for every memory figure. Because it is Int64, each Double result of
        ' a division is rounded when it is stored back.
        Dim hostMemory As Int64
        ' Holds the message of the most recent connection failure, reported only if connectOK is
        ' still False once the connection phase is over.
        Dim errString As String
        ' Becomes True once one Win32_ComputerSystem row has been read, and gates the whole audit
        ' body below.
        Dim connectOK As Boolean
        Dim iLoop As Integer
        Dim sArchitecture As String
        Dim hostDevice As String
        ' Whole gigabytes for disks and volumes, rounded as described where sizes are computed.
        Dim hostSize As Integer
        ' Scratch text reused for SystemType, slot usage codes, product type and the Boolean flags
        ' in the environment and account sections.
        Dim sOSArch As String
        Dim sProductKey As String
        Dim iCounter As Integer
        ' Processor count from Win32_ComputerSystem, used as a prefix on each CPU row in the
        ' summary.
        Dim nProcessors As String

        ' Already ends with a backslash. The folder has to exist: StreamWriter does not create it,
        ' so a missing folder ends in the outer Catch and no file is written.
        Dim audit_directory As String = AppPath & "\collectionDB\"

        Dim useAlt As Boolean

        ' Read once. The same choice decides the connection check and which credentials every
        ' later scope and GetProductKey receive.
        If My.Settings.UseAltCredentials = True Then useAlt = True Else useAlt = False

        Dim Altcreds As String
        Dim userName As String
        Dim passWord As String
        If useAlt Then
            SendUpdate(Hostname, "Working", "Trying with alternate credentials..")
            ' Records are read line by line from this file in the application folder, one
            ' encrypted record per line.
            Dim credPath As String = AppPath & "\Altcreads.txt"

            ' If the file is absent, no connection is attempted. connectOK stays False, and the
            ' error sent at the end of the audit carries no message text.
            If File.Exists(credPath) Then
                Using credFile As New StreamReader(credPath)
                    ' Records are tried in file order, and the loop is left by GoTo at the first
                    ' one that connects, so records after it are never read.
                    While credFile.Peek <> -1
                        Altcreds = credFile.ReadLine
                        ' The decrypted record is split on '|' below into a flag, a user name and
                        ' a password.
                        Altcreds = Crypto.Decrypt(Altcreds, "ENCRYPTION_KEY_PLACEHOLDER")

                        Dim Split() As String
                        ' Field 0 must be "1" for the record to be tried. A record with any other
                        ' flag is skipped silently, with no status update and no change to
                        ' errString.
                        Split = Altcreds.Split("|")

                        ' The outer Catch clauses only see errors raised outside the inner Try. A
                        ' record with fewer than three fields fails on its index inside the inner
                        ' Try and is handled there like a rejected connection.
                        Try
                            If Split(0) = "1" Then
                                Try
                                    Dim ops As New ConnectionOptions
                                    ops.Username = Split(1)
                                    ops.Password = Split(2)
                                    ' Kept for every later scope and for GetProductKey. After a
                                    ' failed record they hold that record's values, but connectOK
                                    ' stays False, so the audit body never runs with them.
                                    userName = Split(1)
                                    passWord = Split(2)
                                    ' This scope exists only for the connection check. The audit
                                    ' body builds its own scope from the saved user name and
                                    ' password.
                                    Dim scope As New ManagementScope("\\" & Hostname & "\root\CIMV2", ops)

                                    scope.Options.Impersonation = ImpersonationLevel.Impersonate
                                    scope.Options.EnablePrivileges = True
                                    ' Connect raises when the host cannot be reached or the
                                    ' credentials are refused, which sends this record to the
                                    ' Catch below.
                                    scope.Connect()

                                    'obtain the base operating system information and then execute that method and return the values
                                    Dim query As New ObjectQuery("SELECT * FROM Win32_ComputerSystem")

                                    Dim search As New ManagementObjectSearcher(scope, query)

                                    ' One row is enough to prove access. The GoTo leaves both the
                                    ' For Each and the While, and on the way out the Using block
                                    ' closes the reader.
                                    For Each mo As ManagementObject In search.Get()
                                        hostCSName = mo("Name")
                                        connectOK = True
                                        SendUpdate(Hostname, "Working", "Alt credentials Success. Continue audit..")
                                        GoTo continueAudit
                                    Next
                                Catch ex As Exception
                                    ' Each failed record reports a Finished state with its message
                                    ' before the next record is tried, so the status can go back
                                    ' to Working if a later record succeeds.
                                    SendUpdate(Hostname, "Finished", ex.Message)
                                    connectOK = False
                                    errString = ex.Message
                                End Try
                            End If
                        Catch ex As System.Management.ManagementException

                            SendUpdate(Hostname, "Finished", ex.Message)
                            connectOK = False
                            errString = ex.Message

                        Catch ex As UnauthorizedAccessException
                            SendUpdate(Hostname, "Finished", ex.Message)
                            connectOK = False
                            errString = ex.Message
                        End Try
                    End While
' This label is reached both after a success and after every record has failed, and Using closes
' the reader then and when a record fails to decrypt.
continueAudit:
                End Using
            End If
        Else
            ' Logon mode makes a single attempt with the account running this program. No
            ' credentials are put on the scope.
            SendUpdate(Hostname, "Working", "Trying with Logon credentials..")
            Try

                ' With no ConnectionOptions given, the scope connects as the current user.
                Dim scope As New ManagementScope("\\" & Hostname & "\root\CIMV2")
                scope.Options.Impersonation = ImpersonationLevel.Impersonate
                scope.Options.EnablePrivileges = True
                scope.Connect()

                'obtain the base operating system information and then execute that method and return the values
                Dim query As New ObjectQuery("SELECT * FROM Win32_ComputerSystem")

                Dim search As New ManagementObjectSearcher(scope, query)

                ' If the query returns no rows, the loop ends without setting connectOK, and
                ' errString stays empty.
                For Each mo As ManagementObject In search.Get()
                    hostCSName = mo("Name")
                    connectOK = True
                    SendUpdate(Hostname, "Working", "Logon credentials Success. Continue audit..")
                    ' Leaves the loop after the first row. The label is also where control lands
                    ' when this branch finishes normally.
                    GoTo determineArch
                Next

            Catch ex As Exception
                ' No status is sent here. The failure is reported once, after the connection
                ' phase, through errString.
                connectOK = False
                errString = ex.Message
            End Try
        End If

        '******************************************************

determineArch:
        ' Everything after the connection phase runs in one Try. Any exception that a section's
        ' own Try does not catch abandons the remaining sections and the file write, so an earlier
        ' audit file for this host is left as it was.
        Try

            If connectOK Then
                Dim strAuditString As New StringBuilder

                ' Every row starts with CRLF, so the file opens with an empty line. A row is
                ' either a #n#HEAD# or #n#SUBHEAD# marker, or #n#,subheading,label,value, where n
                ' is the section number from 1 to 17.
                strAuditString.Append(vbCrLf & "#1#HEAD#,Summary Information")
                strAuditString.Append(vbCrLf & "#1#SUBHEAD#,Audit Information")
                ' The audit date is written in the current culture's default DateTime text form.
                strAuditString.Append(vbCrLf & "#1#" & ",Audit Information,Audit date," & System.DateTime.Now())

                sOSArch = ""

                ' A new scope is built from the same host and the saved credentials rather than
                ' reusing the check's scope. In alternate-credential mode the options have to be
                ' set before Connect.
                Dim scope As ManagementScope
                scope = New ManagementScope

                scope.Path.Server = Hostname
                scope.Path.NamespacePath = "root\CIMV2"

                If useAlt = True Then
                    scope.Options.Impersonation = System.Management.ImpersonationLevel.Impersonate
                    scope.Options.EnablePrivileges = True
                    scope.Options.Username = userName
                    scope.Options.Password = passWord
                    scope.Connect()
                Else
                    scope.Connect()
                End If


                ' The summary (section 1) below is written whatever the settings; only the later
                ' sections depend on My.Settings flags.
                SendUpdate(Hostname, "Working", "Querying workgroup details..")

                'Get workgroup data
                Dim query As ObjectQuery
                Dim search As ManagementObjectSearcher

                query = New ObjectQuery("SELECT * FROM Win32_ComputerSystem")
                search = New ManagementObjectSearcher(scope, query)
                For Each mo As ManagementObject In search.Get()
                    ' Name and Domain come from the same row; Domain holds the workgroup name when
                    ' the host is not joined to a domain.
                    strAuditString.Append(vbCrLf & "#1#" & ",Audit Information,Host name," & mo("Name"))
                    strAuditString.Append(vbCrLf & "#1#" & ",Audit Information,Workgroup/Domain," & mo("Domain"))
                Next
                ' From here on, each query disposes the previous searcher before search is rebound
                ' to a new one against the same scope.
                search.Dispose()

                'get the basic OS version
                strAuditString.Append(vbCrLf & "#1#SUBHEAD#,Operating system information")

                SendUpdate(Hostname, "Working", "Querying basic OS information..")

                query = New ObjectQuery("SELECT * FROM Win32_OperatingSystem")
                search = New ManagementObjectSearcher(scope, query)

                For Each mo As ManagementObject In search.Get()
                    ' ServicePackMajorVersion is written as a number, so a host with no service
                    ' pack shows 0.
                    strAuditString.Append(vbCrLf & "#1#" & ",Operating system information,Name," & mo("Caption"))
                    strAuditString.Append(vbCrLf & "#1#" & ",Operating system information,Service pack," & mo("ServicePackMajorVersion"))
                    strAuditString.Append(vbCrLf & "#1#" & ",Operating system information,Version," & mo("Version"))
                Next

                'get the Operating system architecture
                SendUpdate(Hostname, "Working", "Querying OS Architecture..")

                query = New ObjectQuery("SELECT * FROM Win32_ComputerSystem")
                search = New ManagementObjectSearcher(scope, query)
                For Each mo As ManagementObject In search.Get()
                    sOSArch = mo("SystemType")

                    ' Only the exact text "x64-based PC" counts as 64-bit; any other value,
                    ' including null, is recorded as 32-bit. sArchitecture also decides in the
                    ' software section whether the 64-bit software view is queried.
                    If sOSArch = "x64-based PC" Then
                        sArchitecture = "64-bit"
                        strAuditString.Append(vbCrLf & "#1#" & ",Operating system information,Architecture," & sArchitecture)
                    Else
                        sArchitecture = "32-bit"
                        strAuditString.Append(vbCrLf & "#1#" & ",Operating system information,Architecture," & sArchitecture)
                    End If

                Next

                ' GetProductKey receives the same host and credential choice as the scopes here;
                ' its result is written unchanged.
                sProductKey = GetProductKey(Hostname, useAlt, userName, passWord)

                strAuditString.Append(vbCrLf & "#1#" & ",Operating system information,Product Key," & sProductKey)

                'Get basic processor info 
                SendUpdate(Hostname, "Working", "Querying basic Processor information..")


                query = New ObjectQuery("SELECT * FROM Win32_ComputerSystem")
                search.Dispose()
                search = New ManagementObjectSearcher(scope, query)
                For Each mo As ManagementObject In search.Get()
                    ' Only the value from the last row read is kept; it becomes the count prefix
                    ' below.
                    nProcessors = mo("NumberOfProcessors")
                Next

                query = New ObjectQuery("SELECT * FROM Win32_Processor")
                search.Dispose()
                search = New ManagementObjectSearcher(scope, query)

                strAuditString.Append(vbCrLf & "#1#SUBHEAD#,Hardware Summary")

                For Each mo As ManagementObject In search.Get()
                    ' Each Win32_Processor row carries the total count, so a host that reports 2
                    ' processors and returns two rows writes two lines, each reading "2x "
                    ' followed by that CPU's name.
                    strAuditString.Append(vbCrLf & "#1#" & ",Hardware Summary,CPU," & nProcessors & "x " & mo("Name"))
                Next

                'get basic motherboard info
                SendUpdate(Hostname, "Working", "Querying basic Mainboard information..")
                query = New ObjectQuery("SELECT * FROM Win32_BaseBoard")
                search.Dispose()
                search = New ManagementObjectSearcher(scope, query)
                For Each mo As ManagementObject In search.Get()
                    ' Only the board's Product field goes in the summary; manufacturer, serial and
                    ' version are written in the hardware section.
                    strAuditString.Append(vbCrLf & "#1#" & ",Hardware Summary,Motherboard," & mo("Product"))
                Next

                'get basic ram info
                SendUpdate(Hostname, "Working", "Querying basic Physical memory information..")
                query = New ObjectQuery("SELECT * FROM Win32_PhysicalMemory")
                search.Dispose()
                search = New ManagementObjectSearcher(scope, query)
                For Each mo As ManagementObject In search.Get()
                    ' Capacities of all modules are added up in bytes. The late-bound sum with 0
                    ' reaches Int64.Parse as text. Two 4294967296-byte modules give 8589934592.
                    hostMemory = hostMemory + Int64.Parse(mo("Capacity") + 0)
                Next
                ' Bytes to megabytes: 8589934592 / 1024 / 1024 = 8192, stored back as Int64 and
                ' written as "8192 MB".
                hostMemory = hostMemory / 1024 / 1024
                strAuditString.Append(vbCrLf & "#1#" & ",Hardware Summary,Physical memory," & hostMemory & " MB")

                'get basic video adapter info
                SendUpdate(Hostname, "Working", "Querying basic Display adapter information..")
                query = New ObjectQuery("SELECT * FROM Win32_DisplayConfiguration")
                search.Dispose()
                search = New ManagementObjectSearcher(scope, query)
                For Each mo As ManagementObject In search.Get()
                    ' The summary takes the caption from Win32_DisplayConfiguration; the detailed
                    ' video section further down reads Win32_VideoController.
                    strAuditString.Append(vbCrLf & "#1#" & ",Hardware Summary,Video adapter," & mo("Caption"))
                Next

                'get basic hard disk info
                hostDevice = ""
                iCounter = 0
                SendUpdate(Hostname, "Working", "Querying basic Hard drives information..")
                query = New ObjectQuery("SELECT * FROM Win32_DiskDrive")
                search.Dispose()
                search = New ManagementObjectSearcher(scope, query)

                For Each mo As ManagementObject In search.Get()
                    ' Appending a space lets the Contains test run on a null MediaType, which
                    ' becomes " " and is skipped. Only media whose type mentions Fixed are listed.
                    If CStr(mo("MediaType") & " ").Contains("Fixed") Then
                        ' Adding 536870912 (half of 1073741824) before dividing rounds to the
                        ' nearest whole gigabyte. For example, 500107862016 bytes becomes
                        ' 500644732928 / 1073741824 ≈ 466.3, stored as 466.
                        hostSize = Int64.Parse(mo("Size") + 536870912) / 1073741824
                        hostDevice = mo("Caption") & "(" & hostSize & " GB)"
                        strAuditString.Append(vbCrLf & "#1#" & ",Hardware Summary,Hard drive ," & hostDevice)
                        iCounter = iCounter + 1
                    End If
                Next

                'get basic Optical drive info
                SendUpdate(Hostname, "Working", "Querying basic Optical drives information..")
                query = New ObjectQuery("SELECT * FROM Win32_CDROMDrive")
                search.Dispose()
                search = New ManagementObjectSearcher(scope, query)

                hostDevice = ""
                iCounter = 0
                For Each mo As ManagementObject In search.Get()
                    hostDevice = mo("Caption")
                    ' Every CD-ROM class device is listed by caption with the same label; the
                    ' trailing space in the label is part of the written text.
                    strAuditString.Append(vbCrLf & "#1#" & ",Hardware Summary,Optical drive ," & hostDevice)
                    iCounter = iCounter + 1
                Next

                'get basic network adapter info 
                SendUpdate(Hostname, "Working", "Querying basic Network adapters information..")
                ' Only adapters that WMI reports as IP-enabled are listed, here and in the network
                ' section.
                query = New ObjectQuery("SELECT * FROM Win32_NetworkAdapterConfiguration where IPEnabled = True")
                search.Dispose()
                search = New ManagementObjectSearcher(scope, query)

                hostDevice = ""
                iCounter = 0
                For Each mo As ManagementObject In search.Get()
                    ' The caption is split on ']' and the second piece is kept, so "[00000007]
                    ' Intel(R) Ethernet" gives " Intel(R) Ethernet" with its leading space. A
                    ' caption without ']' has no second piece, and since this loop has no Try of
                    ' its own the exception ends the audit in the outer Catch.
                    hostDevice = CStr(mo("Caption")).Split("]")(1)
                    strAuditString.Append(vbCrLf & "#1#" & ",Hardware Summary,Network adapter ," & hostDevice)
                    iCounter = iCounter + 1
                Next


                'get basic sound info 
                SendUpdate(Hostname, "Working", "Querying basic Audio adapters information..")
                query = New ObjectQuery("SELECT * FROM Win32_SoundDevice")
                search.Dispose()
                search = New ManagementObjectSearcher(scope, query)

                hostDevice = ""
                For Each mo As ManagementObject In search.Get()
                    strAuditString.Append(vbCrLf & "#1#" & ",Hardware Summary,Sound devices ," & mo("Caption"))
                    ' Exit For keeps just the first sound device in the summary.
                    Exit For
                Next

                'get basic printer info 
                SendUpdate(Hostname, "Working", "Querying basic Printer information..")
                query = New ObjectQuery("SELECT * FROM Win32_Printer")
                search.Dispose()
                search = New ManagementObjectSearcher(scope, query)

                hostDevice = ""
                iCounter = 0
                For Each mo As ManagementObject In search.Get()
                    hostDevice = mo("Caption")
                    ' Every printer WMI reports is listed, each on its own row.
                    strAuditString.Append(vbCrLf & "#1#" & ",Hardware Summary,Printer ," & hostDevice)
                    iCounter = iCounter + 1
                Next

                'hardware section

                If My.Settings.HardwareAudit = True Then


                    ' Sections 2 through 7 (hardware, processor, memory, display, storage and
                    ' network) are all written only while HardwareAudit is set.
                    strAuditString.Append(vbCrLf & "#2#HEAD#,System Hardware")
                    SendUpdate(Hostname, "Working", "Querying Hardware information..")
                    strAuditString.Append(vbCrLf & "#2#SUBHEAD#,Computer Detail")

                    query = New ObjectQuery("SELECT * FROM Win32_ComputerSystem")
                    search.Dispose()
                    search = New ManagementObjectSearcher(scope, query)
                    For Each mo As ManagementObject In search.Get()
                        strAuditString.Append(vbCrLf & "#2#" & ",Computer Detail,Model," & mo("Model"))
                        ' Model and Manufacturer come from the computer system row rather than the
                        ' board; the board has its own subheading below.
                        strAuditString.Append(vbCrLf & "#2#" & ",Computer Detail,Manufacturer," & mo("Manufacturer"))
                    Next

                    'get basic motherboard info
                    strAuditString.Append(vbCrLf & "#2#SUBHEAD#,Motherboard")
                    query = New ObjectQuery("SELECT * FROM Win32_BaseBoard")
                    search.Dispose()
                    search = New ManagementObjectSearcher(scope, query)
                    For Each mo As ManagementObject In search.Get()
                        strAuditString.Append(vbCrLf & "#2#" & ",Motherboard,Product Model," & mo("Product"))
                        strAuditString.Append(vbCrLf & "#2#" & ",Motherboard,Manufacturer," & mo("Manufacturer"))
                        strAuditString.Append(vbCrLf & "#2#" & ",Motherboard,Serial Number," & mo("SerialNumber"))
                        strAuditString.Append(vbCrLf & "#2#" & ",Motherboard,Version," & mo("Version"))
                    Next

                    'get ram info - slots
                    strAuditString.Append(vbCrLf & "#2#SUBHEAD#,Memory Slots")
                    query = New ObjectQuery("SELECT * FROM Win32_PhysicalMemory")
                    search.Dispose()
                    search = New ManagementObjectSearcher(scope, query)
                    For Each mo As ManagementObject In search.Get()
                        ' Each module is converted to megabytes on its own, so a 4294967296-byte
                        ' module in slot DIMM0 is written as "DIMM0 4096 MB".
                        hostMemory = Int64.Parse(mo("Capacity") + 0)
                        hostMemory = hostMemory / 1024 / 1024
                        strAuditString.Append(vbCrLf & "#2#" & ",Memory Slots,Location," & mo("DeviceLocator") & " " & hostMemory & " MB")
                    Next

                    'get BIOS Data
                    strAuditString.Append(vbCrLf & "#2#SUBHEAD#,Bios Information")
                    query = New ObjectQuery("SELECT * FROM Win32_BIOS")
                    search.Dispose()
                    search = New ManagementObjectSearcher(scope, query)
                    For Each mo As ManagementObject In search.Get()
                        strAuditString.Append(vbCrLf & "#2#" & ",Bios Information,Name," & mo("Caption"))
                        strAuditString.Append(vbCrLf & "#2#" & ",Bios Information,Manufacturer," & mo("Manufacturer"))
                        ' SMBIOSBIOSVersion is the firmware version text as WMI reports it,
                        ' written unchanged.
                        strAuditString.Append(vbCrLf & "#2#" & ",Bios Information,SMBIOSBIOSVersion," & mo("SMBIOSBIOSVersion"))
                    Next

                    'get System Slot
                    strAuditString.Append(vbCrLf & "#2#SUBHEAD#,System Slots")
                    query = New ObjectQuery("SELECT * FROM Win32_SystemSlot")
                    search.Dispose()
                    search = New ManagementObjectSearcher(scope, query)
                    For Each mo As ManagementObject In search.Get()
                        ' CurrentUsage is numeric. Only 3 and 4 are translated, and any other code
                        ' is written as its number inside the parentheses.
                        sOSArch = mo("CurrentUsage")
                        If sOSArch = "3" Then sOSArch = "Available"
                        If sOSArch = "4" Then sOSArch = "In Use"

                        strAuditString.Append(vbCrLf & "#2#" & ",Bios Information,Slot," & mo("SlotDesignation") & " (" & sOSArch & ")")
                    Next

                    'Get Processor Information
                    strAuditString.Append(vbCrLf & "#3#HEAD#,Processor")
                    SendUpdate(Hostname, "Working", "Querying Processor information..")

                    ' This Try covers only the processor block. A failure drops the remaining
                    ' processor rows, and the audit carries on with memory.
                    Try
                        strAuditString.Append(vbCrLf & "#3#SUBHEAD#,Core Details")
                        query = New ObjectQuery("SELECT * FROM Win32_Processor")
                        search.Dispose()
                        search = New ManagementObjectSearcher(scope, query)
                        For Each mo As ManagementObject In search.Get()
                            strAuditString.Append(vbCrLf & "#3#" & ",Core Details,Name," & mo("Name"))
                            strAuditString.Append(vbCrLf & "#3#" & ",Core Details,Maximum clock speed," & mo("MaxClockSpeed"))
                            strAuditString.Append(vbCrLf & "#3#" & ",Core Details,Number of cores," & mo("NumberOfCores"))
                            strAuditString.Append(vbCrLf & "#3#" & ",Core Details,Number of logical processors," & mo("NumberOfLogicalProcessors"))
                            strAuditString.Append(vbCrLf & "#3#" & ",Core Details,Manufacturer," & mo("Manufacturer"))
                            strAuditString.Append(vbCrLf & "#3#" & ",Core Details,Socket Designation," & mo("SocketDesignation"))
                            strAuditString.Append(vbCrLf & "#3#" & ",Core Details,Description," & mo("Description"))
                            strAuditString.Append(vbCrLf & "#3#" & ",Core Details,External Clock," & mo("ExtClock"))
                            strAuditString.Append(vbCrLf & "#3#" & ",Core Details,L2 Cache Size," & mo("L2CacheSize") & " KB")
                            ' L2 and L3 cache sizes are written as reported, with a KB suffix
                            ' added.
                            strAuditString.Append(vbCrLf & "#3#" & ",Core Details,L3 Cache Size," & mo("L3CacheSize") & " KB")

                        Next
                    Catch ex As Exception

                    End Try


                    'get Memory info 
                    strAuditString.Append(vbCrLf & "#4#HEAD#,System Memory")
                    SendUpdate(Hostname, "Working", "Querying Memory information..")
                    strAuditString.Append(vbCrLf & "#4#SUBHEAD#,Summary Details")

                    query = New ObjectQuery("SELECT * FROM Win32_PhysicalMemory")
                    search.Dispose()
                    search = New ManagementObjectSearcher(scope, query)
                    For Each mo As ManagementObject In search.Get()
                        hostMemory = hostMemory + Int64.Parse(mo("Capacity") + 0)
                    Next

                    hostMemory = hostMemory / 1024 / 1024
                    strAuditString.Append(vbCrLf & "#4#" & ",Summary Details,Physical memory," & hostMemory & " MB")

                    query = New ObjectQuery("SELECT * FROM Win32_OperatingSystem")
                    search.Dispose()
                    search = New ManagementObjectSearcher(scope, query)

                    For Each mo As ManagementObject In search.Get()
                        ' TotalVisibleMemorySize and TotalVirtualMemorySize are in kilobytes, so
                        ' one division by 1024 gives megabytes: 16777216 KB becomes 16384 MB.
                        hostMemory = Int64.Parse(mo("TotalVisibleMemorySize") + 0)
                        hostMemory = hostMemory / 1024
                        strAuditString.Append(vbCrLf & "#4#" & ",Summary Details,Total visible memory," & hostMemory & " MB")

                        hostMemory = Int64.Parse(mo("TotalVirtualMemorySize") + 0)
                        hostMemory = hostMemory / 1024
                        strAuditString.Append(vbCrLf & "#4#" & ",Summary Details,Virtual memory," & hostMemory & " MB")

                    Next

                    'page file 
                    query = New ObjectQuery("SELECT * FROM Win32_PageFileUsage")
                    search.Dispose()
                    search = New ManagementObjectSearcher(scope, query)
                    For Each mo As ManagementObject In search.Get()
                        ' AllocatedBaseSize is already in megabytes and is written without
                        ' conversion, one row per page file.
                        hostMemory = Int64.Parse(mo("AllocatedBaseSize") + 0)
                        strAuditString.Append(vbCrLf & "#4#" & ",Summary Details,Page file size," & hostMemory & " MB")
                    Next


                    ' Slot numbers start at 1 and follow WMI's return order; iLoop is set back to
                    ' 1 before the disk and volume lists.
                    iLoop = 1

                    'get ram info
                    query = New ObjectQuery("SELECT * FROM Win32_PhysicalMemory")
                    search.Dispose()
                    search = New ManagementObjectSearcher(scope, query)
                    For Each mo As ManagementObject In search.Get()
                        hostMemory = Int64.Parse(mo("Capacity") + 0)
                        hostMemory = hostMemory / 1024 / 1024
                        strAuditString.Append(vbCrLf & "#4#" & ",Memory Slot " & iLoop & ",Capacity," & hostMemory & " MB")
                        strAuditString.Append(vbCrLf & "#4#" & ",Memory Slot " & iLoop & ",Location," & mo("DeviceLocator"))
                        strAuditString.Append(vbCrLf & "#4#" & ",Memory Slot " & iLoop & ",Part Number," & mo("PartNumber"))
                        hostMemory = Int64.Parse(mo("Speed") + 0)
                        ' Speed is halved before it is written as MHz; a module reporting 1600 is
                        ' written as 800 MHz.
                        hostMemory = hostMemory / 2
                        strAuditString.Append(vbCrLf & "#4#" & ",Memory Slot " & iLoop & ",Speed," & hostMemory & " MHz")
                        strAuditString.Append(vbCrLf & "#4#" & ",Memory Slot " & iLoop & ",Manufacturer," & mo("Manufacturer"))
                        strAuditString.Append(vbCrLf & "#4#" & ",Memory Slot " & iLoop & ",Serial Number," & mo("SerialNumber"))
                        iLoop = iLoop + 1
                    Next

                    'get video details
                    strAuditString.Append(vbCrLf & "#5#HEAD#,Display details")
                    SendUpdate(Hostname, "Working", "Querying Video information..")
                    strAuditString.Append(vbCrLf & "#5#SUBHEAD#,Video Adapter")

                    query = New ObjectQuery("SELECT * FROM Win32_VideoController")
                    search.Dispose()
                    search = New ManagementObjectSearcher(scope, query)
                    For Each mo As ManagementObject In search.Get()
                        strAuditString.Append(vbCrLf & "#5#" & ",Video Adapter,Name," & mo("Name"))
                        strAuditString.Append(vbCrLf & "#5#" & ",Video Adapter,VideoProcessor," & mo("VideoProcessor"))
                        strAuditString.Append(vbCrLf & "#5#" & ",Video Adapter,DriverVersion," & mo("DriverVersion"))
                        hostDevice = mo("DriverDate")
                        ' DriverDate is a WMI datetime string. It is converted to a local DateTime
                        ' and then back to text in the current culture; a controller without one
                        ' gets an empty date.
                        If hostDevice <> "" Then hostDevice = System.Management.ManagementDateTimeConverter.ToDateTime(hostDevice)
                        strAuditString.Append(vbCrLf & "#5#" & ",Video Adapter,Driver Date," & hostDevice)

                        ' AdapterRAM is in bytes, so 1073741824 becomes 1024 MB after the two
                        ' divisions.
                        hostMemory = Int64.Parse(mo("AdapterRAM") + 0)
                        hostMemory = hostMemory / 1024 / 1024
                        strAuditString.Append(vbCrLf & "#5#" & ",Video Adapter,Adapter RAM," & hostMemory & " MB")
                        ' VideoModeDescription is the current resolution and colour text as the
                        ' provider reports it.
                        strAuditString.Append(vbCrLf & "#5#" & ",Video Adapter,Video Mode," & mo("VideoModeDescription"))

                    Next

                    'get storage info
                    strAuditString.Append(vbCrLf & "#6#HEAD#,Storage details")
                    SendUpdate(Hostname, "Working", "Querying Storage information..")
                    strAuditString.Append(vbCrLf & "#6#SUBHEAD#,Physical Drives")

                    'get disk info
                    query = New ObjectQuery("SELECT * FROM Win32_DiskDrive where MediaType = 'Fixed hard disk media'")
                    search.Dispose()
                    search = New ManagementObjectSearcher(scope, query)

                    iLoop = 1

                    ' The query already keeps only 'Fixed hard disk media', so every returned row
                    ' passes the Contains check below, and sizes round as in the summary.
                    For Each mo As ManagementObject In search.Get()
                        strAuditString.Append(vbCrLf & "#6#" & ",Physical Drives " & iLoop & ",Model," & mo("Caption"))

                        If CStr(mo("MediaType")).Contains("Fixed") Then
                            hostSize = Int64.Parse(mo("Size") + 536870912) / 1073741824
                            strAuditString.Append(vbCrLf & "#6#" & ",Physical Drives " & iLoop & ",Size ," & hostSize & " GB")
                        End If

                        iLoop = iLoop + 1
                    Next

                    'get storage info
                    query = New ObjectQuery("SELECT * FROM Win32_LogicalDisk")
                    search.Dispose()
                    search = New ManagementObjectSearcher(scope, query)

                    iLoop = 1

                    For Each mo As ManagementObject In search.Get()
                        ' Every logical disk is listed, including removable and network drives WMI
                        ' reports under this class.
                        strAuditString.Append(vbCrLf & "#6#" & ",Logical Drives " & iLoop & ",Drive Letter," & mo("Name"))
                        strAuditString.Append(vbCrLf & "#6#" & ",Logical Drives " & iLoop & ",Description," & mo("Description"))
                        strAuditString.Append(vbCrLf & "#6#" & ",Logical Drives " & iLoop & ",FileSystem," & mo("FileSystem"))
                        strAuditString.Append(vbCrLf & "#6#" & ",Logical Drives " & iLoop & ",VolumeName," & mo("VolumeName"))
                        ' The same half-gigabyte offset rounds volume sizes. A volume of exactly
                        ' 20 GiB (21474836480 bytes) gives 20.5, and converting to Integer rounds
                        ' halves to the even value, so 20 is written.
                        hostSize = Int64.Parse(mo("Size") + 536870912) / 1073741824
                        strAuditString.Append(vbCrLf & "#6#" & ",Logical Drives " & iLoop & ",Size," & hostSize & " GB")
                        hostSize = Int64.Parse(mo("FreeSpace") + 536870912) / 1073741824
                        strAuditString.Append(vbCrLf & "#6#" & ",Logical Drives " & iLoop & ",Free Space," & hostSize & " GB")
                        strAuditString.Append(vbCrLf & "#6#" & ",Logical Drives " & iLoop & ",Volume Serial Number," & mo("VolumeSerialNumber"))
                        ' Compressed and VolumeDirty are Booleans and are written as their text
                        ' form.
                        strAuditString.Append(vbCrLf & "#6#" & ",Logical Drives " & iLoop & ",Compressed," & mo("Compressed"))
                        strAuditString.Append(vbCrLf & "#6#" & ",Logical Drives " & iLoop & ",Volume Dirty," & mo("VolumeDirty"))

                        iLoop = iLoop + 1
                    Next

                    'network card temp
                    strAuditString.Append(vbCrLf & "#7#HEAD#,Network details")
                    SendUpdate(Hostname, "Working", "Querying Network information..")
                    strAuditString.Append(vbCrLf & "#7#SUBHEAD#,Network Information")

                    ' Here the IPEnabled filter compares with the string 'True'; the summary query
                    ' above uses the bare keyword.
                    query = New ObjectQuery("SELECT * FROM Win32_NetworkAdapterConfiguration where IPEnabled = 'True'")
                    search.Dispose()
                    search = New ManagementObjectSearcher(scope, query)
                    For Each mo As ManagementObject In search.Get()
                        Try
                            hostDevice = mo("Caption")
                            ' Inside this Try, a caption without ']', or an empty or null
                            ' IPAddress, IPSubnet or DefaultIPGateway array, raises. That
                            ' adapter's remaining rows are skipped while rows already appended
                            ' stay, and the loop moves on to the next adapter.
                            Dim adapterName() As String = hostDevice.Split("]")
                            strAuditString.Append(vbCrLf & "#7#" & ",Network Information,Adapter Name," & adapterName(1))
                            strAuditString.Append(vbCrLf & "#7#" & ",Network Information,MAC Address," & mo("MACAddress"))

                            adapterName = mo("IPAddress")
                            ' Only the first entry of each array is written, so an adapter with
                            ' several addresses shows just the first one the provider lists.
                            strAuditString.Append(vbCrLf & "#7#" & ",Network Information,IP Address," & adapterName(0))
                            adapterName = mo("IPSubnet")
                            strAuditString.Append(vbCrLf & "#7#" & ",Network Information,IP Subnet," & adapterName(0))
                            adapterName = mo("DefaultIPGateway")
                            strAuditString.Append(vbCrLf & "#7#" & ",Network Information,Default Gateway," & adapterName(0))
                            strAuditString.Append(vbCrLf & "#7#" & ",Network Information,DHCP Enabled," & mo("DHCPEnabled"))
                            strAuditString.Append(vbCrLf & "#7#" & ",Network Information,DHCP Server," & mo("DHCPServer"))
                            strAuditString.Append(vbCrLf & "#7#" & ",Network Information,DNS Domain," & mo("DNSDomain"))
                            strAuditString.Append(vbCrLf & "#7#" & ",Network Information,DNS HostName," & mo("DNSHostName"))
                        Catch ex As Exception

                        End Try
                    Next
                End If

                '*************************************************************************************************************
                'operating system
                If My.Settings.OperatingSystemAudit = True Then
                    ' Section 8 repeats some summary values and adds registration, locale, date
                    ' and path details from Win32_OperatingSystem.
                    strAuditString.Append(vbCrLf & "#8#HEAD#,OS Information")
                    SendUpdate(Hostname, "Working", "Querying OS information..")
                    strAuditString.Append(vbCrLf & "#8#SUBHEAD#,OS Information")

                    query = New ObjectQuery("SELECT * FROM Win32_OperatingSystem")
                    search.Dispose()
                    search = New ManagementObjectSearcher(scope, query)
                    For Each mo As ManagementObject In search.Get()
                        strAuditString.Append(vbCrLf & "#8#" & ",OS Information,OS Name," & mo("Caption"))
                        strAuditString.Append(vbCrLf & "#8#" & ",OS Information,Service Pack," & mo("ServicePackMajorVersion"))
                        strAuditString.Append(vbCrLf & "#8#" & ",OS Information,Version," & mo("Version"))
                        strAuditString.Append(vbCrLf & "#8#" & ",OS Information,Manufacturer," & mo("Manufacturer"))
                        ' The architecture comes from the summary's SystemType check, not from
                        ' this row.
                        strAuditString.Append(vbCrLf & "#8#" & ",OS Information,OS Architecture," & sArchitecture)
                        strAuditString.Append(vbCrLf & "#8#" & ",OS Information,Registered User," & mo("RegisteredUser"))
                        strAuditString.Append(vbCrLf & "#8#" & ",OS Information,Country Code," & mo("CountryCode"))
                        strAuditString.Append(vbCrLf & "#8#" & ",OS Information,Encryption Level," & mo("EncryptionLevel"))
                        ' InstallDate, LastBootUpTime and LocalDateTime are written as raw WMI
                        ' datetime strings; only the video driver date is converted.
                        strAuditString.Append(vbCrLf & "#8#" & ",OS Information,Install Date," & mo("InstallDate"))
                        strAuditString.Append(vbCrLf & "#8#" & ",OS Information,Last BootUp Time," & mo("LastBootUpTime"))
                        strAuditString.Append(vbCrLf & "#8#" & ",OS Information,Local Date Time," & mo("LocalDateTime"))
                        strAuditString.Append(vbCrLf & "#8#" & ",OS Information,Locale," & mo("Locale"))

                        ' ProductType 1, 2 and 3 map to Workstation, Domain Controller and Server;
                        ' any other value writes no Product Type row.
                        sOSArch = mo("ProductType")
                        If sOSArch = "1" Then
                            strAuditString.Append(vbCrLf & "#8#" & ",OS Information,Product Type,Workstation")
                        ElseIf sOSArch = "2" Then
                            strAuditString.Append(vbCrLf & "#8#" & ",OS Information,Product Type,Domain Controller")
                        ElseIf sOSArch = "3" Then
                            strAuditString.Append(vbCrLf & "#8#" & ",OS Information,Product Type,Server")
                        End If
                        strAuditString.Append(vbCrLf & "#8#" & ",OS Information,Serial Number," & mo("SerialNumber"))


                        ' GetProductKey runs again for each OS row, so with this section enabled
                        ' the key is looked up twice per audit.
                        sProductKey = GetProductKey(Hostname, useAlt, userName, passWord)
                        strAuditString.Append(vbCrLf & "#8#" & ",OS Information,Product Key," & sProductKey)

                        strAuditString.Append(vbCrLf & "#8#" & ",OS Information,System Drive," & mo("SystemDrive"))
                        strAuditString.Append(vbCrLf & "#8#" & ",OS Information,Windows Directory," & mo("WindowsDirectory"))
                        strAuditString.Append(vbCrLf & "#8#" & ",OS Information,Version," & mo("Version"))
                    Next

                End If
                '************************************************************************************************************

                'append installed software here
                If My.Settings.SoftwareAudit = True Then
                    ' Section 9 reads the Uninstall registry key through the StdRegProv WMI class,
                    ' not through Win32 classes in CIMV2.
                    SendUpdate(Hostname, "Working", "Querying Installed Softwares [32 bit]..")
                    strAuditString.Append(vbCrLf & "#9#HEAD#,Softwares")
                    Dim strTemp As String

                    ' Ends with a backslash, so subkey names can be appended directly when each
                    ' product key is read.
                    Dim regPath As String = "SOFTWARE\Microsoft\Windows\CurrentVersion\Uninstall\"

                    Dim objWMIServices As ManagementScope
                    objWMIServices = New ManagementScope

                    objWMIServices.Path.Server = Hostname
                    ' StdRegProv lives in root\default, so this needs its own scope with the same
                    ' credentials as the main one.
                    objWMIServices.Path.NamespacePath = "root\default"

                    objWMIServices.Options.EnablePrivileges = True
                    objWMIServices.Options.Impersonation = ImpersonationLevel.Impersonate
                    If useAlt = True Then
                        objWMIServices.Options.Username = userName
                        objWMIServices.Options.Password = passWord

                    End If
                    ' These context values make StdRegProv use the 32-bit registry view and fail
                    ' rather than fall back. On 64-bit Windows this reads the 32-bit Uninstall
                    ' entries, and the 64-bit pass below reads the native ones.
                    objWMIServices.Options.Context.Add("__ProviderArchitecture", 32)
                    objWMIServices.Options.Context.Add("__RequiredArchitecture", True)
                    objWMIServices.Connect()

                    Dim objStdRegProv3 As ManagementClass
                    objStdRegProv3 = New ManagementClass("stdRegProv")
                    objStdRegProv3.Scope = objWMIServices
                    Dim objMethodParams3 As ManagementBaseObject = objStdRegProv3.GetMethodParameters("EnumKey")
                    ' The hive is passed as a Long because hDefKey takes a numeric hive handle.
                    objMethodParams3.SetPropertyValue("hDefKey", CLng(HKey.LOCAL_MACHINE))
                    objMethodParams3.SetPropertyValue("sSubKeyName", regPath)

                    ' EnumKey returns the immediate subkey names of the Uninstall key in its
                    ' sNames output.
                    Dim objOutParams3 As ManagementBaseObject = objStdRegProv3.InvokeMethod("EnumKey", objMethodParams3, Nothing)
                    ' Get the list of sub-keys under the registry key
                    Dim strSubkeys32() As String = objOutParams3.Properties("sNames").Value
                    Dim sSoftwares As String
                    Dim usString As String
                    Dim userDetails As String
                    ' Each subkey gets two GetStringValue calls with fresh parameter objects. A
                    ' missing value returns no sValue, which compares equal to an empty string in
                    ' Visual Basic.
                    For Each sSoftwares In strSubkeys32

                        objMethodParams3 = objStdRegProv3.GetMethodParameters("GetStringValue")
                        objMethodParams3.SetPropertyValue("hDefKey", CLng(HKey.LOCAL_MACHINE))
                        objMethodParams3.SetPropertyValue("sSubKeyName", regPath & sSoftwares)
                        objMethodParams3.SetPropertyValue("sValueName", "DisplayName")
                        objOutParams3 = objStdRegProv3.InvokeMethod("GetStringValue", objMethodParams3, Nothing)
                        strTemp = objOutParams3.Item("sValue")
                        ' usString is filled only when a DisplayName exists. Subkeys without one
                        ' write no row, because usString is cleared again at the end of each subkey.
                        If Not strTemp = "" Then usString = Trim(strTemp)

                        objMethodParams3 = objStdRegProv3.GetMethodParameters("GetStringValue")
                        objMethodParams3.SetPropertyValue("hDefKey", CLng(HKey.LOCAL_MACHINE))
                        objMethodParams3.SetPropertyValue("sSubKeyName", regPath & sSoftwares)
                        objMethodParams3.SetPropertyValue("sValueName", "DisplayVersion")
                        objOutParams3 = objStdRegProv3.InvokeMethod("GetStringValue", objMethodParams3, Nothing)
                        strTemp = objOutParams3.Item("sValue")
                        ' DisplayVersion is kept only when a name was found; a product without a
                        ' version writes an empty last field.
                        If Not usString = "" Then userDetails = Trim(strTemp)

                        ' Each row is ",Installed Softwares (32bit),name,version" under section 9.
                        If Not usString = "" Then strAuditString.Append(vbCrLf & "#9#" & ",Installed Softwares (32bit)," & usString & "," & userDetails)
                        usString = ""
                        userDetails = ""

                    Next

                    ' The 64-bit pass runs whenever sArchitecture is not exactly "32-bit". It
                    ' repeats the same enumeration through a scope that asks for the 64-bit view,
                    ' and labels its rows (64bit).
                    If Not sArchitecture = "32-bit" Then
                        SendUpdate(Hostname, "Working", "Querying Installed Softwares [64 bit]..")
                        objWMIServices = New ManagementScope

                        objWMIServices.Path.Server = Hostname
                        objWMIServices.Path.NamespacePath = "root\default"

                        objWMIServices.Options.EnablePrivileges = True
                        objWMIServices.Options.Impersonation = ImpersonationLevel.Impersonate
                        If useAlt = True Then
                            objWMIServices.Options.Username = userName
                            objWMIServices.Options.Password = passWord

                        End If
                        ' Same context pair as the 32-bit pass, but requesting the 64-bit
                        ' provider.
                        objWMIServices.Options.Context.Add("__ProviderArchitecture", 64)
                        objWMIServices.Options.Context.Add("__RequiredArchitecture", True)
                        objWMIServices.Connect()

                        objStdRegProv3 = New ManagementClass("stdRegProv")
                        objStdRegProv3.Scope = objWMIServices
                        objMethodParams3 = objStdRegProv3.GetMethodParameters("EnumKey")
                        objMethodParams3.SetPropertyValue("hDefKey", CLng(HKey.LOCAL_MACHINE))
                        objMethodParams3.SetPropertyValue("sSubKeyName", regPath)

                        objOutParams3 = objStdRegProv3.InvokeMethod("EnumKey", objMethodParams3, Nothing)
                        ' Get the list of sub-keys under the registry key
                        Dim strSubkeys64 As String() = objOutParams3.Properties("sNames").Value
                        For Each sSoftwares In strSubkeys64

                            objMethodParams3 = objStdRegProv3.GetMethodParameters("GetStringValue")
                            objMethodParams3.SetPropertyValue("hDefKey", CLng(HKey.LOCAL_MACHINE))
                            objMethodParams3.SetPropertyValue("sSubKeyName", regPath & sSoftwares)
                            objMethodParams3.SetPropertyValue("sValueName", "DisplayName")
                            objOutParams3 = objStdRegProv3.InvokeMethod("GetStringValue", objMethodParams3, Nothing)
                            strTemp = objOutParams3.Item("sValue")
                            If Not strTemp = "" Then usString = Trim(strTemp)

                            objMethodParams3 = objStdRegProv3.GetMethodParameters("GetStringValue")
                            objMethodParams3.SetPropertyValue("hDefKey", CLng(HKey.LOCAL_MACHINE))
                            objMethodParams3.SetPropertyValue("sSubKeyName", regPath & sSoftwares)
                            objMethodParams3.SetPropertyValue("sValueName", "DisplayVersion")
                            objOutParams3 = objStdRegProv3.InvokeMethod("GetStringValue", objMethodParams3, Nothing)
                            strTemp = objOutParams3.Item("sValue")
                            If Not usString = "" Then userDetails = Trim(strTemp)

                            If Not usString = "" Then strAuditString.Append(vbCrLf & "#9#" & ",Installed Softwares (64bit)," & usString & "," & userDetails)
                            usString = ""
                            userDetails = ""

                        Next
                    End If
                End If
                '*********************************************************************************
                'Operating system services
                If My.Settings.ServicesAudit = True Then
                    strAuditString.Append(vbCrLf & "#10#HEAD#,Services")
                    SendUpdate(Hostname, "Working", "Querying Service information..")
                    strAuditString.Append(vbCrLf & "#10#SUBHEAD#,Services")

                    query = New ObjectQuery("SELECT * FROM Win32_Service")
                    search.Dispose()
                    search = New ManagementObjectSearcher(scope, query)
                    For Each mo As ManagementObject In search.Get()
                        ' State appears both in the subheading and as the value, so rows group as
                        ' "Services - Running", "Services - Stopped" and so on.
                        strAuditString.Append(vbCrLf & "#10#" & ",Services - " & mo("State") & "," & mo("Caption") & "," & mo("State"))
                    Next
                End If
                '***********************************************************************************
                'windows shares
                If My.Settings.ShareAudit = True Then

                    strAuditString.Append(vbCrLf & "#11#HEAD#,Shared Folders")
                    SendUpdate(Hostname, "Working", "Querying shared folder information..")
                    strAuditString.Append(vbCrLf & "#11#SUBHEAD#,Shares")

                    query = New ObjectQuery("SELECT * FROM Win32_Share")
                    search.Dispose()
                    search = New ManagementObjectSearcher(scope, query)
                    For Each mo As ManagementObject In search.Get()
                        ' Every share is listed with its local path, including administrative and
                        ' IPC shares the provider returns.
                        strAuditString.Append(vbCrLf & "#11#" & ",Shares," & mo("Name") & "," & mo("Path"))
                    Next
                End If

                '************************************************************************************
                'hotfixes
                If My.Settings.HotfixAudit = True Then
                    strAuditString.Append(vbCrLf & "#12#HEAD#,Hotfix details")
                    SendUpdate(Hostname, "Working", "Querying hotfix information..")
                    strAuditString.Append(vbCrLf & "#12#SUBHEAD#,Hotfixes")

                    query = New ObjectQuery("SELECT * FROM Win32_QuickFixEngineering")
                    search.Dispose()
                    search = New ManagementObjectSearcher(scope, query)
                    For Each mo As ManagementObject In search.Get()
                        ' InstalledOn and InstalledBy are written as the provider gives them, and
                        ' either may be empty.
                        strAuditString.Append(vbCrLf & "#12#" & ",Hotfixes," & mo("HotFixID") & ",Installed on: " & mo("InstalledOn") & " by: " & mo("InstalledBy"))
                    Next
                End If
                '***************************************************************************************
                'program files Audit
                If My.Settings.ProgramFilesAudit = True Then

                    strAuditString.Append(vbCrLf & "#13#HEAD#,Program files folder")
                    SendUpdate(Hostname, "Working", "Querying Program file folder contents..")
                    strAuditString.Append(vbCrLf & "#13#SUBHEAD#,Program Files")

                    ' WQL string literals need doubled backslashes. This matches directories whose
                    ' parent path is \Program Files\ on drive C:, which means only the folders
                    ' directly inside it.
                    query = New ObjectQuery("SELECT * FROM CIM_Directory WHERE Drive='C:' AND Path='\\Program Files\\'")
                    search.Dispose()
                    search = New ManagementObjectSearcher(scope, query)
                    For Each mo As ManagementObject In search.Get()
                        strAuditString.Append(vbCrLf & "#13#" & ",Program Files," & mo("FileName") & "," & mo("Caption"))
                    Next

                    strAuditString.Append(vbCrLf & "#13#SUBHEAD#,Program Files (x86)")

                    ' On a host without this folder the query returns no rows, and only the
                    ' subheading is written.
                    query = New ObjectQuery("SELECT * FROM CIM_Directory WHERE Drive='C:' AND Path='\\Program Files (x86)\\'")
                    search.Dispose()
                    search = New ManagementObjectSearcher(scope, query)
                    For Each mo As ManagementObject In search.Get()
                        strAuditString.Append(vbCrLf & "#13#" & ",Program Files (x86)," & mo("FileName") & "," & mo("Caption"))
                    Next
                End If
                '*****************************************************************************************
                'Environment variables
                If My.Settings.EnvironAudit = True Then
                    strAuditString.Append(vbCrLf & "#14#HEAD#,Environment variables")
                    SendUpdate(Hostname, "Working", "Querying Environment variables..")
                    strAuditString.Append(vbCrLf & "#14#SUBHEAD#,Environment variables")

                    query = New ObjectQuery("SELECT * FROM Win32_Environment")
                    search.Dispose()
                    search = New ManagementObjectSearcher(scope, query)
                    For Each mo As ManagementObject In search.Get()
                        ' SystemVariable is Boolean, and its text form "True" sends a row to
                        ' System Variables; every other value goes to User Variables.
                        sOSArch = mo("SystemVariable")
                        If sOSArch = "True" Then
                            strAuditString.Append(vbCrLf & "#14#" & ",System Variables," & mo("Name") & "," & mo("VariableValue"))
                        Else
                            strAuditString.Append(vbCrLf & "#14#" & ",User Variables," & mo("Name") & "," & mo("VariableValue"))
                        End If
                    Next
                End If
                '******************************************************************************************
                'User accounts
                If My.Settings.UserAccountAudit = True Then
                    strAuditString.Append(vbCrLf & "#15#HEAD#,User Accounts")
                    SendUpdate(Hostname, "Working", "Querying user accounts..")
                    strAuditString.Append(vbCrLf & "#15#SUBHEAD#,User accounts")

                    ' Only accounts local to the host are listed, not domain accounts the host can
                    ' see.
                    query = New ObjectQuery("SELECT * FROM Win32_UserAccount WHERE LocalAccount='True'")
                    search.Dispose()
                    search = New ManagementObjectSearcher(scope, query)

                    For Each mo As ManagementObject In search.Get()
                        ' Disabled is Boolean; "True" files the account under Disabled accounts,
                        ' and anything else under Active accounts.
                        sOSArch = mo("Disabled")
                        If sOSArch = "True" Then
                            strAuditString.Append(vbCrLf & "#15#" & ",Disabled accounts," & mo("Name") & "," & mo("Description"))
                        Else
                            strAuditString.Append(vbCrLf & "#15#" & ",Active accounts," & mo("Name") & "," & mo("Description"))
                        End If
                    Next
                End If

                '****************************************************************************************************
                'running processes
                If My.Settings.ProcessAudit = True Then
                    strAuditString.Append(vbCrLf & "#16#HEAD#,Processes")
                    SendUpdate(Hostname, "Working", "Querying Running processes..")
                    strAuditString.Append(vbCrLf & "#16#SUBHEAD#,Running Processes")

                    query = New ObjectQuery("SELECT * FROM Win32_Process")
                    search.Dispose()
                    search = New ManagementObjectSearcher(scope, query)
                    For Each mo As ManagementObject In search.Get()
                        ' One row per running process, holding its name and command line as WMI
                        ' returns them.
                        strAuditString.Append(vbCrLf & "#16#" & ",Processes," & mo("Name") & "," & mo("CommandLine"))

                    Next
                End If
                '****************************************************************************************************
                'Security center status
                If My.Settings.SecurityAudit = True Then

                    ' Security Center data comes from a separate namespace, so it gets its own
                    ' scope with the alternate credentials when those are in use.
                    Dim objWMIService2 As ManagementScope
                    objWMIService2 = New ManagementScope

                    objWMIService2.Path.Server = Hostname
                    objWMIService2.Path.NamespacePath = "\root\SecurityCenter2"

                    If useAlt = True Then
                        objWMIService2.Options.Impersonation = ImpersonationLevel.Impersonate
                        objWMIService2.Options.EnablePrivileges = True
                        objWMIService2.Options.Username = userName
                        objWMIService2.Options.Password = passWord

                        objWMIService2.Connect()
                    Else
                        objWMIService2.Connect()
                    End If

                    strAuditString.Append(vbCrLf & "#17#HEAD#,Security")
                    SendUpdate(Hostname, "Working", "Querying Security center status..")

                    'account name, status, up-to-date

                    query = New ObjectQuery("SELECT * FROM AntivirusProduct")
                    search.Dispose()
                    search = New ManagementObjectSearcher(objWMIService2, query)
                    For Each mo As ManagementObject In search.Get()
                        ' displayName serves as the subheading for every row about this product,
                        ' so each product forms its own group in section 17.
                        strAuditString.Append(vbCrLf & "#17#," & mo("displayName") & ",Name" & "," & mo("displayName"))

                        Dim sHex As String
                        ' ProductState is turned into hexadecimal text and two-character slices
                        ' are compared: characters 2-3 give the enabled state, and 4-5 the
                        ' up-to-date state. For 266240 the text is "41000", so "10" gives Enabled
                        ' and "00" gives Up-to-date True. A slice matching none of the listed
                        ' pairs writes no row.
                        sHex = Hex(mo("ProductState").ToString)
                        If Mid(sHex, 2, 2) = "10" Or Mid(sHex, 2, 2) = "11" Then
                            strAuditString.Append(vbCrLf & "#17#," & mo("displayName") & ",Status" & "," & "Enabled")
                        ElseIf Mid(sHex, 2, 2) = "00" Or Mid(sHex, 2, 2) = "01" Then
                            strAuditString.Append(vbCrLf & "#17#," & mo("displayName") & ",Status" & "," & "Disabled")
                        End If


                        sHex = Hex(mo("ProductState").ToString)
                        If Mid(sHex, 4, 2) = "00" Then
                            strAuditString.Append(vbCrLf & "#17#," & mo("displayName") & ",Up-to-date" & "," & "True")
                        ElseIf Mid(sHex, 4, 2) = "10" Then
                            strAuditString.Append(vbCrLf & "#17#," & mo("displayName") & ",Up-to-date" & "," & "False")
                        End If

                    Next


                    query = New ObjectQuery("SELECT * FROM AntiSpywareProduct")
                    search.Dispose()
                    search = New ManagementObjectSearcher(objWMIService2, query)
                    ' Anti-spyware products are decoded with the same ProductState slices as
                    ' antivirus products.
                    For Each mo As ManagementObject In search.Get()
                        strAuditString.Append(vbCrLf & "#17#," & mo("displayName") & ",Name" & "," & mo("displayName"))

                        Dim sHex As String
                        sHex = Hex(mo("ProductState").ToString)
                        If Mid(sHex, 2, 2) = "10" Or Mid(sHex, 2, 2) = "11" Then
                            strAuditString.Append(vbCrLf & "#17#," & mo("displayName") & ",Status" & "," & "Enabled")
                        ElseIf Mid(sHex, 2, 2) = "00" Or Mid(sHex, 2, 2) = "01" Then
                            strAuditString.Append(vbCrLf & "#17#," & mo("displayName") & ",Status" & "," & "Disabled")
                        End If

                        sHex = Hex(mo("ProductState").ToString)
                        If Mid(sHex, 4, 2) = "00" Then
                            strAuditString.Append(vbCrLf & "#17#," & mo("displayName") & ",Up-to-date" & "," & "True")
                        ElseIf Mid(sHex, 4, 2) = "10" Then
                            strAuditString.Append(vbCrLf & "#17#," & mo("displayName") & ",Up-to-date" & "," & "False")
                        End If

                    Next

                End If
                '*****************************************************************************************************
                'Write the audit file
                If File.Exists(audit_directory & "\" & hostCSName & ".txt") Then File.Delete(audit_directory & "\" & hostCSName & ".txt")

                'now we create the new file.
                Using objStreamWriter As New StreamWriter(audit_directory & "\" & hostCSName & ".txt")
                    ' The whole report goes out in one write. The old file was deleted just
                    ' before, so an audit that failed earlier leaves the previous file untouched.
                    objStreamWriter.Write(strAuditString.ToString)
                End Using

                strAuditString = Nothing
                ' Sent only after the file has been written and closed.
                SendUpdate(Hostname, "Finished", "Audit Complete")
            End If

            ' Reached with connectOK False only when no connection attempt read a row. errString
            ' then holds the last failure message, or nothing if no attempt was made or none
            ' raised.
            If connectOK = False Then
                SendUpdate(Hostname, "Finished", "Error. " & errString)
            End If
        Catch ex As Exception
            ' Err.Description reflects the exception caught here, so the message is the one that
            ' stopped the audit.
            SendUpdate(Hostname, "Finished", "Error. " & Err.Description)
        End Try
    End Sub




End Class
