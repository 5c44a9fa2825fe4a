' Stand-in for the SharpSSH library (Tamir.SharpSsh), which no package registry serves: only the
' members the uploader and the Scheduler call, handing the work on to SSH.NET (Renci.SshNet).
Imports System.IO
Imports Renci.SshNet
Imports Renci.SshNet.Common

Namespace Tamir.SharpSsh

    ''' <summary>
    ''' Unlike SharpSSH's SshStream, which sends the text to an open shell, this Write waits for the
    ''' command to finish, disconnects after it and throws JSchException on a non-zero exit status;
    ''' Prompt and RemoveTerminalEmulationCharacters are stored but never read here.
    ''' </summary>
    Public Delegate Sub FileTransferEvent(ByVal src As String, ByVal dst As String, ByVal transferredBytes As Integer, ByVal totalBytes As Integer, ByVal message As String)

    Public Class Sftp
        Private ReadOnly client As SftpClient
        Private cancelled As Boolean

        Public Event OnTransferStart As FileTransferEvent
        Public Event OnTransferProgress As FileTransferEvent
        Public Event OnTransferEnd As FileTransferEvent

        Public Sub New(ByVal host As String, ByVal user As String, ByVal password As String)
            client = New SftpClient(host, user, password)
        End Sub

        Public Sub Connect()
            Open(client)
        End Sub

        Public ReadOnly Property Connected As Boolean
            Get
                Return client.IsConnected
            End Get
        End Property

        Public Sub Close()
            client.Disconnect()
        End Sub

        ''' <summary>Stops the transfer under way after its current block.</summary>
        Public Sub Cancel()
            cancelled = True
        End Sub

        Public Sub Put(ByVal fromFile As String, ByVal toFile As String)
            cancelled = False
            Run(Sub()
                    Using local As FileStream = File.OpenRead(fromFile), remote As Stream = client.Create(toFile)
                        Dim total As Integer = CInt(local.Length), sent As Integer = 0
                        Dim buffer(32767) As Byte
                        RaiseEvent OnTransferStart(fromFile, toFile, 0, total, "")
                        Dim n As Integer = local.Read(buffer, 0, buffer.Length)
                        Do While n > 0 AndAlso Not cancelled
                            remote.Write(buffer, 0, n)
                            sent += n
                            RaiseEvent OnTransferProgress(fromFile, toFile, sent, total, "")
                            n = local.Read(buffer, 0, buffer.Length)
                        Loop
                        RaiseEvent OnTransferEnd(fromFile, toFile, sent, total, "")
                    End Using
                End Sub)
        End Sub

        Public Function GetFileList(ByVal path As String) As ArrayList
            Dim names As New ArrayList
            Run(Sub()
                     For Each f In client.ListDirectory(path)
                         If f.Name <> "." AndAlso f.Name <> ".." Then names.Add(f.Name)
                     Next
                 End Sub)
            Return names
        End Function

        Public Sub Mkdir(ByVal path As String)
            Run(Sub() client.CreateDirectory(path))
        End Sub

        Public Sub Rm(ByVal path As String)
            Run(Sub() client.DeleteFile(path))
        End Sub

        ''' <summary>Connects an SSH.NET client, reporting a refused or failed login as SharpSSH's JSchException.</summary>
        Friend Shared Sub Open(ByVal client As BaseClient)
            Try
                client.Connect()
            Catch ex As Exception When TypeOf ex Is SshException OrElse TypeOf ex Is System.Net.Sockets.SocketException
                Throw New jsch.JSchException(ex.Message)
            End Try
        End Sub

        ''' <summary>Runs SFTP work, reporting its failures as SharpSSH's SftpException.</summary>
        Private Shared Sub Run(ByVal work As Action)
            Try
                work()
            Catch ex As SshException
                Throw New jsch.SftpException(ex.Message)
            End Try
        End Sub
    End Class

    ''' <summary>A shell session on the server: Write runs one command there.</summary>
    Public Class SshStream
        Private ReadOnly client As SshClient
        Public Property Prompt As String
        Public Property RemoveTerminalEmulationCharacters As Boolean

        Public Sub New(ByVal host As String, ByVal user As String, ByVal password As String)
            client = New SshClient(host, user, password)
            Sftp.Open(client)
        End Sub

        Public Sub Write(ByVal command As String)
            Dim cmd = client.RunCommand(command)
            client.Disconnect()
            If cmd.ExitStatus <> 0 Then Throw New jsch.JSchException(cmd.Error)
        End Sub
    End Class

End Namespace

Namespace Tamir.SharpSsh.jsch

    Public Class JSchException
        Inherits Exception
        Public Sub New(ByVal text As String)
            MyBase.New(text)
        End Sub
    End Class

    Public Class SftpException
        Inherits Exception
        Public Shadows message As String
        Public Sub New(ByVal text As String)
            MyBase.New(text)
            message = text
        End Sub
    End Class

End Namespace
