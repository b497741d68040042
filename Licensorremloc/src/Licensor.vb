Imports System.Net.NetworkInformation
Imports System.Security.Cryptography

Namespace Global.Licensor

    ''' <summary>
    ''' Asks the licence issuer for keys and checks them. A key is "payload.signature", both Base64:
    ''' the payload "product|machine|P" for a purchase or "product|machine|T|yyyy-MM-dd" for a trial
    ''' ending that day, signed by the issuer. Only the issuer's public key is held here.
    ''' </summary>
    Public Class Licensor
        Private Const IssuerKey As String = "<RSAKeyValue><Modulus>nlRZhmNMrd5YgESpKmU8nREUIinjHgCe33sVoddeqOgiLuVBN6qGBfRGMHqq0zNT+6fZU6BieGBUmdMr61A72ojr+2ofOnVbYRV/SVWRdUyCEFXL3JLGbM/C6z0Z38Two3XbBYcyOrHbu8nv8X5uxclRTDq/W3BHqLJLjIcx1EetRWLLwCBL6z1vPGHmDm/PeACmOd9mzT9xyQHRFhMkE/nvpQ8mBzf4yP6zioABP5EZ2fM7xfiydKlaID74uAN+EL4nP8Ca+TiLlX4oMdhGPLmwS69C+kp0CSWoAXKVf5beshS7hvcwFSaEJZIOaA8YZR6UhQOrez0zaffifadRew==</Modulus><Exponent>AQAB</Exponent></RSAKeyValue>"
        Private productCode As String

        ''' <summary>
        ''' The offline request the user emails: this machine's MAC address, the product code and the
        ''' order number with its date.
        ''' </summary>
        Public Function GetMachineSpecific(ByVal product As String, ByVal orderAndDate As String) As String
            Return MachineString(product) & ":" & orderAndDate
        End Function

        Public Function Build30DayLicenseString(ByVal product As String) As String
            Try
                Return New remloc.LicenseIssuer().IssueTrialKey(MachineString(product))
            Catch ex As Exception
                Return "ERROR: " & ex.Message
            End Try
        End Function

        Public Function BuildPurchaseString(ByVal product As String, ByVal orderAndDate As String) As String
            Try
                Return New remloc.LicenseIssuer().IssuePurchaseKey(MachineString(product), orderAndDate)
            Catch ex As Exception
                Return "ERROR: " & ex.Message
            End Try
        End Function

        ''' <summary>
        ''' Returns 999 for a purchase, the days left for a trial, -1 for a key of another product or
        ''' machine, -2 for text that is no key, -4 for a signature the issuer did not make, -5 for
        ''' a signed payload that makes no sense, -3 for an ended trial and -6 for no key. An
        ''' accepted key is kept in LicenseFile.
        ''' </summary>
        Public Function ActivateProduct(ByVal key As String) As Integer
            If key Is Nothing OrElse key.Trim() = "" Then Return -6
            Dim parts() As String = key.Trim().Split("."c)
            Dim payload(), signature() As Byte
            Try
                If parts.Length <> 2 Then Return -2
                payload = Convert.FromBase64String(parts(0))
                signature = Convert.FromBase64String(parts(1))
            Catch ex As FormatException
                Return -2
            End Try
            Using rsa As New RSACryptoServiceProvider()
                rsa.FromXmlString(IssuerKey)
                If Not rsa.VerifyData(payload, CryptoConfig.MapNameToOID("SHA256"), signature) Then Return -4
            End Using
            Dim fields() As String = Encoding.UTF8.GetString(payload).Split("|"c)
            If fields.Length < 3 Then Return -5
            If fields(1) <> MacAddress() OrElse (productCode IsNot Nothing AndAlso fields(0) <> productCode) Then Return -1
            Dim result As Integer
            If fields(2) = "P" AndAlso fields.Length = 3 Then
                result = 999
            ElseIf fields(2) = "T" AndAlso fields.Length = 4 Then
                Dim ends As DateTime
                If Not DateTime.TryParseExact(fields(3), "yyyy-MM-dd", Globalization.CultureInfo.InvariantCulture, Globalization.DateTimeStyles.None, ends) Then Return -5
                result = (ends - DateTime.Today).Days
                If result < 0 Then Return -3
            Else
                Return -5
            End If
            Directory.CreateDirectory(Path.GetDirectoryName(LicenseFile))
            File.WriteAllText(LicenseFile, key.Trim())
            Return result
        End Function

        Private Shared ReadOnly Property LicenseFile() As String
            Get
                Return Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData), "Licensor", "license.key")
            End Get
        End Property

        Private Function MachineString(ByVal product As String) As String
            productCode = product
            Return MacAddress() & ":" & product
        End Function

        ''' <summary>The MAC address of the first network adapter that has one.</summary>
        Private Shared Function MacAddress() As String
            For Each nic As NetworkInterface In NetworkInterface.GetAllNetworkInterfaces()
                Dim mac As String = nic.GetPhysicalAddress().ToString()
                If mac <> "" AndAlso mac.Trim("0"c) <> "" Then Return mac
            Next
            Return ""
        End Function
    End Class
End Namespace
