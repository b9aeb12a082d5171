' Holds a bindable, serializable list of rate structure business objects and describes them to the
' base collection. InitializeClass fixes the list and item types, and InitializeSchema builds the
' schema the base collection uses for its RATE_STRUCTURE table. That schema keys rows by
' organization, org unit and rate structure, adds two child lists that inherit those three values,
' and adds transient properties that have no column. The Fill overload loads rows for one key by
' loading the filter and then calling the base Fill. The typed members hand off to base members,
' narrowing the results to IRateStructure.
Namespace ProductInfo
	'****************************************************************************************
	' * SCHEMA COMMENTS: Rate structure root is defined by org/unit/rate structure.  Other roots (org, org unit) required for security override purposes
	'****************************************************************************************
	<Serializable(), System.ComponentModel.Bindable(True), System.ComponentModel.ListBindable(True), System.ComponentModel.Description("A collection of RateStructure objects.")>
	Public Class RateStructures
		Inherits CALNENIX.API.Core.BusinessObjectCollection
		Implements CALNENIX.API.ProductInfo.IRateStructures
		'============================================================================================================
		'== Constructors for this class.
		'============================================================================================================
		Public Sub New()
		End Sub

		''' <summary>
		''' Passes the organization and org unit IDs straight to the base collection, which is given
		''' this scope before any InitializeClass or Fill work here runs.
		''' </summary>
		Public Sub New(OrgId As String, OrgUnitId As String)
			MyBase.new(OrgId, OrgUnitId)
		End Sub

		Public Sub New(ByVal Name As String, ByVal ParentObject As CALNENIX.API.Core.IBusinessObject)
			MyBase.New(Name, ParentObject)
		End Sub

		''' <summary>
		''' Deserialization constructor that the Serializable attribute needs; the base rebuilds the
		''' collection state from the SerializationInfo.
		''' </summary>
		Public Sub New(info As System.Runtime.Serialization.SerializationInfo, context As System.Runtime.Serialization.StreamingContext)
			MyBase.New(info, context)
		End Sub

		'============================================================================================================
		'== Class Initialization
		'============================================================================================================
		Protected Overrides Sub InitializeClass() 'Constructor
			' A name given through the constructor is kept, and only an empty name falls back to
			' "RateStructures", so a collection created as a named child list keeps its
			' parent-given name.
			If Me.Name.Length = 0 Then
				Me.Name = "RateStructures"
			End If
			Me.CALNENIXNamespace = CALNENIX.Enumerations.NamespaceEnum.ProductInfo
			Me._ListInterface = GetType(CALNENIX.API.ProductInfo.IRateStructures)
			' The concrete list and item types are looked up at run time from their interfaces
			' through the application object, so whatever class the application maps to each
			' interface is the one the base collection creates.
			Me._ListType = [Global].App.GetAPITypeForInterface(Me._ListInterface)
			Me._ItemInterface = GetType(CALNENIX.API.ProductInfo.IRateStructure)
			Me._ItemType = [Global].App.GetAPITypeForInterface(Me._ItemInterface)
		End Sub
		'============================================================================================================
		'== Methods, Properties, and Event Declarations
		'============================================================================================================
		'------------------------------------------------------------------------------------------------------------
		Default Public Shadows ReadOnly Property Item(nIndex As Integer) As CALNENIX.API.ProductInfo.IRateStructure Implements CALNENIX.API.ProductInfo.IRateStructures.Item
			Get
				' Out-of-range indexes return Nothing instead of throwing; with three items,
				' indexes 0 to 2 return items, while 3 or -1 return Nothing.
				If nIndex >= 0 And nIndex < Me.Items.Count Then
					Return MyBase.Item(nIndex)
				Else
					Return Nothing
				End If
			End Get
		End Property
		'------------------------------------------------------------------------------------------------------------
		Public Overridable Overloads Sub Fill(ByVal OrganizationId As String, ByVal OrganizationUnitId As String, ByVal RateStructure As String) Implements CALNENIX.API.ProductInfo.IRateStructures.Fill
			' Resetting first means criteria left from an earlier query are not combined with
			' these three, so the base Fill sees only this organization, org unit and rate
			' structure.
			Me.Filter.Reset()
			Me.Filter.Add("OrganizationId", OrganizationId)
			Me.Filter.Add("OrganizationUnitId", OrganizationUnitId)
			Me.Filter.Add("RateStructure", RateStructure)
			' The parameterless Fill loads the collection from the filter just built, so the
			' filter has to be complete before this call.
			Me.Fill()
		End Sub
		'------------------------------------------------------------------------------------------------------------
		Public Shadows Function Add(Item As CALNENIX.API.ProductInfo.IRateStructure) As Integer Implements CALNENIX.API.ProductInfo.IRateStructures.Add
			' The returned index is computed from the count after the add; if the list held 4
			' items, Count becomes 5 and the method returns 4.
			MyBase.Add(Item)
			Return Me.Count - 1 'Note: this assumes only add the end of the list.
		End Function
		'------------------------------------------------------------------------------------------------------------
		Public Shadows Function AddNew() As CALNENIX.API.ProductInfo.IRateStructure Implements CALNENIX.API.ProductInfo.IRateStructures.AddNew
			Return MyBase.AddNew()
		End Function
		'------------------------------------------------------------------------------------------------------------
		Public Shadows Function CreateNew() As CALNENIX.API.ProductInfo.IRateStructure Implements CALNENIX.API.ProductInfo.IRateStructures.CreateNew
			' CreateNew marks the item as new before returning it, while AddNew returns the base
			' result unchanged.
			Dim oItem As CALNENIX.API.Core.IBusinessObject = MyBase.BaseCreateNew()
			oItem.IsNewObjectFlag = True
			Return oItem
		End Function
		'------------------------------------------------------------------------------------------------------------
		Public Shadows Sub Remove(Item As CALNENIX.API.ProductInfo.IRateStructure) Implements CALNENIX.API.ProductInfo.IRateStructures.Remove
			MyBase.Remove(Item)
		End Sub

		'------------------------------------------------------------------------------------------------------------
		Protected Overrides Sub InitializeSchema()
			' One schema object is built in full and added to Schemas only at the end, so every
			' property below is part of it before it is registered.
			Dim oISchema As CALNENIX.API.Core.ISchema = New CALNENIX.API.Core.Schema
			oISchema.Name = Me._ListInterface.FullName 'Must be the fully qualified name to avoid conflict with the class name (which is identical except for the namespace)
			oISchema.ItemCaption = "Rate Structure"
			oISchema.TableName = "RATE_STRUCTURE"
			oISchema.DatabaseObjectType = CALNENIX.API.Core.DatabaseObjectTypeEnum.Table

			'OrganizationId
			Dim oOrganizationId As CALNENIX.API.Core.StringValuePropertyInfo = New CALNENIX.API.Core.StringValuePropertyInfo
			With oOrganizationId
				.Name = "OrganizationId"
				.ColumnName = "ORG_ID"
				.Type = GetType(String)
				.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueType
				.Caption = "Organization"
				.Description = "This value property displays the organization ID."
				.IsValueType = True
				.IsRequired = True
				' Key positions 1, 2 and 3 on OrganizationId, OrganizationUnitId and RateStructure
				' give the three-part key; the two Fill filters on the ID columns match the first
				' two parts.
				.KeyPosition = 1
				.MaxLength = 8
				' Both ID columns are lowercase, limited to 8 characters, and typed by the "ORG"
				' reference, so OrganizationUnitId below follows the same rule.
				.Capitalization = CALNENIX.Enumerations.CapitalizationRuleEnum.Lowercase
				.AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadOnly
				.TypeRef = "ORG"
			End With
			oISchema.Add(oOrganizationId)

			'OrganizationUnitId
			Dim oOrganizationUnitId As CALNENIX.API.Core.StringValuePropertyInfo = New CALNENIX.API.Core.StringValuePropertyInfo
			With oOrganizationUnitId
				.Name = "OrganizationUnitId"
				.ColumnName = "ORG_UNIT_ID"
				.Type = GetType(String)
				.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueType
				.Caption = "Org Unit"
				.Description = "This value property displays the Org Unit ID."
				.IsValueType = True
				.IsRequired = True
				.KeyPosition = 2
				.MaxLength = 8
				.Capitalization = CALNENIX.Enumerations.CapitalizationRuleEnum.Lowercase
				.AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadOnly
				.TypeRef = "ORG"
			End With
			oISchema.Add(oOrganizationUnitId)

			'Description
			Dim oDescription As CALNENIX.API.Core.StringValuePropertyInfo = New CALNENIX.API.Core.StringValuePropertyInfo
			With oDescription
				.Name = "Description"
				.ColumnName = "DESCR"
				.Type = GetType(String)
				.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueType
				.Caption = "Description"
				.Description = "This value property displays the description."
				.IsValueType = True
				.IsRequired = True
				' The description allows up to 50 characters, and unlike the key columns it has no
				' capitalization rule.
				.MaxLength = 50
				.AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadOnly
				.TypeRef = "MEDIUM_DESCRIPTION"
			End With
			oISchema.Add(oDescription)

			'SortOrder
			Dim oSortOrder As CALNENIX.API.Core.IntegerValuePropertyInfo = New CALNENIX.API.Core.IntegerValuePropertyInfo
			With oSortOrder
				.Name = "SortOrder"
				.ColumnName = "SORT_ORDER"
				.Type = GetType(Integer)
				.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueType
				.Caption = "Sort Order"
				.Description = "This value property displays the sort order."
				.IsValueType = True
				.IsRequired = True
				' Sort order is an integer limited to -999 through 999, so values such as 1000 or
				' -1000 fall outside the declared range.
				.MinValue = -999
				.MaxValue = 999
				.AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadOnly
				.TypeRef = "SORT_ORDER"
			End With
			oISchema.Add(oSortOrder)

			'DefaultStructureFlag
			Dim oDefaultStructureFlag As CALNENIX.API.Core.BooleanValuePropertyInfo = New CALNENIX.API.Core.BooleanValuePropertyInfo
			With oDefaultStructureFlag
				.Name = "DefaultStructureFlag"
				.ColumnName = "DEFAULT_STRUCTURE_FLAG"
				.Type = GetType(Boolean)
				.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueType
				.Caption = "Default Structure"
				.Description = "This value property allows for the setting of the Default Structure flag."
				.IsValueType = True
				' The Boolean flags set no IsRequired, unlike the string and sort order columns,
				' and use the "YES_NO" type reference.
				.AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadOnly
				.TypeRef = "YES_NO"
			End With
			oISchema.Add(oDefaultStructureFlag)

			'AddedBy
			Dim oAddedBy As CALNENIX.API.Core.StringValuePropertyInfo = New CALNENIX.API.Core.StringValuePropertyInfo
			With oAddedBy
				.Name = "AddedBy"
				.ColumnName = "ADDOPER"
				.Type = GetType(String)
				.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueType
				.Caption = "Added by"
				.Description = "This value property displays the name of the person who created the record."
				.IsValueType = True
				' AddedBy is required while ChangedBy below is not, so a row that has never been
				' modified can leave ChangedBy empty.
				.IsRequired = True
				.MaxLength = 20
				.Capitalization = CALNENIX.Enumerations.CapitalizationRuleEnum.Lowercase
				.AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadOnly
				.TypeRef = "USER_ID"
			End With
			oISchema.Add(oAddedBy)

			'AddedOn
			Dim oAddedOn As CALNENIX.API.Core.DateValuePropertyInfo = New CALNENIX.API.Core.DateValuePropertyInfo
			With oAddedOn
				.Name = "AddedOn"
				.ColumnName = "ADDDATE"
				.Type = GetType(Date)
				.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueType
				.Caption = "Added on"
				.Description = "This value property displays the date the record was created."
				.IsValueType = True
				.AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadOnly
				.TypeRef = "datetime"
			End With
			oISchema.Add(oAddedOn)

			'ChangedBy
			Dim oChangedBy As CALNENIX.API.Core.StringValuePropertyInfo = New CALNENIX.API.Core.StringValuePropertyInfo
			With oChangedBy
				.Name = "ChangedBy"
				.ColumnName = "MODOPER"
				.Type = GetType(String)
				.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueType
				.Caption = "Modified by"
				.Description = "This value property displays the name of the person who last modified the record."
				.IsValueType = True
				.MaxLength = 20
				.Capitalization = CALNENIX.Enumerations.CapitalizationRuleEnum.Lowercase
				.AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadOnly
				.TypeRef = "USER_ID"
			End With
			oISchema.Add(oChangedBy)

			'ChangedOn
			Dim oChangedOn As CALNENIX.API.Core.DateValuePropertyInfo = New CALNENIX.API.Core.DateValuePropertyInfo
			With oChangedOn
				.Name = "ChangedOn"
				.ColumnName = "MODDATE"
				.Type = GetType(Date)
				.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueType
				.Caption = "Modified on"
				.Description = "This value property displays the date the record was created."
				.IsValueType = True
				.AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadOnly
				.TypeRef = "datetime"
			End With
			oISchema.Add(oChangedOn)

			'ConcurrencyId
			Dim oConcurrencyId As CALNENIX.API.Core.LongValuePropertyInfo = New CALNENIX.API.Core.LongValuePropertyInfo
			With oConcurrencyId
				.Name = "ConcurrencyId"
				.ColumnName = "CONCURRENCY_ID"
				.Type = GetType(Long)
				.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueType
				.Caption = "Concurrency ID"
				.Description = "This value property displays the concurrency ID."
				.IsValueType = True
				' The concurrency ID is a Long limited to 0 through 999999999999, twelve digits,
				' and is not required.
				.MinValue = 0L
				.MaxValue = 999999999999L
				.AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadOnly
				.TypeRef = "CONCURRENCY_ID"
			End With
			oISchema.Add(oConcurrencyId)

			'MemberPriceFlag
			Dim oMemberPriceFlag As CALNENIX.API.Core.BooleanValuePropertyInfo = New CALNENIX.API.Core.BooleanValuePropertyInfo
			With oMemberPriceFlag
				.Name = "MemberPriceFlag"
				.ColumnName = "MEMBER_PRICE_FLAG"
				.Type = GetType(Boolean)
				.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueType
				.Caption = "Member Price"
				.Description = "This value property allows for the setting of the Member Price flag."
				.IsValueType = True
				.AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadOnly
				.TypeRef = "YES_NO"
			End With
			oISchema.Add(oMemberPriceFlag)

			'RateStructure
			Dim oRateStructure As CALNENIX.API.Core.StringValuePropertyInfo = New CALNENIX.API.Core.StringValuePropertyInfo
			With oRateStructure
				.Name = "RateStructure"
				.ColumnName = "RATE_STRUCTURE"
				.Type = GetType(String)
				.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueType
				.Caption = "Rate Structure"
				.Description = "This value property displays the rate structure."
				.IsValueType = True
				.IsRequired = True
				' Marked read-only on update as well as being key part 3, so the rate structure
				' code is set when the row is created and stays fixed afterward; it sets no
				' MaxLength, unlike the two ID key columns.
				.IsReadOnly.OnUpdate = True
				.KeyPosition = 3
				.Capitalization = CALNENIX.Enumerations.CapitalizationRuleEnum.Lowercase
				.AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadOnly
				.TypeRef = "varchar"
			End With
			oISchema.Add(oRateStructure)

			'CanPurchaseMemberProductsFlag
			Dim oCanPurchaseMemberProductsFlag As CALNENIX.API.Core.BooleanValuePropertyInfo = New CALNENIX.API.Core.BooleanValuePropertyInfo
			With oCanPurchaseMemberProductsFlag
				.Name = "CanPurchaseMemberProductsFlag"
				.ColumnName = "CAN_PURCHASE_MEMBER_PRODUCTS_FLAG"
				.Type = GetType(Boolean)
				.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueType
				.Caption = "Can Purchase Member Products"
				.Description = "This value property allows non-members to purchase the product."
				.IsValueType = True
				.AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadOnly
				.TypeRef = "YES_NO"
			End With
			oISchema.Add(oCanPurchaseMemberProductsFlag)

			'Defaults
			Dim oDefaults As CALNENIX.API.Core.ListPropertyInfo = New CALNENIX.API.Core.ListPropertyInfo
			With oDefaults
				.Name = "Defaults"
				.Type = GetType(CALNENIX.API.ProductInfo.IRateStructureDefaults)
				.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.List
				.Caption = ""
				.Description = "This list property displays the defaults."
				.IsValueType = False
				' Defaults is a composition child list linked by all three key properties; each
				' pair propagates the parent's value on create, so a child made through this list
				' starts with the parent's organization, org unit and rate structure.
				With .Relationship
					.TargetCollectionInterface = GetType(CALNENIX.API.ProductInfo.IRateStructureDefaults)
					.MinOccurs = 0
					.MaxOccurs = 0
					.Add(New CALNENIX.API.Core.RelationshipPair("OrganizationId", "OrganizationId", True, CALNENIX.Enumerations.ValuePropogationFlags.OnCreate))
					.Add(New CALNENIX.API.Core.RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, CALNENIX.Enumerations.ValuePropogationFlags.OnCreate))
					.Add(New CALNENIX.API.Core.RelationshipPair("RateStructure", "RateStructure", True, CALNENIX.Enumerations.ValuePropogationFlags.OnCreate))
					.RelationshipType = CALNENIX.Enumerations.RelationshipTypeEnum.Composition
				End With
				.AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadOnly
			End With
			oISchema.Add(oDefaults)

			'DefaultRates
			Dim oDefaultRates As CALNENIX.API.Core.ListPropertyInfo = New CALNENIX.API.Core.ListPropertyInfo
			With oDefaultRates
				.Name = "DefaultRates"
				.Type = GetType(CALNENIX.API.ProductInfo.IRateStructureDefaultRates)
				.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.List
				.Caption = ""
				.Description = "This list property displays the default rates."
				.IsValueType = False
				' DefaultRates uses the same three key pairs and composition relationship as
				' Defaults, so a change to the parent key must be made in both lists.
				With .Relationship
					.TargetCollectionInterface = GetType(CALNENIX.API.ProductInfo.IRateStructureDefaultRates)
					.MinOccurs = 0
					.MaxOccurs = 0
					.Add(New CALNENIX.API.Core.RelationshipPair("OrganizationId", "OrganizationId", True, CALNENIX.Enumerations.ValuePropogationFlags.OnCreate))
					.Add(New CALNENIX.API.Core.RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, CALNENIX.Enumerations.ValuePropogationFlags.OnCreate))
					.Add(New CALNENIX.API.Core.RelationshipPair("RateStructure", "RateStructure", True, CALNENIX.Enumerations.ValuePropogationFlags.OnCreate))
					.RelationshipType = CALNENIX.Enumerations.RelationshipTypeEnum.Composition
				End With
				.AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadOnly
			End With
			oISchema.Add(oDefaultRates)

			'Transient properties
			Dim oCanDeleteStructure As CALNENIX.API.Core.BooleanValuePropertyInfo = New CALNENIX.API.Core.BooleanValuePropertyInfo
			' Transient properties set no ColumnName, unlike every column-backed property above;
			' these are the properties that have no table column.
			With oCanDeleteStructure
				.Name = "CanDeleteStructure"
				.Type = GetType(Boolean)
				.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueType
				.Caption = "Can Delete Structure"
				.Description = "This transient property is TRUE if a rate structure can be deleted."
				.IsValueType = True
				.AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadOnly
			End With
			oISchema.Add(oCanDeleteStructure)

			Dim oPreventRecursion As CALNENIX.API.Core.BooleanValuePropertyInfo = New CALNENIX.API.Core.BooleanValuePropertyInfo
			With oPreventRecursion
				.Name = "PreventRecursion"
				.Type = GetType(Boolean)
				.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueType
				.Caption = "PreventRecursion"
				.Description = "This transient property prevents recursion of triggering the code on the set of a property when values are automaitaclly changed on a rowbased or an action of another row."
				.IsValueType = True
				.AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadOnly
				' Only PreventRecursion sets a default value, so it starts False unless code sets
				' it.
				.DefaultValue = False
			End With
			oISchema.Add(oPreventRecursion)

			Dim oIsObjectNew As CALNENIX.API.Core.ObjectValuePropertyInfo = New CALNENIX.API.Core.ObjectValuePropertyInfo
			With oIsObjectNew
				.Name = "IsObjectNew"
				.Type = GetType(Boolean)
				.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueType
				.Caption = "Is Object New"
				.Description = "This transient property is TRUE if the object is new."
				.IsValueType = True
				.AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadOnly
			End With
			oISchema.Add(oIsObjectNew)
			' Registering the schema is the last step, after all properties and relationships are
			' attached.
			Me.Schemas.Add(oISchema)
		End Sub

		'====================================================================================================================================================
		'== Shared Function to call the required PropertyDescriptor shared function defined in the Object Interface
		'== Tries to use the API object first, if not found, uses the interface object
		'====================================================================================================================================================
		Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
			' The concrete item type comes from the same interface-to-type lookup that
			' InitializeClass uses for the item type, so both agree on the class.
			Dim t As Type = [Global].App.GetAPITypeForInterface(GetType(CALNENIX.API.ProductInfo.IRateStructure))
			Dim m As System.Reflection.MethodInfo
			' FlattenHierarchy lets the search find a public Shared PropertyDescriptors declared
			' on a base class of the item type, not only on the type itself.
			m = t.GetMethod("PropertyDescriptors", System.Reflection.BindingFlags.Static Or System.Reflection.BindingFlags.Public Or System.Reflection.BindingFlags.FlattenHierarchy)
			' When the item type has no such static method, the descriptors come from standard
			' TypeDescriptor reflection over the type.
			If m Is Nothing Then
				Return System.ComponentModel.TypeDescriptor.GetProperties(t)
			Else
				' Invoke gets Nothing as its target because the method is Shared, and Nothing as
				' its arguments, so the method found must take no parameters.
				Return m.Invoke(Nothing, Nothing)
			End If
		End Function

	End Class
End Namespace
