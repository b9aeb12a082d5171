Namespace API.ApplicationInfo
  ''' <summary>
  ''' The members that the ApplicationGdprDataColumns classes implement.
  ''' </summary>
  Public Interface IApplicationGdprDataColumns
    Inherits CALNENIX.API.Core.IBusinessObject
  End Interface
End Namespace
