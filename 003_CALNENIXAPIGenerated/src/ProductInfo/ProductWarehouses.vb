' A typed collection of product warehouse business objects, backed by a schema that maps each
' property to a column of the PRODUCT_WAREHOUSE view. The constructors only forward to
' BusinessObjectCollection. InitializeClass records the list and item interfaces and resolves
' their concrete types through App. InitializeSchema reads _ListInterface, so InitializeClass must
' run before it. The three-id Fill, the typed Item, Add, AddNew, CreateNew and Remove members wrap
' the base collection and convert between IProductWarehouse and IBusinessObject. The shared
' PropertyDescriptors hands data binding the item type's own descriptors.
Imports System.ComponentModel
Imports CALNENIX.API.Core
Imports CALNENIX.Enumerations


Namespace ProductInfo
''' <summary>
''' Serializable works together with the SerializationInfo constructor below, so a serialized
''' collection can be rebuilt. ListBindable and Bindable let designers and binding code treat the
''' collection as a bindable list.
''' </summary>
<Serializable()> _
<Description("A collection of ProductWarehouse objects.")> _
<ListBindable(True)> _
<Bindable(True)> _
Public Class ProductWarehouses 
	Inherits BusinessObjectCollection
	Implements API.ProductInfo.IProductWarehouses

	
	''' <summary>
	''' Everything here is set up by the base constructor; the overridden InitializeClass and
	''' InitializeSchema below add the type-specific parts.
	''' </summary>
	Public Sub New()
		MyBase.New()
	End Sub
	
	''' <summary>
	''' Passes the organization and org unit ids straight to the base collection without checking
	''' them.
	''' </summary>
	Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String) 
		MyBase.New(OrgId, OrgUnitId) 
	End Sub
	
	''' <summary>
	''' Used when the collection is created with a name and a parent object. InitializeClass keeps a
	''' non-empty name given here.
	''' </summary>
	Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
		MyBase.New(Name, ParentObject) 
	End Sub
	
	''' <summary>
	''' Deserialization constructor required for ISerializable-style restore. It hands the stored
	''' state to the base class.
	''' </summary>
	Public Sub New(info As System.Runtime.Serialization.SerializationInfo, context As System.Runtime.Serialization.StreamingContext) 
		MyBase.New(info, context)
	End Sub
	
	Protected Overrides Sub InitializeClass()
		' Only fills in the default name when none was supplied, so a name from the
		' Name/ParentObject constructor is not overwritten.
		If Name.Length = 0 Then
			Name = "ProductWarehouses"
		End If
		CALNENIXNamespace = CALNENIX.Enumerations.NamespaceEnum.ProductInfo
		_ListInterface = GetType(CALNENIX.API.ProductInfo.IProductWarehouses)
		' The concrete list and item classes are looked up from the interfaces at run time rather
		' than named here, so they are whatever App maps to each interface.
		_ListType = App.GetAPITypeForInterface(_ListInterface)
		_ItemInterface = GetType(CALNENIX.API.ProductInfo.IProductWarehouse)
		_ItemType = App.GetAPITypeForInterface(_ItemInterface)
	End Sub
	
	''' <summary>
	''' Shadows the base Item so callers get IProductWarehouse without casting. An index outside
	''' 0..Count-1 returns Nothing instead of throwing: with three items, both -1 and 3 give
	''' Nothing.
	''' </summary>
	Public Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.ProductInfo.IProductWarehouse
		Get
			If (nIndex >= 0 And nIndex < Items.Count) Then
				Return CType(MyBase.Item(nIndex), CALNENIX.API.ProductInfo.IProductWarehouse)
			End If
			Return Nothing
		End Get
	End Property
	
	''' <summary>
	''' Reset first so criteria from an earlier Fill do not pile up, then adds one criterion per key
	''' part and loads through the base Fill. The filter names must match the schema property names
	''' OrganizationId, OrganizationUnitId and WarehouseId. For example, Fill("ORG1", "UNIT1",
	''' "WH01") asks for the rows whose three key columns hold those values.
	''' </summary>
	Public Overridable Overloads Sub Fill(ByVal OrganizationId As String, ByVal OrganizationUnitId As String, ByVal WarehouseId As String) 
		Filter.Reset()
		Filter.Add("OrganizationId", OrganizationId)
		Filter.Add("OrganizationUnitId", OrganizationUnitId)
		Filter.Add("WarehouseId", WarehouseId)
		Fill()
	End Sub
	
	''' <summary>
	''' Returns Count - 1 as the new item's index, which is its position when the base Add appends.
	''' If the list held two items before the call, the result is 2.
	''' </summary>
	Public Function Add(ByVal Item As CALNENIX.API.ProductInfo.IProductWarehouse) As Integer
		MyBase.Add(Item)
		Return Count - 1
	End Function
	
	''' <summary>
	''' Shadows the base AddNew only to give the result the item interface type; the work is done by
	''' the base class.
	''' </summary>
	Public Shadows Function AddNew() As CALNENIX.API.ProductInfo.IProductWarehouse
		Return MyBase.AddNew()
	End Function
	
	''' <summary>
	''' Builds the object through BaseCreateNew and sets IsNewObjectFlag on it. Nothing in this
	''' method adds it to the list, unlike AddNew.
	''' </summary>
	Public Function CreateNew() As CALNENIX.API.ProductInfo.IProductWarehouse
		Dim oBaseResult As IBusinessObject = MyBase.BaseCreateNew()
		oBaseResult.IsNewObjectFlag = True
		Return oBaseResult
	End Function
	
	Public Overloads Sub Remove(ByVal Item As CALNENIX.API.ProductInfo.IProductWarehouse)
		' The cast to IBusinessObject selects the base Remove overload instead of calling this one
		' again.
		MyBase.Remove(CType(Item, IBusinessObject))
	End Sub
	
	''' <summary>
	''' Builds one Schema named after the list interface's full name, adds one property description
	''' per API property, and registers it in Schemas at the end. It depends on _ListInterface
	''' having been set by InitializeClass.
	''' </summary>
	Protected Overrides Sub InitializeSchema()
		Dim oSchema As ISchema = New Schema()
		oSchema.Name = _ListInterface.FullName
		oSchema.ItemCaption = "Product Warehouse"
		oSchema.TableName = "PRODUCT_WAREHOUSE"
		oSchema.DatabaseObjectType = CALNENIX.API.Core.DatabaseObjectTypeEnum.View
		' KeyPosition 1, 2 and 3 on OrganizationId, OrganizationUnitId and WarehouseId make up the
		' composite key. The same three names are used by Fill and by every child relationship
		' below.
		Dim oOrganizationIdPropertyInfo As StringValuePropertyInfo = New StringValuePropertyInfo()
		With oOrganizationIdPropertyInfo
			.Name = "OrganizationId"
			.ColumnName = "ORG_ID"
			.Type = GetType(String)
			.PropertyType = PropertyTypeEnum.Value
			.Caption = "Organization"
			.Description = "This value property displays the organization ID."
			.IsValueType = True
			.IsRequired = True
			.KeyPosition = 1
			' Organization and org unit ids are limited to 8 characters and are uppercased by the
			' capitalization rule.
			.MaxLength = 8
			.Capitalization = CapitalizationRuleEnum.Uppercase
			.AccessModifier = AccessModifiers.ReadWrite
			.TypeRef = "ORG"
		End With
		oSchema.Add(oOrganizationIdPropertyInfo)
		Dim oOrganizationUnitIdPropertyInfo As StringValuePropertyInfo = New StringValuePropertyInfo()
		With oOrganizationUnitIdPropertyInfo
			.Name = "OrganizationUnitId"
			.ColumnName = "ORG_UNIT_ID"
			.Type = GetType(String)
			.PropertyType = PropertyTypeEnum.Value
			.Caption = "Org Unit"
			.Description = "This value property displays the Org Unit ID."
			.IsValueType = True
			.IsRequired = True
			.KeyPosition = 2
			.MaxLength = 8
			.Capitalization = CapitalizationRuleEnum.Uppercase
			.AccessModifier = AccessModifiers.ReadWrite
			.TypeRef = "ORG"
		End With
		oSchema.Add(oOrganizationUnitIdPropertyInfo)
		' WarehouseName and PostalCode are required but not part of the key, and both are offered
		' in advanced search.
		Dim oWarehouseNamePropertyInfo As StringValuePropertyInfo = New StringValuePropertyInfo()
		With oWarehouseNamePropertyInfo
			.Name = "WarehouseName"
			.ColumnName = "WAREHOUSE_NAME"
			.Type = GetType(String)
			.PropertyType = PropertyTypeEnum.Value
			.Caption = "Warehouse Name"
			.Description = "This value property displays the name of the warehouse."
			.IsValueType = True
			.IsRequired = True
			.MaxLength = 50 
			.AccessModifier = AccessModifiers.ReadWrite
			.TypeRef = "MEDIUM_DESCRIPTION"
			.IsAvailableforAdvancedSearch = True
		End With
		oSchema.Add(oWarehouseNamePropertyInfo)
		Dim oPostalCodePropertyInfo As StringValuePropertyInfo = New StringValuePropertyInfo()
		With oPostalCodePropertyInfo
			.Name = "PostalCode"
			.ColumnName = "POSTAL_CODE"
			.Type = GetType(String)
			.PropertyType = PropertyTypeEnum.Value
			.Caption = "Postal Code"
			.Description = "This value property displays the postal code of the warehouse."
			.IsValueType = True
			.IsRequired = True
			.MaxLength = 15 
			.AccessModifier = AccessModifiers.ReadWrite
			.TypeRef = "POSTAL_CODE"
			.IsAvailableforAdvancedSearch = True
		End With
		oSchema.Add(oPostalCodePropertyInfo)
		' Unlike the name and postal code, the description is not marked required. It allows up to
		' 255 characters.
		Dim oWarehouseDescriptionPropertyInfo As StringValuePropertyInfo = New StringValuePropertyInfo()
		With oWarehouseDescriptionPropertyInfo
			.Name = "WarehouseDescription"
			.ColumnName = "WAREHOUSE_DESCRIPTION"
			.Type = GetType(String)
			.PropertyType = PropertyTypeEnum.Value
			.Caption = "Description"
			.Description = "This value property displays the warehouse description."
			.IsValueType = True
			.MaxLength = 255 
			.AccessModifier = AccessModifiers.ReadWrite
			.TypeRef = "LONG_DESCRIPTION"
			.IsAvailableforAdvancedSearch = True
		End With
		oSchema.Add(oWarehouseDescriptionPropertyInfo)
		' The boolean defaults differ: PosFlag starts False, while ValidateBinsFlag and ActiveFlag
		' start True.
		Dim oPosFlagPropertyInfo As BooleanValuePropertyInfo = New BooleanValuePropertyInfo()
		With oPosFlagPropertyInfo
			.Name = "PosFlag"
			.ColumnName = "POS_FLAG"
			.Type = GetType(Boolean)
			.PropertyType = PropertyTypeEnum.Value
			.Caption = "POS"
			.Description = "This value property allows for the setting of the POS flag."
			.IsValueType = True
			.DefaultValue = False 
			.AccessModifier = AccessModifiers.ReadWrite
			.TypeRef = "YES_NO"
			.IsAvailableforAdvancedSearch = True
		End With
		oSchema.Add(oPosFlagPropertyInfo)
		Dim oValidateBinsFlagPropertyInfo As BooleanValuePropertyInfo = New BooleanValuePropertyInfo()
		With oValidateBinsFlagPropertyInfo
			.Name = "ValidateBinsFlag"
			.ColumnName = "VALIDATE_BINS_FLAG"
			.Type = GetType(Boolean)
			.PropertyType = PropertyTypeEnum.Value
			.Caption = "Validate Bins"
			.Description = "This value property allows for the setting of the Validate Bins flag."
			.IsValueType = True
			.DefaultValue = True 
			.AccessModifier = AccessModifiers.ReadWrite
			.TypeRef = "YES_NO"
		End With
		oSchema.Add(oValidateBinsFlagPropertyInfo)
		' Audit columns ADDOPER/ADDDATE and MODOPER/MODDATE. Of these, only AddedBy is marked
		' required; ChangedBy is not.
		Dim oAddedByPropertyInfo As StringValuePropertyInfo = New StringValuePropertyInfo()
		With oAddedByPropertyInfo
			.Name = "AddedBy"
			.ColumnName = "ADDOPER"
			.Type = GetType(String)
			.PropertyType = PropertyTypeEnum.Value
			.Caption = "Added by"
			.Description = "This value property displays the name of the person who created the record."
			.IsValueType = True
			.IsRequired = True
			.MaxLength = 20 
			.Capitalization = CapitalizationRuleEnum.Uppercase
			.AccessModifier = AccessModifiers.ReadWrite
			.TypeRef = "USER_ID"
		End With
		oSchema.Add(oAddedByPropertyInfo)
		Dim oAddedOnPropertyInfo As DateValuePropertyInfo = New DateValuePropertyInfo()
		With oAddedOnPropertyInfo
			.Name = "AddedOn"
			.ColumnName = "ADDDATE"
			.Type = GetType(Date)
			.PropertyType = PropertyTypeEnum.Value
			.Caption = "Added on"
			.Description = "This value property displays the date the record was created."
			.IsValueType = True
			.AccessModifier = AccessModifiers.ReadWrite
			.TypeRef = "datetime"
		End With
		oSchema.Add(oAddedOnPropertyInfo)
		Dim oChangedByPropertyInfo As StringValuePropertyInfo = New StringValuePropertyInfo()
		With oChangedByPropertyInfo
			.Name = "ChangedBy"
			.ColumnName = "MODOPER"
			.Type = GetType(String)
			.PropertyType = PropertyTypeEnum.Value
			.Caption = "Modified by"
			.Description = "This value property displays the name of the person who last modified the record."
			.IsValueType = True
			.MaxLength = 20 
			.Capitalization = CapitalizationRuleEnum.Uppercase
			.AccessModifier = AccessModifiers.ReadWrite
			.TypeRef = "USER_ID"
		End With
		oSchema.Add(oChangedByPropertyInfo)
		Dim oChangedOnPropertyInfo As DateValuePropertyInfo = New DateValuePropertyInfo()
		With oChangedOnPropertyInfo
			.Name = "ChangedOn"
			.ColumnName = "MODDATE"
			.Type = GetType(Date)
			.PropertyType = PropertyTypeEnum.Value
			.Caption = "Modified on"
			.Description = "This value property displays the date the record was last modified."
			.IsValueType = True
			.AccessModifier = AccessModifiers.ReadWrite
			.TypeRef = "datetime"
		End With
		oSchema.Add(oChangedOnPropertyInfo)
		' Bounded from 0 to 999999999999 (twelve nines). That range needs a Long rather than an
		' Integer.
		Dim oConcurrencyIdPropertyInfo As LongValuePropertyInfo = New LongValuePropertyInfo()
		With oConcurrencyIdPropertyInfo
			.Name = "ConcurrencyId"
			.ColumnName = "CONCURRENCY_ID"
			.Type = GetType(Long)
			.PropertyType = PropertyTypeEnum.Value
			.Caption = "Concurrency ID"
			.Description = "This value property displays the concurrency ID."
			.IsValueType = True
			.MinValue = 0
			.MaxValue = 999999999999 
			.AccessModifier = AccessModifiers.ReadWrite
			.TypeRef = "CONCURRENCY_ID"
		End With
		oSchema.Add(oConcurrencyIdPropertyInfo)
		Dim oActiveFlagPropertyInfo As BooleanValuePropertyInfo = New BooleanValuePropertyInfo()
		With oActiveFlagPropertyInfo
			.Name = "ActiveFlag"
			.ColumnName = "Active_Flag"
			.Type = GetType(Boolean)
			.PropertyType = PropertyTypeEnum.Value
			.Caption = "Active"
			.Description = "This value property allows determines whether the warehouse in active or not."
			.IsValueType = True
			.DefaultValue = True 
			.AccessModifier = AccessModifiers.ReadWrite
			.TypeRef = "YES_NO"
		End With
		oSchema.Add(oActiveFlagPropertyInfo)
		' Third key part. Unlike the other two key ids, no MaxLength or capitalization rule is
		' set, and its TypeRef is varchar.
		Dim oWarehouseIdPropertyInfo As StringValuePropertyInfo = New StringValuePropertyInfo()
		With oWarehouseIdPropertyInfo
			.Name = "WarehouseId"
			.ColumnName = "WAREHOUSE_ID"
			.Type = GetType(String)
			.PropertyType = PropertyTypeEnum.Value
			.Caption = "Warehouse"
			.Description = "This value property displays the warehouse ID."
			.IsValueType = True
			.IsRequired = True
			.KeyPosition = 3
			.AccessModifier = AccessModifiers.ReadWrite
			.TypeRef = "varchar"
			.IsAvailableforAdvancedSearch = True
		End With
		oSchema.Add(oWarehouseIdPropertyInfo)
		' A code property typed as AppCountry rather than a plain string, with "USA" as its
		' default value.
		Dim oCountryCodePropertyInfo As CodePropertyInfo = New CodePropertyInfo()
		With oCountryCodePropertyInfo
			.Name = "CountryCode"
			.ColumnName = "COUNTRY_CODE"
			.IsValueType = True
			.PropertyType = PropertyTypeEnum.Code
			.Type = GetType(AppCountry)
			.Caption = "Country" 
			.Description = "This code property displays the Country code." 
			.IsAvailableforAdvancedSearch = True	
			.AccessModifier = AccessModifiers.ReadWrite
			.DefaultValue = "USA"
		End With
		oSchema.Add(oCountryCodePropertyInfo)
		' Parent-child list of bins. Each RelationshipPair maps a parent key field to the child
		' field of the same name, with propagation set to Always, so the child is linked through
		' all three key parts. MinOccurs and MaxOccurs are both 0 here and for ShipViaMappings.
		Dim oBinsPropertyInfo As ListPropertyInfo = New ListPropertyInfo()
		With oBinsPropertyInfo
			.Name = "Bins"
			.Type = getType(API.ProductInfo.IProductWarehouseBins)
			.PropertyType = PropertyTypeEnum.List
			.Caption = ""
			.Description = "This list property displays the bins."
			.IsValueType = False
			.Relationship.TargetCollectionInterface = GetType(API.ProductInfo.IProductWarehouseBins)
			.Relationship.MinOccurs = 0
			.Relationship.MaxOccurs = 0
			.Relationship.Add(new RelationshipPair("OrganizationId", "OrganizationId", True, CALNENIX.Enumerations.ValuePropogationFlags.Always))
			.Relationship.Add(new RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, CALNENIX.Enumerations.ValuePropogationFlags.Always))
			.Relationship.Add(new RelationshipPair("WarehouseId", "WarehouseId", True, CALNENIX.Enumerations.ValuePropogationFlags.Always))
			.Relationship.RelationshipType = CALNENIX.Enumerations.RelationshipTypeEnum.ParentChild
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		oSchema.Add(oBinsPropertyInfo)
		' Linked by the same three key pairs as Bins, but with MaxOccurs 1.
		Dim oMappingMasterPropertyInfo As ListPropertyInfo = New ListPropertyInfo()
		With oMappingMasterPropertyInfo
			.Name = "MappingMaster"
			.Type = GetType(API.InventoriedProductInfo.IINV610MappingMaster)
			.PropertyType = PropertyTypeEnum.List
			.Caption = "Mapping"
			.Description = "This list property displays the mapping master."
			.IsValueType = False
			.Relationship.TargetCollectionInterface = GetType(API.InventoriedProductInfo.IINV610MappingMasters)
			.Relationship.MinOccurs = 0
			.Relationship.MaxOccurs = 1
			.Relationship.Add(new RelationshipPair("OrganizationId", "OrganizationId", True, CALNENIX.Enumerations.ValuePropogationFlags.Always))
			.Relationship.Add(new RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, CALNENIX.Enumerations.ValuePropogationFlags.Always))
			.Relationship.Add(new RelationshipPair("WarehouseId", "WarehouseId", True, CALNENIX.Enumerations.ValuePropogationFlags.Always))
			.Relationship.RelationshipType = CALNENIX.Enumerations.RelationshipTypeEnum.ParentChild
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		oSchema.Add(oMappingMasterPropertyInfo)
		' Same relationship shape as Bins: parent-child, the three key pairs, and MinOccurs and
		' MaxOccurs 0.
		Dim oShipViaMappingsPropertyInfo As ListPropertyInfo = New ListPropertyInfo()
		With oShipViaMappingsPropertyInfo
			.Name = "ShipViaMappings"
			.Type = GetType(API.InventoriedProductInfo.IINV610ShipviaMappings)
			.PropertyType = PropertyTypeEnum.List
			.Caption = ""
			.Description = "This list property displays the ship-via mappings."
			.IsValueType = False
			.Relationship.TargetCollectionInterface = GetType(API.InventoriedProductInfo.IINV610ShipviaMappings)
			.Relationship.MinOccurs = 0
			.Relationship.MaxOccurs = 0
			.Relationship.Add(new RelationshipPair("OrganizationId", "OrganizationId", True, CALNENIX.Enumerations.ValuePropogationFlags.Always))
			.Relationship.Add(new RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, CALNENIX.Enumerations.ValuePropogationFlags.Always))
			.Relationship.Add(new RelationshipPair("WarehouseId", "WarehouseId", True, CALNENIX.Enumerations.ValuePropogationFlags.Always))
			.Relationship.RelationshipType = CALNENIX.Enumerations.RelationshipTypeEnum.ParentChild
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		oSchema.Add(oShipViaMappingsPropertyInfo)
		' This and the next three entries are object values typed IShippingMaintenanceOrders with
		' no ColumnName, so the schema ties them to no view column. Their descriptions call them
		' transient.
		Dim oOrdersWithNoPackingSlipPropertyInfo As ObjectValuePropertyInfo = New ObjectValuePropertyInfo()
		With oOrdersWithNoPackingSlipPropertyInfo
			.Name = "OrdersWithNoPackingSlip"
			.Type = GetType(API.Core.IShippingMaintenanceOrders)
			.PropertyType = PropertyTypeEnum.Value
			.Caption = "Orders With No Packing Slip"
			.Description = "This transient property displays the orders that do not have a packing slip."
			.IsValueType = True
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		oSchema.Add(oOrdersWithNoPackingSlipPropertyInfo)
		Dim oOrdersWithPackingSlipButNotInvoicedPropertyInfo As ObjectValuePropertyInfo = New ObjectValuePropertyInfo()
		With oOrdersWithPackingSlipButNotInvoicedPropertyInfo
			.Name = "OrdersWithPackingSlipButNotInvoiced"
			.Type = GetType(API.Core.IShippingMaintenanceOrders)
			.PropertyType = PropertyTypeEnum.Value
			.Caption = "Orders With Packing Slip But Not Invoiced"
			.Description = "This transient property displays the orders that have a packing slip, but have not been invoiced."
			.IsValueType = True
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		oSchema.Add(oOrdersWithPackingSlipButNotInvoicedPropertyInfo)
		Dim oOrdersReadyForShippingPropertyInfo As ObjectValuePropertyInfo = New ObjectValuePropertyInfo()
		With oOrdersReadyForShippingPropertyInfo
			.Name = "OrdersReadyForShipping"
			.Type = GetType(API.Core.IShippingMaintenanceOrders)
			.PropertyType = PropertyTypeEnum.Value
			.Caption = "Orders Ready for Shipping"
			.Description = "This transient property displays the orders that are ready to be shipped."
			.IsValueType = True
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		oSchema.Add(oOrdersReadyForShippingPropertyInfo)
		Dim oOrdersShippedPropertyInfo As ObjectValuePropertyInfo = New ObjectValuePropertyInfo()
		With oOrdersShippedPropertyInfo
			.Name = "OrdersShipped"
			.Type = GetType(API.Core.IShippingMaintenanceOrders)
			.PropertyType = PropertyTypeEnum.Value
			.Caption = "Orders Shipped"
			.Description = "This transient property displays the orders that have shipped."
			.IsValueType = True
			.AccessModifier = AccessModifiers.ReadWrite
		End With
		oSchema.Add(oOrdersShippedPropertyInfo)
		' The schema takes effect only once it is added here.
		Schemas.Add(oSchema)
	End Sub
	
	''' <summary>
	''' Shared, so binding code can get the columns without an instance. The reflection lookup
	''' searches the resolved item type for a public static PropertyDescriptors method, including
	''' inherited statics through FlattenHierarchy. If one exists, it is invoked with no instance
	''' and no arguments. Otherwise the descriptors come from TypeDescriptor.GetProperties on that
	''' type.
	''' </summary>
	Public Shared Shadows Function PropertyDescriptors() As PropertyDescriptorCollection
		Dim oType As Type = App.GetAPITypeForInterface(GetType(API.ProductInfo.IProductWarehouse))
		Dim pInfo As System.Reflection.MethodInfo = oType.GetMethod("PropertyDescriptors", System.Reflection.BindingFlags.Static Or System.Reflection.BindingFlags.Public Or System.Reflection.BindingFlags.FlattenHierarchy)
		
		If (pInfo Is Nothing) Then
			Return TypeDescriptor.GetProperties(oType)
		Else
			Return CType(pInfo.Invoke(Nothing, Nothing), PropertyDescriptorCollection)
		End If
	End Function
	
End Class
End Namespace
