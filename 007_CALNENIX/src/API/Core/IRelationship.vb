' Declares a relationship between a source and a target schema as a collection of
' IRelationshipPair join pairs. It carries minimum and maximum occurrence bounds, auto insert,
' update and delete flags, and a relationship type. GetJoinClause builds join text, and
' GetJoinClase builds it for given parent and child aliases.
Imports CALNENIX.Enumerations

Namespace API.Core
Public Interface IRelationship
    Inherits Collections.ICollection

    Property TargetCollectionInterface() As System.Type
    Property SourceSchema() As ISchema
    Property TargetSchema() As ISchema
    Property MinOccurs() As Integer
    Property MaxOccurs() As Integer
    Property AutoInsert() As Boolean
    Property AutoUpdate() As Boolean
    Property AutoDelete() As Boolean
    Property SchemaResolved() As Boolean
    Property RelationshipType() As RelationshipTypeEnum
    Property PropertyInfo() As ListPropertyInfo
#Region " Method Definitions "
    Function Add(ByVal Item As IRelationshipPair) As Integer
    Sub Remove(ByVal Item As IRelationshipPair)
    Function GetJoinClause() As String
    Function GetJoinClase(ByVal parentAlias As String, ByVal childAlias As String) As String
#End Region

End Interface
End Namespace
