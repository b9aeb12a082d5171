' Defines a default value for a mapped object, linked to its IApplicationSfMapObject by
' ApplicationSfMapObjectId. It carries location and field type codes, a field name and value, a
' display order and a system flag. Its audit fields are read-only.
Namespace API.ApplicationInfo
  ''' <summary>
  ''' The members that the ApplicationSfMapObjectDefault classes implement.
  ''' </summary>
  Public Interface IApplicationSfMapObjectDefault
    Inherits CALNENIX.API.Core.IBusinessObject
    Property ApplicationSfMapObjectDefaultId() As Long
    Property ApplicationSfMapObjectId() As Long
    Property ObjectLocationTypeCode() As CALNENIX.API.Core.ICode
    Property ObjectFieldName() As String
    Property ObjectFieldValue() As String
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As Date
    ReadOnly Property ConcurrencyId() As Long
    Property DisplayOrder() As Integer
    Property ObjectFieldTypeCode() As CALNENIX.API.Core.ICode
    Property SystemFlag() As Boolean
    ''' <summary>
    ''' This takes no arguments, like the matching pair on IApplicationSfMapObject and
    ''' IApplicationSfMapObjectField.
    ''' </summary>
    Sub MoveSortOrderUp()
    Sub MoveSortOrderDown()
  End Interface
End Namespace
