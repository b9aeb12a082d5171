' Fill settings for one property path: its target property and schema, prefetch flag, fill mode,
' filter and sort order.
Imports CALNENIX.Enumerations


Namespace API.Core

    Public Interface IFillControlItem
        ReadOnly Property PropertyPath() As String
        ReadOnly Property TargetProperty() As IPropertyInfo
        ReadOnly Property TargetSchema() As ISchema

        Property PreFetch() As Boolean
        Property FillMode() As CollectionFillModeEnum
        Property Filter() As IFilter
        Property Sort() As ISortPropertyInfoCollection
    End Interface

End Namespace
