''' <summary>
''' Holds one set of FTP connection and certificate settings in the parms structure o, and Copy
''' writes each of its fields into a caller's parms. Because parms is a value type, the caller ends
''' up with its own copy, which later assignments to the fields of o do not touch.
''' </summary>
Public Class FtpParms

    Public o As parms

    Public Enum AfterSendOption
        DeleteFile = 1
        MoveFile
    End Enum

    Structure parms
        Public hostname As String
        Public username As String
        Public password As String
        Public port As Integer
        Public cdDir As String
        Public CertIgnoreUR As Boolean
        Public CertIgnoreDT As Boolean
        Public CertIgnoresig As Boolean
        Public auth As Integer
        Public ClientCertSN As String
        Public ClientCertName As String
        Public pasv As Boolean
        Public proto As Integer
    End Structure

    Public Sub Copy(ByRef p As parms)
        p.hostname = o.hostname
        p.username = o.username
        p.password = o.password
        p.port = o.port
        p.cdDir = o.cdDir
        p.CertIgnoreUR = o.CertIgnoreUR
        p.CertIgnoreDT = o.CertIgnoreDT
        p.CertIgnoresig = o.CertIgnoresig
        p.ClientCertName = o.ClientCertName
        p.ClientCertSN = o.ClientCertSN
        p.auth = o.auth
        p.pasv = o.pasv
        p.proto = o.proto
    End Sub

End Class
