' Contract for a customer's current membership summary within an organization and unit. It holds
' bill-to customer keys and labels, and a National order block with rate codes, invoice and cycle
' dates. The same order-number, line-number, three-level and description group then repeats for
' Chapter, Chapter2, Section, Section2 and a Corp block. Only the audit fields and ConcurrencyId
' are read-only; every other member is settable.
Namespace API.CustomerInfo
  ''' <summary>
  ''' The members that the CustomerCurrentMembershipInfo classes implement.
  ''' </summary>
  Public Interface ICustomerCurrentMembershipInfo
    Inherits CALNENIX.API.Core.IBusinessObject
    Property MasterCustomerId() As String
    Property SubCustomerId() As Integer
    Property OrganizationId() As String
    Property OrganizationUnitId() As String
    ''' <summary>
    ''' Bill-to keys sit beside the customer keys, so the billed customer can differ from the
    ''' member.
    ''' </summary>
    Property BillMasterCustomerId() As String
    Property BillSubCustomerId() As Integer
    Property LabelName() As String
    Property BillLabelName() As String
    Property MemberGroup() As CALNENIX.API.Core.ICode
    Property MembershipGroupDescription() As String
    Property OrderDate() As Date
    Property Batch() As String
    Property NationalOrderNumber() As String
    ''' <summary>
    ''' Order line numbers in this contract are Integer, while the coupon contracts use Decimal.
    ''' </summary>
    Property NationalOrderLineNumber() As Integer
    Property NationalLevel1() As String
    Property NationalLevel2() As String
    Property NationalLevel3() As String
    Property NationalDescription() As String
    ''' <summary>
    ''' Only the National block carries a product id and rate structure and rate codes; the other
    ''' blocks have just order, level and description fields.
    ''' </summary>
    Property NationalProductId() As Long
    Property NationalRateStructure() As CALNENIX.API.Core.ICode
    Property NationalRateCode() As CALNENIX.API.Core.ICode
    Property InvoiceNumber() As String
    Property InvoiceDate() As Date
    ''' <summary>
    ''' The cycle and grace dates belong to the National block; the other blocks have no dates of
    ''' their own.
    ''' </summary>
    Property CycleBeginDate() As Date
    Property CycleEndDate() As Date
    Property GraceDate() As Date
    Property NationalSinceDate() As Date
    Property FulfillStatusCode() As CALNENIX.API.Core.ICode
    ''' <summary>
    ''' Start of the Chapter block, with the same field group as National minus product, rate and
    ''' date fields; Chapter2, Section and Section2 repeat it.
    ''' </summary>
    Property ChapterOrderNumber() As String
    Property ChapterOrderLineNumber() As Integer
    Property ChapterLevel1() As String
    Property ChapterLevel2() As String
    Property ChapterLevel3() As String
    Property ChapterDescription() As String
    Property Chapter2OrderNumber() As String
    Property Chapter2OrderLineNumber() As Integer
    Property Chapter2Level1() As String
    Property Chapter2Level2() As String
    Property Chapter2Level3() As String
    Property Chapter2Description() As String
    Property SectionOrderNumber() As String
    Property SectionOrderLineNumber() As Integer
    Property SectionLevel1() As String
    Property SectionLevel2() As String
    Property SectionLevel3() As String
    Property SectionDescription() As String
    Property Section2OrderNumber() As String
    Property Section2OrderLineNumber() As Integer
    Property Section2Level1() As String
    Property Section2Level2() As String
    Property Section2Level3() As String
    Property Section2Description() As String
    ''' <summary>
    ''' A single flag for the whole record, not one per block.
    ''' </summary>
    Property AssociateFlag() As Boolean
    ''' <summary>
    ''' The Corp block has its own customer keys, CorpMasterCustomer and CorpSubCustomer, and its
    ''' levels are prefixed CorpNational.
    ''' </summary>
    Property CorpOrderNumber() As String
    Property CorpOrderLineNumber() As Integer
    Property CorpMasterCustomer() As String
    Property CorpSubCustomer() As Integer
    Property CorpNationalLevel1() As String
    Property CorpNationalLevel2() As String
    Property CorpNationalLevel3() As String
    Property CorpNationalDescription() As String
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As Date
    ReadOnly Property ConcurrencyId() As Long
    ''' <summary>
    ''' The original order number and line number are separate from NationalOrderNumber and
    ''' NationalOrderLineNumber and are added after the audit fields.
    ''' </summary>
    Property NationalOriginalOrderNumber() As String
    Property NationalOriginalOrderLineNumber() As Integer
  End Interface
End Namespace
