Imports System.IO

''' <summary>
''' Tests Dialog1's kriti search, reached from uploadalbum's Button17. Each test resets the sample
''' data and forms, then sets up the uploadalbum grid with the AlbumTests and EditTests helpers and
''' selects a row. It opens the dialog, searches by kriti, ragam and composer, and reads back the
''' result grid as "name/id" strings. Choosing a row with OK tags the selected uploadalbum row;
''' tests check that row's cells, the message boxes and the tracks table.
''' </summary>
Public Class SearchTests
    Public Sub New()
        Sample.Reset()
        UI.Fresh()
    End Sub

    Private Shared Function Dialog() As Ralsanex.Dialog1
        Return My.MyProject.Forms.Dialog1
    End Function

    ''' <summary>Opens Dialog1 with uploadalbum's Button17 on the current row of uploadalbum.</summary>
    Private Shared Sub OpenSearch()
        ' Post rather than Run. The click opens Dialog1 and does not return while it stays open,
        ' so waiting on it would block the test thread, and WaitFor then watches for the dialog to
        ' appear.
        UI.Post(Sub() AlbumTests.Form().Button17.PerformClick())
        UI.WaitFor(Function() Dialog().Visible)
    End Sub

    Private Shared Function Search(ByVal krithi As String, Optional ByVal ragam As String = "", Optional ByVal composer As String = "") As String()
        UI.Run(Sub()
                   Dialog().TextBox1.Text = krithi
                   Dialog().TextBox2.Text = ragam
                   Dialog().TextBox3.Text = composer
                   Dialog().Button1.PerformClick()
               End Sub)
        ' Each result row becomes column 1 "/" column 4, e.g. "nagumOmu/2". The id part is what OK
        ' appends as the tagged row's last cell, "|3" for rAma nI samAnamevaru.
        Return UI.Get(Function() Dialog().grid.Rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(r.Cells(1).Value) & "/" & CStr(r.Cells(4).Value)).ToArray())
    End Function

    ''' <summary>Chooses the result row and clicks OK, which returns to uploadalbum.</summary>
    Private Shared Sub Ok(ByVal row As Integer)
        UI.Run(Sub()
                   Dialog().grid.CurrentCell = Dialog().grid(1, row)
                   Dialog().OK_Button.PerformClick()
               End Sub)
        ' Hidden and no longer modal means the dialog's modal loop has ended and the posted
        ' Button17 click has returned.
        UI.WaitFor(Function() Not Dialog().Visible AndAlso Not Dialog().Modal)
    End Sub

    Private Shared Function Tracks() As List(Of String)
        Return Sample.Query("SELECT `CONCERT_ID`, `REF_NO`, `TRACK_NO` FROM `tracks` ORDER BY `TRACK_NO`")
    End Function

    <Fact>
    Public Sub SearchFindsKritisAndOkTagsANewRow()
        AlbumTests.OpenNew()
        Directory.CreateDirectory(AlbumTests.Local)
        File.WriteAllText(Path.Combine(AlbumTests.Local, "a.mp3"), "a")
        AlbumTests.AddConcert("Carnatic", "season2026")
        AlbumTests.AddFiles("a.mp3")
        UI.Run(Sub() AlbumTests.Form().grid.CurrentCell = AlbumTests.Form().grid(0, 0))
        OpenSearch()
        Assert.Equal({"endaro mahAnubhAvulu/1"}, Search("endaro mah"))
        ' Matching is partial in each box: "a" with composer "Tyag" finds three kritis.
        Assert.Equal({"endaro mahAnubhAvulu/1", "nagumOmu/2", "rAma nI samAnamevaru/3"}, Search("a", composer:="Tyag"))
        Assert.Equal({"rAma nI samAnamevaru/3"}, Search("a", ragam:="khara", composer:="Tyagaraja"))
        Ok(0)
        Assert.Equal("01|a.mp3|--To be uploaded--|rAma nI samAnamevaru|kharaharapriya|Tyagaraja|" & Path.Combine(AlbumTests.Local, "a.mp3") & "|3", AlbumTests.Cells(0))
        ' Tagging a row that is only to be uploaded leaves the tracks table untouched.
        Assert.Empty(Tracks())
    End Sub

    <Fact>
    Public Sub SearchRefusesAnEmptyNameAndTellsOfNoneAndOfMany()
        ' Adds 21 kritis, ids 101 to 121, named "kriti 1" to "kriti 21", one per seq value of
        ' seq_1_to_21.
        Sample.Exec("INSERT INTO `kritis` SELECT 100 + `seq`, 'Anon', CONCAT('kriti ', `seq`), 'todi' FROM seq_1_to_21")
        AlbumTests.OpenNew()
        AlbumTests.AddConcert("Carnatic", "season2026")
        OpenSearch()
        ' A name of only spaces is refused like an empty one.
        Search("  ")
        Assert.Equal("Krithi name is mandatory!", UI.LastBox())
        Assert.Empty(Search("no such krithi"))
        Assert.StartsWith("Your query returned no results", UI.LastBox())
        ' All 21 rows are still shown, with a warning that the query passed 20.
        Assert.Equal(21, Search("kriti ").Length)
        Assert.StartsWith("Your query has returned more than 20 entries!", UI.LastBox())
    End Sub

    <Fact>
    Public Sub OkOnAServerRowInsertsAnUntaggedTrackAndUpdatesATaggedOne()
        For Each f In {"01-a.mp3", "02-b.mp3"}
            File.WriteAllText(Path.Combine(Sample.Home, "academy2009", f), f)
        Next
        ' The files this test wrote in the home folder are handed to the uploader's account before
        ' the grid loads them.
        Sample.Chown()
        Sample.Exec("INSERT INTO `tracks` (`CONCERT_ID`, `UPLOADER`, `REF_NO`, `TRACK_NO`) VALUES ('C0001', 1, 1, 1)")
        EditTests.LoadTracks()
        For Each row In {1, 0}
            UI.Run(Sub() AlbumTests.Form().grid.CurrentCell = AlbumTests.Form().grid(0, row))
            OpenSearch()
            Search("nagu")
            Ok(0)
        Next
        ' Track 1 began tagged with refno 1 and track 2 untagged. Choosing nagumOmu on both rows
        ' updates track 1 to refno 2 and inserts track 2 with refno 2.
        Assert.Equal({"C0001,2,1", "C0001,2,2"}, Tracks())
    End Sub
End Class
