' Declares a read-only view of a customer's names, class and status, primary contact details, and
' one address's city, state, postal code and country. It is keyed by master and sub ids and
' carries a PrimarySearchGroup string, and every member is ReadOnly.
Namespace API.CustomerInfo
  ''' <summary>
  ''' The members that the CustomerPrimarySearchGroupView classes implement.
  ''' </summary>
  Public Interface ICustomerPrimarySearchGroupView
    Inherits CALNENIX.API.Core.IBusinessObject
    ReadOnly Property MasterCustomerId() As String
    ReadOnly Property SubCustomerId() As Integer
    ReadOnly Property SearchName() As String
    ReadOnly Property LabelName() As String
    ReadOnly Property LastName() As String
    ReadOnly Property LastFirstName() As String
    ReadOnly Property CustomerClassCode() As CALNENIX.API.Core.ICode
    ReadOnly Property CustomerStatusCode() As CALNENIX.API.Core.ICode
    ReadOnly Property PrimaryPhone() As String
    ReadOnly Property PrimaryFax() As String
    ReadOnly Property PrimaryEmailAddress() As String
    ReadOnly Property PrimaryUrl() As String
    ReadOnly Property PrimarySearchGroup() As String
    ReadOnly Property City() As String
    ReadOnly Property State() As String
    ReadOnly Property PostalCode() As String
    ReadOnly Property CustomerAddressId() As Long
    ''' <summary>
    ''' Communications returns a whole ICustomerCommunications collection; it is the only
    ''' collection-valued member in this view.
    ''' </summary>
    ReadOnly Property Communications() As CALNENIX.API.CustomerInfo.ICustomerCommunications
    ReadOnly Property CountryCode() As CALNENIX.API.Core.ICode
  End Interface
End Namespace
