Imports CALNENIX.Enumerations

Namespace API.Attributes
  ''' <summary>
  ''' Schema entry of a business-object property: name, type and kind, with the database type,
  ''' caption, description, limits and flags given as named arguments.
  ''' </summary>
  Public Class PropertySchemaAttribute
    Inherits Attribute

    Public Sub New(ByVal Name As String, ByVal Type As System.Type, Optional ByVal PropertyType As PropertyTypeEnum = PropertyTypeEnum.DataProperty)
      Me.Name = Name
      Me.Type = Type
      Me.PropertyType = PropertyType
    End Sub

    Public ReadOnly Property Name As String
    Public ReadOnly Property Type As System.Type
    Public Property PropertyType As PropertyTypeEnum
    Public Property VbTypeName As String
    Public Property DatatypeOverride As SqlDbType
    Public Property Caption As String
    Public Property Description As String
    Public Property DisplayGroup As String
    Public Property IsKeyProp As Boolean
    Public Property IsRequired As Boolean
    Public Property IsValueType As Boolean
    Public Property MaxLength As Integer
    Public Property MinValue As Long
    Public Property MaxValue As Long

    ''' <summary>
    ''' The same flag as IsRequired.
    ''' </summary>
    Public Property Required As Boolean
      Get
        Return IsRequired
      End Get
      Set(ByVal value As Boolean)
        IsRequired = value
      End Set
    End Property
  End Class
End Namespace
