' Editable row contract with the same shape as IBPAParagraph5, except that a length description
' replaces the price description. The keys are settable, while the stamps and ConcurrencyId are
' getters only.
Namespace API.MiscellaneousInfo
  ''' <summary>
  ''' The members that the BPAParagraph6 classes implement.
  ''' </summary>
  Public Interface IBPAParagraph6
    Inherits CALNENIX.API.Core.IBusinessObject
    Property OrganizationId() As String
    Property OrganizationUnitId() As String
    Property Publication() As String
    Property StatementDate() As Date
    ''' <summary>
    ''' RowNumber is Decimal rather than an integer type, so it can hold a fractional value.
    ''' </summary>
    Property RowNumber() As Decimal
    Property LengthDescription() As String
    Property Total() As Decimal
    Property Percentage() As Decimal
    Property JobId() As Long
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As Date
    ReadOnly Property ConcurrencyId() As Long
  End Interface
End Namespace
