Imports System.IO
Imports System.Net
Imports System.Net.NetworkInformation
Imports System.Security.Cryptography
Imports System.Text
Imports Newtonsoft.Json.Linq

Namespace SelteRen
''' <summary>
''' Helper functions for connectivity checks, public IP lookups, machine identification, hashing,
''' and encryption of strings and dates.
''' </summary>
Module Selteren_WebAndCryptography

    ''' <summary>
    ''' Any exception from the ping is reported as False, the same as an unanswered ping. The
    ''' timeout is in milliseconds.
    ''' </summary>
    Public Function IsConnectedToSelteRenSqlServer(Optional ByVal timeout As Integer = 1000) As Boolean
        Try
            Return My.Computer.Network.Ping("license.vendor-services.example", timeout)
        Catch ex As Exception
            Return False
        End Try
    End Function

    Public Function IsConnectedToSelteRenWordpressServer(Optional ByVal timeout As Integer = 1000) As Boolean
        Try
            Return My.Computer.Network.Ping("www.vendor.example", timeout)
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Opens a stream to a public web page and closes it immediately. Only reaching the server
    ''' matters, and any exception counts as offline.
    ''' </summary>
    Public Function IsConnectedToInternet() As Boolean
        Try
            Using client As New WebClient()
                Using stream = client.OpenRead("http://www.google.com")
                End Using
            End Using
            Return True
        Catch
            Return False
        End Try
    End Function

    ''' <summary>
    ''' The MailAddress constructor throws on null, empty or malformed input, so only a string it
    ''' can parse returns True.
    ''' </summary>
    Public Function IsValidEmail(ByVal s As String) As Boolean
        Try
            Dim address As New System.Net.Mail.MailAddress(s)
        Catch
            Return False
        End Try
        Return True
    End Function

    ''' <summary>
    ''' Each of these three lookups makes its own request to the same public JSON service and reads
    ''' a single field. Any failure, including a missing field, returns Nothing.
    ''' </summary>
    Public Function GetIpAddress() As String
        Try
            Using client As New WebClient()
                Return JObject.Parse(client.DownloadString("https://api.myip.com/"))("ip").ToString()
            End Using
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    Public Function GetIpCountry() As String
        Try
            Using client As New WebClient()
                Return JObject.Parse(client.DownloadString("https://api.myip.com/"))("country").ToString()
            End Using
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    Public Function GetIpCountryCode() As String
        Try
            Using client As New WebClient()
                Return JObject.Parse(client.DownloadString("https://api.myip.com/"))("cc").ToString()
            End Using
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Queries WMI on the local machine, shown by ".", through late binding and joins every
    ''' processor's ProcessorId. For processors A and B the loop builds ", A, B" and Substring(2)
    ''' trims it to "A, B". With no processors the result is the empty string.
    ''' </summary>
    Public Function GetCpuId() As String
        Dim computer As String = "."
        Dim processors As Object = GetObject("winmgmts:{impersonationLevel=impersonate}!\\" & computer & "\root\cimv2").ExecQuery("Select * from Win32_Processor")
        Dim cpuIds As String = ""
        For Each processor As Object In processors
            cpuIds = cpuIds & ", " & processor.ProcessorId
        Next
        If cpuIds.Length > 0 Then
            cpuIds = cpuIds.Substring(2)
        End If
        Return cpuIds
    End Function

    ''' <summary>
    ''' One entry per network interface, in the order the system reports them, each as the address's
    ''' plain string form.
    ''' </summary>
    Public Function GetMacAdresses() As List(Of String)
        Dim macAddresses As New List(Of String)
        For Each nic As NetworkInterface In NetworkInterface.GetAllNetworkInterfaces()
            macAddresses.Add(nic.GetPhysicalAddress().ToString())
        Next
        Return macAddresses
    End Function

    ''' <summary>
    ''' Hashes the UTF-8 bytes of the input and writes each byte as two lowercase hex digits, so the
    ''' result is always 32 characters.
    ''' </summary>
    Public Function GetMd5Hash(ByVal input As String) As String
        Using md5Hash As MD5 = MD5.Create()
            Dim data As Byte() = md5Hash.ComputeHash(Encoding.UTF8.GetBytes(input))
            Dim sBuilder As New StringBuilder()
            For i As Integer = 0 To data.Length - 1
                sBuilder.Append(data(i).ToString("x2"))
            Next
            Return sBuilder.ToString()
        End Using
    End Function

    ''' <summary>
    ''' The comparison ignores case, so a hash given in uppercase hex still matches.
    ''' </summary>
    Public Function VerifyMd5Hash(ByVal input As String, ByVal hash As String) As Boolean
        Dim hashOfInput As String = GetMd5Hash(input)
        Dim comparer As StringComparer = StringComparer.OrdinalIgnoreCase
        If comparer.Compare(hashOfInput, hash) = 0 Then
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' The ID is the MD5 of a fixed prefix joined to the CPU ID string. One specific hash value is
    ''' replaced by a fixed identifier string.
    ''' </summary>
    Public Function GetComputerUniqueID() As String
        Dim uniqueId As String = GetMd5Hash("SelteRenSalt" & GetCpuId())
        If uniqueId = "c1127ed5b0a1acd2eed4909724466644" Then
            uniqueId = "SelteRenDevComputerUniqueID"
        End If
        Return uniqueId
    End Function

    ''' <summary>
    ''' The date's Ticks become 8 bytes, which are protected and then written as comma-separated
    ''' decimal values. For example, the bytes 1, 200 and 7 become "1,200,7".
    ''' </summary>
    Public Function Protect(ByVal DT As DateTime, Optional ByVal Silent As Boolean = True) As String
        Dim dateBytes As Byte() = BitConverter.GetBytes(DT.Ticks)
        Return String.Join(",", Protect(dateBytes, Silent))
    End Function

    ''' <summary>
    ''' Reverses Protect(DateTime). Any failure, including bad text, failed decryption or too few
    ''' bytes, returns DateTime.MinValue. Silent decides whether a decryption error also shows a
    ''' message box.
    ''' </summary>
    Public Function UnProtectDateTime(ByVal protectedDateTime As String, Optional ByVal Silent As Boolean = True) As DateTime
        Try
            Dim parts As String() = protectedDateTime.Split(","c)
            Dim dateBytes As Byte() = UnProtect(parts.Select(Function(n As String) Byte.Parse(n)).ToList().ToArray(), Silent)
            Return New DateTime(BitConverter.ToInt64(dateBytes, 0))
        Catch ex As Exception
            Return DateTime.MinValue
        End Try
    End Function

    ''' <summary>
    ''' ASCII encoding turns each non-ASCII character into '?', so such text does not come back
    ''' unchanged.
    ''' </summary>
    Public Function Protect(ByVal text As String, Optional ByVal Silent As Boolean = True) As String
        Dim textBytes As Byte() = Encoding.ASCII.GetBytes(text)
        Return String.Join(",", Protect(textBytes, Silent))
    End Function

    ''' <summary>
    ''' Unlike UnProtectDateTime, this has no Try block, so a malformed list of numbers makes
    ''' Byte.Parse throw to the caller.
    ''' </summary>
    Public Function UnProtect(ByVal protectedText As String, Optional ByVal Silent As Boolean = True) As String
        Dim parts As String() = protectedText.Split(","c)
        Dim textBytes As Byte() = parts.Select(Function(n As String) Byte.Parse(n)).ToList().ToArray()
        Return Encoding.ASCII.GetString(UnProtect(textBytes, Silent))
    End Function

    ''' <summary>
    ''' Uses Windows data protection in CurrentUser scope, so only the same Windows user account can
    ''' unprotect the result, and only with the same entropy bytes. On a CryptographicException it
    ''' returns Nothing, after showing a message unless Silent is set.
    ''' </summary>
    Public Function Protect(ByVal data As Byte(), Optional ByVal Silent As Boolean = True) As Byte()
        Dim optionalEntropy As Byte() = Encoding.ASCII.GetBytes("ENTROPY_PLACEHOLDER")
        Try
            Return ProtectedData.Protect(data, optionalEntropy, DataProtectionScope.CurrentUser)
        Catch e As CryptographicException
            If Not Silent Then
                MsgBox("Data was not encrypted. An error occurred." & vbCrLf & e.ToString(), MsgBoxStyle.Exclamation)
            End If
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Must be given the same entropy bytes and scope as Protect; otherwise decryption fails and
    ''' Nothing is returned.
    ''' </summary>
    Public Function UnProtect(ByVal data As Byte(), Optional ByVal Silent As Boolean = True) As Byte()
        Dim optionalEntropy As Byte() = Encoding.ASCII.GetBytes("ENTROPY_PLACEHOLDER")
        Try
            Return ProtectedData.Unprotect(data, optionalEntropy, DataProtectionScope.CurrentUser)
        Catch e As CryptographicException
            If Not Silent Then
                MsgBox("Data was not decrypted. An error occurred." & vbCrLf & e.ToString(), MsgBoxStyle.Exclamation)
            End If
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Symmetric string encryption whose key and IV are derived from hashes. The same key string
    ''' always produces the same key and IV, so EncryptData and DecryptData only round-trip for
    ''' instances built from the same key string.
    ''' </summary>
    Public NotInheritable Class TripleEncryption
        Private tripleDes As TripleDESCryptoServiceProvider

        ''' <summary>
        ''' SHA1 always gives 20 bytes, and ReDim Preserve cuts or zero-pads them to the requested
        ''' length. The default TripleDES key size of 192 bits asks for 24 bytes, giving 20 hash
        ''' bytes plus 4 zero bytes. The 64-bit block size asks for 8 bytes, so the hash is cut.
        ''' </summary>
        Private Function TruncateHash(ByVal key As String, ByVal length As Integer) As Byte()
            Dim sha1Provider As New SHA1CryptoServiceProvider
            Dim keyBytes() As Byte = Encoding.Unicode.GetBytes(key)
            Dim hash() As Byte = sha1Provider.ComputeHash(keyBytes)
            ReDim Preserve hash(length - 1)
            Return hash
        End Function

        Public Sub New(ByVal key As String)
            tripleDes = New TripleDESCryptoServiceProvider
            tripleDes.Key = TruncateHash(key, tripleDes.KeySize \ 8)
            ' The IV comes from the same truncation applied to a fixed input, so every instance
            ' uses the same IV.
            tripleDes.IV = TruncateHash("", tripleDes.BlockSize \ 8)
        End Sub

        ''' <summary>
        ''' UTF-16 plaintext is encrypted in memory and returned as Base64; FlushFinalBlock writes
        ''' the padded last block before the bytes are read.
        ''' </summary>
        Public Function EncryptData(ByVal plaintext As String) As String
            Dim plaintextBytes() As Byte = Encoding.Unicode.GetBytes(plaintext)
            Dim ms As New MemoryStream
            Dim encStream As New CryptoStream(ms, tripleDes.CreateEncryptor(), CryptoStreamMode.Write)
            encStream.Write(plaintextBytes, 0, plaintextBytes.Length)
            encStream.FlushFinalBlock()
            Return Convert.ToBase64String(ms.ToArray())
        End Function

        ''' <summary>
        ''' Null or empty input returns Nothing. Text that is not Base64 makes FromBase64String
        ''' throw a FormatException to the caller.
        ''' </summary>
        Public Function DecryptData(ByVal encryptedtext As String) As String
            If encryptedtext Is Nothing OrElse String.IsNullOrEmpty(encryptedtext) Then
                Return Nothing
            Else
                Dim encryptedBytes() As Byte = Convert.FromBase64String(encryptedtext)
                Dim ms As New MemoryStream
                Dim decStream As New CryptoStream(ms, tripleDes.CreateDecryptor(), CryptoStreamMode.Write)
                decStream.Write(encryptedBytes, 0, encryptedBytes.Length)
                decStream.FlushFinalBlock()
                Return Encoding.Unicode.GetString(ms.ToArray())
            End If
        End Function
    End Class

End Module
End Namespace
