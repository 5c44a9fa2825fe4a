' A Windows form that lists the logged-in user's concerts from a MySQL database and lets the user
' open, add, edit, refresh or delete them. Loading and deleting run on the BackgroundWorker bg. A
' click handler fills args with an action name and its parameters, disables the buttons and starts
' bg. bg_DoWork does the database and SFTP work and sends stage codes through ReportProgress.
' bg_ProgressChanged turns those codes into status text and bar values, and bg_RunWorkerCompleted
' fills or trims the grid and re-enables the buttons. The worker and the UI share templist, err,
' curract, uploader, cnt and concnt.
Imports MySql.Data.MySqlClient
Imports Tamir.SharpSsh
Imports Tamir.SharpSsh.jsch
Imports System.ComponentModel
Imports System.IO

Namespace Ralsanex
Public Class browser
    ''' <summary>
    ''' Connection, command and reader are shared fields; each bg_DoWork branch creates a new
    ''' connection and command before using them.
    ''' </summary>
    Dim conn As MySqlConnection
    Dim cmd As MySqlCommand
    Dim reader As MySqlDataReader
    ''' <summary>
    ''' Set to True when an edit starts and never reset in this form.
    ''' </summary>
    Public editconcert As Boolean
    Public concertid As String
    ''' <summary>
    ''' Filled from the folders table during a load; the delete queries filter on uploader, so
    ''' deleting depends on an earlier successful load.
    ''' </summary>
    Public uploader, fullname As String
    Dim proc As New Process
    ''' <summary>
    ''' concnt is the total row count and cnt is the number of rows read so far; the UI thread reads
    ''' both to build the "(cnt/concnt)" status text.
    ''' </summary>
    Dim concnt As Integer
    Dim cnt As Integer
    ''' <summary>
    ''' Set by the worker on failure, then read and reset to False by bg_RunWorkerCompleted.
    ''' </summary>
    Dim err As Boolean = False
    ''' <summary>
    ''' Rows are built here on the worker thread, and only bg_RunWorkerCompleted copies them into
    ''' the grid on the UI thread.
    ''' </summary>
    Dim templist As New ArrayList
    Dim sql As String
    ''' <summary>
    ''' Used only as the tick counter in Timer1_Tick.
    ''' </summary>
    Dim i As Integer
    ''' <summary>
    ''' Saved before the delete starts, so the completion handler removes the row that was
    ''' confirmed.
    ''' </summary>
    Dim delgridindex As Integer
    ''' <summary>
    ''' Shared argument list for bg; item 0 is the action name ("load" or "delete").
    ''' </summary>
    Dim args As New ArrayList
    ''' <summary>
    ''' curract is set by the worker and tells the progress and completion handlers which action is
    ''' running.
    ''' </summary>
    Dim usr, pwd, curract As String
    Dim host As String = My.Settings.host
    Dim constr As String = "server=" & My.Settings.host & ";uid=DB_USER;pwd=DB_PASSWORD;database=example_concerts"

    ''' <summary>
    ''' End stops the whole application, including any hidden forms, when this form closes.
    ''' </summary>
    Private Sub browser_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        End
    End Sub

    Private Sub browser_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.GotFocus
        My.Settings.currentform = "br"
    End Sub

    Private Sub browser_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        login.Hide()
        ' The credentials typed on the login form are kept for the folders lookup and the SFTP
        ' login.
        usr = login.UsernameTextBox.Text
        pwd = login.PasswordTextBox.Text
        status.Text = "Logged in as " & usr
        Me.Refresh()
        grid.Rows.Clear()
        ' args is not cleared here, unlike in Button3_Click; on the first load it is empty, so
        ' "load" becomes item 0.
        args.Add("load")
        enable(False)
        bg.RunWorkerAsync(args)
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' If any step below throws, execution goes on with the next line.
        On Error Resume Next
        editconcert = True
        If grid.CurrentRow IsNot Nothing Then
            ' Grid column 1 holds the concert ID.
            concertid = grid.Item(1, grid.CurrentRow.Index).Value
            uploadalbum.Text = "Editing concert - Concert ID: " & grid.Item(1, grid.CurrentRow.Index).Value & " - Ralsanex Uploader"
            uploadalbum.Show()
            uploadalbum.status.Text = "Loading album details from the server. Please wait... Application may become non-responsive..."
            uploadalbum.Refresh()
            ' startedit is set before resetfields and edit are called, and this form is hidden
            ' only after the edit has been started.
            uploadalbum.startedit = True
            uploadalbum.resetfields()
            uploadalbum.edit(concertid)
            Me.Hide()
        Else
            MsgBox("Select a concert and then click on edit button...")
        End If
    End Sub

    ''' <summary>
    ''' Toggles the four action buttons only; the logout button Button16 stays usable during a run.
    ''' </summary>
    Private Sub enable(ByVal ch As Boolean)
        If ch = True Then
            Button1.Enabled = True
            Button2.Enabled = True
            Button3.Enabled = True
            Button4.Enabled = True
        Else
            Button1.Enabled = False
            Button2.Enabled = False
            Button3.Enabled = False
            Button4.Enabled = False
        End If
    End Sub

    Private Sub grid_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles grid.CellContentClick
        If e.ColumnIndex = 5 Then
            ' Column 6 holds the folder and column 5 the file name, split at the last slash during
            ' load, so joining them rebuilds the stored URL. For example, "a/b/c.zip" was split
            ' into "a/b/" and "c.zip". Process.Start then opens the result with the shell's
            ' default handler.
            proc.Start(grid.Item(6, e.RowIndex).Value & grid.Item(5, e.RowIndex).Value)
        End If
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        uploadalbum.resetfields()
        uploadalbum.Text = "Add new concert - Ralsanex Uploader"
        uploadalbum.Button1.Enabled = True
        uploadalbum.Button11.Enabled = False
        uploadalbum.Show()
        uploadalbum.ComboBox1.Enabled = True
        uploadalbum.Button8.Enabled = True
        Me.Hide()
    End Sub

    ''' <summary>
    ''' With i starting at 0, the first two ticks only count; the third tick sees i = 2 and disables
    ''' the timer. i is never reset, so if the timer is re-enabled it stops on its first tick.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        If i > 1 Then
            Timer1.Enabled = False
        End If
        i = i + 1
    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        status.Text = "Refreshing Concert Listing... Please wait... The application may become non-responsive..."
        grid.Rows.Clear()
        ' Clearing args drops the arguments of the previous run so that "load" is item 0.
        args.Clear()
        args.Add("load")
        enable(False)
        bg.RunWorkerAsync(args)
    End Sub

    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        If grid.CurrentRow Is Nothing Then
            MsgBox("Select a concert and then click on delete button...")
            Exit Sub
        End If
        delgridindex = grid.CurrentRow.Index
        If MsgBox("Are you sure you want to delete the following album?" & vbCr & vbCr & _
                  "Concert ID: " & grid.Item(1, grid.CurrentRow.Index).Value & vbCr & _
                  "Type: " & grid.Item(2, grid.CurrentRow.Index).Value & vbCr & _
                  "Category: " & grid.Item(3, grid.CurrentRow.Index).Value & vbCr & _
                  "Artist: " & grid.Item(4, grid.CurrentRow.Index).Value & vbCr & vbCr & _
                  "If you wish to delete the tracks of this album selectively, please click on 'Edit the selected concert'." & vbCr & vbCr & _
                  "THIS ACTION CANNOT BE REVERESED!" & vbCr, vbQuestion + vbYesNo) = MsgBoxResult.Yes Then
            ' Rebuilds the album URL from the folder and file columns.
            Dim urlpath As String = Trim(grid.Item(6, grid.CurrentRow.Index).Value & grid.Item(5, grid.CurrentRow.Index).Value)
            Dim url As String = ""
            ' The www form is tested first because "musiclibrary.example" also matches inside the
            ' www host. If neither matches, url stays "" and Substring(1) drops only the first
            ' character.
            If urlpath.IndexOf("www.musiclibrary.example") > 0 Then
                ' The prefix ends with the user name, so stripping it plus one more character
                ' removes the slash that follows. For example, a 30-character prefix on a
                ' 45-character urlpath leaves the last 14 characters as the remote path.
                url = "http://www.musiclibrary.example/" & usr
            ElseIf urlpath.IndexOf("musiclibrary.example") > 0 Then
                url = "http://musiclibrary.example/" & usr
            End If
            args.Clear()
            args.Add("delete")
            ' args(1) is the remote folder path and args(2) is the concert ID.
            args.Add(urlpath.Substring(url.Length + 1))
            args.Add(grid.Item(1, grid.CurrentRow.Index).Value)
            enable(False)
            status.Text = "Trying to delete the concert in " & urlpath.Substring(url.Length + 1) & "... Please wait... The application may become non-responsive..."
            Try
                ' RunWorkerAsync throws if the worker is still busy; that message goes to the
                ' status bar.
                bg.RunWorkerAsync(args)
            Catch ex As Exception
                status.Text = ex.Message
                Exit Sub
            End Try
        End If
    End Sub

    Private Sub Button16_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button16.Click
        If MsgBox("You are about to logout. Are you sure?", vbYesNo + vbQuestion + vbCritical) = MsgBoxResult.Yes Then
            ' Application.Restart relaunches the program, which brings the user back to the login
            ' form.
            Application.Restart()
        End If
    End Sub

    'RUNS IN SEPARATE THREAD
    Private Sub bg_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles bg.DoWork
        ' The local args shadows the field but refers to the same list object passed to
        ' RunWorkerAsync.
        Dim args As ArrayList = e.Argument
        If args(0) = "load" Then
            curract = "load"
            ' Negative codes mark load stages (-2 uploader lookup, -1 list retrieval, -3 failure);
            ' other values are percentages.
            bg.ReportProgress(-2)
            conn = New MySqlConnection
            cmd = New MySqlCommand
            conn.ConnectionString = constr
            conn.Open()
            cmd.Connection = conn
            cmd.CommandType = CommandType.Text
            cmd.CommandText = "SELECT `uploader`,`name` FROM `folders` WHERE `folder`=@folder"
            cmd.Parameters.AddWithValue("@folder", usr)
            reader = cmd.ExecuteReader
            ' The result of Read is not checked. If no folders row matches usr, reader(0) throws,
            ' and the exception leaves bg_DoWork and arrives as e.Error in bg_RunWorkerCompleted.
            reader.Read()
            uploader = reader(0)
            fullname = reader(1)
            reader.Close()
            bg.ReportProgress(-1)

            'starting the album details retrieval query
            cmd.Connection = conn
            cmd.CommandText = "SELECT count(*) FROM `albums` WHERE `UPLOADER`=@uploader"
            ' The command is reused, so the @folder parameter must be removed; @uploader is then
            ' kept for the list query below.
            cmd.Parameters.Clear()
            cmd.Parameters.AddWithValue("@uploader", uploader)
            reader = cmd.ExecuteReader
            reader.Read()
            concnt = reader(0)
            bg.ReportProgress(0)
            reader.Close()
            ' The list query reuses the @uploader parameter and returns the highest concert IDs
            ' first.
            sql = "SELECT `CONCERT_ID`,`CONCERT_TYPE`,`CONCERT_CATEGORY`,`MAIN_ARTIST1`,`ALBUM_URL` FROM `albums` WHERE `UPLOADER`=@uploader ORDER BY `CONCERT_ID` DESC"
            cmd.CommandText = sql
            reader = cmd.ExecuteReader
            cnt = 0
            Dim url As String = ""
            Dim folder As String = ""
            Dim file As String = ""
            Try
                Do While reader.Read()
                    cnt += 1
                    url = ""
                    If Trim(reader(4)) <> "" Then
                        url = reader(4)
                        ' Dropping a trailing slash makes the last split element the file or last
                        ' folder name. For example, "a/b/c/" becomes "a/b/c", giving folder "a/b/"
                        ' and file "c".
                        If url(url.Length - 1) = "/" Then
                            url = url.Substring(0, url.Length - 1)
                        End If
                        Dim ar() As String = url.Split("/")
                        folder = ""
                        Dim i As Integer
                        For i = 0 To ar.Length - 1
                            If i < ar.Length - 1 Then
                                folder &= ar(i) & "/"
                            Else
                                file = ar(i)
                            End If
                        Next
                    End If
                    ' Values are in grid column order: counter, ID, type, category, artist, file,
                    ' folder. Rows with a blank URL get "" for both file and folder.
                    Dim a() As String = {cnt, reader(0), reader(1), reader(2), reader(3), file, folder}
                    templist.Add(a)
                    file = ""
                    folder = ""
                    ' Floor of the share read, e.g. 3 of 8 rows gives 37. When concnt is 0 the
                    ' loop body never runs, so no division takes place.
                    bg.ReportProgress(Math.Floor((cnt / concnt) * 100))
                Loop
            Catch ex As Exception
                reader.Close()
                conn.Close()
                MsgBox(ex.Message)
                ' The message box is shown from the worker thread; -3 then tells the UI thread to
                ' reset the bar.
                bg.ReportProgress(-3)
                err = True
                Exit Sub
            End Try
            reader.Close()
            conn.Close()
        ElseIf args(0) = "delete" Then
            curract = "delete"
            Try
                Try
                    Dim remt As String = args(1)
                    ' The SFTP login uses the same credentials as the app login, against the host
                    ' from settings.
                    Dim sftp As New Tamir.SharpSsh.Sftp(host, usr, pwd)
                    Dim remtfiles As New ArrayList
                    ' Only files with these audio extensions are removed, compared in lower case
                    ' so ".MP3" also matches; other files and the folder itself stay.
                    Dim ext As String() = {".wma", ".wav", ".mp3", ".flac"}
                    sftp.Connect()
                    Try
                        remtfiles = sftp.GetFileList(remt)
                        For Each fname As String In remtfiles
                            If Array.IndexOf(Of String)(ext, Path.GetExtension(CStr(fname)).ToLower) <> -1 Then
                                sftp.Rm(remt & "/" & fname)
                            End If
                        Next
                        sftp.Close()
                    Catch Ex As SftpException
                        MsgBox(Ex.message)
                        sftp.Close()
                    End Try
                    bg.ReportProgress(50)
                Catch e1 As Tamir.SharpSsh.jsch.JSchException
                    MsgBox("Unable to delete the files/folder!" & vbCr & "Please try again later or contact server administrator" & vbCr & e1.Message, MsgBoxStyle.Critical)
                    err = True
                    Exit Sub
                End Try
                conn = New MySqlConnection
                cmd = New MySqlCommand
                conn.ConnectionString = constr
                conn.Open()
                cmd.Connection = conn
                cmd.CommandType = CommandType.Text
                cmd.CommandText = "DELETE FROM `tracks` WHERE `UPLOADER`=@uploader AND `CONCERT_ID`=@concertid"
                ' Rows are deleted only for the uploader found by the last load.
                cmd.Parameters.AddWithValue("@uploader", uploader)
                cmd.Parameters.AddWithValue("@concertid", args(2))
                reader = cmd.ExecuteReader
                Dim c As Integer = reader.RecordsAffected
                ' Code 24 only sets warning text; code 75, reported next, replaces it.
                If c < 1 Then
                    bg.ReportProgress(24)
                End If
                reader.Close()
                bg.ReportProgress(75)
                cmd.CommandText = "DELETE FROM `albums` WHERE `UPLOADER`=@uploader AND `CONCERT_ID`=@concertid"
                reader = cmd.ExecuteReader
                c = reader.RecordsAffected
                If c < 1 Then
                    ' The label is written through Invoke because this runs on the worker thread;
                    ' the completion handler later replaces this text.
                    Me.Invoke(New MethodInvoker(Sub() status.Text = "Unable to delete the album entry from database!"))
                End If
                reader.Close()
                conn.Close()
                bg.ReportProgress(100)
            Catch e2 As MySqlException
                MsgBox("Unable to delete the database entries!" & vbCr & "Please try again later or contact server administrator" & vbCr & e2.Message, MsgBoxStyle.Critical)
                conn.Close()
                ' Resets the bar to 0 before err makes the completion handler report failure.
                bg.ReportProgress(0)
                err = True
                Exit Sub
            End Try
        End If

    End Sub

    ''' <summary>
    ''' Runs on the UI thread and dispatches on curract, so the same number means different things
    ''' for load and delete.
    ''' </summary>
    Private Sub bg_ProgressChanged(ByVal sender As Object, ByVal e As System.ComponentModel.ProgressChangedEventArgs) Handles bg.ProgressChanged
        Dim per As Integer = e.ProgressPercentage
        If curract = "load" Then
            If per = -2 Then
                status.Text = "Retrieving uploader details from the server..."
            ElseIf per = -1 Then
                status.Text = "Retrieving concert list from the server..."
            ElseIf per = -3 Then
                MsgBox("Network error while trying to retirve album list. Please click 'Refresh Concert Listing' button.")
                ProgressBar1.Value = 0
            ElseIf per > 0 And per < 100 Then
                ProgressBar1.Value = per
                status.Text = "Retrieving concert list from the server... (" & cnt & "/" & concnt & ")"
            End If
        ElseIf curract = "delete" Then
            ' For a delete, bg_DoWork reports 24, 50, 75, 100 or 0; 0 leaves the text unchanged
            ' and only resets the bar.
            Select Case per
                Case 24
                    status.Text = "Unable to remove track entries! They probably didn't exist!"
                Case 25
                    status.Text = "Removed album album files from the server..."
                Case 50
                    status.Text = "Deleted the album folder from the server..."
                Case 75
                    status.Text = "Removed track entries from the database..."
                Case 100
                    status.Text = "Removed album entry from the database..."
            End Select
            ProgressBar1.Value = per
        End If
    End Sub

    ''' <summary>
    ''' Runs on the UI thread after bg_DoWork ends, whether it returned normally, exited early or
    ''' threw.
    ''' </summary>
    Private Sub bg_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bg.RunWorkerCompleted
        ' An exception that left bg_DoWork is reported as an error, and its connection closed.
        If e.Error IsNot Nothing Then
            err = True
            conn.Close()
        End If
        If curract = "load" Then
            If err = False Then
                ' The grid is cleared again so that only the freshly built rows are shown.
                grid.Rows.Clear()
                For Each s() As String In templist
                    grid.Rows.Add(s)
                Next
                templist.Clear()
                status.Text = "Finished loading album list."
            Else
                status.Text = "Network error while trying to retirve album list. Please click 'Refresh Concert Listing' button."
                templist.Clear()
                ' err is reset so the next run starts clean.
                err = False
            End If
            ProgressBar1.Value = 0
        ElseIf curract = "delete" Then
            If err = False Then
                ' The concert ID is read before the row is removed, because removal shifts the
                ' later rows up.
                status.Text = "Successfully deleted the Concert ID: " & grid.Item(1, delgridindex).Value & "."
                grid.Rows.RemoveAt(delgridindex)
                ProgressBar1.Value = 0
            Else
                status.Text = "An error occured while trying to delete the Concert ID: " & grid.Item(1, delgridindex).Value & ". Please try again later."
                err = False
            End If

        End If
        ' The buttons are re-enabled whatever the outcome, so another action can start.
        enable(True)
    End Sub

    Private Sub tt_Popup(ByVal sender As Object, ByVal e As System.Windows.Forms.PopupEventArgs) Handles tt.Popup
        ' The tooltip's title becomes the text of the control being hovered.
        tt.ToolTipTitle = e.AssociatedControl.Text
    End Sub
End Class
End Namespace
