Namespace API.ApplicationInfo
  ''' <summary>
  ''' The members that the ApplicationInterfaceParameterDetail classes implement.
  ''' </summary>
  Public Interface IApplicationInterfaceParameterDetail
    Inherits CALNENIX.API.Core.IBusinessObject
    ReadOnly Property ParameterValueDecrypted() As String
  End Interface
End Namespace
