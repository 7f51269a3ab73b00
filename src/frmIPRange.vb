Imports System.IO
Imports System.Net


Public Class frmIPRange
    ''' <summary>
    ''' Applocation is the full path of the running assembly, and AppPath is its folder, where
    ''' frmIPRange_Load looks for IpRanges.txt.
    ''' </summary>
    Dim Applocation = System.Reflection.Assembly.GetExecutingAssembly.Location
    Public AppPath = Path.GetDirectoryName(Applocation)
    
    Private Function IPtoLong(ByVal IP As String) As Long
        Dim name() As String = Split(IP, ".")
        Dim x As Long

        For i = 0 To 3
            x += CLng(name(i)) * CInt(256 ^ (3 - i))
        Next

        Return x
    End Function

    Private Function LongtoIP(ByVal Value As Long) As String
        Dim newip() As String
        Dim IP As New IPAddress(Value)
        newip = Split(IP.ToString, ".")
        Array.Reverse(newip)
        Return Join(newip, ".")
    End Function

    Private Sub cmdAdd_Click(sender As Object, e As EventArgs) Handles cmdAdd.Click
        Dim theaddress As String()
        Dim thecount As Integer

        Dim startIPaddress As IPAddress = Nothing
        Dim endIPaddress As IPAddress = Nothing
        ' A range needs two valid addresses; otherwise nothing is added.
        If Not IPAddress.TryParse(Me.txtStartIP.Text, startIPaddress) OrElse Not IPAddress.TryParse(Me.txtEndIP.Text, endIPaddress) Then
            MessageBox.Show("Invalid IP address.")
            Exit Sub
        End If

        ' GetAddressBytes gives the first octet first; reversing it lets BitConverter on a
        ' little-endian machine read the first octet as the high byte, so addresses compare in
        ' numeric order.
        Dim startIPaddress_value As Byte() = startIPaddress.GetAddressBytes()
        Array.Reverse(startIPaddress_value)

        Dim endIPaddress_value As Byte() = endIPaddress.GetAddressBytes()
        Array.Reverse(endIPaddress_value)


        Dim startIP As UInt32 = BitConverter.ToUInt32(startIPaddress_value, 0)
        Dim endIP As UInt32 = BitConverter.ToUInt32(endIPaddress_value, 0)


        ' The range includes both ends. If the start is above the end, the loop never runs and the
        ' count stays 0.
        ' A Long counter, so a range ending at 255.255.255.255 does not overflow it.
        For currentIP As Long = startIP To endIP

            ' Turns the number back into network-order bytes, the reverse of the steps above.
            Dim currentIPaddress_value As Byte() = BitConverter.GetBytes(CUInt(currentIP))
            Array.Reverse(currentIPaddress_value)
            Dim currentIPaddress As New IPAddress(currentIPaddress_value)

            theaddress = currentIPaddress.ToString.Split(".")

            If theaddress(3) <> "0" And theaddress(3) <> "255" Then thecount += 1
        Next

        ' The row keeps the text as typed, and the count goes in the third column that cmdSave
        ' writes out.
        Me.LvIpList.Items.Add(New ListViewItem({Me.txtStartIP.Text, Me.txtEndIP.Text, thecount}))
    End Sub

    Private Sub frmIPRange_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim filename As String
        filename = AppPath & "\IpRanges.txt"

        If File.Exists(filename) Then
            ' The file's rows replace whatever the list held.
            Me.LvIpList.Items.Clear()

            Dim oRead As IO.StreamReader
            Dim colData() As String
            oRead = New IO.StreamReader(filename)

            ' Peek returns -1 once the reader is at the end of the file.
            Do While oRead.Peek <> -1
                ' Each line is flag,start,end,count, as cmdSave writes it. Only the flag "1" makes
                ' a row checked.
                colData = oRead.ReadLine.Split(",")
                If colData(0) = "1" Then
                    Me.LvIpList.Items.Add(New ListViewItem({colData(1), colData(2), colData(3)}))
                    Me.LvIpList.Items(Me.LvIpList.Items.Count - 1).Checked = True
                Else
                    Me.LvIpList.Items.Add(New ListViewItem({colData(1), colData(2), colData(3)}))
                    Me.LvIpList.Items(Me.LvIpList.Items.Count - 1).Checked = False
                End If
            Loop
            oRead.Close()
        End If
        ' The input boxes start empty each time the form loads.
        Me.txtEndIP.Text = ""
        Me.txtStartIP.Text = ""
    End Sub

    Private Sub cmdSave_Click(sender As Object, e As EventArgs) Handles cmdSave.Click
        Try
            ' The file goes under Form1.AppPath. StreamWriter replaces any file already there, so
            ' rows removed from the list are gone from the file too.
            Dim FileDirectory As String = Form1.AppPath & "\IpRanges.txt"
            Dim Stream As StreamWriter = New StreamWriter(FileDirectory)
            Dim i As Integer
            Dim textBuild As String
            ' Each row becomes one line, in list order, in the format frmIPRange_Load reads back.
            For i = 0 To Me.LvIpList.Items.Count - 1
                If Me.LvIpList.Items(i).Checked Then
                    textBuild = "1" & "," & Me.LvIpList.Items(i).Text & "," & Me.LvIpList.Items(i).SubItems(1).Text & "," & Me.LvIpList.Items(i).SubItems(2).Text
                Else
                    textBuild = "0" & "," & Me.LvIpList.Items(i).Text & "," & Me.LvIpList.Items(i).SubItems(1).Text & "," & Me.LvIpList.Items(i).SubItems(2).Text
                End If

                Stream.WriteLine(textBuild)
            Next

            Stream.Close()
            ' If an exception occurs, the dialog stays open and the error is shown.
            Me.Close()

        Catch ex As Exception
            MessageBox.Show("Error saving IP ranges. " & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Closes the form without writing, so changes made since the last save are not kept.
    ''' </summary>
    Private Sub cmdCancel_Click(sender As Object, e As EventArgs) Handles cmdCancel.Click
        Me.Close()
    End Sub

    Private Sub cmdDel_Click(sender As Object, e As EventArgs) Handles cmdDel.Click
        Dim link As ListViewItem
        ' Removes the selected rows from the list only; the file changes when cmdSave runs.
        For Each link In Me.LvIpList.SelectedItems
            Me.LvIpList.Items.Remove(link)

        Next
    End Sub

End Class
