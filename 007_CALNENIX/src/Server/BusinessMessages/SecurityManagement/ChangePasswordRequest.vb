Namespace Server.BusinessMessages.SecurityManagement
  ''' <summary>
  ''' Changes a login's password. PreviousPassword is the network hashsum of the old password with
  ''' the salt the server gave; the new password must not repeat any of the last
  ''' PasswordRepeatLimit passwords.
  ''' </summary>
  <Serializable()>
  Public Class ChangePasswordRequest
    Inherits CreateNewPasswordRequest

    Public Property PreviousPassword As Byte()
    Public Property PasswordRepeatLimit As Integer
  End Class
End Namespace
