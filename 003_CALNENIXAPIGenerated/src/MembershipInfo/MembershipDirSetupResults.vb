' Gives a typed collection of membership directory setup result items over the generic
' BusinessObjectCollection. InitializeClass sets the collection name and namespace, and it
' resolves the list and item types from their interfaces through [Global].App. InitializeSchema
' builds the single schema that maps each property Name to a column of MBR_DIR_SETUP_RESULT; the
' item class reads and writes values by those same names. Fill(id) narrows the base Filter to one
' key and then runs the base load. The Add, AddNew, CreateNew, Remove and Item members cast
' between IBusinessObject and the item interface, while PropertyDescriptors hands binding metadata
' off to the item type through reflection.
Option Strict Off
Option Explicit On

Imports System
Imports System.Collections.Generic
Imports System.ComponentModel
Imports System.Runtime.Serialization
Imports CALNENIX.API.Core
Imports CALNENIX.Enumerations

Namespace MembershipInfo

	<Serializable()> _
	<ComponentModel.ListBindable(True), ComponentModel.Bindable(True), _
	ComponentModel.Description("A collection of Membership Dir Setup Result objects")> _
	Public Class MembershipDirSetupResults
		Inherits BusinessObjectCollection
		Implements CALNENIX.API.MembershipInfo.IMembershipDirSetupResults

		#Region "Constructors"
		Public Sub New	' default new
			MyBase.New
		End Sub

		Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
			MyBase.New(OrgId, OrgUnitId)
		End Sub

		''' <summary>
		''' Gives the collection a name, which InitializeClass keeps because it only sets a name
		''' when none is present.
		''' </summary>
		Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
			MyBase.New(Name, ParentObject)
		End Sub

		Public Sub New(info As SerializationInfo, context As StreamingContext)
			MyBase.New(info, context)
		End Sub

		''' <summary>
		''' _ListType and _ItemType come from the application's interface-to-type mapping, so the
		''' concrete classes used may differ from the ones in this file.
		''' </summary>
		Protected Overrides Sub InitializeClass()
			If Me.Name.Length = 0 Then Me.Name = "MembershipDirSetupResults"
			Me.CALNENIXNamespace = Enumerations.NamespaceEnum.MembershipInfo
			_ListInterface = GetType(CALNENIX.API.MembershipInfo.IMembershipDirSetupResults)
			_ListType = [Global].App.GetAPITypeForInterface(_ListInterface)
			_ItemInterface = GetType(CALNENIX.API.MembershipInfo.IMembershipDirSetupResult)
			_ItemType = [Global].App.GetAPITypeForInterface(_ItemInterface)
		End Sub
		#End Region

		#Region "Item"
		''' <summary>
		''' Shadows the base indexer to return the item interface. Indexes out of range return
		''' Nothing instead of throwing: with three items, indexes 3 and -1 both give Nothing.
		''' </summary>
		Default Public Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.MembershipInfo.IMembershipDirSetupResult Implements CALNENIX.API.MembershipInfo.IMembershipDirSetupResults.Item
			Get
				If (nIndex >= 0 And nIndex < Me.Items.Count) Then
					Return CType(MyBase.Item(nIndex), CALNENIX.API.MembershipInfo.IMembershipDirSetupResult)
				End If
				Return Nothing
			End Get
		End Property
		#End Region

		#Region "Fill"
		''' <summary>
		''' Reset clears earlier criteria so that only the key filter applies. CStr turns 42 into
		''' "42" for the filter, and the parameterless Fill then loads matching rows.
		''' </summary>
		Public Overridable Overloads Sub Fill(ByVal MembershipDirSetupResultId As Long)
			Filter.Reset
			Filter.Add("MembershipDirSetupResultId", CStr(MembershipDirSetupResultId))
			Fill()
		End Sub
		#End Region

		#Region "Add"
		''' <summary>
		''' The returned index is computed after the add as Count - 1. If the base appends to a list
		''' of two items, Count becomes 3 and 2 is returned.
		''' </summary>
		Public Function Add(ByVal Item As CALNENIX.API.MembershipInfo.IMembershipDirSetupResult) As Integer Implements CALNENIX.API.MembershipInfo.IMembershipDirSetupResults.Add
			MyBase.Add(CType(Item, IBusinessObject))
			Return Me.Count - 1
		End Function
		#End Region

		#Region "AddNew"
		Public Function AddNew() As CALNENIX.API.MembershipInfo.IMembershipDirSetupResult Implements CALNENIX.API.MembershipInfo.IMembershipDirSetupResults.AddNew
			Return CType(MyBase.AddNew(), CALNENIX.API.MembershipInfo.IMembershipDirSetupResult)
		End Function

		''' <summary>
		''' Unlike AddNew, this builds the object through BaseCreateNew and sets IsNewObjectFlag
		''' itself before handing it back.
		''' </summary>
		Public Function CreateNew() As CALNENIX.API.MembershipInfo.IMembershipDirSetupResult Implements CALNENIX.API.MembershipInfo.IMembershipDirSetupResults.CreateNew
			Dim result As IBusinessObject = MyBase.BaseCreateNew()
			result.IsNewObjectFlag = True
			Return CType(result, CALNENIX.API.MembershipInfo.IMembershipDirSetupResult)
		End Function
		#End Region

		#Region "Remove"
		''' <summary>
		''' Casts to IBusinessObject so the base removal logic handles the item.
		''' </summary>
		Public Overloads Sub Remove(ByVal Item As CALNENIX.API.MembershipInfo.IMembershipDirSetupResult) Implements CALNENIX.API.MembershipInfo.IMembershipDirSetupResults.Remove
			MyBase.Remove(CType(Item, IBusinessObject))
		End Sub
		#End Region

		#Region "InitializeSchema"
		''' <summary>
		''' Builds one schema and registers it with Schemas only after every property has been
		''' added. Each Name must match the string used by the item class's Getter and Setter, and
		''' ColumnName gives the database column for that property.
		''' </summary>
		Protected Overrides Sub InitializeSchema()
			Dim oAddedBy As StringValuePropertyInfo
			Dim oAddedOn As DateValuePropertyInfo
			Dim oChangedBy As StringValuePropertyInfo
			Dim oChangedOn As DateValuePropertyInfo
			Dim oColumnCaption As StringValuePropertyInfo
			Dim oColumnName As StringValuePropertyInfo
			Dim oConcurrencyId As StringValuePropertyInfo
			Dim oDetailSpName As StringValuePropertyInfo
			Dim oDisplayInResultsFlag As BooleanValuePropertyInfo
			Dim oIncludeInQueryStringFlag As BooleanValuePropertyInfo
			Dim oMembershipDirSetupId As LongValuePropertyInfo
			Dim oMembershipDirSetupResultId As LongValuePropertyInfo
			Dim oSchema As ISchema

			oSchema = New Schema
			oSchema.Name = _ListInterface.FullName
			oSchema.ItemCaption = "Membership Dir Setup Results"
			oSchema.TableName = "MBR_DIR_SETUP_RESULT"
			' CBool("False") yields False, so the primary search group is not used.
			oSchema.UsePrimarySearchGroup = CBool("False")
			oSchema.DatabaseObjectType = DatabaseObjectTypeEnum.TABLE

			oMembershipDirSetupResultId = New LongValuePropertyInfo()
			Dim oParameterList As ObjectValuePropertyInfo
			Dim oQueryStringParameterName As StringValuePropertyInfo
			Dim oSortOrder As IntegerValuePropertyInfo
			With oMembershipDirSetupResultId
				.Name = "MembershipDirSetupResultId"
				.ColumnName = "MBR_DIR_SETUP_RESULT_ID"
				.Type = GetType(Long)
				.PropertyType = PropertyTypeEnum.DataProperty
				.Caption = "Membership Dir Setup Results Id"
				.Description = "Membership Dir Setup Results Id"
				.IsValueType = True
				' This is the single key (KeyPosition 1). It is auto-numbered and generated before
				' insert, it cannot be changed on update, and it ranges from 0 to 999999999999.
				.IsAutoNumbered = True
				.IsNumberGeneratedUpfront = True
				.IsRequired = True
				.IsReadOnly.OnUpdate = True
				.KeyPosition = 1
				.MinValue = 0
				.MaxValue = 999999999999
				.AccessModifier = AccessModifiers.Protected
				.TypeRef = "NUMERIC_ID"
			End With
			oSchema.Add(CType(oMembershipDirSetupResultId, IPropertyInfo))
			' Required, but with no KeyPosition, so it takes no part in the key. It uses the same
			' 0 to 999999999999 range.
			oMembershipDirSetupId = New LongValuePropertyInfo()
			With oMembershipDirSetupId
				.Name = "MembershipDirSetupId"
				.ColumnName = "MBR_DIR_SETUP_ID"
				.Type = GetType(Long)
				.PropertyType = PropertyTypeEnum.DataProperty
				.Caption = "Membership Dir Setup Id"
				.Description = "Membership Dir Setup Id"
				.IsValueType = True
				.IsRequired = True
				.MinValue = 0
				.MaxValue = 999999999999
				.AccessModifier = AccessModifiers.Protected
				.TypeRef = "NUMERIC_ID"
			End With
			oSchema.Add(CType(oMembershipDirSetupId, IPropertyInfo))
			oColumnName = New StringValuePropertyInfo()
			With oColumnName
				.Name = "ColumnName"
				.ColumnName = "COLUMN_NAME"
				.Type = GetType(String)
				.PropertyType = PropertyTypeEnum.DataProperty
				.Caption = "Field"
				.Description = "Field"
				.IsValueType = True
				.IsRequired = True
				' Column names are required and are limited to 60 characters, while captions and
				' query-string parameter names allow 50.
				.MaxLength = 60
				.AccessModifier = AccessModifiers.Protected
				.TypeRef = "META_COLUMN_NAME"
			End With
			oSchema.Add(CType(oColumnName, IPropertyInfo))
			oColumnCaption = New StringValuePropertyInfo()
			With oColumnCaption
				.Name = "ColumnCaption"
				.ColumnName = "COLUMN_CAPTION"
				.Type = GetType(String)
				.PropertyType = PropertyTypeEnum.DataProperty
				.Caption = "Caption"
				.Description = "Caption"
				.IsValueType = True
				.MaxLength = 50
				.AccessModifier = AccessModifiers.Protected
				.TypeRef = "MEDIUM_DESCRIPTION"
			End With
			oSchema.Add(CType(oColumnCaption, IPropertyInfo))
			oIncludeInQueryStringFlag = New BooleanValuePropertyInfo()
			With oIncludeInQueryStringFlag
				.Name = "IncludeInQueryStringFlag"
				.ColumnName = "INCLUDE_IN_QUERY_STRING_FLAG"
				.Type = GetType(Boolean)
				.PropertyType = PropertyTypeEnum.DataProperty
				.Caption = "Include In Query String"
				.Description = "Include In Query String"
				.IsValueType = True
				' Both Boolean flags default to False when a value is not supplied.
				.DefaultValue = False
				.AccessModifier = AccessModifiers.Protected
				.TypeRef = "YES_NO"
			End With
			oSchema.Add(CType(oIncludeInQueryStringFlag, IPropertyInfo))
			oQueryStringParameterName = New StringValuePropertyInfo()
			With oQueryStringParameterName
				.Name = "QueryStringParameterName"
				.ColumnName = "QUERY_STRING_PARAMETER_NAME"
				.Type = GetType(String)
				.PropertyType = PropertyTypeEnum.DataProperty
				.Caption = "Query String Parameter"
				.Description = "Query String Parameter"
				.IsValueType = True
				.MaxLength = 50
				.AccessModifier = AccessModifiers.Protected
				.TypeRef = "MEDIUM_DESCRIPTION"
			End With
			oSchema.Add(CType(oQueryStringParameterName, IPropertyInfo))
			oAddedBy = New StringValuePropertyInfo()
			With oAddedBy
				.Name = "AddedBy"
				.ColumnName = "ADDOPER"
				.Type = GetType(String)
				.PropertyType = PropertyTypeEnum.DataProperty
				.Caption = "Added By"
				.Description = "Added By"
				.IsValueType = True
				.IsRequired = True
				' Required user column, with a literal string default, a 20-character limit and
				' upper-case capitalization.
				.DefaultValue = "user_name"
				.MaxLength = 20
				.Capitalization = CapitalizationRuleEnum.Upper
				.AccessModifier = AccessModifiers.Protected
				.TypeRef = "USER_ID"
			End With
			oSchema.Add(CType(oAddedBy, IPropertyInfo))
			oAddedOn = New DateValuePropertyInfo()
			With oAddedOn
				.Name = "AddedOn"
				.ColumnName = "ADDDATE"
				.Type = GetType(Date)
				.PropertyType = PropertyTypeEnum.DataProperty
				.Caption = "Added On"
				.Description = "Added On"
				.IsValueType = True
				.IsRequired = True
				' Date.Today.Date is evaluated when this method runs, so the default is the date
				' at schema-build time with a midnight time part.
				.DefaultValue = Date.Today.Date
				.AccessModifier = AccessModifiers.Protected
				.TypeRef = "datetime"
			End With
			oSchema.Add(CType(oAddedOn, IPropertyInfo))
			oChangedBy = New StringValuePropertyInfo()
			With oChangedBy
				.Name = "ChangedBy"
				.ColumnName = "MODOPER"
				.Type = GetType(String)
				.PropertyType = PropertyTypeEnum.DataProperty
				.Caption = "Changed By"
				.Description = "Changed By"
				.IsValueType = True
				.MaxLength = 20
				.Capitalization = CapitalizationRuleEnum.Upper
				.AccessModifier = AccessModifiers.Protected
				.TypeRef = "USER_ID"
			End With
			oSchema.Add(CType(oChangedBy, IPropertyInfo))
			oChangedOn = New DateValuePropertyInfo()
			With oChangedOn
				.Name = "ChangedOn"
				.ColumnName = "MODDATE"
				.Type = GetType(Date)
				.PropertyType = PropertyTypeEnum.DataProperty
				.Caption = "Changed On"
				.Description = "Changed On"
				.IsValueType = True
				.AccessModifier = AccessModifiers.Protected
				.TypeRef = "datetime"
			End With
			oSchema.Add(CType(oChangedOn, IPropertyInfo))
			oConcurrencyId = New StringValuePropertyInfo()
			With oConcurrencyId
				.Name = "ConcurrencyId"
				.ColumnName = "CONCURRENCY_ID"
				.Type = GetType(String)
				.PropertyType = PropertyTypeEnum.DataProperty
				.Caption = "Concurrency Id"
				.Description = "Concurrency Id"
				.IsValueType = True
				.IsRequired = True
				' The default is the string "0", within a maximum length of 9.
				.DefaultValue = "0"
				.MaxLength = 9
				.AccessModifier = AccessModifiers.Protected
				.TypeRef = "CONCURRENCY_ID"
			End With
			oSchema.Add(CType(oConcurrencyId, IPropertyInfo))
			oDisplayInResultsFlag = New BooleanValuePropertyInfo()
			With oDisplayInResultsFlag
				.Name = "DisplayInResultsFlag"
				.ColumnName = "DISPLAY_IN_RESULTS_FLAG"
				.Type = GetType(Boolean)
				.PropertyType = PropertyTypeEnum.DataProperty
				.Caption = "Display in Results"
				.Description = "Display in Results"
				.IsValueType = True
				.DefaultValue = False
				.AccessModifier = AccessModifiers.Protected
				.TypeRef = "YES_NO"
			End With
			oSchema.Add(CType(oDisplayInResultsFlag, IPropertyInfo))
			oSortOrder = New IntegerValuePropertyInfo()
			With oSortOrder
				.Name = "SortOrder"
				.ColumnName = "SORT_ORDER"
				.Type = GetType(Integer)
				.PropertyType = PropertyTypeEnum.DataProperty
				.Caption = "Sort Order"
				.Description = "Sort Order"
				.IsValueType = True
				.DefaultValue = 0
				' The schema range of 0 to 255 is narrower than the Integer type of the item
				' property.
				.MinValue = 0
				.MaxValue = 255
				.AccessModifier = AccessModifiers.Protected
				.TypeRef = "SORT_ORDER"
			End With
			oSchema.Add(CType(oSortOrder, IPropertyInfo))
			' DetailSpName and ParameterList are the only entries without a ColumnName, so no
			' table column is named for them; the item class returns their values from Friend
			' fields.
			oDetailSpName = New StringValuePropertyInfo()
			With oDetailSpName
				.Name = "DetailSpName"
				.Type = GetType(String)
				.PropertyType = PropertyTypeEnum.DataProperty
				.Caption = "Detail Sp Name"
				.Description = "Detail Sp Name"
				.IsValueType = True
				.AccessModifier = AccessModifiers.Protected
			End With
			oSchema.Add(CType(oDetailSpName, IPropertyInfo))
			oParameterList = New ObjectValuePropertyInfo()
			With oParameterList
				.Name = "ParameterList"
				.Type = GetType(ICodeList)
				.PropertyType = PropertyTypeEnum.DataProperty
				.Caption = "Parameter List"
				.Description = "Parameter List"
				.IsValueType = True
				.AccessModifier = AccessModifiers.Protected
			End With
			oSchema.Add(CType(oParameterList, IPropertyInfo))
			' Registration happens once, at the end, so the schema is complete when it is added.
			Schemas.Add(oSchema)
		End Sub
		#End Region

		#Region " Property Descriptors "

		''' <summary>
		''' Looks for a public shared PropertyDescriptors method on the mapped item type.
		''' FlattenHierarchy lets an inherited shared method be found. When the method exists, it is
		''' invoked with no target and no arguments, which gives the ordered, Bindable-filtered
		''' list. Otherwise TypeDescriptor.GetProperties returns the type's properties with no
		''' filter and no ordering.
		''' </summary>
		Public Shared Function PropertyDescriptors() As ComponentModel.PropertyDescriptorCollection
			Dim info As System.Reflection.MethodInfo
			Dim apiType As Type = [Global].App.GetAPITypeForInterface(GetType(CALNENIX.API.MembershipInfo.IMembershipDirSetupResult))
			info = apiType.GetMethod("PropertyDescriptors", Reflection.BindingFlags.Static Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.FlattenHierarchy)
			If info Is Nothing Then
				Return TypeDescriptor.GetProperties(apiType)
			Else
				Return CType(info.Invoke(Nothing, Nothing), ComponentModel.PropertyDescriptorCollection)
			End If
		End Function

		#End Region
	End Class

End Namespace
