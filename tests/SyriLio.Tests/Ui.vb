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
                                                         f.DialogResult = If(answer Is Nothing, DialogResult.OK, answer(f))
                                                         Exit For
                                                     End If
                                                 Next
                                             End Sub))
        End While
        If failure IsNot Nothing Then Runtime.ExceptionServices.ExceptionDispatchInfo.Capture(failure).Throw()
        Return seen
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
    ''' The main window, created and loaded once, as the program starts it.
    ''' </summary>
    Public Function MainForm() As SyriLio.Form1
        Dim f As SyriLio.Form1 = Nothing
        Run(Sub()
                f = SyriLio.My.MyProject.Forms.Form1
                If Not f.Visible Then f.Show()
            End Sub)
        Return f
    End Function
End Module
