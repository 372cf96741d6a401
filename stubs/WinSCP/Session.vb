' Stand-in for WinSCP.Session of WinSCP's .NET assembly, which is not served here and drives a
' Windows executable. Only the members ElsaVia calls; FTP is handed to FluentFTP, SFTP to SSH.NET.
Imports System.IO
Imports System.Security.Cryptography
Imports FluentFTP
Imports Renci.SshNet

Namespace WinSCP

    Public Class Session
        Implements IDisposable

        Private ftp As FtpClient
        Private sftp As SftpClient

        Public Sub Open(options As SessionOptions)
            If options.Protocol = Protocol.Ftp Then
                ftp = New FtpClient(options.HostName, If(options.PortNumber = 0, 21, options.PortNumber), options.UserName, options.Password)
                ftp.DataConnectionType = If(options.FtpMode = FtpMode.Passive, FtpDataConnectionType.PASV, FtpDataConnectionType.PORT)
                ftp.Connect()
            Else
                If Not options.GiveUpSecurityAndAcceptAnySshHostKey AndAlso String.IsNullOrWhiteSpace(options.SshHostKeyFingerprint) Then
                    Throw New ArgumentException("SessionOptions.SshHostKeyFingerprint has to be set.")
                End If
                sftp = New SftpClient(options.HostName, If(options.PortNumber = 0, 22, options.PortNumber), options.UserName, options.Password)
                AddHandler sftp.HostKeyReceived,
                    Sub(sender, e) e.CanTrust = options.GiveUpSecurityAndAcceptAnySshHostKey OrElse FingerprintMatches(options.SshHostKeyFingerprint, e.HostKey)
                sftp.Connect()
            End If
        End Sub

        ''' <summary>The last word of the given fingerprint must be the key's SHA-256 (base64) or MD5 (hex) fingerprint.</summary>
        Private Shared Function FingerprintMatches(expected As String, hostKey As Byte()) As Boolean
            Dim given As String = expected.Trim().Split(" "c).Last()
            Dim sha256 As String = "SHA256:" & Convert.ToBase64String(New SHA256Managed().ComputeHash(hostKey)).TrimEnd("="c)
            Dim md5 As String = BitConverter.ToString(New MD5CryptoServiceProvider().ComputeHash(hostKey)).Replace("-", ":").ToLower()
            Return given.TrimEnd("="c) = sha256 OrElse given.ToLower() = md5
        End Function

        Public Function EscapeFileMask(path As String) As String
            Return RemotePath.EscapeFileMask(path)
        End Function

        ''' <summary>Uploads one local file; a remote path ending in "/" is the target folder.</summary>
        Public Function PutFiles(localPath As String, remotePath As String, remove As Boolean, Optional options As TransferOptions = Nothing) As TransferOperationResult
            Dim result As New TransferOperationResult
            ' This stub takes localPath as one file after unescaping it and ignores the options
            ' argument, whereas WinSCP's PutFiles treats localPath as a file mask that can match
            ' several files and applies the given TransferOptions.
            Dim source As String = WinSCP.RemotePath.UnescapeFileMask(localPath)
            Dim target As String = If(remotePath.EndsWith("/"), remotePath & Path.GetFileName(source), remotePath)
            Try
                If ftp IsNot Nothing Then
                    If Not ftp.UploadFile(source, target, FtpRemoteExists.Overwrite) = FtpStatus.Success Then Throw New IOException("Upload failed: " & target)
                Else
                    Using stream As FileStream = File.OpenRead(source)
                        sftp.UploadFile(stream, target, True)
                    End Using
                End If
                If remove Then File.Delete(source)
            Catch ex As Exception
                ' Any exception from FluentFTP, SSH.NET or the file system is kept as it is,
                ' whereas WinSCP records each failure as a SessionRemoteException.
                result.Failures.Add(ex)
            End Try
            Return result
        End Function

        ''' <summary>Downloads one remote file to the given local file.</summary>
        Public Function GetFiles(remotePath As String, localPath As String, remove As Boolean, Optional options As TransferOptions = Nothing) As TransferOperationResult
            Dim result As New TransferOperationResult
            Dim source As String = WinSCP.RemotePath.UnescapeFileMask(remotePath)
            Try
                File.WriteAllBytes(localPath, Download(source))
                If remove Then RemoveFiles(remotePath)
            Catch ex As Exception
                result.Failures.Add(ex)
            End Try
            Return result
        End Function

        Public Function GetFile(remotePath As String) As Stream
            ' The whole file is read into memory before the stream is returned, unlike WinSCP,
            ' which streams it from the server.
            Return New MemoryStream(Download(WinSCP.RemotePath.UnescapeFileMask(remotePath)))
        End Function

        Private Function Download(remotePath As String) As Byte()
            If ftp IsNot Nothing Then
                Dim data As Byte() = Nothing
                If Not ftp.Download(data, remotePath) Then Throw New FileNotFoundException("Download failed: " & remotePath)
                Return data
            End If
            Return sftp.ReadAllBytes(remotePath)
        End Function

        ''' <summary>Removes a file, or a folder with all its contents.</summary>
        Public Function RemoveFiles(path As String) As RemovalOperationResult
            Dim result As New RemovalOperationResult
            ' The path is unescaped and removed as one file or folder, whereas WinSCP's
            ' RemoveFiles takes it as a mask that may match several files.
            Dim target As String = RemotePath.UnescapeFileMask(path)
            Try
                If ftp IsNot Nothing Then
                    If ftp.DirectoryExists(target) Then ftp.DeleteDirectory(target) Else ftp.DeleteFile(target)
                Else
                    RemoveSftp(target)
                End If
            Catch ex As Exception
                result.Failures.Add(ex)
            End Try
            Return result
        End Function

        Private Sub RemoveSftp(target As String)
            If sftp.GetAttributes(target).IsDirectory Then
                For Each entry In sftp.ListDirectory(target)
                    If entry.Name <> "." And entry.Name <> ".." Then RemoveSftp(entry.FullName)
                Next
                sftp.DeleteDirectory(target)
            Else
                sftp.DeleteFile(target)
            End If
        End Sub

        Public Function FileExists(path As String) As Boolean
            Dim target As String = RemotePath.UnescapeFileMask(path)
            If ftp IsNot Nothing Then Return ftp.FileExists(target) OrElse ftp.DirectoryExists(target)
            Return sftp.Exists(target)
        End Function

        Public Sub CreateDirectory(path As String)
            If ftp IsNot Nothing Then
                ' FluentFTP answers a refused MKD (550) with False, as if the folder were there.
                If Not ftp.CreateDirectory(path) AndAlso Not ftp.DirectoryExists(path) Then Throw New IOException("Cannot create folder: " & path)
            Else
                sftp.CreateDirectory(path)
            End If
        End Sub

        Public Function ListDirectory(path As String) As RemoteDirectoryInfo
            Dim target As String = RemotePath.UnescapeFileMask(path)
            Dim info As New RemoteDirectoryInfo
            If ftp IsNot Nothing Then
                For Each item In ftp.GetListing(target)
                    info.Files.Add(New RemoteFileInfo With {.Name = item.Name, .IsDirectory = item.Type = FtpFileSystemObjectType.Directory, .LastWriteTime = item.Modified})
                Next
            Else
                For Each item In sftp.ListDirectory(target)
                    If item.Name <> "." And item.Name <> ".." Then info.Files.Add(New RemoteFileInfo With {.Name = item.Name, .IsDirectory = item.IsDirectory, .LastWriteTime = item.LastWriteTime})
                Next
            End If
            Return info
        End Function

        Public Sub Dispose() Implements IDisposable.Dispose
            If ftp IsNot Nothing Then ftp.Dispose()
            If sftp IsNot Nothing Then sftp.Dispose()
        End Sub

    End Class

End Namespace
