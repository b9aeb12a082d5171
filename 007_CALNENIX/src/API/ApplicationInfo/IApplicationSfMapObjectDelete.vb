' Defines a delete rule for a mapped object, linked by ApplicationSfMapObjectId. It has location
' and action codes, each as ICode and String, a field name and value, and read-only audit fields.
Namespace API.ApplicationInfo
  ''' <summary>
  ''' The members that the ApplicationSfMapObjectDelete classes implement.
  ''' </summary>
  Public Interface IApplicationSfMapObjectDelete
    Inherits CALNENIX.API.Core.IBusinessObject
    Property ApplicationSfMapObjectDeleteId() As Long
    Property ApplicationSfMapObjectId() As Long
    Property ObjectLocationTypeCode() As CALNENIX.API.Core.ICode
    Property ObjectLocationTypeCodeString() As String
    Property ObjectActionTypeCode() As CALNENIX.API.Core.ICode
    Property ObjectActionTypeCodeString() As String
    ''' <summary>
    ''' ObjectFieldName and ObjectFieldValue are plain strings, the same shape as on
    ''' IApplicationSfMapObjectDefault.
    ''' </summary>
    Property ObjectFieldName() As String
    Property ObjectFieldValue() As String
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As DateTime
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As DateTime
    ReadOnly Property ConcurrencyId() As Long
  End Interface
End Namespace
