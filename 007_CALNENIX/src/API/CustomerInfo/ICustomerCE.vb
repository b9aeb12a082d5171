' Contract for credits granted to a customer under a CE program and related event in an
' organization. Program, event and CE codes each appear as ICode and string, with the grant date
' and a Decimal CECredits.
Namespace API.CustomerInfo
  ''' <summary>
  ''' The members that the CustomerCE classes implement.
  ''' </summary>
  Public Interface ICustomerCE
    Inherits CALNENIX.API.Core.IBusinessObject
    Property MasterCustomerId() As String
    Property SubCustomerId() As Integer
    Property CEProgram() As CALNENIX.API.Core.ICode
    Property CEProgramString() As String
    Property RelatedEvent() As CALNENIX.API.Core.ICode
    Property RelatedEventString() As String
    Property OrganizationId() As String
    Property DateGranted() As Date
    Property CECode() As CALNENIX.API.Core.ICode
    Property CECodeString() As String
    ''' <summary>
    ''' Decimal lets fractional credit amounts be stored exactly.
    ''' </summary>
    Property CECredits() As Decimal
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As Date
    ReadOnly Property ConcurrencyId() As Long
  End Interface
End Namespace
