Imports System.IO

Public Class AlbumTests
    ''' <summary>
    ''' Folder the tests upload from. Each test's constructor deletes and refills it, so files one
    ''' test writes here (big.mp3, list.txt) don't reach the next.
    ''' </summary>
    Public Shared ReadOnly Local As String = Path.Combine(Path.GetTempPath(), "uploader-tests")

    ''' <summary>
    ''' Runs before each test. It resets the sample data and the UI, then recreates Local with two
    ''' audio files and one text file. Each file holds "audio of " plus its name, which the upload
    ''' test reads back from the server copy.
    ''' </summary>
    Public Sub New()
        Sample.Reset()
        UI.Fresh()
        If Directory.Exists(Local) Then Directory.Delete(Local, True)
        Directory.CreateDirectory(Local)
        For Each f In {"a.mp3", "b.wma", "notes.txt"}
            File.WriteAllText(Path.Combine(Local, f), "audio of " & f)
        Next
    End Sub

    Public Shared Function Form() As Ralsanex.uploadalbum
        Return My.MyProject.Forms.uploadalbum
    End Function

    ''' <summary>Logs in and opens uploadalbum with the browser's "Upload New Concert".</summary>
    Public Shared Sub OpenNew()
        BrowserTests.LogIn()
        UI.Run(Sub() My.MyProject.Forms.browser.Button2.PerformClick())
        ' The wait ends when Label18's text begins with "***", which is the form's state for a new
        ' concert; without it, AddConcert could act on a form not yet set up.
        UI.WaitFor(Function() Form().Label18.Text.StartsWith("***"))
    End Sub

    ''' <summary>
    ''' Selects by text. A value missing from the list gives IndexOf -1, which clears the selection
    ''' instead of throwing, so a mistyped name surfaces later as a mandatory-field message rather
    ''' than here.
    ''' </summary>
    Public Shared Sub Pick(ByVal combo As ComboBox, ByVal value As String)
        combo.SelectedIndex = combo.Items.IndexOf(value)
    End Sub

    ''' <summary>Fills the mandatory fields, chooses the folder with the folders dialog and saves.</summary>
    Public Shared Sub AddConcert(ByVal type As String, ByVal folder As String)
        ' The dialog action is queued before the clicks because Button8 opens the folders dialog
        ' inside the same UI.Run; the queued action types the folder there and presses OK.
        UI.Dialogs.Enqueue(Sub(f)
                               Dim d = DirectCast(f, Ralsanex.folders)
                               d.TextBox1.Text = folder
                               d.OK_Button.PerformClick()
                           End Sub)
        UI.Run(Sub()
                   Pick(Form().ComboBox1, type)
                   Pick(Form().ComboBox2, "Vocal")
                   Pick(Form().ComboBox3, "Sanjay Subrahmanyan")
                   Form().Button8.PerformClick()
                   ' Button1 saves only after Button8 has set the folder, and the folder is one of
                   ' the mandatory fields checked on save (see SaveRefusesAMissingMandatoryField).
                   Form().Button1.PerformClick()
               End Sub)
    End Sub

    Public Shared Sub AddFiles(ParamArray ByVal names() As String)
        ' The names go to the file dialog that Button2 opens. A name with an unaccepted extension,
        ' such as notes.txt, is reported in a box and adds no row: in PrepareTags, b.wma becomes
        ' row 02.
        UI.ChooseFiles(Local, names)
        UI.Run(Sub() Form().Button2.PerformClick())
    End Sub

    ''' <summary>Tags the current row through the composer, ragam and krithi lists and Button5.</summary>
    Public Shared Sub Tag(ByVal composer As String, ByVal ragam As String, ByVal krithi As String)
        UI.Run(Sub()
                   Dim u = Form()
                   Pick(u.ComboBox11, composer)
                   ' LostFocus is raised by hand because setting SelectedIndex moves no focus. The
                   ' composer and ragam choices take effect on this event, so the next list is
                   ' current before it is picked from.
                   UI.Raise(u.ComboBox11, "LostFocus")
                   Pick(u.ComboBox12, ragam)
                   UI.Raise(u.ComboBox12, "LostFocus")
                   Pick(u.ComboBox13, krithi)
                   ' After Button5, the next Tag call fills row 1 without choosing it
                   ' (ComposerAndRagam…), so the current row has moved down one.
                   u.Button5.PerformClick()
               End Sub)
    End Sub

    ''' <summary>
    ''' Joins every cell of the row with "|", an empty cell giving an empty part. New rows read:
    ''' number, file name, status, krithi, ragam, composer, local path, kriti number (-1 when
    ''' untagged). Rows loaded from the server put the status before the file name, and "server" in
    ''' the path column.
    ''' </summary>
    Public Shared Function Cells(ByVal row As Integer) As String
        Return UI.Get(Function() String.Join("|", Form().grid.Rows(row).Cells.Cast(Of DataGridViewCell).Select(Function(c) CStr(c.Value))))
    End Function

    Public Shared Function ServerFiles(ByVal folder As String) As String()
        ' Returns names only, sorted, so assertions can compare arrays whatever order the
        ' directory lists them in.
        Return Directory.GetFiles(Path.Combine(Sample.Home, folder)).Select(Function(f) Path.GetFileName(f)).OrderBy(Function(f) f).ToArray()
    End Function

    <Fact>
    Public Sub AddSavesTheAlbumWithTheNextConcertId()
        ' C0009 belongs to uploader 2, so it doesn't count. Uploader 1 already has C0001 and
        ' C0002, so the new Carnatic concert gets C0003.
        Sample.Exec("INSERT INTO `albums` (`UPLOADER`, `CONCERT_ID`, `CONCERT_TYPE`) VALUES (2, 'C0009', 'Carnatic')")
        OpenNew()
        Assert.Equal("--Select Concert Type--", UI.Get(Function() CStr(Form().ComboBox1.Items(0))))
        AddConcert("Carnatic", "season2026")
        Assert.Equal("Concert ID: C0003", UI.Get(Function() Form().Label16.Text))
        Assert.True(Directory.Exists(Path.Combine(Sample.Home, "season2026")))
        ' The saved row carries uploader 1 and the picked fields. ALBUM_URL is the library's base
        ' address followed by the folder name, MEDIA is 'A', and USER is the uploader's display
        ' name.
        Assert.Equal({"1,Carnatic,Vocal,Sanjay Subrahmanyan,http://www.musiclibrary.example/ralsanex/season2026,A,Sample Uploader"},
                     Sample.Query("SELECT `UPLOADER`, `CONCERT_TYPE`, `CONCERT_CATEGORY`, `MAIN_ARTIST1`, `ALBUM_URL`, `MEDIA`, `USER` FROM `albums` WHERE `CONCERT_ID`='C0003'"))
        ' A successful save enables GroupBox2, while the failed save in SaveRefuses… leaves it
        ' disabled.
        Assert.True(UI.Get(Function() Form().GroupBox2.Enabled))
    End Sub

    <Fact>
    Public Sub SaveRefusesAMissingMandatoryField()
        OpenNew()
        ' Each attempt starts from resetfields, so only the fields set in setup are filled. The
        ' returned text is the last box: the message for the first missing field, checked in the
        ' order type, category, main artist, folder.
        Dim save = Function(setup As Action) As String
                       UI.Run(Sub()
                                  Form().resetfields()
                                  setup()
                                  Form().Button1.PerformClick()
                              End Sub)
                       Return UI.LastBox()
                   End Function
        Assert.Equal("Please select the Concert Type. It is mandatory.", save(Sub() Pick(Form().ComboBox2, "Vocal")))
        Assert.Equal("Please select the Concert Category. It is mandatory.", save(Sub() Pick(Form().ComboBox1, "Carnatic")))
        Assert.Equal("Please select the Main Artist 1. It is mandatory.", save(Sub()
                                                                                  Pick(Form().ComboBox1, "Carnatic")
                                                                                  Pick(Form().ComboBox2, "Vocal")
                                                                              End Sub))
        Assert.Equal("Please select the folder in which you want to upload. It is mandatory.", save(Sub()
                                                                                                   Pick(Form().ComboBox1, "Carnatic")
                                                                                                   Pick(Form().ComboBox2, "Vocal")
                                                                                                   Pick(Form().ComboBox3, "Lalgudi Jayaraman")
                                                                                               End Sub))
        ' None of the refused saves reached the database; the sample's four albums are still the
        ' only ones.
        Assert.Equal(4, Sample.Query("SELECT * FROM `albums`").Count)
        save(Sub()
                 Pick(Form().ComboBox1, "Carnatic")
                 Pick(Form().ComboBox2, "Vocal")
                 Pick(Form().ComboBox3, "Lalgudi Jayaraman")
                 ' With every mandatory field set, a 300-character TextBox2 makes the insert
                 ' itself fail, which the form reports as a database error.
                 Form().TextBox4.Text = "./season2026"
                 Form().TextBox2.Text = New String("x"c, 300)
             End Sub)
        Assert.StartsWith("Error while trying to add album to database.", UI.LastBox())
        ' After the failed insert the form stays in its entry state: GroupBox1 and Save stay
        ' usable and GroupBox2 stays disabled.
        Assert.True(UI.Get(Function() Form().GroupBox1.Enabled AndAlso Form().Button1.Enabled AndAlso Not Form().GroupBox2.Enabled))
    End Sub

    <Fact>
    Public Sub PrepareTagsMovesRemovesAndSavesTheTrackList()
        OpenNew()
        AddConcert("Carnatic", "season2026")
        AddFiles("a.mp3", "notes.txt", "b.wma")
        Assert.Contains("The file notes.txt is not an acceptable file type", UI.Boxes)
        ' Tag works on the current row, so row 0 is chosen first.
        UI.Run(Sub() Form().grid.CurrentCell = Form().grid(0, 0))
        Tag("Tyagaraja", "shrI", "endaro mahAnubhAvulu")
        ' Kriti 1 is endaro mahAnubhAvulu, and the row keeps the local path the upload will read
        ' from.
        Assert.Equal("01|a.mp3|--To be uploaded--|endaro mahAnubhAvulu|shrI|Tyagaraja|" & Path.Combine(Local, "a.mp3") & "|1", Cells(0))
        ' Button14 acts on row 1, made current by Button5, and marks it untagged with kriti number
        ' -1.
        UI.Run(Sub() Form().Button14.PerformClick())
        Assert.Equal("02|b.wma|--To be uploaded--|--No tag--|--No tag--|--No tag--|" & Path.Combine(Local, "b.wma") & "|-1", Cells(1))
        UI.Run(Sub()
                   Form().grid.CurrentCell = Form().grid(0, 0)
                   ' Button7 moves the current row down one. The first column is renumbered by
                   ' position, so a.mp3 becomes 02. Button6 then moves it back up, which shows the
                   ' current row followed the moved row.
                   Form().Button7.PerformClick()
               End Sub)
        Assert.StartsWith("01|b.wma|", Cells(0))
        Assert.Equal("02|a.mp3|--To be uploaded--|endaro mahAnubhAvulu|shrI|Tyagaraja|" & Path.Combine(Local, "a.mp3") & "|1", Cells(1))
        UI.Run(Sub() Form().Button6.PerformClick())
        Assert.StartsWith("01|a.mp3|", Cells(0))
        UI.ChooseFiles(Local, "list.txt")
        ' Button12 writes the track list to the file handed to its save dialog. Each tagged track
        ' gives a numbered krithi line, then its ragam and composer after a CR LF.
        UI.Run(Sub() Form().Button12.PerformClick())
        Dim list As String = File.ReadAllText(Path.Combine(Local, "list.txt"))
        Assert.Contains("Track list of Concert ID: C0003", list)
        Assert.Contains("01. endaro mahAnubhAvulu" & vbCrLf & "Ragam: shrI, Composer: Tyagaraja", list)
        UI.Run(Sub()
                   Form().grid.CurrentCell = Form().grid(0, 1)
                   ' Button3 removes the current row, here row 1, leaving one.
                   Form().Button3.PerformClick()
               End Sub)
        Assert.Equal(1, UI.Get(Function() Form().grid.RowCount))
    End Sub

    <Fact>
    Public Sub ComposerAndRagamChoicesReloadTheListsAndAKrithiKeepsItsNumber()
        ' Kritis 10 and 11 share composer and ragam, so it is the krithi picked, not the first
        ' match for the ragam, that decides the number.
        Sample.Exec("INSERT INTO `kritis` VALUES (10, 'Tyagaraja', 'nagumOmu', 'AbhEri'), (11, 'Tyagaraja', 'manasA', 'AbhEri')")
        OpenNew()
        AddConcert("Carnatic", "season2026")
        AddFiles("a.mp3", "b.wma")
        UI.Run(Sub() Form().grid.CurrentCell = Form().grid(0, 0))
        Tag("Tyagaraja", "shrI", "endaro mahAnubhAvulu")
        Tag("Muthuswami Dikshitar", "hamsadhwani", "vAtApi gaNapatim")
        Assert.EndsWith("|hamsadhwani|Muthuswami Dikshitar|" & Path.Combine(Local, "b.wma") & "|4", Cells(1))
        AddFiles("a.mp3")
        UI.Run(Sub() Form().grid.CurrentCell = Form().grid(0, 2))
        Tag("Muthuswami Dikshitar", "hamsadhwani", "vAtApi gaNapatim")
        ' Picking the same composer, ragam and krithi again gives the new row 2 the same kriti 4
        ' as row 1.
        Assert.EndsWith("|4", Cells(2))
        Tag("Tyagaraja", "AbhEri", "manasA")
        ' Retagging the same row replaces its tag: manasA gives 11, not 10.
        Assert.EndsWith("|manasA|AbhEri|Tyagaraja|" & Path.Combine(Local, "a.mp3") & "|11", Cells(2))
    End Sub

    <Fact>
    Public Sub UploadSendsTheFilesAndRecordsTheTaggedTracks()
        OpenNew()
        AddConcert("Carnatic", "season2026")
        AddFiles("a.mp3", "b.wma")
        UI.Run(Sub() Form().grid.CurrentCell = Form().grid(0, 0))
        Tag("Tyagaraja", "shrI", "endaro mahAnubhAvulu")
        UI.Run(Sub() Form().Button14.PerformClick())
        ' The queued No answers the form's question after the upload, after which the browser is
        ' shown again.
        UI.Answers.Enqueue(DialogResult.No)
        UI.Run(Sub() Form().Button4.PerformClick())
        UI.WaitFor(Function() My.MyProject.Forms.browser.Visible)
        Assert.Equal(0, UI.Get(Function() Form().grid.RowCount))
        Assert.Equal("File(s) uploaded successfully!", UI.Get(Function() Form().status.Text))
        Assert.True(UI.Get(Function() Form().grid.Enabled And Form().Panel1.Enabled))
        ' The tagged file is renamed number-krithi-ragam with its extension kept. The untagged
        ' file keeps its name behind the number. Only the tagged file gets a tracks row (C0003,
        ' uploader 1, kriti 1, track 1).
        Assert.Equal({"01-endaro mahAnubhAvulu-shrI.mp3", "02-b.wma"}, ServerFiles("season2026"))
        Assert.Equal("audio of a.mp3", File.ReadAllText(Path.Combine(Sample.Home, "season2026", "01-endaro mahAnubhAvulu-shrI.mp3")))
        Assert.Equal({"C0003,1,1,1"}, Sample.Query("SELECT `CONCERT_ID`, `UPLOADER`, `REF_NO`, `TRACK_NO` FROM `tracks`"))
    End Sub

    <Fact>
    Public Sub UploadIsRefusedWhileARowHasNoTagAndBackReturnsToTheBrowser()
        OpenNew()
        AddConcert("Carnatic", "season2026")
        AddFiles("a.mp3")
        ' a.mp3 was neither tagged nor marked with Button14, so the upload is refused before
        ' anything is sent.
        UI.Run(Sub() Form().Button4.PerformClick())
        Assert.StartsWith("You have not set the details for one/many entries.", UI.LastBox())
        Assert.Empty(ServerFiles("season2026"))
        ' Button9 goes back: the form hides and the browser shows.
        UI.Run(Sub() Form().Button9.PerformClick())
        Assert.True(UI.Get(Function() My.MyProject.Forms.browser.Visible))
        Assert.False(UI.Get(Function() Form().Visible))
    End Sub

    <Fact>
    Public Sub CancelStopsTheUploadAndKeepsTheRowsLeft()
        ' big.mp3 makes the first transfer last long enough for Button10 to arrive once the
        ' progress bar has moved.
        Sample.WriteBig(Path.Combine(Local, "big.mp3"))
        OpenNew()
        AddConcert("Carnatic", "season2026")
        AddFiles("big.mp3", "a.mp3", "b.wma")
        UI.Run(Sub()
                   For r = 0 To 2
                       Form().grid.CurrentCell = Form().grid(0, r)
                       Form().Button14.PerformClick()
                   Next
                   Form().Button4.PerformClick()
               End Sub)
        UI.WaitFor(Function() Form().ProgressBar1.Value > 0)
        UI.Run(Sub() Form().Button10.PerformClick())
        UI.WaitFor(Function() UI.Boxes.Any(Function(b) b.StartsWith("Upload aborted!")))
        UI.WaitFor(Function() Not Form().bg.IsBusy)
        ' All three rows remain in their order: the interrupted big.mp3 and the two files not yet
        ' reached.
        Assert.Equal({"big.mp3", "a.mp3", "b.wma"}, UI.Get(Function() Form().grid.Rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(r.Cells(1).Value)).ToArray()))
    End Sub

    <Fact>
    Public Sub ARefusedLoginOrAFailedFileStopsTheUploadAndRecordsNothing()
        OpenNew()
        AddConcert("Carnatic", "season2026")
        AddFiles("a.mp3")
        UI.Run(Sub() Form().grid.CurrentCell = Form().grid(0, 0))
        Tag("Tyagaraja", "shrI", "endaro mahAnubhAvulu")
        ' The password lives in the non-public pwd field, which the test reads and sets through
        ' reflection.
        Dim pwd = GetType(Ralsanex.uploadalbum).GetField("pwd", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
        Dim right As String = UI.Get(Function() CStr(pwd.GetValue(Form())))
        UI.Run(Sub()
                   ' A wrong pwd makes the connection fail before any transfer. The form reports
                   ' it and re-enables the grid and Panel1 with no worker running.
                   pwd.SetValue(Form(), "not the password")
                   Form().Button4.PerformClick()
               End Sub)
        Assert.StartsWith("An error occured while trying to connect to the server.", UI.LastBox())
        Assert.True(UI.Get(Function() Form().grid.Enabled AndAlso Form().Panel1.Enabled AndAlso Not Form().bg.IsBusy))
        ' The folder is still empty, so the non-recursive delete succeeds. With the right password
        ' the login then works but the file transfer fails, which aborts the upload, keeps the row
        ' and writes no tracks row.
        Directory.Delete(Path.Combine(Sample.Home, "season2026"))
        UI.Run(Sub()
                   pwd.SetValue(Form(), right)
                   Form().Button4.PerformClick()
               End Sub)
        UI.WaitFor(Function() UI.Boxes.Any(Function(b) b.StartsWith("Upload aborted!")))
        UI.WaitFor(Function() Not Form().bg.IsBusy)
        Assert.Contains(UI.Boxes, Function(b) b.StartsWith("There was a problem with the upload!"))
        Assert.Equal(1, UI.Get(Function() Form().grid.RowCount))
        Assert.Empty(Sample.Query("SELECT * FROM `tracks`"))
    End Sub
End Class
