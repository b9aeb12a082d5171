' Contract for the header of a marketing list map, keyed by list source code and list category. It
' sets file format, delimiter, enclosed-by, record type and date format codes. It also holds class
' and status codes for individual and company customers, relationship codes, and duplicate-check
' rules. Details holds the field rules. MarketingListMasters and MarketingProspectSchema return
' typed collections.
Namespace API.MarketingInfo
  ''' <summary>
  ''' The members that the MarketingListMapMaster classes implement.
  ''' </summary>
  Public Interface IMarketingListMapMaster
    Inherits CALNENIX.API.Core.IBusinessObject
    Property ListSourceCode() As CALNENIX.API.Core.ICode
    Property FileFormatCode() As CALNENIX.API.Core.ICode
    Property DelimiterCode() As CALNENIX.API.Core.ICode
    Property EnclosedByCode() As CALNENIX.API.Core.ICode
    Property ListRecordTypeCode() As CALNENIX.API.Core.ICode
    Property IndivCustomerClassCode() As CALNENIX.API.Core.ICode
    Property IndivCustomerStatusCode() As CALNENIX.API.Core.ICode
    Property CompCustomerClassCode() As CALNENIX.API.Core.ICode
    Property CompCustomerStatusCode() As CALNENIX.API.Core.ICode
    Property DateFormatCode() As CALNENIX.API.Core.ICode
    Property RelationshipType() As CALNENIX.API.Core.ICode
    Property RelationshipCode() As CALNENIX.API.Core.ICode
    Property ReciprocalCode() As CALNENIX.API.Core.ICode
    ''' <summary>
    ''' Duplicate checks are set separately for prospects and customers, each by an API property
    ''' code and a field code, alongside the Boolean AddressDuplicateCheckFlag.
    ''' </summary>
    Property AddressDuplicateCheckFlag() As Boolean
    Property IgnoreHeaderFlag() As Boolean
    Property ActiveFlag() As Boolean
    Property Comments() As String
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As DateTime
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As DateTime
    ReadOnly Property ConcurrencyId() As Long
    ReadOnly Property Details() As CALNENIX.API.MarketingInfo.IMarketingListMapDetails
    Property ListCategory() As String
    Property ProspectDuplicateCheckAPIProperty() As CALNENIX.API.Core.ICode
    Property CustomerDuplicateCheckAPIProperty() As CALNENIX.API.Core.ICode
    Property ProspectDuplicateCheckField() As CALNENIX.API.Core.ICode
    Property CustomerDuplicateCheckField() As CALNENIX.API.Core.ICode
    ReadOnly Property MarketingListMasters() As CALNENIX.API.MarketingInfo.IMarketingListMasters
    ReadOnly Property MarketingProspectSchema() As CALNENIX.API.MarketingInfo.IMarketingProspects
    Sub PopulateTable()
    ''' <summary>
    ''' Only file format, reciprocal, relationship and relationship type have String twins here; the
    ''' other ICode settings do not.
    ''' </summary>
    Property FileFormatCodeString() As String
    Property ReciprocalCodeString() As String
    Property RelationshipCodeString() As String
    Property RelationshipTypeString() As String
  End Interface
End Namespace
