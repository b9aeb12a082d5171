' Describes a customer's contact details: identity keys, name parts, primary address, phone, fax
' and email with their locations, and five user-defined fields. IWebCustomerView returns one of
' these through ContactInformation and repeats its key pair, name parts and user-defined fields.
Namespace API.WebInfo
  ''' <summary>
  ''' The members that the WebCustomerContactView classes implement.
  ''' </summary>
  Public Interface IWebCustomerContactView
    Inherits CALNENIX.API.Core.IBusinessObject
    ''' <summary>
    ''' MasterCustomerId together with SubCustomerId forms the customer key pair used across these
    ''' views.
    ''' </summary>
    ReadOnly Property MasterCustomerId() As String
    ReadOnly Property SubCustomerId() As Integer
    ReadOnly Property CustomerOrganizationId() As String
    ReadOnly Property CustomerOrganizationUnitId() As String
    ReadOnly Property LabelName() As String
    ReadOnly Property NamePrefix() As String
    ReadOnly Property FirstName() As String
    ReadOnly Property MiddleName() As String
    ReadOnly Property LastName() As String
    ReadOnly Property LastFirstName() As String
    ReadOnly Property NameSuffix() As String
    ReadOnly Property PrimaryAddress() As String
    ReadOnly Property PrimaryAddressId() As String
    ''' <summary>
    ''' Each primary channel comes as an address string plus a location string. Phone, fax and email
    ''' also have a Has flag below.
    ''' </summary>
    ReadOnly Property PrimaryPhoneAddress() As String
    ReadOnly Property PrimaryPhoneLocation() As String
    ReadOnly Property PrimaryFaxAddress() As String
    ReadOnly Property PrimaryFaxLocation() As String
    ReadOnly Property PrimaryEmailAddress() As String
    ReadOnly Property PrimaryEmailLocation() As String
    ReadOnly Property UserDefinedField1() As String
    ReadOnly Property UserDefinedField2() As String
    ReadOnly Property UserDefinedField3() As String
    ReadOnly Property UserDefinedField4() As String
    ReadOnly Property UserDefinedField5() As String
    ''' <summary>
    ''' The Has flags are Booleans kept apart from the address strings, so callers can test for a
    ''' channel without inspecting the string.
    ''' </summary>
    ReadOnly Property HasPrimaryPhone() As Boolean
    ReadOnly Property HasPrimaryFax() As Boolean
    ReadOnly Property HasPrimaryEmail() As Boolean
  End Interface
End Namespace
