Imports System.Collections.Concurrent
Imports System.Reflection
Imports System.Threading

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Drives the program's forms as a person would: each flow runs on a thread of its own (so the
''' My.Forms default instances are new), clicks and drops go through the controls' own events,
''' file dialogs are answered from Answers and message boxes are closed and recorded in Shown.
''' </summary>
Module Ui
    Public ReadOnly Answers As New ConcurrentQueue(Of String)
    Public ReadOnly Shown As New List(Of String)
    Public SayYes As Boolean
    ''' <summary>Set by a flow that shows the main window to run its jobs with the program's message loop.</summary>
    Public PumpMessages As Boolean
    Private ReadOnly Answered As New Dictionary(Of Form, DateTime)
    Private ReadOnly Hidden As BindingFlags = BindingFlags.NonPublic Or BindingFlags.Instance

    Function Forms() As Conceal.My.MyProject.MyForms
        Return Conceal.My.MyProject.Forms
    End Function

    ''' <summary>Runs body on a new thread, answering dialogs meanwhile, and rethrows its failure.</summary>
    Sub Flow(ByVal body As Action)
        Dim failure As Exception = Nothing
        Dim finished As Boolean = False
        Shown.Clear()
        Dim closer As New Thread(Sub()
                                     While Not finished
                                         Try
                                             Answer()
                                         Catch ex As Exception When TypeOf ex Is ObjectDisposedException OrElse TypeOf ex Is InvalidOperationException
                                         End Try
                                         Thread.Sleep(50)
                                     End While
                                 End Sub)
        closer.Start()
        Dim t As New Thread(Sub()
                                Try
                                    body()
                                Catch ex As Exception
                                    failure = ex
                                End Try
                                For Each f As Form In Application.OpenForms.Cast(Of Form).ToArray()
                                    f.Dispose()
                                Next
                            End Sub)
        t.SetApartmentState(ApartmentState.STA)
        t.Start()
        t.Join()
        finished = True
        closer.Join()
        SayYes = False
        PumpMessages = False
        Answered.Clear()
        Dim leftover As String = Nothing
        While Answers.TryDequeue(leftover) : End While
        If failure IsNot Nothing Then Throw New Exception("flow failed", failure)
    End Sub

    Private Sub Answer()
        ' Dialogs are shown again by the same form: one that has closed waits for a new answer.
        For Each done In Answered.Keys.Where(Function(f) Not f.Visible).ToArray()
            Answered.Remove(done)
        Next
        For Each f In Application.OpenForms.Cast(Of Form).Where(Function(open) open.Visible).ToArray()
            Dim kind As String = f.GetType().Name
            If kind = "MessageBoxForm" Then
                SyncLock Shown
                    Shown.Add(CStr(f.GetType().GetField("msgbox_text", Hidden).GetValue(f)))
                End SyncLock
                Dim yes = f.Controls.OfType(Of Button)().FirstOrDefault(Function(button) button.Text.Replace("&", "") = "Yes")
                If SayYes AndAlso yes IsNot Nothing Then f.Invoke(Sub() yes.PerformClick()) Else f.Invoke(Sub() f.Close())
            ElseIf kind = "DialogForm" Then
                ' An answer is typed once; a dialog still open a second later refused it and is cancelled.
                Dim dialog = f.GetType().GetField("owner", Hidden).GetValue(f)
                Dim name As String = Nothing
                If Answered.ContainsKey(f) Then
                    If (DateTime.Now - Answered(f)).TotalSeconds > 1 Then f.BeginInvoke(New MethodInvoker(AddressOf f.Close))
                ElseIf Answers.TryDequeue(name) Then
                    Answered(f) = DateTime.Now
                    f.BeginInvoke(Sub()
                                      If TypeOf dialog Is FileDialog Then
                                          CType(GetType(FileDialog).GetField("fileNameComboBox", Hidden).GetValue(dialog), ComboBox).Text = name
                                      Else
                                          CType(dialog, FolderBrowserDialog).SelectedPath = name
                                      End If
                                      f.AcceptButton.PerformClick()
                                  End Sub)
                Else
                    f.BeginInvoke(New MethodInvoker(AddressOf f.Close))
                End If
            End If
        Next
    End Sub

    ''' <summary>Raises a control's Click (or another protected On... event) as the user would.</summary>
    Sub Raise(ByVal c As Control, Optional ByVal evt As String = "OnClick", Optional ByVal args As EventArgs = Nothing)
        c.GetType().GetMethod(evt, Hidden, Nothing, {If(args, EventArgs.Empty).GetType()}, Nothing).Invoke(c, {If(args, EventArgs.Empty)})
    End Sub

    Sub Drop(ByVal c As Control, ByVal path As String)
        Dim data As New DataObject(DataFormats.FileDrop, New String() {path})
        Raise(c, "OnDragDrop", New DragEventArgs(data, 0, 0, 0, DragDropEffects.Move, DragDropEffects.Move))
    End Sub

    ''' <summary>Waits until every worker thread of owner has ended. Messages are pumped meanwhile, as
    ''' the program's loop would, only in a flow that asks for it and while owner is on screen: the
    ''' workers set this thread's controls and show their own message boxes, which Mono's painting
    ''' survives only when they do so a few times.</summary>
    Sub WaitWorkers(ByVal owner As Object)
        For Each fi In owner.GetType().GetFields(Hidden).Where(Function(field) field.FieldType Is GetType(Thread))
            Dim worker = CType(fi.GetValue(owner), Thread)
            Dim until = DateTime.Now.AddSeconds(60)
            While worker IsNot Nothing AndAlso worker.IsAlive AndAlso DateTime.Now < until
                If PumpMessages AndAlso CType(owner, Form).Visible Then Application.DoEvents()
                Thread.Sleep(10)
            End While
            If worker IsNot Nothing AndAlso worker.IsAlive Then Throw New TimeoutException(fi.Name & " still running")
        Next
    End Sub

    Function ShownText() As String
        SyncLock Shown
            Return String.Join(" | ", Shown)
        End SyncLock
    End Function

    Function TempDir() As String
        Dim d = Path.Combine(Path.GetTempPath(), "conceal-" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(d)
        Return d
    End Function
End Module
