Imports System.Threading

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Runs the program's forms on one UI thread, as the program does (its default instances belong
''' to the thread that makes them), and answers every modal window that opens: message boxes with
''' the queued answers (else their first button), other dialogs with the queued handlers.
''' </summary>
Public Class UI
    Private Shared hostControl As Control
    Public Shared ReadOnly Boxes As New List(Of String)
    Public Shared ReadOnly Answers As New Queue(Of DialogResult)
    Public Shared ReadOnly Dialogs As New Queue(Of Action(Of Form))
    ''' <summary>Exceptions that reached the UI thread's message loop.</summary>
    Public Shared ReadOnly Errors As New List(Of Exception)

    Private Shared Function Host() As Control
        If hostControl Is Nothing Then Start()
        Return hostControl
    End Function

    Private Shared Sub Start()
        Dim ready As New ManualResetEvent(False)
        Dim t As New Thread(Sub()
                                AddHandler Application.ThreadException, Sub(sender, e) Errors.Add(e.Exception)
                                Dim c As New Control()
                                c.CreateControl()
                                Dim tm As New System.Windows.Forms.Timer With {.Interval = 100}
                                AddHandler tm.Tick, AddressOf Answer
                                tm.Start()
                                hostControl = c
                                ready.Set()
                                Application.Run()
                            End Sub)
        t.IsBackground = True
        t.SetApartmentState(ApartmentState.STA)
        t.Start()
        ready.WaitOne()
    End Sub

    Private Shared Sub Answer(ByVal sender As Object, ByVal e As EventArgs)
        Try
            AnswerOpen()
        Catch ex As Exception
            Console.WriteLine("UI.Answer: " & ex.ToString())
        End Try
    End Sub

    Private Shared Sub AnswerOpen()
        For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
            If Not f.Modal Then Continue For
            If f.GetType().Name = "MessageBoxForm" Then
                SyncLock Boxes
                    Boxes.Add(CStr(f.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(f)))
                End SyncLock
                If Answers.Count > 0 Then
                    f.DialogResult = Answers.Dequeue()
                Else
                    f.Controls.OfType(Of Button)().First().PerformClick()
                End If
            ElseIf Dialogs.Count > 0 Then
                Dialogs.Dequeue()(f)
            End If
        Next
    End Sub

    ''' <summary>Drops the program's forms, so the next test starts them anew, and the queued answers.</summary>
    Public Shared Sub Fresh()
        Run(Sub()
                Dim forms = My.MyProject.Forms
                For Each f In forms.GetType().GetFields(Reflection.BindingFlags.Public Or Reflection.BindingFlags.Instance)
                    Dim form = TryCast(f.GetValue(forms), Form)
                    If form IsNot Nothing Then
                        form.Hide()
                        form.Dispose()
                        f.SetValue(forms, Nothing)
                    End If
                Next
            End Sub)
        Boxes.Clear()
        Answers.Clear()
        Dialogs.Clear()
        Errors.Clear()
    End Sub

    ''' <summary>Runs the action on the UI thread and waits for it.</summary>
    Public Shared Sub Run(ByVal action As Action)
        Host().Invoke(action)
    End Sub

    Public Shared Function [Get](Of T)(ByVal f As Func(Of T)) As T
        Return CType(Host().Invoke(f), T)
    End Function

    ''' <summary>Starts the action on the UI thread without waiting, for one that opens a dialog.</summary>
    Public Shared Sub Post(ByVal action As Action)
        Host().BeginInvoke(action)
    End Sub

    ''' <summary>Waits, with the UI thread running, until the condition holds on it.</summary>
    Public Shared Sub WaitFor(ByVal condition As Func(Of Boolean), Optional ByVal seconds As Integer = 30)
        Dim limit As Date = Now.AddSeconds(seconds)
        Do Until [Get](condition)
            If Errors.Count > 0 Then Throw New Exception("The UI thread failed", Errors(0))
            If Now > limit Then Throw New TimeoutException("Condition not met; message boxes: " & String.Join(" | ", Boxes))
            Thread.Sleep(100)
        Loop
    End Sub

    ''' <summary>Queues the answer to the next file dialog: these files of one folder.</summary>
    Public Shared Sub ChooseFiles(ByVal folder As String, ParamArray ByVal names() As String)
        Dialogs.Enqueue(Sub(f)
                            Dim flags = Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance
                            Dim owner = f.GetType().GetField("owner", flags).GetValue(f)
                            Dim name As ComboBox = GetType(FileDialog).GetField("fileNameComboBox", flags).GetValue(owner)
                            Dim open As Button = GetType(FileDialog).GetField("openSaveButton", flags).GetValue(owner)
                            name.Text = folder
                            open.PerformClick()
                            name.Text = String.Join(" ", names.Select(Function(n) """" & n & """"))
                            open.PerformClick()
                        End Sub)
    End Sub

    ''' <summary>Raises a control's focus event, as moving the focus does.</summary>
    Public Shared Sub Raise(ByVal c As Control, ByVal eventName As String, Optional ByVal e As EventArgs = Nothing)
        c.GetType().GetMethod("On" & eventName, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(c, {If(e, EventArgs.Empty)})
    End Sub

    Public Shared Function LastBox() As String
        SyncLock Boxes
            Return If(Boxes.Count > 0, Boxes(Boxes.Count - 1), "")
        End SyncLock
    End Function
End Class
