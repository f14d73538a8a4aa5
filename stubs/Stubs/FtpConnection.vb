' Stand-in for the FTP client component the program was written against (not available here).
' Only the members the program calls, each handing the real work on to FluentFTP.
Imports System.IO
Imports FluentFTP

Public Class FtpConnection

    Public Enum StreamModes
        Ascii
        Binary
    End Enum

    ''' <summary>One entry of the last listing, as the callers read it.</summary>
    Public Class DirectoryEntry
        Public FileTitle As String
        Public FileDate As Date
        Public FileSize As Long
        Public IsDirectory As Boolean
    End Class

    ''' <summary>"host" or "host:port".</summary>
    Public Hostname As String = ""
    Public Username As String = ""
    Public Password As String = ""
    Public Passive As Boolean = True

    Private client As FtpClient
    Private history As New System.Text.StringBuilder
    Private listing As New List(Of DirectoryEntry)

    Public ReadOnly Property IsConnected() As Boolean
        Get
            Dim c As FtpClient = client
            Return c IsNot Nothing AndAlso c.IsConnected
        End Get
    End Property

    Public Sub Connect()
        Dim host As String = Hostname
        Dim port As Integer = 0
        If host.Contains(":") Then
            port = CInt(host.Substring(host.LastIndexOf(":") + 1))
            host = host.Substring(0, host.LastIndexOf(":"))
        End If
        Dim c As New FtpClient(host, Username, Password, port)
        c.LegacyLogger = AddressOf Log
        c.Config.DataConnectionType = If(Passive, FtpDataConnectionType.PASV, FtpDataConnectionType.PORT)
        client = c
        Try
            c.Connect()
        Catch
            client = Nothing
            c.Dispose()
            Throw
        End Try
    End Sub

    Private Sub Log(ByVal level As FtpTraceLevel, ByVal message As String)
        If message.StartsWith("Response:") Then
            SyncLock history
                history.AppendLine(message.Replace("Response:", "").Trim())
            End SyncLock
        End If
    End Sub

    Public Function GetReceivedHistory() As String
        SyncLock history
            Return history.ToString()
        End SyncLock
    End Function

    Public Sub Disconnect()
        Dim c As FtpClient = client
        client = Nothing
        If c IsNot Nothing Then
            Try
                c.Disconnect()
            Catch
            End Try
            c.Dispose()
        End If
    End Sub

    ''' <summary>Ends the connection at once, even while a transfer runs on another thread.</summary>
    Public Sub Abort()
        Dim c As FtpClient = client
        client = Nothing
        If c IsNot Nothing Then
            System.Threading.ThreadPool.QueueUserWorkItem(Sub(o) c.Dispose())
        End If
    End Sub

    ''' <summary>Reads the working folder's listing, "." and ".." first; True on success.</summary>
    Public Function GetList() As Boolean
        Try
            Dim items As New List(Of DirectoryEntry)
            For Each name As String In New String() {".", ".."}
                items.Add(New DirectoryEntry With {.FileTitle = name, .FileDate = Date.Now, .IsDirectory = True})
            Next
            For Each item As FtpListItem In client.GetListing()
                items.Add(New DirectoryEntry With {.FileTitle = item.Name, .FileDate = item.Modified, .FileSize = Math.Max(item.Size, 0), .IsDirectory = item.Type = FtpObjectType.Directory})
            Next
            listing = items
            Return True
        Catch
            Return False
        End Try
    End Function

    Public Function GetDirectoryListCount() As Integer
        Return listing.Count
    End Function

    Public Function GetDirectoryListing() As List(Of DirectoryEntry)
        Return listing
    End Function

    Public Sub UploadFile(ByVal localFile As String, ByVal remoteFile As String, Optional ByVal mode As StreamModes = StreamModes.Binary)
        If client.UploadFile(localFile, remoteFile, FtpRemoteExists.Overwrite) = FtpStatus.Failed Then
            Throw New IOException("Upload failed: " & remoteFile)
        End If
    End Sub

    ''' <summary>A remote file that can't be read leaves an empty local file.</summary>
    Public Sub DownloadFile(ByVal remoteFile As String, ByVal localFile As String)
        Dim ok As Boolean = False
        Try
            ok = client.DownloadFile(localFile, remoteFile, FtpLocalExists.Overwrite) = FtpStatus.Success
        Catch
        End Try
        If Not ok Then File.WriteAllBytes(localFile, New Byte() {})
    End Sub

    Public Sub Delete(ByVal remoteFile As String)
        client.DeleteFile(remoteFile)
    End Sub

End Class
