' Typed collection of parameters with a Shadows indexer, a Fill by Long id, and AddNew, CreateNew
' and Remove. Unlike its siblings, it declares no typed Add for an existing item.
Namespace API.WebInfo
  ''' <summary>
  ''' The members that the WebPwfParameters classes implement.
  ''' </summary>
  Public Interface IWebPwfParameters
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.WebInfo.IWebPwfParameter
    Overloads Sub Fill(ByVal ParameterId As Long)
    Overloads Function AddNew() As CALNENIX.API.WebInfo.IWebPwfParameter
    Function CreateNew() As CALNENIX.API.WebInfo.IWebPwfParameter
    Overloads Sub Remove(ByVal Item As CALNENIX.API.WebInfo.IWebPwfParameter)
  End Interface
End Namespace
