' Collects a concert album's details and audio files, records them in a MySQL database and uploads
' the files over SFTP. Drop-down lists are filled from the database on first focus or click. The
' composer, ragam and kriti boxes chain, so each choice refills the next box and finally supplies
' a reference number for a grid row. Button1 validates the form, derives a concert ID and inserts
' the album row, then swaps which group box is enabled. Button4 reuses that ID and uploader to
' insert one track row per grid row, creating the remote folder path first and uploading each
' file. All steps share one connection and one command object, so parameters set by one step stay
' visible to the next query until something clears them.
Imports System.Text.RegularExpressions

Namespace Ralsanex
Public Class Form1


    ''' <summary>
    ''' End stops the whole application when this form closes, not just the form.
    ''' </summary>
    Private Sub Form1_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        End
    End Sub
    Dim ex As Exception
    Dim flistarr As ArrayList
    ''' <summary>
    ''' Declared WithEvents so the transfer start, progress and end handlers below update the status
    ''' bar and progress bar during Put. The instance is replaced each time a new connection is
    ''' opened.
    ''' </summary>
    WithEvents sftp As Tamir.SharpSsh.Sftp
    Dim cpath As String = "./"

    ' Declare a connection
    Dim conn As New MySql.Data.MySqlClient.MySqlConnection
    ' Declare a Command object
    Dim cmd As New MySql.Data.MySqlClient.MySqlCommand
    Dim reader As MySql.Data.MySqlClient.MySqlDataReader
    Dim sql, query, conid As String
    Dim pth, dirpath, basedir As String
    ''' <summary>
    ''' One flag per lazily filled list, so each query runs once: 0 concert type, 1 category, 2 to 8
    ''' the artist and instrument boxes, 9 composers.
    ''' </summary>
    Dim populated() As Boolean = {False, False, False, False, False, False, False, False, False, False}
    Dim scomposer, skriti, sragam, srefno As String
    Dim datalist(13) As String
    ''' <summary>
    ''' Read when this form instance is created, so the login form must already hold the user name
    ''' by then.
    ''' </summary>
    Dim usr As String = login.UsernameTextBox.Text
    ''' <summary>
    ''' i is the index of the next grid row to fill. upldr holds the UPLOADER value looked up in
    ''' Button1 and reused for every track row.
    ''' </summary>
    Dim i, upldr As Integer
    ''' <summary>
    ''' Character class matching colon, double quote, asterisk, question mark, angle brackets, pipe,
    ''' CR and LF. Runs of these are removed from folder names.
    ''' </summary>
    Dim illegalfilename As String = "[\:""*?<>|\r\n]+"

    Private Sub Form1_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        browser.Hide()
        Me.Focus()
        Me.Text = "Upload Album - Ralsanex"

        ComboBox10.SelectedIndex = 0

        status.Text = "Connected to server as " & usr
        ' Grid rows are addressed by this counter, so it starts at zero with the empty grid.
        i = 0
        Timer1.Enabled = True
    End Sub


    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        ' The composer list is filled from the kritis table the first time files are added, so the
        ' composer box is ready before a track is described.
        If populated(9) = False Then populate("COMPOSER", ComboBox11, "kritis")
        populated(9) = True
        Dim fname As String

        Dim OpenFileDlg As New OpenFileDialog
        With OpenFileDlg
            .Title = "Select file(s) to upload - Ralsanex"
            .Filter = "MP3 File(s)|*.mp3|WMA Files(s)|*.wma"
            .Multiselect = True
            If .ShowDialog() = Windows.Forms.DialogResult.OK Then
                For Each fname In .FileNames

                    ' Each chosen file gets a new row: column 0 shows the file name, column 2
                    ' keeps the full path that Button4 uploads. Columns 1 and 3 are filled later
                    ' by Button5.
                    grid.Rows.Add()
                    grid.Item(2, i).Value = fname
                    grid.Item(0, i).Value = System.IO.Path.GetFileName(fname)
                    i += 1
                Next
                ' Uploading is only possible once at least one file has been added.
                Button4.Enabled = True

            End If
        End With
    End Sub

    ''' <summary>
    ''' Fills combo with the distinct non-blank values of one albums column, sorted. It opens and
    ''' closes the shared connection around the read.
    ''' </summary>
    Private Sub populate(ByVal field As String, ByVal combo As ComboBox)
        Me.Cursor = Cursors.WaitCursor
        dbconn(1)
        cmd.CommandText = "SELECT DISTINCT `" & field & "` FROM `albums` ORDER BY `" & field & "`"
        reader = cmd.ExecuteReader()

        While reader.Read()
            ' Values that are empty or whitespace are skipped, so blank database entries never
            ' appear as choices.
            If Trim(reader.Item(0)) <> "" Then
                combo.Items.Add(reader.Item(0))
            End If

        End While
        reader.Close()
        dbconn(0)
        Me.Cursor = Cursors.Arrow
    End Sub
    ''' <summary>
    ''' Same as the two-argument form but reads from the given table instead of albums.
    ''' </summary>
    Private Sub populate(ByVal field As String, ByVal combo As ComboBox, ByVal tbl As String)
        Me.Cursor = Cursors.WaitCursor
        dbconn(1)
        cmd.CommandText = "SELECT DISTINCT `" & field & "` FROM `" & tbl & "` ORDER BY `" & field & "`"
        reader = cmd.ExecuteReader()
        While reader.Read()
            If Trim(reader.Item(0)) <> "" Then
                combo.Items.Add(reader.Item(0))
            End If

        End While
        reader.Close()
        dbconn(0)
        Me.Cursor = Cursors.Arrow
    End Sub
    ''' <summary>
    ''' The WHERE text is used as given and no ORDER BY is added, so callers put any sorting in
    ''' cond. Any @ names in cond must already be in cmd.Parameters.
    ''' </summary>
    Private Sub populate(ByVal field As String, ByVal combo As ComboBox, ByVal tbl As String, ByVal cond As String)
        Me.Cursor = Cursors.WaitCursor
        dbconn(1)
        cmd.CommandText = "SELECT DISTINCT `" & field & "` FROM `" & tbl & "` WHERE " & cond
        reader = cmd.ExecuteReader()
        While reader.Read()
            If Trim(reader.Item(0)) <> "" Then
                combo.Items.Add(reader.Item(0))
            End If

        End While
        reader.Close()
        dbconn(0)
        Me.Cursor = Cursors.Arrow
    End Sub
    ''' <summary>
    ''' act 0 closes the connection; any other value sets the connection string, opens it and binds
    ''' cmd to it. Errors are only shown in a message box, so callers carry on after a failed open
    ''' or close.
    ''' </summary>
    Public Sub dbconn(ByVal act As Integer)
        Try
            If act = 0 Then
                status.Text = "Disconnecting from database"
                conn.Close()
            Else
                status.Text = "Connecting to database"
                conn.ConnectionString = "server=203.0.113.10;uid=demouser;pwd=YOUR_DB_PASSWORD;database=demouser"
                conn.Open()
                cmd.CommandType = CommandType.Text
                cmd.Connection = conn
            End If
        Catch ex As Exception
            MsgBox(ex.Message)

        End Try
    End Sub

    Private Sub Form1_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown

    End Sub

    Private Sub ComboBox2_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox2.GotFocus

        ' Each box below follows this pattern: on first focus it loads the distinct values of its
        ' albums column, then its flag stops later reloads.
        If populated(1) = False Then populate("CONCERT_CATEGORY", sender)
        populated(1) = True
    End Sub

    Private Sub ComboBox3_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox3.GotFocus
        If populated(2) = False Then populate("MAIN_ARTIST1", sender)
        populated(2) = True
    End Sub

    Private Sub ComboBox4_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox4.GotFocus
        If populated(3) = False Then populate("MAIN_ARTIST2", sender)
        populated(3) = True
    End Sub

    Private Sub ComboBox5_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox5.GotFocus
        If populated(4) = False Then populate("VIOLIN", sender)
        populated(4) = True
    End Sub

    Private Sub ComboBox6_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox6.GotFocus
        If populated(5) = False Then populate("MRUDANGAM", sender)
        populated(5) = True
    End Sub

    Private Sub ComboBox7_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox7.GotFocus
        If populated(6) = False Then populate("GHATAM", sender)
        populated(6) = True
    End Sub

    Private Sub ComboBox8_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox8.GotFocus
        If populated(7) = False Then populate("KANJIRA", sender)
        populated(7) = True
    End Sub

    Private Sub ComboBox9_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox9.GotFocus
        If populated(8) = False Then populate("MORSING", sender)
        populated(8) = True
    End Sub

    ''' <summary>
    ''' An item that is not in the list asks for the composer by input box instead and leaves the
    ''' ragam list as it was.
    ''' </summary>
    Private Sub ComboBox11_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox11.SelectedIndexChanged
        If ComboBox11.Items.IndexOf(ComboBox11.SelectedItem) >= 0 Then
            ComboBox12.Items.Clear()
            cmd.Parameters.Clear()
            ' Appending an empty string turns a Nothing selection into an empty string before it
            ' is bound.
            cmd.Parameters.AddWithValue("@composer", ComboBox11.SelectedItem & "")
            ' Ragams are limited to those recorded for the chosen composer.
            populate("RAGAM", ComboBox12, "kritis", "`COMPOSER`=@composer")
            scomposer = ComboBox11.SelectedItem
        Else
            scomposer = InputBox("The selected item is not present in the composers' list")
        End If

    End Sub

    Private Sub ComboBox13_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox13.SelectedIndexChanged
        If ComboBox13.Items.IndexOf(ComboBox13.SelectedItem) >= 0 Then
            skriti = ComboBox13.SelectedItem
            ' ComboBox13 and ComboBox14 are filled by two queries with one entry per song name,
            ' ordered by that name. This takes the reference number at the same position as the
            ' chosen song.
            srefno = ComboBox14.Items(ComboBox13.SelectedIndex)
        Else
            skriti = InputBox("The selected item is not present in the kritis' list")
        End If
    End Sub

    ''' <summary>
    ''' Writes a description for the selected grid row, formed as reference number, kriti, ragam and
    ''' composer, for example "12. K - R - C". Column 3 keeps the bare reference number that Button4
    ''' stores as REF_NO.
    ''' </summary>
    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click
        grid.Item(1, grid.CurrentRow.Index).Value = srefno & ". " & skriti & " - " & sragam & " - " & scomposer
        grid.Item(3, grid.CurrentRow.Index).Value = srefno
    End Sub

    ''' <summary>
    ''' Refills both the kriti list and the hidden reference list for the current composer and
    ''' ragam. The matching order of the two lists is what ComboBox13's handler relies on.
    ''' </summary>
    Private Sub ComboBox12_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox12.SelectedIndexChanged
        If ComboBox12.Items.IndexOf(ComboBox12.SelectedItem) >= 0 Then
            ComboBox13.Items.Clear()
            ComboBox14.Items.Clear()
            cmd.Parameters.Clear()
            cmd.Parameters.AddWithValue("@composer", ComboBox11.SelectedItem & "")
            cmd.Parameters.AddWithValue("@ragam", ComboBox12.SelectedItem & "")
            populate("KRITI", ComboBox13, "kritis", "`COMPOSER`=@composer AND `RAGAM`=@ragam ORDER BY `KRITI`")
            ' MIN(REF_NO) grouped by KRITI keeps one reference number per kriti, so this list
            ' lines up entry for entry with ComboBox13.
            populate("REF_NO", ComboBox14, "kritis", "`REF_NO` IN (SELECT MIN(`REF_NO`) FROM `kritis` WHERE `COMPOSER`=@composer AND `RAGAM`=@ragam GROUP BY `KRITI`) ORDER BY `KRITI`")
            sragam = ComboBox12.SelectedItem
        Else
            sragam = InputBox("The selected item is not present in the ragam' list")
        End If

    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim comm
        Dim slno As Integer = 0
        Dim sqlquery As String
        Dim valpart As String
        ' savedata returns the text "False" when a mandatory field is missing. Otherwise it
        ' returns the placeholder list @d0 to @d13 and binds their values.
        comm = savedata()
        If Not comm = "False" Then
            Button1.Enabled = False
            dbconn(1)
            ' Counts this user's existing albums of the same type, so the next concert ID
            ' continues that user's numbering for that type.
            query = "SELECT count(CONCERT_ID) FROM `albums` WHERE `CONCERT_TYPE`=@type AND `USER`=@user"
            cmd.CommandText = query
            cmd.Parameters.Clear()
            cmd.Parameters.AddWithValue("@type", ComboBox1.SelectedItem & "")
            cmd.Parameters.AddWithValue("@user", usr)
            reader = cmd.ExecuteReader()
            Dim slnoo As Integer
            While reader.Read()
                ' The count plus one is padded to four digits after the type letter. For example,
                ' 7 earlier Carnatic albums give "C0008".
                slnoo = reader.Item(0) + 1
                conid = cidprefix(ComboBox1.SelectedItem) & "" & slnoo.ToString.PadLeft(4, "0")
            End While
            reader.Close()
            Label16.Text = "Concert ID: " & conid
            ' This query uses the @user parameter still bound from the count query above.
            query = "SELECT `UPLOADER` FROM `folders` WHERE `folder`=@user"
            cmd.CommandText = query
            reader = cmd.ExecuteReader()
            While reader.Read()
                upldr = reader.Item(0)
            End While
            reader.Close()
            dbconn(0)
            ' The album address is built from the user name and the folder path typed in TextBox4.
            Dim burl As String = "http://www.music-share.example/" & usr & "/" & TextBox4.Text

            sqlquery = "INSERT INTO `albums` (`UPLOADER`, `CONCERT_ID`, `CONCERT_TYPE`, `CONCERT_CATEGORY`, `VENUE`, `CONCERT_DATE`, `DESCRIPTION`, `MAIN_ARTIST1`, `MAIN_ARTIST2`, `VIOLIN`, `MRUDANGAM`, `GHATAM`, `KANJIRA`, `MORSING`, `OTHER`, `MEDIA`, `ALBUM_URL`, `DT_ADDED`, `USER`) VALUES ("
            valpart = ""
            ' Calling savedata again clears every parameter and rebinds @d0 to @d13. That is why
            ' @user is added again below, with the other values only this insert needs.
            valpart = sqlquery & "@upldr,@conid," & savedata() & ",@url,@date,@user)"
            cmd.Parameters.AddWithValue("@upldr", upldr)
            cmd.Parameters.AddWithValue("@conid", conid)
            cmd.Parameters.AddWithValue("@url", burl)
            cmd.Parameters.AddWithValue("@date", Date.Today.ToShortDateString)
            cmd.Parameters.AddWithValue("@user", usr)
            ' Only the statement text with its placeholders is written to the desktop file. The
            ' bound values are not included.
            IO.File.WriteAllText(My.Computer.FileSystem.SpecialDirectories.Desktop & "\insert query.txt", valpart)
            Try
                dbconn(1)
                cmd.CommandText = valpart
                reader = cmd.ExecuteReader()
                ' A single affected row counts as success.
                If reader.RecordsAffected = 1 Then
                    MsgBox("Album successfully added")
                Else
                    MsgBox("Album addition unsuccessful")
                End If
                reader.Close()
                dbconn(0)
            Catch ex As Exception
                MsgBox("Error while trying to add album to database. Please send the below given message to admin for further details." & Chr(13) & "'" & ex.Message & "'")
                dbconn(0)
            End Try
            Button1.Enabled = True
            ' Album details are locked and the track step is enabled, so Button4 runs only after a
            ' concert ID exists.
            GroupBox1.Enabled = False
            GroupBox2.Enabled = True
        End If

    End Sub

    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click

        Me.Cursor = Cursors.WaitCursor

        status.Text = "Connecting to server..."
        ' This first connection only checks that the login works. It is closed before makedir,
        ' which opens its own.
        sftp = New Tamir.SharpSsh.Sftp("www.music-share.example", usr, login.PasswordTextBox.Text)
        status.Text = "Authenticating..."
        sftp.Connect()
        status.Text = "Authenticated..."
        dirpath = TextBox4.Text
        ' makedir opens its own connection.
        sftp.Close()
        makedir()
        Dim row As Integer = 0
        ' Loops over every grid index from 0 to RowCount - 1, in grid order.
        Dim tot As Integer = grid.RowCount - 1

        While row <= tot
            Dim slno As Integer
            pth = grid.Item(2, row).Value
            dbconn(1)
            Dim sql As String
            ' The next serial number is the current number of track rows plus one.
            cmd.CommandText = "SELECT count(SLNO) FROM `tracks`"
            reader = cmd.ExecuteReader()
            slno = 0
            While reader.Read()
                slno = reader.Item(0)
            End While
            reader.Close()
            sql = "INSERT INTO `tracks` (`SLNO`,`CONCERT_ID`, UPLOADER,`REF_NO`, `TRACK_NO`) VALUES (@slno,@conid,@uploader,@refno,@trackno)"
            cmd.CommandText = sql
            cmd.Parameters.Clear()
            cmd.Parameters.AddWithValue("@slno", slno + 1)
            cmd.Parameters.AddWithValue("@conid", conid)
            cmd.Parameters.AddWithValue("@uploader", upldr)
            cmd.Parameters.AddWithValue("@refno", grid.Item(3, row).Value)
            ' The track number is the row's position in the grid, starting at 1.
            cmd.Parameters.AddWithValue("@trackno", row + 1)
            Try
                reader = cmd.ExecuteReader()
                If reader.RecordsAffected <> 1 Then
                    MsgBox("Track addition unsuccessful")
                End If
            Catch ex As Exception
                ' A failed insert is reported, but the loop goes on and the file is still
                ' uploaded.
                MsgBox("Error while trying to add track to database. Please send the below given message to admin for further details." & Chr(13) & "'" & ex.Message & "'")
            End Try
            reader.Close()
            dbconn(0)
            ' Uploads the file whose path was stored in pth for this row, into the folder built by
            ' makedir.
            up()
            row += 1
        End While
        sftp.Close()
        Me.Cursor = Cursors.Arrow
        GroupBox1.Enabled = True
        ' Reverses the state set in Button1, so another album can be entered.
        GroupBox2.Enabled = False


    End Sub

    Private Function savedata()
        Dim coll As String = ""
        Dim i As Integer
        ' Concert type, category and main artist 1 are mandatory. Each check shows a message and
        ' returns "False" at once, before any parameter is bound.
        If Trim(ComboBox1.SelectedItem) <> "" And ComboBox1.SelectedIndex >= 0 Then datalist(0) = Trim(ComboBox1.SelectedItem) Else MsgBox("Please select the Concert Type. It is mandatory.") : coll = "False" : Return coll
        If Trim(ComboBox2.SelectedItem) <> "" And ComboBox2.SelectedIndex >= 0 Then datalist(1) = Trim(ComboBox2.SelectedItem) Else MsgBox("Please select the Concert Category. It is mandatory.") : coll = "False" : Return coll
        ' Optional fields are written only when they have a value. Because datalist is a field, a
        ' slot left untouched keeps whatever an earlier call stored there.
        If Trim(TextBox1.Text) <> "" Then datalist(2) = Trim(TextBox1.Text)
        ' The concert date is stored only when the picker holds a moment before now.
        If DateTimePicker1.Value < Now Then datalist(3) = Trim(DateTimePicker1.Value.ToShortDateString)
        If Trim(TextBox2.Text) <> "" Then datalist(4) = Trim(TextBox2.Text)
        If Trim(ComboBox3.SelectedItem) <> "" And ComboBox3.SelectedIndex >= 0 Then datalist(5) = Trim(ComboBox3.SelectedItem) Else MsgBox("Please select the Main Artist 1. It is mandatory.") : coll = "False" : Return coll
        If Trim(ComboBox4.SelectedItem) <> "" Then datalist(6) = Trim(ComboBox4.SelectedItem)
        If Trim(ComboBox5.SelectedItem) <> "" Then datalist(7) = Trim(ComboBox5.SelectedItem)
        If Trim(ComboBox6.SelectedItem) <> "" Then datalist(8) = Trim(ComboBox6.SelectedItem)
        If Trim(ComboBox7.SelectedItem) <> "" Then datalist(9) = Trim(ComboBox7.SelectedItem)
        If Trim(ComboBox8.SelectedItem) <> "" Then datalist(10) = Trim(ComboBox8.SelectedItem)
        If Trim(ComboBox9.SelectedItem) <> "" Then datalist(11) = Trim(ComboBox9.SelectedItem)
        If Trim(TextBox3.Text) <> "" Then datalist(12) = Trim(TextBox3.Text)
        ' The media choice is stored as a single letter. Any other selection leaves slot 13
        ' unchanged.
        Select Case ComboBox10.SelectedItem
            Case "Audio"
                datalist(13) = "A"
            Case "Video"
                datalist(13) = "V"
            Case "Mixed"
                datalist(13) = "M"
        End Select
        cmd.Parameters.Clear()
        For i = 0 To datalist.Length - 1
            ' Builds "@d0,@d1,...,@d13" with commas between names, binding each slot and turning
            ' Nothing into an empty string.
            coll = coll & "@d" & i
            cmd.Parameters.AddWithValue("@d" & i, datalist(i) & "")
            If i < (datalist.Length - 1) Then coll = coll & ","
        Next
        Return coll
    End Function
    ''' <summary>
    ''' Maps a concert type to the letter that starts the concert ID. Unlisted types fall back to
    ''' "O", the same as "Other".
    ''' </summary>
    Private Function cidprefix(ByVal ctp As String)
        Dim id As String
        Select Case ctp
            Case "Carnatic"
                id = "C"
            Case "Jugalbandi"
                id = "J"
            Case "Devotional"
                id = "D"
            Case "LecDem"
                id = "L"
            Case "M.Discourse"
                id = "M"
            Case "Hindustani"
                id = "H"
            Case "Other"
                id = "O"
            Case Else
                id = "O"
        End Select
        Return id
    End Function

    Private Sub sftp_OnTransferEnd(ByVal src As String, ByVal dst As String, ByVal transferredBytes As Integer, ByVal totalBytes As Integer, ByVal message As String) Handles sftp.OnTransferEnd
        ProgressBar1.Value = 0
        status.Text = "Completed File Upload: '" & IO.Path.GetFileName(pth) & "'"
    End Sub

    Private Sub sftp_OnTransferProgress(ByVal src As String, ByVal dst As String, ByVal transferredBytes As Integer, ByVal totalBytes As Integer, ByVal message As String) Handles sftp.OnTransferProgress
        ' The percentage is rounded when stored. For example, 512 of 2048 bytes gives 25.
        ProgressBar1.Value = (transferredBytes / totalBytes) * 100
        status.Text = "File Upload Progress: '" & IO.Path.GetFileName(pth) & "' - " & ProgressBar1.Value & "%"
    End Sub

    Private Sub sftp_OnTransferStart(ByVal src As String, ByVal dst As String, ByVal transferredBytes As Integer, ByVal totalBytes As Integer, ByVal message As String) Handles sftp.OnTransferStart
        status.Text = "Starting File Upload: '" & IO.Path.GetFileName(pth) & "'"
        ProgressBar1.Value = 0
    End Sub
    ''' <summary>
    ''' Opens its own connection and walks the slash-separated folder path, creating each missing
    ''' level under the previous one. It leaves basedir as the full relative path, so "a/b" ends as
    ''' "./a/b/".
    ''' </summary>
    Private Function makedir()
        status.Text = "Connecting to server..."
        sftp = New Tamir.SharpSsh.Sftp("www.music-share.example", usr, login.PasswordTextBox.Text)
        status.Text = "Authenticating..."
        sftp.Connect()
        status.Text = "Authenticated..."

        Dim arr(10) As String
        basedir = "./"
        arr = dirpath.Split("/")
        For Each dirr As String In arr
            ' Empty segments, as from a leading, trailing or doubled slash, are skipped.
            If Trim(dirr) <> "" Then
                Regex.Replace(dirr, illegalfilename, "", RegexOptions.IgnorePatternWhitespace)
                Dim flist As ArrayList = sftp.GetFileList(basedir)
                ' A level is created only when the listing of the current folder does not contain
                ' that name.
                If flist.Contains(dirr) Then
                    basedir = basedir & dirr & "/"
                Else
                    status.Text = "Creating Path: '" & basedir & dirr & "'"
                    Try
                        sftp.Mkdir(basedir & dirr)
                    Catch
                    End Try
                    basedir = basedir & dirr & "/"
                End If
            End If
        Next
        sftp.Close()
        Return True

    End Function

    Private Sub TextBox4_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox4.LostFocus
        ' Strips the characters matched by illegalfilename as soon as the folder box loses focus,
        ' before the path is used in the album address or folder creation.
        TextBox4.Text = Regex.Replace(TextBox4.Text, illegalfilename, "", RegexOptions.IgnorePatternWhitespace)
    End Sub

    ''' <summary>
    ''' Opens a fresh connection for each file and puts it under basedir with its original file
    ''' name, so makedir must have set basedir first.
    ''' </summary>
    Private Sub up()

        status.Text = "Connecting to server..."
        sftp = New Tamir.SharpSsh.Sftp("www.music-share.example", usr, login.PasswordTextBox.Text)
        status.Text = "Authenticating..."
        sftp.Connect()
        status.Text = "Authenticated..."
        sftp.Put(pth, "./" & basedir & IO.Path.GetFileName(pth))
        sftp.Close()

    End Sub

    ''' <summary>
    ''' The concert type list is filled on the first click rather than on focus, unlike the other
    ''' boxes.
    ''' </summary>
    Private Sub ComboBox1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox1.Click
        If populated(0) = False Then populate("CONCERT_TYPE", sender)
        populated(0) = True
    End Sub
End Class
End Namespace
