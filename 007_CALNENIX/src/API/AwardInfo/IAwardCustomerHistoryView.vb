' Read model of a customer's award history on IBusinessObject, with nearly every member read-only.
' It covers the award id, year and name, the customer key pair, the nominee id, the status with
' its date and the award date. Category, program type and recognition level each come as a
' description string paired with an ICode.
Namespace API.AwardInfo
  ''' <summary>
  ''' The members that the AwardCustomerHistoryView classes implement.
  ''' </summary>
  Public Interface IAwardCustomerHistoryView
    Inherits CALNENIX.API.Core.IBusinessObject
    ReadOnly Property AwardId() As Long
    ReadOnly Property AwardYear() As Integer
    ReadOnly Property AwardName() As String
    ReadOnly Property AwardCategoryDescription() As String
    ReadOnly Property AwardCategoryCode() As CALNENIX.API.Core.ICode
    ReadOnly Property AwardProgramTypeDescription() As String
    ReadOnly Property AwardProgramType() As CALNENIX.API.Core.ICode
    ReadOnly Property MasterCustomerId() As String
    ReadOnly Property SubCustomerId() As Integer
    ReadOnly Property NomineeId() As Long
    ReadOnly Property NomineeStatusDescription() As String
    ReadOnly Property Status() As String
    ReadOnly Property StatusDate() As Date
    ReadOnly Property RecognitionLevelDescription() As String
    ReadOnly Property RecognitionLevelCode() As CALNENIX.API.Core.ICode
    ''' <summary>
    ''' Recognition and Amount are the only settable members of this view, and Amount is a Decimal.
    ''' </summary>
    Property Recognition() As String
    ReadOnly Property AwardDate() As Date
    Property Amount() As Decimal
  End Interface
End Namespace
