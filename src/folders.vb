Imports Tamir.SharpSsh

Namespace Ralsanex
Public Class folders

    ''' <summary>
    ''' Each call opens a new SFTP session with the configured host and the credentials still held
    ''' in the login form's text boxes; callers must close it.
    ''' </summary>
    Private Function connect() As Sftp
        Dim sftp As New Sftp(My.Settings.host, login.UsernameTextBox.Text, login.PasswordTextBox.Text)
        sftp.Connect()
        Return sftp
    End Function

    Private Sub folders_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ListBox1.Items.Clear()
        TextBox1.Text = ""
        Dim sftp As Sftp = connect()
        ' Every entry returned for the remote directory "." is listed, and none are filtered out.
        ListBox1.Items.AddRange(sftp.GetFileList(".").ToArray())
        sftp.Close()
    End Sub

    Private Sub ListBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ListBox1.SelectedIndexChanged
        ' A picked item is copied into the text box, so OK handles picked and typed names the same
        ' way.
        TextBox1.Text = CStr(ListBox1.SelectedItem)
    End Sub

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        Dim name As String = Trim(TextBox1.Text)
        If name = "" Then
            MsgBox("Please select or type the folder name.", MsgBoxStyle.Exclamation)
            Exit Sub
        End If
        ' The list match is exact and case-sensitive, so only a name absent from it is created as
        ' a new remote directory.
        If Not ListBox1.Items.Contains(name) Then
            Dim sftp As Sftp = connect()
            sftp.Mkdir("./" & name)
            sftp.Close()
        End If
        ' The upload form uses this relative path, e.g. "./Concert1", as its base folder.
        uploadalbum.TextBox4.Text = "./" & name
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.Close()
    End Sub

End Class
End Namespace
