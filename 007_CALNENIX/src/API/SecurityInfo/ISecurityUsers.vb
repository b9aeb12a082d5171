' Typed collection of users built on IBusinessObjectCollection. It offers typed indexing, a Fill
' by UserId, Add, AddNew, CreateNew and Remove.
Namespace API.SecurityInfo
  ''' <summary>
  ''' The members that the SecurityUsers classes implement.
  ''' </summary>
  Public Interface ISecurityUsers
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Default Shadows ReadOnly Property Item(nIndex As Integer) As CALNENIX.API.SecurityInfo.ISecurityUser
    ''' <summary>
    ''' Fill takes a single UserId String. Without ByVal it is still passed by value.
    ''' </summary>
    Overloads Sub Fill(UserId As String)
    Overloads Function Add(ByVal Item As CALNENIX.API.SecurityInfo.ISecurityUser) As Integer
    ''' <summary>
    ''' AddNew and CreateNew each return a typed ISecurityUser.
    ''' </summary>
    Overloads Function AddNew() As CALNENIX.API.SecurityInfo.ISecurityUser
    Function CreateNew() As CALNENIX.API.SecurityInfo.ISecurityUser
    Overloads Sub Remove(ByVal Item As CALNENIX.API.SecurityInfo.ISecurityUser)
  End Interface
End Namespace
