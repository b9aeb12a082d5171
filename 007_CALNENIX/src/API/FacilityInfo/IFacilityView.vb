' A view of a facility in which every member is ReadOnly. It covers facility and contact customer
' ids, label name, one address line with city, state and postal code, contact and search names,
' active and internal scheduling flags, and the facility as an ICustomer.
Namespace API.FacilityInfo
  ''' <summary>
  ''' The members that the FacilityView classes implement.
  ''' </summary>
  Public Interface IFacilityView
    Inherits CALNENIX.API.Core.IBusinessObject
    ReadOnly Property FacilityMasterCustomer() As String
    ReadOnly Property FacilitySubCustomer() As Integer
    ReadOnly Property LabelName() As String
    ReadOnly Property Address1() As String
    ReadOnly Property City() As String
    ReadOnly Property State() As String
    ReadOnly Property PostalCode() As String
    ''' <summary>
    ''' The contact is keyed by a String master id and an Integer sub id, the same pair the facility
    ''' uses.
    ''' </summary>
    ReadOnly Property ContactMasterCustomer() As String
    ReadOnly Property ContactSubCustomer() As Integer
    ReadOnly Property ContactName() As String
    ReadOnly Property ActiveFlag() As Boolean
    ReadOnly Property InternalSchedulingFlag() As Boolean
    ReadOnly Property FacilityInfo() As CALNENIX.API.CustomerInfo.ICustomer
    ReadOnly Property ContactSearchName() As String
    ReadOnly Property SearchName() As String
  End Interface
End Namespace
