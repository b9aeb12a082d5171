' Declares the typed collection of event detail records with typed add, create and remove members,
' and this interface declares no typed Item or Fill.
Namespace API.ApplicationInfo
  ''' <summary>
  ''' The members that the ApplicationEventDetails classes implement.
  ''' </summary>
  Public Interface IApplicationEventDetails
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Overloads Function Add(ByVal Item As CALNENIX.API.ApplicationInfo.IApplicationEventDetail) As Integer
    Overloads Function AddNew() As CALNENIX.API.ApplicationInfo.IApplicationEventDetail
    Function CreateNew() As CALNENIX.API.ApplicationInfo.IApplicationEventDetail
    Overloads Sub Remove(ByVal Item As CALNENIX.API.ApplicationInfo.IApplicationEventDetail)
  End Interface
End Namespace
