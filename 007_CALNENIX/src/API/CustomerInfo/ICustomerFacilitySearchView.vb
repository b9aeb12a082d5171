' Search row for a facility and its contact: ids, search names, city and a Boolean Status. The
' ids, search names, city and status are read-only. Country, FacilityLabelName,
' ContactLastFirstName and State can be set.
Namespace API.CustomerInfo
  ''' <summary>
  ''' The members that the CustomerFacilitySearchView classes implement.
  ''' </summary>
  Public Interface ICustomerFacilitySearchView
    Inherits CALNENIX.API.Core.IBusinessObject
    ReadOnly Property FacilityMasterCustomer() As String
    ReadOnly Property FacilitySubCustomer() As Integer
    ReadOnly Property FacilitySearchName() As String
    ReadOnly Property City() As String
    ReadOnly Property Status() As Boolean
    ReadOnly Property ContactSearchName() As String
    ReadOnly Property ContactMasterCustomer() As String
    ReadOnly Property ContactSubCustomer() As Integer
    ''' <summary>
    ''' Country is an ICode with no String twin, unlike the code properties elsewhere in these
    ''' interfaces.
    ''' </summary>
    Property Country() As CALNENIX.API.Core.ICode
    Property FacilityLabelName() As String
    Property ContactLastFirstName() As String
    Property State() As String
  End Interface
End Namespace
