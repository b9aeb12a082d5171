Namespace API.ApplicationInfo
  ''' <summary>
  ''' The members that the ApplicationSchemaDefinitions classes implement.
  ''' </summary>
  Public Interface IApplicationSchemaDefinitions
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Overloads Sub Fill(ObjectName As String)
  End Interface
End Namespace
