' Read-only view of one opt-in option: type and short names, product id, description, default
' communication method, and flags for promotion, members only, email, fax and mail.
Namespace API.MarketingInfo
  ''' <summary>
  ''' The members that the MarketingOptInOptionsView classes implement.
  ''' </summary>
  Public Interface IMarketingOptInOptionsView
    Inherits CALNENIX.API.Core.IBusinessObject
    ReadOnly Property OptionTypeCode() As String
    ReadOnly Property OptionShortName() As String
    ReadOnly Property OptionShortSubname() As String
    ReadOnly Property ProductId() As Int32
    ReadOnly Property OptionDescription() As String
    ReadOnly Property DefaultCommunicationMethodCode() As CALNENIX.API.Core.ICode
    ''' <summary>
    ''' Typed String, unlike the Boolean flags below it, so it is compared as text.
    ''' </summary>
    ReadOnly Property PromotionalFlag() As String
    ReadOnly Property MemberOnlyFlag() As Boolean
    ReadOnly Property AllowEmailFlag() As Boolean
    ReadOnly Property AllowFaxFlag() As Boolean
    ReadOnly Property AllowMailFlag() As Boolean
  End Interface
End Namespace
