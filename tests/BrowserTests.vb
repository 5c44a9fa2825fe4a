Imports System.IO

Public Class BrowserTests
    ''' <summary>
    ''' Each test starts from reset sample data and a fresh UI.
    ''' </summary>
    Public Sub New()
        Sample.Reset()
        UI.Fresh()
    End Sub

    ''' <summary>Logs in through the login form and waits for the browser's list.</summary>
    Public Shared Sub LogIn(Optional ByVal password As String = Sample.Password)
        UI.Run(Sub()
                   My.MyProject.Forms.login.Show()
                   My.MyProject.Forms.login.UsernameTextBox.Text = Sample.Login
                   My.MyProject.Forms.login.PasswordTextBox.Text = password
                   My.MyProject.Forms.login.OK.PerformClick()
               End Sub)
        ' An enabled Button3 (Refresh) is taken as the list having loaded; the same wait follows
        ' every refresh and delete below.
        UI.WaitFor(Function() My.MyProject.Forms.browser.Button3.Enabled)
    End Sub

    Private Shared Function Listed() As List(Of String)
        ' Column 1 holds the concert ID, so the result is the IDs in grid order.
        Return UI.Get(Function() My.MyProject.Forms.browser.grid.Rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(r.Cells(1).Value)).ToList())
    End Function

    <Fact>
    Public Sub LoginListsOnlyTheUploadersAlbums()
        LogIn()
        Assert.False(UI.Get(Function() My.MyProject.Forms.login.Visible))
        Assert.True(UI.Get(Function() My.MyProject.Forms.browser.Visible))
        ' Exactly uploader 1's three albums appear. Uploader 2's C0001 is not among them.
        Assert.Equal({"D0001", "C0002", "C0001"}, Listed())
    End Sub

    <Fact>
    Public Sub RefreshShowsAnAddedAlbum()
        LogIn()
        ' H0001 is inserted directly into the database, so it appears only after Refresh, at the
        ' top.
        Sample.Exec("INSERT INTO `albums` (`UPLOADER`, `CONCERT_ID`, `CONCERT_TYPE`, `ALBUM_URL`) VALUES (1, 'H0001', 'Hindustani', 'http://www.musiclibrary.example/ralsanex/h1')")
        UI.Run(Sub() My.MyProject.Forms.browser.Button3.PerformClick())
        UI.WaitFor(Function() My.MyProject.Forms.browser.Button3.Enabled)
        Assert.Equal({"H0001", "D0001", "C0002", "C0001"}, Listed())
    End Sub

    ''' <summary>Deletes C0001, the third row, as Delete and Yes do, and waits for the worker.</summary>
    Private Shared Sub DeleteC0001()
        UI.Run(Sub()
                   Dim b = My.MyProject.Forms.browser
                   ' Cell (1, 2) is column 1 of row 2, which is C0001 in the list order D0001,
                   ' C0002, C0001.
                   b.grid.CurrentCell = b.grid(1, 2)
                   b.Button4.PerformClick()
               End Sub)
        UI.WaitFor(Function() My.MyProject.Forms.browser.Button3.Enabled)
    End Sub

    <Fact>
    Public Sub DeleteRemovesTheAudioFilesAndTheRows()
        Dim folder As String = Path.Combine(Sample.Home, "academy2009")
        For Each f In {"01-a-b.mp3", "02-c-d.FLAC", "notes.txt"}
            ' The .FLAC file is deleted along with the .mp3 and notes.txt stays, so the audio
            ' check ignores case and leaves other files alone.
            File.WriteAllText(Path.Combine(folder, f), "x")
        Next
        Sample.Chown()
        ' Uploader 2 has a track and an album with the same concert ID; both must survive the
        ' delete of uploader 1's C0001.
        Sample.Exec("INSERT INTO `tracks` (`CONCERT_ID`, `UPLOADER`, `REF_NO`, `TRACK_NO`) VALUES ('C0001', 1, 1, 1), ('C0001', 2, 2, 1)")
        LogIn()
        DeleteC0001()
        Assert.Contains("Are you sure you want to delete", UI.LastBox())
        Assert.Equal({"notes.txt"}, Directory.GetFiles(folder).Select(Function(f) Path.GetFileName(f)))
        Assert.Equal({"2,C0001"}, Sample.Query("SELECT `UPLOADER`, `CONCERT_ID` FROM `tracks`"))
        Assert.Equal({"1,C0002", "1,D0001", "2,C0001"}, Sample.Query("SELECT `UPLOADER`, `CONCERT_ID` FROM `albums` ORDER BY 1, 2"))
        Assert.Equal({"D0001", "C0002"}, Listed())
    End Sub

    <Fact>
    Public Sub ARefusedDeleteKeepsTheAlbumAndARefreshStillLists()
        Dim track As String = Path.Combine(Sample.Home, "academy2009", "01-a-b.mp3")
        File.WriteAllText(track, "x")
        Sample.Chown()
        Sample.Exec("INSERT INTO `tracks` (`CONCERT_ID`, `UPLOADER`, `REF_NO`, `TRACK_NO`) VALUES ('C0001', 1, 1, 1)")
        ' A wrong password still reaches the browser, but the server-side delete then fails, so
        ' neither the file nor the database rows are removed.
        LogIn("not the password")
        DeleteC0001()
        Assert.StartsWith("Unable to delete the files/folder!", UI.LastBox())
        Assert.StartsWith("An error occured while trying to delete the Concert ID: C0001.", UI.Get(Function() My.MyProject.Forms.browser.status.Text))
        Assert.True(File.Exists(track))
        Assert.Equal({"C0001"}, Sample.Query("SELECT `CONCERT_ID` FROM `tracks`"))
        Assert.Equal({"D0001", "C0002", "C0001"}, Listed())
        ' After the failed delete, Refresh still works and still lists C0001.
        UI.Run(Sub() My.MyProject.Forms.browser.Button3.PerformClick())
        UI.WaitFor(Function() My.MyProject.Forms.browser.Button3.Enabled)
        Assert.Equal("Finished loading album list.", UI.Get(Function() My.MyProject.Forms.browser.status.Text))
        Assert.Equal({"D0001", "C0002", "C0001"}, Listed())
    End Sub

    <Fact>
    Public Sub AFailedListingSaysSoAndDeleteThenAsksForAConcert()
        ' Emptying the folders table is enough to make the album listing fail and leave an empty
        ' grid. Delete then has no row and asks for one.
        Sample.Exec("DELETE FROM `folders`")
        LogIn()
        Assert.StartsWith("Network error while trying to retirve album list.", UI.Get(Function() My.MyProject.Forms.browser.status.Text))
        Assert.Empty(Listed())
        UI.Run(Sub() My.MyProject.Forms.browser.Button4.PerformClick())
        Assert.Equal("Select a concert and then click on delete button...", UI.LastBox())
    End Sub
End Class
