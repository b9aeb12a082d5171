' Encrypt picks a one-byte tag for the algorithm, and EncryptWith turns the text into UTF-8 bytes,
' has Transform encrypt them, puts the tag in front and returns Base64. Decrypt takes the tag off
' and passes it to Transform, which decides from it which cipher to use. Transform works out the
' key and IV again on every call, so encrypting and decrypting must see the same EncryptionKey
' setting.
Imports System.Configuration
Imports System.Security.Cryptography
Imports System.Text
Imports Org.BouncyCastle.Crypto.Engines
Imports Org.BouncyCastle.Crypto.Modes
Imports Org.BouncyCastle.Crypto.Paddings
Imports Org.BouncyCastle.Crypto.Parameters

Partial Public Module Common

  ''' <summary>
  ''' Reversible encryption of stored secrets (card numbers, passwords). The key is the appSetting
  ''' EncryptionKey, else the application's own key. Encryption is deterministic, so equal texts
  ''' give equal ciphertexts. The ciphertext (Base64) starts with a byte naming the algorithm, so
  ''' Decrypt needs no algorithm.
  ''' </summary>
  Public NotInheritable Class Encryption

    ''' <summary>
    ''' Used only when the EncryptionKey appSetting is absent; changing either one makes values that
    ''' were already stored impossible to decrypt.
    ''' </summary>
    Private Const ApplicationKey As String = "CALNENIX application key"
    ''' <summary>
    ''' Tags are stored inside ciphertexts, so renumbering them breaks decryption of stored values.
    ''' </summary>
    Private Const TagAes As Byte = 1
    Private Const TagTripleDES As Byte = 2
    Private Const TagBlowfish As Byte = 3

    Private Sub New()
    End Sub

    ''' <summary>
    ''' AES-256 in CBC mode. Nothing and the empty string stay empty.
    ''' </summary>
    Public Shared Function Encrypt(ByVal Value As String) As String
      Return EncryptWith(Value, TagAes)
    End Function

    Public Shared Function Encrypt(ByVal Value As String, ByVal Algorithm As Enumerations.Cryptography.EncyryptionAlgorithms) As String
      Select Case Algorithm
        Case Enumerations.Cryptography.EncyryptionAlgorithms.TripleDES
          Return EncryptWith(Value, TagTripleDES)
        Case Enumerations.Cryptography.EncyryptionAlgorithms.Blowfish
          Return EncryptWith(Value, TagBlowfish)
        ' Any other enumeration value falls back to AES.
        Case Else
          Return EncryptWith(Value, TagAes)
      End Select
    End Function

    ''' <summary>
    ''' Reverses Encrypt, whichever algorithm it used. Nothing and the empty string stay empty.
    ''' </summary>
    Public Shared Function Decrypt(ByVal Value As String) As String
      If String.IsNullOrEmpty(Value) Then Return String.Empty
      Dim Data() As Byte = Convert.FromBase64String(Value)
      ' A single byte would be a tag with no ciphertext after it.
      If Data.Length < 2 Then Throw New CryptographicException("The value is not an encrypted value.")
      ' The upper bound is Length - 2, so Cipher holds every byte but the tag: 33 decoded bytes
      ' give 32.
      Dim Cipher(Data.Length - 2) As Byte
      Array.Copy(Data, 1, Cipher, 0, Cipher.Length)
      Return Encoding.UTF8.GetString(Transform(Data(0), Cipher, False))
    End Function

    Private Shared Function EncryptWith(ByVal Value As String, ByVal Tag As Byte) As String
      If String.IsNullOrEmpty(Value) Then Return String.Empty
      Dim Cipher() As Byte = Transform(Tag, Encoding.UTF8.GetBytes(Value), True)
      ' Cipher.Length is the upper bound, leaving one extra slot at index 0 for the tag.
      Dim Data(Cipher.Length) As Byte
      Data(0) = Tag
      Array.Copy(Cipher, 0, Data, 1, Cipher.Length)
      Return Convert.ToBase64String(Data)
    End Function

    Private Shared Function Transform(ByVal Tag As Byte, ByVal Input() As Byte, ByVal Encrypting As Boolean) As Byte()
      Dim Key() As Byte, IV() As Byte
      Using Sha As SHA256 = SHA256.Create()
        ' SHA-256 always gives 32 bytes, which is an AES-256 key as it stands.
        Key = Sha.ComputeHash(Encoding.UTF8.GetBytes(If(ConfigurationManager.AppSettings("EncryptionKey"), ApplicationKey)))
        IV = Sha.ComputeHash(Key)
      End Using

      If Tag = TagBlowfish Then
        Dim Engine As New PaddedBufferedBlockCipher(New CbcBlockCipher(New BlowfishEngine()), New Pkcs7Padding())
        ' Blowfish uses the whole 32-byte key but only the first 8 IV bytes, its block size.
        Engine.Init(Encrypting, New ParametersWithIV(New KeyParameter(Key), IV, 0, 8))
        Return Engine.DoFinal(Input)
      End If

      Dim Algorithm As SymmetricAlgorithm
      Select Case Tag
        Case TagAes
          Algorithm = Aes.Create()
          Algorithm.Key = Key
        Case TagTripleDES
          Algorithm = TripleDES.Create()
          ' TripleDES accepts at most 24 key bytes.
          Algorithm.Key = Key.Take(24).ToArray()
        Case Else
          ' A tag no Encrypt overload writes.
          Throw New CryptographicException("The value is not an encrypted value.")
      End Select
      Using Algorithm
        Algorithm.Mode = CipherMode.CBC
        Algorithm.Padding = PaddingMode.PKCS7
        ' BlockSize is in bits, so this takes 16 IV bytes for AES and 8 for TripleDES.
        Algorithm.IV = IV.Take(Algorithm.BlockSize \ 8).ToArray()
        Using Transformer As ICryptoTransform = If(Encrypting, Algorithm.CreateEncryptor(), Algorithm.CreateDecryptor())
          Return Transformer.TransformFinalBlock(Input, 0, Input.Length)
        End Using
      End Using
    End Function

  End Class

End Module
