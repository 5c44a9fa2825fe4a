' Manages the track list of one concert folder on the upload form. loadtracks lists the audio
' files in the server folder over SFTP and matches them by track number to rows of the tracks and
' kritis tables, one grid row per file. Uploads run on the bg worker one row at a time. DoWork
' reads only row 0, and RunWorkerCompleted removes that row and restarts the worker until the grid
' is empty, so grid order is upload order. curract tells the progress and completion handlers
' which job ran. The other handlers untag, rename or export rows and reset the form fields.
Imports System.ComponentModel
Imports System.Text.RegularExpressions
Imports MySql.Data
Imports MySql.Data.MySqlClient
Imports Tamir.SharpSsh
Namespace Ralsanex
Partial Public Class uploadalbum
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Source path of the row being uploaded, taken from column 6 of row 0.
    ''' </summary>
    Dim pth As String
    ''' <summary>
    ''' Percentage copied into ProgressBar1 and the status text on each non-negative progress
    ''' report.
    ''' </summary>
    Dim percent As Integer
    ''' <summary>
    ''' Size shown in Label19, with "MB" appended.
    ''' </summary>
    Dim bts As Double
    Dim cnti As Integer
    ''' <summary>
    ''' Ensures Button13 unlocks the track-edit combo boxes only once.
    ''' </summary>
    Dim updatetrack As Boolean
    ''' <summary>
    ''' Job name of the last worker run ("sftp" or "pop"). The progress and completion handlers
    ''' switch on it because their event arguments do not carry the list passed to DoWork.
    ''' </summary>
    Dim curract As String
    ''' <summary>
    ''' Names of the audio files in the server folder, sorted. The file at index i is shown as track
    ''' i+1.
    ''' </summary>
    Dim flist As New ArrayList

    Friend WithEvents ProgressBar1 As System.Windows.Forms.ProgressBar
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents Button9 As System.Windows.Forms.Button
    Friend WithEvents Button13 As System.Windows.Forms.Button

    ''' <summary>
    ''' Builds the grid for concert cid in three passes: list the server files, read which track
    ''' numbers already have a tracks row for this uploader, then fill the tag columns from kritis
    ''' for those tracks. Files and tracks are matched only by position in the sorted file list.
    ''' </summary>
    Private Sub loadtracks(ByVal cid As String)
        Me.Cursor = Cursors.WaitCursor

        Button9.Enabled = True
        Button13.Enabled = True
        Button14.Enabled = True

        conid = cid

        basedir = TextBox4.Text

        GroupBox1.Enabled = False
        GroupBox2.Enabled = True
        ComboBox11.Enabled = False
        ComboBox12.Enabled = False
        ComboBox13.Enabled = False

        Button12.Enabled = True

        status.Text = "Loading track list from the server. Please wait... Application may become non-responsive..."

        ComboBox11.Items.Add("-Select Composer-")
        populate("COMPOSER", ComboBox11, "kritis")
        ComboBox11.SelectedIndex = 0
        getflist(basedir)
        Me.Refresh()

        ' One slot per file. A value of -1 means the track number has no database entry.
        For i As Integer = 0 To flist.Count - 1 Step 1
            editrefno.Add("-1")
        Next
        cmd.Parameters.Clear()
        cmd.CommandText = "SELECT `REF_NO`,`TRACK_NO` FROM `tracks` WHERE `CONCERT_ID`=@cid AND `UPLOADER`=@uploader ORDER BY `TRACK_NO`"
        cmd.Parameters.AddWithValue("@cid", cid)
        cmd.Parameters.AddWithValue("@uploader", uploader)
        Dim ci As Integer
        dbconn(1)
        Try
            reader = cmd.ExecuteReader
            While reader.Read
                ' TRACK_NO is 1-based, so the REF_NO for track 3 goes into slot 2, which is the
                ' slot of the third file in sorted order.
                editrefno(CInt(reader.Item(1)) - 1) = CInt(reader.Item(0))
            End While
        Catch ex As Exception
            MsgBox(ex.Message)
            Me.Refresh()
        End Try
        reader.Close()
        cmd.Parameters.Clear()
        dbconn(0)

        If flist.Count > 0 Then
            grid.Rows.Add(flist.Count)
        End If

        ci = 0
        ' Every file starts as untagged: column 7 holds -1 and column 6 marks the file as already
        ' on the server.
        For Each fl As String In flist
            grid.Item(2, ci).Value = fl
            grid.Item(1, ci).Value = "--File exists (untagged)--"
            grid.Item(0, ci).Value = CStr(ci + 1).PadLeft(2, "0")
            grid.Item(5, ci).Value = "--No tag--"
            grid.Item(4, ci).Value = "--No tag--"
            grid.Item(3, ci).Value = "--No tag--"
            grid.Item(6, ci).Value = "server"
            grid.Item(7, ci).Value = -1
            ci += 1
        Next
        ' Second pass: the defaults are overwritten only for slots that received a REF_NO. Column
        ' 7 keeps the kritis key, and later steps treat any value above -1 there as tagged.
        If editrefno.Count > 0 Then
            dbconn(1)
            Dim ind As Integer = 0
            Dim refno As Integer
            For Each refno In editrefno
                If refno > 0 Then
                    cmd.CommandText = "SELECT * FROM `kritis` WHERE `REF_NO`=" & refno
                    reader = cmd.ExecuteReader
                    While reader.Read
                        grid.Item(0, ind).Value = CStr(ind + 1).PadLeft(2, "0")
                        grid.Item(5, ind).Value = reader.Item(1)
                        grid.Item(4, ind).Value = reader.Item(3)
                        grid.Item(3, ind).Value = reader.Item(2)
                        grid.Item(1, ind).Value = "--File exists (tagged)--"
                        grid.Item(7, ind).Value = reader.Item(0)
                        grid.Item(6, ind).Value = "server"
                    End While
                    reader.Close()
                End If
                ind += 1
            Next
            reader.Close()
            dbconn(0)
        Else
            MsgBox("Cannot find the tracks of this concert in the database!" & Chr(13) & "This can happen if you have uploaded the songs using some other method and have not tagged them in database." & Chr(13) & "Application will now search for the tracks you have already uploaded in this folder (if any). You may tag them now.", MsgBoxStyle.Information)
            Me.Refresh()
            Dim r As Integer = 0
            If flist.Count > 0 Then
                grid.Rows.Add(flist.Count)
                For Each fl As String In flist
                    grid.Item(0, r).Value = CStr(r + 1).PadLeft(2, "0")
                    grid.Item(2, r).Value = fl
                    grid.Item(6, r).Value = "server"
                    grid.Item(1, r).Value = "--File exists (untagged)--"
                    r += 1
                Next
            End If
        End If
        status.Text = "Track list loaded..."
        Me.Cursor = Cursors.Arrow
    End Sub

    ''' <summary>
    ''' Tints the number, status and three tag columns of row ind. col 1 gives light green and any
    ''' other value gives light pink. Columns 2, 6 and 7 keep their colour.
    ''' </summary>
    Public Sub setbackcolor(ByVal ind As Integer, ByVal col As Integer)
        If col = 1 Then
            grid.Item(0, ind).Style.BackColor = System.Drawing.Color.FromArgb(255, 150, 225, 180)
            grid.Item(1, ind).Style.BackColor = System.Drawing.Color.FromArgb(255, 150, 225, 180)
            grid.Item(3, ind).Style.BackColor = System.Drawing.Color.FromArgb(255, 150, 225, 180)
            grid.Item(4, ind).Style.BackColor = System.Drawing.Color.FromArgb(255, 150, 225, 180)
            grid.Item(5, ind).Style.BackColor = System.Drawing.Color.FromArgb(255, 150, 225, 180)
        Else
            grid.Item(0, ind).Style.BackColor = System.Drawing.Color.FromArgb(255, 255, 150, 180)
            grid.Item(1, ind).Style.BackColor = System.Drawing.Color.FromArgb(255, 255, 150, 180)
            grid.Item(3, ind).Style.BackColor = System.Drawing.Color.FromArgb(255, 255, 150, 180)
            grid.Item(4, ind).Style.BackColor = System.Drawing.Color.FromArgb(255, 255, 150, 180)
            grid.Item(5, ind).Style.BackColor = System.Drawing.Color.FromArgb(255, 255, 150, 180)
        End If
    End Sub

    ''' <summary>
    ''' Selects the first entry of each non-empty combo box and blanks the four text boxes. Empty
    ''' combo boxes are skipped because setting SelectedIndex 0 on them throws.
    ''' </summary>
    Public Sub resetfields()
        If ComboBox1.Items.Count > 0 Then
            ComboBox1.SelectedIndex = 0
        End If
        If ComboBox2.Items.Count > 0 Then
            ComboBox2.SelectedIndex = 0
        End If
        If ComboBox3.Items.Count > 0 Then
            ComboBox3.SelectedIndex = 0
        End If
        If ComboBox4.Items.Count > 0 Then
            ComboBox4.SelectedIndex = 0
        End If
        If ComboBox5.Items.Count > 0 Then
            ComboBox5.SelectedIndex = 0
        End If
        If ComboBox6.Items.Count > 0 Then
            ComboBox6.SelectedIndex = 0
        End If
        If ComboBox7.Items.Count > 0 Then
            ComboBox7.SelectedIndex = 0
        End If
        If ComboBox8.Items.Count > 0 Then
            ComboBox8.SelectedIndex = 0
        End If
        If ComboBox9.Items.Count > 0 Then
            ComboBox9.SelectedIndex = 0
        End If
        TextBox1.Text = ""
        TextBox2.Text = ""
        TextBox3.Text = ""
        TextBox4.Text = ""
    End Sub

    Private Sub uploadalbum_Shown(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Shown
        resetfields()
    End Sub
    ''' <summary>
    ''' e.Argument is a list: item 0 names the job, and item 1 is the SFTP session handed to upload.
    ''' </summary>
    Private Sub bg_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles bg.DoWork
        Dim arr As ArrayList = e.Argument
        Select Case arr.Item(0)
            Case "sftp"
                curract = "sftp"
                ' abort is read when a file's job starts and after its upload. It is cleared so
                ' the next run proceeds.
                If abort Then
                    bg.CancelAsync()
                    sftp.Cancel()
                    e.Cancel = True
                    abort = False
                    MsgBox("Upload aborted! Please click on 'Upload File(s)' button to resume.")
                    Me.Refresh()
                Else

                    ' Untagged rows are stored as NN-column 1. Tagged rows become NN-column
                    ' 3-column 4 plus the source extension, so row "04" with tags A and B from
                    ' x.mp3 goes to basedir/04-A-B.mp3.
                    pth = grid.Item(6, 0).Value
                    fromfile = pth
                    If grid.Item(7, 0).Value = -1 Then
                        tofile = basedir & "/" & grid.Item(0, 0).Value & "-" & grid.Item(1, 0).Value
                    Else
                        tofile = basedir & "/" & grid.Item(0, 0).Value & "-" & grid.Item(3, 0).Value & "-" & grid.Item(4, 0).Value & System.IO.Path.GetExtension(pth)
                    End If
                    upload(arr.Item(1), fromfile, tofile)
                    ' A cancelled or failed upload is not recorded: the abort branch above cancels
                    ' the run, so the row stays queued.
                    If abort Then
                        bg_DoWork(sender, e)
                        Exit Sub
                    End If
                    ' Progress code -1 switches the status text to the database-entry message
                    ' before trackentry runs.
                    bg.ReportProgress(-1)
                    ' For a tagged row, the result of the database entry decides whether the chain
                    ' continues. An untagged row counts as success.
                    If grid.Item(7, 0).Value > -1 Then
                        e.Result = trackentry(1, 0)
                    ElseIf grid.Item(7, 0).Value = -1 Then
                        e.Result = True
                    End If
                End If
            Case "pop"
                curract = "pop"
            Case Else
                MsgBox("No work!")
                Me.Refresh()
        End Select
    End Sub

    ''' <summary>
    ''' Opens its own SFTP session with the shared host and credentials, lists basedir, and keeps
    ''' only .wma, .wav, .mp3 and .flac names, compared in lower case. For example, a.MP3, b.mp3 and
    ''' notes.txt give a.MP3 and b.mp3. A listing error is shown and leaves flist empty.
    ''' </summary>
    Private Sub getflist(ByRef basedir)
        Dim asftp As Sftp = New Sftp(host, usr, pwd)
        Dim filelist As ArrayList
        If Not asftp.Connected Then
            asftp.Connect()
        End If
        flist.Clear()
        filelist = New ArrayList
        Try
            filelist = asftp.GetFileList(basedir)
        Catch ex As Tamir.SharpSsh.jsch.SftpException
            MsgBox(ex.message)
            Me.Refresh()
        End Try
        asftp.Close()
        Dim acceptable As String() = New String(3) {".wma", ".wav", ".mp3", ".flac"}
        For Each fl As String In filelist
            If Array.IndexOf(acceptable, IO.Path.GetExtension(fl).ToLower()) <> -1 Then
                flist.Add(fl)
            End If
        Next
        ' Sorting fixes the track numbers that loadtracks assigns by index.
        flist.Sort()
    End Sub

    ''' <summary>
    ''' Progress codes: 0 and above draw percent and bts, -1 announces the database entry after a
    ''' finished upload, and any other negative value reports an error. The bar is reset on every
    ''' negative code.
    ''' </summary>
    Private Sub bg_ProgressChanged(ByVal sender As System.Object, ByVal e As System.ComponentModel.ProgressChangedEventArgs) Handles bg.ProgressChanged
        Dim act As String = curract
        Select Case act
            Case "sftp"
                If e.ProgressPercentage >= 0 Then
                    ProgressBar1.Value = percent
                    Label19.Text = CStr(bts) & "MB"
                    status.Text = "File upload in progress. Current File: " & grid.Item(0, 0).Value & "-" & grid.Item(3, 0).Value & " - " & CStr(percent) & "%"
                Else
                    If e.ProgressPercentage = -1 Then
                        status.Text = "" & grid.Item(0, 0).Value & "-" & grid.Item(3, 0).Value & " successfully uploaded. Making database entry. DO NOT ABORT UPLOAD NOW!"
                    Else
                        status.Text = "Error occured while uploading " & grid.Item(0, 0).Value & "-" & grid.Item(3, 0).Value
                    End If
                    ProgressBar1.Value = 0
                End If
        End Select
    End Sub

    ''' <summary>
    ''' Chains the uploads. On success, row 0 is removed and the worker restarts with a fresh
    ''' ("sftp", sftp) list, so the new row 0 goes next. A False result stops the chain and leaves
    ''' the failed row at the top. After the last row is removed, the form is unlocked and the user
    ''' may return to the browser.
    ''' </summary>
    Private Sub bg_RunWorkerCompleted(ByVal sender As System.Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bg.RunWorkerCompleted
        Dim act As String = curract
        Select Case act
            Case "sftp"
                ' RunWorkerCompletedEventArgs.Result rethrows when the worker was cancelled, so a
                ' cancelled run (DoWork has shown "Upload aborted!") leaves the rows as they are.
                If e.Cancelled Then Exit Sub
                If e.Result = False Then
                    MsgBox("There was an error while uploading last track. Uploading has been aborted.")
                    Me.Refresh()
                Else
                    grid.Rows.RemoveAt(0)
                    If grid.RowCount > 0 Then
                        Try
                            Dim arr As ArrayList = New ArrayList
                            arr.Add("sftp")
                            arr.Add(sftp)
                            cnti = 0
                            ' The worker is idle again by the time this handler runs, so it can be
                            ' restarted here. A failed start only shows a message.
                            bg.RunWorkerAsync(arr)
                        Catch ex As Exception
                            MsgBox("An error occured when trying to upload. Please try again later.")
                            Me.Refresh()
                        End Try
                    Else
                        Me.Cursor = Cursors.Arrow
                        GroupBox1.Enabled = True
                        grid.Enabled = True
                        Panel1.Enabled = True
                        Me.Refresh()
                        status.Text = "File(s) uploaded successfully!"
                        If MsgBox("File(s) successfully uploaded in the server!" & Chr(13) & "If you wish to upload another album click YES" & Chr(13) & "Else click NO to go back to Concert Browser.", MsgBoxStyle.YesNo Or MsgBoxStyle.Information) = MsgBoxResult.No Then
                            Me.Hide()
                            browser.Show()
                        End If
                    End If
                    cnti = cnti + 1
                End If
        End Select
    End Sub

    ''' <summary>
    ''' Runs deferred start-up work. Every tick increments cnt. On the first tick where cnt is above
    ''' 1, the pop job loads all lists, opens the browser's selected concert for editing if edit
    ''' mode is set, and disables the timer so this happens once.
    ''' </summary>
    Private Sub tmr_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles tmr.Tick
        If cnt > 1 Then
            If tmract = "pop" Then
                populateall()
                If browser.editconcert And browser.concertid <> "" Then
                    edit(browser.concertid)
                End If
            End If
            tmr.Enabled = False
        End If
        cnt += 1
    End Sub

    Private Sub Button8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button8.Click
        folders.ShowDialog()
    End Sub

    ''' <summary>
    ''' Unlocks the composer and other track-edit combo boxes and enables Button5. After that, this
    ''' button disables itself.
    ''' </summary>
    Private Sub Button13_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button13.Click
        If updatetrack = False Then
            ComboBox11.Enabled = True
            ComboBox12.Enabled = True
            ComboBox13.Enabled = True
            updatetrack = True
            Button5.Enabled = True
            Button13.Enabled = False
            ComboBox11.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Drops rows from the top until the first row whose column 2 is "--To be uploaded--", so the
    ''' queued files start at row 0, where bg_DoWork reads. Rows after that one stay, whatever their
    ''' state.
    ''' </summary>
    Private Sub updatetracklist()
        Do While True
            If Not (grid.Item(2, 0).Value = "--To be uploaded--") Then
                grid.Rows.RemoveAt(0)
            Else
                Exit Do
            End If
        Loop
    End Sub

    ''' <summary>
    ''' Writes a plain-text list with CRLF line breaks: a header with the concert ID and folder
    ''' location, two lines per grid row (number and column 3, then columns 4 and 5), and a
    ''' generation timestamp. Nothing is written if the dialog is cancelled.
    ''' </summary>
    Private Sub Button12_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button12.Click
        Dim sf As SaveFileDialog
        Dim txt As String = ""
        txt = "Track list of Concert ID: " & conid & Chr(13) & Chr(10)
        txt = txt & "http://www.musicarchive.example/" & usr & "/" & basedir & "/" & Chr(13) & Chr(10) & Chr(13) & Chr(10)
        For ind As Integer = 0 To grid.RowCount - 1 Step 1
            txt += grid.Item(0, ind).Value & ". " & grid.Item(3, ind).Value & Chr(13) & Chr(10) & "Ragam: " & grid.Item(4, ind).Value & ", Composer: " & grid.Item(5, ind).Value & Chr(13) & Chr(10) & Chr(13) & Chr(10)
        Next
        txt += Chr(13) & Chr(10) & Chr(13) & Chr(10) & "Generated by Ralsanex Uploader on " & Now.ToString
        sf = New SaveFileDialog
        sf.Title = "Save current track list..."
        sf.Filter = "Text Files (*.txt) | *.txt"
        If sf.ShowDialog() = Windows.Forms.DialogResult.OK Then
            System.IO.File.WriteAllText(sf.FileName, txt)
        End If
    End Sub

    ''' <summary>
    ''' Untags the current row. A tagged row is first passed to trackentry with mode 3, then columns
    ''' 3 to 5 and 7 go back to their defaults. Queued files keep their status text. The selection
    ''' then moves down one row, so several rows can be cleared in turn.
    ''' </summary>
    Private Sub Button14_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button14.Click
        Dim rind As Integer = grid.CurrentRow.Index
        If grid.Item(1, rind).Value = "--File exists (tagged)--" Then
            trackentry(3, rind)
        End If
        If Not (grid.Item(2, rind).Value = "--To be uploaded--") Then
            grid.Item(1, rind).Value = "--File exists (untagged)--"
        End If
        grid.Item(3, rind).Value = "--No tag--"
        grid.Item(4, rind).Value = "--No tag--"
        grid.Item(5, rind).Value = "--No tag--"
        grid.Item(7, rind).Value = -1
        If rind < grid.Rows.Count - 1 Then
            grid.CurrentCell = grid.Item(0, rind + 1)
        End If
    End Sub

    Private Sub Button15_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button15.Click
        ' Only untagged rows can be renamed, meaning column 7 is below 0 or empty.
        If grid.Item(7, grid.CurrentRow.Index).Value < 0 Or CStr(grid.Item(7, grid.CurrentRow.Index).Value) = "" Then
            Dim newname As String = ""
            ' Any run of colon, double quote, *, ?, <, >, |, CR, LF or whitespace becomes one
            ' underscore. For example, "My Song: live?" becomes "My_Song_live_", and in row "03"
            ' of an .mp3 it becomes 03-My_Song_live_.mp3.
            Dim pattern As String = "[\:" & Chr(34) & "*?<>|\r\n\s]+"
            newname = InputBox("Specify a new name for the file (without extension).", , "Unknown Track")
            ' A cancelled input box gives "".
            If newname = "" Then Exit Sub
            newname = Regex.Replace(newname, pattern, "_")
            If MsgBox("Are you sure you want to rename " & grid.Item(2, grid.CurrentRow.Index).Value & " to " & newname & "?", MsgBoxStyle.OkCancel) = MsgBoxResult.Ok Then
                ' The server file gets the track-number prefix, and column 2 stores the same name.
                Dim newfile As String = grid.Item(0, grid.CurrentRow.Index).Value & "-" & newname & IO.Path.GetExtension(grid.Item(2, grid.CurrentRow.Index).Value)
                renamefile(grid.Item(2, grid.CurrentRow.Index).Value, newfile)
                grid.Item(2, grid.CurrentRow.Index).Value = newfile
            End If
        Else
            MsgBox("You cannot rename this file! It is a tagged file!", MsgBoxStyle.Critical)
            Me.Refresh()
        End If
    End Sub

    Private Sub Button16_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button16.Click
        ' Application.Restart ends this process and starts a new one, dropping all in-memory
        ' session state.
        If MsgBox("You are about to logout. Are you sure?", MsgBoxStyle.Critical Or MsgBoxStyle.Question Or MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
            Application.Restart()
        End If
    End Sub

    Private Sub Button17_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button17.Click
        Dialog1.ShowDialog()
    End Sub

    ''' <summary>
    ''' Uses the hovered control's text as the tooltip title.
    ''' </summary>
    Private Sub tt_Popup(ByVal sender As Object, ByVal e As System.Windows.Forms.PopupEventArgs) Handles tt.Popup
        tt.ToolTipTitle = e.AssociatedControl.Text
    End Sub

    ''' <summary>
    ''' Enables rename (Button15) only while the clicked row's status says untagged.
    ''' </summary>
    Private Sub grid_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles grid.CellContentClick
        If grid.Item(1, e.RowIndex).Value = "--File exists (untagged)--" Then
            Button15.Enabled = True
        Else
            Button15.Enabled = False
        End If
    End Sub
End Class
End Namespace
