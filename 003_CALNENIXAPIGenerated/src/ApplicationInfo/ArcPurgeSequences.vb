' Holds and loads lists of ArcPurgeSequence rows and defines how they map to the
' ARC_PURGE_SEQUENCE table. InitializeClass records the list and item interfaces and resolves
' their concrete types through App. InitializeSchema then builds a schema of nine properties, with
' their columns, limits and key positions, before registering it in Schemas. The three key
' properties also serve as the criteria of the typed Fill, which resets the shared Filter before
' calling the inherited Fill. PropertyDescriptors defers to the item type's own descriptor method
' when it has one.
Imports System.Runtime.Serialization
Imports System.ComponentModel

Imports CALNENIX.API.Core
Imports CALNENIX.API.ApplicationInfo
Imports Enumerations = CALNENIX.Enumerations
Namespace ApplicationInfo
<Serializable()>
<Description("A collection of Arc Purge Sequence objects")>
<ListBindable(True)>
<Bindable(True)>
Public Class ArcPurgeSequences
	Inherits BusinessObjectCollection
	Implements IArcPurgeSequences
	Public Sub New()

	End Sub
	Public Sub New(OrgId As String, OrgUnitId As String)
		MyBase.New(OrgId, OrgUnitId)
	End Sub
	Public Sub New(Name As String, ParentObject As IBusinessObject)
		MyBase.New(Name, ParentObject)
	End Sub
	Public Sub New(info As SerializationInfo, context As StreamingContext)
		MyBase.New(info, context)
	End Sub
	Protected Overrides Sub InitializeClass()
		' A Name given through a constructor is kept, and the class name is used only when none
		' was set.
		If Name.Length = 0 Then Name = "ArcPurgeSequences"
		Me.CALNENIXNamespace = Enumerations.NamespaceEnum.ApplicationInfo
		_ListInterface = GetType(IArcPurgeSequences)
		' The concrete types come from the interfaces, so the list works with whatever item class
		' App has registered for IArcPurgeSequence.
		_ListType = App.GetAPITypeForInterface(_ListInterface)
		_ItemInterface = GetType(IArcPurgeSequence)
		_ItemType = App.GetAPITypeForInterface(_ItemInterface)
	End Sub
	Default Public Shadows ReadOnly Property Item(nIndex As Integer) As IArcPurgeSequence
		Get
			' An out-of-range index, such as -1 or Items.Count, returns Nothing instead of
			' throwing, so callers must check the result.
			If nIndex >= 0 And nIndex < Items.Count Then
				Return CType(MyBase.Item(nIndex), IArcPurgeSequence)
			Else
				Return Nothing
			End If
		End Get
	End Property
	Public Overridable Overloads Sub Fill(ApplicationName As String, TableName As String, RelatedKeyColumn As String)
		' Reset runs first so that criteria from an earlier call do not remain in the shared
		' Filter.
		Filter.Reset()
		' These filter names match the schema properties with KeyPosition 1 to 3, so the three
		' arguments together supply the whole key.
		Filter.Add("ApplicationName", ApplicationName)
		Filter.Add("TableName", TableName)
		Filter.Add("RelatedKeyColumn", RelatedKeyColumn)
		Fill()
	End Sub

	Public Overloads Function Add(Item As IArcPurgeSequence) As Integer
		MyBase.Add(CType(Item, IBusinessObject))
		' Count - 1 is the index of the last item. If the base Add appends, adding to a list of
		' three returns 3.
		Return Count - 1
	End Function
	Public Overloads Function AddNew() As IArcPurgeSequence
		Return CType(MyBase.AddNew, IArcPurgeSequence)
	End Function

	Public Overloads Function CreateNew() As IArcPurgeSequence
		Dim NewObject As IBusinessObject
		NewObject = MyBase.BaseCreateNew()
		' The object from BaseCreateNew is flagged as new. Unlike AddNew, nothing in this method
		' places it in the list.
		NewObject.IsNewObjectFlag = True
		Return CType(NewObject, IArcPurgeSequence)
	End Function
	Public Overloads Sub Remove(Item As IArcPurgeSequence)
		MyBase.Remove(CType(Item, IBusinessObject))
	End Sub

	''' <summary>
	''' Each property is fully configured before CurrentSchema.Add, and the schema is registered in
	''' Schemas only after all nine have been added.
	''' </summary>
	Protected Overrides Sub InitializeSchema()
		Dim CurrentSchema As ISchema =   New Schema
		CurrentSchema.Name = _ListInterface.FullName
		CurrentSchema.ItemCaption = "Arc Purge Sequence"
		' TableName together with DatabaseObjectType.Table points the schema at the
		' ARC_PURGE_SEQUENCE table itself rather than a view.
		CurrentSchema.TableName = "ARC_PURGE_SEQUENCE"
		CurrentSchema.DatabaseObjectType = DatabaseObjectTypeEnum.Table

		Dim propApplicationName As StringValuePropertyInfo  = New StringValuePropertyInfo 
		With propApplicationName
			.Name  = "ApplicationName"
			.ColumnName = "APPLICATION_NAME"
			.Type = GetType(String)
			.PropertyType = Enumerations.PropertyTypeEnum.DataProperty
			.Caption = "Application Name"
			.Description = "Application Name"
			.IsValueType = True
			.IsRequired = True
			' KeyPosition 1, 2 and 3 on ApplicationName, TableName and RelatedKeyColumn form the
			' composite key that the typed Fill filters on.
			.KeyPosition = 1
			' The string literal is converted at run time, giving a MaxLength of 12 characters.
			' The same pattern sets 50 and 255 below.
			.MaxLength = CType("12",Integer)
			' UpperCase capitalization is set on this key and on the AddedBy and ChangedBy user
			' ids.
			.Capitalization = Enumerations.CapitalizationRuleEnum.UpperCase
			.AccessModifier = Enumerations.AccessModifiers.PublicScope
			.TypeRef = "APPLICATION_CODE"

		End With
		CurrentSchema.Add(CType(propApplicationName,IPropertyInfo))

		Dim propTableName As StringValuePropertyInfo  = New StringValuePropertyInfo 
		With propTableName
			.Name  = "TableName"
			.ColumnName = "TABLE_NAME"
			.Type = GetType(String)
			.PropertyType = Enumerations.PropertyTypeEnum.DataProperty
			.Caption = "Table Name"
			.Description = "Table Name"
			.IsValueType = True
			.IsRequired = True
			.KeyPosition = 2
			.MaxLength = CType("50",Integer)
			.AccessModifier = Enumerations.AccessModifiers.PublicScope
			.TypeRef = "MEDIUM_DESCRIPTION"

		End With
		CurrentSchema.Add(CType(propTableName,IPropertyInfo))

		Dim propRelatedKeyColumn As StringValuePropertyInfo  = New StringValuePropertyInfo 
		With propRelatedKeyColumn
			.Name  = "RelatedKeyColumn"
			.ColumnName = "RELATED_KEY_COLUMN"
			.Type = GetType(String)
			.PropertyType = Enumerations.PropertyTypeEnum.DataProperty
			.Caption = "Related Key Column"
			.Description = "Related Key Column"
			.IsValueType = True
			.IsRequired = True
			.KeyPosition = 3
			.MaxLength = CType("255",Integer)
			.AccessModifier = Enumerations.AccessModifiers.PublicScope
			.TypeRef = "LONG_DESCRIPTION"

		End With
		CurrentSchema.Add(CType(propRelatedKeyColumn,IPropertyInfo))

		Dim propTableSeqNumber As LongValuePropertyInfo  = New LongValuePropertyInfo 
		With propTableSeqNumber
			.Name  = "TableSeqNumber"
			.ColumnName = "TABLE_SEQ_NO"
			.Type = GetType(Long)
			.PropertyType = Enumerations.PropertyTypeEnum.DataProperty
			.Caption = "Table Sequence"
			.Description = "Table Seq Number"
			.IsValueType = True
			.IsRequired = True
			' The bounds allow 18 digits on either side of zero, which fits inside Long, so these
			' conversions cannot overflow.
			.MinValue = CType("-999999999999999999",Long)
			.MaxValue = CType("999999999999999999",Long)
			.AccessModifier = Enumerations.AccessModifiers.PublicScope
			.TypeRef = "numeric"

		End With
		CurrentSchema.Add(CType(propTableSeqNumber,IPropertyInfo))

		Dim propAddedBy As StringValuePropertyInfo  = New StringValuePropertyInfo 
		With propAddedBy
			.Name  = "AddedBy"
			.ColumnName = "ADDOPER"
			.Type = GetType(String)
			.PropertyType = Enumerations.PropertyTypeEnum.DataProperty
			.Caption = "Added By"
			.Description = "Added By"
			.IsValueType = True
			.IsRequired = True
			.MaxLength = CType("20",Integer)
			.Capitalization = Enumerations.CapitalizationRuleEnum.UpperCase
			.AccessModifier = Enumerations.AccessModifiers.PublicScope
			.TypeRef = "USER_ID"

		End With
		CurrentSchema.Add(CType(propAddedBy,IPropertyInfo))

		Dim propAddedOn As DateValuePropertyInfo  = New DateValuePropertyInfo 
		With propAddedOn
			.Name  = "AddedOn"
			.ColumnName = "ADDDATE"
			.Type = GetType(DateTime)
			.PropertyType = Enumerations.PropertyTypeEnum.DataProperty
			.Caption = "Added On"
			.Description = "Added On"
			.IsValueType = True
			.IsRequired = True
			' Date.Today is read once, when the schema is built, so this default is the date of
			' that moment, not of each new record.
			.DefaultValue = Date.Today.Date
			.AccessModifier = Enumerations.AccessModifiers.PublicScope
			.TypeRef = "datetime"

		End With
		CurrentSchema.Add(CType(propAddedOn,IPropertyInfo))

		Dim propChangedBy As StringValuePropertyInfo  = New StringValuePropertyInfo 
		' ChangedBy and ChangedOn are the only two properties without IsRequired, so they can be
		' left unset.
		With propChangedBy
			.Name  = "ChangedBy"
			.ColumnName = "MODOPER"
			.Type = GetType(String)
			.PropertyType = Enumerations.PropertyTypeEnum.DataProperty
			.Caption = "Changed By"
			.Description = "Changed By"
			.IsValueType = True
			.MaxLength = CType("20",Integer)
			.Capitalization = Enumerations.CapitalizationRuleEnum.UpperCase
			.AccessModifier = Enumerations.AccessModifiers.PublicScope
			.TypeRef = "USER_ID"

		End With
		CurrentSchema.Add(CType(propChangedBy,IPropertyInfo))

		Dim propChangedOn As DateValuePropertyInfo  = New DateValuePropertyInfo 
		With propChangedOn
			.Name  = "ChangedOn"
			.ColumnName = "MODDATE"
			.Type = GetType(DateTime)
			.PropertyType = Enumerations.PropertyTypeEnum.DataProperty
			.Caption = "Changed On"
			.Description = "Changed On"
			.IsValueType = True
			.AccessModifier = Enumerations.AccessModifiers.PublicScope
			.TypeRef = "datetime"

		End With
		CurrentSchema.Add(CType(propChangedOn,IPropertyInfo))

		Dim propConcurrencyId As LongValuePropertyInfo  = New LongValuePropertyInfo 
		With propConcurrencyId
			.Name  = "ConcurrencyId"
			.ColumnName = "CONCURRENCY_ID"
			.Type = GetType(Long)
			.PropertyType = Enumerations.PropertyTypeEnum.DataProperty
			.Caption = "Concurrency Id"
			.Description = "Concurrency Id"
			.IsValueType = True
			.IsRequired = True
			' A new record starts with ConcurrencyId 0, inside the twelve-digit bounds set next.
			.DefaultValue = 0
			.MinValue = CType("-999999999999",Long)
			.MaxValue = CType("999999999999",Long)
			.AccessModifier = Enumerations.AccessModifiers.PublicScope
			.TypeRef = "CONCURRENCY_ID"

		End With
		CurrentSchema.Add(CType(propConcurrencyId,IPropertyInfo))

		Me.Schemas.Add(CurrentSchema)
	End Sub

	''' <summary>
	''' Reflection looks for a public Shared PropertyDescriptors on the resolved item type.
	''' FlattenHierarchy lets it also find one declared on a base class. ArcPurgeSequence declares
	''' one that filters and sorts.
	''' </summary>
	Public Shared Shadows Function PropertyDescriptors() As PropertyDescriptorCollection
		Dim APIType As Type = App.GetAPITypeForInterface(GetType(IArcPurgeSequence))

		Dim method As System.Reflection.MethodInfo = APIType.GetMethod("PropertyDescriptors", System.Reflection.BindingFlags.Static Or System.Reflection.BindingFlags.Public Or System.Reflection.BindingFlags.FlattenHierarchy)

		' Without such a method, the plain TypeDescriptor list is returned, with no Bindable
		' filter and no custom order.
		If method Is Nothing Then
			Return TypeDescriptor.GetProperties(APIType)
		Else
			' Invoke receives Nothing as the target because the method is Shared, and Nothing as
			' the arguments because it takes no parameters.
			Return method.Invoke(Nothing, Nothing)
		End If
	End Function

End Class
End Namespace
