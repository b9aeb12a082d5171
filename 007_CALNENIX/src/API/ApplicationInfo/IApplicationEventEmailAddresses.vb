' Declares the typed collection of event email address entries with typed add, create and remove
' members, and like the event details collection it declares no typed Item or Fill.
Namespace API.ApplicationInfo
  ''' <summary>
  ''' The members that the ApplicationEventEmailAddresses classes implement.
  ''' </summary>
  Public Interface IApplicationEventEmailAddresses
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Overloads Function Add(ByVal Item As CALNENIX.API.ApplicationInfo.IApplicationEventEmailAddress) As Integer
    Overloads Function AddNew() As CALNENIX.API.ApplicationInfo.IApplicationEventEmailAddress
    Function CreateNew() As CALNENIX.API.ApplicationInfo.IApplicationEventEmailAddress
    Overloads Sub Remove(ByVal Item As CALNENIX.API.ApplicationInfo.IApplicationEventEmailAddress)
  End Interface
End Namespace
