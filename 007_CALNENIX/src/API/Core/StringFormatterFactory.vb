Imports CALNENIX.Enumerations

Namespace API.Core
  ''' <summary>
  ''' Short names for the kinds of schema properties and schema objects that generated schemas
  ''' import from here.
  ''' </summary>
  Public NotInheritable Class StringFormatterFactory
    Public Const PROP_ID As PropertyTypeEnum = PropertyTypeEnum.Value
    Public Const PROP_CODE As PropertyTypeEnum = PropertyTypeEnum.Code
    Public Const PROP_COLLECTION As PropertyTypeEnum = PropertyTypeEnum.List
    Public Const ON_Schema As DatabaseObjectTypeEnum = DatabaseObjectTypeEnum.Table
  End Class
End Namespace
