Namespace API.Core
  ''' <summary>
  ''' Kind of database field behind a property (key or value, read-only).
  ''' </summary>
  Public Class DatabaseFieldAttribute
    Inherits Attribute

    Public Sub New(ByVal ParamArray FieldTypes() As DatabaseFieldTypeEnum)
      Me.FieldTypes = FieldTypes
    End Sub

    Public ReadOnly Property FieldTypes As DatabaseFieldTypeEnum()
  End Class
End Namespace
