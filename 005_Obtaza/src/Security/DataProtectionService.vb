Namespace Security
    Public NotInheritable Class DataProtectionService

        Private _defaultKey As String = "<encryption-key>"

        Private TripleDes As New System.Security.Cryptography.TripleDESCryptoServiceProvider
        Private Function TruncateHash(ByVal key As String, _
                        ByVal length As Integer) As Byte()
            Dim sha1 As New System.Security.Cryptography. _
                SHA1CryptoServiceProvider

            ' Hash the key.
            Dim keyBytes() As Byte = _
                System.Text.Encoding.Unicode.GetBytes(key)
            Dim hash() As Byte = sha1.ComputeHash(keyBytes)

            ' Truncate the hash.
            ReDim Preserve hash(length - 1)
            Return hash
        End Function

        Sub New()

            Dim sha512 As New System.Security. _
               Cryptography.SHA1CryptoServiceProvider
            ' Initialize the crypto provider.
            TripleDes.Key = TruncateHash(_defaultKey, _
                TripleDes.KeySize \ 8)
            TripleDes.IV = TruncateHash("", TripleDes.BlockSize \ 8)
        End Sub

        Public Function Encrypt(ByVal plaintext As String) As String

            ' Convert the plaintext string to a byte array. 
            Dim plaintextBytes() As Byte = _
                System.Text.Encoding.Unicode.GetBytes(plaintext)

            ' Create the stream. 
            Dim ms As New System.IO.MemoryStream
            ' Create the encoder to write to the stream. 
            Dim encStream As New System.Security.Cryptography.CryptoStream(ms, _
               New System.Security.Cryptography.SHA1CryptoServiceProvider, _
                  System.Security.Cryptography.CryptoStreamMode.Write)

            ' Use the crypto stream to write the byte array to the stream.
            encStream.Write(plaintextBytes, 0, plaintextBytes.Length)
            encStream.FlushFinalBlock()

            ' Convert the encrypted stream to a printable string. 
            Return Convert.ToBase64String(ms.ToArray)

        End Function

        Public Function Decrypt(ByVal encryptedtext As String) As String

            Try

                ' Convert the encrypted text string to a byte array. 
                Dim encryptedBytes() As Byte = _
                    Convert.FromBase64String(encryptedtext)

                ' Create the stream. 
                Dim ms As New System.IO.MemoryStream
                ' Create the decoder to write to the stream. 
                Dim decStream As New System.Security.Cryptography.CryptoStream(ms, _
                    New System.Security.Cryptography.SHA1CryptoServiceProvider(), _
                    System.Security.Cryptography.CryptoStreamMode.Write)

                ' Use the crypto stream to write the byte array to the stream.
                decStream.Write(encryptedBytes, 0, encryptedBytes.Length)
                decStream.FlushFinalBlock()

                ' Convert the plaintext stream to a string. 
                Return System.Text.Encoding.Unicode.GetString(ms.ToArray)
            Catch ex As FormatException
                Dim s As FormatException = ex
                Return encryptedtext
            Catch ex As Exception
                Throw New Exception(String.Format(My.Resources.DecryptErrorMessage, ex.Message))
            End Try

        End Function

        Public Function DecryptConnectionString(ByVal passwordEncryptedConnectionString As String) As String
            Dim s As String = passwordEncryptedConnectionString

            Dim a() As String = s.Split(Chr(59))
            Dim p As String
            p = a(4).Substring(9, a(4).Length - 9)

            If p.Trim = "support" Then
                'this is for support.. for all other we should never use the Application.DecryptConnectioString
                'we should always use the PasswordDecryptedConnectionString but we forgot to do so for support connection
                'which means gracefull encryption and decryption did not happen for support.. Just here for backward compatibility
                'The support password is purposefully not encrypted in connectionInfo because it is usually toggled and non-secured
                'and we want users to not think twice before putting on and off as needed
                Dim c As String = EncryptConnectionString(passwordEncryptedConnectionString)
                Return DecryptConnectionString(c)
            End If

            Dim svc As New DataProtectionService
            Dim s1 As String
            s1 = svc.Decrypt(p)
            a(4) = String.Format("Password={0}", s1)
            s = String.Join(";", a)
            Return s
        End Function

        Public Function EncryptConnectionString(ByVal connectionStringWithPlainPassword As String) As String
            Dim s As String = connectionStringWithPlainPassword

            Dim a() As String = s.Split(Chr(59))
            Dim p As String
            p = a(4).Substring(9, a(4).Length - 9)

            Dim svc As New DataProtectionService
            Dim s1 As String
            s1 = svc.Encrypt(p)
            a(4) = String.Format("Password={0}", s1)
            s = String.Join(";", a)
            Return s

        End Function

    End Class
End Namespace
