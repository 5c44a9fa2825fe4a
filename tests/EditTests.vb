Imports System.IO

Public Class EditTests
    ''' <summary>
    ''' C0001's folder in the sample server tree.
    ''' </summary>
    Private Shared ReadOnly Folder As String = Path.Combine(Sample.Home, "academy2009")

    Public Sub New()
        Sample.Reset()
        UI.Fresh()
    End Sub

    Private Shared Function Form() As Ralsanex.uploadalbum
        Return AlbumTests.Form()
    End Function

    ''' <summary>Opens the browser's row for editing and waits for uploadalbum's timer to finish.</summary>
    Public Shared Sub OpenEdit(ByVal row As Integer)
        BrowserTests.LogIn()
        UI.Run(Sub()
                   Dim b = My.MyProject.Forms.browser
                   b.grid.CurrentCell = b.grid(1, row)
                   b.Button1.PerformClick()
               End Sub)
        ' Loading is taken as done once the form's non-public tmr property yields a disabled
        ' Timer; reflection reaches it because it isn't public.
        UI.WaitFor(Function() Not DirectCast(Form().GetType().GetProperty("tmr", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(Form()), Timer).Enabled)
    End Sub

    ''' <summary>Puts two files in C0001's folder, the first tagged with kriti 1 by a tracks row.</summary>
    Private Shared Sub TwoServerFiles(ByVal tagged As Boolean)
        ' The two mp3 files become grid rows. readme.txt gets none.
        For Each f In {"01-endaro mahAnubhAvulu-shrI.mp3", "02-x.mp3", "readme.txt"}
            File.WriteAllText(Path.Combine(Folder, f), f)
        Next
        Sample.Chown()
        ' REF_NO 1 with TRACK_NO 1 ties kriti 1 to the file numbered 01.
        If tagged Then Sample.Exec("INSERT INTO `tracks` (`CONCERT_ID`, `UPLOADER`, `REF_NO`, `TRACK_NO`) VALUES ('C0001', 1, 1, 1)")
    End Sub

    ''' <summary>Opens C0001 for editing, saves with no change and answers Yes to edit the tracks.</summary>
    Public Shared Sub LoadTracks()
        ' Row 2 of the browser is C0001, the concert whose folder is academy2009.
        OpenEdit(2)
        UI.Run(Sub() Form().Button11.PerformClick())
    End Sub

    Private Shared Function Tracks() As List(Of String)
        Return Sample.Query("SELECT `CONCERT_ID`, `UPLOADER`, `REF_NO`, `TRACK_NO` FROM `tracks` ORDER BY `TRACK_NO`")
    End Function

    Private Shared Sub Choose(ByVal row As Integer)
        UI.Run(Sub() Form().grid.CurrentCell = Form().grid(0, row))
    End Sub

    <Fact>
    Public Sub EditLoadsTheAlbumAndSavesOnlyTheChangedFields()
        OpenEdit(1)
        ' Row 1 is C0002. Its stored fields are loaded into the combos and text boxes, and its
        ' folder is shown as ./ngs2010.
        Assert.Equal({"Carnatic", "Instrumental", "Narada Gana Sabha", "Lalgudi Jayaraman", "Umayalpuram Sivaraman", "./ngs2010"},
                     UI.Get(Function() {CStr(Form().ComboBox1.SelectedItem), CStr(Form().ComboBox2.SelectedItem), Form().TextBox1.Text, CStr(Form().ComboBox3.SelectedItem), CStr(Form().ComboBox6.SelectedItem), Form().TextBox4.Text}))
        ' Yes confirms saving the changed details and No declines editing the tracks, in the order
        ' the boxes appear.
        UI.Answers.Enqueue(DialogResult.Yes)
        UI.Answers.Enqueue(DialogResult.No)
        UI.Run(Sub()
                   Form().TextBox1.Text = "Music Academy"
                   Form().Button11.PerformClick()
               End Sub)
        ' The first box shows the update with VENUE set to the new value.
        Assert.Contains("`VENUE`='Music Academy'" & vbCr & vbCr & vbCr, UI.Boxes(0))
        ' Fields left alone, such as the date and category, keep their stored values.
        Assert.Equal({"Music Academy,Instrumental,01/10/2010,Lalgudi Jayaraman"}, Sample.Query("SELECT `VENUE`, `CONCERT_CATEGORY`, `CONCERT_DATE`, `MAIN_ARTIST1` FROM `albums` WHERE `UPLOADER`=1 AND `CONCERT_ID`='C0002'"))
        Assert.True(UI.Get(Function() My.MyProject.Forms.browser.Visible))
    End Sub

    <Fact>
    Public Sub UnchangedDetailsGoStraightToTheTracksQuestion()
        OpenEdit(1)
        UI.Answers.Enqueue(DialogResult.No)
        UI.Run(Sub() Form().Button11.PerformClick())
        ' With nothing changed, no save question comes; only the tracks question does.
        Assert.Single(UI.Boxes)
        Assert.StartsWith("Do you wish to edit the list of track?", UI.Boxes(0))
    End Sub

    <Fact>
    Public Sub LoadTracksTagsTheFilesThatHaveTracksRows()
        TwoServerFiles(tagged:=True)
        LoadTracks()
        Assert.Equal(2, UI.Get(Function() Form().grid.RowCount))
        ' Row 01 matches its tracks row, so it shows kriti 1's names. Row 02 has no tracks row and
        ' shows -1.
        Assert.Equal("01|--File exists (tagged)--|01-endaro mahAnubhAvulu-shrI.mp3|endaro mahAnubhAvulu|shrI|Tyagaraja|server|1", AlbumTests.Cells(0))
        Assert.Equal("02|--File exists (untagged)--|02-x.mp3|--No tag--|--No tag--|--No tag--|server|-1", AlbumTests.Cells(1))
    End Sub

    <Fact>
    Public Sub RetagUpdatesOrInsertsTheTrackAndRenamesTheFile()
        TwoServerFiles(tagged:=True)
        LoadTracks()
        For Each row In {0, 1}
            Choose(row)
            ' Button13 comes before each Tag. The retag updates row 0's existing track and inserts
            ' one for row 1, both with kriti 2, and renames each file after the new krithi and
            ' ragam.
            UI.Run(Sub() Form().Button13.PerformClick())
            AlbumTests.Tag("Tyagaraja", "AbhEri", "nagumOmu")
        Next
        Assert.Equal({"C0001,1,2,1", "C0001,1,2,2"}, Tracks())
        Assert.Equal({"01-nagumOmu-AbhEri.mp3", "02-nagumOmu-AbhEri.mp3", "readme.txt"}, AlbumTests.ServerFiles("academy2009"))
        Assert.Equal("02|--File exists (tagged)--|02-nagumOmu-AbhEri.mp3|nagumOmu|AbhEri|Tyagaraja|server|2", AlbumTests.Cells(1))
        ' With the tracks rows gone, retagging row 0 fails: the form reports a refresh error and
        ' the file keeps its name.
        Sample.Exec("DELETE FROM `tracks`")
        Choose(0)
        UI.Run(Sub() Form().Button13.PerformClick())
        AlbumTests.Tag("Tyagaraja", "shrI", "endaro mahAnubhAvulu")
        Assert.Equal("Error while trying to Refresh details! Please try again...", UI.LastBox())
        Assert.Equal({"01-nagumOmu-AbhEri.mp3", "02-nagumOmu-AbhEri.mp3", "readme.txt"}, AlbumTests.ServerFiles("academy2009"))
    End Sub

    <Fact>
    Public Sub RenameTakesAnUntaggedFileAndRefusesATaggedOne()
        TwoServerFiles(tagged:=True)
        LoadTracks()
        ' The first queued action cancels the rename dialog; the second types the new name and
        ' accepts.
        UI.Dialogs.Enqueue(Sub(f) f.CancelButton.PerformClick())
        UI.Dialogs.Enqueue(Sub(f)
                               f.Controls.OfType(Of TextBox)().First().Text = "Raga: Todi"
                               f.AcceptButton.PerformClick()
                           End Sub)
        Choose(1)
        UI.Run(Sub() Form().Button15.PerformClick())
        ' The cancelled rename left every name as it was.
        Assert.Equal({"01-endaro mahAnubhAvulu-shrI.mp3", "02-x.mp3", "readme.txt"}, AlbumTests.ServerFiles("academy2009"))
        UI.Run(Sub()
                   ' CellContentClick on column 1 of row 1 is raised before the second rename.
                   UI.Raise(Form().grid, "CellContentClick", New DataGridViewCellEventArgs(1, 1))
                   Form().Button15.PerformClick()
               End Sub)
        ' "Raga: Todi" becomes 02-Raga_Todi.mp3: the 02- prefix and .mp3 are kept, and the grid's
        ' file name cell follows.
        Assert.Equal({"01-endaro mahAnubhAvulu-shrI.mp3", "02-Raga_Todi.mp3", "readme.txt"}, AlbumTests.ServerFiles("academy2009"))
        Assert.Equal("02-Raga_Todi.mp3", UI.Get(Function() CStr(Form().grid(2, 1).Value)))
        Choose(0)
        UI.Run(Sub() Form().Button15.PerformClick())
        ' Row 0 has a tracks row, so renaming it is refused.
        Assert.Equal("You cannot rename this file! It is a tagged file!", UI.LastBox())
    End Sub

    <Fact>
    Public Sub DeleteRemovesTheServerFileAndItsTrack()
        TwoServerFiles(tagged:=True)
        LoadTracks()
        Choose(0)
        ' Deleting the tagged row removes its file, its tracks row and its grid row. The untagged
        ' 02-x.mp3 goes next, with no track to remove.
        UI.Run(Sub() Form().Button3.PerformClick())
        Assert.Equal({"02-x.mp3", "readme.txt"}, AlbumTests.ServerFiles("academy2009"))
        Assert.Empty(Tracks())
        Assert.Equal(1, UI.Get(Function() Form().grid.RowCount))
        UI.Run(Sub() Form().Button3.PerformClick())
        Assert.Equal({"readme.txt"}, AlbumTests.ServerFiles("academy2009"))
        Assert.Equal(0, UI.Get(Function() Form().grid.RowCount))
    End Sub

    <Fact>
    Public Sub UntagDeletesTheTrack()
        TwoServerFiles(tagged:=True)
        LoadTracks()
        Choose(0)
        ' Untagging a server row deletes its tracks row at once and shows the row as untagged,
        ' with -1.
        UI.Run(Sub() Form().Button14.PerformClick())
        Assert.Empty(Tracks())
        Assert.Equal("01|--File exists (untagged)--|01-endaro mahAnubhAvulu-shrI.mp3|--No tag--|--No tag--|--No tag--|server|-1", AlbumTests.Cells(0))
    End Sub

    <Fact>
    Public Sub NewFilesUploadUnderTheSameConcert()
        ' This class never creates Local itself; CreateDirectory leaves an existing folder as it
        ' is.
        Directory.CreateDirectory(AlbumTests.Local)
        File.WriteAllText(Path.Combine(AlbumTests.Local, "new.flac"), "new")
        TwoServerFiles(tagged:=True)
        LoadTracks()
        AlbumTests.AddFiles("new.flac")
        ' The added file is row 2, after the two server rows.
        Choose(2)
        AlbumTests.Tag("Muthuswami Dikshitar", "hamsadhwani", "vAtApi gaNapatim")
        UI.Answers.Enqueue(DialogResult.No)
        UI.Run(Sub() Form().Button4.PerformClick())
        UI.WaitFor(Function() My.MyProject.Forms.browser.Visible)
        ' The new file takes the next number, 03. Its track gets TRACK_NO 3 with kriti 4, beside
        ' the untouched first track.
        Assert.Contains("03-vAtApi gaNapatim-hamsadhwani.flac", AlbumTests.ServerFiles("academy2009"))
        Assert.Equal({"C0001,1,1,1", "C0001,1,4,3"}, Tracks())
    End Sub
End Class
