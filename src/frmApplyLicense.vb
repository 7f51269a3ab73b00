''' <summary>
''' Lets the user license the application through the ActiveLock instance held on Form1: loading
''' shows the installation code, which can be copied to the clipboard, and a key typed in is
''' registered, after which Form1's trial caption, flag and purchase link are cleared.
''' </summary>
Public Class frmApplyLicense

    Private Sub frmApplyLicense_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim _ActiveLock As ActiveLock3_6NET._IActiveLock = Form1.MyActiveLock

        Cursor.Current = Cursors.WaitCursor
        Try
            Dim _installCodeGen As String
            ' Any exception while producing the installation code closes the dialog at once, since
            ' there is no request code to show.
            _installCodeGen = _ActiveLock.InstallationCode(Nothing, Nothing)
            txtReqCodeGen.Text = _installCodeGen
            Cursor.Current = Cursors.Default

        Catch ex As Exception
            Close()
        End Try

    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' A failed Register call jumps to the error message and skips every Form1 update below, so
        ' the trial state stays as it was.
        On Error GoTo errHandler

        Dim reg As String
        reg = txtLibKeyIn.Text
        Cursor.Current = Cursors.WaitCursor
        Form1.MyActiveLock.Register(reg, "")

        Dim sLicense As String = Dec("386.457.46D.483.4F1.4FC.4E6.42B.4FC.483.4C5.4BA.160.391.507.441.441.457.4F1.4F1.462.507.4A4.1FA.160.370.4A4.457.42B.4F1.457.160.4E6.457.4F1.4FC.42B.4E6.4FC.160.4D0.4E6.4C5.46D.4E6.42B.4AF.160.4FC.4C5.160.441.4C5.4BA.4FC.483.4BA.507.457")
        MsgBox(sLicense, MsgBoxStyle.Information, "CydaVia 3")
        Form1.MyActiveLock = Nothing

        Form1.Text = Replace(Form1.Text, " (trial)", "")
        Form1.TrialVersion = False
        Form1.llabel_purchase.Visible = False
        Cursor.Current = Cursors.Default
        Me.Close()
        Exit Sub
errHandler:
        MsgBox("Error applying license")
    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        Dim _DataObject As New DataObject()
        ' Puts the generated request code on the clipboard as plain text so it can be pasted
        ' elsewhere.
        _DataObject.SetData(DataFormats.Text, txtReqCodeGen.Text)
        Clipboard.SetDataObject(_DataObject)
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        System.Diagnostics.Process.Start("IEXPLORE.exe", "http://www.soltenia.example/purchase.htm")
    End Sub
End Class
