' Links a property on a source collection to a property on a target collection, with a join-key
' flag and a value-propagation rule. A pair can be built from property names alone or from
' property info objects already in hand. When a property info is missing, the Source and Target
' getters ask the owning Relationship to resolve its schema the first time they are read.
' Schema.RelatedFields assigns that owning Relationship while it walks each list property's pairs,
' so by-name pairs depend on that scan having run.
Imports CALNENIX.Enumerations

Namespace API.Core
	<Serializable()> Public Class RelationshipPair
		Implements IRelationshipPair

#Region "Private Variables"
		Private _SourcePropertyName As String
		Private _TargetPropertyName As String
		Private _SourceProperty As IValuePropertyInfo
		Private _TargetProperty As IValuePropertyInfo
		Private _IsJoinKey As Boolean
		Private _ValuePropogationRule As ValuePropogationFlags
		Private _Relationship As Relationship
#End Region

#Region "Constructor"
		Public Sub New()
		End Sub

		''' <summary>
		''' Name-only pairs default to a join key with no value propagation, and their property
		''' infos stay Nothing until resolved.
		''' </summary>
		Public Sub New(ByVal SourcePropertyName As String, ByVal TargetPropertyName As String)
			_SourcePropertyName = SourcePropertyName
			_TargetPropertyName = TargetPropertyName
			_IsJoinKey = True
			_ValuePropogationRule = ValuePropogationFlags.DoNothing
		End Sub

		Public Sub New(ByVal SourcePropertyName As String, ByVal TargetPropertyName As String, ByVal IsJoinKey As Boolean, Optional ByVal ValuePropogationRule As ValuePropogationFlags = ValuePropogationFlags.DoNothing)
			_SourcePropertyName = SourcePropertyName
			_TargetPropertyName = TargetPropertyName
			_IsJoinKey = IsJoinKey
			_ValuePropogationRule = ValuePropogationRule
		End Sub

		''' <summary>
		''' The second parameter, despite its name, becomes the target property.
		''' </summary>
		Public Sub New(ByVal SourceProperty As IValuePropertyInfo, ByVal IValuePropertyInfo As IValuePropertyInfo)
			_SourceProperty = SourceProperty
			_TargetProperty = IValuePropertyInfo
			_IsJoinKey = True
			_ValuePropogationRule = ValuePropogationFlags.DoNothing
		End Sub

		Public Sub New(ByVal SourceProperty As IValuePropertyInfo, ByVal TargetProperty As IValuePropertyInfo, ByVal IsJoinKey As Boolean, ByVal ValuePropogationRule As ValuePropogationFlags)
			_SourceProperty = SourceProperty
			_TargetProperty = TargetProperty
			_IsJoinKey = IsJoinKey
			_ValuePropogationRule = ValuePropogationRule
		End Sub
#End Region

#Region "Public Properties"
		Public Property IsJoinKey As Boolean Implements IRelationshipPair.IsJoinKey
			Get
				Return _IsJoinKey
			End Get
			Set(value As Boolean)
				_IsJoinKey = value
			End Set
		End Property

		''' <summary>
		''' When the field is unset, Relationship must already be assigned, because the getter calls
		''' into it. The field is read again after EnsureSchema, so a value set on this pair during
		''' that call is what gets returned.
		''' </summary>
		Public Property SourceProperty As IValuePropertyInfo Implements IRelationshipPair.SourceProperty
			Get
				If _SourceProperty Is Nothing Then
					Relationship.EnsureSchema()
				End If
				Return _SourceProperty
			End Get
			Set(value As IValuePropertyInfo)
				_SourceProperty = value
			End Set
		End Property

		Public Property TargetProperty As IValuePropertyInfo Implements IRelationshipPair.TargetProperty
			Get
				If _TargetProperty Is Nothing Then
					Relationship.EnsureSchema()
				End If
				Return _TargetProperty
			End Get
			Set(value As IValuePropertyInfo)
				_TargetProperty = value
			End Set
		End Property

		Public Property ValuePropogationRule As ValuePropogationFlags Implements IRelationshipPair.ValuePropogationRule
			Get
				Return _ValuePropogationRule
			End Get
			Set(value As ValuePropogationFlags)
				_ValuePropogationRule = value
			End Set
		End Property

		Public Property SourcePropertyName As String Implements IRelationshipPair.SourcePropertyName
			Get
				Return _SourcePropertyName
			End Get
			Set(value As String)
				_SourcePropertyName = value
			End Set
		End Property

		Public Property TargetPropertyName As String Implements IRelationshipPair.TargetPropertyName
			Get
				Return _TargetPropertyName
			End Get
			Set(value As String)
				_TargetPropertyName = value
			End Set
		End Property

		''' <summary>
		''' Set by Schema.RelatedFields to the list property's relationship that owns this pair.
		''' </summary>
		Public Property Relationship As Relationship
			Get
				Return _Relationship
			End Get
			Set(value As Relationship)
				_Relationship = value
			End Set
		End Property
#End Region

	End Class
End Namespace
