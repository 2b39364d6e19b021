Imports System.Security.Cryptography
Imports System.Text

''' <summary>
''' Turns strings into Base64 ciphertext and back with Rijndael in CBC mode, using a key derived
''' from a pass phrase and salt. Encrypt and Decrypt each build a fresh cipher through create_cipher
''' from the same six arguments, so a value only decrypts when every argument matches the ones used
''' to encrypt it. The public constants hold one shared set of those arguments, which callers pass
''' in on both sides. Decrypt does not throw: it logs any failure and returns an empty string.
''' </summary>
Public Class RijndaelSimple

#Region "Shared Values"
    'THE VALUES THAT EVERY CALLER HANDS BACK TO ENCRYPT AND DECRYPT.
    Public Const passPhrase As String = "Dsh8ttl3-Pa55phra5e"
    Public Const saltValue As String = "Dsh-Salt-Va1ue"
    Public Const hashAlgorithm As String = "SHA1"
    Public Const passwordIterations As Integer = 2
    Public Const initVector As String = "@1B2c3D4e5F6g7H8"
    Public Const keySize As Integer = 256
#End Region

#Region "Encryption Methods"

    Private Shared Function create_cipher(ByVal passPhrase As String, ByVal saltValue As String, ByVal hashAlgorithm As String, _
                                          ByVal passwordIterations As Integer, ByVal initVector As String, ByVal keySize As Integer) As RijndaelManaged
        'COMMENTS: THE KEY IS DERIVED FROM THE PASS PHRASE AND SALT WITH THE NAMED HASH AND ITERATION COUNT.
        Dim password As New PasswordDeriveBytes(passPhrase, Encoding.ASCII.GetBytes(saltValue), hashAlgorithm, passwordIterations)
        Dim cipher As New RijndaelManaged
        '-
        cipher.Mode = CipherMode.CBC
        ' keySize is given in bits and GetBytes takes a byte count, so 256 \ 8 asks for a 32-byte
        ' key.
        cipher.Key = password.GetBytes(keySize \ 8)
        ' The IV is the ASCII bytes of initVector, so the string must be exactly one block long,
        ' 16 characters for the default 128-bit block, or this assignment throws.
        cipher.IV = Encoding.ASCII.GetBytes(initVector)
        Return cipher
    End Function

    Public Shared Function Encrypt(ByVal plainText As String, ByVal passPhrase As String, ByVal saltValue As String, ByVal hashAlgorithm As String, _
                                   ByVal passwordIterations As Integer, ByVal initVector As String, ByVal keySize As Integer) As String
        'COMMENTS: BASE64 TEXT, WHICH SURVIVES AN XML FILE AND A COMMAND LINE.
        Dim plain_bytes As Byte() = Encoding.UTF8.GetBytes(plainText)
        '-
        Using cipher As RijndaelManaged = create_cipher(passPhrase, saltValue, hashAlgorithm, passwordIterations, initVector, keySize)
            Using encryptor As ICryptoTransform = cipher.CreateEncryptor()
                ' The default PKCS7 padding rounds up to whole 16-byte blocks: 5 input bytes give
                ' 16, 16 give 32, and Base64 then turns 16 bytes into 24 characters.
                Return Convert.ToBase64String(encryptor.TransformFinalBlock(plain_bytes, 0, plain_bytes.Length))
            End Using
        End Using
    End Function

    Public Shared Function Decrypt(ByVal cipherText As String, ByVal passPhrase As String, ByVal saltValue As String, ByVal hashAlgorithm As String, _
                                   ByVal passwordIterations As Integer, ByVal initVector As String, ByVal keySize As Integer) As String
        'COMMENTS: TEXT THAT IS NOT AN ENCRYPTED VALUE IS LOGGED AND GIVES AN EMPTY STRING.
        Dim cipher_bytes As Byte()
        '-
        Try
            ' Text that is not valid Base64 throws here, and a wrong key or IV usually throws from
            ' TransformFinalBlock below; both land in the Catch.
            cipher_bytes = Convert.FromBase64String(Trim(cipherText))
            Using cipher As RijndaelManaged = create_cipher(passPhrase, saltValue, hashAlgorithm, passwordIterations, initVector, keySize)
                Using decryptor As ICryptoTransform = cipher.CreateDecryptor()
                    Return Encoding.UTF8.GetString(decryptor.TransformFinalBlock(cipher_bytes, 0, cipher_bytes.Length))
                End Using
            End Using
        Catch ex As Exception
            Call mdp_log(product_id & ", Decrypt", "ERROR:  " & ex.Message)
            ' Callers cannot tell this failure from a value that decrypted to an empty string.
            Return ""
        End Try
    End Function

#End Region

End Class
