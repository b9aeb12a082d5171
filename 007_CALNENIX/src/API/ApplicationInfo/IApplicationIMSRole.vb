' One IMS role definition. It has a description, an active flag, a display order, image file and
' text fields, a command, read-only audit and status values, and a flag for presence on a server.
' It also offers image read and load methods.
Namespace API.ApplicationInfo
  ''' <summary>
  ''' The members that the ApplicationIMSRole classes implement.
  ''' </summary>
  Public Interface IApplicationIMSRole
    Inherits CALNENIX.API.Core.IBusinessObject
    Property IMSRole() As String
    Property Description() As String
    Property ActiveFlag() As Boolean
    ''' <summary>
    ''' DisplayOrder is the Integer that the collection's Move operation works with when reordering
    ''' roles.
    ''' </summary>
    Property DisplayOrder() As Integer
    Property ImageFileName() As String
    Property AlternateText() As String
    Property Command() As String
    Property TooltipText() As String
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As Date
    ReadOnly Property ConcurrencyId() As Long
    ReadOnly Property Status() As String
    ''' <summary>
    ''' RoleExistsOnServer is writable, so callers can set it, for example from GetRolesFromServer
    ''' results.
    ''' </summary>
    Property RoleExistsOnServer() As Boolean
    ''' <summary>
    ''' GetImageBytes returns the image as a Byte array.
    ''' </summary>
    Function GetImageBytes() As Byte()
    ''' <summary>
    ''' SetImage takes a file path and reports success as a Boolean.
    ''' </summary>
    Function SetImage(ByVal ImagePath As String) As Boolean
  End Interface
End Namespace
