' Describes how one property, named by a path into a schema, is filled: its fill mode, pre-fetch
' flag, filter and sort. TargetProperty looks the path up in the schema on every read, and
' TargetSchema builds on it. Filter and Sort are created lazily on first read, with the filter
' bound to TargetSchema.
Imports System.Runtime.Serialization.Formatters

Namespace API.Core

<Serializable()> _
Public Class FillControlItem
  Implements IFillControlItem

  Private _Schema As ISchema
  Private _PropertyPath As String
  Private _Filter As IFilter
  Private _Sort As ISortPropertyInfoCollection
  Private _FillMode As Enumerations.CollectionFillModeEnum
  Private _PreFetch As Boolean

  Public Sub New(ByVal Schema As ISchema, ByVal PropertyPath As String)
    _Schema = Schema
    _PropertyPath = PropertyPath
    ' New items fill in All mode until FillMode is set.
    _FillMode = Enumerations.CollectionFillModeEnum.All
  End Sub

  Public ReadOnly Property PropertyPath() As String Implements IFillControlItem.PropertyPath
    Get
      Return _PropertyPath
    End Get
  End Property

  Public ReadOnly Property TargetProperty() As IPropertyInfo Implements IFillControlItem.TargetProperty
    Get
      Return _Schema.Find(_PropertyPath)
    End Get
  End Property

  Public ReadOnly Property TargetSchema() As ISchema Implements IFillControlItem.TargetSchema
    Get
      If TargetProperty Is Nothing Then
        Return Nothing
      ElseIf TargetProperty.IsValueType Then
        Return TargetProperty.Schema
      Else
        ' A property that is not a value type is treated as a list, and the schema comes from the
        ' target of its relationship. A property that does not implement IListPropertyInfo makes
        ' this cast throw InvalidCastException.
        Return CType(TargetProperty, IListPropertyInfo).Relationship.TargetSchema
      End If
    End Get
  End Property

  Public Property FillMode() As Enumerations.CollectionFillModeEnum Implements IFillControlItem.FillMode
    Get
      Return _FillMode
    End Get
    Set(ByVal Value As Enumerations.CollectionFillModeEnum)
      _FillMode = Value
    End Set
  End Property

  Public Property Filter() As IFilter Implements IFillControlItem.Filter
    Get
      If _Filter Is Nothing Then
        ' The schema is taken at first read. If the path does not resolve, TargetSchema is Nothing
        ' and the new filter has no schema.
        _Filter = New Filter(TargetSchema)
      End If
      Return _Filter
    End Get
    Set(ByVal Value As IFilter)
      _Filter = Value
    End Set
  End Property

  Public Property Sort() As ISortPropertyInfoCollection Implements IFillControlItem.Sort
    Get
      If _Sort Is Nothing Then
        _Sort = New SortPropertyInfoCollection
      End If
      Return _Sort
    End Get
    Set(ByVal Value As ISortPropertyInfoCollection)
      _Sort = Value
    End Set
  End Property

  Public Property PreFetch() As Boolean Implements API.Core.IFillControlItem.PreFetch
    Get
      Return _PreFetch
    End Get
    Set(ByVal Value As Boolean)
      _PreFetch = Value
    End Set
  End Property
End Class

End Namespace
