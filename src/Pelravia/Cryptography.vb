Imports System.Security.Cryptography
Imports System.Text
Imports System.Web.Configuration

Namespace Pelravia.SecurityHelper

    Public NotInheritable Class Cryptography

        Private Sub New()
        End Sub

        ''' <summary>
        ''' Decrypts Base64 TripleDES (ECB, PKCS7) text under the SecurityKey setting, whose
        ''' MD5 hash is the key when useHashing is True.
        ''' </summary>
        Public Shared Function Decrypt(cipherText As String, useHashing As Boolean) As String
            ' The key is the UTF-8 bytes of the SecurityKey setting. If the setting is missing,
            ' GetBytes receives Nothing and throws ArgumentNullException.
            Dim key As Byte() = Encoding.UTF8.GetBytes(WebConfigurationManager.AppSettings("SecurityKey"))
            If useHashing Then
                Using hash As MD5 = MD5.Create()
                    ' MD5 yields 16 bytes, a valid TripleDES key length. Without hashing, the
                    ' setting's bytes must themselves be 16 or 24 long, or the Key setter throws.
                    key = hash.ComputeHash(key)
                End Using
            End If
            Dim data As Byte() = Convert.FromBase64String(cipherText)
            Using tripleDes As TripleDES = TripleDES.Create()
                tripleDes.Key = key
                ' ECB decrypts each 8-byte block on its own and uses no IV.
                tripleDes.Mode = CipherMode.ECB
                tripleDes.Padding = PaddingMode.PKCS7
                Using decryptor As ICryptoTransform = tripleDes.CreateDecryptor()
                    ' TransformFinalBlock removes the PKCS7 padding. A wrong key or corrupted data
                    ' usually surfaces here as a CryptographicException.
                    Return Encoding.UTF8.GetString(decryptor.TransformFinalBlock(data, 0, data.Length))
                End Using
            End Using
        End Function

    End Class

End Namespace
