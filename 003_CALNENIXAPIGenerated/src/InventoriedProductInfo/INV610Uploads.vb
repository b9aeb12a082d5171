' Holds a typed, bindable collection of INV610 upload records whose key is a reporting job, an
' order number and an order line. When the class initializes, it resolves its concrete list and
' item types from their interfaces through App. It then builds a schema that maps each field to
' its table column, with type, limits and defaults, and adds four related child lists and one
' transient field. The typed accessors wrap the base collection and cast to IINV610Upload, and the
' Fill overload loads rows by filtering on the three key fields.
Option Explicit On

Imports System.Runtime.Serialization
Imports System.ComponentModel

Namespace InventoriedProductInfo

	''' <summary>
	''' A collection of INV610 Upload objects
	''' </summary>
	<Serializable()> _
	<Bindable(True)> _
	<ComponentModel.ListBindable(True)> _
	<Description("A collection of INV610 Upload objects")> _
	Public Class INV610Uploads
		Inherits CALNENIX.API.Core.BusinessObjectCollection
		Implements CALNENIX.API.InventoriedProductInfo.IINV610Uploads

#Region " Constructors "
		''' <summary>
		''' Parameterless constructor; name, namespace and types come from InitializeClass rather
		''' than from arguments.
		''' </summary>
		Public Sub New()
			MyBase.New()
		End Sub
		''' <summary>
		''' Passes the organization and organization unit identifiers straight to the base
		''' collection.
		''' </summary>
		Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
			MyBase.New(OrgId, OrgUnitId)
		End Sub


		''' <summary>
		''' Creates the collection under a name as a child of ParentObject, so the collection can
		''' sit inside another business object.
		''' </summary>
		Public Sub New(ByVal Name As String, ByVal ParentObject As CALNENIX.API.Core.IBusinessObject)
			MyBase.New(Name, ParentObject)
		End Sub

		''' <summary>
		''' Deserialization constructor required by the Serializable attribute; it hands the stored
		''' state to the base class.
		''' </summary>
		Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
			MyBase.New(info, context)
		End Sub
#End Region

#Region " Public Shared Methods "

#End Region

#Region " Shared Properties "
		''' <summary>
		''' Sets the class metadata that the base collection uses to create items and describe the
		''' list. Each interface is assigned before its matching type is looked up, because
		''' App.GetAPITypeForInterface resolves the concrete type from that interface.
		''' </summary>
		Protected Overrides Sub InitializeClass()
			' Keeps a name already given through the named constructor and falls back to the class
			' name only when none was set.
			If Name.Length = 0 Then Name = "INV610Uploads"
			CALNENIXNamespace = CALNENIX.Enumerations.NamespaceEnum.InventoriedProductInfo
			_ListInterface = GetType(CALNENIX.API.InventoriedProductInfo.IINV610Uploads)
			' The list type is resolved through App rather than hard-coded, so the concrete class
			' comes from App's interface-to-type mapping.
			_ListType = App.GetAPITypeForInterface(_ListInterface)
			_ItemInterface = GetType(CALNENIX.API.InventoriedProductInfo.IINV610Upload)
			_ItemType = App.GetAPITypeForInterface(_ItemInterface)
		End Sub

#End Region

#Region " Methods "

		''' <summary>
		''' Typed default indexer that shadows the base one, so callers get IINV610Upload without
		''' casting. An out-of-range index returns Nothing instead of throwing: with 3 items, index
		''' 3 or -1 yields Nothing and index 2 yields the last item.
		''' </summary>
		Default Public Overloads ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.InventoriedProductInfo.IINV610Upload
			Get
				' Both bounds are checked before the base indexer is touched, so the base
				' collection never sees an invalid index.
				If nIndex >= 0 And nIndex < Items.Count Then
					Return DirectCast(MyBase.Item(nIndex), CALNENIX.API.InventoriedProductInfo.IINV610Upload)
				End If
				Return Nothing
			End Get
		End Property

		''' <summary>
		''' Convenience function for filling the collection.  Sets the filter properties, and then calls Fill
		''' </summary>
		''' <param name="ReportingJobId"></param>
		''' <param name="OrderNumber"></param>
		''' <param name="OrderLineNumber"></param>
		Public Overridable Overloads Sub Fill(ByVal ReportingJobId As Long, ByVal OrderNumber As String, ByVal OrderLineNumber As Decimal)
			' Starts from a reset filter so that only the three key values added below constrain
			' this fill, not criteria left from an earlier call.
			Filter.Reset()
				' The three filter names match the schema properties with key positions 1, 2 and
				' 3, so a fill selects at most one record per full key.
				Filter.Add("ReportingJobId", ReportingJobId)
				Filter.Add("OrderNumber", OrderNumber)
				Filter.Add("OrderLineNumber", OrderLineNumber)
			' Calls the parameterless Fill, which loads the collection using the Filter just set
			' up.
			Fill()
		End Sub

		''' <summary>
		''' Adds an item to the collection.  Returns index into collection where Item was added.
		''' </summary>
		''' <param name="Item">
		''' </param>
		Public Function Add(ByVal Item As CALNENIX.API.InventoriedProductInfo.IINV610Upload) As Integer
			' After the base Add, the new item's index is taken to be the last position. For
			' example, adding to a collection of 2 items gives Count 3, so 2 is returned.
			MyBase.Add(Item)
			Return Me.Count - 1
		End Function

		''' <summary>
		''' Adds a new item to the collection.  The call to AddNew raise the ItemAdding and ItemAdded events.  The ItemAdding
		''' event is cancelable.
		''' </summary>
		''' <returns>
		''' </returns>
		Public Shadows Function AddNew() As CALNENIX.API.InventoriedProductInfo.IINV610Upload
			' Shadows the base AddNew only to cast the created item to the typed interface; the
			' base call does the creating and raises the events.
			Return DirectCast(MyBase.AddNew(), CALNENIX.API.InventoriedProductInfo.IINV610Upload)
		End Function

		''' <summary>
		''' Creates a new instance of an item that can be added to the collection. Does not raise ItemAdding and ItemAdded events.
		''' </summary>
		''' <returns>
		''' </returns>
		Public Function CreateNew() As CALNENIX.API.InventoriedProductInfo.IINV610Upload
			' BaseCreateNew builds an instance of the item type without adding it to this
			' collection; the caller must pass it to Add to make it part of the list.
			Dim objItem As CALNENIX.API.Core.IBusinessObject = MyBase.BaseCreateNew()
			' Marks the object as new, so later saving treats it as a record to insert rather than
			' one loaded from the table.
			objItem.IsNewObjectFlag = True
			Return DirectCast(objItem, CALNENIX.API.InventoriedProductInfo.IINV610Upload)
		End Function

		''' <summary>
		''' Removes a specified item from the collection.
		''' </summary>
		''' <param name="Item">
		''' </param>
		Public Shadows Sub Remove(ByVal Item As CALNENIX.API.InventoriedProductInfo.IINV610Upload)
			' Typed wrapper that accepts only IINV610Upload items and defers removal to the base
			' collection.
			MyBase.Remove(Item)
		End Sub

#End Region

#Region " Schema "
		''' <summary>
		''' Builds and returns the collection schema for the INV610 Upload object.
		''' </summary>
		Protected Overrides Sub InitializeSchema()

			' Create a schema object.
			Dim objSchema As CALNENIX.API.Core.ISchema = New CALNENIX.API.Core.Schema()
			' Names the schema after the list interface's full name, the same interface assigned
			' in InitializeClass, which therefore has to run first.
			objSchema.Name = _ListInterface.FullName
			objSchema.ItemCaption = "INV610 Upload"
			' Every non-transient property below maps to a column of this table.
			objSchema.TableName = "INV610_UPLOAD"
			objSchema.DatabaseObjectType = CALNENIX.API.Core.DatabaseObjectTypeEnum.Table

			' Reporting Job Id (maps to column: TRS_JOB_ID)
			Dim objReportingJobId As New CALNENIX.API.Core.LongValuePropertyInfo()
			' First of the three key fields (KeyPosition 1); its allowed range is 0 to
			' 999999999999.
			With objReportingJobId
				.Name = "ReportingJobId"
				.ColumnName = "TRS_JOB_ID"
				.Type = GetType(Long)
				.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
				.Caption = "Reporting Job Id"
				.Description = "This value property displays the reporting job ID."
				.IsValueType = True
				.IsRequired = True
				' Flagged read-only on update, so the job id is meant to be set when the record is
				' created and not changed later.
				.IsReadOnly.OnUpdate = True
				.KeyPosition = 1
				.MinValue = 0
				.MaxValue = 999999999999
				.AccessModifier = CALNENIX.Enumerations.AccessModifiers.Natural
				.TypeRef = "NUMERIC_ID"
			End With
			objSchema.Add(objReportingJobId)

			' Order Number (maps to column: ORDER_no)
			Dim objOrderNumber As CALNENIX.API.Core.StringValuePropertyInfo = New CALNENIX.API.Core.StringValuePropertyInfo()
			' Second key field (KeyPosition 2), at most 10 characters long.
			With objOrderNumber
				.Name = "OrderNumber"
				.ColumnName = "ORDER_no"
				.Type = GetType(String)
				.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
				.Caption = "Order Number"
				.Description = "This value property displays the order number."
				.IsValueType = True
				.IsRequired = True
				.KeyPosition = 2
				.MaxLength = 10
				' Stores padding settings of direction 1, fill character '0' and prefix "1" for
				' order numbers. The schema only records these values; they are not applied here.
				.PaddingDirection = 1
				.PaddingCharacter = CType("0", Char)
				.PaddingPrefix = "1"
				.AccessModifier = CALNENIX.Enumerations.AccessModifiers.Natural
				.TypeRef = "ORDER_NO"
			End With
			objSchema.Add(objOrderNumber)

			' Order Line Number (maps to column: ORDER_LINE_NO)
			Dim objOrderLineNumber As CALNENIX.API.Core.DecimalValuePropertyInfo = New CALNENIX.API.Core.DecimalValuePropertyInfo()
			' Third key field (KeyPosition 3). It is a Decimal limited to 0 through 999, and it is
			' also the type the Fill overload accepts.
			With objOrderLineNumber
				.Name = "OrderLineNumber"
				.ColumnName = "ORDER_LINE_NO"
				.Type = GetType(Decimal)
				.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
				.Caption = "Order Line Number"
				.Description = "This value property displays the order line number."
				.IsValueType = True
				.IsRequired = True
				.KeyPosition = 3
				.MinValue = 0
				.MaxValue = 999
				.AccessModifier = CALNENIX.Enumerations.AccessModifiers.Natural
				.TypeRef = "numeric"
			End With
			objSchema.Add(objOrderLineNumber)

			' Parent Product (maps to column: PARENT_PRODUCT)
			Dim objParentProduct As CALNENIX.API.Core.StringValuePropertyInfo = New CALNENIX.API.Core.StringValuePropertyInfo()
			' The parent product code shares the PRODUCT_CODE type reference and the 24-character
			' limit with ProductCode, because both are matched against product codes in the child
			' relationships below.
			With objParentProduct
				.Name = "ParentProduct"
				.ColumnName = "PARENT_PRODUCT"
				.Type = GetType(String)
				.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
				.Caption = "Parent Product"
				.Description = "This value property displays the parent product."
				.IsValueType = True
				.IsRequired = True
				.MaxLength = 24
				.AccessModifier = CALNENIX.Enumerations.AccessModifiers.Natural
				.TypeRef = "PRODUCT_CODE"
			End With
			objSchema.Add(objParentProduct)

			' Product Code (maps to column: PRODUCT_CODE)
			Dim objProductCode As CALNENIX.API.Core.StringValuePropertyInfo = New CALNENIX.API.Core.StringValuePropertyInfo()
			With objProductCode
				.Name = "ProductCode"
				.ColumnName = "PRODUCT_CODE"
				.Type = GetType(String)
				.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
				.Caption = "Product Code"
				.Description = "This value property displays the product code."
				.IsValueType = True
				.IsRequired = True
				.MaxLength = 24
				.AccessModifier = CALNENIX.Enumerations.AccessModifiers.Natural
				.TypeRef = "PRODUCT_CODE"
			End With
			objSchema.Add(objProductCode)

			' Order Quantity (maps to column: ORDER_QTY)
			Dim objOrderQuantity As CALNENIX.API.Core.LongValuePropertyInfo = New CALNENIX.API.Core.LongValuePropertyInfo()
			' The quantity is a Long limited to 0 through 9999999999, which is ten digits.
			With objOrderQuantity
				.Name = "OrderQuantity"
				.ColumnName = "ORDER_QTY"
				.Type = GetType(Long)
				.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
				.Caption = "Order Quantity"
				.Description = "This value property displays the order quantity."
				.IsValueType = True
				.IsRequired = True
				.MinValue = 0
				.MaxValue = 9999999999
				.AccessModifier = CALNENIX.Enumerations.AccessModifiers.Natural
				.TypeRef = "QUANTITY"
			End With
			objSchema.Add(objOrderQuantity)

			' Ship Date (maps to column: SHIP_DATE)
			Dim objShipDate As CALNENIX.API.Core.DateValuePropertyInfo = New CALNENIX.API.Core.DateValuePropertyInfo()
			With objShipDate
				.Name = "ShipDate"
				.ColumnName = "SHIP_DATE"
				.Type = GetType(DateTime)
				.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
				.Caption = "Ship Date"
				.Description = "This value property displays the shipping date."
				.IsValueType = True
				.IsRequired = True
				.AccessModifier = CALNENIX.Enumerations.AccessModifiers.Natural
				.TypeRef = "datetime"
			End With
			objSchema.Add(objShipDate)

			' Tracking Number (maps to column: TRACKING_NO)
			Dim objTrackingNumber As CALNENIX.API.Core.StringValuePropertyInfo = New CALNENIX.API.Core.StringValuePropertyInfo()
			' Required free text of up to 8000 characters.
			With objTrackingNumber
				.Name = "TrackingNumber"
				.ColumnName = "TRACKING_NO"
				.Type = GetType(String)
				.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
				.Caption = "Tracking Number"
				.Description = "This value property displays the tracking number."
				.IsValueType = True
				.IsRequired = True
				.MaxLength = 8000
				.AccessModifier = CALNENIX.Enumerations.AccessModifiers.Natural
				.TypeRef = "varchar"
			End With
			objSchema.Add(objTrackingNumber)

			' Ship Master Customer Id (maps to column: SHIP_MASTER_CUSTOMER_ID)
			Dim objShipMasterCustomerId As CALNENIX.API.Core.StringValuePropertyInfo = New CALNENIX.API.Core.StringValuePropertyInfo()
			With objShipMasterCustomerId
				.Name = "ShipMasterCustomerId"
				.ColumnName = "SHIP_MASTER_CUSTOMER_ID"
				.Type = GetType(String)
				.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
				.Caption = "Ship Master Customer Id"
				.Description = "This value property displays the ship-to customer's master customer ID."
				.IsValueType = True
				.IsRequired = True
				' The length limit is read from runtime parameters when the schema is built. A
				' later change to that parameter does not alter a schema already built.
				.MaxLength = App.ApplicationRuntimeParameters.CustomerIDLength
				' Customer ids are uppercased and padded with '0' under direction 1 and an empty
				' prefix. These padding values differ from the order number's only in the prefix.
				.Capitalization = CALNENIX.Enumerations.CapitalizationRuleEnum.Uppercase
				.PaddingDirection = 1
				.PaddingCharacter = CType("0", Char)
				.PaddingPrefix = ""
				.AccessModifier = CALNENIX.Enumerations.AccessModifiers.Natural
				.TypeRef = "CUSTOMER_ID"
				.IsAvailableforAdvancedSearch = True
			End With
			objSchema.Add(objShipMasterCustomerId)

			' Ship Sub Customer Id (maps to column: SHIP_SUB_CUSTOMER_ID)
			Dim objShipSubCustomerId As CALNENIX.API.Core.IntegerValuePropertyInfo = New CALNENIX.API.Core.IntegerValuePropertyInfo()
			' The sub customer id is an Integer from 0 to 999. Together with the master id, it
			' forms the customer key used by ShipCustomerInfo.
			With objShipSubCustomerId
				.Name = "ShipSubCustomerId"
				.ColumnName = "SHIP_SUB_CUSTOMER_ID"
				.Type = GetType(Integer)
				.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
				.Caption = "Ship Sub Customer Id"
				.Description = "This value property displays the ship-to customer's sub customer ID."
				.IsValueType = True
				.IsRequired = True
				.MinValue = 0
				.MaxValue = 999
				.AccessModifier = CALNENIX.Enumerations.AccessModifiers.Natural
				.TypeRef = "SUB_SEQUENCE"
				.IsAvailableforAdvancedSearch = True
			End With
			objSchema.Add(objShipSubCustomerId)

			' Error Text (maps to column: ERROR_TEXT)
			Dim objErrorText As CALNENIX.API.Core.StringValuePropertyInfo = New CALNENIX.API.Core.StringValuePropertyInfo()
			' Unlike most fields, ErrorText is not required, so a row without an error message is
			' valid.
			With objErrorText
				.Name = "ErrorText"
				.ColumnName = "ERROR_TEXT"
				.Type = GetType(String)
				.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
				.Caption = "Error Text"
				.Description = "This value property displays the error text."
				.IsValueType = True
				.MaxLength = 8000
				.AccessModifier = CALNENIX.Enumerations.AccessModifiers.Natural
				.TypeRef = "varchar"
			End With
			objSchema.Add(objErrorText)

			' Added By (maps to column: ADDOPER)
			Dim objAddedBy As CALNENIX.API.Core.StringValuePropertyInfo = New CALNENIX.API.Core.StringValuePropertyInfo()
			With objAddedBy
				.Name = "AddedBy"
				.ColumnName = "ADDOPER"
				.Type = GetType(String)
				.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
				.Caption = "Added By"
				.Description = "This value property displays the name of the person who created the record."
				.IsValueType = True
				.IsRequired = True
				' The default is the literal text "user_name" as written, and it is uppercased
				' under the capitalization rule like any other value.
				.DefaultValue = "user_name"
				.MaxLength = 20
				.Capitalization = CALNENIX.Enumerations.CapitalizationRuleEnum.Uppercase
				.AccessModifier = CALNENIX.Enumerations.AccessModifiers.Natural
				.TypeRef = "USER_ID"
			End With
			objSchema.Add(objAddedBy)

			' Added On (maps to column: ADDDATE)
			Dim objAddedOn As CALNENIX.API.Core.DateValuePropertyInfo = New CALNENIX.API.Core.DateValuePropertyInfo()
			With objAddedOn
				.Name = "AddedOn"
				.ColumnName = "ADDDATE"
				.Type = GetType(DateTime)
				.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
				.Caption = "Added On"
				.Description = "This value property displays the date the record was created."
				.IsValueType = True
				.IsRequired = True
				' DateTime.Today is evaluated once, when InitializeSchema runs, so the default
				' holds the date the schema was built. If a schema is built on one day and a
				' record is added on the next, the default is still the earlier date.
				.DefaultValue = DateTime.Today.Date
				.AccessModifier = CALNENIX.Enumerations.AccessModifiers.Natural
				.TypeRef = "datetime"
			End With
			objSchema.Add(objAddedOn)

			' Changed By (maps to column: MODOPER)
			Dim objChangedBy As CALNENIX.API.Core.StringValuePropertyInfo = New CALNENIX.API.Core.StringValuePropertyInfo()
			' The change audit fields, ChangedBy and ChangedOn, are not required and have no
			' default, so they can stay empty on records that have never been modified.
			With objChangedBy
				.Name = "ChangedBy"
				.ColumnName = "MODOPER"
				.Type = GetType(String)
				.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
				.Caption = "Changed By"
				.Description = "This value property displays the name of the person who last modified the record."
				.IsValueType = True
				.MaxLength = 20
				.Capitalization = CALNENIX.Enumerations.CapitalizationRuleEnum.Uppercase
				.AccessModifier = CALNENIX.Enumerations.AccessModifiers.Natural
				.TypeRef = "USER_ID"
			End With
			objSchema.Add(objChangedBy)

			' Changed On (maps to column: MODDATE)
			Dim objChangedOn As CALNENIX.API.Core.DateValuePropertyInfo = New CALNENIX.API.Core.DateValuePropertyInfo()
			With objChangedOn
				.Name = "ChangedOn"
				.ColumnName = "MODDATE"
				.Type = GetType(DateTime)
				.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
				.Caption = "Changed On"
				.Description = "This value property displays the date the record was last modified."
				.IsValueType = True
				.AccessModifier = CALNENIX.Enumerations.AccessModifiers.Natural
				.TypeRef = "datetime"
			End With
			objSchema.Add(objChangedOn)

			' Concurrency Id (maps to column: CONCURRENCY_ID)
			Dim objConcurrencyId As CALNENIX.API.Core.LongValuePropertyInfo = New CALNENIX.API.Core.LongValuePropertyInfo()
			With objConcurrencyId
				.Name = "ConcurrencyId"
				.ColumnName = "CONCURRENCY_ID"
				.Type = GetType(Long)
				.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
				.Caption = "Concurrency Id"
				.Description = "This value property displays the concurrency ID."
				.IsValueType = True
				.IsRequired = True
				' The concurrency id defaults to 0 and accepts negative values down to
				' -999999999999, so its allowed range is symmetric around zero.
				.DefaultValue = 0
				.MinValue = -999999999999
				.MaxValue = 999999999999
				.AccessModifier = CALNENIX.Enumerations.AccessModifiers.Natural
				.TypeRef = "CONCURRENCY_ID"
			End With
			objSchema.Add(objConcurrencyId)

			' Ship Via Code (maps to column: SHIP_VIA_CODE)
			Dim objShipViaCode As CALNENIX.API.Core.StringValuePropertyInfo = New CALNENIX.API.Core.StringValuePropertyInfo()
			With objShipViaCode
				.Name = "ShipViaCode"
				.ColumnName = "SHIP_VIA_CODE"
				.Type = GetType(String)
				.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
				.Caption = "Ship Via"
				.Description = "This value property displays the ship via code."
				.IsValueType = True
				.IsRequired = True
				' A minimum length of one, together with IsRequired, means an empty ship-via code
				' does not meet the schema.
				.MinLength = 1
				.MaxLength = 24
				.Capitalization = CALNENIX.Enumerations.CapitalizationRuleEnum.Uppercase
				.AccessModifier = CALNENIX.Enumerations.AccessModifiers.Natural
				.TypeRef = "CODE_CODE"
			End With
			objSchema.Add(objShipViaCode)

			' Record Status (maps to column: RECORD_STATUS_CODE)
			Dim objRecordStatusCode As CALNENIX.API.Core.CodePropertyInfo = New CALNENIX.API.Core.CodePropertyInfo()
			' A code property typed as AppCode rather than as a plain string, so its value is
			' described by code parameters instead of a length.
			With objRecordStatusCode
				.Name = "RecordStatusCode"
				.ColumnName = "RECORD_STATUS_CODE"
				.IsValueType = True
				.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Code
				.Type = GetType(CALNENIX.API.Core.AppCode)
				.Caption = "Record Status Code"
				.Description = "This code property displays the Record Status code."
				.IsRequired = True
				.IsAvailableforAdvancedSearch = True
				.AccessModifier = CALNENIX.Enumerations.AccessModifiers.Natural
				' These two parameters narrow the code to type RECORD_STATUS in subsystem INV; the
				' third argument is False for both.
				.Parameters.Add(New CALNENIX.API.Core.CodeParameter("Type", "RECORD_STATUS", False))
				.Parameters.Add(New CALNENIX.API.Core.CodeParameter("Subsystem", "INV", False))
			End With
			objSchema.Add(objRecordStatusCode)

			' OrderInfo (child)
			Dim objOrderInfo As CALNENIX.API.Core.ListPropertyInfo = New CALNENIX.API.Core.ListPropertyInfo()
			' An optional related order detail: MinOccurs 0 and MaxOccurs 1 allow at most one, and
			' it is declared one-to-one.
			With objOrderInfo
				.Name = "OrderInfo"
				.Type = GetType(CALNENIX.API.OrderInfo.IOrderDetail)
				.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.List
				.Caption = ""
				.Description = "This list property displays the order information."
				.IsValueType = False
				.Relationship.TargetCollectionInterface = GetType(CALNENIX.API.OrderInfo.IOrderDetails)
				.Relationship.MinOccurs = 0
				.Relationship.MaxOccurs = 1
				' Two pairs join on order number and order line together, so a match needs both
				' values. Both pairs propagate the values from this record to the child.
				.Relationship.Add(New CALNENIX.API.Core.RelationshipPair("OrderNumber", "OrderNumber", True, CALNENIX.Enumerations.ValuePropogationFlags.ToChild))
				.Relationship.Add(New CALNENIX.API.Core.RelationshipPair("OrderLineNumber", "OrderLineNumber", True, CALNENIX.Enumerations.ValuePropogationFlags.ToChild))
				.Relationship.RelationshipType = CALNENIX.Enumerations.RelationshipTypeEnum.OneToOne
				.AccessModifier = CALNENIX.Enumerations.AccessModifiers.Natural
			End With
			objSchema.Add(objOrderInfo)

			' ParentProductInfo (child)
			Dim objParentProductInfo As CALNENIX.API.Core.ListPropertyInfo = New CALNENIX.API.Core.ListPropertyInfo()
			' ParentProductInfo and Product both target IProducts but differ in the local field
			' that is joined: ParentProduct is matched here and ProductCode in Product. Both are
			' matched to the product's ProductCode.
			With objParentProductInfo
				.Name = "ParentProductInfo"
				.Type = GetType(CALNENIX.API.ProductInfo.IProduct)
				.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.List
				.Caption = ""
				.Description = "This list property displays the parent product information."
				.IsValueType = False
				.Relationship.TargetCollectionInterface = GetType(CALNENIX.API.ProductInfo.IProducts)
				.Relationship.MinOccurs = 0
				.Relationship.MaxOccurs = 1
				.Relationship.Add(New CALNENIX.API.Core.RelationshipPair("ParentProduct", "ProductCode", True, CALNENIX.Enumerations.ValuePropogationFlags.ToChild))
				.Relationship.RelationshipType = CALNENIX.Enumerations.RelationshipTypeEnum.OneToOne
				.AccessModifier = CALNENIX.Enumerations.AccessModifiers.Natural
			End With
			objSchema.Add(objParentProductInfo)

			' Product (child)
			Dim objProduct As CALNENIX.API.Core.ListPropertyInfo = New CALNENIX.API.Core.ListPropertyInfo()
			With objProduct
				.Name = "Product"
				.Type = GetType(CALNENIX.API.ProductInfo.IProduct)
				.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.List
				.Caption = ""
				.Description = "This list property displays the product."
				.IsValueType = False
				.Relationship.TargetCollectionInterface = GetType(CALNENIX.API.ProductInfo.IProducts)
				.Relationship.MinOccurs = 0
				.Relationship.MaxOccurs = 1
				.Relationship.Add(New CALNENIX.API.Core.RelationshipPair("ProductCode", "ProductCode", True, CALNENIX.Enumerations.ValuePropogationFlags.ToChild))
				.Relationship.RelationshipType = CALNENIX.Enumerations.RelationshipTypeEnum.OneToOne
				.AccessModifier = CALNENIX.Enumerations.AccessModifiers.Natural
			End With
			objSchema.Add(objProduct)

			' ShipCustomerInfo (child)
			Dim objShipCustomerInfo As CALNENIX.API.Core.ListPropertyInfo = New CALNENIX.API.Core.ListPropertyInfo()
			' Joins a customer on master and sub customer id together, renaming
			' ShipMasterCustomerId to MasterCustomerId and ShipSubCustomerId to SubCustomerId on
			' the child side.
			With objShipCustomerInfo
				.Name = "ShipCustomerInfo"
				.Type = GetType(CALNENIX.API.CustomerInfo.ICustomer)
				.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.List
				.Caption = ""
				.Description = "This list property displays the ship-to customer's information."
				.IsValueType = False
				.Relationship.TargetCollectionInterface = GetType(CALNENIX.API.CustomerInfo.ICustomers)
				.Relationship.MinOccurs = 0
				.Relationship.MaxOccurs = 1
				.Relationship.Add(New CALNENIX.API.Core.RelationshipPair("ShipMasterCustomerId", "MasterCustomerId", True, CALNENIX.Enumerations.ValuePropogationFlags.ToChild))
				.Relationship.Add(New CALNENIX.API.Core.RelationshipPair("ShipSubCustomerId", "SubCustomerId", True, CALNENIX.Enumerations.ValuePropogationFlags.ToChild))
				.Relationship.RelationshipType = CALNENIX.Enumerations.RelationshipTypeEnum.OneToOne
				.AccessModifier = CALNENIX.Enumerations.AccessModifiers.Natural
			End With
			objSchema.Add(objShipCustomerInfo)

			' OrderNumberOrderLineNumber (transient property)
			Dim objOrderNumberOrderLineNumber As CALNENIX.API.Core.StringValuePropertyInfo = New CALNENIX.API.Core.StringValuePropertyInfo()
			' Declared without a ColumnName, unlike the stored fields, so it is not mapped to a
			' table column.
			With objOrderNumberOrderLineNumber
				.Name = "OrderNumberOrderLineNumber"
				.Type = GetType(String)
				.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
				.Caption = "OrderNumberOrderLineNumber"
				.Description = "This transient property displays the order number and order line number."
				.IsValueType = True
				.AccessModifier = CALNENIX.Enumerations.AccessModifiers.Natural
			End With
			objSchema.Add(objOrderNumberOrderLineNumber)

			' Registers the finished schema with the collection. All properties must be added to
			' objSchema before this point.
			Schemas.Add(objSchema)

		End Sub
#End Region

#Region " PropertyDescriptors "

		''' <summary>
		''' Shared so that binding code can obtain item property descriptors without an instance. It
		''' resolves the concrete item type the same way InitializeClass does.
		''' </summary>
		Public Shared Function PropertyDescriptors() As ComponentModel.PropertyDescriptorCollection

			Dim objPropertyDescriptors As ComponentModel.PropertyDescriptorCollection
			Dim objItemType As Type = App.GetAPITypeForInterface(GetType(CALNENIX.API.InventoriedProductInfo.IINV610Upload))
			' Looks for a public static PropertyDescriptors on the item type, including an
			' inherited one through FlattenHierarchy, so a custom descriptor set takes precedence.
			Dim objMI As System.Reflection.MethodInfo = objItemType.GetMethod("PropertyDescriptors", Reflection.BindingFlags.Public Or Reflection.BindingFlags.Static Or Reflection.BindingFlags.FlattenHierarchy)

			If objMI Is Nothing Then
				' Use default implementation
				objPropertyDescriptors = ComponentModel.TypeDescriptor.GetProperties(objItemType)
			Else
				' Invokes the static method with no target and no arguments, then casts the result
				' to a PropertyDescriptorCollection.
				objPropertyDescriptors = CType(objMI.Invoke(Nothing, Nothing), System.ComponentModel.PropertyDescriptorCollection)
			End If

			' The result is either the item type's own descriptor set or the ones TypeDescriptor
			' reflects from the item type.
			Return objPropertyDescriptors

		End Function
#End Region

	End Class

End Namespace
