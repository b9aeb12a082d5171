' Declares one mapped chapter under a state mapping, naming a chapter code and a customer pair,
' with read-only links to its parent map and to a customer object.
Namespace API.CustomerInfo
  ''' <summary>
  ''' The members that the CustomerStateChapterMapDetail classes implement.
  ''' </summary>
  Public Interface ICustomerStateChapterMapDetail
    Inherits CALNENIX.API.Core.IBusinessObject
    Property StateCode() As String
    Property MappedChapterCode() As String
    Property MasterCustomerId() As String
    Property SubCustomerId() As Integer
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As Date
    ReadOnly Property ConcurrencyId() As Long
    Property CountryCode() As CALNENIX.API.Core.ICode
    Property CountryCodeString() As String
    ''' <summary>
    ''' CustomerStateChapterMapInfo returns the parent map type and MapCustomerInfo an ICustomer, so
    ''' a detail and its map can each reach the other through these two interfaces.
    ''' </summary>
    ReadOnly Property CustomerStateChapterMapInfo() As CALNENIX.API.CustomerInfo.ICustomerStateChapterMap
    ReadOnly Property MapCustomerInfo() As CALNENIX.API.CustomerInfo.ICustomer
  End Interface
End Namespace
