' Keeps a bindable, serializable list of membership product view items that reads from the
' MBR_PRODUCT_VW database view, building on BusinessObjectCollection. InitializeClass records the
' list and item interfaces and resolves their concrete API types through CALNENIX.Global.App.
' InitializeSchema then builds one schema describing every column of the view and registers it in
' Schemas. The schema name is read from _ListInterface, so class initialization has to run before
' schema initialization. Callers load rows for one product with Fill(ProductId), read them through
' the bounds-checked default Item property, and add, create or remove items through typed wrappers
' over the base collection methods.
Imports Microsoft.VisualBasic
Imports System
Imports System.ComponentModel
Imports CALNENIX.API.Core
Imports CALNENIX.API.MembershipInfo
Imports CALNENIX.Enumerations

Namespace MembershipInfo
 
''' <summary>
''' A collection of Membership Product View objects
''' </summary>
''' <remarks>
''' </remarks>
<Serializable(), _
 ComponentModel.Bindable(True), _
 ComponentModel.ListBindable(True), _
 ComponentModel.Description("A collection of Membership Product View objects")> _
Public Class MembershipProductViewList
	Inherits BusinessObjectCollection 
	Implements IMembershipProductViewList

#Region " Constructors "

	''' <summary>
	''' Parameterless constructor; all setup is left to the base class, which holds the name,
	''' filter, schema and item storage this class relies on.
	''' </summary>
	Public Sub New()
		MyBase.New()
	End Sub

	''' <summary>
	''' Builds the list for a given organization and organization unit; both ids go unchanged to the
	''' base constructor, and this class neither checks nor normalizes them.
	''' </summary>
	Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String) 
		MyBase.New(OrgId, OrgUnitId)
	End Sub	

	''' <summary>
	''' Builds the list as a named child of another business object; the name given here is kept by
	''' InitializeClass, which only supplies a default name when Name is empty.
	''' </summary>
	Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject) 
		MyBase.New(Name, ParentObject)
	End Sub

#End Region ' " Constructors "

#Region " For Serialization "

	''' <summary>
	''' The .NET serialization framework calls this signature when it restores an object that uses
	''' custom serialization; it forwards the stored data to the base, so any state this class adds
	''' must be restored there or rebuilt by initialization.
	''' </summary>
	Public Sub New( _
	  ByVal info As System.Runtime.Serialization.SerializationInfo, _
	  ByVal context As System.Runtime.Serialization.StreamingContext)
		MyBase.New(info, context)
	End Sub
#End Region ' " For Serialization "

#Region " Class Initialization "

	''' <summary>
	''' Initializes class attributes
	''' </summary>
	''' <remarks>
	''' </remarks>
	Protected Overrides Sub InitializeClass()
		' Keeps a name that a constructor already set, and falls back to the class name only when
		' Name is an empty string.
		If Name.Length = 0 Then
			Name = "MembershipProductViewList"
		End If

		CALNENIXNamespace = NamespaceEnum.MembershipInfo

		' The list and item interfaces are fixed here, but the concrete classes are looked up at
		' run time. Code that depends on _ListType or _ItemType therefore gets whatever type the
		' application maps to these interfaces, not necessarily a class from this namespace.
		_ListInterface = GetType(IMembershipProductViewList)
		_ListType = CALNENIX.Global.App.GetAPITypeForInterface(_ListInterface)
		_ItemInterface = GetType(IMembershipProductView)
		_ItemType = CALNENIX.Global.App.GetAPITypeForInterface(_ItemInterface)
		
	End Sub
#End Region ' " Class Initialization "
#Region " IMembershipProductViewList Implementation "

	''' <summary>
	''' Gets a(n) IMembershipProductView object
	''' </summary>
	''' <remarks>
	''' Required by IMembershipProductViewList interface
	''' </remarks>
	Public Default ReadOnly Property Item(ByVal nIndex As Integer) As IMembershipProductView Implements IMembershipProductViewList.Item
		Get
			' Both bounds are checked before the base indexer is touched. For example, with three
			' items, index 2 returns the third item, while index 3 or -1 returns Nothing instead
			' of raising an out-of-range error, so callers must test the result for Nothing.
			If (nIndex >=0 And nIndex < Items.Count)
				' The stored element is cast to the item interface; an element that does not
				' implement IMembershipProductView would make this cast throw rather than return
				' Nothing.
				Return CType(MyBase.Item(nIndex), IMembershipProductView)
			End If
			Return Nothing  
		End Get
	End Property

	

	''' <summary>
	''' Fills list with MembershipProductView objects 
	''' </summary>
	''' <remarks>
	''' Required by IMembershipProductViewList interface
	''' </remarks>
	Public Overridable Overloads Sub Fill(ByVal ProductId As String) Implements IMembershipProductViewList.Fill
		' Clears earlier criteria first, so a second call with another product does not add a
		' second ProductId condition on top of the first one.
		Filter.Reset
		' The key "ProductId" matches the Name given to the PRODUCT_ID property in
		' InitializeSchema, which links this filter entry to that column.
		Filter.Add("ProductId", ProductId)
		' Hands over to the parameterless Fill of the base class, which runs with the filter as
		' set on the two lines above.
		Fill
	End Sub			


	''' <summary>
	''' Adds given IMembershipProductView object to collection
	''' </summary>
	''' <remarks>
	''' Required by IMembershipProductViewList interface
	''' </remarks>
	Public Overloads Function Add(ByVal Item As IMembershipProductView) As Integer Implements IMembershipProductViewList.Add
		' The base Add's own return value is ignored; the index is computed afterwards from Count.
		MyBase.Add(Item)
		' Assumes the base appends at the end. For example, with two items already present, Count
		' becomes 3 after the add and 2 is returned as the new item's index.
		Return Count - 1
	End Function

	''' <summary>
	''' Creates and adds a new IMembershipProductView object to collection
	''' </summary>
	''' <remarks>
	''' Required by IMembershipProductViewList interface
	''' </remarks>
	Public Overloads Function AddNew() As IMembershipProductView Implements IMembershipProductViewList.AddNew
		' Returns the base result as the item interface. Unlike CreateNew, this method does not
		' set IsNewObjectFlag; any new-object marking is left to the base AddNew.
		Return MyBase.AddNew()
	End Function
	
	''' <summary>
	''' Creates a new IMembershipProductView object
	''' </summary>
	''' <remarks>
	''' Required by IMembershipProductViewList interface
	''' </remarks>
	Public Overloads Function CreateNew() As IMembershipProductView Implements IMembershipProductViewList.CreateNew
		Dim result As IBusinessObject

		' BaseCreateNew builds the item object. Nothing in this method adds the result to the
		' list, which is what separates CreateNew from AddNew.
		result = BaseCreateNew()
		' Marks the object as new before anyone else gets it, so later code sees it flagged as
		' never loaded from the view.
		result.IsNewObjectFlag = true
		' The cast throws if the created object does not implement IMembershipProductView, for
		' example when the interface maps to an unrelated type.
		Return CType(result, IMembershipProductView)
	End Function		


	''' <summary>
	''' Removes given IMembershipProductView object from collection
	''' </summary>
	''' <remarks>
	''' Required by IMembershipProductViewList interface
	''' </remarks>
	Overloads Sub Remove(ByVal Item As IMembershipProductView) Implements IMembershipProductViewList.Remove
		' Typed pass-through so callers holding the interface can remove an item without casting;
		' all removal behaviour comes from the base Remove.
		MyBase.Remove(Item)
	End Sub
#End Region ' " IMembershipProductViewList Implementation "

#Region " Shared "
	''' <summary>
	''' Initializes schemas for this and all child BusinessObjectCollections
	''' </summary>
	''' <remarks>
	''' </remarks>
	Protected Overrides Sub InitializeSchema()

		'---------------------------------------------------
		' Define Schema Information for the Membership Product View List object
		'---------------------------------------------------
		Dim objSchema As ISchema

		' One schema object is built per call and covers every column of the view; it is only
		' registered in Schemas after all properties are added.
		objSchema = New Schema
	
		' Uses _ListInterface from InitializeClass; if this method ran before class
		' initialization, the field would still be Nothing and reading FullName would fail.
		objSchema.Name = _ListInterface.FullName
		objSchema.ItemCaption = "Membership Product View"
		objSchema.TableName = "MBR_PRODUCT_VW"
		' CType of the string "False" to Boolean yields False, so the primary search group is
		' turned off.
		objSchema.UsePrimarySearchGroup = CType("False",Boolean)
		' Marks the source as a database view, not a table, matching the MBR_PRODUCT_VW name
		' above.
		objSchema.DatabaseObjectType = DatabaseObjectTypeEnum.View

		'ProductId
		Dim propProductId As New StringValuePropertyInfo
		With propProductId
			.Name = "ProductId"
			.ColumnName = "PRODUCT_ID"
			.Type = GetType(System.String)
			.PropertyType = PropertyTypeEnum.DataProperty 
			.Caption = "Product Id"
			.Description = "Product Id"
			.IsValueType = True 
			.IsRequired = True 
			' ProductId is the only property in this schema that is given a KeyPosition, so it
			' alone forms the key at position 1.
			.KeyPosition = 1
			' Although the value is a numeric id, it is held as a string, with at most nine
			' characters allowed.
			.MaxLength = 9
			.AccessModifier = AccessModifiers.Private 
			.TypeRef = "NUMERIC_ID"
		End With
		objSchema.Add(propProductId)

		'OrganizationId
		Dim propOrganizationId As New StringValuePropertyInfo
		With propOrganizationId
			.Name = "OrganizationId"
			.ColumnName = "ORG_ID"
			.Type = GetType(System.String)
			.PropertyType = PropertyTypeEnum.DataProperty 
			.Caption = "Organization Id"
			.Description = "Organization Id"
			.IsValueType = True 
			.IsRequired = True 
			.MaxLength = 8
			' OrganizationId, OrganizationUnitId, Subsystem and SubgroupMasterCustomer are the
			' only properties set to ToUpper capitalization; all other string properties carry no
			' capitalization rule.
			.Capitalization = CapitalizationRuleEnum.ToUpper
			.AccessModifier = AccessModifiers.Private 
			.TypeRef = "ORG"
		End With
		objSchema.Add(propOrganizationId)

		'OrganizationUnitId
		Dim propOrganizationUnitId As New StringValuePropertyInfo
		With propOrganizationUnitId
			.Name = "OrganizationUnitId"
			.ColumnName = "ORG_UNIT_ID"
			.Type = GetType(System.String)
			.PropertyType = PropertyTypeEnum.DataProperty 
			.Caption = "Organization Unit Id"
			.Description = "Organization Unit Id"
			.IsValueType = True 
			.IsRequired = True 
			.MaxLength = 8
			.Capitalization = CapitalizationRuleEnum.ToUpper
			.AccessModifier = AccessModifiers.Private 
			.TypeRef = "ORG"
		End With
		objSchema.Add(propOrganizationUnitId)

		'ParentProduct
		Dim propParentProduct As New StringValuePropertyInfo
		With propParentProduct
			.Name = "ParentProduct"
			.ColumnName = "PARENT_PRODUCT"
			.Type = GetType(System.String)
			.PropertyType = PropertyTypeEnum.DataProperty 
			.Caption = "Parent Product"
			.Description = "Parent Product"
			.IsValueType = True 
			.IsRequired = True 
			' ParentProduct and ProductCode share the PRODUCT_CODE type reference and the
			' 24-character limit.
			.MaxLength = 24
			.AccessModifier = AccessModifiers.Private 
			.TypeRef = "PRODUCT_CODE"
		End With
		objSchema.Add(propParentProduct)

		'ProductCode
		Dim propProductCode As New StringValuePropertyInfo
		With propProductCode
			.Name = "ProductCode"
			.ColumnName = "PRODUCT_CODE"
			.Type = GetType(System.String)
			.PropertyType = PropertyTypeEnum.DataProperty 
			.Caption = "Product"
			.Description = "Product"
			.IsValueType = True 
			.IsRequired = True 
			.MaxLength = 24
			.AccessModifier = AccessModifiers.Private 
			.TypeRef = "PRODUCT_CODE"
		End With
		objSchema.Add(propProductCode)

		'Subsystem
		Dim propSubsystem As New StringValuePropertyInfo
		With propSubsystem
			.Name = "Subsystem"
			.ColumnName = "SUBSYSTEM"
			.Type = GetType(System.String)
			.PropertyType = PropertyTypeEnum.DataProperty 
			.Caption = "Subsystem"
			.Description = "Subsystem"
			.IsValueType = True 
			.IsRequired = True 
			.MaxLength = 4
			.Capitalization = CapitalizationRuleEnum.ToUpper
			.AccessModifier = AccessModifiers.Private 
			.TypeRef = "SUBSYSTEM_CODE"
		End With
		objSchema.Add(propSubsystem)

		'ShortName
		Dim propShortName As New StringValuePropertyInfo
		With propShortName
			.Name = "ShortName"
			.ColumnName = "SHORT_NAME"
			.Type = GetType(System.String)
			.PropertyType = PropertyTypeEnum.DataProperty 
			.Caption = "Short Name"
			.Description = "Short Name"
			.IsValueType = True 
			.IsRequired = True 
			' ShortName and Description share the PRODUCT_MEDIUM_DESCRIPTION type reference and
			' the 500-character limit; LongName allows 1000.
			.MaxLength = 500
			.AccessModifier = AccessModifiers.Private 
			.TypeRef = "PRODUCT_MEDIUM_DESCRIPTION"
		End With
		objSchema.Add(propShortName)

		'LongName
		Dim propLongName As New StringValuePropertyInfo
		With propLongName
			.Name = "LongName"
			.ColumnName = "LONG_NAME"
			.Type = GetType(System.String)
			.PropertyType = PropertyTypeEnum.DataProperty 
			.Caption = "Long Name"
			.Description = "Long Name"
			.IsValueType = True 
			.IsRequired = True 
			.MaxLength = 1000
			.AccessModifier = AccessModifiers.Private 
			.TypeRef = "PRODUCT_LONG_DESCRIPTION"
		End With
		objSchema.Add(propLongName)

		'MasterProductFlag
		Dim propMasterProductFlag As New StringValuePropertyInfo
		With propMasterProductFlag
			.Name = "MasterProductFlag"
			.ColumnName = "MASTER_PRODUCT_FLAG"
			.Type = GetType(System.String)
			.PropertyType = PropertyTypeEnum.DataProperty 
			.Caption = "Master Product"
			.Description = "Master Product"
			.IsValueType = True 
			.IsRequired = True 
			' Each YES_NO flag in this schema is a one-character string that is required and has
			' the default "Y".
			.DefaultValue = "Y"
			.MaxLength = 1
			.AccessModifier = AccessModifiers.Private 
			.TypeRef = "YES_NO"
		End With
		objSchema.Add(propMasterProductFlag)

		'PackageDiscountPercent
		Dim propPackageDiscountPercent As New StringValuePropertyInfo
		With propPackageDiscountPercent
			.Name = "PackageDiscountPercent"
			.ColumnName = "PACKAGE_DISCOUNT_PCT"
			.Type = GetType(System.String)
			.PropertyType = PropertyTypeEnum.DataProperty 
			.Caption = "Package Discount Percent"
			.Description = "Package Discount Percent"
			.IsValueType = True 
			.IsRequired = True 
			' The percentage is held as a string of up to five characters with the text default
			' "0", not as a number, so any arithmetic on it needs a conversion first.
			.DefaultValue = "0"
			.MaxLength = 5
			.AccessModifier = AccessModifiers.Private 
			.TypeRef = "PERCENTAGE_MEDIUM"
		End With
		objSchema.Add(propPackageDiscountPercent)

		'ProductStatusDate
		Dim propProductStatusDate As New DateValuePropertyInfo
		With propProductStatusDate
			.Name = "ProductStatusDate"
			.ColumnName = "PRODUCT_STATUS_DATE"
			.Type = GetType(Date)
			.PropertyType = PropertyTypeEnum.DataProperty 
			.Caption = "Product Status Date"
			.Description = "Product Status Date"
			.IsValueType = True 
			' Date properties set no MaxLength. ProductStatusDate is required, while
			' AvailableDate, ExpirationDate and LastSoldDate are left optional.
			.IsRequired = True 
			.AccessModifier = AccessModifiers.Private 
			.TypeRef = "datetime"
		End With
		objSchema.Add(propProductStatusDate)

		'AvailableDate
		Dim propAvailableDate As New DateValuePropertyInfo
		With propAvailableDate
			.Name = "AvailableDate"
			.ColumnName = "AVAILABLE_DATE"
			.Type = GetType(Date)
			.PropertyType = PropertyTypeEnum.DataProperty 
			.Caption = "Available Date"
			.Description = "Available Date"
			.IsValueType = True 
			.AccessModifier = AccessModifiers.Private 
			.TypeRef = "datetime"
		End With
		objSchema.Add(propAvailableDate)

		'ExpirationDate
		Dim propExpirationDate As New DateValuePropertyInfo
		With propExpirationDate
			.Name = "ExpirationDate"
			.ColumnName = "EXPIRATION_DATE"
			.Type = GetType(Date)
			.PropertyType = PropertyTypeEnum.DataProperty 
			.Caption = "Expiration Date"
			.Description = "Expiration Date"
			.IsValueType = True 
			.AccessModifier = AccessModifiers.Private 
			.TypeRef = "datetime"
		End With
		objSchema.Add(propExpirationDate)

		'QuantityPerUnit
		Dim propQuantityPerUnit As New DecimalValuePropertyInfo
		With propQuantityPerUnit
			.Name = "QuantityPerUnit"
			.ColumnName = "QUANTITY_PER_UNIT"
			.Type = GetType(Decimal)
			.PropertyType = PropertyTypeEnum.DataProperty 
			.Caption = "Quantity Per Unit"
			.Description = "Quantity Per Unit"
			.IsValueType = True 
			.IsRequired = True 
			' QuantityPerUnit is the only property declared as Decimal. Its default is the number
			' 0, and it is limited to the range -999999 to 999999, so 1000000 is outside the
			' allowed range.
			.DefaultValue = 0
			.MinValue = -999999
			.MaxValue = 999999
			.AccessModifier = AccessModifiers.Private 
			.TypeRef = "numeric"
		End With
		objSchema.Add(propQuantityPerUnit)

		'AvailableToOrdersFlag
		Dim propAvailableToOrdersFlag As New StringValuePropertyInfo
		With propAvailableToOrdersFlag
			.Name = "AvailableToOrdersFlag"
			.ColumnName = "AVAILABLE_TO_ORDERS_FLAG"
			.Type = GetType(System.String)
			.PropertyType = PropertyTypeEnum.DataProperty 
			.Caption = "Available To Orders"
			.Description = "Available To Orders"
			.IsValueType = True 
			.IsRequired = True 
			.DefaultValue = "Y"
			.MaxLength = 1
			.AccessModifier = AccessModifiers.Private 
			.TypeRef = "YES_NO"
		End With
		objSchema.Add(propAvailableToOrdersFlag)

		'RenewableFlag
		Dim propRenewableFlag As New StringValuePropertyInfo
		With propRenewableFlag
			.Name = "RenewableFlag"
			.ColumnName = "RENEWABLE_FLAG"
			.Type = GetType(System.String)
			.PropertyType = PropertyTypeEnum.DataProperty 
			.Caption = "Renewable"
			.Description = "Renewable"
			.IsValueType = True 
			.IsRequired = True 
			.DefaultValue = "Y"
			.MaxLength = 1
			.AccessModifier = AccessModifiers.Private 
			.TypeRef = "YES_NO"
		End With
		objSchema.Add(propRenewableFlag)

		'ReturnableFlag
		Dim propReturnableFlag As New StringValuePropertyInfo
		With propReturnableFlag
			.Name = "ReturnableFlag"
			.ColumnName = "RETURNABLE_FLAG"
			.Type = GetType(System.String)
			.PropertyType = PropertyTypeEnum.DataProperty 
			.Caption = "Returnable"
			.Description = "Returnable"
			.IsValueType = True 
			.IsRequired = True 
			.DefaultValue = "Y"
			.MaxLength = 1
			.AccessModifier = AccessModifiers.Private 
			.TypeRef = "YES_NO"
		End With
		objSchema.Add(propReturnableFlag)

		'StandingOrderBackissFlag
		Dim propStandingOrderBackissFlag As New StringValuePropertyInfo
		With propStandingOrderBackissFlag
			.Name = "StandingOrderBackissFlag"
			.ColumnName = "STANDING_ORDER_BACKISS_FLAG"
			.Type = GetType(System.String)
			.PropertyType = PropertyTypeEnum.DataProperty 
			.Caption = "Standing Order Backiss"
			.Description = "Standing Order Backiss"
			.IsValueType = True 
			.IsRequired = True 
			.DefaultValue = "Y"
			.MaxLength = 1
			.AccessModifier = AccessModifiers.Private 
			.TypeRef = "YES_NO"
		End With
		objSchema.Add(propStandingOrderBackissFlag)

		'LastSoldDate
		Dim propLastSoldDate As New DateValuePropertyInfo
		With propLastSoldDate
			.Name = "LastSoldDate"
			.ColumnName = "LAST_SOLD_DATE"
			.Type = GetType(Date)
			.PropertyType = PropertyTypeEnum.DataProperty 
			.Caption = "Last Sold Date"
			.Description = "Last Sold Date"
			.IsValueType = True 
			.AccessModifier = AccessModifiers.Private 
			.TypeRef = "datetime"
		End With
		objSchema.Add(propLastSoldDate)

		'CumSoldQuantity
		Dim propCumSoldQuantity As New StringValuePropertyInfo
		With propCumSoldQuantity
			.Name = "CumSoldQuantity"
			.ColumnName = "CUM_SOLD_QTY"
			.Type = GetType(System.String)
			.PropertyType = PropertyTypeEnum.DataProperty 
			.Caption = "Cum Sold Quantity"
			.Description = "Cum Sold Quantity"
			.IsValueType = True 
			.IsRequired = True 
			' CumSoldQuantity and YtdSoldQuantity hold quantities as strings of up to nine
			' characters, with the text default "0" and the QUANTITY type reference.
			.DefaultValue = "0"
			.MaxLength = 9
			.AccessModifier = AccessModifiers.Private 
			.TypeRef = "QUANTITY"
		End With
		objSchema.Add(propCumSoldQuantity)

		'YtdSoldQuantity
		Dim propYtdSoldQuantity As New StringValuePropertyInfo
		With propYtdSoldQuantity
			.Name = "YtdSoldQuantity"
			.ColumnName = "YTD_SOLD_QTY"
			.Type = GetType(System.String)
			.PropertyType = PropertyTypeEnum.DataProperty 
			.Caption = "Ytd Sold Quantity"
			.Description = "Ytd Sold Quantity"
			.IsValueType = True 
			.IsRequired = True 
			.DefaultValue = "0"
			.MaxLength = 9
			.AccessModifier = AccessModifiers.Private 
			.TypeRef = "QUANTITY"
		End With
		objSchema.Add(propYtdSoldQuantity)

		'DescriptionTextId
		Dim propDescriptionTextId As New StringValuePropertyInfo
		With propDescriptionTextId
			.Name = "DescriptionTextId"
			.ColumnName = "DESCRIPTION_TEXT_ID"
			.Type = GetType(System.String)
			.PropertyType = PropertyTypeEnum.DataProperty 
			.Caption = "Description Text Id"
			.Description = "Description Text Id"
			.IsValueType = True 
			' DescriptionTextId uses the same NUMERIC_ID type reference and nine-character limit
			' as ProductId, but is not required and has no key position.
			.MaxLength = 9
			.AccessModifier = AccessModifiers.Private 
			.TypeRef = "NUMERIC_ID"
		End With
		objSchema.Add(propDescriptionTextId)

		'ProductUrl
		Dim propProductUrl As New StringValuePropertyInfo
		With propProductUrl
			.Name = "ProductUrl"
			.ColumnName = "PRODUCT_URL"
			.Type = GetType(System.String)
			.PropertyType = PropertyTypeEnum.DataProperty 
			.Caption = "Product Url"
			.Description = "Product Url"
			.IsValueType = True 
			' ProductUrl is optional and limited to 150 characters.
			.MaxLength = 150
			.AccessModifier = AccessModifiers.Private 
			.TypeRef = "URL"
		End With
		objSchema.Add(propProductUrl)

		'Level1
		Dim propLevel1 As New StringValuePropertyInfo
		With propLevel1
			.Name = "Level1"
			.ColumnName = "LEVEL1"
			.Type = GetType(System.String)
			.PropertyType = PropertyTypeEnum.DataProperty 
			.Caption = "Level1"
			.Description = "Level1"
			.IsValueType = True 
			' Level1, Level2 and Level3 are parallel optional properties with the MBR_LEVEL type
			' reference and a 12-character limit each.
			.MaxLength = 12
			.AccessModifier = AccessModifiers.Private 
			.TypeRef = "MBR_LEVEL"
		End With
		objSchema.Add(propLevel1)

		'Level2
		Dim propLevel2 As New StringValuePropertyInfo
		With propLevel2
			.Name = "Level2"
			.ColumnName = "LEVEL2"
			.Type = GetType(System.String)
			.PropertyType = PropertyTypeEnum.DataProperty 
			.Caption = "Level2"
			.Description = "Level2"
			.IsValueType = True 
			.MaxLength = 12
			.AccessModifier = AccessModifiers.Private 
			.TypeRef = "MBR_LEVEL"
		End With
		objSchema.Add(propLevel2)

		'Level3
		Dim propLevel3 As New StringValuePropertyInfo
		With propLevel3
			.Name = "Level3"
			.ColumnName = "LEVEL3"
			.Type = GetType(System.String)
			.PropertyType = PropertyTypeEnum.DataProperty 
			.Caption = "Level3"
			.Description = "Level3"
			.IsValueType = True 
			.MaxLength = 12
			.AccessModifier = AccessModifiers.Private 
			.TypeRef = "MBR_LEVEL"
		End With
		objSchema.Add(propLevel3)

		'Description
		Dim propDescription As New StringValuePropertyInfo
		With propDescription
			.Name = "Description"
			.ColumnName = "DESCR"
			.Type = GetType(System.String)
			.PropertyType = PropertyTypeEnum.DataProperty 
			.Caption = "Description"
			.Description = "Description"
			.IsValueType = True 
			.MaxLength = 500
			.AccessModifier = AccessModifiers.Private 
			.TypeRef = "PRODUCT_MEDIUM_DESCRIPTION"
		End With
		objSchema.Add(propDescription)

		'SubgroupMasterCustomer
		Dim propSubgroupMasterCustomer As New StringValuePropertyInfo
		With propSubgroupMasterCustomer
			.Name = "SubgroupMasterCustomer"
			.ColumnName = "SUBGROUP_MAST_CUST"
			.Type = GetType(System.String)
			.PropertyType = PropertyTypeEnum.DataProperty 
			.Caption = "Subgroup Master Customer"
			.Description = "Subgroup Master Customer"
			.IsValueType = True 
			' This limit comes from the application's runtime parameters when the schema is built,
			' not from a constant. CInt turns the parameter into an integer, so a configured value
			' of 10 gives a 10-character limit.
			.MaxLength = CInt(CALNENIX.Global.App.ApplicationRuntimeParameters.CustomerIDLength)
			.Capitalization = CapitalizationRuleEnum.ToUpper
			' The value is set up for left padding with the character "0" and an empty prefix.
			' This matches the CUSTOMER_ID type reference and the uppercase rule set above.
			.PaddingDirection = StringPaddingDirectionEnum.Left
			.PaddingCharacter = "0"c
			.PaddingPrefix = ""
			.AccessModifier = AccessModifiers.Private 
			.TypeRef = "CUSTOMER_ID"
		End With
		objSchema.Add(propSubgroupMasterCustomer)

		'SubgroupSubCustomer
		Dim propSubgroupSubCustomer As New StringValuePropertyInfo
		With propSubgroupSubCustomer
			.Name = "SubgroupSubCustomer"
			.ColumnName = "SUBGROUP_SUB_CUST"
			.Type = GetType(System.String)
			.PropertyType = PropertyTypeEnum.DataProperty 
			.Caption = "Subgroup Sub Customer"
			.Description = "Subgroup Sub Customer"
			.IsValueType = True 
			' The sub-customer part is a separate optional property of up to five characters, with
			' no padding or capitalization rule, unlike SubgroupMasterCustomer.
			.MaxLength = 5
			.AccessModifier = AccessModifiers.Private 
			.TypeRef = "SUB_SEQUENCE"
		End With
		objSchema.Add(propSubgroupSubCustomer)

		'RecalculateRenewalFlag
		Dim propRecalculateRenewalFlag As New StringValuePropertyInfo
		With propRecalculateRenewalFlag
			.Name = "RecalculateRenewalFlag"
			.ColumnName = "RECALCULATE_RENEWAL_FLAG"
			.Type = GetType(System.String)
			.PropertyType = PropertyTypeEnum.DataProperty 
			.Caption = "Recalculate Renewal"
			.Description = "Recalculate Renewal"
			.IsValueType = True 
			.IsRequired = True 
			.DefaultValue = "Y"
			.MaxLength = 1
			.AccessModifier = AccessModifiers.Private 
			.TypeRef = "YES_NO"
		End With
		objSchema.Add(propRecalculateRenewalFlag)

		'RenewalAllComponentsFlag
		Dim propRenewalAllComponentsFlag As New StringValuePropertyInfo
		With propRenewalAllComponentsFlag
			.Name = "RenewalAllComponentsFlag"
			.ColumnName = "RENEW_ALL_COMPONENTS_FLAG"
			.Type = GetType(System.String)
			.PropertyType = PropertyTypeEnum.DataProperty 
			' The caption and description are stored exactly as written here and are the text
			' shown for this property.
			.Caption = "Renewal All Componen"
			.Description = "Renewal All Componen"
			.IsValueType = True 
			.IsRequired = True 
			.DefaultValue = "Y"
			.MaxLength = 1
			.AccessModifier = AccessModifiers.Private 
			.TypeRef = "YES_NO"
		End With
		objSchema.Add(propRenewalAllComponentsFlag)

		'ProductTypeCode
		Dim propProductTypeCode As New CodePropertyInfo
		' Code properties use CodePropertyInfo with Type AppCode and PropertyType CodeProperty
		' instead of a string type. Each one passes a "Type" CodeParameter naming its code set,
		' here PRODUCT_TYPE.
		With propProductTypeCode
			.Name = "ProductTypeCode"
			.ColumnName = "PRODUCT_TYPE_CODE"
			.IsValueType = True 
			.PropertyType = PropertyTypeEnum.CodeProperty 
			.Type = GetType(AppCode)
			.Caption = "Product Type"
			.Description = "Product Type"
			.IsRequired = True 
			.AccessModifier = AccessModifiers.Private 
			.Parameters.Add(New CodeParameter("Type", "PRODUCT_TYPE", False)) 
		End With
		objSchema.Add(propProductTypeCode)

		'PricingMethodCode
		Dim propPricingMethodCode As New CodePropertyInfo
		With propPricingMethodCode
			.Name = "PricingMethodCode"
			.ColumnName = "PRICING_METHOD_CODE"
			.IsValueType = True 
			.PropertyType = PropertyTypeEnum.CodeProperty 
			.Type = GetType(AppCode)
			.Caption = "Pricing Method"
			.Description = "Pricing Method"
			.IsRequired = True 
			.AccessModifier = AccessModifiers.Private 
			' Same pattern as ProductTypeCode, with the code set PRICING_METHOD; ProductClassCode,
			' ProductStatusCode and UnitOfMeasureCode follow with their own code sets, and all of
			' these are required.
			.Parameters.Add(New CodeParameter("Type", "PRICING_METHOD", False)) 
		End With
		objSchema.Add(propPricingMethodCode)

		'ProductClassCode
		Dim propProductClassCode As New CodePropertyInfo
		With propProductClassCode
			.Name = "ProductClassCode"
			.ColumnName = "PRODUCT_CLASS_CODE"
			.IsValueType = True 
			.PropertyType = PropertyTypeEnum.CodeProperty 
			.Type = GetType(AppCode)
			.Caption = "Product Class"
			.Description = "Product Class"
			.IsRequired = True 
			.AccessModifier = AccessModifiers.Private 
			.Parameters.Add(New CodeParameter("Type", "PRODUCT_CLASS", False)) 
		End With
		objSchema.Add(propProductClassCode)

		'ProductStatusCode
		Dim propProductStatusCode As New CodePropertyInfo
		With propProductStatusCode
			.Name = "ProductStatusCode"
			.ColumnName = "PRODUCT_STATUS_CODE"
			.IsValueType = True 
			.PropertyType = PropertyTypeEnum.CodeProperty 
			.Type = GetType(AppCode)
			.Caption = "Product Status"
			.Description = "Product Status"
			.IsRequired = True 
			.AccessModifier = AccessModifiers.Private 
			.Parameters.Add(New CodeParameter("Type", "PRODUCT_STATUS", False)) 
		End With
		objSchema.Add(propProductStatusCode)

		'UnitOfMeasureCode
		Dim propUnitOfMeasureCode As New CodePropertyInfo
		With propUnitOfMeasureCode
			.Name = "UnitOfMeasureCode"
			.ColumnName = "UNIT_OF_MEASURE_CODE"
			.IsValueType = True 
			.PropertyType = PropertyTypeEnum.CodeProperty 
			.Type = GetType(AppCode)
			.Caption = "Unit Of Measure"
			.Description = "Unit Of Measure"
			.IsRequired = True 
			.AccessModifier = AccessModifiers.Private 
			.Parameters.Add(New CodeParameter("Type", "UNIT_OF_MEASURE", False)) 
		End With
		objSchema.Add(propUnitOfMeasureCode)

		'MemberGroup
		Dim propMemberGroup As New CodePropertyInfo
		With propMemberGroup
			.Name = "MemberGroup"
			.ColumnName = "MEMBER_GROUP"
			.IsValueType = True 
			.PropertyType = PropertyTypeEnum.CodeProperty 
			.Type = GetType(AppCode)
			.Caption = "Member Group"
			.Description = "Member Group"
			.AccessModifier = AccessModifiers.Private 
			' MemberGroup and DefaultEndMask are the only code properties not marked IsRequired.
			.Parameters.Add(New CodeParameter("Type", "MEMBER_GROUP", False)) 
		End With
		objSchema.Add(propMemberGroup)

		'DefaultEndMask
		Dim propDefaultEndMask As New CodePropertyInfo
		With propDefaultEndMask
			.Name = "DefaultEndMask"
			.ColumnName = "DEFAULT_END_MASK"
			.IsValueType = True 
			.PropertyType = PropertyTypeEnum.CodeProperty 
			.Type = GetType(AppCode)
			.Caption = "Default End Mask"
			.Description = "Default End Mask"
			.AccessModifier = AccessModifiers.Private 
			.Parameters.Add(New CodeParameter("Type", "DEFAULT_END_MASK", False)) 
		End With
		objSchema.Add(propDefaultEndMask)

		' Registers the finished schema with the collection; properties added to objSchema must
		' come before this line to be part of what gets registered.
		Schemas.Add(objSchema)

	End Sub
	''' <summary>
	''' Returns PropertyDescriptorCollection based on this specific object
	''' </summary>
	''' <remarks>
	''' An object model can reference properties from many different objects. Also, properties can 
	''' have different attributes based on their context. This information is encapsulated in the
	''' PropertyDescriptor object and persisited in the ProperyDescriptorCollection. Each collection 
	''' is unique with respect to the reference source. Thus, collections can be bound to the 
	''' reference source
	''' </remarks>
	Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection
		Dim biztype As Type
		Dim mthd As Reflection.MethodInfo
		
		' Resolves the concrete item type through the same interface-to-type lookup that
		' InitializeClass uses for _ItemType, so both follow the same mapping.
		biztype = _
		CALNENIX.Global.App.GetAPITypeForInterface (GetType(IMembershipProductView))
		' Looks for a public shared PropertyDescriptors method on the item type. FlattenHierarchy
		' lets a shared method declared on one of its base classes be found as well.
		mthd = biztype.GetMethod("PropertyDescriptors", Reflection.BindingFlags.Static Or _
				Reflection.BindingFlags.Public Or Reflection.BindingFlags.FlattenHierarchy)

		If mthd is Nothing Then
			' Without such a method, the descriptors come from standard TypeDescriptor reflection
			' over the item type's public properties.
			Return TypeDescriptor.GetProperties(biztype)
		Else
			' The shared method is invoked with no target and no arguments, and its result is cast
			' to PropertyDescriptorCollection; a different return type would make this cast throw.
			Return CType(mthd.Invoke(Nothing, Nothing), Global.System.ComponentModel.PropertyDescriptorCollection)
		End If
     
	End Function
#End Region  ' "Shared"

End Class 

End Namespace
