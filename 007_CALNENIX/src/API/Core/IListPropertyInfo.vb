' Metadata for a list-valued property: occurrence bounds, flags for automatic create, update and
' remove, and its relationship.
Namespace API.Core

    Public Interface IListPropertyInfo
        Inherits IPropertyInfo

#Region " Properties "

        Property MinOccurs() As Integer
        Property MaxOccurs() As Integer
        Property AutoCreate() As Boolean
        Property AutoUpdate() As Boolean
        Property AutoRemove() As Boolean
        Property Relationship() As IRelationship
#End Region

    End Interface

End Namespace
