' Compares each host's collected configuration with its saved snapshot and shows the differing
' lines. It also counts software installs against license limits kept in Liclimit.txt, and holds
' several menu and toolbar handlers. Host data lives in one text file per host under collectionDB
' and SnapshotDB, with the same file name in both folders, and the readers here keep only trimmed
' lines whose first comma field is #1# or #9#. CompareSnapShotAllHosts lists the hosts whose two
' files differ in Tv1, while ShowConfigDiff fills lv3 with the one-sided lines of a single host.
' BgSoft_DoWork runs on a BackgroundWorker started from the software-accounting menu and builds
' lv4 from #9# lines; Button1_Click and Button2_Click add and remove the Liclimit.txt lines that
' its third pass reads. msgboxautoclose shows a message box that a helper thread dismisses after a
' delay by pressing Enter.
Imports System.IO
Imports System.Threading


Partial Public Class Form1
    Inherits System.Windows.Forms.Form


    'audit snapshotBD

    Public Sub CompareSnapShotAllHosts()

        ' Rebuilds Tv1 as one parent node with a child for each host whose collection and snapshot
        ' files differ in their #1# and #9# lines. flag is shared across the host loop and reset
        ' after every file, and fileFound records whether any host was listed at all.
        Dim currentLines() As String
        Dim snapshotLines() As String

        Dim linetext As String
        Dim flag As Boolean
        Dim fileFound As Boolean = False

        If Directory.Exists(AppPath & "\SnapshotDB") = False Then
            Directory.CreateDirectory(AppPath & "\SnapshotDB")
        End If

        ' Only collectionDB is enumerated, so a snapshot with no matching collection file is never
        ' looked at; GetFiles throws if collectionDB itself does not exist.
        Dim di As New IO.DirectoryInfo(AppPath + "\collectionDB")
        Dim aryFi As IO.FileInfo() = di.GetFiles("*.txt")
        Dim fi As IO.FileInfo
        Dim snapshotPath As String
        Dim collectionPath As String

        ' The tree is cleared first, so each run shows only the latest comparison.
        Tv1.Nodes.Clear()

        Dim Chnode As New TreeNode("..Change in Configuration")
        Tv1.Nodes.Add(Chnode)

        ' The parent uses image 5 and each host child uses image 0 of the tree's image list, for
        ' all three image states.
        Chnode.ImageIndex = 5
        Chnode.StateImageIndex = 5
        Chnode.SelectedImageIndex = 5

        For Each fi In aryFi

            collectionPath = AppPath + "\collectionDB\" + fi.Name
            snapshotPath = AppPath + "\SnapshotDB\" + fi.Name

            If (File.Exists(collectionPath) And File.Exists(snapshotPath)) Then

                ' The file name without its extension, upper-cased, names the host: pc01.txt gives
                ' PC01.
                Dim hostname As String = UCase(Path.GetFileNameWithoutExtension(fi.ToString()))
                currentLines = New String() {} : snapshotLines = New String() {}

                ' currentLines is filled from the collection file and snapshotLines from the snapshot
                ' file. ShowConfigDiff fills and labels its rows the same way.
                Dim s As System.IO.StreamReader
                s = New System.IO.StreamReader(collectionPath)
                Dim i3 As Integer = 0
                ' Peek returns -1 at end of file. Lines containing Audit date are skipped whatever
                ' their tag, so a changed audit date alone never flags a host; every other line is
                ' kept only when its first field is exactly #1# or #9#.
                Do While s.Peek() <> -1
                    linetext = s.ReadLine()
                    linetext = linetext.Trim

                    If linetext.Contains("Audit date") = False Then
                        Dim txtLine() As String = linetext.Split(New Char() {","c})
                        If String.Compare(txtLine(0), "#1#") = 0 Then
                            ' The array grows by one slot per kept line; i3 is both the count so
                            ' far and the next free index.
                            Array.Resize(currentLines, i3 + 1)
                            currentLines(i3) = linetext
                            i3 = i3 + 1
                        End If
                        If String.Compare(txtLine(0), "#9#") = 0 Then
                            Array.Resize(currentLines, i3 + 1)
                            currentLines(i3) = linetext
                            i3 = i3 + 1
                        End If
                    End If
                Loop
                s.Close()

                Dim s2 As System.IO.StreamReader
                ' The snapshot file goes through the same filter, so both arrays hold comparable
                ' lines.
                s2 = New System.IO.StreamReader(snapshotPath)
                Dim line As String = Nothing
                Dim i As Integer = 0
                Do While s2.Peek() <> -1
                    line = s2.ReadLine()
                    line = line.Trim

                    If line.Contains("Audit date") = False Then
                        Dim txtLine() As String = line.Split(New Char() {","c})
                        If String.Compare(txtLine(0), "#1#") = 0 Then
                            Array.Resize(snapshotLines, i + 1)
                            snapshotLines(i) = line
                            i = i + 1
                        End If
                        If String.Compare(txtLine(0), "#9#") = 0 Then
                            Array.Resize(snapshotLines, i + 1)
                            snapshotLines(i) = line
                            i = i + 1
                        End If
                    End If
                Loop
                s2.Close()

                ' currentLines and snapshotLines start empty for each host, so a file with no #1# or
                ' #9# line is compared as empty.
                Try
                    ' Except is a set difference over whole trimmed lines, field 1 included, and
                    ' drops duplicates. snapshotOnly holds snapshot lines missing from the collection
                    ' file; currentOnly holds collection lines missing from the snapshot.
                    Dim snapshotOnly = snapshotLines.Except(currentLines)
                    Dim currentOnly = currentLines.Except(snapshotLines)

                    ' A host is flagged when either file holds a line the other lacks.
                    For Each item9 As String In snapshotOnly.Concat(currentOnly)
                        flag = True
                    Next

                Catch Err As Exception

                End Try

                ' Only flagged hosts get a child node; hosts that match their snapshot leave no
                ' trace in the tree.
                If flag = True Then
                    Dim child As New TreeNode(hostname)

                    child.ImageIndex = 0
                    child.SelectedImageIndex = 0
                    child.StateImageIndex = 0
                    Chnode.Nodes.Add(child)
                    fileFound = True
                End If
            End If
            ' Reset for every file, including ones skipped for lacking a snapshot, so one host's
            ' result never carries into the next.
            flag = False
        Next

        ' With no host listed, the user is told so in a box that closes after three seconds, and
        ' LoadPreAuditedHosts is called.
        If fileFound = False Then

            msgboxautoclose("No Change in configurations found", MsgBoxStyle.Information, "Snapshot verfication result", 3)
            LoadPreAuditedHosts()

        End If
        Tv1.ExpandAll()


    End Sub


    ''' <summary>
    ''' Shows in lv3, for one host, every #1# or #9# line found only in the snapshot file or only in
    ''' the collection file, labelled by side in the third column. Hostname must match the file name
    ''' without .txt; if either file is missing, nothing is shown and lv3 is left as it was. Unlike
    ''' CompareSnapShotAllHosts, lines containing Audit date are not filtered out here, so a tagged
    ''' line carrying that text appears when it differs.
    ''' </summary>
    Public Sub ShowConfigDiff(Hostname As String)

        Dim currentLines() As String = {}
        Dim snapshotLines() As String = {}

        Dim linetext As String
        Dim flag As Boolean

        If Directory.Exists(AppPath & "\SnapshotDB") = False Then
            Directory.CreateDirectory(AppPath & "\SnapshotDB")
        End If


        Dim collectionPath As String = AppPath + "\collectionDB\" & Hostname & ".txt"
        Dim snapshotPath As String = AppPath + "\SnapshotDB\" & Hostname & ".txt"

        ' lv3 is made visible only when both files exist, and rows are added to whatever lv3
        ' already holds.
        If (File.Exists(collectionPath) And File.Exists(snapshotPath)) Then
            lv3.Visible = True
            Dim s As System.IO.StreamReader
            ' Both files are read to the end before comparing; a line is kept when its trimmed
            ' first comma field is exactly #1# or #9#.
            s = New System.IO.StreamReader(collectionPath)
            Dim i3 As Integer = 0
            Do While s.Peek() <> -1
                linetext = s.ReadLine()
                linetext = linetext.Trim

                Dim txtLine() As String = linetext.Split(New Char() {","c})
                If String.Compare(txtLine(0), "#1#") = 0 Then
                    Array.Resize(currentLines, i3 + 1)
                    currentLines(i3) = linetext
                    i3 = i3 + 1
                End If
                If String.Compare(txtLine(0), "#9#") = 0 Then


                    Array.Resize(currentLines, i3 + 1)
                    currentLines(i3) = linetext
                    i3 = i3 + 1

                End If
            Loop
            s.Close()

            Dim s2 As System.IO.StreamReader
            s2 = New System.IO.StreamReader(snapshotPath)
            Dim line As String = Nothing
            Dim i As Integer = 0
            Do While s2.Peek() <> -1
                line = s2.ReadLine()
                line = line.Trim

                Dim txtLine() As String = line.Split(New Char() {","c})
                If String.Compare(txtLine(0), "#1#") = 0 Then

                    Array.Resize(snapshotLines, i + 1)
                    snapshotLines(i) = line
                    i = i + 1

                End If
                If String.Compare(txtLine(0), "#9#") = 0 Then

                    Array.Resize(snapshotLines, i + 1)
                    snapshotLines(i) = line
                    i = i + 1

                End If
            Loop
            s2.Close()

            ' Both arrays start empty, so a file with no #1# or #9# line compares as empty.
            Dim snapshotOnly = snapshotLines.Except(currentLines)
            Dim currentOnly = currentLines.Except(snapshotLines)


            ' Each differing line is split on commas: field 2 and field 3 become the first two
            ' columns and field 1 is not shown. A tagged line with fewer than four fields makes
            ' the indexing throw.
            For Each item9 As String In snapshotOnly
                flag = True
                Dim txtLine() As String = Convert.ToString(item9).Split(New Char() {","c})
                If String.Compare(txtLine(0), "#1#") = 0 Or String.Compare(txtLine(0), "#9#") = 0 Then
                    Dim auditdate As String = txtLine(1)
                    Dim valueItem As String = txtLine(2)
                    Dim content As String = txtLine(3)

                    Dim itemX As New ListViewItem(New String() {valueItem, content, "Snapshot Configuration - " & Hostname})
                    lv3.Items.Add(itemX)

                    itemX = Nothing


                End If

            Next

            For Each item As String In currentOnly


                Dim txtLine() As String = Convert.ToString(item).Split(New Char() {","c})
                If String.Compare(txtLine(0), "#1#") = 0 Or String.Compare(txtLine(0), "#9#") = 0 Then
                    Dim auditdate As String = txtLine(1)
                    Dim item1 As String = txtLine(2)
                    Dim item2 As String = txtLine(3)


                    Dim itemX As New ListViewItem(New String() {item1, item2, "Current Configuration - " & Hostname})
                    lv3.Items.Add(itemX)
                    itemX = Nothing


                End If

            Next


            ' Grouping is set up only when isRunningXPOrLater is true: one table per column from
            ' CreateGroupsTable3, then SetGroups3 is called with column index 2, the column
            ' holding the side label.
            If isRunningXPOrLater Then
                ' The bound given is the upper index, so the array has one slot more than lv3 has
                ' columns; with three columns it holds indices 0 to 3 and the loop fills 0 to 2.
                groupTables3 = New Hashtable(lv3.Columns.Count) {}
                For iIndex As Integer = 0 To lv3.Columns.Count - 1


                    groupTables3(iIndex) = CreateGroupsTable3(iIndex)
                Next iIndex


                SetGroups3(2)

            End If
        End If


    End Sub
    ''' <summary>
    ''' Follows the same steps as ShowConfigDiff: reads both files for Hostname, keeps the #1# and
    ''' #9# lines, and adds the lines found on only one side to lv3, labelled Snapshot Configuration
    ''' or Current Configuration.
    ''' </summary>
    Public Sub ShowConfigDiff_old(Hostname As String)

        Dim currentLines() As String = {}
        Dim snapshotLines() As String = {}

        Dim linetext As String
        Dim flag As Boolean

        If Directory.Exists(AppPath & "\SnapshotDB") = False Then
            Directory.CreateDirectory(AppPath & "\SnapshotDB")
        End If

        Dim di As New IO.DirectoryInfo(AppPath + "\collectionDB")
        Dim aryFi As IO.FileInfo() = di.GetFiles("*.txt")
        Dim snapshotPath As String
        Dim collectionPath As String



        collectionPath = AppPath + "\collectionDB\" & Hostname & ".txt"
        snapshotPath = AppPath + "\SnapshotDB\" & Hostname & ".txt"

        If (File.Exists(collectionPath) And File.Exists(snapshotPath)) Then
            lv3.Visible = True
            Dim s As System.IO.StreamReader
            s = New System.IO.StreamReader(collectionPath)
            Dim i3 As Integer = 0
            Do While s.Peek() <> -1
                linetext = s.ReadLine()
                linetext = linetext.Trim

                Dim txtLine() As String = linetext.Split(New Char() {","c})
                If String.Compare(txtLine(0), "#1#") = 0 Then
                    Array.Resize(currentLines, i3 + 1)
                    currentLines(i3) = linetext
                    i3 = i3 + 1
                End If
                If String.Compare(txtLine(0), "#9#") = 0 Then


                    Array.Resize(currentLines, i3 + 1)
                    currentLines(i3) = linetext
                    i3 = i3 + 1

                End If
            Loop
            s.Close()

            Dim s2 As System.IO.StreamReader
            s2 = New System.IO.StreamReader(snapshotPath)
            Dim line As String = Nothing
            Dim i As Integer = 0
            Do While s2.Peek() <> -1
                line = s2.ReadLine()
                line = line.Trim

                Dim txtLine() As String = line.Split(New Char() {","c})
                If String.Compare(txtLine(0), "#1#") = 0 Then

                    Array.Resize(snapshotLines, i + 1)
                    snapshotLines(i) = line
                    i = i + 1

                End If
                If String.Compare(txtLine(0), "#9#") = 0 Then

                    Array.Resize(snapshotLines, i + 1)
                    snapshotLines(i) = line
                    i = i + 1

                End If
            Loop
            s2.Close()

            Dim snapshotOnly = snapshotLines.Except(currentLines)
            Dim currentOnly = currentLines.Except(snapshotLines)


            For Each item9 As String In snapshotOnly
                flag = True
                Dim txtLine() As String = Convert.ToString(item9).Split(New Char() {","c})
                If String.Compare(txtLine(0), "#1#") = 0 Or String.Compare(txtLine(0), "#9#") = 0 Then
                    Dim auditdate As String = txtLine(1)
                    Dim valueItem As String = txtLine(2)
                    Dim content As String = txtLine(3)

                    Dim itemX As New ListViewItem(New String() {valueItem, content, "Snapshot Configuration - " & Hostname})
                    lv3.Items.Add(itemX)

                    itemX = Nothing


                End If

            Next

            For Each item As String In currentOnly


                Dim txtLine() As String = Convert.ToString(item).Split(New Char() {","c})
                If String.Compare(txtLine(0), "#1#") = 0 Or String.Compare(txtLine(0), "#9#") = 0 Then
                    Dim auditdate As String = txtLine(1)
                    Dim item1 As String = txtLine(2)
                    Dim item2 As String = txtLine(3)


                    Dim itemX As New ListViewItem(New String() {item1, item2, "Current Configuration - " & Hostname})
                    lv3.Items.Add(itemX)
                    itemX = Nothing


                End If

            Next


            If isRunningXPOrLater Then
                groupTables3 = New Hashtable(lv3.Columns.Count) {}
                For iIndex As Integer = 0 To lv3.Columns.Count - 1


                    groupTables3(iIndex) = CreateGroupsTable3(iIndex)
                Next iIndex


                SetGroups3(2)

            End If
        End If

    End Sub


    Private Sub Form1_Resize(sender As Object, e As EventArgs) Handles Me.Resize
    End Sub

    Private Sub SplitContainer1_MouseHover(sender As Object, e As EventArgs)


    End Sub

    Private Sub SplitContainer1_MouseMove(sender As Object, e As MouseEventArgs)

    End Sub

    Private Sub SplitContainer1_SizeChanged(sender As Object, e As EventArgs)

    End Sub

    Private Sub ViewChangesToolStripMenuItem_Click(sender As Object, e As EventArgs)

    End Sub

    Private Sub LoadPreAuditedHostsToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles LoadPreAuditedHostsToolStripMenuItem.Click

        LoadPreAuditedHosts()

    End Sub

    Private Sub ToolStripButton4_Click(sender As Object, e As EventArgs)

    End Sub

    ''' <summary>
    ''' The toolbar button and the menu item below both open frmEnumnet modally.
    ''' </summary>
    Private Sub ToolStripButton1_Click(sender As Object, e As EventArgs) Handles ToolbTEnumNetwork.Click
        frmEnumnet.ShowDialog()
    End Sub

    Private Sub EnumerateNetworkToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles EnumerateNetworkToolStripMenuItem.Click

        frmEnumnet.ShowDialog()
    End Sub


    Private Sub SplitContainer1_Panel1_Paint(sender As Object, e As PaintEventArgs)

    End Sub

    Private Sub SplitContainer1_SplitterMoving(sender As Object, e As SplitterCancelEventArgs)

    End Sub



    Private Sub lvMenu_ColumnClick1(sender As Object, e As ColumnClickEventArgs)

    End Sub

    ''' <summary>
    ''' Fills lv2 on tab 1 with the lines of the host named in lblHostname whose first field equals
    ''' subitem 2 of the focused lvMenu item, so that subitem acts as the tag to show. Columns come
    ''' out as field 2, field 3, then field 1.
    ''' </summary>
    Private Sub lvMenu_SelectedIndexChanged(sender As Object, e As EventArgs)

        Dim selectedhost As String = lblHostname.Text
        TabControl1.SelectedIndex = 1

        Dim collectionPath As String = AppPath + "\collectionDB\"
        lv2.Visible = True
        lv2.Items.Clear()
        pbshowArrowright.Visible = True
        lblMain.Text = lvMenu.FocusedItem.Text
        Dim strMainItemToShow As String = lvMenu.FocusedItem.SubItems(2).Text

        Dim pathString As String = collectionPath & selectedhost & ".txt"

        ' If the host has no collection file, lv2 stays empty but visible, and grouping still runs
        ' on the empty list.
        If File.Exists(AppPath + "\collectionDB\" & selectedhost & ".txt") = True Then

            Dim s As IO.StreamReader
            s = New IO.StreamReader(pathString)
            Do While s.Peek() <> -1
                Dim linetext As String
                linetext = s.ReadLine
                linetext = linetext.Trim
                Dim txtLine() As String = linetext.Split(New Char() {","c})


                If String.Compare(txtLine(0), strMainItemToShow) = 0 Then
                    Dim Auditdate As String = txtLine(1)
                    Dim Item1 As String = txtLine(2)
                    Dim Item2 As String = txtLine(3)

                    Dim itemX As New ListViewItem(New String() {Item1, Item2, Auditdate})
                    lv2.Items.Add(itemX)
                End If

            Loop

            s.Close()

        End If

        ' One group table per lv2 column is built from CreateGroupsTable, then SetGroups is called
        ' with column index 2, which holds field 1 of each line.
        If isRunningXPOrLater Then

            groupTables = New Hashtable(lv2.Columns.Count) {}
            For iIndex As Integer = 0 To lv2.Columns.Count - 1

                groupTables(iIndex) = CreateGroupsTable(iIndex)
            Next iIndex

            SetGroups(2)


        End If
    End Sub

    Private Sub VerifySnapshotsToolStripMenuItem_Click(sender As Object, e As EventArgs)
    End Sub

    ''' <summary>
    ''' Builds lv4 in four passes: distinct program names from #9# field 2, installs per program,
    ''' limits from Liclimit.txt, then excess over limit. This runs on the worker's thread, so the
    ''' form's controls are changed through Invoke.
    ''' </summary>
    Private Sub BgSoft_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles BgSoft.DoWork

        ' The file list is read once and reused by every pass, so a file added during the run is
        ' not counted.
        Dim di As New IO.DirectoryInfo(AppPath + "\collectionDB")
        Dim aryFi As IO.FileInfo() = di.GetFiles("*.txt")
        Dim fi As IO.FileInfo
        Dim collectionPath As String
        Dim TotalSoftinstalls As Integer
        ' Starts at 1 and adds one per file, so the bar's maximum is the file count plus one; pass
        ' 1 steps it once per file it reads.
        TotalSoftinstalls = 1
        For Each fi In aryFi

            TotalSoftinstalls = TotalSoftinstalls + 1

        Next
        ' Invoke runs the delegate on the UI thread and waits for it to finish, so the worker
        ' carries on only after the controls have changed.
        Invoke(New MethodInvoker(Sub()
                                     ProgressBar1.Value = 0
                                     ProgressBar1.Maximum = TotalSoftinstalls


                                     lv4.Items.Clear()
                                     ' lv4 is cleared here, so every run starts from an empty
                                     ' list.
                                     lblInfo.Text = "Software accounting : Pass 1/4"
                                 End Sub))
        Try
            For Each fi In aryFi


                collectionPath = AppPath + "\collectionDB\" & fi.Name

                ' A listed file may be gone by now; a skipped file does not step the bar.
                If (File.Exists(collectionPath)) Then


                    Dim s As System.IO.StreamReader
                    s = New System.IO.StreamReader(collectionPath)
                    Do While s.Peek() <> -1
                        Dim linetext As String
                        linetext = s.ReadLine()
                        linetext = linetext.Trim

                        If linetext.Contains("Audit date") = False Then
                            Dim txtLine() As String = linetext.Split(New Char() {","c})
                            If String.Compare(txtLine(0), "#9#") = 0 Then

                                ' Pass 1 adds a row for each #9# field-2 value not yet in lv4,
                                ' with count 0, limit and excess set to -, and a host list of one
                                ' space. Because Invoke waits for the add, a later line of the
                                ' same or another file already sees the new row.
                                Dim found As Boolean = False
                                For Each row As ListViewItem In lv4.Items

                                    If row.Text = txtLine(2) Then
                                        found = True
                                        Exit For
                                    End If

                                Next
                                If found = False Then

                                    Invoke(New MethodInvoker(Sub() lv4.Items.Add(New ListViewItem(New String() {txtLine(2), "0", "-", "-", " "}))))

                                End If


                            End If
                        End If

                    Loop
                    s.Close()
                    Invoke(New MethodInvoker(Sub() ProgressBar1.Value = ProgressBar1.Value + 1))

                End If

            Next

            ' For pass 2 the bar is rescaled to the program count plus two and steps once per
            ' program.
            Invoke(New MethodInvoker(Sub()
                                         lblTotalSoftwares.Text = lv4.Items.Count.ToString
                                         ProgressBar1.Value = 0
                                         lblInfo.Text = "Software accounting : Pass 2/4"
                                         ProgressBar1.Maximum = lv4.Items.Count + 2
                                     End Sub))
            ' Pass 2 counts, for each program, the files holding at least one matching #9# line;
            ' Exit Do stops reading a file at its first match, so repeats within one host count
            ' once. Each match appends a space and the upper-cased host name to subitem 4, so
            ' after hosts PC01 and PC02 the count reads 2 and the list reads two spaces, PC01, a
            ' space, PC02.
            For Each row As ListViewItem In lv4.Items
                Dim soft As String = row.Text
                Dim newCount As Integer = 0
                For Each fi In aryFi


                    collectionPath = AppPath + "\collectionDB\" & fi.Name

                    If (File.Exists(collectionPath)) Then


                        Dim s As System.IO.StreamReader
                        s = New System.IO.StreamReader(collectionPath)
                        Do While s.Peek() <> -1
                            Dim linetext As String
                            linetext = s.ReadLine()
                            linetext = linetext.Trim

                            If linetext.Contains("Audit date") = False Then
                                Dim txtLine() As String = linetext.Split(New Char() {","c})
                                If String.Compare(txtLine(0), "#9#") = 0 Then
                                    If row.Text = txtLine(2) Then
                                        ' The current count is read back from the cell, made
                                        ' numeric by adding 0, and written back plus one; since
                                        ' Invoke waits, the next file reads the updated value.
                                        newCount = row.SubItems(1).Text + 0
                                        Invoke(New MethodInvoker(Sub()
                                                                     row.SubItems(1).Text = newCount + 1
                                                                     row.SubItems(4).Text = row.SubItems(4).Text & " " & UCase(Path.GetFileNameWithoutExtension(fi.ToString()))
                                                                 End Sub))
                                        Exit Do

                                    End If

                                End If
                            End If

                        Loop
                        s.Close()

                    End If
                Next
                Invoke(New MethodInvoker(Sub() ProgressBar1.Value = ProgressBar1.Value + 1))
            Next

            ' Pass 3 runs only if Liclimit.txt exists; otherwise every limit stays - and pass 4
            ' skips every row.
            Dim fLiclimit As String
            fLiclimit = AppPath + "\Liclimit.txt"

            If File.Exists(fLiclimit) Then
                Invoke(New MethodInvoker(Sub() lblInfo.Text = "Software accounting : Pass 3/4"))
                Dim line As String
                Dim s4 As System.IO.StreamReader
                s4 = New System.IO.StreamReader(fLiclimit)

                Do While s4.Peek() <> -1
                    line = s4.ReadLine
                    line = line.Trim

                    ' Each line is name,limit. Every line whose name equals a row's text and whose
                    ' second field is numeric overwrites that row's limit, so the last line for a
                    ' name wins. A line with no comma, a blank one included, makes txtLine(1)
                    ' throw and ends the run in the catch below.
                    Dim txtLine() As String = line.Split(New Char() {","c})

                    For Each row As ListViewItem In lv4.Items
                        If String.Compare(txtLine(0), row.Text) = 0 And IsNumeric(txtLine(1)) Then

                            Invoke(New MethodInvoker(Sub() row.SubItems(2).Text = txtLine(1)))

                        End If
                    Next
                Loop
                s4.Close()
            End If

            ' Pass 4 handles only rows whose count and limit are both numeric, and shows an excess
            ' only when copies reach the limit: 5 copies against 3 shows 2 and is counted, 3
            ' against 3 shows 0 and is not counted, and 2 against 3 leaves -.
            Invoke(New MethodInvoker(Sub() lblInfo.Text = "Software accounting : Pass 4/4"))
            Dim k2 As Integer = 0
            Dim over As Integer = 0
            For Each row As ListViewItem In lv4.Items

                If IsNumeric(row.SubItems(2).Text) And IsNumeric(row.SubItems(1).Text) Then
                    Dim copiesFound As Integer = (row.SubItems(1).Text + 0)
                    Dim limit As Integer = (row.SubItems(2).Text + 0)

                    k2 = (copiesFound - limit)
                    If copiesFound >= limit Then

                        Invoke(New MethodInvoker(Sub() row.SubItems(3).Text = copiesFound - limit))
                        If k2 > 0 Then
                            over = over + 1
                        End If
                    End If

                End If

            Next

            ' lblOutofLimit receives the number of programs strictly over their limit.
            Invoke(New MethodInvoker(Sub()
                                         lblOutofLimit.Text = over
                                         ProgressBar1.Value = 0
                                         lblInfo.Text = "Software accounting : Done."
                                     End Sub))

        Catch ex As Exception
            ' A run that fails part way says so, instead of leaving a pass's name shown.
            Invoke(New MethodInvoker(Sub() lblInfo.Text = "Software accounting : Error. " & ex.Message))
        End Try
    End Sub

    ''' <summary>
    ''' Copies the focused lv4 row into the edit boxes and lists its hosts in lvInstalledIn. The
    ''' host list is split on single spaces, and the empty pieces from the leading spaces added by
    ''' accounting are skipped; a row still at its one-space list adds nothing.
    ''' </summary>
    Private Sub lv4_SelectedIndexChanged(sender As Object, e As EventArgs)
        txtSelectedSoftware.BackColor = Color.White
        txtSelectedLicLimit.BackColor = Color.White
        txtSelectedSoftware.Text = lv4.FocusedItem.Text
        txtSelectedLicLimit.Text = lv4.FocusedItem.SubItems(2).Text
        lvInstalledIn.Items.Clear()
        If lv4.FocusedItem.SubItems(4).Text <> " " Then


            Dim selectedarray() As String
            selectedarray = lv4.FocusedItem.SubItems(4).Text.Split(" ")
            For Each itemc As String In selectedarray
                If String.IsNullOrWhiteSpace(itemc) Then

                Else
                    lvInstalledIn.Items.Add(itemc)
                End If


            Next
        End If


    End Sub

    ''' <summary>
    ''' Saves txtSelectedSoftware with the typed limit as a name,limit line in Liclimit.txt; a blank
    ''' or non-numeric limit only turns both boxes pink. An existing file is appended to and a
    ''' missing one is created, so saving a program twice leaves two lines, and accounting uses the
    ''' later one. lv4 shows the new limit only after the next accounting run.
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs)

        If String.IsNullOrWhiteSpace(txtSelectedLicLimit.Text) Then
            txtSelectedSoftware.BackColor = Color.LightPink
            txtSelectedLicLimit.BackColor = Color.LightPink
            Exit Sub

        End If

        If Not (IsNumeric(txtSelectedLicLimit.Text)) Then
            txtSelectedSoftware.BackColor = Color.LightPink
            txtSelectedLicLimit.BackColor = Color.LightPink
            Exit Sub

        End If

        Dim sw As StreamWriter
        Dim line As String
        Dim fLiclimit As String
        fLiclimit = AppPath + "\Liclimit.txt"

        If File.Exists(fLiclimit) Then

            sw = New StreamWriter(fLiclimit, True)
            line = txtSelectedSoftware.Text & "," & txtSelectedLicLimit.Text
            sw.WriteLine(line)
            sw.Close()
            lblInfo.Text = "Saved.."
            msgboxautoclose("Saved", MsgBoxStyle.Information, "License limit", 1)
            txtSelectedSoftware.BackColor = Color.LightGreen
            txtSelectedLicLimit.BackColor = Color.LightGreen

        Else

            sw = New StreamWriter(fLiclimit)
            line = txtSelectedSoftware.Text & "," & txtSelectedLicLimit.Text
            sw.WriteLine(line)
            sw.Close()
            lblInfo.Text = "Saved.."
            msgboxautoclose("Saved", MsgBoxStyle.Information, "License limit", 1)
            txtSelectedSoftware.BackColor = Color.LightGreen
            txtSelectedLicLimit.BackColor = Color.LightGreen

        End If

    End Sub

    ''' <summary>
    ''' Rewrites Liclimit.txt without the lines whose first field equals txtSelectedSoftware;
    ''' nothing happens if that name is blank or the file is missing. The Removed message appears
    ''' even when no line matched.
    ''' </summary>
    Private Sub Button2_Click(sender As Object, e As EventArgs)
        txtSelectedSoftware.BackColor = Color.White
        txtSelectedLicLimit.BackColor = Color.White
        Dim linesToKeep As New List(Of String)
        Dim line As String
        Dim fLiclimit As String
        fLiclimit = AppPath + "\Liclimit.txt"

        If String.IsNullOrWhiteSpace(txtSelectedSoftware.Text) Then
            Exit Sub
        End If

        If Not File.Exists(fLiclimit) Then
            Exit Sub
        End If

        Dim Search = txtSelectedSoftware.Text
        For Each line In File.ReadAllLines(fLiclimit)
            ' Removal matches the name field exactly and case-sensitively, as accounting reads it.
            ' lv4 keeps its old limit until the next accounting run.
            If line.Split(","c)(0) <> Search Then
                linesToKeep.Add(line)

            End If
        Next

        File.WriteAllLines(fLiclimit, linesToKeep)


        lblInfo.Text = "Removed.."
        msgboxautoclose("Removed", MsgBoxStyle.Information, "License limit", 1)

    End Sub

    ''' <summary>
    ''' Shows a modal MsgBox on the calling thread while a new thread waits delay seconds and then
    ''' presses Enter, so an OK-style box closes itself; a delay of 3 waits three seconds. MsgBox
    ''' blocks, so the caller continues only once the box has closed.
    ''' </summary>
    Public Sub msgboxautoclose(ByVal Message As String, Optional ByVal Style As MsgBoxStyle = vbOKOnly, Optional ByVal title As String = vbNullString, Optional ByVal delay As Integer = 5)


        Dim thrd As New Thread(AddressOf closeMsgbox)
        thrd.Start(delay)


        MsgBox(Message, Style, title)

    End Sub

    ''' <summary>
    ''' delay arrives as Object because it is passed through Thread.Start; it is converted to whole
    ''' seconds and multiplied by 1000 for Sleep.
    ''' </summary>
    Private Sub closeMsgbox(ByVal delay As Object)

        Thread.Sleep(CInt(delay) * 1000)
        ' Where the window can't be activated or keys can't be sent, the box stays open until the
        ' user closes it.
        Try
            ' AppActivate brings forward the window whose title matches the form's title before
            ' Enter is sent.
            AppActivate(Me.Text)
            ' The keys are sent after the delay even if the box is already closed, so Enter then
            ' reaches whatever has focus.
            keybd_event(VK_RETURN, 0, KEYEVENTF_KEYDOWN, 0)
            keybd_event(VK_RETURN, 0, KEYEVENTF_KEYUP, 0)
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Lets through Enter (13), Backspace (8) and characters IsNumeric accepts; any other key
    ''' clears the box and is swallowed, so typing a letter leaves the box empty.
    ''' </summary>
    Private Sub txtSelectedLicLimit_KeyPress(sender As Object, e As KeyPressEventArgs)
        If Asc(e.KeyChar) <> 13 AndAlso Asc(e.KeyChar) <> 8 AndAlso Not IsNumeric(e.KeyChar) Then
            txtSelectedLicLimit.Text = ""
            e.Handled = True
        End If

    End Sub

    Private Sub txtSelectedLicLimit_TextChanged(sender As Object, e As EventArgs)

    End Sub

    ''' <summary>
    ''' After a Yes, resets the accounting view, switches to tab 3 and starts BgSoft. RunWorkerAsync
    ''' throws if the worker is already busy, and that exception is caught, so a second start during
    ''' a run does nothing beyond the reset already made.
    ''' </summary>
    Private Sub EnumerateSoftwareInstallationsToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles EnumerateSoftwareInstallationsToolStripMenuItem1.Click
        Dim k = MessageBox.Show("Start software accounting?", "", MessageBoxButtons.YesNo)
        If (k = Windows.Forms.DialogResult.No) Then
            Return

        Else
            lv4.Visible = True
            lblTotalSoftwares.Text = ""
            lblOutofLimit.Text = ""
            txtSelectedSoftware.Text = ""
            txtSelectedLicLimit.Text = ""
            lvInstalledIn.Items.Clear()
            txtSelectedSoftware.BackColor = Color.White
            txtSelectedLicLimit.BackColor = Color.White
            TabControl1.SelectedIndex = 3
            Try
                BgSoft.RunWorkerAsync()


            Catch ex As Exception
            End Try


        End If
    End Sub

    Private Sub VerifyAgainstSnapshotsToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles VerifyAgainstSnapshotsToolStripMenuItem.Click

        CompareSnapShotAllHosts()

    End Sub

    Private Sub TakeSnapshotsOfAllHostsToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles TakeSnapshotsOfAllHostsToolStripMenuItem1.Click

        SnapShotAllHosts()

    End Sub


    ''' <summary>
    ''' Stops the audit timer and clears AuditInProg only while the timer is running;
    ''' ScanIPAddressRanges checks that flag before opening frmIPRange.
    ''' </summary>
    Private Sub AbortGracefullyToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles AbortGracefullyToolStripMenuItem.Click
        If tmrThread.Enabled = True Then
            tmrThread.Enabled = False
            lblInfo.Text = "Audit stopped"
            AuditInProg = False

        End If
    End Sub

    Private Sub ScanIPAddressRangesToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ScanIPAddressRangesToolStripMenuItem.Click
        If AuditInProg = True Then
            MessageBox.Show("Audit in Progress. Please wait till the audit finishes", "CydaVia 3", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If
        frmIPRange.ShowDialog()

    End Sub

    Private Sub ToolbTloadAudited_Click(sender As Object, e As EventArgs) Handles ToolbTloadAudited.Click
        LoadPreAuditedHosts()
    End Sub
End Class
