' Part of the host stand-in for IIS. Debian's xsp4.exe references five types that Mono 6.8 took
' out of Mono.Security, so it dies at start with a TypeLoadException. This assembly defines
' them (https is then unsupported) and, run as a program, writes a copy of xsp4.exe beside
' itself whose references to them point here. xsp4.sh starts that copy.
Imports System.IO
Imports System.Security.Cryptography
Imports System.Security.Cryptography.X509Certificates
Imports Mono.Cecil

Namespace Mono.Security.Protocol.Tls

    Public Enum SecurityProtocolType
        [Default] = &HC0000000
        Ssl2 = &HC
        Ssl3 = &H30
        Tls = &HC0
    End Enum

    Public Delegate Function PrivateKeySelectionCallback(certificate As X509Certificate, targetHost As String) As AsymmetricAlgorithm

    Public Delegate Function CertificateValidationCallback(certificate As X509Certificate, certificateErrors As Integer()) As Boolean

    Public MustInherit Class SslStreamBase
        Inherits MemoryStream

        Public ReadOnly Property CipherStrength As Integer
        Public ReadOnly Property KeyExchangeStrength As Integer
    End Class

    Public Class SslServerStream
        Inherits SslStreamBase

        Public Sub New(stream As Stream, serverCertificate As X509Certificate, clientCertificateRequired As Boolean, ownsStream As Boolean)
            Throw New NotSupportedException("HTTPS is not supported by this host.")
        End Sub

        Public Property PrivateKeyCertSelectionDelegate As PrivateKeySelectionCallback
        Public Property ClientCertValidationDelegate As CertificateValidationCallback
    End Class

End Namespace

Module Xsp4Patch
    Function Main(args As String()) As Integer
        Dim source = If(args.Length > 0, args(0), "/usr/lib/mono/4.5/xsp4.exe")
        Dim self = GetType(Xsp4Patch).Assembly
        Dim target = Path.Combine(Path.GetDirectoryName(self.Location), "xsp4.exe")
        Using xsp = AssemblyDefinition.ReadAssembly(source)
            Dim module1 = xsp.MainModule
            Dim here = AssemblyNameReference.Parse(self.FullName)
            module1.AssemblyReferences.Add(here)
            For Each t In module1.GetTypeReferences()
                If t.Namespace = "Mono.Security.Protocol.Tls" Then t.Scope = here
            Next
            xsp.Write(target)
        End Using
        Console.WriteLine("Wrote " & target)
        Return 0
    End Function
End Module
