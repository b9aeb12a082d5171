' Describes a customer by key pair, organization, name parts and five user-defined fields. It
' links to two related objects: a membership renewals list and a contact view.
Namespace API.WebInfo
  ''' <summary>
  ''' The members that the WebCustomerView classes implement.
  ''' </summary>
  Public Interface IWebCustomerView
    Inherits CALNENIX.API.Core.IBusinessObject
    ''' <summary>
    ''' MasterCustomerId and SubCustomerId are the same key pair that the contact view exposes.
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
    ReadOnly Property UserDefinedField1() As String
    ReadOnly Property UserDefinedField2() As String
    ReadOnly Property UserDefinedField3() As String
    ReadOnly Property UserDefinedField4() As String
    ReadOnly Property UserDefinedField5() As String
    ''' <summary>
    ''' MembershipRenewals returns a whole list interface rather than a single item.
    ''' </summary>
    ReadOnly Property MembershipRenewals() As CALNENIX.API.WebInfo.IWebMembershipRenewalOrderViewList
    ''' <summary>
    ''' ContactInformation returns IWebCustomerContactView. That view repeats the key pair, name
    ''' parts and user-defined fields, and adds primary address, phone, fax and email.
    ''' </summary>
    ReadOnly Property ContactInformation() As CALNENIX.API.WebInfo.IWebCustomerContactView
  End Interface
End Namespace
