' Holds a bindable list of ApplicationSfMap items and describes how they map to storage.
' InitializeClass resolves the list and item types from their interfaces. InitializeSchema builds
' the schema that ties each item property to a column of the APP_SF_MAP table and links
' ModelDetails as a child list. Fill narrows loading to one map by id through the inherited
' Filter, while typed wrappers over the inherited Add, AddNew, CreateNew, Remove and indexer cast
' between IBusinessObject and IApplicationSfMap. PropertyDescriptors hands off to the item type's
' own static method when one exists.
Imports System.Collections.Generic
Imports System.ComponentModel
Imports CALNENIX.API.Core

Namespace ApplicationInfo

	<Bindable(True), ListBindable(True), Serializable, Description("A collection of Application Sf Map objects")>
	Public Class ApplicationSfMaps
		Inherits BusinessObjectCollection
		Implements CALNENIX.API.ApplicationInfo.IApplicationSfMaps

		Public Sub New()
			MyBase.New()
		End Sub

		Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
			MyBase.New(OrgId, OrgUnitId)
		End Sub

		Public Sub New(ByVal Name As String, ByVal ParentObject As CALNENIX.API.Core.IBusinessObject)
			MyBase.New(Name, ParentObject)
		End Sub

		Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
			MyBase.New(info, context)
		End Sub

		Protected Overrides Sub InitializeClass()
			' Keeps a name already supplied through the Name/ParentObject constructor and falls
			' back to the class name only when it is empty.
			If Name.Length = 0 Then Name = "ApplicationSfMaps"
			CALNENIXNamespace = CALNENIX.Enumerations.NamespaceEnum.ApplicationInfo
			_ListInterface = GetType(CALNENIX.API.ApplicationInfo.IApplicationSfMaps)
			' The concrete list and item types come from GetAPITypeForInterface, so callers work
			' against the interfaces while the registered implementation is the type in use.
			_ListType = [Global].App.GetAPITypeForInterface(_ListInterface)
			_ItemInterface = GetType(CALNENIX.API.ApplicationInfo.IApplicationSfMap)
			_ItemType = [Global].App.GetAPITypeForInterface(_ItemInterface)
		End Sub

		Default Public Overloads ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.ApplicationInfo.IApplicationSfMap
			Get
				' Out-of-range indexes return Nothing instead of throwing: with three items,
				' indexes 0 to 2 return items, while -1 or 3 return Nothing.
				If nIndex >= 0 And nIndex < Items.Count Then
					Return CType(MyBase.Item(nIndex), CALNENIX.API.ApplicationInfo.IApplicationSfMap)
				End If
				Return Nothing
			End Get
		End Property

		Public Overridable Overloads Sub Fill(ByVal ApplicationSfMapId As Long)
			' Resets first so criteria from an earlier Fill are not combined with the new id;
			' Fill(42) loads with the single filter ApplicationSfMapId = "42", with the id passed
			' as text.
			Filter.Reset()
			Filter.Add("ApplicationSfMapId", CStr(ApplicationSfMapId))
			Fill()
		End Sub

		Public Function Add(ByVal Item As CALNENIX.API.ApplicationInfo.IApplicationSfMap) As Integer
			MyBase.Add(Item)
			' Returns Count - 1, the index of the last item; if the list held two items before the
			' call, the result is 2.
			Return Me.Count - 1
		End Function

		Public Shadows Function AddNew() As CALNENIX.API.ApplicationInfo.IApplicationSfMap
			' The DirectCast reaches BindingList(Of IBusinessObject).AddNew, which this Shadows
			' method hides; calling AddNew on Me would resolve back to this method.
			Return CType(DirectCast(Me, System.ComponentModel.BindingList(Of IBusinessObject)).AddNew(), CALNENIX.API.ApplicationInfo.IApplicationSfMap)
		End Function

		Public Shadows Function CreateNew() As CALNENIX.API.ApplicationInfo.IApplicationSfMap
			' Unlike AddNew, this goes through BaseCreateNew and sets IsNewObjectFlag to True
			' before casting to the item interface.
			Dim bo As IBusinessObject = MyBase.BaseCreateNew()
			bo.IsNewObjectFlag = True
			Return CType(bo, CALNENIX.API.ApplicationInfo.IApplicationSfMap)
		End Function

		Public Sub Remove(ByVal Item As CALNENIX.API.ApplicationInfo.IApplicationSfMap)
			MyBase.Remove(Item)
		End Sub

		''' <summary>
		''' Builds one Schema for the items and registers it in Schemas. Each PropertyInfo's Name
		''' matches the key the item class passes to Getter and Setter, and ColumnName gives the
		''' APP_SF_MAP column, so keep both in step when renaming a property.
		''' </summary>
		Protected Overrides Sub InitializeSchema()
			Dim bvpi As BooleanValuePropertyInfo
			Dim svpi As StringValuePropertyInfo
			Dim cpi As CodePropertyInfo
			Dim dvpi As DateValuePropertyInfo
			Dim lvpi As LongValuePropertyInfo

			Dim itemschema As ISchema
			Dim lepi As ListPropertyInfo

			itemschema = New Schema()
			' The schema is named after the list interface's full name, not the item interface's.
			itemschema.Name = _ListInterface.FullName
			itemschema.ItemCaption = "Application Sf Map"
			itemschema.TableName = "APP_SF_MAP"
			' CBool("False") evaluates to False.
			itemschema.UsePrimarySearchGroup = CBool("False")
			itemschema.DatabaseObjectType = CALNENIX.API.Core.DatabaseObjectTypeEnum.Table

			lvpi = New LongValuePropertyInfo
			With lvpi
				.Name = "ApplicationSfMapId"
				.ColumnName = "APP_SF_MAP_ID"
				.Type = GetType(Long)
				.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.RegularProperty
				.Caption = "Application Sf Map Id"
				.Description = "Application Sf Map Id"
				.IsValueType = True
				' Required, auto-numbered id at key position 1, limited to the range 0 to
				' 999999999999.
				.IsAutoNumbered = True
				.IsRequired = True
				.KeyPosition = 1
				.MinValue = 0L
				.MaxValue = 999999999999L
				.AccessModifier = CALNENIX.Enumerations.AccessModifiers.Regular_Access
				.TypeRef = "NUMERIC_ID"
			End With
			itemschema.Add(lvpi)

			svpi = New StringValuePropertyInfo
			With svpi
				.Name = "MapName"
				.ColumnName = "MAP_NAME"
				.Type = GetType(String)
				.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.RegularProperty
				.Caption = "Map Name"
				.Description = "Map Name"
				.IsValueType = True
				.IsRequired = True
				.MaxLength = 255
				.AccessModifier = CALNENIX.Enumerations.AccessModifiers.Regular_Access
				.TypeRef = "LONG_DESCRIPTION"
			End With
			itemschema.Add(svpi)

			svpi = New StringValuePropertyInfo
			With svpi
				.Name = "AddedBy"
				.ColumnName = "ADDOPER"
				.Type = GetType(String)
				.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.RegularProperty
				.Caption = "Added By"
				.Description = "Added By"
				.IsValueType = True
				.IsRequired = True
				' The default is the literal text user_name; this column is also set to lowercase
				' and limited to 20 characters.
				.DefaultValue = CType("user_name", String)
				.MaxLength = 20
				.Capitalization = CALNENIX.Enumerations.CapitalizationRuleEnum.Lowercase
				.AccessModifier = CALNENIX.Enumerations.AccessModifiers.Regular_Access
				.TypeRef = "USER_ID"
			End With
			itemschema.Add(svpi)

			dvpi = New DateValuePropertyInfo
			With dvpi
				.Name = "AddedOn"
				.ColumnName = "ADDDATE"
				.Type = GetType(Date)
				.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.RegularProperty
				.Caption = "Added On"
				.Description = "Added On"
				.IsValueType = True
				.IsRequired = True
				' Date.Today is read when InitializeSchema runs, so the default is that day's date
				' with a midnight time part.
				.DefaultValue = Date.Today.Date
				.AccessModifier = CALNENIX.Enumerations.AccessModifiers.Regular_Access
				.TypeRef = "datetime"
			End With
			itemschema.Add(dvpi)

			svpi = New StringValuePropertyInfo
			With svpi
				.Name = "ChangedBy"
				.ColumnName = "MODOPER"
				.Type = GetType(String)
				.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.RegularProperty
				.Caption = "Changed By"
				.Description = "Changed By"
				.IsValueType = True
				.MaxLength = 20
				.Capitalization = CALNENIX.Enumerations.CapitalizationRuleEnum.Lowercase
				.AccessModifier = CALNENIX.Enumerations.AccessModifiers.Regular_Access
				.TypeRef = "USER_ID"
			End With
			itemschema.Add(svpi)

			dvpi = New DateValuePropertyInfo
			With dvpi
				.Name = "ChangedOn"
				.ColumnName = "MODDATE"
				.Type = GetType(Date)
				.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.RegularProperty
				.Caption = "Changed On"
				.Description = "Changed On"
				.IsValueType = True
				.AccessModifier = CALNENIX.Enumerations.AccessModifiers.Regular_Access
				.TypeRef = "datetime"
			End With
			itemschema.Add(dvpi)

			lvpi = New LongValuePropertyInfo
			With lvpi
				.Name = "ConcurrencyId"
				.ColumnName = "CONCURRENCY_ID"
				.Type = GetType(Long)
				.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.RegularProperty
				.Caption = "Concurrency Id"
				.Description = "Concurrency Id"
				.IsValueType = True
				.IsRequired = True
				' Starts at 0 and shares the id's 0 to 999999999999 range.
				.DefaultValue = 0
				.MinValue = 0L
				.MaxValue = 999999999999L
				.AccessModifier = CALNENIX.Enumerations.AccessModifiers.Regular_Access
				.TypeRef = "CONCURRENCY_ID"
			End With
			itemschema.Add(lvpi)

			dvpi = New DateValuePropertyInfo
			With dvpi
				.Name = "LastRunDate"
				.ColumnName = "LAST_RUN_DATE"
				.Type = GetType(Date)
				.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.RegularProperty
				.Caption = "Last Run Date"
				.Description = "This value indicates the last time that the sync process was run."
				.IsValueType = True
				.AccessModifier = CALNENIX.Enumerations.AccessModifiers.Regular_Access
				.TypeRef = "datetime"
			End With
			itemschema.Add(dvpi)

			bvpi = New BooleanValuePropertyInfo
			With bvpi
				.Name = "ActiveFlag"
				.ColumnName = "ACTIVE_FLAG"
				.Type = GetType(Boolean)
				.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.RegularProperty
				.Caption = "Active"
				.Description = "This value indicates whether the map is active."
				.IsValueType = True
				' New maps default to inactive.
				.DefaultValue = False
				.AccessModifier = CALNENIX.Enumerations.AccessModifiers.Regular_Access
				.TypeRef = "YES_NO"
			End With
			itemschema.Add(bvpi)

			cpi = New CodePropertyInfo
			With cpi
				.Name = "MappingSourceType"
				.ColumnName = "MAPPING_SOURCE_TYPE_CODE"
				.IsValueType = True
				.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.CodeProperty
				.Type = GetType(AppCode)
				.Caption = "Mapping For"
				.Description = "Mapping Source Type"
				.IsRequired = True
				.AccessModifier = CALNENIX.Enumerations.AccessModifiers.Regular_Access
				' The Type and Subsystem parameters identify the code list: MAPPING_SOURCE_TYPE
				' under APP here, while SourceOfTruthCode below uses OBJECT_LOCATION_TYPE under
				' APP.
				.Parameters.Add(New CodeParameter("Type", "MAPPING_SOURCE_TYPE", False))
				.Parameters.Add(New CodeParameter("Subsystem", "APP", False))
			End With
			itemschema.Add(cpi)

			cpi = New CodePropertyInfo
			With cpi
				.Name = "SourceOfTruthCode"
				.ColumnName = "SOURCE_OF_TRUTH_CODE"
				.IsValueType = True
				.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.CodeProperty
				.Type = GetType(AppCode)
				.Caption = "Source of Truth"
				.Description = "This contains the possible codes for the source of truth."
				.IsRequired = True
				.AccessModifier = CALNENIX.Enumerations.AccessModifiers.Regular_Access
				.Parameters.Add(New CodeParameter("Type", "OBJECT_LOCATION_TYPE", False))
				.Parameters.Add(New CodeParameter("Subsystem", "APP", False))
			End With
			itemschema.Add(cpi)

			lepi = New ListPropertyInfo
			With lepi
				' ModelDetails has no ColumnName because it is a relationship, one map to many
				' children, joined where the child's ApplicationSfMapId equals this map's
				' ApplicationSfMapId.
				.Name = "ModelDetails"
				.Type = GetType(CALNENIX.API.ApplicationInfo.IApplicationSfMapObjects)
				.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ListProperty
				.Caption = "ModelDetails"
				.Description = ""
				.IsValueType = False
				.Relationship.TargetCollectionInterface = GetType(CALNENIX.API.ApplicationInfo.IApplicationSfMapObjects)
				.Relationship.MinOccurs = 0
				.Relationship.MaxOccurs = 0
				.Relationship.Add(New RelationshipPair("ApplicationSfMapId", "ApplicationSfMapId", True, Enumerations.ValuePropogationFlags.CodesToValues))
				.Relationship.RelationshipType = CALNENIX.Enumerations.RelationshipTypeEnum.x1_n
				.AccessModifier = CALNENIX.Enumerations.AccessModifiers.Regular_Access
			End With
			itemschema.Add(lepi)

			' Only this single item schema is registered for the collection.
			Schemas.Add(itemschema)
		End Sub

		Public Overloads Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
			Dim m As Reflection.MethodInfo
			Dim t As Type = [Global].App.GetAPITypeForInterface(GetType(CALNENIX.API.ApplicationInfo.IApplicationSfMap))
			' Looks for a public static PropertyDescriptors on the resolved item type, including
			' one inherited from a base type through FlattenHierarchy; for ApplicationSfMap this
			' finds its ordered, filtered list.
			m = t.GetMethod("PropertyDescriptors", Reflection.BindingFlags.Static Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.FlattenHierarchy)
			If m Is Nothing Then
				' Without such a method, this falls back to whatever TypeDescriptor reports for
				' the type, with no Bindable filter or custom order.
				Return TypeDescriptor.GetProperties(t)
			Else
				' The method is static and takes no parameters, so both the target and the
				' argument list are Nothing.
				Return CType(m.Invoke(Nothing, Nothing), System.ComponentModel.PropertyDescriptorCollection)
			End If
		End Function

	End Class
End Namespace
