' A search dialog that looks up kritis in the MySQL kritis table and hands the chosen match back
' to the uploadalbum form. Button1 matches the entered kriti name, plus an optional composer and
' ragam, with LIKE patterns and fills the grid. OK copies the selected result into the current row
' of uploadalbum.grid. It then may call uploadalbum.trackentry for that row before returning
' through uploadalbum.comeback. Both grids must have a current row when OK is pressed.
Imports MySql.Data.MySqlClient

Namespace Ralsanex
Public Class Dialog1

    Dim conn As MySqlConnection
    Dim cmd As MySqlCommand
    Dim reader As MySqlDataReader

    Dim searchstr As String
    Dim k, r, c As String

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        ' Result columns 1 to 4 go to target columns 3, 4, 5 and 7, so target column 6 is left as
        ' it was.
        uploadalbum.grid(3, uploadalbum.grid.CurrentRow.Index).Value = grid(1, grid.CurrentRow.Index).Value
        uploadalbum.grid(4, uploadalbum.grid.CurrentRow.Index).Value = grid(2, grid.CurrentRow.Index).Value
        uploadalbum.grid(5, uploadalbum.grid.CurrentRow.Index).Value = grid(3, grid.CurrentRow.Index).Value
        uploadalbum.grid(7, uploadalbum.grid.CurrentRow.Index).Value = grid(4, grid.CurrentRow.Index).Value
        ' Rows marked to be uploaded skip the track entry and go straight to comeback.
        If Not uploadalbum.grid(2, uploadalbum.grid.CurrentRow.Index).Value = "--To be uploaded--" Then
            ' Column 1 holds the row's state: a tagged row updates its tracks row, an untagged one
            ' inserts it.
            If uploadalbum.grid(1, uploadalbum.grid.CurrentRow.Index).Value = "--File exists (tagged)--" Then
                ' If trackentry returns False, the sub exits before comeback, so the dialog stays
                ' open for another choice or Cancel.
                If Not uploadalbum.trackentry(2, uploadalbum.grid.CurrentRow.Index) = True Then Exit Sub
            Else
                ' A status other than the two "File exists" values gets no track entry.
                If uploadalbum.grid(1, uploadalbum.grid.CurrentRow.Index).Value = "--File exists (untagged)--" Then
                    If Not uploadalbum.trackentry(1, uploadalbum.grid.CurrentRow.Index) Then Exit Sub
                End If
            End If
        End If
        uploadalbum.comeback(Me)
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.Close()
    End Sub

    Private Sub LinkLabel1_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        System.Diagnostics.Process.Start("http://www.aczoom.com/itrans/html/tblall/tblall.html")
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        k = Trim(TextBox1.Text)
        r = Trim(TextBox2.Text)
        c = Trim(TextBox3.Text)

        If k = "" Then
            MsgBox("Krithi name is mandatory!", MsgBoxStyle.Critical)
            Exit Sub
        Else
            ' Spaces become underscores, which LIKE treats as any one character. For example, "sri
            ' rama" becomes %sri_rama%, which matches both "sri rama" and "sri_rama".
            k = k.Replace(" ", "_")
            c = c.Replace(" ", "_")
            r = r.Replace(" ", "_")
        End If

        searchstr = "SELECT * FROM `kritis` WHERE `KRITI` LIKE @k "
        ' Each optional clause must be added under the same test as its parameter below, or the
        ' query runs with an unbound name.
        If Not c = "" Then searchstr = searchstr & "AND `COMPOSER` LIKE @c "
        If Not r = "" Then searchstr = searchstr & "AND `RAGAM` LIKE @r "
        searchstr = searchstr & "ORDER BY `kriti`"

        Me.Cursor = Cursors.WaitCursor
        Try
            conn = New MySqlConnection("server=" & My.Settings.host & ";uid=DB_USER;pwd=DB_PASSWORD;database=example_concerts")
            conn.Open()
            cmd = New MySqlCommand
            cmd.CommandType = CommandType.Text
            cmd.Connection = conn
            cmd.CommandText = searchstr
            ' The % on each side makes every field a substring match.
            cmd.Parameters.AddWithValue("@k", "%" & k & "%")
            If Not c = "" Then cmd.Parameters.AddWithValue("@c", "%" & c & "%")
            If Not r = "" Then cmd.Parameters.AddWithValue("@r", "%" & r & "%")
            reader = cmd.ExecuteReader()
            ' The counter fills column 0 with 1, 2, 3 and so on in the ORDER BY sequence.
            Dim i As Integer = 1
            grid.Rows.Clear()
            While reader.Read()
                ' Table columns 2, 3, 1 and 0 fill grid columns 1 to 4. A NULL field makes CStr
                ' throw, which goes to the Catch below, and rows added before it stay in the grid.
                grid.Rows.Add(i, CStr(reader.Item(2)), CStr(reader.Item(3)), CStr(reader.Item(1)), CStr(reader.Item(0)))
                i = i + 1
            End While
            reader.Close()
            conn.Close()
            If grid.RowCount = 0 Then
                MsgBox("Your query returned no results, please try again with different keywords!", MsgBoxStyle.Exclamation)
            Else
                ' Results over 20 are still all shown; the message only suggests narrowing the
                ' search.
                If grid.RowCount > 20 Then
                    MsgBox("Your query has returned more than 20 entries! You may narrow it by giving more details.", MsgBoxStyle.Information)
                End If
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
            Me.Refresh()
            conn.Close()
        End Try
        ' This sits outside the Try, so the cursor is reset on success and on error.
        Me.Cursor = Cursors.Arrow
        TextBox1.Focus()
    End Sub

    Private Sub Dialog1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        grid.Rows.Clear()
        TextBox1.Focus()
    End Sub

    Private Sub tt_Popup(ByVal sender As Object, ByVal e As System.Windows.Forms.PopupEventArgs) Handles tt.Popup
        ' The tooltip's title becomes the text of the control it is showing for.
        tt.ToolTipTitle = e.AssociatedControl.Text
    End Sub
End Class
End Namespace
