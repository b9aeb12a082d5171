Imports CALNENIX.Enumerations

Namespace API
  ''' <summary>
  ''' Schema facts of a business-object property, as Core.PropertyInfo holds them: kind and access,
  ''' or kind, caption, description, type, value-type and required flags and default value.
  ''' </summary>
  Public Class PropertyInfoAttribute
    Inherits Attribute

    Public Sub New(ByVal PropertyType As PropertyTypeEnum, ByVal AccessModifier As AccessModifiers)
      Me.PropertyType = PropertyType
      Me.AccessModifier = AccessModifier
    End Sub

    Public Sub New(ByVal PropertyType As PropertyTypeEnum, ByVal Caption As String, ByVal Description As String, ByVal Type As System.Type, ByVal IsValueType As Boolean, Optional ByVal IsRequired As Boolean = False, Optional ByVal DefaultValue As Object = Nothing)
      Me.PropertyType = PropertyType
      Me.Caption = Caption
      Me.Description = Description
      Me.Type = Type
      Me.IsValueType = IsValueType
      Me.IsRequired = IsRequired
      Me.DefaultValue = DefaultValue
    End Sub

    Public ReadOnly Property PropertyType As PropertyTypeEnum
    Public ReadOnly Property AccessModifier As AccessModifiers
    Public ReadOnly Property Caption As String
    Public ReadOnly Property Description As String
    Public ReadOnly Property Type As System.Type
    Public ReadOnly Property IsValueType As Boolean
    Public ReadOnly Property IsRequired As Boolean
    Public ReadOnly Property DefaultValue As Object
  End Class
End Namespace
