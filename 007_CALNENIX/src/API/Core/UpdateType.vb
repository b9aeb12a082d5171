' Two kinds of update: logout time (0) and user data (1).
Namespace API.Core
Public Enum UpdateType
    LogoutTime = 0
    UserData = 1
End Enum
End Namespace
