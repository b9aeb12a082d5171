' Declares a recognition level as a business object: an organization, a customer type, an active
' flag, a minimum and a maximum Decimal amount, and the related customer recognitions.
Namespace API.FundRaisingInfo
  ''' <summary>
  ''' The members that the FundRaisingRecognitionLevel classes implement.
  ''' </summary>
  Public Interface IFundRaisingRecognitionLevel
    Inherits CALNENIX.API.Core.IBusinessObject
    Property OrganizationId() As String
    Property OrganizationUnitId() As String
    Property CustomerTypeCode() As CALNENIX.API.Core.ICode
    Property ActiveFlag() As Boolean
    Property MinimumAmount() As Decimal
    Property MaximumAmount() As Decimal
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As Date
    ReadOnly Property ConcurrencyId() As Long
    ReadOnly Property CustomerRecognitions() As CALNENIX.API.FundRaisingInfo.IFundRaisingCustomerRecognitions
    ''' <summary>
    ''' Structure and level code are plain strings, while the customer type has both an ICode and a
    ''' string form.
    ''' </summary>
    Property RecognitionStructure() As String
    Property RecognitionLevelCode() As String
    Property CustomerTypeCodeString() As String
  End Interface
End Namespace
