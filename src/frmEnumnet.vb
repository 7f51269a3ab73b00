''' <summary>
''' Lists WinNT domains and workgroups in a checkable list, then fills Form1's tree view with the
''' computers of each checked entry. Button1 starts GetWorkgroups on a background thread, which
''' sends every control change back through Invoke and afterwards restores the cursor, the button
''' and the status text. Button2 runs GetHosts on the UI thread, so the dialog waits while each
''' checked domain is enumerated; GetHosts clears Form1's tree first and reports the total computer
''' count at the end.
''' </summary>
Public Class frmEnumnet
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' get Domains / Workgroups
        Dim t As New Threading.Thread(AddressOf GetWorkgroups)
        ' A background thread does not keep the process running after the forms close.
        t.IsBackground = True
        t.Start()
    End Sub
    Sub GetWorkgroups()
        ' This runs on its own thread, so the dialog's controls are changed through Invoke.
        Me.Invoke(New MethodInvoker(Sub()
                                        Me.ToolStripStatusLabel1.Text = "Enumerating workgroups/domains.."
                                        Me.Cursor = Cursors.WaitCursor
                                        Me.lv1.Items.Clear()
                                        Me.Button1.Enabled = False
                                    End Sub))
        ' On success this stays empty, so the last Invoke clears the status label; on failure it
        ' holds the exception message.
        Dim status As String = ""
        Try
            Using myDirectory As New DirectoryServices.DirectoryEntry
                myDirectory.Path = "WinNT:"
                For Each myChild As DirectoryServices.DirectoryEntry In myDirectory.Children
                    ' Only children whose schema class is Domain are listed; other children are
                    ' skipped but still disposed.
                    If myChild.SchemaClassName = "Domain" Then
                        Dim name As String = myChild.Name
                        ' Invoke waits for the UI thread, so items are added in enumeration order.
                        Me.Invoke(New MethodInvoker(Sub() Me.lv1.Items.Add(name)))
                    End If
                    ' Always dispose of the DirectoryEntry objects that you created. (Children contains DirectoryEntry objects).
                    myChild.Dispose()
                Next
            End Using
        Catch ex As Exception
            ' A failed enumeration is shown in the status bar, and the button is enabled again.
            status = ex.Message
        End Try
        Me.Invoke(New MethodInvoker(Sub()
                                        Me.ToolStripStatusLabel1.Text = status
                                        Me.Cursor = Cursors.Default
                                        Me.Button1.Enabled = True
                                    End Sub))
    End Sub
    Private Sub frmEnumnet_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.lv1.Items.Clear()
    End Sub
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        ' Populate form1 treeview with hosts based the selected 
        GetHosts()
    End Sub
    Sub GetHosts()
        Me.ToolStripStatusLabel1.Text = "Enumerating Computers.."
        Me.Cursor = Cursors.WaitCursor
        Dim mysellist As ListView.CheckedListViewItemCollection = Me.lv1.CheckedItems
        Dim myItem As New ListViewItem
        Dim mydomain As DirectoryServices.DirectoryEntry
        mydomain = New DirectoryServices.DirectoryEntry
        Dim myComputerCount As Integer = 0
        Form1.Tv1.Nodes.Clear()
        Form1.lblInfo.Text = Nothing
        ' With nothing checked, the tree stays empty and the label reads "Loaded 0 host(s)".
        For Each myItem In mysellist
            mydomain.Path = "WinNT://" & myItem.Text
            Dim domainRoot As New TreeNode(".." & myItem.Text)
            Form1.Tv1.Nodes.Add(domainRoot)
            ' Image index 5 marks domain nodes and index 4 marks computer nodes.
            domainRoot.ImageIndex = 5
            domainRoot.StateImageIndex = 5
            domainRoot.SelectedImageIndex = 5
            For Each myChild As DirectoryServices.DirectoryEntry In mydomain.Children
                If myChild.SchemaClassName = "Computer" Then
                    ' The count runs across all checked domains, not per domain.
                    myComputerCount += 1
                    Dim compname As New TreeNode(myChild.Name)
                    compname.ImageIndex = 4
                    compname.SelectedImageIndex = 4
                    compname.StateImageIndex = 4
                    domainRoot.Nodes.Add(compname)
                    compname.Collapse()
                End If
                myChild.Dispose()
            Next
        Next
        mydomain.Dispose()
        Me.Cursor = Cursors.Default
        Me.ToolStripStatusLabel1.Text = "Done.."
        Form1.lblInfo.Text = "Loaded " & myComputerCount & " host(s)"
    End Sub

End Class
