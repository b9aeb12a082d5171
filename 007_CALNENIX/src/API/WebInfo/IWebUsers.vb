Namespace API.WebInfo
  ''' <summary>
  ''' The members that the WebUsers classes implement.
  ''' </summary>
  Public Interface IWebUsers
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
  End Interface
End Namespace
