' Describes one row of a dues schedule, tied back through ScheduleId and the read-only Schedule
' member. A row holds a basis range from BasisFrom to BasisTo with a dues amount, minimum and
' maximum amounts, a percentage, a write-off tolerance, an associates allowance and a cumulative
' flag.
Namespace API.MembershipInfo
  ''' <summary>
  ''' The members that the MembershipDuesScheduleDetail classes implement.
  ''' </summary>
  Public Interface IMembershipDuesScheduleDetail
    Inherits CALNENIX.API.Core.IBusinessObject
    Property ScheduleId() As String
    Property BasisFrom() As Decimal
    Property OrganizationId() As String
    Property OrganizationUnitId() As String
    Property BasisTo() As Decimal
    Property DuesAmount() As Decimal
    Property MinAmount() As Decimal
    Property MaxAmount() As Decimal
    Property WriteoffTolerance() As Decimal
    ''' <summary>
    ''' AssociatesAllowed is set per row, while IMembershipDuesSchedule holds
    ''' DefaultAssociatesAllowed and LimitAssociatesFlag for the whole schedule.
    ''' </summary>
    Property AssociatesAllowed() As Integer
    Property Percentage() As Decimal
    Property CumulativeFlag() As Boolean
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As Date
    ReadOnly Property ConcurrencyId() As Long
    ReadOnly Property Schedule() As CALNENIX.API.MembershipInfo.IMembershipDuesSchedule
    ReadOnly Property AssociateClassProducts() As CALNENIX.API.MembershipInfo.IMembershipDuesScheduleDetailAssociates
  End Interface
End Namespace
