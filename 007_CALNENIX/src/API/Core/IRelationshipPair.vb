' Declares one pairing of a source and a target property, by name and as IValuePropertyInfo, with
' a join-key flag and a value propagation rule.
Namespace API.Core
Public Interface IRelationshipPair
    Property SourcePropertyName() As String
    Property TargetPropertyName() As String

    Property SourceProperty() As IValuePropertyInfo
    Property TargetProperty() As IValuePropertyInfo

    Property IsJoinKey() As Boolean
    Property ValuePropogationRule() As Enumerations.ValuePropogationFlags
End Interface
End Namespace
