' Stands in for the WinSCP .NET assembly (WinSCPnet: Session, SessionOptions, TransferOptions,
' TransferOperationResult and the progress event): SFTP downloads done by SSH.NET, opening the
' session only when the server's host key matches SshHostKeyFingerprint.
Imports System.Collections.ObjectModel
Imports System.IO
Imports Renci.SshNet
Imports Renci.SshNet.Common

Namespace WinSCP

    Public Enum Protocol
        Sftp = 0
    End Enum

    Public Enum TransferMode
        Binary = 0
    End Enum

    Public Class SessionOptions
        Public Property Protocol As Protocol = Protocol.Sftp
        Public Property HostName As String
        Public Property PortNumber As Integer = 0
        Public Property UserName As String
        Public Property Password As String
        ' "<key type> <bits> <fingerprint>", the fingerprint being SHA-256 in base64 or MD5 as xx:xx:...
        Public Property SshHostKeyFingerprint As String
    End Class

    Public Class TransferOptions
        Public Property TransferMode As TransferMode = TransferMode.Binary
    End Class

    Public Class FileTransferProgressEventArgs
        Inherits EventArgs
        Public Property FileName As String
        ' 0 to 1 over the whole operation.
        Public Property OverallProgress As Double
    End Class

    Public Class TransferEventArgs
        Inherits EventArgs
        Public Property FileName As String
        Public Property Destination As String
        Public Property [Error] As Exception
    End Class

    Public Class TransferOperationResult
        Private ReadOnly _lista As New List(Of TransferEventArgs)

        Public ReadOnly Property Transfers As New ReadOnlyCollection(Of TransferEventArgs)(_lista)

        Friend Sub Add(t As TransferEventArgs)
            _lista.Add(t)
        End Sub

        Public ReadOnly Property IsSuccess As Boolean
            Get
                Return _lista.All(Function(t) t.Error Is Nothing)
            End Get
        End Property

        ' Throws the first failure of the operation, if any.
        Public Sub Check()
            Dim fallo = _lista.FirstOrDefault(Function(t) t.Error IsNot Nothing)
            If fallo IsNot Nothing Then Throw New SessionRemoteException(fallo.Error.Message, fallo.Error)
        End Sub
    End Class

    Public Class SessionRemoteException
        Inherits Exception
        Public Sub New(message As String, inner As Exception)
            MyBase.New(message, inner)
        End Sub
    End Class

    Public Class Session
        Implements IDisposable

        Private _cliente As SftpClient

        Public Event FileTransferProgress As EventHandler(Of FileTransferProgressEventArgs)

        Public Sub Open(sessionOptions As SessionOptions)
            If _cliente IsNot Nothing Then Throw New InvalidOperationException("Session is already opened")
            Dim huella As String = If(sessionOptions.SshHostKeyFingerprint, "").Trim()
            If huella = "" Then Throw New ArgumentException("SessionOptions.SshHostKeyFingerprint is not set.")
            Dim partes = huella.Split(" "c)
            Dim esperada As String = partes(partes.Length - 1).TrimEnd("="c)
            Dim puerto As Integer = If(sessionOptions.PortNumber > 0, sessionOptions.PortNumber, 22)
            Dim info As New ConnectionInfo(sessionOptions.HostName, puerto, sessionOptions.UserName,
                                           New PasswordAuthenticationMethod(sessionOptions.UserName, If(sessionOptions.Password, "")))
            ' Ask the server for the kind of key named in the fingerprint.
            If partes.Length > 1 Then
                Dim tipos = If(partes(0) = "ssh-rsa", {"ssh-rsa", "rsa-sha2-256", "rsa-sha2-512"}, {partes(0)})
                If info.HostKeyAlgorithms.Keys.Any(Function(k) tipos.Contains(k)) Then
                    For Each k In info.HostKeyAlgorithms.Keys.ToList()
                        If Not tipos.Contains(k) Then info.HostKeyAlgorithms.Remove(k)
                    Next
                End If
            End If
            Dim recibida As String = Nothing
            Dim cliente As New SftpClient(info)
            AddHandler cliente.HostKeyReceived,
                Sub(sender As Object, e As HostKeyEventArgs)
                    recibida = e.HostKeyName & " " & e.FingerPrintSHA256
                    e.CanTrust = String.Equals(e.FingerPrintSHA256.TrimEnd("="c), esperada, StringComparison.Ordinal) OrElse
                                 String.Equals(e.FingerPrintMD5, esperada, StringComparison.OrdinalIgnoreCase)
                End Sub
            Try
                cliente.Connect()
            Catch ex As SshConnectionException When recibida IsNot Nothing
                cliente.Dispose()
                Throw New SessionRemoteException("Host key does not match configured key fingerprint """ & huella &
                                                 """ (server's key: " & recibida & ")", ex)
            Catch
                cliente.Dispose()
                Throw
            End Try
            _cliente = cliente
        End Sub

        ' Downloads one remote file. localPath is the target file, or a folder when it ends in a
        ' separator or names an existing folder. Failures are kept in the result (see Check).
        Public Function GetFiles(remotePath As String, localPath As String, Optional remove As Boolean = False,
                                 Optional options As TransferOptions = Nothing) As TransferOperationResult
            If _cliente Is Nothing Then Throw New InvalidOperationException("Session is not opened")
            Dim destino As String = localPath
            If localPath.EndsWith("\") OrElse localPath.EndsWith("/") OrElse Directory.Exists(localPath) Then
                destino = Path.Combine(localPath, remotePath.Substring(remotePath.LastIndexOf("/"c) + 1))
            End If
            Dim t As New TransferEventArgs With {.FileName = remotePath, .Destination = destino}
            Dim resultado As New TransferOperationResult()
            resultado.Add(t)
            Try
                Dim total As Long = _cliente.GetAttributes(remotePath).Size
                Dim hecho As Long = 0
                Using origen = _cliente.OpenRead(remotePath), archivo = File.Create(destino)
                    Dim buffer(32767) As Byte
                    Do
                        Dim n As Integer = origen.Read(buffer, 0, buffer.Length)
                        If n <= 0 Then Exit Do
                        archivo.Write(buffer, 0, n)
                        hecho += n
                        RaiseEvent FileTransferProgress(Me, New FileTransferProgressEventArgs With {
                            .FileName = remotePath, .OverallProgress = If(total > 0, Math.Min(1.0, hecho / total), 1.0)})
                    Loop
                End Using
                If total = 0 Then RaiseEvent FileTransferProgress(Me, New FileTransferProgressEventArgs With {.FileName = remotePath, .OverallProgress = 1.0})
                If remove Then _cliente.DeleteFile(remotePath)
            Catch ex As Exception
                t.Error = ex
            End Try
            Return resultado
        End Function

        Public Sub Dispose() Implements IDisposable.Dispose
            If _cliente IsNot Nothing Then
                If _cliente.IsConnected Then _cliente.Disconnect()
                _cliente.Dispose()
                _cliente = Nothing
            End If
        End Sub
    End Class

End Namespace
