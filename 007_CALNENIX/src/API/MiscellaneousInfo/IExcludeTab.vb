Namespace API.MiscellaneousInfo
  ''' <summary>
  ''' The members that the ExcludeTab classes implement.
  ''' </summary>
  Public Interface IExcludeTab
    Inherits CALNENIX.API.Core.IBusinessObject
    Property TableName() As String
    Property LevelIndicator() As String
  End Interface
End Namespace
