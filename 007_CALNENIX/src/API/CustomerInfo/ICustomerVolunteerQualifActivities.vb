' A typed collection of volunteer qualification activities with an indexer and element-typed Add,
' AddNew, CreateNew and Remove.
Namespace API.CustomerInfo
  ''' <summary>
  ''' The members that the CustomerVolunteerQualifActivities classes implement.
  ''' </summary>
  Public Interface ICustomerVolunteerQualifActivities
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    ''' <summary>
    ''' Shadows hides any inherited Item by name, so list(i) yields ICustomerVolunteerQualifActivity
    ''' directly.
    ''' </summary>
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.CustomerInfo.ICustomerVolunteerQualifActivity
    Overloads Function Add(ByVal Item As CALNENIX.API.CustomerInfo.ICustomerVolunteerQualifActivity) As Integer
    Overloads Function AddNew() As CALNENIX.API.CustomerInfo.ICustomerVolunteerQualifActivity
    Function CreateNew() As CALNENIX.API.CustomerInfo.ICustomerVolunteerQualifActivity
    Overloads Sub Remove(ByVal Item As CALNENIX.API.CustomerInfo.ICustomerVolunteerQualifActivity)
  End Interface
End Namespace
