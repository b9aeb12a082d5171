' Describes goal values for one product within a dimension category: a yearly goal, twelve monthly
' goals, and low and medium range values, all Long, with read-only audit fields.
Namespace API.BusinessIntelligenceSystemInfo
  ''' <summary>
  ''' The members that the BusinessIntelligenceProductGoal classes implement.
  ''' </summary>
  Public Interface IBusinessIntelligenceProductGoal
    Inherits CALNENIX.API.Core.IBusinessObject
    Property ProductId() As Long
    Property CategoryKey() As Long
    Property YearGoalValue() As Long
    Property JanGoalValue() As Long
    Property FebGoalValue() As Long
    Property MarGoalValue() As Long
    Property AprGoalValue() As Long
    Property MayGoalValue() As Long
    Property JunGoalValue() As Long
    Property JulGoalValue() As Long
    Property AugGoalValue() As Long
    Property SepGoalValue() As Long
    Property OctGoalValue() As Long
    Property NovGoalValue() As Long
    Property DecGoalValue() As Long
    Property GoalLowRange() As Long
    Property GoalMediumRange() As Long
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As DateTime
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As DateTime
    ReadOnly Property ConcurrencyId() As Long
    ''' <summary>
    ''' ProductInfo and DimCategoryInfo are read-only lookups. Through this interface, the settable
    ''' ProductId and CategoryKey are the only way to point the goal at another product or category.
    ''' </summary>
    ReadOnly Property ProductInfo() As CALNENIX.API.ProductInfo.IProduct
    ReadOnly Property DimCategoryInfo() As CALNENIX.API.BusinessIntelligenceSystemInfo.IBusinessIntelligenceDimCategory
  End Interface
End Namespace
