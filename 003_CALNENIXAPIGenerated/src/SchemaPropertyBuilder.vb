Imports CALNENIX.API.Core
Imports CALNENIX.Enumerations

''' <summary>
''' Adds the properties of the schemas that the view lists build by name.
''' </summary>
Friend Module SchemaPropertyBuilder

  ''' <summary>
  ''' Names a value property after its column, adds it to the schema and returns it.
  ''' </summary>
  Friend Function AddValue(ByVal oSchema As ISchema, ByVal oInfo As ValuePropertyInfo, ByVal Name As String, ByVal ColumnName As String, ByVal oType As Type) As ValuePropertyInfo
    oInfo.Name = Name
    oInfo.ColumnName = ColumnName
    oInfo.Type = oType
    oInfo.PropertyType = PropertyTypeEnum.Value
    oInfo.IsValueType = True
    oSchema.Add(oInfo)
    Return oInfo
  End Function

  ''' <summary>
  ''' Adds a code property whose list is the application codes of the given type and subsystem.
  ''' </summary>
  Friend Function AddCode(ByVal oSchema As ISchema, ByVal Name As String, ByVal ColumnName As String, ByVal CodeType As String, ByVal Subsystem As String) As CodePropertyInfo
    Dim oInfo As New CodePropertyInfo
    AddValue(oSchema, oInfo, Name, ColumnName, GetType(AppCode))
    oInfo.PropertyType = PropertyTypeEnum.Code
    oInfo.Parameters.Add(New CodeParameter("Type", CodeType, False))
    oInfo.Parameters.Add(New CodeParameter("Subsystem", Subsystem, False))
    Return oInfo
  End Function

End Module
