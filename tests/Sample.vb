Imports System.IO
Imports MySql.Data.MySqlClient

''' <summary>The sample data on the real servers: reloads it and reads what the program wrote.</summary>
Public Class Sample
    Public Const Login As String = "ralsanex", Password As String = "concerts"
    Public Const Home As String = "/home/ralsanex"
    Private Const Db As String = "server=127.0.0.1;uid=DB_USER;pwd=DB_PASSWORD;database=example_concerts"

    Public Shared Function Root() As String
        Dim d As String = AppDomain.CurrentDomain.BaseDirectory
        Do Until File.Exists(Path.Combine(d, "db", "sample.sql"))
            d = Path.GetDirectoryName(d.TrimEnd("/"c))
        Loop
        Return d
    End Function

    ''' <summary>Reloads the sample rows and empties the concert folders on the server.</summary>
    Public Shared Sub Reset()
        Using c As New MySqlConnection(Db)
            c.Open()
            Dim script As New MySqlScript(c, File.ReadAllText(Path.Combine(Root(), "db", "sample.sql")))
            script.Execute()
        End Using
        For Each d In Directory.GetDirectories(Home)
            If Not Path.GetFileName(d).StartsWith(".") Then Directory.Delete(d, True)
        Next
        For Each d In {"academy2009", "ngs2010", "bhajans"}
            Directory.CreateDirectory(Path.Combine(Home, d))
        Next
        Chown()
    End Sub

    ''' <summary>Writes a 40 MiB file, long enough to upload that a stop lands while it is sent.</summary>
    Public Shared Sub WriteBig(ByVal file As String)
        Using big = IO.File.Create(file)
            big.SetLength(40 * 1024 * 1024)
        End Using
    End Sub

    ''' <summary>Hands what a test wrote in the home folder to the uploader's account.</summary>
    Public Shared Sub Chown()
        Process.Start("chown", "-R " & Login & " " & Home).WaitForExit()
    End Sub

    Public Shared Function Query(ByVal sql As String) As List(Of String)
        Dim rows As New List(Of String)
        Using c As New MySqlConnection(Db)
            c.Open()
            Using r = New MySqlCommand(sql, c).ExecuteReader()
                While r.Read()
                    rows.Add(String.Join(",", Enumerable.Range(0, r.FieldCount).Select(Function(i) CStr(r(i)))))
                End While
            End Using
        End Using
        Return rows
    End Function

    Public Shared Sub Exec(ByVal sql As String)
        Using c As New MySqlConnection(Db)
            c.Open()
            Call New MySqlCommand(sql, c).ExecuteNonQuery()
        End Using
    End Sub
End Class
