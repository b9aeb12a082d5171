Imports System.Security.Cryptography
Imports System.Text

Namespace Security
  ''' <summary>
  ''' Password hashsums (SHA-1, 20 bytes): the one stored in the database and the salted one that
  ''' proves knowledge of it over the network.
  ''' </summary>
  Public NotInheritable Class PasswordHashsumCalculationHelper
    Private Sub New()
    End Sub

    ''' <summary>
    ''' SHA-1 over the salt (none when Nothing), the login in lower case (user ids match without
    ''' regard to case) and the password, each as UTF-8.
    ''' </summary>
    Public Shared Function CalculatePasswordDatabaseHashsum(salt As Byte(), login As String, password As String) As Byte()
      Dim data As New List(Of Byte)
      If salt IsNot Nothing Then data.AddRange(salt)
      data.AddRange(Encoding.UTF8.GetBytes(If(login, String.Empty).ToLowerInvariant()))
      data.AddRange(Encoding.UTF8.GetBytes(If(password, String.Empty)))
      Return Hash(data)
    End Function

    ''' <summary>
    ''' SHA-1 over the salt followed by the database hashsum.
    ''' </summary>
    Public Shared Function CalculateNetworkHashsum(databaseHashsum As Byte(), salt As Byte()) As Byte()
      Dim data As New List(Of Byte)
      If salt IsNot Nothing Then data.AddRange(salt)
      If databaseHashsum IsNot Nothing Then data.AddRange(databaseHashsum)
      Return Hash(data)
    End Function

    Private Shared Function Hash(data As List(Of Byte)) As Byte()
      Using sha As SHA1 = SHA1.Create()
        Return sha.ComputeHash(data.ToArray())
      End Using
    End Function
  End Class
End Namespace
