' A typed collection of volunteer skills.
Namespace API.CustomerInfo
  ''' <summary>
  ''' The members that the CustomerVolunteerSkills classes implement.
  ''' </summary>
  Public Interface ICustomerVolunteerSkills
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.CustomerInfo.ICustomerVolunteerSkill
    ''' <summary>
    ''' Unlike its sibling collections, this one declares no typed Add or Remove, only AddNew,
    ''' CreateNew and the indexer.
    ''' </summary>
    Overloads Function AddNew() As CALNENIX.API.CustomerInfo.ICustomerVolunteerSkill
    Function CreateNew() As CALNENIX.API.CustomerInfo.ICustomerVolunteerSkill
  End Interface
End Namespace
