' Edits an existing album's details and its track list in a Windows form. edit loads the
' uploader's album row for a concert into vals, fills the lookup lists through populateall and
' sets each control from a stored column. Button11 then compares the controls with vals, writes
' only the changed columns back with a parameterised UPDATE, and can hand over to loadtracks. The
' track grid is reordered by shift, and Button3 removes rows, deleting files already uploaded over
' SFTP. upload and Button10 both set the shared abort flag, and Button9 and comeback pass control
' to and from the browser form, which supplies basedir through TextBox4.
Imports Tamir.SharpSsh
Imports MySql.Data.MySqlClient
Namespace Ralsanex
Partial Public Class uploadalbum
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Holds every field of the rows read by edit, appended in column order, so the fixed indices 3
    ''' to 16 used by edit and Button11 read the first matching row.
    ''' </summary>
    Dim vals As New ArrayList
    ''' <summary>
    ''' edit returns at once unless a caller has set this to True first.
    ''' </summary>
    Public startedit As Boolean
    ''' <summary>
    ''' Set by a failed upload or by the Cancel confirmation in Button10; nothing here clears it.
    ''' </summary>
    Dim abort As Boolean
    ''' <summary>
    ''' Concert ID kept by edit so that Button11 can target the same album row in its UPDATE.
    ''' </summary>
    Dim conid As String
    ''' <summary>
    ''' Remote folder used to build server paths in Button3; it is set from TextBox4 in comeback.
    ''' </summary>
    Dim basedir As String
    Dim editslno As New ArrayList, editrefno As New ArrayList
    ''' <summary>
    ''' Read once, when the form is created, from application settings; it is the SFTP host for
    ''' deletions.
    ''' </summary>
    Dim host As String = My.Settings.host
    Dim fromfile As String
    Dim tofile As String

    Friend WithEvents ComboBox1 As System.Windows.Forms.ComboBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents DateTimePicker1 As System.Windows.Forms.DateTimePicker
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents ComboBox2 As System.Windows.Forms.ComboBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents ComboBox4 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox3 As System.Windows.Forms.ComboBox
    Friend WithEvents TextBox3 As System.Windows.Forms.TextBox
    Friend WithEvents ComboBox8 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox6 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox9 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox7 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox5 As System.Windows.Forms.ComboBox
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents TextBox4 As System.Windows.Forms.TextBox
    Friend WithEvents CheckBox1 As System.Windows.Forms.CheckBox
    Friend WithEvents Button8 As System.Windows.Forms.Button
    Friend WithEvents Button11 As System.Windows.Forms.Button
    Friend WithEvents bg As System.ComponentModel.BackgroundWorker
    Friend WithEvents ComboBox10 As System.Windows.Forms.ComboBox

    ''' <summary>
    ''' Uploads one local file to the given server path on an already connected Sftp session.
    ''' </summary>
    Private Sub upload(ByVal sftpnew As Sftp, ByVal fromfile As String, ByVal tofile As String)
        Try
            sftpnew.Put(fromfile, tofile)
        Catch ex As Jsch.SftpException
            MsgBox("There was a problem with the upload!" + Chr(13) + "Local Filename: " + fromfile + Chr(13) + "Server Filename: " + tofile + Chr(13) + Chr(13) + "Technical Details:" + ex.message)
            ' The -5 progress value shows the failure; abort stops the queue with this file kept,
            ' as Cancel does. The exception does not propagate.
            bg.ReportProgress(-5)
            abort = True
        End Try
    End Sub


    Private Sub ComboBox1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox1.Click
        ' The concert type list is loaded on the first click only; populated(0) stays True
        ' afterwards, so later clicks reuse the items already loaded.
        If populated(0) = False Then populate("CONCERT_TYPE", sender)
        populated(0) = True
    End Sub

    Private Sub CheckBox1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox1.CheckedChanged
        ' A checked box means the concert has no date, so the picker is disabled; Button11 then
        ' skips the date column.
        If CheckBox1.CheckState = CheckState.Checked Then
            DateTimePicker1.Enabled = False
        Else
            DateTimePicker1.Enabled = True
        End If
    End Sub

    Private Sub Button6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button6.Click
        ' The guard ind > 0 keeps shift from reading row -1 when the top row is selected.
        Dim ind As Integer = grid.CurrentRow.Index
        If ind > 0 Then
            shift("up")
            ' Selection follows the moved row to its new position.
            grid.CurrentCell = grid(0, ind - 1)
        End If
    End Sub

    ''' <summary>
    ''' Swaps the current row with its neighbour in the given direction; callers must ensure that
    ''' the neighbour exists.
    ''' </summary>
    Private Sub shift(ByVal dir As String)
        Dim i As Integer = 0
        Dim index As Integer = grid.CurrentRow.Index
        Dim ind2 As Integer = 0
        ' Columns 0 to 7 are swapped between the two rows, so a row keeps its reference number.
        Dim valfrom(7), valto(7) As String
        If dir = "up" Then
            ind2 = index - 1
        Else
            ind2 = index + 1
        End If
        Do Until i > 7
            valfrom(i) = grid(i, index).Value
            valto(i) = grid(i, ind2).Value
            i = i + 1
        Loop
        grid.Rows(index).SetValues(valto)
        grid.Rows(ind2).SetValues(valfrom)
        Dim j As Integer
        ' After the swap, column 0 is rewritten for every row as a two-digit sequence number, e.g.
        ' row index 4 becomes "05", so numbering always matches grid order.
        For j = 0 To grid.RowCount - 1
            Dim strval As String = j + 1
            grid(0, j).Value = strval.PadLeft(2, "0")
        Next
    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        Dim filepath As String = grid(6, grid.CurrentRow.Index).Value
        ' Column 6 holds "server" for a file already on the server, which is removed over SFTP;
        ' for a local file (its full path) only the grid row is dropped.
        If filepath = "server" Then
            If MsgBox(grid(2, grid.CurrentRow.Index).Value & " already exist in the server." & Chr(13) & "Are you sure you want to delete it?", MsgBoxStyle.Question + MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                status.Text = "The selected file '" & grid(2, grid.CurrentRow.Index).Value & "' is being deleted. Please wait... Application may become non-responsive..."
                Me.Refresh()
                ' A fresh SFTP session is opened for each deletion and closed on both the error
                ' path and the success path.
                Dim sftp As New Sftp(host, usr, pwd)
                If sftp.Connected = False Then sftp.Connect()
                Try
                    ' The server path is basedir, then "/", then the file name from column 2.
                    sftp.Rm(basedir + "/" & grid(2, grid.CurrentRow.Index).Value)
                Catch ex As Tamir.SharpSsh.jsch.SftpException
                    MsgBox(ex.message)
                    sftp.Close()
                    ' On a failed removal the grid row is kept, so grid and server stay in step.
                    Exit Sub
                End Try
                sftp.Close()
                getflist(basedir)
                Dim rownum As Integer = grid.CurrentRow.Index
                Dim delfile As String = grid(2, rownum).Value
                ' trackentry is called with 3 only when column 7 holds a positive number, and
                ' before RemoveAt, while rownum still points at this track.
                If CInt(grid(7, rownum).Value) > 0 Then
                    trackentry(3, rownum)
                End If
                grid.Rows.RemoveAt(rownum)
                ' Selection stays at the same index, which now holds the next track, unless the
                ' removed row was the last one (or the only one).
                If rownum < grid.Rows.Count Then
                    grid.CurrentCell = grid(0, rownum)
                ElseIf rownum > 0 Then
                    grid.CurrentCell = grid(0, rownum - 1)
                End If

                Me.Refresh()
                status.Text = "The selected file '" & delfile & "' was deleted from the server."
            End If
        Else
            grid.Rows.RemoveAt(grid.CurrentRow.Index)
        End If
    End Sub

    ''' <summary>
    ''' Shared by four buttons: it returns the form to its new-album state, clears the grid and
    ''' hands over to the browser form.
    ''' </summary>
    Private Sub Button9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button9.Click, Button26.Click, Button51.Click, Button52.Click
        GroupBox1.Enabled = True
        GroupBox2.Enabled = False
        resetfields()
        grid.Rows.Clear()
        browser.Show()
        Me.Hide()
    End Sub


    ''' <summary>
    ''' Called by another form to return here; that form is closed and basedir is then read from
    ''' TextBox4.
    ''' </summary>
    Public Sub comeback(ByVal frm As Form)
        Me.Show()
        frm.Close()
        basedir = TextBox4.Text
    End Sub

    Private Sub Button7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button7.Click
        Dim ind As Integer = grid.CurrentRow.Index
        ' The guard keeps shift from reading past the last row.
        If ind < grid.RowCount - 1 Then
            shift("down")
            grid.CurrentCell = grid(0, ind + 1)
        End If
    End Sub


    ''' <summary>
    ''' Loads one album for editing and switches the form into edit mode.
    ''' </summary>
    Public Sub edit(ByVal concertid As String)
        status.Text = "Loading album details of Concert ID: " + concertid + "'. Please wait... Application may become non-responsive..."
        conid = concertid
        If startedit = False Then Exit Sub
        startedit = True
        Label16.Text = "Concert ID: " + concertid
        dbconn(1)
        ' Both the concert ID and the current uploader are bound as parameters, so only the
        ' uploader's own album row is matched.
        cmd.CommandText = "SELECT * FROM `albums` WHERE `CONCERT_ID`=@conid AND `UPLOADER`=@uploader"
        cmd.Parameters.Clear()
        cmd.Parameters.AddWithValue("@conid", concertid)
        cmd.Parameters.AddWithValue("@uploader", uploader)
        reader = cmd.ExecuteReader()

        ' Lists from any earlier edit are cleared, so the indices below start again from the new
        ' row.
        If vals.Count > 0 Then vals.Clear()
        If editrefno.Count > 0 Then editrefno.Clear()
        If editslno.Count > 0 Then editslno.Clear()

        Do While reader.Read()
            For i = 0 To reader.FieldCount - 1
                vals.Add(reader.Item(i))
            Next
        Loop

        reader.Close()
        dbconn(0)
        Button8.Enabled = False

        ' The lookup lists must be filled before the stored values are matched against their
        ' items.
        populateall()
        resetfields()


        ' IndexOf returns -1 when a stored value is not in the list, and SelectedIndex -1 leaves
        ' the combo box with no selection.
        ComboBox1.SelectedIndex = ComboBox1.Items.IndexOf(vals(3))
        ComboBox2.SelectedIndex = ComboBox2.Items.IndexOf(vals(4))
        TextBox1.Text = vals(5)
        TextBox2.Text = vals(6)

        ' An empty date or one that Date.Parse rejects is shown as "no date" by disabling the
        ' picker and checking CheckBox1.
        If vals(7) <> "" Then
            Try
                DateTimePicker1.Value = Date.Parse(vals(7))
            Catch ex As Exception
                DateTimePicker1.Enabled = False
                CheckBox1.Checked = True
            End Try
        Else
            DateTimePicker1.Enabled = False
            CheckBox1.CheckState = CheckState.Checked
        End If
        ComboBox3.SelectedIndex = ComboBox3.Items.IndexOf(vals(8))
        ' Blank artist columns are skipped, so those combo boxes keep the selection that
        ' resetfields gave them.
        If Trim(vals(9)) <> "" Then
            ComboBox4.SelectedIndex = ComboBox4.Items.IndexOf(vals(9))
        End If
        If Trim(vals(10)) <> "" Then
            ComboBox5.SelectedIndex = ComboBox5.Items.IndexOf(vals(10))
        End If
        If Trim(vals(11)) <> "" Then
        ComboBox6.SelectedIndex = ComboBox6.Items.IndexOf(vals(11))
        End If
        If Trim(vals(12)) <> "" Then
        ComboBox7.SelectedIndex = ComboBox7.Items.IndexOf(vals(12))
        End If
        If Trim(vals(13)) <> "" Then
        ComboBox8.SelectedIndex = ComboBox8.Items.IndexOf(vals(13))
        End If
        If Trim(vals(14)) <> "" Then
        ComboBox9.SelectedIndex = ComboBox9.Items.IndexOf(vals(14))
        End If
        TextBox3.Text = vals(15)
        Dim dirst, dirst1 As String
        dirst = Trim(vals(16))
        dirst1 = ""
        ' When the stored location contains the site name, a prefix as long as the site address
        ' plus the user name is cut from its start and "." is put in front, giving a path relative
        ' to the user's folder; with no match dirst1 stays empty and the whole value follows the
        ' dot.
        If dirst.IndexOf("www.musiclibrary.example") > 0 Then
            dirst1 = "http://www.musiclibrary.example/" + usr
        ElseIf dirst.IndexOf("musiclibrary.example") > 0 Then
            dirst1 = "http://musiclibrary.example/" + usr
        End If
        TextBox4.Text = "." + dirst.Substring(dirst1.Length)
        ' Concert type cannot be changed while editing, and Button11, not Button1, saves the
        ' changes.
        ComboBox1.Enabled = False
        Button1.Enabled = False
        Button11.Enabled = True
        GroupBox2.Enabled = False

    End Sub

    ''' <summary>
    ''' Fills every lookup list that is not loaded yet by calling its event handler directly with a
    ''' dummy EventArgs.
    ''' </summary>
    Private Sub populateall()
        status.Text = "Loading album details from the server. Please wait... Application may become non-responsive..."
        Me.Refresh()
        Dim e As New EventArgs
        ' Each list is loaded at most once, and its placeholder is put at index 0 only on that first
        ' load, so repeated edits do not stack placeholders.
        If populated(0) = False Then
            ComboBox1_Click(ComboBox1, e)
            ComboBox1.Items.Insert(0, "--Select Concert Type--")
        End If
        If populated(1) = False Then
            ComboBox2_GotFocus(ComboBox2, e)
            ComboBox2.Items.Insert(0, "--Select Concert Category--")
        End If
        If populated(2) = False Then
            ComboBox3_GotFocus(ComboBox3, e)
            ComboBox3.Items.Insert(0, "--Select Main Artist 1--")
        End If
        If populated(3) = False Then
            ComboBox4_GotFocus(ComboBox4, e)
            ComboBox4.Items.Insert(0, "--Select Main Artist 2--")
        End If
        If populated(4) = False Then
            ComboBox5_GotFocus(ComboBox5, e)
            ComboBox5.Items.Insert(0, "--Select Violin Artist--")
        End If
        If populated(5) = False Then
            ComboBox6_GotFocus(ComboBox6, e)
            ComboBox6.Items.Insert(0, "--Select Mrudangam Artist--")
        End If

        If populated(6) = False Then
            ComboBox7_GotFocus(ComboBox7, e)
            ComboBox7.Items.Insert(0, "--Select Ghatam Artist--")
        End If

        If populated(7) = False Then
            ComboBox8_GotFocus(ComboBox8, e)
            ComboBox8.Items.Insert(0, "--Select Kanjira Artist--")
        End If

        If populated(8) = False Then
            ComboBox9_GotFocus(ComboBox9, e)
            ComboBox9.Items.Insert(0, "--Select Morsing Artist--")
        End If
        ' The last list always starts at its first item, whether or not the others were loaded in
        ' this call.
        ComboBox10.SelectedIndex = 0
        status.Text = "Album details loaded."
        Me.Refresh()

        resetfields()
        Label18.Text = "***Fields given in bold format are mandatory***"
    End Sub

    ''' <summary>
    ''' Only raises the abort flag after confirmation; the upload that is running is not interrupted
    ''' here.
    ''' </summary>
    Private Sub Button10_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button10.Click
        Dim ans As MsgBoxResult = MsgBox("Do you want to cancel uploading? You can resume later from the current track you are uploading.", MsgBoxStyle.YesNo + MsgBoxStyle.Question)
        Me.Refresh()

        If ans = MsgBoxResult.Yes Then
            abort = True
        End If
    End Sub

    ''' <summary>
    ''' Saves changed album fields, then offers track editing.
    ''' </summary>
    Private Sub Button11_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button11.Click
        Dim albumvals As New ArrayList, albumfld As New ArrayList
        ' A combo box counts as changed only when its selection differs from the stored value and
        ' is not the placeholder at index 0, so a field cannot be reset to blank this way.
        If ComboBox1.SelectedIndex <> ComboBox1.Items.IndexOf(vals(3)) And ComboBox1.SelectedIndex > 0 Then
            albumfld.Add("`CONCERT_TYPE`")
            albumvals.Add(ComboBox1.SelectedItem)
        End If
        If ComboBox2.SelectedIndex <> ComboBox2.Items.IndexOf(vals(4)) And ComboBox2.SelectedIndex > 0 Then
            albumfld.Add("`CONCERT_CATEGORY`")
            albumvals.Add(ComboBox2.SelectedItem)
        End If

        If TextBox1.Text <> vals(5) Then
            albumfld.Add("`VENUE`")
            albumvals.Add(TextBox1.Text)
        End If

        ' The date is compared as an MM/dd/yyyy string with the stored text; while "no date" is
        ' checked, the column is left untouched.
        If CheckBox1.CheckState = CheckState.Unchecked And Format(DateTimePicker1.Value, "MM/dd/yyyy") <> vals(7) Then
            albumfld.Add("`CONCERT_DATE`")
            albumvals.Add(Format(DateTimePicker1.Value, "MM/dd/yyyy"))
        End If
        If TextBox2.Text <> vals(6) Then
            albumfld.Add("`DESCRIPTION`")
            albumvals.Add(TextBox2.Text)
        End If
        If ComboBox3.SelectedIndex <> ComboBox3.Items.IndexOf(vals(8)) And ComboBox3.SelectedIndex > 0 Then
            albumfld.Add("`MAIN_ARTIST1`")
            albumvals.Add(ComboBox3.SelectedItem)
        End If
        If ComboBox4.SelectedIndex <> ComboBox4.Items.IndexOf(vals(9)) And ComboBox4.SelectedIndex > 0 Then
            albumfld.Add("`MAIN_ARTIST2`")
            albumvals.Add(ComboBox4.SelectedItem)
        End If

        If ComboBox5.SelectedIndex <> ComboBox5.Items.IndexOf(vals(10)) And ComboBox5.SelectedIndex > 0 Then
            albumfld.Add("`VIOLIN`")
            albumvals.Add(ComboBox5.SelectedItem)
        End If
        If ComboBox6.SelectedIndex <> ComboBox6.Items.IndexOf(vals(11)) And ComboBox6.SelectedIndex > 0 Then
            albumfld.Add("`MRUDANGAM`")
            albumvals.Add(ComboBox6.SelectedItem)
        End If

        If ComboBox7.SelectedIndex <> ComboBox7.Items.IndexOf(vals(12)) And ComboBox7.SelectedIndex > 0 Then
            albumfld.Add("`GHATAM`")
            albumvals.Add(ComboBox7.SelectedItem)
        End If

        If ComboBox8.SelectedIndex <> ComboBox8.Items.IndexOf(vals(13)) And ComboBox8.SelectedIndex > 0 Then
            albumfld.Add("`KANJIRA`")
            albumvals.Add(ComboBox8.SelectedItem)
        End If

        If ComboBox9.SelectedIndex <> ComboBox9.Items.IndexOf(vals(14)) And ComboBox9.SelectedIndex > 0 Then
            albumfld.Add("`MORSING`")
            albumvals.Add(ComboBox9.SelectedItem)
        End If
        If TextBox3.Text <> vals(15) Then
            albumfld.Add("`OTHER`")
            albumvals.Add(TextBox3.Text)
        End If

        Dim albmsql As String = "", strdisp As String = ""
        Dim k As Integer
        ' Builds the SET list with one numbered parameter per changed column, e.g. changes to
        ' venue and other give "`VENUE`=@p0,`OTHER`=@p1"; strdisp quotes the values for the
        ' confirmation box only.
        For k = 0 To albumfld.Count - 1
            albmsql += albumfld(k) & "=@p" & CStr(k)
            strdisp += albumfld(k) & "='" & albumvals(k) & "'" & Chr(13)
            If Not k = albumfld.Count - 1 Then albmsql += ","
        Next
        ' With nothing changed, no UPDATE is sent and the track question follows directly.
        If albumfld.Count >= 1 Then
            If MsgBox("You are about to change the following details of the album" + Chr(13) + Chr(13) + strdisp + Chr(13) + Chr(13) + "Are you sure?", MsgBoxStyle.YesNo) <> MsgBoxResult.Yes Then
                ' Declining the confirmation leaves the whole handler, so the track question is
                ' not asked either.
                Exit Sub
            Else
                Me.Refresh()
                dbconn(1)
                cmd.CommandText = "UPDATE `albums` SET " + albmsql + " WHERE `CONCERT_ID`=@conid AND `UPLOADER`=@uploader"
                cmd.Parameters.Clear()
                ' Parameter numbers follow albumvals order, which matches the names added to
                ' albmsql above.
                For k = 0 To albumvals.Count - 1
                    cmd.Parameters.AddWithValue("@p" & CStr(k), albumvals(k))
                Next
                cmd.Parameters.AddWithValue("@conid", conid)
                cmd.Parameters.AddWithValue("@uploader", uploader)
                Try
                    status.Text = "Updating album details..."
                    Me.Refresh()
                    reader = cmd.ExecuteReader()
                    ' RecordsAffected shows whether the row for this concert and uploader was
                    ' matched; zero is reported as a failure.
                    If reader.RecordsAffected > 0 Then
                        status.Text = "Album details updated successfully."
                        Me.Refresh()
                    Else
                        MsgBox("Unable to update the album details. Please try again later.")
                        Me.Refresh()
                    End If
                Catch ex As Exception
                    MsgBox("Error while updating album details." + Chr(13) + ex.Message, MsgBoxStyle.Critical)
                    Me.Refresh()
                    reader.Close()
                End Try
                reader.Close()
                dbconn(0)
            End If
        End If
        ' Yes opens the track list for the same concert; No returns to the browser through the
        ' same reset as Button9.
        If MsgBox("Do you wish to edit the list of track?" + Chr(13) + "Click Yes add/re-tag/delete tracks in this album.", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
            Me.Refresh()
            loadtracks(conid)
        Else
            Button9_Click(sender, e)
        End If
    End Sub

End Class
End Namespace
