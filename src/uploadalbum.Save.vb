' Saves a new album and its tracks. The code checks the concert details, inserts an album row
' under a newly numbered concert ID, and lets the user tag each grid row with krithi, ragam and
' composer. It then starts an SFTP upload on a background worker. Grid columns carry the state: 0
' is the track number, 1 a status text, 2 the file name, 3 to 5 krithi, ragam and composer, and 7
' the reference number. The handlers also share conid, updatetrack, cnti, cmd and reader, and each
' query is wrapped in dbconn(1) before and dbconn(0) after. Re-tagging a server file updates the
' tracks row first and only then renames the file over SSH.
Imports Tamir.SharpSsh
Imports System.IO
Imports MySql.Data.MySqlClient

Namespace Ralsanex
Partial Public Class uploadalbum
    Inherits System.Windows.Forms.Form

    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click
        ' A row marked as already on the server can only be re-tagged while updatetrack is True,
        ' which is refresh mode.
        If grid.Item(1, grid.CurrentRow.Index).Value = "File exists in server" And updatetrack = False Then
            MsgBox("If you are trying to re-tag an existing file, please click on 'Refresh Track' button.", MsgBoxStyle.Exclamation)
            Refresh()
            Exit Sub
        ElseIf grid.SelectedRows.Count < 1 Then
            MsgBox("Please select the file for which you want to set details!")
            Me.Refresh()
            Exit Sub
        ElseIf ComboBox11.SelectedIndex < 1 Or ComboBox12.SelectedIndex < 1 Or ComboBox13.SelectedIndex < 1 Then
            MsgBox("Select the details properly and then try to set the data")
            Refresh()
            ComboBox11.Focus()
            Exit Sub
        End If
        ' cnt fixes the edited row so later writes target it even if the selection moves.
        Dim cnt As Integer = grid.CurrentRow.Index
        Dim updt As Boolean
        If updatetrack = True Then
            Dim dg As MsgBoxResult
            dg = MsgBox("Do you wish to Refresh the selected track with the following details?" + vbCr + vbCr + "Krithi: " + ComboBox13.Text + vbCr + "Ragam: " + ComboBox12.Text + vbCr + "Composer: " + ComboBox11.Text + vbCr + vbCr + "YES to confirm your Refresh" + vbCr + "NO to choose different details" + vbCr + "CANCEL to cancel Refresh.", MsgBoxStyle.AbortRetryIgnore Or MsgBoxStyle.OkCancel Or MsgBoxStyle.Question)
            Refresh()
            ' Only Yes writes anything. No falls through untouched, so the user can pick other
            ' details and click again.
            If dg = MsgBoxResult.Yes Then
                status.Text = "Trying to update the file... Please wait... Application may become non-responsive..."
                grid.Item(3, cnt).Value = ComboBox13.SelectedItem
                grid.Item(4, cnt).Value = ComboBox12.SelectedItem
                grid.Item(5, cnt).Value = ComboBox11.SelectedItem
                ' ComboBox14 holds reference numbers in the same order as ComboBox13's krithis, so
                ' the krithi's index picks its number. For example, the krithi at index 3 stores
                ' ComboBox14.Items(3) in column 7.
                grid.Item(7, cnt).Value = ComboBox14.Items(ComboBox13.SelectedIndex)
                ' A row already tagged has a tracks row to update (mode 2). Any other row gets a
                ' new row inserted (mode 1).
                If grid.Item(1, grid.CurrentRow.Index).Value = "--File exists (tagged)--" Then
                    updt = trackentry(2, grid.CurrentRow.Index)
                Else
                    updt = trackentry(1, grid.CurrentRow.Index)
                End If
                ' OrElse skips the server rename when the database update already failed. The new
                ' name is "<track no>-<krithi>-<ragam><ext>", e.g. "3-SongA-RagaB.mp3".
                If Not updt OrElse Not renamefile(grid.Item(2, cnt).Value, grid.Item(0, cnt).Value & "-" & grid.Item(3, cnt).Value & "-" & grid.Item(4, cnt).Value & Path.GetExtension(grid.Item(2, cnt).Value)) Then
                    MsgBox("Error while trying to Refresh details! Please try again...", MsgBoxStyle.Critical)
                    Refresh()
                    ' After a failed write or rename, the shared reader and connection are closed,
                    ' and refresh mode stays on for another attempt.
                    reader.Close()
                    dbconn(0)
                    Exit Sub
                End If
                ' The grid name is set to match the server rename. It is built from the old name's
                ' extension before column 2 is overwritten.
                grid.Item(2, cnt).Value = grid.Item(0, cnt).Value & "-" & grid.Item(3, cnt).Value & "-" & grid.Item(4, cnt).Value & Path.GetExtension(grid.Item(2, cnt).Value)
                grid.Item(1, cnt).Value = "--File exists (tagged)--"
                Refresh()
                Button13.Enabled = True
                Button5.Enabled = False
                grid.Enabled = True
                ComboBox11.Enabled = False
                ComboBox12.Enabled = False
                ComboBox13.Enabled = False
                updatetrack = False
            ElseIf dg <> MsgBoxResult.No Then
                grid.Enabled = True
                ComboBox11.Enabled = False
                ComboBox12.Enabled = False
                ComboBox13.Enabled = False
                Button5.Enabled = False
                Button13.Enabled = True
            End If
            If dg <> MsgBoxResult.No Then
                updatetrack = False
            End If
        Else
            ' Plain tagging only fills grid cells and writes nothing to the database. Selection
            ' then moves to the next row, and the last row stays selected.
            grid.Item(3, cnt).Value = ComboBox13.SelectedItem
            grid.Item(4, cnt).Value = ComboBox12.SelectedItem
            grid.Item(5, cnt).Value = ComboBox11.SelectedItem
            grid.Item(7, cnt).Value = ComboBox14.Items(ComboBox13.SelectedIndex)
            If cnt < grid.Rows.Count - 1 Then
                grid.CurrentCell = grid.Item(0, cnt + 1)
            End If
            ComboBox11.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Builds both paths under basedir, opens an SSH shell stream and sends one mv command. Each
    ''' name sits in single quotes, and each embedded quote becomes '\'' so the shell reads it
    ''' literally; for example it's.mp3 becomes 'it'\''s.mp3'. True is returned once the command is
    ''' written, without reading its output. Only JSchException is turned into False.
    ''' </summary>
    Private Function renamefile(ByVal oldname As String, ByVal newname As String)
        Dim sshc As SshStream
        Try
            oldname = basedir + "/" + oldname
            newname = basedir + "/" + newname
            sshc = New SshStream(host, usr, pwd)
            ' The prompt pattern matches a shell prompt of the form [user@host dir]# followed by
            ' whitespace.
            sshc.Prompt = "\[[^@]*@[^]]*]#\s"
            sshc.RemoveTerminalEmulationCharacters = True
            sshc.Write("mv '" + oldname.Replace("'", "'\''") + "' '" + newname.Replace("'", "'\''") + "'")
            Return True
        Catch ex As Tamir.SharpSsh.jsch.JSchException
            MsgBox("An error occured while trying to rename the file in the server." + vbCr + ex.Message)
            Refresh()
            Return False
        End Try
    End Function

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' savedata returns the text "False" when a mandatory field is missing. Otherwise it
        ' returns the quoted value list used in the insert below.
        Dim vef As Object = savedata()
        If vef <> "False" Then
            Button1.Enabled = False
            status.Text = "Saving concert details into the server..."
            Refresh()
            dbconn(1)
            ' Descending order puts the latest concert ID for this type and uploader in the first
            ' row read.
            query = "SELECT `CONCERT_ID` FROM `albums` WHERE `CONCERT_TYPE`='" & sqlsafe(ComboBox1.SelectedItem) & "' AND `UPLOADER`='" & sqlsafe(uploader) & "' ORDER BY `CONCERT_ID` DESC"
            cmd.CommandText = query
            reader = cmd.ExecuteReader()
            Dim lsid As Integer = 0
            If reader.Read() Then
                ' Substring(1) drops the one-character prefix, so an ID ending in 0042 gives 42
                ' and the next ID ends in 0043. With no earlier album, lsid stays 0 and the first
                ' ID ends in 0001. Past 9999 the number simply grows wider than four digits.
                lsid = CStr(reader.Item(0)).Substring(1)
            End If
            reader.Close()
            ' The result of cidprefix for the chosen type goes in front of the padded number.
            conid = cidprefix(ComboBox1.SelectedItem) & "" & (lsid + 1).ToString.PadLeft(4, "0")
            Label16.Text = "Concert ID: " + conid
            dbconn(0)
            ' The album URL is built from usr and the folder path without its first two
            ' characters.
            Dim url As String = "http://www.musiclibrary.example/" + usr + "/" + TextBox4.Text.Substring(2)
            Dim sqlins As String
            sqlins = "INSERT INTO `albums` (`UPLOADER`, `CONCERT_ID`, `CONCERT_TYPE`, `CONCERT_CATEGORY`, `VENUE`, `CONCERT_DATE`, `DESCRIPTION`, `MAIN_ARTIST1`, `MAIN_ARTIST2`, `VIOLIN`, `MRUDANGAM`, `GHATAM`, `KANJIRA`, `MORSING`, `OTHER`, `MEDIA`, `ALBUM_URL`, `DT_ADDED`, `USER`) VALUES ("
            Dim adds As String = ""
            ' Values follow the column list: uploader, the new ID, savedata's fourteen values
            ' (type through media), the URL, today's date and fullname. The date is written as
            ' year-month-day with no zero padding. Calling savedata again repeats its checks.
            adds = sqlins + "'" + sqlsafe(uploader) + "'" + ",'" + sqlsafe(conid) + "'," & savedata() & ",'" & sqlsafe(url) & "','" & Now.Year & "-" & Now.Month & "-" & Now.Day & "','" & sqlsafe(fullname) & "')"
            Try
                dbconn(1)
                cmd.CommandText = adds
                reader = cmd.ExecuteReader()
                ' Success means exactly one inserted row.
                If reader.RecordsAffected = 1 Then
                    status.Text = "Concert details saved."
                    Refresh()
                    ' Answering No goes to the browser form. Yes keeps this form open for adding
                    ' tracks.
                    If MsgBox("Album successfully added!" + vbCr + "Would you like to add tracks to this concert?" + vbCr + "If not, you may edit this album later through Concert Browser and add the tracks.", MsgBoxStyle.Question Or MsgBoxStyle.YesNo) <> MsgBoxResult.Yes Then
                        Refresh()
                        browser.Show()
                        Me.Hide()
                    End If
                Else
                    MsgBox("Album addition unsuccessful")
                    Refresh()
                    Button1.Enabled = True
                End If
                reader.Close()
                dbconn(0)
            Catch ex As Exception
                MsgBox("Error while trying to add album to database. Please send the below given message to admin for further details." + vbCr + "'" + ex.Message + "'")
                Refresh()
                dbconn(0)
                Button1.Enabled = True
            End Try
            ' A failed insert leaves Save enabled and the details open for another try.
            If Button1.Enabled Then Exit Sub
            ' After a successful save the concert details are locked and the track controls open.
            GroupBox1.Enabled = False
            GroupBox2.Enabled = True
        End If
    End Sub

    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        startupload()
    End Sub

    Private Sub startupload()
        cnti = 1
        Panel1.Enabled = False
        Dim count As Integer = 0
        For count = 0 To grid.RowCount - 1
            ' Every row needs a non-blank reference number that is not below -1, so -1 itself
            ' passes. One bad row stops the whole upload.
            If grid.Item(7, count).Value < -1 Or Trim(grid.Item(7, count).Value) = "" Then
                MsgBox("You have not set the details for one/many entries." + vbCr + "You may mark a track as untagged using 'No tag' button if you are not aware of its details." + vbCr + "You will not be able to start the upload until all the loaded tracks have been set with details.")
                Refresh()
                Me.Cursor = Cursors.Arrow
                Exit Sub
            End If
        Next
        updatetracklist()
        status.Text = "Connecting to server..."
        Refresh()
        ' The Handles clauses below bind to this field, so the new client's transfer events reach
        ' those handlers.
        sftp = New Sftp(host, usr, pwd)
        Try
            If sftp.Connected = False Then
                sftp.Connect()
            End If
        Catch ex As Exception
            MsgBox("An error occured while trying to connect to the server." + vbCr + vbCr + "Reason:" + ex.Message)
            Refresh()
            Panel1.Enabled = True
            Exit Sub
        End Try
        status.Text = "Authenticated..."
        Refresh()
        ' basedir is also the folder renamefile later prefixes to names.
        basedir = TextBox4.Text
        grid.Enabled = False
        Try
            ' The worker gets a two-item list: the tag "sftp" and the connected client.
            Dim bgarg As New ArrayList
            bgarg.Add("sftp")
            bgarg.Add(sftp)
            ' cnti restarts at 0 for the run, and trackentry adds one per successful write.
            cnti = 0
            If grid.RowCount > 0 Then
                bg.RunWorkerAsync(bgarg)
            Else
                ' With no rows there is nothing to send, so the form goes straight to the browser.
                Hide()
                browser.Show()
            End If
        Catch ex As Exception
            MsgBox("An error occured when trying to upload. Please try again later.")
            Refresh()
        End Try
    End Sub

    ''' <summary>
    ''' ch chooses the statement. 1 inserts a tracks row under conid, 2 updates REF_NO for the track
    ''' under browser.concertid, and 3 deletes that row; any other value leaves cmd.CommandText as
    ''' it was. Numbers go in unquoted, and the track number passes through CInt. It returns False
    ''' after a message when no row is affected or an exception occurs, and True otherwise.
    ''' </summary>
    Public Function trackentry(ByVal ch As Integer, Optional ByVal i As Integer = 0)
        If ch = 1 Then
            cmd.CommandText = "INSERT INTO `tracks` (`CONCERT_ID`, UPLOADER,`REF_NO`, `TRACK_NO`) VALUES ('" + sqlsafe(conid) + "','" + sqlsafe(uploader) + "', " & grid.Item(7, i).Value & ", " & CInt(grid.Item(0, i).Value) & ")"
        ElseIf ch = 2 Then
            cmd.CommandText = "UPDATE `tracks` SET `REF_NO`=" & grid.Item(7, i).Value & " WHERE `TRACK_NO`=" & CInt(grid.Item(0, i).Value) & " AND `CONCERT_ID`='" & sqlsafe(browser.concertid) & "' AND " & "`UPLOADER`='" & sqlsafe(uploader) & "'"
        ElseIf ch = 3 Then
            cmd.CommandText = "DELETE FROM `tracks` WHERE `CONCERT_ID` = '" + sqlsafe(browser.concertid) + "' AND " + "`UPLOADER` = '" + sqlsafe(uploader) + "' AND " + "`REF_NO` = " & grid.Item(7, i).Value & " AND " & "`TRACK_NO` = " & CInt(grid.Item(0, i).Value)
        End If
        Try
            dbconn(1)
            reader = cmd.ExecuteReader
            ' Zero affected rows, such as an update matching no track, counts as failure.
            If reader.RecordsAffected < 1 Then
                MsgBox("Unable to update the database! Please try again.", MsgBoxStyle.Critical)
                reader.Close()
                dbconn(0)
                Return False
            End If
            ' The status text is only set when the current row's file name is not the
            ' pending-upload marker.
            If grid.Item(2, grid.CurrentRow.Index).Value <> "--To be uploaded--" Then
                status.Text = "Successfully updated the file"
            End If
        Catch eks As Exception
            MsgBox("Error while trying to access the database.Please send the below given message to admin for further details." + vbCr + "'" + eks.Message + "'")
            reader.Close()
            dbconn(0)
            Return False
        End Try
        ' On the success path the reader may still be open, so it is closed before the connection.
        If reader.IsClosed = False Then
            reader.Close()
        End If
        dbconn(0)
        cnti += 1
        Return True
    End Function

    ''' <summary>
    ''' Checks fields in form order and returns "False" at the first missing mandatory one: type,
    ''' category, main artist 1 or folder. Optional fields left blank keep whatever datalist already
    ''' holds at that index. On success it returns every datalist entry, escaped and quoted, joined
    ''' by commas; for example X, an empty value and Y give 'X','','Y'.
    ''' </summary>
    Private Function savedata()
        Dim vef As String = ""
        Dim count As Integer
        If Trim(ComboBox1.SelectedItem) <> "" And ComboBox1.SelectedIndex > 0 Then
            datalist(0) = Trim(ComboBox1.SelectedItem)
        Else
            MsgBox("Please select the Concert Type. It is mandatory.")
            Refresh()
            vef = "False"
            Return vef
        End If
        If Trim(ComboBox2.SelectedItem) <> "" And ComboBox2.SelectedIndex > 0 Then
            datalist(1) = Trim(ComboBox2.SelectedItem)
        Else
            MsgBox("Please select the Concert Category. It is mandatory.")
            Refresh()
            vef = "False"
            Return vef
        End If
        If Trim(TextBox1.Text) <> "" Then
            datalist(2) = Trim(TextBox1.Text)
        End If
        ' The date is kept only when it is in the past and CheckBox1 is not checked. Otherwise an
        ' empty string is stored.
        If DateTimePicker1.Value < Now And CheckBox1.CheckState <> CheckState.Checked Then
            datalist(3) = Trim(DateTimePicker1.Value.ToShortDateString)
        Else
            datalist(3) = ""
        End If
        If Trim(TextBox2.Text) <> "" Then
            datalist(4) = Trim(TextBox2.Text)
        End If
        If Trim(ComboBox3.SelectedItem) <> "" And ComboBox3.SelectedIndex > 0 Then
            datalist(5) = Trim(ComboBox3.SelectedItem)
        Else
            MsgBox("Please select the Main Artist 1. It is mandatory.")
            Refresh()
            vef = "False"
            Return vef
        End If
        If Trim(TextBox4.Text) = "" Then
            MsgBox("Please select the folder in which you want to upload. It is mandatory.")
            Refresh()
            vef = "False"
            Return vef
        End If
        If Trim(ComboBox4.SelectedItem) <> "" And ComboBox4.SelectedIndex > 0 Then
            datalist(6) = Trim(ComboBox4.SelectedItem)
        End If
        If Trim(ComboBox5.SelectedItem) <> "" And ComboBox5.SelectedIndex > 0 Then
            datalist(7) = Trim(ComboBox5.SelectedItem)
        End If
        If Trim(ComboBox6.SelectedItem) <> "" And ComboBox6.SelectedIndex > 0 Then
            datalist(8) = Trim(ComboBox6.SelectedItem)
        End If
        If Trim(ComboBox7.SelectedItem) <> "" And ComboBox7.SelectedIndex > 0 Then
            datalist(9) = Trim(ComboBox7.SelectedItem)
        End If
        If Trim(ComboBox8.SelectedItem) <> "" And ComboBox8.SelectedIndex > 0 Then
            datalist(10) = Trim(ComboBox8.SelectedItem)
        End If
        If Trim(ComboBox9.SelectedItem) <> "" And ComboBox9.SelectedIndex > 0 Then
            datalist(11) = Trim(ComboBox9.SelectedItem)
        End If
        If Trim(TextBox3.Text) <> "" Then
            datalist(12) = Trim(TextBox3.Text)
        End If
        ' Media is stored as one letter. Any other selection leaves datalist(13) unchanged.
        Select Case ComboBox10.SelectedItem
            Case "Audio"
                datalist(13) = "A"
            Case "Video"
                datalist(13) = "V"
            Case "Mixed"
                datalist(13) = "M"
        End Select
        For count = 0 To datalist.Length - 1
            vef += "'" + sqlsafe(datalist(count)) + "'"
            If count < datalist.Length - 1 Then
                vef += ","
            End If
        Next
        Return vef
    End Function

    ''' <summary>
    ''' Nothing becomes an empty string. Other text goes through MySqlHelper.EscapeString so its
    ''' quotes and backslashes can sit inside a quoted SQL literal.
    ''' </summary>
    Private Function sqlsafe(ByVal value As String) As String
        If value Is Nothing Then
            Return ""
        End If
        Return MySqlHelper.EscapeString(value)
    End Function

    Private Sub sftp_OnTransferEnd(ByVal src As String, ByVal dst As String, ByVal transferredBytes As Integer, ByVal totalBytes As Integer, ByVal message As String) Handles sftp.OnTransferEnd
        ' percent is the share of bytes sent; 5 MB of 20 MB gives 25. bts is in megabytes, so
        ' 5,242,880 bytes gives 5. ReportProgress hands percent to the worker's progress event.
        percent = (transferredBytes / totalBytes) * 100
        bts = transferredBytes / 1024 / 1024
        bg.ReportProgress(percent)
    End Sub

    Private Sub sftp_OnTransferProgress(ByVal src As String, ByVal dst As String, ByVal transferredBytes As Integer, ByVal totalBytes As Integer, ByVal message As String) Handles sftp.OnTransferProgress
        ' The abort flag is checked on every progress event, so a cancel takes effect at the next
        ' chunk reported.
        If abort = True Then
            sftp.Cancel()
        End If
        percent = (transferredBytes / totalBytes) * 100
        bts = transferredBytes / 1024 / 1024
        bg.ReportProgress(percent)
    End Sub

    Private Sub sftp_OnTransferStart(ByVal src As String, ByVal dst As String, ByVal transferredBytes As Integer, ByVal totalBytes As Integer, ByVal message As String) Handles sftp.OnTransferStart
        ' The start event reports the opening state the same way, usually zero bytes sent.
        percent = (transferredBytes / totalBytes) * 100
        bts = transferredBytes / 1024 / 1024
        bg.ReportProgress(percent)
    End Sub

End Class
End Namespace
