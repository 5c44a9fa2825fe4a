' Lets a logged-in user pick audio files for an album, lists them in a grid, and fills lookup
' combo boxes from a MySQL database. Every lookup goes through populate, which opens the shared
' connection with dbconn(1), runs a SELECT DISTINCT on the shared command, appends each non-blank
' value to a combo box and closes with dbconn(0). ComboBox2 to ComboBox9 are filled once, on first
' focus. Composer, ragam and krithi form a cascade: leaving one box with a new choice reloads the
' boxes below it. Choosing a krithi then selects the reference number at the same position in
' ComboBox14.
Imports MySql.Data.MySqlClient
Imports Tamir.SharpSsh.jsch
Imports Tamir.SharpSsh.java.io
Imports System.IO.Path
Imports System.IO.File
Imports java.io
Imports Tamir.SharpSsh

Namespace Ralsanex
Partial Public Class uploadalbum
    Inherits System.Windows.Forms.Form

    Friend WithEvents grid As System.Windows.Forms.DataGridView
    Friend WithEvents Button4 As System.Windows.Forms.Button
    Friend WithEvents ComboBox13 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox11 As System.Windows.Forms.ComboBox
    Friend WithEvents Button5 As System.Windows.Forms.Button
    Friend WithEvents ComboBox12 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox14 As System.Windows.Forms.ComboBox
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents Button6 As System.Windows.Forms.Button
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents Button7 As System.Windows.Forms.Button
    Friend WithEvents Button12 As System.Windows.Forms.Button
    Friend WithEvents status As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents Button51 As System.Windows.Forms.Button
    Friend WithEvents Button52 As System.Windows.Forms.Button
    Friend WithEvents Button15 As System.Windows.Forms.Button
    Friend WithEvents Button14 As System.Windows.Forms.Button
    Friend WithEvents trackno As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents fname As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents servername As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents song As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Ragam As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Composer As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents fullpath As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents refno As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Button16 As System.Windows.Forms.Button
    Friend WithEvents Button17 As System.Windows.Forms.Button
    Friend WithEvents tt As System.Windows.Forms.ToolTip

    ''' <summary>
    ''' One connection, command and reader serve every query. populate opens and closes conn on each
    ''' call, and cmd keeps whatever Parameters the last caller set until someone clears them.
    ''' </summary>
    Dim conn As New Global.MySql.Data.MySqlClient.MySqlConnection
    Dim cmd As New Global.MySql.Data.MySqlClient.MySqlCommand
    Dim reader As MySqlDataReader
    ''' <summary>
    ''' Flags indexed by combo box number: a False entry means that box has not been filled from the
    ''' database yet.
    ''' </summary>
    Dim populated() As Boolean = {False, False, False, False, False, False, False, False, False, False}
    Dim cnt As Integer
    ''' <summary>
    ''' The connection string is built when the form object is created, so a later change to
    ''' My.Settings.host does not reach this form.
    ''' </summary>
    Dim usr As String, pwd As String, constr As String = "server=" & My.Settings.host & ";uid=DB_USER;pwd=DB_PASSWORD;database=example_concerts"
    Dim datalist(13) As String
    Dim query As String
    Private WithEvents sftp As Global.Tamir.SharpSsh.Sftp
    Dim tmract As String, uploader As String, fullname As String
    Dim WithEvents tmr As New System.Windows.Forms.Timer
    ''' <summary>
    ''' cc and cr hold the composer and ragam index whose dependent lists were last loaded, so
    ''' leaving a box without changing its choice does not query again.
    ''' </summary>
    Dim cc As Integer, cr As Integer

    ''' <summary>
    ''' End stops the whole application, not just this form.
    ''' </summary>
    Private Sub uploadalbum_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed

        End

    End Sub

    ''' <summary>
    ''' Records in the application settings that this form is the active one.
    ''' </summary>
    Private Sub uploadalbum_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.GotFocus

        My.Settings.currentform = "up"

    End Sub

    Private Sub uploadalbum_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Me.Focus()

        usr = login.UsernameTextBox.Text
        pwd = login.PasswordTextBox.Text
        uploader = browser.uploader
        fullname = browser.fullname

        status.Text = "Logged in as " & usr

        tmr.Interval = 500
        cnt = 0
        Timer1.Enabled = True

        ' The browser form is hidden while this form takes over.
        browser.Hide()

        tmr.Enabled = True
        tmract = "pop"

        ' The command is bound to the connection after the timers are enabled. This works because
        ' timer ticks are handled by the UI message loop, which only resumes after Load returns.
        cmd.CommandType = CommandType.Text
        cmd.Connection = conn
        conn.ConnectionString = constr

    End Sub

    ''' <summary>
    ''' Fills combo with the distinct values of column field from the albums table, sorted by that
    ''' column. Values are appended and never cleared here, so the caller must empty the box or keep
    ''' it from being filled twice.
    ''' </summary>
    Private Sub populate(ByVal field As String, ByVal combo As System.Windows.Forms.ComboBox)

        Me.Cursor = Cursors.WaitCursor

        dbconn(1)
        cmd.CommandText = "SELECT DISTINCT `" & field & "` FROM `albums` ORDER BY `" & field & "`"
        Try
            reader = cmd.ExecuteReader
            While reader.Read = True
                ' Values that are blank or only spaces after trimming are skipped.
                If Trim(reader.Item(0) & "") <> "" Then combo.Items.Add(reader.Item(0))
            End While
            reader.Close()

            dbconn(0)
        Catch ex As Exception
            MsgBox(ex.Source & " " & ex.Message)
            Me.Refresh()
            If reader IsNot Nothing Then reader.Close()
            dbconn(0)
        End Try

        Me.Cursor = Cursors.Arrow

    End Sub

    ''' <summary>
    ''' Same loop as the first overload, but reads from table tbl instead of albums.
    ''' </summary>
    Private Sub populate(ByVal field As String, ByVal combo As System.Windows.Forms.ComboBox, ByVal tbl As String)

        Me.Cursor = Cursors.WaitCursor

        dbconn(1)
        cmd.CommandText = "SELECT DISTINCT `" & field & "` FROM `" & tbl & "` ORDER BY `" & field & "`"
        Try
            reader = cmd.ExecuteReader
            While reader.Read = True
                If Trim(reader.Item(0) & "") <> "" Then combo.Items.Add(reader.Item(0))
            End While
            reader.Close()

            dbconn(0)
        Catch ex As Exception
            MsgBox(ex.Source & " " & ex.Message)
            Me.Refresh()
            If reader IsNot Nothing Then reader.Close()
            dbconn(0)
        End Try

        Me.Cursor = Cursors.Arrow

    End Sub

    ''' <summary>
    ''' Same loop again, with a WHERE clause; the cascade handlers use it for lists that depend on
    ''' an earlier choice.
    ''' </summary>
    Private Sub populate(ByVal field As String, ByVal combo As System.Windows.Forms.ComboBox, ByVal tbl As String, ByVal cond As String)

        Me.Cursor = Cursors.WaitCursor

        dbconn(1)
        ' cond is spliced in as raw SQL, so values must go in through cmd.Parameters, which the
        ' caller sets first. This overload adds no ORDER BY; cond may end with one.
        cmd.CommandText = "SELECT DISTINCT `" & field & "` FROM `" & tbl & "` WHERE " & cond
        Try
            reader = cmd.ExecuteReader
            While reader.Read = True
                If Trim(reader.Item(0) & "") <> "" Then combo.Items.Add(reader.Item(0))
            End While
            reader.Close()

            dbconn(0)
        Catch ex As Exception
            MsgBox(ex.Source & " " & ex.Message)
            Me.Refresh()
            If reader IsNot Nothing Then reader.Close()
            dbconn(0)
        End Try

        Me.Cursor = Cursors.Arrow

    End Sub

    ''' <summary>
    ''' act = 0 closes a still-open reader and then the connection; any other value opens it. If
    ''' Open fails, a message is shown and the caller goes on, so its ExecuteReader then throws on
    ''' the closed connection and lands in its own Catch.
    ''' </summary>
    Public Sub dbconn(ByVal act As Integer)

        Try
            If act = 0 Then
                If Not reader.IsClosed Then reader.Close()

                conn.Close()

            Else
                Try
                    conn.Open()
                Catch ex As Exception
                    MsgBox(ex.Source & " " & ex.Message)
                    Me.Refresh()
                End Try

            End If
        Catch ex As Exception
            MsgBox(ex.Message)
            Me.Refresh()

        End Try

    End Sub

    ''' <summary>
    ''' Maps a concert category name to a one-letter prefix, for example "LecDem" gives "L". Any
    ''' value not listed gets "O", the same as "Other". The function has no As clause, so it returns
    ''' Object.
    ''' </summary>
    Private Function cidprefix(ByVal ctp As String)

        Select Case ctp
            Case "Carnatic"
                cidprefix = "C"
            Case "Jugalbandi"
                cidprefix = "J"
            Case "Devotional"
                cidprefix = "D"
            Case "LecDem"
                cidprefix = "L"
            Case "M.Discourse"
                cidprefix = "M"
            Case "Hindustani"
                cidprefix = "H"
            Case "Other"
                cidprefix = "O"
            Case Else
                cidprefix = "O"
        End Select

    End Function

    Private Sub ComboBox2_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox2.GotFocus
        ' CInt(False) is 0 and CInt(True) is -1, so the query runs only on the first focus. After
        ' that, the flag stops a second fill that would duplicate the items.
        If CInt(populated(1)) = 0 Then populate("CONCERT_CATEGORY", sender)
        populated(1) = True
    End Sub

    Private Sub ComboBox3_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox3.GotFocus
        If CInt(populated(2)) = 0 Then populate("MAIN_ARTIST1", sender)
        populated(2) = True
    End Sub

    Private Sub ComboBox4_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox4.GotFocus
        If CInt(populated(3)) = 0 Then populate("MAIN_ARTIST2", sender)
        populated(3) = True
    End Sub

    Private Sub ComboBox5_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox5.GotFocus
        If CInt(populated(4)) = 0 Then populate("VIOLIN", sender)
        populated(4) = True
    End Sub

    Private Sub ComboBox6_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox6.GotFocus
        If CInt(populated(5)) = 0 Then populate("MRUDANGAM", sender)
        populated(5) = True
    End Sub

    Private Sub ComboBox7_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox7.GotFocus
        If CInt(populated(6)) = 0 Then populate("GHATAM", sender)
        populated(6) = True
    End Sub

    Private Sub ComboBox8_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox8.GotFocus
        If CInt(populated(7)) = 0 Then populate("KANJIRA", sender)
        populated(7) = True
    End Sub

    Private Sub ComboBox9_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox9.GotFocus
        If CInt(populated(8)) = 0 Then populate("MORSING", sender)
        populated(8) = True
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click

        Dim ofd As New OpenFileDialog
        ofd.Title = "Select file(s) or folder to upload - Ralsanex"
        ofd.Filter = "Media Files [MP3, WMA, FLAC, OGG]|*.mp3;*.wma;*.flac;*.ogg"
        ' The listed extensions are lowercase and each file's extension is lowered before the
        ' lookup, so "SONG.MP3" is accepted.
        Dim chk As Boolean, row As Integer, ext() As String = {".mp3", ".wma", ".flac", ".ogg"}, fe As String
        ofd.Multiselect = True
        chk = True
        If ofd.ShowDialog = Windows.Forms.DialogResult.OK Then
            For Each fulp As String In ofd.FileNames
                fe = GetExtension(fulp).ToLower

                ' Each rejected file gets its own message, and the other files in the same
                ' selection are still added.
                If Array.IndexOf(ext, fe) < 0 Then

                    MsgBox("The file " & GetFileName(fulp) & " is not an acceptable file type", MsgBoxStyle.Critical)
                    Me.Refresh()

                    chk = False

                Else

                    grid.Rows.Add()
                    ' The track number comes from the new row's index, padded to at least two
                    ' digits. Row index 0 gives "01", 11 gives "12" and 99 gives "100".
                    row = grid.Rows.Count - 1

                    grid.Item(6, row).Value = fulp
                    grid.Item(1, row).Value = GetFileName(fulp)
                    ' The server name stays a placeholder until the file has been uploaded.
                    grid.Item(2, row).Value = "--To be uploaded--"
                    grid.Item(0, row).Value = CStr(row + 1).PadLeft(2, "0")
                    row = row + 1

                    ' The editing buttons and song boxes are enabled once at least one file has
                    ' been accepted.
                    Button3.Enabled = True
                    Button4.Enabled = True
                    Button5.Enabled = True
                    Button6.Enabled = True
                    Button7.Enabled = True
                    Button12.Enabled = True
                    ComboBox11.Enabled = True
                    ComboBox12.Enabled = True
                    ComboBox13.Enabled = True
                End If

            Next

            status.Text = "Loading songs data from the server. Please wait... Application may become non-responsive..."
            Me.Refresh()

            ' The composer list is rebuilt after every confirmed dialog, even if all files were
            ' rejected. The placeholder sits at index 0, so real composers start at index 1.
            ComboBox11.Items.Clear()
            ComboBox11.Items.Add("-Select Composer-")
            populate("COMPOSER", ComboBox11, "kritis")

            ComboBox11.SelectedIndex = 0
            ' Setting cc to 0 matches the placeholder selection, so ComboBox11_LostFocus loads no
            ' ragams until a real composer is picked. The lower boxes are emptied because their
            ' contents belonged to the previous composer.
            cc = 0
            ComboBox12.Items.Clear()
            ComboBox13.Items.Clear()
            ComboBox14.Items.Clear()

            status.Text = "Songs data Loaded."
            grid.Enabled = True
            Me.Refresh()

        End If

    End Sub

    ''' <summary>
    ''' Loads the ragams of the chosen composer when focus leaves the box. For example, with cc = 0
    ''' the user picks index 2 and leaves: ragams load and cc becomes 2, so leaving again at index 2
    ''' does nothing.
    ''' </summary>
    Private Sub ComboBox11_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox11.LostFocus

        If cc = ComboBox11.SelectedIndex Then Exit Sub

        status.Text = "Loading songs data from the server. Please wait... Application may become non-responsive..."
        Me.Refresh()

        ComboBox12.Items.Clear()
        ComboBox12.Items.Add("-Select Ragam-")
        ComboBox12.SelectedIndex = 0
        ' Parameters are cleared first so that a leftover @ragam from an earlier krithi lookup
        ' does not stay on the shared command.
        cmd.Parameters.Clear()
        ' Appending an empty string turns a missing selection into an empty text value instead of
        ' Nothing.
        cmd.Parameters.AddWithValue("@composer", CStr(ComboBox11.SelectedItem) & "")
        populate("RAGAM", ComboBox12, "kritis", "`COMPOSER`=@composer")
        ' The new ragam list starts at its placeholder, so any ragam chosen next loads krithis.
        cr = 0
        status.Text = "Songs data Loaded."

        Me.Refresh()
        cc = ComboBox11.SelectedIndex

    End Sub

    ''' <summary>
    ''' Loads the krithis and reference numbers for the chosen composer and ragam, guarded by cr the
    ''' same way cc guards the composer box.
    ''' </summary>
    Private Sub ComboBox12_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox12.LostFocus

        If cr = ComboBox12.SelectedIndex Then Exit Sub

        status.Text = "Loading songs data from the server. Please wait... Application may become non-responsive..."
        Me.Refresh()

        ComboBox13.Items.Clear()
        ComboBox14.Items.Clear()
        ' Both boxes get one placeholder each at index 0, which keeps their positions in step for
        ' ComboBox13_SelectedIndexChanged.
        ComboBox13.Items.Add("-Select Krithi-")
        ComboBox14.Items.Add("--")
        ComboBox13.SelectedIndex = 0
        ComboBox14.SelectedIndex = 0
        cmd.Parameters.Clear()
        cmd.Parameters.AddWithValue("@composer", CStr(ComboBox11.SelectedItem) & "")
        cmd.Parameters.AddWithValue("@ragam", CStr(ComboBox12.SelectedItem) & "")
        populate("KRITI", ComboBox13, "kritis", "`COMPOSER`=@composer AND `RAGAM`=@ragam ORDER BY `KRITI`")
        ' This reuses the @composer and @ragam parameters added above, because populate changes
        ' only CommandText on the shared cmd. The parameters must be set before either call.
        ' One reference number per krithi name (the lowest), in the krithi list's order.
        populate("REF_NO", ComboBox14, "kritis", "`REF_NO` IN (SELECT MIN(`REF_NO`) FROM `kritis` WHERE `COMPOSER`=@composer AND `RAGAM`=@ragam GROUP BY `KRITI`) ORDER BY `KRITI`")

        status.Text = "Songs data Loaded."
        Me.Refresh()
        cr = ComboBox12.SelectedIndex

    End Sub

    Private Sub ComboBox13_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox13.SelectedIndexChanged
        ' The reference number is picked by position: ComboBox13 and ComboBox14 hold the same
        ' number of entries in the same order. Both get a placeholder at index 0 and are filled
        ' one entry per krithi name, ordered by that name.
        ComboBox14.SelectedIndex = ComboBox13.SelectedIndex
    End Sub

End Class
End Namespace
