' Describes a requirement entry with a UsedQuantity for a meeting product: requirement code and
' subcode, vendor and staff customers, dates, cost, status and currency. Customer and product
' details come through the read-only VendorInfo, StaffInfo and ProductInfo.
Namespace API.MeetingInfo
  ''' <summary>
  ''' The members that the MeetingRequirementActual classes implement.
  ''' </summary>
  Public Interface IMeetingRequirementActual
    Inherits CALNENIX.API.Core.IBusinessObject
    Property MeetingRequirementActualId() As Long
    Property ProductId() As Long
    Property RequirementCode() As CALNENIX.API.Core.ICode
    Property RequirementCodeString() As String
    Property RequirementSubcode() As CALNENIX.API.Core.ICode
    Property RequirementSubcodeString() As String
    ''' <summary>
    ''' VendorMasterCustomer with VendorSubCustomer, and StaffMasterCustomer with StaffSubCustomer,
    ''' are settable pairs; the matching label names and Info properties are read-only.
    ''' </summary>
    Property VendorMasterCustomer() As String
    Property VendorSubCustomer() As Integer
    Property StartDate() As Date
    Property EndDate() As Date
    Property UsedQuantity() As Long
    Property Cost() As Decimal
    Property RequirementStatusCode() As CALNENIX.API.Core.ICode
    Property RequirementStatusCodeString() As String
    Property StaffMasterCustomer() As String
    Property StaffSubCustomer() As Integer
    ''' <summary>
    ''' StaffName is settable on its own, separate from the read-only StaffLabelName.
    ''' </summary>
    Property StaffName() As String
    Property Comments() As String
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As Date
    ReadOnly Property ConcurrencyId() As Long
    ReadOnly Property VendorLabelName() As String
    ReadOnly Property StaffLabelName() As String
    ReadOnly Property VendorInfo() As CALNENIX.API.CustomerInfo.ICustomer
    ReadOnly Property StaffInfo() As CALNENIX.API.CustomerInfo.ICustomer
    ReadOnly Property ProductInfo() As CALNENIX.API.ProductInfo.IProduct
    Property CurrencyCode() As CALNENIX.API.Core.ICode
    Property CurrencyCodeString() As String
  End Interface
End Namespace
