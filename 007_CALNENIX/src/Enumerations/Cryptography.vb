Namespace Enumerations.Cryptography
  ''' <summary>
  ''' Algorithm used by Encryption.Encrypt.
  ''' </summary>
  Public Enum EncyryptionAlgorithms
    TripleDES
    Blowfish
  End Enum
End Namespace
