Imports System.Reflection
Imports System.Runtime.ExceptionServices
Imports System.Threading

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Runs each test on one UI thread, where the program's default form instances live, and answers
''' the modal boxes and dialogs that the program opens.
''' </summary>
Friend Module Harness
    Private uiControl As Control
    Private WithEvents dialogTimer As System.Windows.Forms.Timer
    Private ReadOnly handled As New HashSet(Of Form)
    Private ReadOnly boxAnswers As New Queue(Of DialogResult)
    Private ReadOnly dialogHandlers As New Queue(Of Action(Of Form))
    Private failure As Exception
    Private running As MKVInfo
    Private everyTick As Action
    Private ReadOnly filesFolder As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "files")

    ''' <summary>
    ''' The text of every message box shown since the test started.
    ''' </summary>
    Friend ReadOnly Messages As New List(Of String)

    Friend Sub RunOnUi(ByVal test As Action)
        If uiControl Is Nothing Then StartUiThread()
        uiControl.Invoke(Sub()
                             Messages.Clear()
                             boxAnswers.Clear()
                             dialogHandlers.Clear()
                             everyTick = Nothing
                             failure = Nothing
                             Try
                                 test()
                             Catch ex As Exception
                                 failure = If(failure, ex)
                             End Try
                             ' Forms left to the finalizer fail in Mono at exit, so all are disposed here.
                             If running IsNot Nothing AndAlso Not running.IsDisposed Then running.Close()
                             For Each f As Form In handled
                                 f.Dispose()
                             Next
                             handled.Clear()
                         End Sub)
        If failure IsNot Nothing Then ExceptionDispatchInfo.Capture(failure).Throw()
    End Sub

    Private Sub StartUiThread()
        Dim ready As New ManualResetEvent(False)
        If Directory.Exists(filesFolder) Then Directory.Delete(filesFolder, True)
        Dim t As New Thread(Sub()
                                uiControl = New Control()
                                uiControl.CreateControl()
                                dialogTimer = New System.Windows.Forms.Timer With {.Interval = 50}
                                dialogTimer.Start()
                                ready.Set()
                                Application.Run()
                            End Sub)
        t.SetApartmentState(ApartmentState.STA)
        t.IsBackground = True
        t.Start()
        ready.WaitOne()
    End Sub

    ''' <summary>
    ''' The next message box is closed with this answer; one with no answer queued gets OK.
    ''' </summary>
    Friend Sub AnswerBox(ByVal answer As DialogResult)
        boxAnswers.Enqueue(answer)
    End Sub

    ''' <summary>
    ''' The next dialog that is not a message box is handed to handler, which must close it.
    ''' </summary>
    Friend Sub AnswerDialog(Of T As Form)(ByVal handler As Action(Of T))
        dialogHandlers.Enqueue(Sub(f) handler(DirectCast(f, T)))
    End Sub

    ''' <summary>
    ''' Answers the next file dialog with path, as a user types it and clicks Open or Save.
    ''' </summary>
    Friend Sub AnswerFileDialog(ByVal path As String)
        AnswerDialog(Of Form)(Sub(f)
                                  ' Mono's dialog lists the folder on a thread of its own, which fails
                                  ' if the dialog is gone before it ends.
                                  Dim listed As Date = Date.Now.AddMilliseconds(300)
                                  Do While Date.Now < listed
                                      Application.DoEvents()
                                      Thread.Sleep(10)
                                  Loop
                                  Dim name As ComboBox = Descendants(f).OfType(Of ComboBox)().First(Function(c) c.DropDownStyle = ComboBoxStyle.DropDown)
                                  name.Text = path
                                  CType(f.AcceptButton, Button).PerformClick()
                              End Sub)
    End Sub

    Private Function Descendants(ByVal c As Control) As IEnumerable(Of Control)
        Return c.Controls.Cast(Of Control)().SelectMany(Function(child) {child}.Concat(Descendants(child)))
    End Function

    ''' <summary>
    ''' Leaves the dialogs answered so far to the program alone, as a real run does.
    ''' </summary>
    Friend Sub ReleaseDialogs()
        handled.Clear()
    End Sub

    ''' <summary>
    ''' Runs action at every tick of the dialog timer, such as while the program is busy.
    ''' </summary>
    Friend Sub OnEveryTick(ByVal action As Action)
        everyTick = action
    End Sub

    Private Sub dialogTimer_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles dialogTimer.Tick
        If everyTick IsNot Nothing Then everyTick()
        For Each f As Form In Application.OpenForms.Cast(Of Form)().ToList()
            If Not f.Modal OrElse Not f.Visible OrElse Not handled.Add(f) Then Continue For
            Try
                Dim text As FieldInfo = f.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
                If text IsNot Nothing Then
                    Messages.Add(CStr(text.GetValue(f)))
                    f.DialogResult = If(boxAnswers.Count > 0, boxAnswers.Dequeue(), DialogResult.OK)
                ElseIf dialogHandlers.Count > 0 Then
                    ' Run after this tick, so that boxes the handler opens are answered too.
                    Dim handler As Action(Of Form) = dialogHandlers.Dequeue()
                    f.BeginInvoke(New Action(Sub()
                                                 Try
                                                     handler(f)
                                                 Catch ex As Exception
                                                     failure = If(failure, ex)
                                                     f.DialogResult = DialogResult.Cancel
                                                 End Try
                                             End Sub))
                Else
                    Throw New InvalidOperationException("No answer for the dialog " & f.Text)
                End If
            Catch ex As Exception
                failure = If(failure, ex)
                f.DialogResult = DialogResult.Cancel
            End Try
        Next
    End Sub

    ''' <summary>
    ''' A new file name in a folder of the tests' own, kept small for the file dialogs.
    ''' </summary>
    Friend Function NewPath(ByVal extension As String) As String
        Directory.CreateDirectory(filesFolder)
        Return Path.Combine(filesFolder, Guid.NewGuid().ToString("N") & extension)
    End Function

    ''' <summary>
    ''' Starts the program's main window anew, as a new run of the program does, and returns it.
    ''' </summary>
    Friend Function StartProgram(Optional ByVal keepSettings As Boolean = False) As MKVInfo
        If running IsNot Nothing AndAlso Not running.IsDisposed Then running.Close()
        Global.MKVDisplay.My.MyProject.Forms.MKVInfo = Nothing
        If Not keepSettings Then Microsoft.Win32.Registry.CurrentUser.DeleteSubKeyTree("Software\Example Vendor", False)
        GenCode.MKVItems.Clear()
        mandatoryItemsHash.Clear()
        NameToID.Clear()
        fileName = Nothing
        cancel = False
        running = Global.MKVDisplay.My.MyProject.Forms.MKVInfo
        running.Show()
        Return running
    End Function

    ''' <summary>
    ''' Runs File > Validate and returns the Validation window's list.
    ''' </summary>
    Friend Function Validate(ByVal main As MKVInfo) As List(Of String)
        Dim list As New List(Of String)
        Dim deadline As Date = Date.Now.AddSeconds(10)
        ' The check runs in the dialog's Load, through DoEvents, so the list is read once it ends
        ' with the count of voids and Start is back.
        AnswerDialog(Of Validation)(Sub(v) OnEveryTick(Sub()
                                                           Dim items As String() = v.lbValidStatus.Items.Cast(Of String)().ToArray()
                                                           Dim done As Boolean = items.Length > 0 AndAlso items.Last().StartsWith("There were ")
                                                           If (done AndAlso v.btnStartValidation.Text = "Start") OrElse Date.Now > deadline Then
                                                               OnEveryTick(Nothing)
                                                               list.AddRange(items)
                                                               v.Close()
                                                           End If
                                                       End Sub))
        main.mnuValidate.PerformClick()
        Return list
    End Function

    ''' <summary>
    ''' File > Open of path in a freshly started program.
    ''' </summary>
    Friend Function OpenInProgram(ByVal path As String, Optional ByVal keepSettings As Boolean = False) As MKVInfo
        Dim main As MKVInfo = StartProgram(keepSettings)
        AnswerFileDialog(path)
        main.mnuFileOpen.PerformClick()
        Return main
    End Function

    ''' <summary>
    ''' Types text into a control, key by key, as a user does.
    ''' </summary>
    Friend Sub TypeKeys(ByVal target As Control, ByVal text As String)
        For Each c As Char In text
            CallPrivate(target, "OnKeyPress", New KeyPressEventArgs(c))
        Next
    End Sub

    ''' <summary>
    ''' Calls a private or protected member, as the control's own events do.
    ''' </summary>
    Friend Function CallPrivate(ByVal target As Object, ByVal name As String, ByVal ParamArray args As Object()) As Object
        Try
            Return target.GetType().GetMethod(name, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(target, args)
        Catch ex As TargetInvocationException
            ExceptionDispatchInfo.Capture(ex.InnerException).Throw()
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' The first node, depth first, whose text starts with start.
    ''' </summary>
    Friend Function FindNode(ByVal nodes As TreeNodeCollection, ByVal start As String) As TreeNode
        For Each tn As TreeNode In nodes
            If tn.Text.StartsWith(start) Then Return tn
            Dim found As TreeNode = FindNode(tn.Nodes, start)
            If found IsNot Nothing Then Return found
        Next
        Return Nothing
    End Function

    ''' <summary>
    ''' Every node's text, one per line, indented by depth.
    ''' </summary>
    Friend Function TreeText(ByVal nodes As TreeNodeCollection, Optional ByVal indent As String = "") As String
        Dim s As New System.Text.StringBuilder
        For Each tn As TreeNode In nodes
            s.AppendLine(indent & tn.Text)
            s.Append(TreeText(tn.Nodes, indent & "  "))
        Next
        Return s.ToString()
    End Function

End Module
