Namespace Enumerations
  ''' <summary>
  ''' Answer to whether a single sign-on user name already exists.
  ''' </summary>
  Public Enum SSOUserNameExistsResponse
    ExistsNot = 0
    Exists = 1
    SSOUserNameExist = Exists
  End Enum
End Namespace
