' Reads host data files kept under the application folder and shows them on the main form. The
' product-key decoder reads the DigitalProductId registry value for a host. The tree handler fills
' the host details list and the host menu from that host's collection file. The IP range loaders
' expand address ranges into lv1 and enable tmrThread. Each ListView here has a
' CreateGroupsTable/SetGroups pair: the table function builds one group per distinct column value
' from the current items, and the set function must run after it, on the same items, to attach
' those groups. The snapshot routine copies selected collection records into a separate folder.
Imports System.IO
Imports System.Text
Imports System.Net

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    'Private Groups

    Public WithEvents ProgressBar1 As System.Windows.Forms.ToolStripProgressBar


    ''' <summary>
    ''' Reads the DigitalProductId binary value under HKLM for the given host, using the alternate
    ''' user and password when UseAlt is set. It decodes the value into 25 key characters in five
    ''' dash-separated groups. SendUpdate reports progress for the host before the read. When the
    ''' read gives Nothing, the function returns "N/A".
    ''' </summary>
    Public Function GetProductKey(ByVal Hostname As String, ByVal UseAlt As Boolean, ByVal altuser As String, ByVal altpass As String) As String
        Dim RetVal As String

        Dim DigitalProductID As Object

        If UseAlt Then
            SendUpdate(Hostname, "Working", "Querying OS Key..(alt)")
            DigitalProductID = Registry.GetBinaryAlt(altuser, altpass, Hostname, HKey.LOCAL_MACHINE, "SOFTWARE\Microsoft\Windows NT\CurrentVersion\", "DigitalProductId", True, Nothing)
        Else
            SendUpdate(Hostname, "Working", "Querying OS Key..")
            DigitalProductID = Registry.GetBinary(Hostname, HKey.LOCAL_MACHINE, "SOFTWARE\Microsoft\Windows NT\CurrentVersion\", "DigitalProductId", True, Nothing)
        End If


        If DigitalProductID Is Nothing Then
            RetVal = "N/A"
        Else

            Dim sPK As New StringBuilder()

            Dim keyOffset As Integer = 52
            Dim keyEnd As Integer = 67

            ' These are the 24 symbols of the key alphabet. Each base-24 remainder computed below
            ' indexes this array, so the index is always 0 to 23.
            Dim keyDigits() As String = {"B", "C", "D", "F", "G", "H", "J", "K", "M", "P", "Q", "R", "T", "V", "W", "X", "Y", "2", "3", "4", "6", "7", "8", "9"}
            ' Last is the output length: 29 positions, 4 of which become dashes, leaving 25 key
            ' characters. KeyLen is how many copied bytes form the number being divided.
            Dim Last As Integer = 29
            Dim KeyLen As Integer = 15
            Dim DPID(0 To 15) As String '  LBound = 0  ,  UBound = 15
            '******************************************************
            ' Copies the 16 bytes at offsets 52 to 67, so the value must hold at least 68 bytes or
            ' indexing fails. Only the first 15 copied bytes take part in the division.
            For c = keyOffset To keyEnd
                ' DigitalProductID is typed Object, so the element is fetched late-bound and
                ' stored as its string form. CInt turns it back into a number during the division.
                DPID(c - keyOffset) = DigitalProductID(c)
            Next

            ' Builds the key from its last character to its first. Position i gets a dash when i+1
            ' is a multiple of 6, that is at i = 23, 17, 11 and 5. Every other position takes one
            ' base-24 digit.
            For i = Last - 1 To 0 Step -1
                If (i + 1) Mod 6 = 0 Then
                    sPK.Append("-")
                Else
                    Dim acc As Integer = 0
                    ' Divides the 15-byte number by 24 in place, long-division style, from the
                    ' most significant byte (index 14) down to index 0. The running remainder is
                    ' shifted up one byte and the next byte is joined in; the quotient replaces
                    ' that byte and the remainder carries on. Because acc is below 24 before the
                    ' shift, acc * 256 has its low eight bits clear, so Or acts as addition. acc
                    ' therefore stays under 6144, which keeps each stored quotient within 0 to
                    ' 255.
                    For j = KeyLen - 1 To 0 Step -1
                        acc = acc * 256 Or CInt(DPID(j))
                        DPID(j) = acc \ 24
                        acc = acc Mod 24
                    Next
                    ' After the inner loop, acc is the remainder of the whole number divided by
                    ' 24. Example: if byte 0 is 30 and the rest are 0, the first pass stores 1 in
                    ' byte 0 and appends keyDigits(6) = "J". The next pass stores 0 and appends
                    ' keyDigits(1) = "C", and every later pass appends "B".
                    sPK.Append(keyDigits(acc))
                End If
            Next

            ' Digits were appended least significant first. Reversing puts the most significant
            ' digit at the front and leaves the dashes at character positions 6, 12, 18 and 24, so
            ' the example above ends in "CJ".
            RetVal = StrReverse(sPK.ToString)
        End If
        Return RetVal
    End Function

    ''' <summary>
    ''' Reloads settings and fills the settings dialog's alternate-credential list from
    ''' Altcreads.txt. It then shows the dialog modally whether or not the file could be read.
    ''' </summary>
    Private Sub ProgramSettingsToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ProgramSettingsToolStripMenuItem.Click
        LoadSettings()

        Try
            Dim filePathAltCreds As String = AppPath & "\Altcreads.txt"
            Try
                If File.Exists(filePathAltCreds) Then
                    frmSettings.lvAltCreds.Items.Clear()
                    Dim line As String
                    Dim thesplit() As String
                    Using sr As New StreamReader(filePathAltCreds)
                        Do While sr.Peek <> -1
                            ' Each line is decrypted on its own and split on "|". Field 0 is the
                            ' enabled flag, field 1 is the text shown in the list, and field 2 is
                            ' kept in the item's Tag and shown only as asterisks. A line with
                            ' fewer than three fields throws here and ends the read, but rows
                            ' added before it stay in the list.
                            thesplit = Crypto.Decrypt(sr.ReadLine, "ENCRYPTION_KEY_PLACEHOLDER").Split("|")
                            line = thesplit(2)
                            frmSettings.lvAltCreds.Items.Add(thesplit(1))
                            frmSettings.lvAltCreds.Items(frmSettings.lvAltCreds.Items.Count - 1).Tag = line
                            ' PadRight makes the mask as long as the stored value, e.g. six
                            ' asterisks for a six-character value. For an empty value it returns
                            ' the single "*" unchanged.
                            frmSettings.lvAltCreds.Items(frmSettings.lvAltCreds.Items.Count - 1).SubItems.Add("*".PadRight(line.Length, "*"c))
                            ' Only a flag of exactly "1" checks the row; any other text leaves it
                            ' unchecked.
                            If thesplit(0) = "1" Then
                                frmSettings.lvAltCreds.Items(frmSettings.lvAltCreds.Items.Count - 1).Checked = True
                            Else
                                frmSettings.lvAltCreds.Items(frmSettings.lvAltCreds.Items.Count - 1).Checked = False
                            End If

                        Loop
                    End Using
                End If
            Catch ex As Exception
                MessageBox.Show("Corrupt Alternate Credential File.")
            End Try
            frmSettings.lvAltCreds.GridLines = True

        Catch ex As Exception
            MessageBox.Show("Corrupt or missing Alternate Credential File.")
        Finally
        End Try
        frmSettings.ShowDialog()
    End Sub

    ''' <summary>
    ''' Handles a tree selection. Only level-1 nodes are treated as hosts; their text names the file
    ''' collectionDB\&lt;host&gt;.txt, whose "#1#" records fill lv2 and whose "#HEAD#" records fill
    ''' lvMenu. Any other level resets the header, image and menu and returns.
    ''' </summary>
    Private Sub Tv1_AfterSelect(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs)
        'SETUP the Menu Hosts
        Dim lineparts() As String
        Dim thisline As String

        Dim dirPath As String = AppPath & "\collectionDB\"

        lv2.Visible = True
        ' Both lists are emptied before the level test, so a non-host selection leaves them blank.
        lv2.Items.Clear()
        lvMenu.Items.Clear()

        If Not e.Node.Level = 1 Then
            'Main folder selected
            PictureBox1.Image = img16x16.Images(16)

            lblHostname.Text = "Select Host.."
            pbshowArrowright.Visible = False
            lblMain.Text = ""
            lvMenu.Clear()

            lblMain.Text = ""
            Exit Sub
        End If

        lblHostname.Text = e.Node.Text


        'If selected in SubFolders

        Dim curFil As String = dirPath & e.Node.Text & ".txt"
        If File.Exists(AppPath & "\collectionDB\" & e.Node.Text & ".txt") Then
            PictureBox1.Image = img16x16.Images(6)
            pbshowArrowright.Visible = True
            lblMain.Text = "Summary Information"

            Using sr As New StreamReader(curFil)
                Do While sr.Peek <> -1
                    ' Each line of a host's collection file is comma-separated and starts with a tag.
                    ' A "#1#" line holds group, name and value in fields 1 to 3, and a comma inside a
                    ' value would shift them. A shorter line is padded with empty fields.
                    lineparts = sr.ReadLine.Trim.Split(",")
                    If lineparts.Length < 4 Then ReDim Preserve lineparts(3)
                    If String.Compare(lineparts(0), "#1#") = 0 Then
                        thisline = lineparts(1)

                        Dim Variable As String
                        Dim Value As String
                        Variable = lineparts(2)
                        Value = lineparts(3)
                        ' The row's columns are name, value and group. Column 2 is what
                        ' SetGroups(2) below groups by.
                        lv2.Items.Add(New ListViewItem(New String() {Variable, Value, thisline}))
                    End If
                Loop
            End Using

            ' SelectedImageIndex 0 marks a node for which the snapshot tab is prepared. lv3 is
            ' placed in SnapTab and cleared, which also drops its columns, so three are added
            ' again before ShowConfigDiff is called for this host. Any other node shows tab 1 and
            ' disables tab 2.
            If e.Node.SelectedImageIndex = 0 Then
                SnapTab.Controls.Add(lv3)
                lv3.Clear()
                With lv3
                    .View = View.Details
                    lv3.Dock = DockStyle.Fill
                    .Scrollable = True
                    .Columns.Add("", 300)
                    .Columns.Add("", 300)
                    .Columns.Add("", 10)
                    .Sorting = SortOrder.Ascending
                    .Font = New System.Drawing.Font(New System.Drawing.FontFamily("Segoe UI"), 9, System.Drawing.FontStyle.Regular)
                    .Height = SnapTab.Height - 1
                    .Width = SnapTab.Width - 1
                End With
                TabControl1.TabPages(2).Enabled = True
                TabControl1.SelectedIndex = 2
                ShowConfigDiff(e.Node.Text)
            Else
                TabControl1.SelectedIndex = 1
                TabControl1.TabPages(2).Enabled = False
                lv3.Clear()
            End If
        Else
            pbshowArrowright.Visible = False
            lblMain.Text = Nothing
        End If

        ' Grouping is applied only when isRunningXPOrLater is set; otherwise lv2 keeps its rows
        ' without groups.
        If isRunningXPOrLater Then

            '************************
            '* Set groups for ListView 1

            ' Make the array of groups.
            ReDim groupTables(lv2.Columns.Count)
            Dim i As Integer
            ' groupTables is sized Columns.Count + 1, so its last slot stays Nothing. SetGroups(2)
            ' needs lv2 to have at least three columns so that groupTables(2) gets built. The
            ' tables reflect lv2's items at this moment, so they are rebuilt on every host
            ' selection.
            For i = 0 To lv2.Columns.Count - 1
                groupTables(i) = CreateGroupsTable(i)
            Next i

            ' Add the groups to the ListView.
            SetGroups(2)

        End If


        ' Build the host menu from the collection file.
        If File.Exists(AppPath & "\collectionDB\" & e.Node.Text & ".txt") Then

            With lvMenu
                ' Clear removes columns as well as items, so the three columns are added again
                ' each time. The second and third are zero width: they hold the category text and
                ' the group tag without showing them.
                .Clear()
                .Groups.Clear()
                .Columns.Add("", 200)
                .Columns.Add("", 0)
                .Columns.Add("", 0)
                .Sorting = SortOrder.Ascending
                .View = View.Details

                Dim sr As New StreamReader(curFil)
                Do While sr.Peek <> -1
                    lineparts = sr.ReadLine.Trim.Split(",")
                    ' A "#HEAD#" record names a menu section, and its field 1 is the title; the
                    ' line must have a comma or reading lineparts(1) throws. Only the nine titles
                    ' tested below become menu entries, each with its own image index and a
                    ' category string in column 1. Any other title is skipped.
                    If lineparts(0).Contains("#HEAD#") Then
                        Dim descx As String
                        Dim group As String
                        descx = lineparts(1)
                        ' Removing "HEAD#" keeps the rest of the tag, e.g. "#HEAD#" becomes "#".
                        group = lineparts(0).Replace("HEAD#", "")

                        If descx = "Summary Information" Then lvMenu.Items.Add(New ListViewItem(New String() {descx, "Basic System Summary", group}, 6))
                        If descx = "System Hardware" Then lvMenu.Items.Add(New ListViewItem(New String() {descx, "Hardware Informations", group}, 7))
                        If descx = "Processor" Then lvMenu.Items.Add(New ListViewItem(New String() {descx, "Hardware Informations", group}, 8))
                        If descx = "System Memory" Then lvMenu.Items.Add(New ListViewItem(New String() {descx, "Hardware Informations", group}, 9))
                        If descx = "Display details" Then lvMenu.Items.Add(New ListViewItem(New String() {descx, "Hardware Informations", group}, 10))
                        If descx = "Storage details" Then lvMenu.Items.Add(New ListViewItem(New String() {descx, "Hardware Informations", group}, 11))
                        If descx = "Network details" Then lvMenu.Items.Add(New ListViewItem(New String() {descx, "Hardware Informations", group}, 12))
                        If descx = "OS Information" Then lvMenu.Items.Add(New ListViewItem(New String() {descx, "Software Informations", group}, 13))
                        If descx = "Softwares" Then lvMenu.Items.Add(New ListViewItem(New String() {descx, "Software Informations", group}, 17))

                    End If
                Loop
                sr.Close()
            End With

            If isRunningXPOrLater Then

                '************************
                '* Set groups for ListView 2
                Dim i As Integer
                ReDim groupTables2(lvMenu.Columns.Count)
                For i = 0 To lvMenu.Columns.Count - 1
                    groupTables2(i) = CreateGroupsTable2(i)
                Next i
                ' Groups the menu by column 1, so entries appear under headings such as "Hardware
                ' Informations", built from the items just added.
                SetGroups2(1)
                '************************

            End If

        End If

    End Sub

    ''' <summary>
    ''' Chooses lv2's sort order before regrouping on the clicked column. When grouping is
    ''' available, clicking a column other than groupColumn starts ascending, and clicking the same
    ''' column again flips the order. Example: with groupColumn 2 ascending, clicking column 2 gives
    ''' descending, clicking it again gives ascending, and clicking column 0 gives ascending.
    ''' Without grouping support the order simply toggles on each click.
    ''' </summary>
    Private Sub lv2_ColumnClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ColumnClickEventArgs)
        ' Set groups if we are running under XP or later.
        If lv2.Sorting = SortOrder.Descending OrElse _
        (isRunningXPOrLater And Not e.Column = groupColumn) Then
            lv2.Sorting = SortOrder.Ascending
        Else
            lv2.Sorting = SortOrder.Descending
        End If
        groupColumn = e.Column
        ' SetGroups reads groupTables(e.Column), which CreateGroupsTable must already have built
        ' for this column.
        If isRunningXPOrLater Then SetGroups(e.Column)

    End Sub

    ''' <summary>
    ''' Replaces lv2's groups with the prebuilt groups for one column, ordered by
    ''' ListViewGroupSorter according to lv2's current Sorting. It then puts each item into the
    ''' group keyed by its text in that column. For column 0 the key is only the first character, so
    ''' items group by initial letter, and an empty cell there makes Substring throw. If an item's
    ''' key is missing from the table, the Hashtable returns Nothing and that becomes the item's
    ''' group.
    ''' </summary>
    Private Sub SetGroups(ByVal column As Integer)
        ' Clear the current groups.
        lv2.Groups.Clear()
        ' Get the table of groups for this column.
        Dim groupTable As Hashtable = groupTables(column)
        ' Copy the groups into an array.
        Dim groups(0 To groupTable.Count - 1) As ListViewGroup
        ' An empty table gives a zero-length array (bounds 0 To -1), so no groups are added.
        groupTable.Values.CopyTo(groups, 0)


        ' Sort the array.
        Array.Sort(groups, New ListViewGroupSorter(lv2.Sorting))
        ' Add the groups to the ListView.
        lv2.Groups.AddRange(groups)

        For Each lvi As ListViewItem In lv2.Items
            Dim item_text As String = lvi.SubItems(column).Text
            If column = 0 Then item_text = item_text.Substring(0, 1)
            lvi.Group = groupTable(item_text)
        Next lvi
    End Sub

    ' Return a table of groups for this column.
    Private Function CreateGroupsTable(ByVal column As Integer) As Hashtable
        ' Make a Hashtable to hold the groups for this column.
        Dim column_groups As New Hashtable
        ' Keys follow the same text rule as SetGroups: the first character for column 0, the whole
        ' text otherwise. That way each current item finds its group. Repeated texts share the one
        ' group made at their first occurrence, and that text is also the group's header.
        For Each lvi As ListViewItem In lv2.Items
            Dim item_text As String = lvi.SubItems(column).Text
            If column = 0 Then item_text = item_text.Substring(0, 1)
            If Not column_groups.Contains(item_text) Then
                column_groups.Add(item_text, New ListViewGroup(item_text, HorizontalAlignment.Left))
            End If
        Next lvi
        Return column_groups
    End Function

    ''' <summary>
    ''' Works like SetGroups, but for lvMenu and groupTables2, which CreateGroupsTable2 must have
    ''' filled for this column first.
    ''' </summary>
    Private Sub SetGroups2(ByVal column As Integer)
        ' Clear the current groups.
        lvMenu.Groups.Clear()
        ' Get the table of groups for this column.
        Dim groupTable As Hashtable = groupTables2(column)
        ' Copy the groups into an array.
        Dim groups(0 To groupTable.Count - 1) As ListViewGroup
        groupTable.Values.CopyTo(groups, 0)


        ' Sort the array.
        Array.Sort(groups, New ListViewGroupSorter(lvMenu.Sorting))
        ' Add the groups to the ListView.
        lvMenu.Groups.AddRange(groups)

        For Each lvi As ListViewItem In lvMenu.Items
            Dim item_text As String = lvi.SubItems(column).Text
            If column = 0 Then item_text = item_text.Substring(0, 1)
            lvi.Group = groupTable(item_text)
        Next lvi
    End Sub

    ' Return a table of groups for this column.
    Private Function CreateGroupsTable2(ByVal column As Integer) As Hashtable
        ' Make a Hashtable to hold the groups for this column.
        Dim column_groups As New Hashtable
        ' Mirrors CreateGroupsTable over lvMenu's items, so the keys match what SetGroups2 looks
        ' up.
        For Each lvi As ListViewItem In lvMenu.Items
            Dim item_text As String = lvi.SubItems(column).Text
            If column = 0 Then item_text = item_text.Substring(0, 1)
            If Not column_groups.Contains(item_text) Then
                column_groups.Add(item_text, New ListViewGroup(item_text, HorizontalAlignment.Left))
            End If
        Next lvi
        Return column_groups
    End Function

    ''' <summary>
    ''' Works like SetGroups, but for lv3 and groupTables3, which CreateGroupsTable3 must have
    ''' filled for this column first.
    ''' </summary>
    Private Sub SetGroups3(ByVal column As Integer)
        ' Clear the current groups.
        lv3.Groups.Clear()
        ' Get the table of groups for this column.
        Dim groupTable As Hashtable = groupTables3(column)
        ' Copy the groups into an array.
        Dim groups(0 To groupTable.Count - 1) As ListViewGroup
        groupTable.Values.CopyTo(groups, 0)


        ' Sort the array.
        Array.Sort(groups, New ListViewGroupSorter(lv3.Sorting))
        ' Add the groups to the ListView.
        lv3.Groups.AddRange(groups)

        For Each lvi As ListViewItem In lv3.Items
            Dim item_text As String = lvi.SubItems(column).Text
            If column = 0 Then item_text = item_text.Substring(0, 1)
            lvi.Group = groupTable(item_text)
        Next lvi
    End Sub

    ' Return a table of groups for this column.
    Private Function CreateGroupsTable3(ByVal column As Integer) As Hashtable
        ' Make a Hashtable to hold the groups for this column.
        Dim column_groups As New Hashtable
        ' Mirrors CreateGroupsTable over lv3's items, so the keys match what SetGroups3 looks up.
        For Each lvi As ListViewItem In lv3.Items
            Dim item_text As String = lvi.SubItems(column).Text
            If column = 0 Then item_text = item_text.Substring(0, 1)
            If Not column_groups.Contains(item_text) Then
                column_groups.Add(item_text, New ListViewGroup(item_text, HorizontalAlignment.Left))
            End If
        Next lvi
        Return column_groups
    End Function

    ' Return a table of groups for this column.
    Private Function CreateGroupsTable4(ByVal column As Integer) As Hashtable
        ' Make a Hashtable to hold the groups for this column.
        Dim column_groups As New Hashtable
        ' Mirrors CreateGroupsTable over lvSearch's items, so the keys match what SetGroups4 looks
        ' up.
        For Each lvi As ListViewItem In lvSearch.Items
            Dim item_text As String = lvi.SubItems(column).Text
            If column = 0 Then item_text = item_text.Substring(0, 1)
            If Not column_groups.Contains(item_text) Then
                column_groups.Add(item_text, New ListViewGroup(item_text, HorizontalAlignment.Left))
            End If
        Next lvi
        Return column_groups
    End Function

    ''' <summary>
    ''' Works like SetGroups, but for lvSearch and groupTables4, which CreateGroupsTable4 must have
    ''' filled for this column first.
    ''' </summary>
    Private Sub SetGroups4(ByVal column As Integer)
        ' Clear the current groups.
        lvSearch.Groups.Clear()
        ' Get the table of groups for this column.
        Dim groupTable As Hashtable = groupTables4(column)
        ' Copy the groups into an array.
        Dim groups(0 To groupTable.Count - 1) As ListViewGroup
        groupTable.Values.CopyTo(groups, 0)


        ' Sort the array.
        Array.Sort(groups, New ListViewGroupSorter(lvSearch.Sorting))
        ' Add the groups to the ListView.
        lvSearch.Groups.AddRange(groups)

        For Each lvi As ListViewItem In lvSearch.Items
            Dim item_text As String = lvi.SubItems(column).Text
            If column = 0 Then item_text = item_text.Substring(0, 1)
            lvi.Group = groupTable(item_text)
        Next lvi
    End Sub


    ''' <summary>
    ''' Loads IpRanges.txt into lv1, one row per address, then asks before starting the timer-driven
    ''' audit.
    ''' </summary>
    Public Sub AddIPRangestoList()
        ' Add IP Ranges to collection list
        Dim filePath As String = AppPath & "\IpRanges.txt"
        Try
            If File.Exists(filePath) Then
                lv1.Items.Clear()
                lv1.SmallImageList = img16x16

                Dim line1, line2 As String
                Using sr As New System.IO.StreamReader(filePath)
                    Do While sr.Peek <> -1
                        ' Each line of IpRanges.txt is "flag,start,end", and only ranges whose
                        ' flag is exactly "1" are expanded. A line with fewer than three fields,
                        ' or an address IPAddress.Parse rejects, throws and is reported below.
                        ' Addresses added before the failure stay in lv1.
                        Dim lineparts() As String = sr.ReadLine.Split(",")
                        line1 = lineparts(1)
                        line2 = lineparts(2)
                        If lineparts(0) = "1" Then
                            Dim ipAddressStart As IPAddress = IPAddress.Parse(line1)
                            Dim ipAddress2 As IPAddress = IPAddress.Parse(line2)

                            ' with stop-- Convert IPAddress Object To UInt32
                            Dim byteArray() As Byte
                            byteArray = ipAddressStart.GetAddressBytes
                            Array.Reverse(byteArray)
                            Dim byteArray2() As Byte
                            byteArray2 = ipAddress2.GetAddressBytes
                            Array.Reverse(byteArray2)
                            ' uint and uint2 are the inclusive numeric bounds. The loop below
                            ' counts between them with a Long counter, so an end of 4294967295
                            ' does not overflow the counter, and a start above the end adds
                            ' nothing.
                            Dim uint As UInt32 = BitConverter.ToUInt32(byteArray, 0)
                            Dim uint2 As UInt32 = BitConverter.ToUInt32(byteArray2, 0)

                            ' Convert Back From UInt32 To IPAddress Object
                            For i As Long = uint To uint2
                                ' Reverses the conversion above: the counter's bytes, reversed
                                ' again, give the address in network order.
                                Dim byteArray1 As Byte() = BitConverter.GetBytes(CUInt(i))
                                Array.Reverse(byteArray1)
                                Dim ipAddress1 = New IPAddress(byteArray1)
                                Dim chk() As String = ipAddress1.ToString.Split(".")

                                If Not chk(3) = "0" And Not chk(3) = "255" Then
                                    ' The check comes before the add, so lv1 never exceeds MaxHost
                                    ' rows. Exit For leaves only the current range. Later enabled
                                    ' ranges are still read, but each stops at its first eligible
                                    ' address.
                                    If lv1.Items.Count >= MaxHost Then Exit For
                                    ' Each row gets image index 2 and two empty subitems, so it
                                    ' has three cells.
                                    Dim lvitem As ListViewItem = lv1.Items.Add(ipAddress1.ToString, 2)
                                    lvitem.SubItems.Add("")
                                    lvitem.SubItems.Add("")
                                End If
                            Next i
                        End If
                    Loop
                End Using
            End If
        Catch ex As Exception
            MessageBox.Show("Corrupt IP Ranges File.")
        Finally
        End Try
        ' The prompt appears even when the file is missing or unreadable, showing whatever count
        ' lv1 holds. Yes sizes the progress bar to that count and enables tmrThread. No empties
        ' lv1 and keeps the timer off.
        If MessageBox.Show("Start Audit of listed [" & lv1.Items.Count & "] IPs?", "", MessageBoxButtons.YesNo) = Windows.Forms.DialogResult.Yes Then
            ProgressBar1.Value = 0
            ProgressBar1.Maximum = lv1.Items.Count
            lblTotalHostsTobeAudited.Text = lv1.Items.Count
            tmrThread.Enabled = True
            lblInfo.Text = "Start IP Audit.."

        Else
            lv1.Items.Clear()
            tmrThread.Enabled = False
            lblInfo.Text = ""

        End If

    End Sub

    ''' <summary>
    ''' Loads the list the same way as AddIPRangestoList, but without asking. Afterwards it always
    ''' resets the progress bar and enables tmrThread, even when the file is missing and lv1 is
    ''' empty.
    ''' </summary>
    Public Sub ScheduledAddIPRangestoList()
        ' Add IP Ranges to collection list
        Dim filePath As String = AppPath & "\IpRanges.txt"


        Try
            If File.Exists(filePath) Then
                lv1.Items.Clear()
                lv1.SmallImageList = img16x16

                Dim line1, line2 As String
                Using sr As New System.IO.StreamReader(filePath)
                    Do While sr.Peek <> -1
                        Dim lineparts() As String = sr.ReadLine.Split(",")
                        line1 = lineparts(1)
                        line2 = lineparts(2)
                        If lineparts(0) = "1" Then
                            Dim ipAddressStart As IPAddress = IPAddress.Parse(line1)
                            Dim ipAddress2 As IPAddress = IPAddress.Parse(line2)

                            ' with stop-- Convert IPAddress Object To UInt32
                            Dim byteArray() As Byte
                            byteArray = ipAddressStart.GetAddressBytes
                            Array.Reverse(byteArray)
                            Dim byteArray2() As Byte
                            byteArray2 = ipAddress2.GetAddressBytes
                            Array.Reverse(byteArray2)
                            Dim uint As UInt32 = BitConverter.ToUInt32(byteArray, 0)
                            Dim uint2 As UInt32 = BitConverter.ToUInt32(byteArray2, 0)

                            ' Convert Back From UInt32 To IPAddress Object
                            For i As Long = uint To uint2
                                Dim byteArray1 As Byte() = BitConverter.GetBytes(CUInt(i))
                                Array.Reverse(byteArray1)
                                Dim ipAddress1 = New IPAddress(byteArray1)
                                Dim chk() As String = ipAddress1.ToString.Split(".")

                                If Not chk(3) = "0" And Not chk(3) = "255" Then
                                    If lv1.Items.Count >= MaxHost Then Exit For
                                    Dim lvitem As ListViewItem = lv1.Items.Add(ipAddress1.ToString, 2)
                                    lvitem.SubItems.Add("")
                                    lvitem.SubItems.Add("")
                                End If
                            Next i
                        End If
                    Loop
                End Using
            End If
        Catch ex As Exception
            MessageBox.Show("Corrupt IP Ranges File.")
        Finally
        End Try
        ProgressBar1.Value = 0
        ProgressBar1.Maximum = lv1.Items.Count
        lblTotalHostsTobeAudited.Text = lv1.Items.Count
        tmrThread.Enabled = True
        lblInfo.Text = "Start scheduled IP Audit.."
    End Sub

    ' START AUDIT
    Private Sub PerformAuditIPRangesToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles PerformAuditIPRangesToolStripMenuItem.Click
        PrepareIPAudit()
    End Sub


    ' ##################### SUB CALLS ##################################
    Private Sub TakeSnapshotsOfAllHostsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    ' Create SnapShots of all Hosts
    Public Sub SnapShotAllHosts()
        'CreateFolder
        If Not System.IO.Directory.Exists(AppPath & "\SnapshotDB") Then
            ' The folder is created before the confirmation, so it exists even if the user
            ' declines.
            System.IO.Directory.CreateDirectory(AppPath & "\SnapshotDB")
        End If

        ' Only Yes continues; each host's snapshot file is then replaced.
        If MessageBox.Show("This action will overwrite all existing snapshots of all hosts. " & vbNewLine & "Do you want to continue?", "", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
        Else
            Exit Sub
        End If


        Dim currentLocation As String
        Dim snapLocation As String
        Dim dirPath As New DirectoryInfo(AppPath & "\collectionDB")
        ' Each collectionDB\<name>.txt is copied to SnapshotDB under the same name. Only trimmed
        ' "#1#" and "#9#" records are kept; "#1#" records are the same ones Tv1_AfterSelect shows
        ' in lv2.
        For Each _file In dirPath.GetFiles("*.txt")
            currentLocation = AppPath & "\collectionDB\" & _file.Name
            snapLocation = AppPath & "\SnapshotDB\" & _file.Name
            If File.Exists(currentLocation) Then
                If File.Exists(snapLocation) Then File.Delete(snapLocation)
                Dim sw As New StreamWriter(snapLocation)
                Dim sr As New StreamReader(currentLocation)
                Do While sr.Peek <> -1
                    Dim line As String = sr.ReadLine
                    line = line.Trim
                    Dim lineparts() As String = line.Split(",")
                    If String.Compare(lineparts(0), "#1#") = 0 Then
                        ' Every kept line is written with a newline in front, so the snapshot
                        ' begins with an empty line and has no trailing newline. All other records
                        ' are dropped.
                        sw.Write(vbNewLine & line)
                    End If
                    If String.Compare(lineparts(0), "#9#") = 0 Then
                        sw.Write(vbNewLine & line)

                    End If
                Loop
                sr.Close()
                sw.Close()
            End If
        Next
    End Sub

#Region "Registry Constants"
    ' New Resource Types
#End Region



End Class
