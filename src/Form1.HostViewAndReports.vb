' Drives the main form's host browsing, license-limit editing and reporting. Each host has a
' comma-separated text file under AppPath\collectionDB, named after the host, whose first field is
' a tag such as "#1#" or "#3#HEAD#". Selecting a host in Tv1 reads that file twice: once for the
' summary rows in lv2 and once for the section menu in lvMenu. Picking a menu entry later reads
' the file again, using the host stored in lblHostname.Text and the tag hidden in lvMenu's third
' column. The other handlers keep "name,limit" lines in Liclimit.txt, export list views to CSV,
' build an HTML report of all hosts for WbReport1, and quick-add or filter hosts in the tree.
Imports System.IO
Imports System.Text
Imports System.Environment
Partial Public Class Form1
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Only acts when AuditInProg is False; while an audit runs the click is ignored silently, and
    ''' otherwise PrepareAudit runs only after the user confirms.
    ''' </summary>
    Private Sub ToolbTStartAudit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolbTStartAudit.Click

        If AuditInProg = False Then
            Dim dlgResult As DialogResult = MessageBox.Show("Start Audit of listed hosts?", "", MessageBoxButtons.YesNo)
            If dlgResult = Windows.Forms.DialogResult.Yes Then
                PrepareAudit()
            End If
        End If


    End Sub

    Private Sub ToolbTsoftwareAccounting_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolbTsoftwareAccounting.Click
        Dim dlresult As DialogResult = MessageBox.Show("Start software accounting?", "", MessageBoxButtons.YesNo)

        If dlresult = Windows.Forms.DialogResult.No Then
            Exit Sub
        Else
            ' Clears the previous selection, its host list and the pink or green validation
            ' colours so nothing from an earlier run stays on screen while BgSoft refills lv4.
            lv4.Visible = True
            lblTotalSoftwares.Text = ""
            lblOutofLimit.Text = ""
            txtSelectedSoftware.Text = ""
            txtSelectedLicLimit.Text = ""
            lvInstalledIn.Items.Clear()
            txtSelectedSoftware.BackColor = Color.White
            txtSelectedLicLimit.BackColor = Color.White


            ' The tab is shown before the worker fills lv4, so the list is laid out before it
            ' changes. RunWorkerAsync throws InvalidOperationException while BgSoft is still busy.
            ' Catching it makes a repeated click only switch tabs and never start a second run.
            TabControl1.SelectedIndex = 3
            Try
                BgSoft.RunWorkerAsync()
            Catch ex As Exception

            End Try
        End If

    End Sub

    Private Sub StatusStrip1_ItemClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles StatusStrip1.ItemClicked

    End Sub

    ''' <summary>
    ''' Setting a child's Checked property raises AfterCheck again for that child. The cascade
    ''' therefore reaches every descendant level through this same handler, not just the direct
    ''' children.
    ''' </summary>
    Private Sub Tv1_AfterCheck(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles Tv1.AfterCheck

        Try
            If e.Node.Checked Then
                For Each n As TreeNode In e.Node.Nodes
                    n.Checked = True
                Next
            Else
                For Each n As TreeNode In e.Node.Nodes
                    n.Checked = False
                Next
            End If

        Catch ex As Exception
            MsgBox(ex.Message)


        End Try


    End Sub




    ''' <summary>
    ''' Level 1 nodes are hosts under the level 0 group nodes. A host selection fills lv2 with the
    ''' "#1#" summary lines and lvMenu with one entry per known "#HEAD#" line. Any other level
    ''' resets the header area. lv2 is cleared first in both cases.
    ''' </summary>
    Private Sub Tv1_AfterSelect_1(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles Tv1.AfterSelect
        Dim dirCollect As String = AppPath & "\collectionDB\"

        lv2.Visible = True
        lv2.Items.Clear()
        lvMenu.Items.Clear()
        lblInfo.Text = ""

        If e.Node.Level = 1 Then 'Selected hosts

            lblHostname.Text = e.Node.Text


            Dim strDataFile As String

            Try
                ' A node text of "PC01" gives AppPath\collectionDB\PC01.txt. The second Try block
                ' reuses this path, so it must be set here first.
                strDataFile = dirCollect & e.Node.Text & ".txt"

                If File.Exists(AppPath & "\collectionDB\" & e.Node.Text & ".txt") Then
                    PictureBox1.Image = img16x16.Images(6)
                    pbshowArrowright.Visible = True
                    lblMain.Text = "Summary Information"


                    Dim readFilePrint As New StreamReader(strDataFile)

                    While readFilePrint.Peek <> -1

                        ' Fields are reordered into the columns as field 2, field 3, field 1. For
                        ' "#1#,General,OS Name,Windows" the row reads "OS Name" / "Windows" /
                        ' "General", and the third column is the one passed to SetGroups(2) below.
                        ' A "#1#" line with fewer than four fields throws here, and the Catch
                        ' shows the error label.
                        Dim strDataSplit() As String = readFilePrint.ReadLine.Trim.Split(","c)


                        If String.Compare(strDataSplit(0), "#1#") = 0 Then

                            Dim str1 As String = strDataSplit(1)
                            Dim str2 As String = strDataSplit(2)
                            Dim str3 As String = strDataSplit(3)
                            lv2.Items.Add(New ListViewItem(New String() {str2, str3, str1}))
                        End If

                    End While
                    readFilePrint.Close()
                    ' SelectedImageIndex picks the branch. Hosts with index 0 get the snapshot
                    ' tab, rebuilt and filled by ShowConfigDiff. Every other host, including ones
                    ' quick-added with index 4, goes to the detail tab, and the snapshot tab is
                    ' disabled.
                    If e.Node.SelectedImageIndex = 0 Then
                        ' lv3.Clear removes columns as well as items, so the three columns can be
                        ' re-added on every selection without piling up.
                        SnapTab.Controls.Add(lv3)
                        lv3.Clear()
                        With lv3
                            .View = View.Details
                            lv3.Dock = DockStyle.Fill
                            .Scrollable() = True

                            .Columns.Add("", 300)
                            .Columns.Add("", 300)
                            .Columns.Add("", 10)

                            .Sorting = Windows.Forms.SortOrder.Ascending
                            .Font = New Drawing.Font(New FontFamily("Segoe UI"), 9, FontStyle.Regular)
                            .Height = SnapTab.Height - 1
                            .Width = SnapTab.Width - 1
                        End With

                        ' The snapshot tab is enabled and selected before ShowConfigDiff fills lv3
                        ' for this host.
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
            Catch ex As Exception
                lblInfo.Text = "Error. Please try again"

            End Try


            ' Groups are rebuilt after lv2 is filled, so the tables reflect the rows just loaded.
            ' This runs even when the host has no file, in which case lv2 is empty.
            If isRunningXPOrLater Then


                ' VB array bounds make this array run from 0 to the column count. The loop fills
                ' one group table per column index.
                groupTables = New Hashtable(lv2.Columns.Count) {}

                For i As Integer = 0 To lv2.Columns.Count - 1

                    groupTables(i) = CreateGroupsTable(i)

                Next

                SetGroups(2)

            End If


            Try
                If File.Exists(AppPath & "\collectionDB\" & e.Node.Text & ".txt") Then

                    ' Clear drops the columns too, so they are re-added. The two zero-width
                    ' columns hold the group label and the tag while only the title shows.
                    With lvMenu
                        .Clear()
                        .Groups.Clear()

                        .Columns.Add("", 200)
                        .Columns.Add("", 0)
                        .Columns.Add("", 0)
                        .Sorting = Windows.Forms.SortOrder.Ascending


                        .View = View.Details

                    End With

                    Dim readFilePrint2 As New StreamReader(strDataFile)
                    While readFilePrint2.Peek <> -1
                        Dim StrDataSplit() As String = readFilePrint2.ReadLine.Trim.Split(","c)
                        ' Contains matches any "#n#HEAD#" tag. Removing "HEAD#" turns "#3#HEAD#"
                        ' into "#3#", and lvMenu_SelectedIndexChanged_1 later shows only the lines
                        ' whose first field equals "#3#".
                        If StrDataSplit(0).Contains("#HEAD#") Then 'display menu
                            Dim n1 = StrDataSplit(1)
                            Dim HeaderRow As String = ""


                            HeaderRow = StrDataSplit(0).Replace("HEAD#", "")

                            ' Each known title maps to a group label and an image index, and a
                            ' title not listed here gets no menu entry. The two leading spaces
                            ' only indent the text; lblMain trims them again.
                            If n1 = "Summary Information" Then
                                lvMenu.Items.Add(New ListViewItem(New String() {"  " & n1, "Basic System Summary", HeaderRow}, 6))
                            End If
                            If n1 = "System Hardware" Then
                                lvMenu.Items.Add(New ListViewItem(New String() {"  " & n1, "Hardware Informations", HeaderRow}, 7))
                            End If
                            If n1 = "Processor" Then
                                lvMenu.Items.Add(New ListViewItem(New String() {"  " & n1, "Hardware Informations", HeaderRow}, 8))
                            End If
                            If n1 = "System Memory" Then
                                lvMenu.Items.Add(New ListViewItem(New String() {"  " & n1, "Hardware Informations", HeaderRow}, 9))
                            End If
                            If n1 = "Display details" Then
                                lvMenu.Items.Add(New ListViewItem(New String() {"  " & n1, "Hardware Informations", HeaderRow}, 10))
                            End If
                            If n1 = "Storage details" Then
                                lvMenu.Items.Add(New ListViewItem(New String() {"  " & n1, "Hardware Informations", HeaderRow}, 11))
                            End If
                            If n1 = "Network details" Then
                                lvMenu.Items.Add(New ListViewItem(New String() {"  " & n1, "Hardware Informations", HeaderRow}, 12))
                            End If
                            If n1 = "OS Information" Then
                                lvMenu.Items.Add(New ListViewItem(New String() {"  " & n1, "Software Informations", HeaderRow}, 13))
                            End If
                            If n1 = "Softwares" Then
                                lvMenu.Items.Add(New ListViewItem(New String() {"  " & n1, "Software Informations", HeaderRow}, 19))
                            End If
                            If n1 = "Services" Then
                                lvMenu.Items.Add(New ListViewItem(New String() {"  " & n1, "Software Informations", HeaderRow}, 32))
                            End If
                            If n1 = "Shared Folders" Then
                                lvMenu.Items.Add(New ListViewItem(New String() {"  " & n1, "Software Informations", HeaderRow}, 33))
                            End If
                            If n1 = "Hotfix details" Then
                                lvMenu.Items.Add(New ListViewItem(New String() {"  " & n1, "Software Informations", HeaderRow}, 34))
                            End If
                            If n1 = "Program files folder" Then
                                lvMenu.Items.Add(New ListViewItem(New String() {"  " & n1, "Software Informations", HeaderRow}, 37))
                            End If
                            If n1 = "Environment variables" Then
                                lvMenu.Items.Add(New ListViewItem(New String() {"  " & n1, "Software Informations", HeaderRow}, 38))
                            End If
                            If n1 = "User Accounts" Then
                                lvMenu.Items.Add(New ListViewItem(New String() {"  " & n1, "Software Informations", HeaderRow}, 39))
                            End If
                            If n1 = "Processes" Then
                                lvMenu.Items.Add(New ListViewItem(New String() {"  " & n1, "Software Informations", HeaderRow}, 40))
                            End If
                            If n1 = "Security" Then
                                lvMenu.Items.Add(New ListViewItem(New String() {"  " & n1, "Software Informations", HeaderRow}, 41))
                            End If
                        End If

                    End While
                    readFilePrint2.Close()

                    If isRunningXPOrLater Then


                        groupTables2 = New Hashtable(lvMenu.Columns.Count) {}

                        For i As Integer = 0 To lvMenu.Columns.Count - 1

                            groupTables2(i) = CreateGroupsTable2(i)

                        Next

                        ' Groups lvMenu by its second column, the hardware, software or summary
                        ' label set above.
                        SetGroups2(1)

                    End If

                End If

            Catch ex As Exception
                lblInfo.Text = "Error. Please try again"

            End Try

        Else 'end of select host
            ' A group node was selected, so the host header returns to its placeholder and the
            ' section menu is emptied.
            PictureBox1.Image = img16x16.Images(16)
            lblHostname.Text = "Select Host.."
            pbshowArrowright.Visible = False
            lblMain.Text = ""
            lvMenu.Clear()
            lblMain.Text = ""
        End If

    End Sub

    Private Sub lv1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lv1.SelectedIndexChanged


    End Sub

    ''' <summary>
    ''' Cancelling and also restoring NewWidth keeps every column at its current width. This stops
    ''' the zero-width tag columns from being dragged into view.
    ''' </summary>
    Private Sub lvMenu_ColumnWidthChanging(ByVal sender As Object, ByVal e As System.Windows.Forms.ColumnWidthChangingEventArgs) Handles lvMenu.ColumnWidthChanging
        e.Cancel = True
        e.NewWidth = lvMenu.Columns(e.ColumnIndex).Width
    End Sub

    ''' <summary>
    ''' The host comes from lblHostname.Text, set by Tv1_AfterSelect_1, so the entry is always read
    ''' from the last selected host's file. If no item is focused, the access throws and the empty
    ''' Catch leaves lv2 cleared.
    ''' </summary>
    Private Sub lvMenu_SelectedIndexChanged_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lvMenu.SelectedIndexChanged
        Dim selectedhost As String
        Dim selectedGroup As String
        selectedhost = lblHostname.Text
        TabControl1.SelectedIndex = 1
        Dim dirCollect As String = AppPath & "\collectionDB\"
        lv2.Visible = True

        Try

            lv2.Items.Clear()
            pbshowArrowright.Visible = True
            lblMain.Text = Trim(lvMenu.FocusedItem.Text)


            ' The hidden third column holds the tag built from the heading line, for example
            ' "#3#".
            selectedGroup = lvMenu.FocusedItem.SubItems(2).Text

            Dim strDataFile As String = dirCollect & selectedhost & ".txt"

            If File.Exists(AppPath & "\collectionDB\" & selectedhost & ".txt") Then
                'display accordingly
                Dim readFilePrint As New StreamReader(strDataFile)
                While readFilePrint.Peek <> -1
                    Dim strDataSplit() As String = readFilePrint.ReadLine.Trim.Split(","c)
                    ' A line with fewer than four fields is padded with empty ones.
                    If strDataSplit.Length < 4 Then ReDim Preserve strDataSplit(3)

                    ' The comparison is exact, so the "#3#HEAD#" heading line itself does not
                    ' match "#3#" and is not listed. Rows use the same column order as the summary
                    ' view.
                    If String.Compare(strDataSplit(0), selectedGroup) = 0 Then
                        Dim str1 As String = strDataSplit(1)
                        Dim str2 As String = strDataSplit(2)
                        Dim str3 As String = strDataSplit(3)
                        lv2.Items.Add(New ListViewItem(New String() {str2, str3, str1}))

                    End If

                End While
                readFilePrint.Close()

            End If


            ' Regroups lv2 by its third column, as after a host selection.
            If isRunningXPOrLater Then

                groupTables = New Hashtable(lv2.Columns.Count) {}
                For i As Integer = 0 To lv2.Columns.Count - 1
                    groupTables(i) = CreateGroupsTable(i)
                Next

                SetGroups(2)

            End If

        Catch ex As Exception

        End Try

    End Sub
    ''' <summary>
    ''' Saves the selected software's limit as a "name,limit" line in Liclimit.txt. An empty or
    ''' non-numeric limit marks both boxes pink and writes nothing. IsNumeric also accepts values
    ''' such as "2.5".
    ''' </summary>
    Private Sub Button1_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        If String.IsNullOrWhiteSpace(txtSelectedLicLimit.Text) Then
            txtSelectedSoftware.BackColor = Color.LightPink
            txtSelectedLicLimit.BackColor = Color.LightPink
            Exit Sub
        End If

        If IsNumeric(txtSelectedLicLimit.Text) = False Then
            txtSelectedSoftware.BackColor = Color.LightPink
            txtSelectedLicLimit.BackColor = Color.LightPink
            Exit Sub
        End If

        Dim fLiclimit As String = AppPath & "\Liclimit.txt"
        Dim licensestr As String

        ' An existing file is appended to and a missing one is created; both write the same line.
        ' Saving the same name twice adds a second line, and nothing here removes the earlier one.
        If File.Exists(fLiclimit) Then

            Dim w As StreamWriter = New StreamWriter(fLiclimit, True)


            licensestr = txtSelectedSoftware.Text & "," & txtSelectedLicLimit.Text
            w.WriteLine(licensestr)
            w.Close()
            lblInfo.Text = "Saved.."
            msgboxautoclose("Saved", MsgBoxStyle.Information, "License limit", 1)
            ' Green marks the pair as saved until lv4's selection or Button2 resets the colours to
            ' white.
            txtSelectedSoftware.BackColor = Color.LightGreen
            txtSelectedLicLimit.BackColor = Color.LightGreen



        Else
            Dim w As StreamWriter = New StreamWriter(fLiclimit)

            licensestr = txtSelectedSoftware.Text & "," & txtSelectedLicLimit.Text
            w.WriteLine(licensestr)

            w.Close()
            lblInfo.Text = "Saved.."
            msgboxautoclose("Saved", MsgBoxStyle.Information, "License limit", 1)
            txtSelectedSoftware.BackColor = Color.LightGreen
            txtSelectedLicLimit.BackColor = Color.LightGreen

        End If

    End Sub

    ''' <summary>
    ''' Removes every Liclimit.txt line whose first field equals the selected name. With lines
    ''' "Foo,5", "Foo Bar,2" and "Foo,7", removing "Foo" keeps only "Foo Bar,2".
    ''' </summary>
    Private Sub Button2_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        txtSelectedSoftware.BackColor = Color.White
        txtSelectedLicLimit.BackColor = Color.White


        Dim linesToKeep As New List(Of String)
        Dim licDb As String = AppPath & "\Liclimit.txt"
        ' An empty name, or a missing file, ends the method before any file access.
        If String.IsNullOrWhiteSpace(txtSelectedSoftware.Text) Then
            Exit Sub
        End If
        Dim licensestr As String = txtSelectedSoftware.Text

        If Not File.Exists(licDb) Then Exit Sub

        For Each line In File.ReadAllLines(licDb)
            ' The match is on the name field, exactly and case-sensitively, as accounting reads it.
            If line.Split(","c)(0) <> licensestr Then
                linesToKeep.Add(line)
            End If
        Next


        ' The whole file is rewritten with the kept lines. "Removed" is shown even when no line
        ' matched.
        File.WriteAllLines(licDb, linesToKeep)
        lblInfo.Text = "Removed.."
        msgboxautoclose("Removed", MsgBoxStyle.Information, "License limit", 1)
    End Sub

    ''' <summary>
    ''' Fills the edit boxes from the focused lv4 row: its text is the name, sub-item 2 the limit
    ''' and sub-item 4 a space-separated host list. A single space in sub-item 4 means no hosts.
    ''' </summary>
    Private Sub lv4_SelectedIndexChanged_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lv4.SelectedIndexChanged
        txtSelectedSoftware.BackColor = Color.White
        txtSelectedLicLimit.BackColor = Color.White
        txtSelectedSoftware.Text = lv4.FocusedItem.Text
        txtSelectedLicLimit.Text = lv4.FocusedItem.SubItems(2).Text

        lvInstalledIn.Items.Clear()
        If lv4.FocusedItem.SubItems(4).Text <> " " Then

            ' Splitting on single spaces yields empty entries for doubled or trailing spaces, and
            ' those are skipped. "PC1  PC2 " lists PC1 and PC2.
            Dim strSplit As String() = lv4.FocusedItem.SubItems(4).Text.Split(New Char() {" "c})
            For Each itemz As String In strSplit
                If String.IsNullOrWhiteSpace(itemz) Then

                Else
                    lvInstalledIn.Items.Add(itemz)

                End If

            Next

        End If


    End Sub

    Private Sub txtSelectedLicLimit_KeyPress1(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtSelectedLicLimit.KeyPress
        ' Enter (13), Backspace (8) and digits pass. Any other key clears the whole box and is
        ' swallowed, so typing "5" then "a" leaves the box empty.
        If Asc(e.KeyChar) <> 13 AndAlso Asc(e.KeyChar) <> 8 AndAlso Not IsNumeric(e.KeyChar) Then
            txtSelectedLicLimit.Text = ""
            e.Handled = True
        End If
    End Sub


    Private Sub txtSelectedLicLimit_TextChanged_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtSelectedLicLimit.TextChanged

    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub


    ''' <summary>
    ''' Tab 4 is shown at once. If BgHardwareReport is still busy, RunWorkerAsync throws, and the
    ''' empty Catch makes a repeated click only switch tabs.
    ''' </summary>
    Private Sub ReportOfAllHostsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ReportOfAllHostsToolStripMenuItem.Click

        TabControl1.SelectedIndex = 4
        Try
            BgHardwareReport.RunWorkerAsync()
        Catch ex As Exception

        End Try

        ToolStrip2.Visible = True

    End Sub
    ''' <summary>
    ''' Builds one HTML string from every .txt file in collectionDB. Each host gets its own block
    ''' ending in a page-break paragraph, so the print preview puts each host on a separate page. A
    ''' missing folder is created and the method returns, leaving WbReport1 unchanged.
    ''' </summary>
    Sub GenPrintReportAllHosts()
        Dim folderCollection As String = AppPath & "\collectionDB"

        If Not Directory.Exists(folderCollection) Then
            Directory.CreateDirectory(folderCollection)
            Exit Sub
        End If
        Dim di As New IO.DirectoryInfo(AppPath & "\collectionDB")
        Dim aryFi As IO.FileInfo() = di.GetFiles("*.txt")

        Dim fi As IO.FileInfo

        Dim strDataFile As String
        Dim hostname As String



        Dim html As New StringBuilder


        For Each fi In aryFi
            strDataFile = AppPath & "\collectionDB\" & fi.Name

            If File.Exists(strDataFile) Then

                ' The heading uses the upper-cased file name, so "pc01.txt" is titled "PC01".
                hostname = UCase(System.IO.Path.GetFileNameWithoutExtension(fi.ToString))
                html.Append("<html>")
                html.AppendLine()
                html.Append("<head>")
                html.AppendLine()


                html.AppendLine()
                html.Append("<center><h2>Summary Information: " & System.Net.WebUtility.HtmlEncode(hostname) & "</h2><br></center>")
                html.Append("<table width=100% border=1 cellpadding=""0"" cellspacing=""0"" width=""200px"" style=""border-collapse:collapse;"">")
                html.AppendLine()

                Dim readFile As New StreamReader(strDataFile)

                While readFile.Peek <> -1

                    Dim strDataSplit() As String = readFile.ReadLine.Trim.Split(","c)

                    ' A "#1#SUBHEAD#" line adds a blank spacer row, then a grey heading row
                    ' spanning three columns with field 1.
                    If String.Compare(strDataSplit(0), "#1#SUBHEAD#") = 0 Then


                        html.Append("<tr><td align=center colspan=3 ><bold><font color=white>&nbsp;</font></bold></td></tr>")
                        html.AppendLine()
                        html.Append("<tr bgcolor=#CFCFCF><td align=center colspan=3 bgcolor=#CFCFCF><bold><font color=white>" & System.Net.WebUtility.HtmlEncode(strDataSplit(1)) & "</font></bold></td></tr>")
                        html.AppendLine()

                    End If

                    ' "#1#" and "#7#" lines become label/value rows from fields 2 and 3. All data
                    ' is HTML-encoded, so a "<" in collected text shows as text.
                    If (String.Compare(strDataSplit(0), "#1#") = 0) Or (String.Compare(strDataSplit(0), "#7#") = 0) Then
                        html.Append("<tr><td align=left ><bold>" & System.Net.WebUtility.HtmlEncode(strDataSplit(2)) & "</bold></td><td>" & System.Net.WebUtility.HtmlEncode(strDataSplit(3)) & "</td></tr>")
                        html.AppendLine()
                    End If

                End While
                readFile.Close()
                html.Append("</table>")
                html.AppendLine()
                html.Append("<p style=""page-break-after:always;""></p></html> ")

            End If

        Next


        ' Assigning DocumentText replaces the whole page, so each run shows only the hosts found
        ' this time.
        WbReport1.DocumentText = html.ToString


    End Sub
    ''' <summary>
    ''' Writes a header row of column texts, then one row per item with all of its sub-items. The
    ''' trailing comma of each row is cut off with Substring. Header texts are written without
    ''' quoting.
    ''' </summary>
    Sub ExportListview2Excel(ByVal lstview As ListView, ByVal FileName As String)
        Dim sb As StringBuilder = New StringBuilder
        Dim str As String = String.Empty
        Dim itm As ListViewItem
        Dim lvsi As ListViewItem.ListViewSubItem
        Dim iA As Integer
        For iA = 0 To lstview.Columns.Count - 1
            str += String.Format("{0},", lstview.Columns(iA).Text)
        Next

        sb.AppendLine(str.Substring(0, str.Length - 1))
        str = String.Empty
        For Each itm In lstview.Items
            For Each lvsi In itm.SubItems
                ' Cell text that holds a comma or a quote is quoted, with its quotes doubled.
                str += String.Format("{0},", If(lvsi.Text.Contains(",") Or lvsi.Text.Contains(""""), """" & lvsi.Text.Replace("""", """""") & """", lvsi.Text))
            Next
            sb.AppendLine(str.Substring(0, str.Length - 1))
            str = String.Empty
        Next

        Dim writer As StreamWriter = New StreamWriter(FileName)
        ' The builder already ends each row with a line break, so WriteLine leaves one empty line
        ' at the end of the file.
        writer.WriteLine(sb.ToString)

        writer.Flush()
        writer.Dispose()
    End Sub

    ''' <summary>
    ''' Nothing happens for an empty report list. A cancelled dialog leaves FileName empty, which
    ''' also ends the method.
    ''' </summary>
    Private Sub ExporttoCsv_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExporttoCsv.Click
        If lvReport.Items.Count = 0 Then Exit Sub
        Dim SFD As New SaveFileDialog()


        SFD.Filter = "Comma separated view (*.csv)|*.csv"
        SFD.InitialDirectory = GetFolderPath(SpecialFolder.Desktop)
        SFD.Title = "Export to CSV file"
        SFD.ShowDialog()
        Dim FileName As String = SFD.FileName
        If FileName = "" Then Exit Sub

        ExportListview2Excel(lvReport, FileName)


    End Sub

    ''' <summary>
    ''' Temporarily writes the Internet Explorer page-setup values that the browser control's
    ''' printing reads: duplex, orientation and empty header and footer. It shows the preview, then
    ''' writes back the saved duplex, orientation, header and footer. A value missing from the key
    ''' reads as "no value", and that string is what gets written back.
    ''' </summary>
    Private Sub PrintableReportToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PrintableReportToolStripMenuItem.Click
        Dim KeyName As String = _
        "HKEY_CURRENT_USER\Software\Microsoft\" & _
        "Internet Explorer\PageSetup"
        'save the current settings
        Dim OldDuplex As String = _
        CStr(My.Computer.Registry.GetValue _
        (KeyName, "duplex", "no value"))
        Dim OldOrientation As String = _
        CStr(My.Computer.Registry.GetValue _
        (KeyName, "orientation", "no value"))
        Dim OldHeader As String = _
        CStr(My.Computer.Registry.GetValue _
        (KeyName, "header", "no value"))
        Dim OldFooter As String = _
        CStr(My.Computer.Registry.GetValue _
        (KeyName, "footer", "no value"))

        Dim OldMarginBottom As String = _
        CStr(My.Computer.Registry.GetValue _
        (KeyName, "margin_bottom", "no value"))
        Dim OldMarginLeft As String = _
        CStr(My.Computer.Registry.GetValue _
        (KeyName, "margin_left", "no value"))
        Dim OldMarginRight As String = _
        CStr(My.Computer.Registry.GetValue _
        (KeyName, "margin_right", "no value"))
        Dim OldMarginTop As String = _
        CStr(My.Computer.Registry.GetValue _
        (KeyName, "margin_top", "no value"))
        'change settings
        My.Computer.Registry.SetValue _
        (KeyName, "duplex", "1")
        My.Computer.Registry.SetValue _
        (KeyName, "orientation", "1")
        My.Computer.Registry.SetValue _
        (KeyName, "header", "")
        My.Computer.Registry.SetValue _
        (KeyName, "footer", "")

        WbReport1.ShowPrintPreviewDialog()
        'restore previous settings
        My.Computer.Registry.SetValue _
        (KeyName, "duplex", OldDuplex)
        My.Computer.Registry.SetValue _
        (KeyName, "orientation", OldOrientation)
        My.Computer.Registry.SetValue _
        (KeyName, "header", OldHeader)
        My.Computer.Registry.SetValue _
        (KeyName, "footer", OldFooter)

    End Sub

    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    ''' <summary>
    ''' Puts the browser in front of lvReport on tab 4, then builds the report directly on the UI
    ''' thread rather than through a background worker.
    ''' </summary>
    Private Sub GeneratePrintableReportToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GeneratePrintableReportToolStripMenuItem.Click

        WbReport1.Dock = DockStyle.Fill
        WbReport1.Visible = True
        WbReport1.BringToFront()
        lvReport.Dock = DockStyle.None
        lvReport.Visible = False
        lvReport.SendToBack()
        TabControl1.SelectedIndex = 4
        GenPrintReportAllHosts()
        ToolStrip2.Visible = True

    End Sub

    ''' <summary>
    ''' The same export as the CSV menu item below: it needs enumerated rows in lv4 and writes them
    ''' through ExportListview2Excel.
    ''' </summary>
    Private Sub ExportSoftwareListToExcelToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExportSoftwareListToExcelToolStripMenuItem.Click
        If lv4.Items.Count = 0 Then
            MessageBox.Show("Please enumerate software list", "", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Exit Sub
        End If

        Dim SFD As New SaveFileDialog()


        SFD.Filter = "Comma separated view (*.csv)|*.csv"
        SFD.InitialDirectory = GetFolderPath(SpecialFolder.Desktop)
        SFD.Title = "Export to CSV file"
        SFD.ShowDialog()
        Dim FileName As String = SFD.FileName
        If FileName = "" Then Exit Sub

        ExportListview2Excel(lv4, FileName)


    End Sub

    ''' <summary>
    ''' In add mode, Enter adds the upper-cased text under the first top-level node, Tv1.Nodes(0),
    ''' with image index 4. Existing names are not checked, so one host can be listed twice. Index 4
    ''' sends such hosts to the detail tab when selected.
    ''' </summary>
    Private Sub txtHostnameInput_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtHostnameInput.KeyPress


        If chkAddhost.Checked Then
            If e.KeyChar = Chr(13) Then
                If String.IsNullOrEmpty(txtHostnameInput.Text) Or String.IsNullOrWhiteSpace(txtHostnameInput.Text) Then
                    Exit Sub
                Else

                    Dim str As String = UCase(txtHostnameInput.Text)
                    Dim ng As TreeNode


                    ng = Tv1.Nodes(0)

                    Dim newN As New TreeNode(str)
                    newN.ImageIndex = 4
                    newN.SelectedImageIndex = 4
                    newN.StateImageIndex = 4
                    ng.Nodes.Add(newN)
                    txtHostnameInput.Text = ""

                End If

            End If
        End If

        ' In filter mode, Backspace clears the highlights before TextChanged reapplies the filter.
        ' This is what clears them once the text becomes empty, because TextChanged skips blank
        ' text.
        If chkFilter.Checked Then
            If e.KeyChar = Chr(8) Then
                ClearBackColor()
            End If
        End If



    End Sub

    ''' <summary>
    ''' Filters only when add mode is off and filter mode is on. Old highlights are cleared, then
    ''' RecurseNodesFilter runs from every top-level node.
    ''' </summary>
    Private Sub txtHostnameInput_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtHostnameInput.TextChanged
        If chkAddhost.Checked = False And chkFilter.Checked Then
            lblInfo.Text = txtHostnameInput.Text
            If String.IsNullOrWhiteSpace(txtHostnameInput.Text) Then
                'nothing

            Else
                ClearBackColor()
                Dim nNodes As TreeNodeCollection = Tv1.Nodes
                For Each n As TreeNode In nNodes
                    RecurseNodesFilter(n)
                Next


            End If

        End If

    End Sub

    ''' <summary>
    ''' Checking one mode unchecks the other and runs its handler first. So after checking
    ''' chkAddhost the label briefly reads "Quick search", then ends as "Quick add host". The label
    ''' is set on every change, checked or unchecked.
    ''' </summary>
    Private Sub chkAddhost_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkAddhost.CheckedChanged

        If chkAddhost.Checked = True Then
            chkFilter.Checked = False

        End If
        lblquickinfo.Text = "Quick add host"
        ClearBackColor()
        txtHostnameInput.Focus()

    End Sub

    Private Sub chkFilter_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkFilter.CheckedChanged
        If chkFilter.Checked = True Then
            chkAddhost.Checked = False
        End If
        lblquickinfo.Text = "Quick search"
        ClearBackColor()
        txtHostnameInput.Focus()
    End Sub

    Private Sub ExportSoftwareListToCsvToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExportSoftwareListToCsvToolStripMenuItem.Click
        If lv4.Items.Count = 0 Then
            MessageBox.Show("Please enumerate software list", "", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Exit Sub
        End If

        Dim SFD As New SaveFileDialog()

        SFD.Filter = "Comma separated view (*.csv)|*.csv"
        SFD.InitialDirectory = GetFolderPath(SpecialFolder.Desktop)
        SFD.Title = "Export to CSV file"
        SFD.ShowDialog()
        Dim FileName As String = SFD.FileName
        If FileName = "" Then Exit Sub

        ExportListview2Excel(lv4, FileName)

    End Sub

    ''' <summary>
    ''' A cancelled dialog leaves FileName empty and nothing is written.
    ''' </summary>
    Private Sub ExportListedToHostsFileToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExportListedToHostsFileToolStripMenuItem.Click
        Dim SFD As New SaveFileDialog()

        SFD.Filter = "Text file (*.txt)|*.txt"
        SFD.InitialDirectory = GetFolderPath(SpecialFolder.Desktop)
        SFD.Title = "Export listed hosts to file"
        SFD.ShowDialog()
        Dim FileName As String = SFD.FileName
        If FileName = "" Then Exit Sub

        ' One host a line, the format Load from Hosts File reads; group nodes are left out.
        Using writer As New StreamWriter(FileName)
            ' Tv1 has two levels here: top-level group nodes and host nodes below them. Only the
            ' host texts are written.
            For Each group As TreeNode In Tv1.Nodes
                For Each node As TreeNode In group.Nodes
                    writer.WriteLine(node.Text)
                Next
            Next
        End Using

    End Sub

    Private Sub AboutToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AboutToolStripMenuItem.Click
        My.Forms.About.ShowDialog()
    End Sub

    Private Sub LicensingToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LicensingToolStripMenuItem.Click
        My.Forms.frmApplyLicense.ShowDialog()
    End Sub

End Class
