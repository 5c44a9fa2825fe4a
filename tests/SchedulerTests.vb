Imports System.IO
Imports System.Reflection

''' <summary>
''' Tests the Scheduler form end to end against the sample database and the home folder on the
''' server. Each constructor reloads the sample data, drops the program's forms and makes an empty
''' temporary queue folder the working directory. Each test writes a queue file, starts the form on
''' the UI thread and drives its private controls by reflection. It then checks the message boxes,
''' the grid rows, the files in the home folder and the tracks table. The shared static paths,
''' database and UI state mean tests cannot overlap, so parallel runs are turned off in UI.vb.
''' </summary>
Public Class SchedulerTests
    Private Shared ReadOnly Queue As String = Path.Combine(Path.GetTempPath(), "scheduler-tests")
    Private Shared ReadOnly QueueFile As String = Path.Combine(Queue, "ralsanex-scheduler")
    Private scheduler As Ralsanex.Scheduler

    Public Sub New()
        Sample.Reset()
        UI.Fresh()
        ' Deleting and recreating the folder leaves no queue file behind from an earlier test;
        ' WithoutAQueueFileItSaysSoAndCloses depends on that.
        If Directory.Exists(Queue) Then Directory.Delete(Queue, True)
        Directory.CreateDirectory(Queue)
        Environment.CurrentDirectory = Queue
    End Sub

    ''' <summary>Writes the queue file: one line a file, "concert id,track no,local file,server file,refno".</summary>
    Private Shared Function WriteQueue(ParamArray ByVal names() As String) As String()
        ' Each name's index gives the track number, the refno and the server file prefix. For
        ' "s1.mp3","s2.mp3" the second line is "C0001,2,<queue>/s2.mp3,./academy2009/02-s2.mp3,2".
        ' The "0" prefix gives two digits only for up to nine names.
        Dim lines = names.Select(Function(n, i) String.Join(",", "C0001", i + 1, Path.Combine(Queue, n), "./academy2009/0" & (i + 1) & "-" & n, i + 1)).ToArray()
        For Each n In names
            ' An existing file is kept, so a 40 MiB big.mp3 written beforehand by WriteBig is not
            ' replaced by the short text.
            If Not File.Exists(Path.Combine(Queue, n)) Then File.WriteAllText(Path.Combine(Queue, n), "audio of " & n)
        Next
        File.WriteAllLines(QueueFile, lines)
        Return lines
    End Function

    ''' <summary>Creates and shows the Scheduler as its Main does.</summary>
    Private Sub Start()
        UI.Run(Sub()
                   scheduler = New Ralsanex.Scheduler()
                   scheduler.gobackto = My.MyProject.Forms.login
                   scheduler.Show()
               End Sub)
    End Sub

    Private Function Member(Of T)(ByVal name As String) As T
        ' Reads a private instance field of the form by name. A wrong name makes GetField return
        ' Nothing, which fails at GetValue.
        Return CType(GetType(Ralsanex.Scheduler).GetField(name, BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(scheduler), T)
    End Function

    Private Sub Click(ByVal button As String)
        UI.Run(Sub() Member(Of Button)(button).PerformClick())
    End Sub

    ''' <summary>Once the first file is being sent, clicks Force Stop and waits for "Upload aborted!".</summary>
    Private Sub ForceStopDuringTheUpload()
        ' A progress value above zero means the first file's transfer has begun, so the stop lands
        ' mid-upload rather than before it.
        UI.WaitFor(Function() Member(Of ProgressBar)("progressBarUpload").Value > 0)
        Click("buttonForceStop")
        UI.WaitFor(Function() UI.Boxes.Any(Function(b) b.StartsWith("Upload aborted!")))
    End Sub

    Private Function Busy() As Boolean
        Return UI.Get(Function() Member(Of ComponentModel.BackgroundWorker)("backgroundWorkerScheduledUploader").IsBusy)
    End Function

    Private Function Rows() As Integer
        Return UI.Get(Function() Member(Of DataGridView)("dataGridViewScheduler").RowCount)
    End Function

    Private Shared Function Tracks() As List(Of String)
        Return Sample.Query("SELECT `CONCERT_ID`, `UPLOADER`, `REF_NO`, `TRACK_NO` FROM `tracks` ORDER BY `TRACK_NO`")
    End Function

    <Fact>
    Public Sub ForceStartUploadsTheQueueRecordsEachTrackAndCallsShutdown()
        Dim log As String = Path.Combine(Queue, "shutdown.log")
        Environment.SetEnvironmentVariable("SHUTDOWN_LOG", log)
        WriteQueue("s1.mp3", "s2.mp3")
        Start()
        Assert.Equal(2, Rows())
        UI.Run(Sub() Member(Of CheckBox)("checkBoxShutDown").Checked = True)
        Click("buttonForceStart")
        UI.WaitFor(Function() Rows() = 0)
        UI.WaitFor(Function() UI.LastBox().StartsWith("File(s) uploaded successfully! Computer will shutdown in a minute!"))
        Assert.Equal("audio of s2.mp3", File.ReadAllText(Path.Combine(Sample.Home, "academy2009", "02-s2.mp3")))
        ' Each row is concert, uploader, refno, track. The two queued files give refno and track 1
        ' and 2, both recorded under uploader 1.
        Assert.Equal({"C0001,1,1,1", "C0001,1,2,2"}, Tracks())
        ' The file at SHUTDOWN_LOG, set above, is expected to hold the arguments "-s -t 60".
        Assert.Equal("-s -t 60", File.ReadAllText(log).Trim())
    End Sub

    <Fact>
    Public Sub ForceStopKeepsTheRestAndExitWritesItBack()
        Sample.WriteBig(Path.Combine(Queue, "big.mp3"))
        Dim lines = WriteQueue("big.mp3", "s2.mp3", "s3.mp3")
        Start()
        Click("buttonForceStart")
        UI.WaitFor(Function() Member(Of ProgressBar)("progressBarUpload").Value > 0)
        ' A second Force Start click during the upload; the rest of the test still expects one
        ' stop to leave the worker idle with all three rows kept.
        Click("buttonForceStart")
        ForceStopDuringTheUpload()
        UI.WaitFor(Function() Not Busy())
        Assert.Equal(3, Rows())
        Click("buttonExit")
        ' No answer is queued, so UI answers this warning box with its first button.
        Assert.StartsWith("WARNING!!!", UI.LastBox())
        ' The queue is written back with each line ended by vbCr. Three lines give "l1\rl2\rl3\r",
        ' matching the original lines exactly.
        Assert.Equal(String.Join(vbCr, lines) & vbCr, File.ReadAllText(QueueFile))
        Assert.False(File.Exists(Path.Combine(Sample.Home, "academy2009", "02-s2.mp3")))
        Assert.Empty(Tracks())
    End Sub

    <Fact>
    Public Sub AFailedUploadStopsTheQueueAndIsNotRecorded()
        WriteQueue("s1.mp3", "s2.mp3")
        ' With the academy2009 folder gone on the server, the first file has nowhere to go and its
        ' upload fails.
        Directory.Delete(Path.Combine(Sample.Home, "academy2009"))
        Start()
        Click("buttonForceStart")
        UI.WaitFor(Function() UI.Boxes.Any(Function(b) b.StartsWith("Upload aborted!")))
        UI.WaitFor(Function() Not Busy())
        ' The problem box is the first one shown, ahead of "Upload aborted!".
        Assert.StartsWith("There was a problem with the upload!", UI.Boxes(0))
        Assert.Equal(2, Rows())
        Assert.Empty(Tracks())
    End Sub

    <Fact>
    Public Sub TheStartTimeStartsTheUpload()
        WriteQueue("s1.mp3")
        ' Setting the start time to the current minute only works if the minute does not roll over
        ' first. After second 55 the test waits 6 seconds into the next minute.
        If Now.Second > 55 Then Threading.Thread.Sleep(6000)
        Start()
        UI.Run(Sub() Member(Of TextBox)("starttext").Text = Now.ToString("HH:mm"))
        UI.WaitFor(Function() Rows() = 0)
        Assert.Equal({"C0001,1,1,1"}, Tracks())
    End Sub

    <Fact>
    Public Sub AForceStopInTheStartMinuteStaysStopped()
        Sample.WriteBig(Path.Combine(Queue, "big.mp3"))
        WriteQueue("big.mp3", "s2.mp3")
        ' This test needs most of a minute, so after second 40 it sleeps into the next one. At
        ' second 45 it sleeps 16 seconds, reaching second 1.
        If Now.Second > 40 Then Threading.Thread.Sleep((61 - Now.Second) * 1000)
        Start()
        UI.Run(Sub() Member(Of TextBox)("starttext").Text = Now.ToString("HH:mm"))
        ForceStopDuringTheUpload()
        ' The start time still matches the clock during this pause, so a worker that is idle
        ' afterwards shows the stop was not undone by the schedule.
        Threading.Thread.Sleep(3000)
        Assert.False(Busy())
        Assert.False(File.Exists(Path.Combine(Sample.Home, "academy2009", "02-s2.mp3")))
    End Sub

    <Fact>
    Public Sub AnInvalidOrEmptyTimeIsRefused()
        WriteQueue("s1.mp3")
        Start()
        UI.Run(Sub()
                   Dim start = Member(Of TextBox)("starttext")
                   start.Text = "25:99"
                   ' LostFocus is raised directly, since no real focus change happens in the test.
                   ' An invalid time is expected to be cleared and refused.
                   UI.Raise(start, "LostFocus")
                   Assert.Equal("", start.Text)
               End Sub)
        Assert.Equal("You have entered an invalid time! Please follow HH:MM (24hr format)", UI.LastBox())
        ' The stop box was never filled, so leaving it empty brings the mandatory message.
        UI.Run(Sub() UI.Raise(Member(Of TextBox)("stoptext"), "LostFocus"))
        Assert.Equal("Start/Stop time is mandatory! Please follow HH:MM (24hr format)", UI.LastBox())
    End Sub

    <Fact>
    Public Sub OptionsModifyAndSaveAndTheTrayHidesAndRestores()
        WriteQueue("s1.mp3")
        Start()
        Click("buttonModify")
        Assert.True(UI.Get(Function() Member(Of GroupBox)("groupBoxScheduler").Enabled))
        Assert.Equal("Save Options", UI.Get(Function() Member(Of Button)("buttonModify").Text))
        UI.Run(Sub() Member(Of TextBox)("stoptext").Text = "06:30")
        Click("buttonModify")
        Assert.False(UI.Get(Function() Member(Of GroupBox)("groupBoxScheduler").Enabled))
        Assert.Equal("Schedule timings saved!", UI.LastBox())
        ' Reload re-reads the stored settings, proving Save persisted "06:30". Reset afterwards
        ' stops the value from reaching later tests.
        Dim settings = Type.GetType("Ralsanex.Properties.Settings, Scheduler").GetProperty("Default").GetValue(Nothing)
        CallByName(settings, "Reload", CallType.Method)
        Assert.Equal("06:30", CallByName(settings, "schstop", CallType.Get))
        CallByName(settings, "Reset", CallType.Method)
        Click("buttonMinimize")
        Assert.False(UI.Get(Function() scheduler.Visible))
        Assert.True(UI.Get(Function() Member(Of NotifyIcon)("notifyIconScheduler").Visible))
        ' The tray icon's double-click handler is invoked directly, with a left double-click and
        ' no sender.
        UI.Run(Sub() GetType(Ralsanex.Scheduler).GetMethod("notifyIconScheduler_MouseDoubleClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(scheduler, {Nothing, New MouseEventArgs(MouseButtons.Left, 2, 0, 0, 0)}))
        Assert.True(UI.Get(Function() scheduler.Visible))
    End Sub

    <Fact>
    Public Sub WithoutAQueueFileItSaysSoAndCloses()
        Start()
        Assert.Contains("No files are scheduled to be uploaded!", UI.Boxes)
        ' Either outcome counts as closed: the form disposed, or merely hidden.
        Assert.True(UI.Get(Function() scheduler.IsDisposed OrElse Not scheduler.Visible))
    End Sub
End Class
