Imports System.IO

Public Class BrowserTests
    Public Sub New()
        Sample.Reset()
    End Sub

    ''' <summary>Logs in through the login form and waits for the browser's list.</summary>
    Public Shared Sub LogIn()
        UI.Run(Sub()
                   My.MyProject.Forms.login.Show()
                   My.MyProject.Forms.login.UsernameTextBox.Text = Sample.Login
                   My.MyProject.Forms.login.PasswordTextBox.Text = Sample.Password
                   My.MyProject.Forms.login.OK.PerformClick()
               End Sub)
        UI.WaitFor(Function() My.MyProject.Forms.browser.Button3.Enabled)
    End Sub

    Private Shared Function Listed() As List(Of String)
        Return UI.Get(Function() My.MyProject.Forms.browser.grid.Rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(r.Cells(1).Value)).ToList())
    End Function

    <Fact>
    Public Sub LoginShowsTheUploadersAlbums()
        LogIn()
        Assert.False(UI.Get(Function() My.MyProject.Forms.login.Visible))
        Assert.True(UI.Get(Function() My.MyProject.Forms.browser.Visible))
        Assert.Equal({"D0001", "C0002", "C0001"}, Listed())
    End Sub
End Class
