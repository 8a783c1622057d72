' Runs the program's forms on one thread of their own, as the program's start does (its default
' form instances belong to the thread that made them), and answers the modal forms, message boxes
' and dialogs, that a step opens.
Public Module Ui
    Private ReadOnly work As New System.Collections.Concurrent.BlockingCollection(Of Action)
    Private ReadOnly uiThread As Thread = StartThread()

    ' The program's C:\ files are written in the working folder: each run gets a new one.
    Public ReadOnly Folder As String = MakeFolder()

    Private Function MakeFolder() As String
        Dim path = IO.Path.Combine(IO.Path.GetTempPath(), "seltetra-tests-" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(path)
        Return path
    End Function

    Private Function StartThread() As Thread
        Dim t As New Thread(Sub()
                                For Each step1 In work.GetConsumingEnumerable()
                                    step1()
                                Next
                            End Sub)
        t.IsBackground = True
        t.SetApartmentState(ApartmentState.STA)
        t.Start()
        Return t
    End Function

    ' Runs a step on the forms' thread, in the run's folder, and hands back what it threw.
    Public Sub Run(action As Action)
        Dim failure As Exception = Nothing
        Using done As New ManualResetEventSlim
            work.Add(Sub()
                         Try
                             Environment.CurrentDirectory = Folder
                             action()
                         Catch ex As Exception
                             failure = ex
                         End Try
                         done.Set()
                     End Sub)
            If Not done.Wait(TimeSpan.FromMinutes(3)) Then Throw New TimeoutException("the step did not end")
        End Using
        If failure IsNot Nothing Then Throw New Exception(failure.Message, failure)
    End Sub

    ' Runs a step; each modal form that it opens goes, in turn, to the next answer (a modal form
    ' with no answer left is closed). Returns the texts of the message boxes, and the names of the
    ' other modal forms, in the order they opened. A watcher thread finds the forms and hands each
    ' answer to the forms' thread, whose modal loop runs it.
    Public Function Answer(action As Action, ParamArray answers() As Action(Of Form)) As List(Of String)
        Dim seen As New List(Of String)
        Dim failure As Exception = Nothing
        Dim stopped As Boolean = False
        Dim watcher As New Thread(
            Sub()
                Dim handled As New HashSet(Of Form)
                Do Until stopped
                    Thread.Sleep(50)
                    Dim form As Form
                    Try
                        form = Application.OpenForms.Cast(Of Form)().LastOrDefault(Function(f) f.Modal AndAlso f.Visible AndAlso f.IsHandleCreated AndAlso Not handled.Contains(f))
                    Catch ex As InvalidOperationException
                        Continue Do
                    End Try
                    If form Is Nothing Then Continue Do
                    handled.Add(form)
                    Dim field = form.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
                    SyncLock seen
                        seen.Add(If(field Is Nothing, form.Name, CStr(field.GetValue(form))))
                    End SyncLock
                    Dim index = seen.Count - 1
                    form.BeginInvoke(New Action(
                        Sub()
                            Try
                                If index < answers.Length Then answers(index)(form) Else form.Close()
                            Catch ex As Exception
                                If failure Is Nothing Then failure = ex
                                form.Close()
                            End Try
                        End Sub))
                Loop
            End Sub)
        watcher.IsBackground = True
        watcher.Start()
        Try
            Run(action)
        Finally
            stopped = True
            watcher.Join()
        End Try
        If failure IsNot Nothing Then Throw New Exception(failure.Message, failure)
        Return seen
    End Function

    ' Opens a dialog, runs a step on it and closes it; the further answers go to the modal forms
    ' that the step opens. Returns what was seen.
    Public Function WithDialog(Of T As Form)(open As Action, work As Action(Of T), ParamArray answers() As Action(Of Form)) As List(Of String)
        Return Answer(open, New Action(Of Form)() {Sub(f)
                                                       Try
                                                           work(DirectCast(f, T))
                                                       Finally
                                                           f.Close()
                                                       End Try
                                                   End Sub}.Concat(answers).ToArray())
    End Function

    ' Calls a control's non-public event raiser, as the user's mouse or keys would.
    Public Sub Fire(control As Object, name As String, arg As Object)
        control.GetType().GetMethod(name, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, {arg.GetType()}, Nothing).Invoke(control, {arg})
    End Sub

    ' A click on a grid cell, as the mouse gives it.
    Public Sub ClickCell(grid As DataGridView, column As Integer, row As Integer)
        grid.CurrentCell = grid(column, row)
        Fire(grid, "OnCellClick", New DataGridViewCellEventArgs(column, row))
    End Sub

    ' Answers of a message box.
    Public ReadOnly OK As Action(Of Form) = Sub(f) f.DialogResult = DialogResult.OK
    Public ReadOnly Cancel As Action(Of Form) = Sub(f) f.DialogResult = DialogResult.Cancel

    ' The program's own default instances, as its forms reach each other.
    Friend ReadOnly Property Forms As seltetra.My.MyProject.MyForms
        Get
            Return seltetra.My.MyProject.Forms
        End Get
    End Property
End Module
