' Stand-in for EnterpriseDT.Net.Ftp (not served by any package registry): only the members TalviNex's frmMain calls, handing the FTP work to FluentFTP.
' FTPConnection: connection settings, connect/close, directory, listing, transfers and remote file
' operations, with events for each command sent, each reply received and the bytes transferred.
Imports System.Text.RegularExpressions
Imports FluentFTP
Imports FluentFTP.Exceptions

Namespace EnterpriseDT.Net.Ftp

    Public Class FTPConnection

        Private client As FtpClient

        Public Property ServerAddress As String
        Public Property ServerPort As Integer = 21
        Public Property UserName As String
        Public Property Password As String
        Public Property AccountInfo As String
        Public Property AutoLogin As Boolean = True
        Public Property ConnectMode As FTPConnectMode = FTPConnectMode.PASV
        Public Property TransferType As FTPTransferType = FTPTransferType.BINARY

        Public Event CommandSent As EventHandler(Of FTPMessageEventArgs)
        Public Event ReplyReceived As EventHandler(Of FTPMessageEventArgs)
        Public Event BytesTransferred As EventHandler(Of BytesTransferredEventArgs)

        ' Connects and logs in; any failure leaves the connection closed and throws FTPException.
        Public Sub Connect()
            Close()
            client = New FtpClient(ServerAddress, UserName, Password, ServerPort)
            client.Config.DataConnectionType = If(ConnectMode = FTPConnectMode.ACTIVE, FtpDataConnectionType.PORT, FtpDataConnectionType.PASV)
            client.Config.LogUserName = True
            client.Config.LogDurations = False
            client.LegacyLogger = AddressOf OnLog
            Try
                client.Connect()
            Catch ex As Exception
                client.Dispose()
                client = Nothing
                Throw New FTPException(ex.Message, ex)
            End Try
        End Sub

        Public ReadOnly Property IsConnected As Boolean
            Get
                Return client IsNot Nothing AndAlso client.IsConnected
            End Get
        End Property

        Public Sub Close()
            If client Is Nothing Then Return
            Try
                client.Disconnect()
            Finally
                client.Dispose()
                client = Nothing
            End Try
        End Sub

        Public ReadOnly Property ServerDirectory As String
            Get
                Return client.GetWorkingDirectory()
            End Get
        End Property

        Public Function ChangeWorkingDirectory(dir As String) As Boolean
            Try
                client.SetWorkingDirectory(dir)
                Return True
            Catch ex As FtpCommandException
                Return False
            End Try
        End Function

        ' Entries of the current directory whose names match mask ("*" and "?" wildcards, any case;
        ' "*.*" also matches names without a dot, as on Windows).
        Public Function GetFileInfos(mask As String) As FTPFile()
            Dim pattern As String = "^" & Regex.Escape(mask).Replace("\*", ".*").Replace("\?", ".") & "$"
            Return client.GetListing().
                Where(Function(i) mask = "*.*" OrElse Regex.IsMatch(i.Name, pattern, RegexOptions.IgnoreCase)).
                Select(Function(i) New FTPFile(i.Name, i.Type = FtpObjectType.Directory, i.Size)).
                ToArray()
        End Function

        Public Sub DownloadFile(localPath As String, remoteFile As String)
            Dim status As FtpStatus
            Try
                status = client.DownloadFile(LocalName(localPath), remoteFile, FtpLocalExists.Overwrite, FtpVerify.None, AddressOf OnProgress)
            Catch ex As Exception
                Throw New FTPException(FullMessage(ex), ex)
            End Try
            If status <> FtpStatus.Success Then Throw New FTPException("Download of " & remoteFile & " failed", Nothing)
        End Sub

        Public Sub UploadFile(localPath As String, remoteFile As String)
            Dim status As FtpStatus
            Try
                status = client.UploadFile(LocalName(localPath), remoteFile, FtpRemoteExists.Overwrite, False, FtpVerify.None, AddressOf OnProgress)
            Catch ex As Exception
                Throw New FTPException(FullMessage(ex), ex)
            End Try
            If status <> FtpStatus.Success Then Throw New FTPException("Upload of " & remoteFile & " failed", Nothing)
        End Sub

        Public Function Exists(remoteFile As String) As Boolean
            Return client.FileExists(remoteFile)
        End Function

        Public Function RenameFile(from As String, [to] As String) As Boolean
            Try
                client.Rename(from, [to])
                Return True
            Catch ex As FtpCommandException
                Return False
            End Try
        End Function

        Public Function DeleteFile(remoteFile As String) As Boolean
            Try
                client.DeleteFile(remoteFile)
                Return True
            Catch ex As FtpCommandException
                Return False
            End Try
        End Function

        ' The caller's local paths use '\'; elsewhere than Windows it becomes the local separator.
        Private Shared Function LocalName(localPath As String) As String
            Return localPath.Replace("\"c, Path.DirectorySeparatorChar)
        End Function

        ' FluentFTP wraps the server's or the file system's error in a general one.
        Private Shared Function FullMessage(ex As Exception) As String
            Return ex.Message & If(ex.InnerException Is Nothing, "", " " & ex.InnerException.Message)
        End Function

        Private Sub OnProgress(p As FtpProgress)
            RaiseEvent BytesTransferred(Me, New BytesTransferredEventArgs(p.TransferredBytes))
        End Sub

        ' FluentFTP logs each command as "Command:  TEXT" and each reply as "Response: TEXT"
        ' (a multi-line reply's lines each carry the prefix).
        Private Sub OnLog(level As FtpTraceLevel, line As String)
            If line.StartsWith("Command:") Then
                RaiseEvent CommandSent(Me, New FTPMessageEventArgs(line.Substring(8).Trim()))
            ElseIf line.StartsWith("Response:") Then
                RaiseEvent ReplyReceived(Me, New FTPMessageEventArgs(line.Replace("Response: ", "").Trim()))
            End If
        End Sub

    End Class

End Namespace
