' Describes a collection's properties, its table name and its column mapping, and builds filtered
' views of its property list on demand. Each derived list (custom, value, code, key, unique,
' autonumbered and relationship properties) is built from the inherited List the first time it is
' read, then cached in a field. Properties added after that first read never show up in the view.
' Several views chain: the code, key and autonumbered lists filter ValueProperties, and
' RelatedFields walks Relationships, linking each RelationshipPair back to its relationship and
' its source property. Find and FindAll resolve dotted paths by hopping through a relationship to
' the target collection's schema, and resolve that relationship's schemas first when needed.
Imports System.ComponentModel
Imports CALNENIX.API.Core.Query
Imports CALNENIX.Enumerations

Namespace API.Core

	''' <summary>
	''' Defines the structure of a collection of items.
	''' </summary>
	<Serializable()> _
	Public Class Schema
		Inherits PropertyInfoList
		Implements ISchema

#Region "Private Variables"

		Private _Name As String
		Private _TableName As String
		Private _PrefetchSchemas As String
		Private _ItemCaption As String
		Private _CustomProperties As IPropertyInfoList
		Private _CodeProperties As IPropertyInfoList
		Private _PrimaryKey As IPropertyInfoList
		Private _ValueProperties As IPropertyInfoList
		Private _Relationships As IPropertyInfoList
		Private _PropertyDescriptors As PropertyDescriptorCollection
		Private _RelatedFields As Specialized.StringCollection
		Private _UniqueProperties As IPropertyInfoList
		Private _UniqueConstraints As IPropertyInfoListCollection
		Private _RelatedCodeProperties As Specialized.StringCollection
		Private _AutoNumberedProperties As IPropertyInfoList
		Private _DatabaseObjectType As DatabaseObjectTypeEnum
		Private _PriorityOneColumnList As ArrayList
		Private _PriorityTwoColumnList As ArrayList
		Private _PriorityThreeColumnList As ArrayList
		Private _UsePrimarySearchGroup As Boolean
#End Region

#Region "Constructors"
		Sub New()
			MyBase.New()

			' Points the inherited schema reference at this instance, so the list is its own
			' owning schema and Find's use of Schema refers back here.
			_Schema = Me
		End Sub
#End Region

#Region "Public Properties"


		Public Property DatabaseObjectType As DatabaseObjectTypeEnum Implements ISchema.DatabaseObjectType
			Get
				Return _DatabaseObjectType
			End Get
			Set(value As DatabaseObjectTypeEnum)
				_DatabaseObjectType = value
			End Set
		End Property
		''' <summary>
		''' Returns a collection of all custom properties.
		''' </summary>
		Public ReadOnly Property CustomProperties() As IPropertyInfoList Implements ISchema.CustomProperties
			Get
				' Drawn from the full List, not ValueProperties, so custom properties without a
				' column are included. LoadCustomProperties does nothing before the filter runs.
				If _CustomProperties Is Nothing Then
					LoadCustomProperties()

					_CustomProperties = New PropertyInfoList(Me)
					For Each Property_Info As IPropertyInfo In List
						If Property_Info.IsCustom Then
							_CustomProperties.Add(Property_Info)
						End If
					Next
				End If
				Return _CustomProperties
			End Get
		End Property


		''' <summary>
		''' Each priority's column list is built once and cached. High and Normal each have their
		''' own cache. Every other priority value shares the third cache, which is filled from the
		''' first such priority requested.
		''' </summary>
		Public Function GetPriorityBasedColumnList(priority As DatabasePropertyLoadPriority) As ArrayList Implements ISchema.GetPriorityBasedColumnList
			Select Case priority
				Case DatabasePropertyLoadPriority.High
					If _PriorityOneColumnList Is Nothing Then _PriorityOneColumnList = BuildSelectColumnList(priority)
					Return _PriorityOneColumnList
				Case DatabasePropertyLoadPriority.Normal
					If _PriorityTwoColumnList Is Nothing Then _PriorityTwoColumnList = BuildSelectColumnList(priority)
					Return _PriorityTwoColumnList
				Case Else
					If _PriorityThreeColumnList Is Nothing Then _PriorityThreeColumnList = BuildSelectColumnList(priority)
					Return _PriorityThreeColumnList
			End Select
		End Function

		''' <summary>
		''' Collects column names of value properties whose fill priority matches exactly, in
		''' ValueProperties order.
		''' </summary>
		Private Function BuildSelectColumnList(priority As DatabasePropertyLoadPriority) As ArrayList
			Dim _tempList As ArrayList = New ArrayList()
			For Each property_Info As IValuePropertyInfo In Me.ValueProperties()
				If property_Info.DatabaseFillPriority = priority Then _tempList.Add(property_Info.ColumnName)
			Next
			Return _tempList
		End Function

		''' <summary>
		''' Returns a collection of all code properties.
		''' </summary>
		Public ReadOnly Property CodeProperties() As IPropertyInfoList Implements ISchema.CodeProperties
			Get
				' Code properties are taken from ValueProperties, so only entries that passed its
				' IsValueType and non-empty ColumnName test can appear here.
				If _CodeProperties Is Nothing Then
					_CodeProperties = New PropertyInfoList(Me)
					For Each Property_Info As IPropertyInfo In ValueProperties
						If Property_Info.PropertyType = PropertyTypeEnum.Code Then
							_CodeProperties.Add(Property_Info)
						End If
					Next
				End If
				Return _CodeProperties
			End Get
		End Property

		''' <summary>
		''' Gets/Sets the name.
		''' </summary>
		Public Property Name() As String Implements ISchema.Name
			Get
				Return _Name
			End Get
			Set(ByVal Value As String)
				_Name = Value
			End Set
		End Property

		''' <summary>
		''' Gets/Sets the item caption.
		''' </summary>
		Public Property ItemCaption() As String Implements ISchema.ItemCaption
			Get
				Return _ItemCaption
			End Get
			Set(ByVal Value As String)
				_ItemCaption = Value
			End Set
		End Property

		''' <summary>
		''' Returns a collection of all primary key columns.
		''' </summary>
		Public ReadOnly Property PrimaryKey() As IPropertyInfoList Implements ISchema.PrimaryKey
			Get
				' Any KeyPosition above zero marks a key column. Order follows the property list,
				' not KeyPosition: properties listed with positions 2 then 1 stay in that order.
				If _PrimaryKey Is Nothing Then
					_PrimaryKey = New PropertyInfoList(Me)
					For Each Value_Property As IValuePropertyInfo In ValueProperties
						If Value_Property.KeyPosition > 0 Then
							_PrimaryKey.Add(Value_Property)
						End If
					Next
				End If

				Return _PrimaryKey
			End Get
		End Property


		''' <summary>
		''' Reading this has side effects, once per schema because of the cache. It gives each pair
		''' its owning relationship, and it registers the pair in its source property's
		''' AffectedRelationships. The collection itself holds distinct source property names. The
		''' field is assigned before the loop runs, so if the exception below is thrown, the partly
		''' filled collection stays cached and later reads return it without scanning again.
		''' </summary>
		Public ReadOnly Property RelatedFields() As Specialized.StringCollection
			Get
				If _RelatedFields Is Nothing Then
					_RelatedFields = New Specialized.StringCollection
					For Each ListPropertyInfo As ListPropertyInfo In Relationships
						For Each RelationshipPair As RelationshipPair In ListPropertyInfo.Relationship
							If Not _RelatedFields.Contains(RelationshipPair.SourcePropertyName) Then
								_RelatedFields.Add(RelationshipPair.SourcePropertyName)
							End If

							'Set the relationship
							RelationshipPair.Relationship = ListPropertyInfo.Relationship

							'Add this relationship to the source property's AffectedRelationships collection
							Dim sourceProperty As PropertyInfo = Me(RelationshipPair.SourcePropertyName)
							' The source property name is looked up in this schema's own list. A
							' missing name is treated as a critical configuration error.
							If sourceProperty Is Nothing Then
								Throw New CALNENIX.Exceptions.CalnenixException(String.Format("Source property '{0}' specified on related pairs for list property relationship '{1}' on collection '{2}' does not exist.", RelationshipPair.SourcePropertyName, ListPropertyInfo.Name, ListPropertyInfo.Schema.Name), CALNENIX.Exceptions.CALNENIXExceptionSeverityLevel.Critical)
							Else
								sourceProperty.AffectedRelationships.Add(RelationshipPair)
							End If
						Next
					Next
				End If

				Return _RelatedFields
			End Get
		End Property

		''' <summary>
		''' Returns a collection of all relationships.
		''' </summary>
		Public ReadOnly Property Relationships() As IPropertyInfoList Implements ISchema.Relationships
			Get
				' Every non-value property counts as a relationship. RelatedFields casts each one
				' to ListPropertyInfo.
				If _Relationships Is Nothing Then
					_Relationships = New PropertyInfoList(Me)
					For Each Property_Info As IPropertyInfo In List
						If Not Property_Info.IsValueType Then
							_Relationships.Add(Property_Info)
						End If
					Next
				End If

				Return _Relationships
			End Get
		End Property

		''' <summary>
		''' Gets/Sets the table name.
		''' </summary>
		Public Property TableName() As String Implements ISchema.TableName
			Get
				Return _TableName
			End Get
			Set(ByVal Value As String)
				_TableName = Value
			End Set
		End Property

		Public Property PrefetchSchemas() As String Implements ISchema.PrefetchSchemas
			Get
				Return _PrefetchSchemas
			End Get
			Set(ByVal Value As String)
				_PrefetchSchemas = Value
			End Set
		End Property

		''' <summary>
		''' Returns a collection of all value properties.
		''' </summary>
		Public ReadOnly Property ValueProperties() As IPropertyInfoList Implements ISchema.ValueProperties
			Get
				If _ValueProperties Is Nothing Then
					_ValueProperties = New PropertyInfoList(Me)
					For Each Property_Info As IPropertyInfo In List
						' Each value-type property must be a ValuePropertyInfo for this cast. The
						' VB string comparison treats Nothing as empty, so properties with a
						' Nothing or empty column are left out.
						If Property_Info.IsValueType AndAlso DirectCast(Property_Info, ValuePropertyInfo).ColumnName <> "" Then
							_ValueProperties.Add(Property_Info)
						End If
					Next
				End If

				Return _ValueProperties
			End Get
		End Property


		Public ReadOnly Property UniqueProperties As IPropertyInfoList Implements ISchema.UniqueProperties
			Get
				If _UniqueProperties Is Nothing Then
					_UniqueProperties = New PropertyInfoList(Me)
					For Each Property_Info As IPropertyInfo In List
						' Taken from the full List, so unique value properties are included even
						' when they have no column.
						If Property_Info.IsValueType AndAlso DirectCast(Property_Info, IValuePropertyInfo).Unique Then
							_UniqueProperties.Add(Property_Info)
						End If
					Next
				End If

				Return _UniqueProperties
			End Get
		End Property


		Public ReadOnly Property UniqueConstraints As IPropertyInfoListCollection Implements ISchema.UniqueConstraints
			Get
				If _UniqueConstraints Is Nothing Then
					' Starts empty. Nothing in this class adds constraints; callers fill the
					' collection.
					_UniqueConstraints = New PropertyInfoListCollection
				End If

				Return _UniqueConstraints
			End Get
		End Property

		''' <summary>
		''' Returns a collection of all code properties.
		''' </summary>
		Public ReadOnly Property RelatedCodeProperties() As Specialized.StringCollection Implements ISchema.RelatedCodeProperties
			Get
				' For each code property parameter that references a column, the upper-cased value
				' is looked up through Column, first among code properties and then among value
				' properties. For example, a parameter with value qty is looked up as QTY. The
				' matched property's name is recorded once here, and the referencing code
				' property's name is appended to that property's RelatedCodes. Parameters that
				' match nothing are ignored.
				If _RelatedCodeProperties Is Nothing Then
					_RelatedCodeProperties = New Specialized.StringCollection
					For Each Code_Property As CodePropertyInfo In CodeProperties
						For Each parameter As ICodeParameter In Code_Property.Parameters
							If parameter.IsColumnReference Then
								'First try code properties.
								Dim Property_Info As PropertyInfo = CodeProperties.Column(parameter.Value.ToUpper)
								If Property_Info Is Nothing Then
									'If not found, try value properties.
									Property_Info = ValueProperties.Column(parameter.Value.ToUpper)
								End If

								If Property_Info IsNot Nothing Then
									If Not _RelatedCodeProperties.Contains(Property_Info.Name) Then
										_RelatedCodeProperties.Add(Property_Info.Name)
									End If
									Property_Info.RelatedCodes.Add(Code_Property.Name)
								End If
							End If
						Next
					Next
				End If
				Return _RelatedCodeProperties
			End Get
		End Property

		''' <summary>
		''' Returns a collection of autonumbered value properties.
		''' </summary>
		Public ReadOnly Property AutoNumberedProperties() As IPropertyInfoList Implements ISchema.AutoNumberedProperties
			Get
				If _AutoNumberedProperties Is Nothing Then
					_AutoNumberedProperties = New PropertyInfoList(Me)
					For Each Property_Info As IValuePropertyInfo In ValueProperties
						If Property_Info.IsAutoNumbered Then
							_AutoNumberedProperties.Add(Property_Info)
						End If
					Next
				End If

				Return _AutoNumberedProperties
			End Get
		End Property
#End Region

#Region "Private Methods"
		''' <summary>
		''' Maps property name to column name for value and code properties. Empty column names are
		''' kept, and only Nothing is skipped. Hashtable.Add throws on a repeated property name.
		''' </summary>
		Protected Function GetPropertyToColumnMap() As Hashtable Implements ISchema.GetPropertyToColumnMap
			Dim Map As New Hashtable
			For Each Property_Info As IPropertyInfo In List
				Select Case Property_Info.PropertyType
					Case PropertyTypeEnum.Value
						If DirectCast(Property_Info, IValuePropertyInfo).ColumnName IsNot Nothing Then
							Map.Add(Property_Info.Name, DirectCast(Property_Info, IValuePropertyInfo).ColumnName)
						End If
					Case PropertyTypeEnum.Code
						If DirectCast(Property_Info, ICodePropertyInfo).ColumnName IsNot Nothing Then
							Map.Add(Property_Info.Name, DirectCast(Property_Info, ICodePropertyInfo).ColumnName)
						End If
				End Select
			Next
			Return Map
		End Function
#End Region

#Region "Friend Methods"
		''' <summary>
		''' Reverse of GetPropertyToColumnMap. Two properties sharing one column make Hashtable.Add
		''' throw an ArgumentException.
		''' </summary>
		Function GetColumnToPropertyMap() As Hashtable Implements ISchema.GetColumnToPropertyMap
			Dim Map As New Hashtable
			For Each Property_Info As IPropertyInfo In List
				Select Case Property_Info.PropertyType
					Case PropertyTypeEnum.Value
						If DirectCast(Property_Info, IValuePropertyInfo).ColumnName IsNot Nothing Then
							Map.Add(DirectCast(Property_Info, IValuePropertyInfo).ColumnName, Property_Info.Name)
						End If
					Case PropertyTypeEnum.Code
						If DirectCast(Property_Info, ICodePropertyInfo).ColumnName IsNot Nothing Then
							Map.Add(DirectCast(Property_Info, ICodePropertyInfo).ColumnName, Property_Info.Name)
						End If
				End Select
			Next
			Return Map
		End Function

#End Region

#Region "Public Methods"
		''' <summary>
		''' Builds an empty DataTable with one column per value property. Required properties
		''' disallow DBNull, and key columns become the table's primary key.
		''' </summary>
		Public Function CreateTable() As DataTable Implements ISchema.CreateTable
			Dim Table As New DataTable
			Dim Column As DataColumn
			Dim KeyColumns As ArrayList

			Table.TableName = _TableName
			KeyColumns = New ArrayList

			For Each Property_Info As IValuePropertyInfo In ValueProperties
				If Property_Info.IsValueType Then
					Column = New DataColumn
					With Column
						.ColumnName = Property_Info.ColumnName
						.DataType = Property_Info.Type
						.DefaultValue = Property_Info.DefaultValue
						.AllowDBNull = Not Property_Info.IsRequired
						.Caption = .Caption

						If Property_Info.KeyPosition > 0 Then
							KeyColumns.Add(Column)
						End If
					End With

					Table.Columns.Add(Column)
				End If

				' The primary key is reassigned on each pass as key columns accumulate, so the
				' final key is every key column in list order.
				If KeyColumns.Count > 0 Then
					Table.PrimaryKey = KeyColumns.ToArray(GetType(DataColumn))
				End If
			Next
			Return Table
		End Function

#End Region

#Region "Helper Methods"

		Private Sub LoadCustomProperties()
			'Was used in the GENX Client for the "Custom Property".
			'No longer used today, so just leaving sub.
		End Sub

		''' <summary>
		''' Returns a PropertyInfo object based on path.
		''' </summary>
		Public Function Find(ByVal Path As String) As IPropertyInfo Implements ISchema.Find

			Dim Property_Info As IPropertyInfo = Nothing
			' The path splits into at most two parts: "Orders.Customer.Name" gives "Orders" and
			' "Customer.Name", and the remainder is searched recursively in the target schema.
			Dim Property_Path() As String = Path.Split(".".ToCharArray, 2)

			If Property_Path.Length = 1 Then
				' A path without dots is looked up directly in this schema's own list.
				Return MyBase.Item(Property_Path(0))
			Else
				'Path contains subproperties.

				'Locate the relationship named in the schema.
				Dim List_Property_Info As IListPropertyInfo = DirectCast(Schema.Relationships(Property_Path(0)), IListPropertyInfo)

				If List_Property_Info Is Nothing Then
					'Relationship does not exist
					Return Nothing
				Else
					Dim Relationship As IRelationship = List_Property_Info.Relationship

					'If the relationship schemas have not been resolved yet, then resolve them now.
					If Not Relationship.SchemaResolved Then
						Relationship.SourceSchema = Schema
						Relationship.TargetSchema = [Global].App.GetCollectionSchema(List_Property_Info.Relationship.TargetCollectionInterface)
					End If

					'Look for the first property.
					Property_Info = Relationship.TargetSchema.Find(Property_Path(1))
					' The found property is stamped with the target schema only when it has none,
					' so an owner that is already set is kept.
					If Property_Info IsNot Nothing AndAlso Property_Info.Schema Is Nothing Then
						Property_Info.Schema = Relationship.TargetSchema
					End If

				End If
			End If

			Return Property_Info
		End Function

		''' <summary>
		'''      The 'FindAll" method is just like "Find", except that FindAll searches for all properties 
		'''      including "value properties."  I added this mehod when I was extending the filtering
		'''      layer to support code properties so that a code property could be used instead of a
		'''      a regular value prop.  
		''' </summary>
		Public Function FindAll(ByVal Path As String) As IPropertyInfo Implements ISchema.FindAll

			Dim Property_Info As IPropertyInfo = Nothing
			Dim Property_Path() As String = Path.Split(".".ToCharArray, 2)

			If Property_Path.Length = 1 Then
				Return MyBase.Item(Property_Path(0))
			Else
				'Path contains subproperties.

				' Locate the relationship named in the schema.
				Dim List_Property_Info As IListPropertyInfo = DirectCast(Schema.Relationships(Property_Path(0)), IListPropertyInfo)

				If List_Property_Info Is Nothing Then
					'Relationship does not exist

					' Try to match the value property
					Property_Info = Schema(Property_Path(0))

					If Property_Info IsNot Nothing Then
						Dim ThisType As Type = Property_Info.Type
						Dim ThisSchema As ISchema = [Global].App.GetCollectionSchema(ThisType)
						If ThisSchema IsNot Nothing Then
							' Just pass it directly to the sub schema
							Return ThisSchema.FindAll(Property_Path(1))
						End If
						' A property whose type has no registered schema cannot hold
						' subproperties, so the path resolves to Nothing.
						Property_Info = Nothing
					End If

				Else
					Dim Relationship As IRelationship = List_Property_Info.Relationship

					'If the relationship schemas have not been resolved yet, then resolve them now.
					If Not Relationship.SchemaResolved Then
						Relationship.SourceSchema = Schema
						Relationship.TargetSchema = [Global].App.GetCollectionSchema(List_Property_Info.Relationship.TargetCollectionInterface)
					End If

					' Look for the first property.
					Property_Info = Relationship.TargetSchema.FindAll(Property_Path(1))
					If Property_Info IsNot Nothing Then
						If Property_Info.Schema Is Nothing Then
							Property_Info.Schema = Relationship.TargetSchema
						End If
					End If
				End If
			End If

			Return Property_Info
		End Function
#End Region

		''' <summary>
		''' Looks a property up by name in this schema's own list, without following dotted paths.
		''' </summary>
		Public ReadOnly Property PropertyInfo(ByVal Name As String) As IPropertyInfo Implements ISchema.PropertyInfo
			Get
				Return MyBase.Item(Name)
			End Get
		End Property

		''' <summary>
		''' Satisfies the interface by exposing the schema itself as its property list.
		''' </summary>
		Private ReadOnly Property OwnPropertyInfoList() As IPropertyInfoList Implements ISchema.PropertyInfoList
			Get
				Return Me
			End Get
		End Property

		Public Property UsePrimarySearchGroup As Boolean Implements ISchema.UsePrimarySearchGroup
			Get
				Return _UsePrimarySearchGroup
			End Get
			Set(value As Boolean)
				_UsePrimarySearchGroup = value
			End Set
		End Property

	End Class
End Namespace
