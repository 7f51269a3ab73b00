Imports System.ComponentModel
Imports System.Threading

''' <summary>
''' Runs test steps on one Windows Forms thread with its own message loop, as the program does,
''' and answers the modal dialogs that a step opens.
''' </summary>
Friend Module Ui
    Private ReadOnly Invoker As Control = StartLoop()

    Private Function StartLoop() As Control
        Dim ready As New ManualResetEvent(False)
        Dim created As Control = Nothing
        Dim t As New Thread(Sub()
                                created = New Control()
                                created.CreateControl()
                                ready.Set()
                                Application.Run()
                            End Sub)
        t.IsBackground = True
        t.SetApartmentState(ApartmentState.STA)
        t.Start()
        ready.WaitOne()
        Return created
    End Function

    ''' <summary>
    ''' Runs the step on the forms thread. The topmost modal dialog it opens is handed to answer
    ''' (or closed with OK) until the step ends, and the dialogs' texts come back in order.
    ''' </summary>
    Public Function Run(ByVal stepAction As Action, Optional ByVal answer As Func(Of Form, DialogResult) = Nothing) As List(Of String)
        Dim done As New ManualResetEvent(False)
        Dim failure As Exception = Nothing
        Dim seen As New List(Of String)
        Invoker.BeginInvoke(New MethodInvoker(Sub()
                                                  Try
                                                      stepAction()
                                                  Catch ex As Exception
                                                      failure = ex
                                                  Finally
                                                      done.Set()
                                                  End Try
                                              End Sub))
        Dim deadline As Date = Date.Now.AddSeconds(60)
        While Not done.WaitOne(200)
            If Date.Now > deadline Then Throw New TimeoutException("The step did not finish")
            Invoker.Invoke(New MethodInvoker(Sub()
                                                 For Each f As Form In Application.OpenForms.Cast(Of Form).Reverse().ToList()
                                                     If f.Modal AndAlso f.Visible Then
                                                         seen.Add(DialogText(f))
                                                         Dim result As DialogResult = If(answer Is Nothing, DialogResult.OK, answer(f))
                                                         If result <> DialogResult.None Then f.DialogResult = result
                                                         Exit For
                                                     End If
                                                 Next
                                             End Sub))
        End While
        If failure IsNot Nothing Then Runtime.ExceptionServices.ExceptionDispatchInfo.Capture(failure).Throw()
        Return seen
    End Function

    ''' <summary>
    ''' Runs the step, keeps the forms thread waiting while the worker it starts is in DoWork, then
    ''' waits for the worker to end. The program's workers change controls from their own thread,
    ''' and Mono's drawing does not always survive the forms thread painting them meanwhile.
    ''' </summary>
    Public Function RunWorker(ByVal worker As BackgroundWorker, ByVal stepAction As Action, Optional ByVal answer As Func(Of Form, DialogResult) = Nothing) As List(Of String)
        Dim worked As New ManualResetEvent(False)
        Dim signal As DoWorkEventHandler = Sub() worked.Set()
        AddHandler worker.DoWork, signal
        Try
            Return Run(Sub()
                           stepAction()
                           If worker.IsBusy Then worked.WaitOne(60000)
                       End Sub, answer)
        Finally
            RemoveHandler worker.DoWork, signal
            WaitFor(Function() Not worker.IsBusy)
        End Try
    End Function

    ''' <summary>
    ''' Waits, with the message loop running, until the condition holds on the forms thread.
    ''' </summary>
    Public Sub WaitFor(ByVal condition As Func(Of Boolean), Optional ByVal seconds As Integer = 60)
        Dim deadline As Date = Date.Now.AddSeconds(seconds)
        Do
            Dim met As Boolean = False
            Run(Sub() met = condition())
            If met Then Return
            If Date.Now > deadline Then Throw New TimeoutException("Condition not met in time")
            Thread.Sleep(200)
        Loop
    End Sub

    ''' <summary>
    ''' A message box's text, or a form's caption.
    ''' </summary>
    Private Function DialogText(ByVal f As Form) As String
        Dim field = f.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
        If field IsNot Nothing Then Return CStr(field.GetValue(f))
        Return f.Text
    End Function

    ''' <summary>
    ''' The main window, created and loaded once as the program starts it, with two audit files
    ''' in collectionDB. What it showed then is kept in StartState.
    ''' </summary>
    Public Function MainForm() As SyriLio.Form1
        Dim f As SyriLio.Form1 = Nothing
        Run(Sub()
                f = SyriLio.My.MyProject.Forms.Form1
                If StartState Is Nothing Then
                    AppFiles.Reset()
                    AppFiles.WriteAudit("alpha")
                    AppFiles.WriteAudit("beta")
                    f.Show()
                    StartState = New List(Of String) From {f.Text, CStr(f.llabel_purchase.Visible), f.lblInfo.Text,
                        SyriLio.My.MyProject.Forms.About.lbllicenseStatus.Text, SyriLio.My.MyProject.Forms.About.lblReglevel.Text}
                    StartState.AddRange(f.Tv1.Nodes.Cast(Of TreeNode).SelectMany(Function(g) {g.Text}.Concat(g.Nodes.Cast(Of TreeNode).Select(Function(n) n.Text))))
                End If
                If Not f.Visible Then f.Show()
            End Sub)
        Return f
    End Function

    ''' <summary>
    ''' Title, purchase link shown, status bar, About's status and level, then the tree.
    ''' </summary>
    Public StartState As List(Of String)
End Module

''' <summary>
''' The files the program keeps beside its exe, written and read by the tests.
''' </summary>
Friend Module AppFiles
    Public ReadOnly Folder As String = AppDomain.CurrentDomain.BaseDirectory

    Public Function InFolder(ByVal name As String) As String
        Return IO.Path.Combine(Folder, name)
    End Function

    ''' <summary>
    ''' Empties collectionDB and SnapshotDB and removes the licence limits.
    ''' </summary>
    Public Sub Reset()
        For Each dir As String In {"collectionDB", "SnapshotDB"}
            IO.Directory.CreateDirectory(InFolder(dir))
            For Each f As String In IO.Directory.GetFiles(InFolder(dir)) : IO.File.Delete(f) : Next
        Next
        IO.File.Delete(InFolder("Liclimit.txt"))
    End Sub

    ''' <summary>
    ''' An audit file as PerformAudit writes it, with a summary, a hardware section and the
    ''' given programs as "name,version".
    ''' </summary>
    Public Sub WriteAudit(ByVal host As String, ParamArray programs() As String)
        Dim lines As New List(Of String) From {
            "", "#1#HEAD#,Summary Information", "#1#SUBHEAD#,Audit Information",
            "#1#,Audit Information,Audit date,01/02/2026 10:00:00",
            "#1#,Audit Information,Host name," & host,
            "#1#SUBHEAD#,Hardware Summary",
            "#1#,Hardware Summary,CPU,1x Test CPU " & host,
            "#2#HEAD#,System Hardware", "#2#SUBHEAD#,Computer Detail",
            "#2#,Computer Detail,Model,Model " & host,
            "#7#,Network Information,MAC Address,00:11:22:33:44:55",
            "#9#HEAD#,Softwares"}
        For Each p As String In programs
            lines.Add("#9#,Installed Softwares (32bit)," & p)
        Next
        IO.File.WriteAllText(IO.Path.Combine(Folder, "collectionDB", host & ".txt"), String.Join(vbCrLf, lines))
    End Sub

    ''' <summary>
    ''' Types a file name into an open or save dialog and presses its Open or Save button.
    ''' </summary>
    Public Function ChooseFile(ByVal dialog As Form, ByVal fileName As String) As DialogResult
        Dim flags = Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance
        Dim owner As Object = dialog.GetType().GetField("owner", flags).GetValue(dialog)
        DirectCast(GetType(FileDialog).GetField("fileNameComboBox", flags).GetValue(owner), ComboBox).Text = fileName
        DirectCast(GetType(FileDialog).GetField("openSaveButton", flags).GetValue(owner), Button).PerformClick()
        Return DialogResult.None
    End Function

    ''' <summary>
    ''' Raises a protected event method of a control, as a key press or a click would.
    ''' </summary>
    Public Sub Raise(ByVal target As Object, ByVal method As String, ByVal args As EventArgs)
        target.GetType().GetMethod(method, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, {args.GetType()}, Nothing).Invoke(target, {args})
    End Sub
End Module
