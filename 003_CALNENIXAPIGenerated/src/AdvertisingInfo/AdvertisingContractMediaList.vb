' Holds a list of advertising contract media records and describes how they map to the
' ADV_CONTRACT_MEDIA table. InitializeClass names the list and resolves the list and item
' interfaces to concrete types. InitializeSchema then reads _ListInterface to name the schema, so
' it depends on that earlier setup. The schema keys each record on five columns, the same five
' that Fill takes as filter values before loading. Typed Item, Add, AddNew, CreateNew and Remove
' wrap the untyped base collection, and PropertyDescriptors forwards to the item type's own
' descriptor list when one exists.
Option Strict On
Option Explicit On

Imports System.ComponentModel
Imports CALNENIX.API.Core
Imports CALNENIX.Enumerations

Namespace AdvertisingInfo
<Serializable()>
<Description("A collection of Advertising Contract Media objects")>
<ListBindable(True)>
<Bindable(True)>
Public Class AdvertisingContractMediaList
	Inherits CALNENIX.API.Core.BusinessObjectCollection
	Implements CALNENIX.API.AdvertisingInfo.IAdvertisingContractMediaList
	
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
		MyBase.New(info,context)
	End Sub
	
	''' <summary>
	''' Keeps a name already given by the constructor and falls back to the class name only when it
	''' is empty; InitializeSchema later reads the _ListInterface set here.
	''' </summary>
	Protected Overrides Sub InitializeClass()
		If Me.Name.Length = 0 Then
			Me.Name = "AdvertisingContractMediaList"
		End If
		CALNENIXNamespace = CALNENIX.Enumerations.NamespaceEnum.AdvertisingInfo
		_ListInterface = GetType(CALNENIX.API.AdvertisingInfo.IAdvertisingContractMediaList)
		' The concrete types come from App.GetAPITypeForInterface, so the class used for the list
		' and for its items is whatever that mapping returns for each interface.
		_ListType = App.GetAPITypeForInterface(_ListInterface)
		_ItemInterface = GetType(CALNENIX.API.AdvertisingInfo.IAdvertisingContractMedia)
		_ItemType = App.GetAPITypeForInterface(_ItemInterface)
	End Sub
	
	Public ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.AdvertisingInfo.IAdvertisingContractMedia Implements CALNENIX.API.AdvertisingInfo.IAdvertisingContractMediaList.Item
		Get
			' Out-of-range indexes return Nothing instead of throwing: with three items, indexes 0
			' to 2 return an item, while -1 or 3 return Nothing. And evaluates both comparisons,
			' which is harmless here.
			If nIndex >= 0 And nIndex < Me.Items.Count Then
				
				Return CType(MyBase.Item(nIndex), CALNENIX.API.AdvertisingInfo.IAdvertisingContractMedia)
			End If
			Return Nothing
		End Get
	End Property
	
	''' <summary>
	''' Replaces any earlier filter with the five key values in key order, then calls the
	''' parameterless Fill to load matching rows. The Long keys are turned into text, so a
	''' ContractId of 42 is filtered as "42".
	''' </summary>
	Public Overridable Overloads Sub Fill(ByVal ContractMediaId As Long,ByVal ContractId As Long,ByVal MediaCode As String,ByVal OrganizationId As String,ByVal OrganizationUnitId As String) Implements CALNENIX.API.AdvertisingInfo.IAdvertisingContractMediaList.Fill
		Filter.Reset
		Filter.Add("ContractMediaId", CStr(ContractMediaId))
		Filter.Add("ContractId", CStr(ContractId))
		Filter.Add("MediaCode", MediaCode)
		Filter.Add("OrganizationId", OrganizationId)
		Filter.Add("OrganizationUnitId", OrganizationUnitId)
		Fill
	End Sub
	
	''' <summary>
	''' Returns the new item's index as Count - 1, which assumes the base Add appends at the end.
	''' </summary>
	Public Overloads Function Add(ByVal Item As CALNENIX.API.AdvertisingInfo.IAdvertisingContractMedia) As Integer Implements CALNENIX.API.AdvertisingInfo.IAdvertisingContractMediaList.Add
		MyBase.Add(Item)
		Return Me.Count - 1
	End Function
	
	Public Overloads Function AddNew() As CALNENIX.API.AdvertisingInfo.IAdvertisingContractMedia Implements CALNENIX.API.AdvertisingInfo.IAdvertisingContractMediaList.AddNew
		Return CType(MyBase.AddNew, CALNENIX.API.AdvertisingInfo.IAdvertisingContractMedia)
	End Function
	
	''' <summary>
	''' Unlike AddNew, this builds the object through BaseCreateNew and sets its new-object flag
	''' here before returning it as the item interface.
	''' </summary>
	Public Overloads Function CreateNew() As CALNENIX.API.AdvertisingInfo.IAdvertisingContractMedia Implements CALNENIX.API.AdvertisingInfo.IAdvertisingContractMediaList.CreateNew
		Dim obj As CALNENIX.API.Core.IBusinessObject = MyBase.BaseCreateNew()
		obj.IsNewObjectFlag = True
		Return CType(obj, CALNENIX.API.AdvertisingInfo.IAdvertisingContractMedia)
	End Function
	
	''' <summary>
	''' Casts to IBusinessObject to match the base Remove signature.
	''' </summary>
	Public Overloads Sub Remove(ByVal Item As CALNENIX.API.AdvertisingInfo.IAdvertisingContractMedia) Implements CALNENIX.API.AdvertisingInfo.IAdvertisingContractMediaList.Remove
		MyBase.Remove(CType(Item, CALNENIX.API.Core.IBusinessObject))
	End Sub
	
	''' <summary>
	''' Builds the column map for ADV_CONTRACT_MEDIA and registers it with Schemas.Add at the end.
	''' The schema is named after _ListInterface, so InitializeClass must have set that field first.
	''' </summary>
	Protected Overrides Sub InitializeSchema()
		Dim sch As CALNENIX.API.Core.ISchema = New CALNENIX.API.Core.Schema
		sch.Name = _ListInterface.FullName
		sch.ItemCaption = "Advertising Contract Media"
		sch.TableName = "ADV_CONTRACT_MEDIA"
		sch.DatabaseObjectType = CALNENIX.API.Core.DatabaseObjectTypeEnum.Table
		Dim pi11 As CALNENIX.API.Core.LongValuePropertyInfo
		
		' Add scalar properties
		' ContractMediaId
		pi11 = New CALNENIX.API.Core.LongValuePropertyInfo
		With pi11
			.Name = "ContractMediaId"
			.ColumnName = "CONTRACT_MEDIA_ID"
			.Type = GetType(Long)
			.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
			.Caption = "Contract Media"
			.Description = "This value property displays the contract media ID."
			.IsValueType = true
			.IsAutoNumbered = True
			.IsNumberGeneratedUpfront = True
			.IsRequired = True
			' KeyPosition 1 to 5, spread across ContractMediaId, ContractId, MediaCode,
			' OrganizationId and OrganizationUnitId, forms the record key in the same order as the
			' Fill parameters.
			.KeyPosition = 1 'This property is part of the object key
			' The bounds allow up to twelve digits on either side of zero, from -999999999999 to
			' 999999999999; ContractId and ConcurrencyId use the same range.
			.MinValue = -999999999999
			.MaxValue = 999999999999
			.AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
			.TypeRef = "NUMERIC_ID"
		End With
		sch.Add(pi11)
		' ContractId
		pi11 = New CALNENIX.API.Core.LongValuePropertyInfo
		With pi11
			.Name = "ContractId"
			.ColumnName = "CONTRACT_ID"
			.Type = GetType(Long)
			.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
			.Caption = "Contract ID"
			.Description = "This value property displays the contract ID."
			.IsValueType = true
			.IsRequired = True
			.KeyPosition = 2 'This property is part of the object key
			.MinValue = -999999999999
			.MaxValue = 999999999999
			.AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
			.TypeRef = "NUMERIC_ID"
		End With
		sch.Add(pi11)
		Dim pi8 As CALNENIX.API.Core.StringValuePropertyInfo
		' MediaCode
		pi8 = New CALNENIX.API.Core.StringValuePropertyInfo
		With pi8
			.Name = "MediaCode"
			.ColumnName = "MEDIA_CODE"
			.Type = GetType(String)
			.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
			.Caption = "Media"
			.Description = "This value property displays the media code."
			.IsValueType = true
			.IsRequired = True
			.KeyPosition = 3 'This property is part of the object key
			' Media codes hold at most 24 characters and carry the Uppercase rule; MediaCode is
			' also the only property here flagged for advanced search.
			.MaxLength = 24
			.Capitalization = CALNENIX.Enumerations.CapitalizationRuleEnum.Uppercase
			.AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
			.TypeRef = "CODE_CODE"
            .IsAvailableforAdvancedSearch = True
        End With
		sch.Add(pi8)
		
		' OrganizationId
		pi8 = New CALNENIX.API.Core.StringValuePropertyInfo
		With pi8
			.Name = "OrganizationId"
			.ColumnName = "ORG_ID"
			.Type = GetType(String)
			.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
			.Caption = "Organization"
			.Description = "This value property displays the organization ID."
			.IsValueType = true
			.IsRequired = True
			.KeyPosition = 4 'This property is part of the object key
			' Organization and org unit ids share the ORG type reference, an 8-character limit and
			' the Uppercase rule.
			.MaxLength = 8
			.Capitalization = CALNENIX.Enumerations.CapitalizationRuleEnum.Uppercase
			.AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
			.TypeRef = "ORG"
		End With
		sch.Add(pi8)
		
		' OrganizationUnitId
		pi8 = New CALNENIX.API.Core.StringValuePropertyInfo
		With pi8
			.Name = "OrganizationUnitId"
			.ColumnName = "ORG_UNIT_ID"
			.Type = GetType(String)
			.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
			.Caption = "Org Unit"
			.Description = "This value property displays the Org Unit ID."
			.IsValueType = true
			.IsRequired = True
			.KeyPosition = 5 'This property is part of the object key
			.MaxLength = 8
			.Capitalization = CALNENIX.Enumerations.CapitalizationRuleEnum.Uppercase
			.AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
			.TypeRef = "ORG"
		End With
		sch.Add(pi8)
		
		' MediaDescription
		pi8 = New CALNENIX.API.Core.StringValuePropertyInfo
		' Unlike the key columns, the description is not marked required, so it may be left empty;
		' it holds up to 255 characters.
		With pi8
			.Name = "MediaDescription"
			.ColumnName = "MEDIA_DESCRIPTION"
			.Type = GetType(String)
			.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
			.Caption = "Description"
			.Description = "This value property displays the media description."
			.IsValueType = true
			.MaxLength = 255
			.AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
			.TypeRef = "COMMENTS_MEDIUM"
		End With
		sch.Add(pi8)
		
		' OBJ_SYS_INFO Information
		' AddedBy
		pi8 = New CALNENIX.API.Core.StringValuePropertyInfo
		' Of the audit columns, AddedBy, AddedOn and ConcurrencyId are marked required, while
		' ChangedBy and ChangedOn are not.
		With pi8
			.Name = "AddedBy"
			.ColumnName = "ADDOPER"
			.Type = GetType(String)
			.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
			.Caption = "Added by"
			.Description = "This value property displays the name of the person who added the record."
			.IsValueType = true
			.IsRequired = True
			.MaxLength = 20
			.Capitalization = CALNENIX.Enumerations.CapitalizationRuleEnum.Uppercase
			.AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
			.TypeRef = "USER_ID"
		End With
		sch.Add(pi8)
		' AddedOn
		Dim pi7 As New CALNENIX.API.Core.DateValuePropertyInfo
		With pi7
			.Name = "AddedOn"
			.ColumnName = "ADDDATE"
			.Type = GetType(Date)
			.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
			.Caption = "Added on"
			.Description = "This value property displays the date the record was added."
			.IsValueType = true
			.IsRequired = True
			.AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
			.TypeRef = "datetime"
		End With
		sch.Add(pi7)
		' ChangedBy
		pi8 = New CALNENIX.API.Core.StringValuePropertyInfo
		With pi8
			.Name = "ChangedBy"
			.ColumnName = "MODOPER"
			.Type = GetType(String)
			.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
			.Caption = "Modified by"
			.Description = "This value property displays the name of the person who last modified the record."
			.IsValueType = true
			.MaxLength = 20
			.Capitalization = CALNENIX.Enumerations.CapitalizationRuleEnum.Uppercase
			.AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
			.TypeRef = "USER_ID"
		End With
		sch.Add(pi8)
		' ChangedOn
		pi7 = New CALNENIX.API.Core.DateValuePropertyInfo
		With pi7
			.Name = "ChangedOn"
			.ColumnName = "MODDATE"
			.Type = GetType(Date)
			.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
			.Caption = "Modified on"
			.Description = "This value property displays the date the record was last modified."
			.IsValueType = true
			.AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
			.TypeRef = "datetime"
		End With
		sch.Add(pi7)
		' ConcurrencyId
		pi11 = New CALNENIX.API.Core.LongValuePropertyInfo
		With pi11
			.Name = "ConcurrencyId"
			.ColumnName = "CONCURRENCY_ID"
			.Type = GetType(Long)
			.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
			.Caption = "Concurrency ID"
			.Description = "This value property displays the concurrency ID."
			.IsValueType = true
			.IsRequired = True
			' ConcurrencyId starts from a default of 0.
			.DefaultValue = 0
			.MinValue = -999999999999
			.MaxValue = 999999999999
			.AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
			.TypeRef = "CONCURRENCY_ID"
		End With
		sch.Add(pi11)
		
		' Add object properties
		' Media
		Dim pi14 As New CALNENIX.API.Core.ListPropertyInfo
		With pi14
			.Name = "Media"
			.Type = GetType(CALNENIX.API.AdvertisingInfo.IAdvertisingMedia)
			.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ListProperty
			.Caption = "Media"
			.Description = "This list property displays the media."
			.IsValueType = False
			.Relationship.TargetCollectionInterface = GetType(CALNENIX.API.AdvertisingInfo.IAdvertisingMediaList)
			.Relationship.MinOccurs = 0
			.Relationship.MaxOccurs = 1
				.Relationship.Add(New CALNENIX.API.Core.RelationshipPair("MediaCode","MediaCode", True, CALNENIX.Enumerations.ValuePropogationFlags.None))
				.Relationship.Add(New CALNENIX.API.Core.RelationshipPair("OrganizationId","OrganizationId", True, CALNENIX.Enumerations.ValuePropogationFlags.None))
				.Relationship.Add(New CALNENIX.API.Core.RelationshipPair("OrganizationUnitId","OrganizationUnitId", True, CALNENIX.Enumerations.ValuePropogationFlags.None))
				.Relationship.RelationshipType = CALNENIX.Enumerations.RelationshipTypeEnum.OneToOne
			.AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
		End With
		sch.Add(pi14)
		Schemas.Add(sch)
	End Sub
	
	''' <summary>
	''' Looks for a public shared PropertyDescriptors method on the concrete item type, including
	''' inherited ones through FlattenHierarchy, and invokes it with no target and no arguments.
	''' When no such method exists, it falls back to TypeDescriptor.GetProperties on that type.
	''' </summary>
	Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
		Dim itemType As Type = App.GetAPITypeForInterface(GetType(CALNENIX.API.AdvertisingInfo.IAdvertisingContractMedia))
		Dim method As System.Reflection.MethodInfo = itemType.GetMethod("PropertyDescriptors", Reflection.BindingFlags.Public Or Reflection.BindingFlags.Static Or Reflection.BindingFlags.FlattenHierarchy)
		If method Is Nothing Then
			Return System.ComponentModel.TypeDescriptor.GetProperties(itemType)
		End If
		Return CType(method.Invoke(Nothing, Nothing), PropertyDescriptorCollection)
	End Function
	
End Class
End Namespace
