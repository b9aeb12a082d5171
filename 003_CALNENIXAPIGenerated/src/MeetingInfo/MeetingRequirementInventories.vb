' Defines a typed collection of meeting requirement inventory records, built on a generic
' business-object collection that it specializes through overridden setup hooks and thin typed
' wrappers. InitializeClass names the collection and resolves the concrete list and item types
' from their interfaces through [Global].App. InitializeSchema describes the backing table, each
' column and its limits, the lookup codes, and the related product, vendor and actuals lists, then
' registers that schema. The typed Item, Add, AddNew, CreateNew and Remove members cast to and
' from IBusinessObject and hand the work to the base class. Fill(id) narrows the shared Filter to
' one record before loading.
Imports System.ComponentModel
Imports System.Reflection
Imports System.Runtime.Serialization
Imports CALNENIX.API.Core
Imports CALNENIX.Enumerations

Namespace MeetingInfo
	''' <summary>
	''' A collection of MeetingRequirementInventory objects.
	''' </summary>
	<Serializable(), Description("A collection of MeetingRequirementInventory objects."), Bindable(True), System.ComponentModel.ListBindable(True)> _
	Public Class MeetingRequirementInventories
		Inherits CALNENIX.API.Core.BusinessObjectCollection
		Implements CALNENIX.API.MeetingInfo.IMeetingRequirementInventories


#Region " Constructors "

		''' <summary>
		''' Parameterless constructor; every setting comes from the base class and the overridden
		''' initialization hooks below.
		''' </summary>
		Public Sub New()
			MyBase.New()
		End Sub

		''' <summary>
		''' Scopes the collection to an organization and organization unit, both passed straight to
		''' the base class.
		''' </summary>
		Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
			MyBase.New(OrgId, OrgUnitId)
		End Sub

		''' <summary>
		''' Creates the collection under a parent business object with the given name, both handled
		''' by the base class.
		''' </summary>
		Public Sub New(ByVal Name As String, ByVal ParentObject As CALNENIX.API.Core.IBusinessObject)
			MyBase.New(Name, ParentObject)
		End Sub

		''' <summary>
		''' Deserialization constructor that the Serializable attribute needs; restoring the state
		''' is left entirely to the base class.
		''' </summary>
		Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
			MyBase.New(info, context)
		End Sub

#End Region

#Region " Initialize "

		Protected Overrides Sub InitializeClass()
			' A default name is set only when Name is empty, so a name already supplied, for
			' example through the parent-object constructor, is kept.
			If Me.Name.Length = 0 Then Me.Name = "MeetingRequirementInventories"
			Me.CALNENIXNamespace = NamespaceEnum.MeetingInfo
			' The list interface stored here is also read by InitializeSchema, whose schema name
			' is this interface's FullName; if it were not set first, that read would throw.
			Me._ListInterface = GetType(CALNENIX.API.MeetingInfo.IMeetingRequirementInventories)
			' The concrete list class is looked up from the interface at run time through
			' [Global].App instead of being named directly.
			Me._ListType = [Global].App.GetAPITypeForInterface(Me._ListInterface)
			Me._ItemInterface = GetType(CALNENIX.API.MeetingInfo.IMeetingRequirementInventory)
			' The item type is resolved the same way, from the same interface that
			' PropertyDescriptors uses below.
			Me._ItemType = [Global].App.GetAPITypeForInterface(Me._ItemInterface)
		End Sub

#End Region

#Region " Item "

		''' <summary>
		''' Default property to get a MeetingRequirementInventory object.
		''' </summary>
		Default Public Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.MeetingInfo.IMeetingRequirementInventory
			Get
				' Out-of-range indexes give Nothing instead of an exception: with three items,
				' indexes 0 to 2 return items, and -1 or 3 return Nothing. Shadows hides the base
				' indexer so callers receive the typed interface.
				If nIndex >= 0 And nIndex < Me.Items.Count Then Return CType(MyBase.Item(nIndex), CALNENIX.API.MeetingInfo.IMeetingRequirementInventory)
				Return Nothing
			End Get
		End Property

#End Region

#Region " Fill "

		''' <summary>
		''' Fills the collection based on the filter criteria.
		''' </summary>
		Public Overridable Overloads Sub Fill(ByVal MeetingRequirementInventoryId As Long)
			' Clearing the filter first keeps earlier criteria from being combined with the new
			' one, so only the single id criterion is applied.
			Filter.Reset()
			' The id is stored as text, so Fill(42) adds the criterion
			' MeetingRequirementInventoryId = "42", the field the schema marks as key position 1.
			Filter.Add("MeetingRequirementInventoryId", CStr(MeetingRequirementInventoryId))
			' The parameterless base Fill performs the load using the Filter just built.
			Fill()
		End Sub

#End Region

#Region " Add "

		''' <summary>
		''' Adds an existing MeetingRequirementInventory object to collection.
		''' </summary>
		Public Overloads Function Add(ByVal Item As CALNENIX.API.MeetingInfo.IMeetingRequirementInventory) As Integer Implements CALNENIX.API.MeetingInfo.IMeetingRequirementInventories.Add
			' The return value is computed as Count - 1 after the base add, the position of the
			' last item; adding to a collection of two items returns 2.
			MyBase.Add(CType(Item, CALNENIX.API.Core.IBusinessObject))
			Return Me.Count - 1
		End Function

#End Region

#Region " AddNew "

		''' <summary>
		''' Creates and adds a new MeetingRequirementInventory object to the collection.
		''' </summary>
		Public Function AddNew() As CALNENIX.API.MeetingInfo.IMeetingRequirementInventory Implements CALNENIX.API.MeetingInfo.IMeetingRequirementInventories.AddNew
			' The base class creates the object and adds it; this wrapper only casts the result to
			' the typed interface.
			Return CType(MyBase.AddNew, CALNENIX.API.MeetingInfo.IMeetingRequirementInventory)
		End Function

#End Region

#Region " CreateNew "

		''' <summary>
		''' Creates a new MeetingRequirementInventory object.
		''' </summary>
		Public Function CreateNew() As CALNENIX.API.MeetingInfo.IMeetingRequirementInventory Implements CALNENIX.API.MeetingInfo.IMeetingRequirementInventories.CreateNew
			' Unlike AddNew, nothing here puts the object into the collection; the caller receives
			' a detached object.
			Dim NewMeetingRequirementInventory As CALNENIX.API.Core.IBusinessObject = Me.BaseCreateNew()
			' The new object is flagged as new before it is handed back.
			NewMeetingRequirementInventory.IsNewObjectFlag = True
			Return CType(NewMeetingRequirementInventory, CALNENIX.API.MeetingInfo.IMeetingRequirementInventory)
		End Function

#End Region

#Region " Remove "

		''' <summary>
		''' Marks the MeetingRequirementInventory object for removal when changes are committed.
		''' </summary>
		Public Overloads Sub Remove(ByVal Item As CALNENIX.API.MeetingInfo.IMeetingRequirementInventory) Implements CALNENIX.API.MeetingInfo.IMeetingRequirementInventories.Remove
			' Casts to IBusinessObject and leaves the actual removal handling to the base Remove.
			MyBase.Remove(CType(Item, CALNENIX.API.Core.IBusinessObject))
		End Sub

#End Region

#Region " InitializeSchema "

		''' <summary>
		''' Initializes schema information for the object using the schema interface.
		''' </summary>
		Protected Overrides Sub InitializeSchema()
			' One schema is built here and describes every property an item exposes: the table
			' columns, the lookup codes, the related lists, and two properties that have no
			' column.
			Dim Schema As CALNENIX.API.Core.ISchema = New CALNENIX.API.Core.Schema
			Schema.Name = Me._ListInterface.FullName
			Schema.ItemCaption = "Meeting Requirement Inventory"
			Schema.TableName = "MTG_REQUIREMENT_INVENTORY"
			' The schema maps to a table rather than another kind of database object.
			Schema.DatabaseObjectType = DatabaseObjectTypeEnum.Table

			Dim MeetingRequirementInventoryIdInfo As New CALNENIX.API.Core.LongValuePropertyInfo
			With MeetingRequirementInventoryIdInfo
				.Name = "MeetingRequirementInventoryId"
				.ColumnName = "MTG_REQUIREMENT_INVENTORY_ID"
				.Type = GetType(Long)
				.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
				.Caption = "Meeting Requirement Inventory ID"
				.Description = "This value property displays the meeting requirement inventory ID."
				.IsValueType = True
				' The id is required, cannot change on update, is unique and is the only property
				' given a key position, so it alone forms the key.
				.IsRequired = True
				.IsReadOnly.OnUpdate = True
				.Unique = True
				.KeyPosition = 1
				.MinValue = 0
				' Ids may run from 0 to twelve nines; ProductId and ConcurrencyId share this
				' range.
				.MaxValue = 999999999999
				.AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
				.TypeRef = "NUMERIC_ID"
			End With
			Schema.Add(MeetingRequirementInventoryIdInfo)

			' ProductId is required and fixed after insert, and it also links this record to the
			' ProductInfo and MeetingRequirementActuals lists below.
			Dim ProductIdInfo As New CALNENIX.API.Core.LongValuePropertyInfo
			With ProductIdInfo
				.Name = "ProductId"
				.ColumnName = "PRODUCT_ID"
				.Type = GetType(Long)
				.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
				.Caption = "Product ID"
				.Description = "This value property displays the product ID."
				.IsValueType = True
				.IsRequired = True
				.IsReadOnly.OnUpdate = True
				.MinValue = 0
				.MaxValue = 999999999999
				.AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
				.TypeRef = "NUMERIC_ID"
			End With
			Schema.Add(ProductIdInfo)

			' The vendor customer id is optional; its maximum length comes from a runtime
			' parameter, so it depends on configuration rather than being fixed here.
			Dim VendorMasterCustomerInfo As New CALNENIX.API.Core.StringValuePropertyInfo
			With VendorMasterCustomerInfo
				.Name = "VendorMasterCustomer"
				.ColumnName = "VENDOR_MAST_CUST"
				.Type = GetType(String)
				.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
				.Caption = "Vendor ID"
				.Description = "This value property displays the vendor's customer ID."
				.IsValueType = True
				.MaxLength = CInt([Global].App.ApplicationRuntimeParameters.CustomerIDLength)
				.Capitalization = CALNENIX.Enumerations.CapitalizationRuleEnum.UpperCase
				' Configured to be uppercased and left-padded with "0" with an empty prefix; with
				' a configured length of 8, that padding would turn 123 into 00000123.
				.PaddingDirection = CALNENIX.Enumerations.StringPaddingDirectionEnum.Left
				.PaddingCharacter = "0"c
				.PaddingPrefix = ""
				.AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
				.TypeRef = "CUSTOMER_ID"
			End With
			Schema.Add(VendorMasterCustomerInfo)

			' Sub-customer number limited to 0 through 999; together with VendorMasterCustomer it
			' forms the two-part vendor link used below.
			Dim VendorSubCustomerInfo As New CALNENIX.API.Core.IntegerValuePropertyInfo
			With VendorSubCustomerInfo
				.Name = "VendorSubCustomer"
				.ColumnName = "VENDOR_SUB_CUST"
				.Type = GetType(Integer)
				.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
				.Caption = "Sub ID"
				.Description = "This value property displays the vendor's subcustomer ID."
				.IsValueType = True
				.MinValue = 0
				.MaxValue = 999
				.AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
				.TypeRef = "SUB_SEQUENCE"
			End With
			Schema.Add(VendorSubCustomerInfo)

			' Both start and end dates are required, but the schema sets no rule linking them,
			' such as the end falling after the start.
			Dim RequiredStartDateInfo As New CALNENIX.API.Core.DateValuePropertyInfo
			With RequiredStartDateInfo
				.Name = "RequiredStartDate"
				.ColumnName = "REQD_START_DATE"
				.Type = GetType(DateTime)
				.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
				.Caption = "Requirement Begin"
				.Description = "This value property displays the required start date."
				.IsValueType = True
				.IsRequired = True
				.AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
				.TypeRef = "datetime"
			End With
			Schema.Add(RequiredStartDateInfo)

			Dim RequiredEndDateInfo As New CALNENIX.API.Core.DateValuePropertyInfo
			With RequiredEndDateInfo
				.Name = "RequiredEndDate"
				.ColumnName = "REQD_END_DATE"
				.Type = GetType(DateTime)
				.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
				.Caption = "Requirement End"
				.Description = "This value property displays the required end date."
				.IsValueType = True
				.IsRequired = True
				.AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
				.TypeRef = "datetime"
			End With
			Schema.Add(RequiredEndDateInfo)

			' Quantity is required, defaults to 1 and is capped at ten nines, two digits shorter
			' than the id range.
			Dim RequiredQuantityInfo As New CALNENIX.API.Core.LongValuePropertyInfo
			With RequiredQuantityInfo
				.Name = "RequiredQuantity"
				.ColumnName = "REQD_QTY"
				.Type = GetType(Long)
				.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
				.Caption = "Required Quantity"
				.Description = "This value property displays the required quantity."
				.IsValueType = True
				.IsRequired = True
				.DefaultValue = 1
				.MinValue = 0
				.MaxValue = 9999999999
				.AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
				.TypeRef = "QUANTITY"
			End With
			Schema.Add(RequiredQuantityInfo)

			' Optional flag that defaults to True, so inventory enforcement is on unless it is
			' switched off.
			Dim EnforceInventoryFlagInfo As New CALNENIX.API.Core.BooleanValuePropertyInfo
			With EnforceInventoryFlagInfo
				.Name = "EnforceInventoryFlag"
				.ColumnName = "ENFORCE_INVENTORY_FLAG"
				.Type = GetType(Boolean)
				.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
				.Caption = "Enforce Inventory"
				.Description = "This value property allows for the setting of the Enforce Inventory flag."
				.IsValueType = True
				.DefaultValue = True
				.AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
				.TypeRef = "YES_NO"
			End With
			Schema.Add(EnforceInventoryFlagInfo)

			' Cost is required, defaults to 0 and ranges from 0 to 9999999999.99, two decimal
			' places.
			Dim CostInfo As New CALNENIX.API.Core.DecimalValuePropertyInfo
			With CostInfo
				.Name = "Cost"
				.ColumnName = "COST"
				.Type = GetType(Decimal)
				.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
				.Caption = "Cost"
				.Description = "This value property displays the cost."
				.IsValueType = True
				.IsRequired = True
				.DefaultValue = 0
				.MinValue = 0D
				.MaxValue = 9999999999.99D
				.AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
				.TypeRef = "PRICE"
			End With
			Schema.Add(CostInfo)

			' Free text up to 2000 characters; not required.
			Dim CommentsInfo As New CALNENIX.API.Core.StringValuePropertyInfo
			With CommentsInfo
				.Name = "Comments"
				.ColumnName = "COMMENTS"
				.Type = GetType(String)
				.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
				.Caption = "Comments"
				.Description = "This value property displays any comments."
				.IsValueType = True
				.MaxLength = 2000
				.AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
				.TypeRef = "COMMENTS_LONG"
			End With
			Schema.Add(CommentsInfo)

			' AddedBy is required, while ChangedBy, AddedOn and ChangedOn below are not; both user
			' fields hold up to 20 characters, uppercased.
			Dim AddedByInfo As New CALNENIX.API.Core.StringValuePropertyInfo
			With AddedByInfo
				.Name = "AddedBy"
				.ColumnName = "ADDOPER"
				.Type = GetType(String)
				.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
				.Caption = "Added by"
				.Description = "This value property displays the name of the person who added the record."
				.IsValueType = True
				.IsRequired = True
				.MaxLength = 20
				.Capitalization = CALNENIX.Enumerations.CapitalizationRuleEnum.UpperCase
				.AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
				.TypeRef = "USER_ID"
			End With
			Schema.Add(AddedByInfo)

			Dim AddedOnInfo As New CALNENIX.API.Core.DateValuePropertyInfo
			With AddedOnInfo
				.Name = "AddedOn"
				.ColumnName = "ADDDATE"
				.Type = GetType(DateTime)
				.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
				.Caption = "Added on"
				.Description = "This value property displays the date the record was added."
				.IsValueType = True
				.AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
				.TypeRef = "datetime"
			End With
			Schema.Add(AddedOnInfo)

			Dim ChangedByInfo As New CALNENIX.API.Core.StringValuePropertyInfo
			With ChangedByInfo
				.Name = "ChangedBy"
				.ColumnName = "MODOPER"
				.Type = GetType(String)
				.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
				.Caption = "Modified by"
				.Description = "This value property displays the name of the person who last modified the record."
				.IsValueType = True
				.MaxLength = 20
				.Capitalization = CALNENIX.Enumerations.CapitalizationRuleEnum.UpperCase
				.AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
				.TypeRef = "USER_ID"
			End With
			Schema.Add(ChangedByInfo)

			Dim ChangedOnInfo As New CALNENIX.API.Core.DateValuePropertyInfo
			With ChangedOnInfo
				.Name = "ChangedOn"
				.ColumnName = "MODDATE"
				.Type = GetType(DateTime)
				.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
				.Caption = "Modified on"
				.Description = "This value property displays the date the record was last modified."
				.IsValueType = True
				.AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
				.TypeRef = "datetime"
			End With
			Schema.Add(ChangedOnInfo)

			' Concurrency value with the same 0 to twelve-nines range as the ids; not required.
			Dim ConcurrencyIdInfo As New CALNENIX.API.Core.LongValuePropertyInfo
			With ConcurrencyIdInfo
				.Name = "ConcurrencyId"
				.ColumnName = "CONCURRENCY_ID"
				.Type = GetType(Long)
				.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
				.Caption = "Concurrency ID"
				.Description = "This value property displays the concurrency ID."
				.IsValueType = True
				.MinValue = 0
				.MaxValue = 999999999999
				.AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
				.TypeRef = "CONCURRENCY_ID"
			End With
			Schema.Add(ConcurrencyIdInfo)

			' The requirement code is chosen from a code list keyed by the Subsystem "MTG" and the
			' Type "REQUIREMENT"; it is required and cannot change on update.
			Dim RequirementCodeInfo As New CALNENIX.API.Core.CodePropertyInfo
			With RequirementCodeInfo
				.Name = "RequirementCode"
				.ColumnName = "REQUIREMENT_CODE"
				.IsValueType = True
				.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Code
				.Type = GetType(CALNENIX.API.Core.AppCode)
				.Caption = "Requirement"
				.Description = "This code property displays the Requirement code."
				.IsRequired = True
				.IsReadOnly.OnUpdate = True
				.AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
				.Parameters.Add(New CALNENIX.API.Core.CodeParameter("Subsystem", "MTG", False))
				.Parameters.Add(New CALNENIX.API.Core.CodeParameter("Type", "REQUIREMENT", False))
			End With
			Schema.Add(RequirementCodeInfo)

			' The subcode uses the same Subsystem and Type and adds a Code parameter that names
			' REQUIREMENT_CODE, the column of RequirementCode above; it is the only parameter
			' given True as its third argument.
			Dim RequirementSubcodeInfo As New CALNENIX.API.Core.CodePropertyInfo
			With RequirementSubcodeInfo
				.Name = "RequirementSubcode"
				.ColumnName = "REQUIREMENT_SUBCODE"
				.IsValueType = True
				.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Code
				.Type = GetType(CALNENIX.API.Core.AppSubcode)
				.Caption = "Sub-Requirement"
				.Description = "This code property displays the Requirement subcode."
				.AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
				.Parameters.Add(New CALNENIX.API.Core.CodeParameter("Subsystem", "MTG", False))
				.Parameters.Add(New CALNENIX.API.Core.CodeParameter("Type", "REQUIREMENT", False))
				.Parameters.Add(New CALNENIX.API.Core.CodeParameter("Code", "REQUIREMENT_CODE", True))
			End With
			Schema.Add(RequirementSubcodeInfo)

			' Status is required but, unlike RequirementCode, may change on update; its list uses
			' the Type "REQUIREMENT_STATUS".
			Dim RequirementStatusCodeInfo As New CALNENIX.API.Core.CodePropertyInfo
			With RequirementStatusCodeInfo
				.Name = "RequirementStatusCode"
				.ColumnName = "REQUIREMENT_STATUS_CODE"
				.IsValueType = True
				.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Code
				.Type = GetType(CALNENIX.API.Core.AppCode)
				.Caption = "Requirement Status"
				.Description = "This code property displays the Requirement Status code."
				.IsRequired = True
				.AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
				.Parameters.Add(New CALNENIX.API.Core.CodeParameter("Subsystem", "MTG", False))
				.Parameters.Add(New CALNENIX.API.Core.CodeParameter("Type", "REQUIREMENT_STATUS", False))
			End With
			Schema.Add(RequirementStatusCodeInfo)

			' The currency code takes no lookup parameters and uses the CurrencyCode type instead
			' of AppCode.
			Dim CurrencyCodeInfo As New CALNENIX.API.Core.CodePropertyInfo
			With CurrencyCodeInfo
				.Name = "CurrencyCode"
				.ColumnName = "CURRENCY_CODE"
				.IsValueType = True
				.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Code
				.Type = GetType(CALNENIX.API.Core.CurrencyCode)
				.Caption = "Currency"
				.Description = "This code property displays the Currency code."
				.AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
			End With
			Schema.Add(CurrencyCodeInfo)

			' List property with no column: it links at most one product whose ProductId matches
			' this record's, with the values propagating from parent to child.
			Dim ProductInfoInfo As New CALNENIX.API.Core.ListPropertyInfo
			With ProductInfoInfo
				.Name = "ProductInfo"
				.Type = GetType(CALNENIX.API.ProductInfo.IProduct)
				.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.List
				.Caption = "ProductInfo"
				.Description = "This list property displays information about the product."
				.IsValueType = False
				.Relationship.TargetCollectionInterface = GetType(CALNENIX.API.ProductInfo.IProducts)
				.Relationship.MinOccurs = 0
				.Relationship.MaxOccurs = 1
				.Relationship.Add(New CALNENIX.API.Core.RelationshipPair("ProductId", "ProductId", True, CALNENIX.Enumerations.ValuePropogationFlags.ParentToChild))
				.Relationship.RelationshipType = CALNENIX.Enumerations.RelationshipTypeEnum.Shared
				.AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
			End With
			Schema.Add(ProductInfoInfo)

			' The vendor link needs both halves of the vendor key, mapping VendorMasterCustomer to
			' MasterCustomerId and VendorSubCustomer to SubCustomerId, and allows at most one
			' match.
			Dim VendorInfoInfo As New CALNENIX.API.Core.ListPropertyInfo
			With VendorInfoInfo
				.Name = "VendorInfo"
				.Type = GetType(CALNENIX.API.CustomerInfo.ICustomer)
				.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.List
				.Caption = "VendorInfo"
				.Description = "This value property displays information about the selected vendor."
				.IsValueType = False
				.Relationship.TargetCollectionInterface = GetType(CALNENIX.API.CustomerInfo.ICustomers)
				.Relationship.MinOccurs = 0
				.Relationship.MaxOccurs = 1
				.Relationship.Add(New CALNENIX.API.Core.RelationshipPair("VendorMasterCustomer", "MasterCustomerId", True, CALNENIX.Enumerations.ValuePropogationFlags.ParentToChild))
				.Relationship.Add(New CALNENIX.API.Core.RelationshipPair("VendorSubCustomer", "SubCustomerId", True, CALNENIX.Enumerations.ValuePropogationFlags.ParentToChild))
				.Relationship.RelationshipType = CALNENIX.Enumerations.RelationshipTypeEnum.Shared
				.AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
			End With
			Schema.Add(VendorInfoInfo)

			' Actuals are matched on four fields together: product, requirement code, vendor
			' master and vendor sub-customer, each mapped to the field of the same name.
			Dim MeetingRequirementActualsInfo As New CALNENIX.API.Core.ListPropertyInfo
			With MeetingRequirementActualsInfo
				.Name = "MeetingRequirementActuals"
				.Type = GetType(CALNENIX.API.MeetingInfo.IMeetingRequirementActuals)
				.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.List
				.Caption = "Meeting Requirement Actuals"
				.Description = "This list property displays the meeting requirement actuals."
				.IsValueType = False
				.Relationship.TargetCollectionInterface = GetType(CALNENIX.API.MeetingInfo.IMeetingRequirementActuals)
				.Relationship.MinOccurs = 0
				.Relationship.MaxOccurs = 0
				.Relationship.Add(New CALNENIX.API.Core.RelationshipPair("ProductId", "ProductId", True, CALNENIX.Enumerations.ValuePropogationFlags.ParentToChild))
				.Relationship.Add(New CALNENIX.API.Core.RelationshipPair("RequirementCode", "RequirementCode", True, CALNENIX.Enumerations.ValuePropogationFlags.ParentToChild))
				.Relationship.Add(New CALNENIX.API.Core.RelationshipPair("VendorMasterCustomer", "VendorMasterCustomer", True, CALNENIX.Enumerations.ValuePropogationFlags.ParentToChild))
				.Relationship.Add(New CALNENIX.API.Core.RelationshipPair("VendorSubCustomer", "VendorSubCustomer", True, CALNENIX.Enumerations.ValuePropogationFlags.ParentToChild))
				.Relationship.RelationshipType = CALNENIX.Enumerations.RelationshipTypeEnum.Shared
				.AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
			End With
			Schema.Add(MeetingRequirementActualsInfo)

			' No ColumnName is set, so this property maps to no column; its description calls it
			' transient.
			Dim AvailableQuantityInfo As New CALNENIX.API.Core.LongValuePropertyInfo
			With AvailableQuantityInfo
				.Name = "AvailableQuantity"
				.Type = GetType(Long)
				.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
				.Caption = "Available Quantity"
				.Description = "This transient property displays the available inventory quantity."
				.IsValueType = True
				.AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
			End With
			Schema.Add(AvailableQuantityInfo)

			' Vendor name property, also without a column, like AvailableQuantity.
			Dim VendorLabelNameInfo As New CALNENIX.API.Core.StringValuePropertyInfo
			With VendorLabelNameInfo
				.Name = "VendorLabelName"
				.Type = GetType(String)
				.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
				.Caption = "Vendor Label Name"
				.Description = "This transient property displays the vendor's name."
				.IsValueType = True
				.AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
			End With
			Schema.Add(VendorLabelNameInfo)

			' The schema is registered only after every property has been added to it.
			Me.Schemas.Add(Schema)

		End Sub

#End Region

#Region " PropertyDescriptors "

		''' <summary>
		''' Shared, so callers can get the item's property descriptors without creating a
		''' collection; the item type is resolved from the item interface in the same way as in
		''' InitializeClass.
		''' </summary>
		Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
			Dim itemType As Type = [Global].App.GetAPITypeForInterface(GetType(CALNENIX.API.MeetingInfo.IMeetingRequirementInventory))
			' Looks for a public static PropertyDescriptors method on the item type, including
			' static methods inherited from its base classes through FlattenHierarchy.
			Dim methodInfo As System.Reflection.MethodInfo = itemType.GetMethod("PropertyDescriptors", Reflection.BindingFlags.Static Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.FlattenHierarchy)
			If methodInfo Is Nothing Then
				' When there is no such method, the descriptors come from standard TypeDescriptor
				' reflection over the item type.
				Return TypeDescriptor.GetProperties(itemType)
			Else
				' The method is static and takes no arguments, so it is invoked with Nothing as
				' both target and arguments, and its result is cast to the collection type.
				Return CType(methodInfo.Invoke(Nothing, Nothing), System.ComponentModel.PropertyDescriptorCollection)
			End If
		End Function

#End Region

	End Class
End Namespace
