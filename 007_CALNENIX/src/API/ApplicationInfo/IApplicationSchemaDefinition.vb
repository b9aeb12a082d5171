' Defines a record describing a named schema object: its name, type, description, purpose, using
' modules and custom flag, all settable. Its audit fields and a Long ConcurrencyId are read-only.
Namespace API.ApplicationInfo
  ''' <summary>
  ''' The members that the ApplicationSchemaDefinition classes implement.
  ''' </summary>
  Public Interface IApplicationSchemaDefinition
    Inherits CALNENIX.API.Core.IBusinessObject
    Property ObjectName() As String
    Property ObjectType() As String
    Property ObjectDescription() As String
    Property Purpose() As String
    Property UsedByModules() As String
    Property CustomFlag() As Boolean
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As Date
    ReadOnly Property ConcurrencyId() As Long
  End Interface
End Namespace
