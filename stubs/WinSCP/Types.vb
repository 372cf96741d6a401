' Stand-in for the option, result and listing types of WinSCP's .NET assembly (WinSCPnet.dll),
' which is not served here: only the members that ElsaVia calls. See Session.vb.
Namespace WinSCP

    Public Enum Protocol
        Sftp
        Ftp
    End Enum

    Public Enum FtpMode
        Passive
        Active
    End Enum

    Public Enum TransferMode
        Binary
    End Enum

    Public Class SessionOptions
        Public Property HostName As String
        Public Property UserName As String
        Public Property Password As String
        ''' <summary>0 takes the protocol's default port (21 for FTP, 22 for SFTP).</summary>
        Public Property PortNumber As Integer
        Public Property FtpMode As FtpMode = FtpMode.Passive
        Public Property Protocol As Protocol = Protocol.Sftp
        Public Property GiveUpSecurityAndAcceptAnySshHostKey As Boolean
        ''' <summary>As a user copies it from a server, e.g. "ssh-ed25519 255 SHA256:..." (or an MD5 "aa:bb:..." form).</summary>
        Public Property SshHostKeyFingerprint As String
    End Class

    Public Class TransferOptions
        Public Property TransferMode As TransferMode = TransferMode.Binary
    End Class

    Public Class OperationResultBase
        Public ReadOnly Property Failures As New List(Of Exception)

        Public ReadOnly Property IsSuccess As Boolean
            Get
                Return Failures.Count = 0
            End Get
        End Property

        ''' <summary>Throws the first failure of the operation, if there was one.</summary>
        Public Sub Check()
            If Not IsSuccess Then Throw New SessionRemoteException(Failures(0).Message, Failures(0))
        End Sub
    End Class

    Public Class TransferOperationResult
        Inherits OperationResultBase
    End Class

    Public Class RemovalOperationResult
        Inherits OperationResultBase
    End Class

    Public Class SessionRemoteException
        Inherits Exception
        Public Sub New(message As String, inner As Exception)
            MyBase.New(message, inner)
        End Sub
    End Class

    Public Class RemoteFileInfo
        Public Property Name As String
        Public Property IsDirectory As Boolean
        Public Property LastWriteTime As DateTime
    End Class

    Public Class RemoteDirectoryInfo
        Public ReadOnly Property Files As New List(Of RemoteFileInfo)
    End Class

    Public NotInheritable Class RemotePath
        ''' <summary>Makes *, ? and [ in a path literal in a file mask, as "[*]", "[?]" and "[[]".</summary>
        Public Shared Function EscapeFileMask(path As String) As String
            Dim slash As Integer = path.LastIndexOf("/"c) + 1
            Return path.Substring(0, slash) & path.Substring(slash).Replace("[", "[[]").Replace("*", "[*]").Replace("?", "[?]")
        End Function

        Friend Shared Function UnescapeFileMask(mask As String) As String
            Return mask.Replace("[*]", "*").Replace("[?]", "?").Replace("[[]", "[")
        End Function
    End Class

End Namespace
