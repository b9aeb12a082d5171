' Gives typed access to rows of a read-only database view of order master async details, built on
' the generic BusinessObjectCollection base. Construction forwards to the base, and
' InitializeClass then records the list and item interfaces and resolves their concrete classes
' through App. InitializeSchema reads _ListInterface, so it depends on InitializeClass having run
' first. The schema maps every property to a view column or a customer relationship, and marks
' every one read-only. Fill narrows the load to one row set by setting the two key columns as
' filter values and handing off to the base Fill, which reads Filter.
Imports CALNENIX.API.Core
Imports CALNENIX.Enumerations

Namespace OrderInfo

	''' <summary>
	''' Marked Serializable and bindable so the list can be serialized and bound directly to
	''' list-aware UI controls. The Serializable attribute goes with the
	''' SerializationInfo/StreamingContext constructor below, which restores the state.
	''' </summary>
	<Serializable(),
	 ComponentModel.ListBindable(True),
	 ComponentModel.Bindable(True),
	 ComponentModel.Description("A collection of Order Master Async Details View objects")>
	Public Class OrderMasterAsyncDetailsViewList
		Inherits BusinessObjectCollection
		Implements API.OrderInfo.IOrderMasterAsyncDetailsViewList

		#Region " Class Creation "

		''' <summary>
		''' Parameterless constructor. It adds no logic of its own, and Visual Basic implicitly
		''' calls the base parameterless constructor first.
		''' </summary>
		Public Sub New()
		End Sub

		''' <summary>
		''' Scopes the collection to an organization and organization unit by passing both ids to
		''' the base constructor. Nothing here checks or changes them.
		''' </summary>
		Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
			MyBase.New(OrgId, OrgUnitId)
		End Sub

		''' <summary>
		''' Creates the list as a named member of a parent business object. The name given here
		''' stops InitializeClass from applying its default name.
		''' </summary>
		Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
			MyBase.New(Name, ParentObject)
		End Sub

		''' <summary>
		''' Deserialization constructor required by the .NET serialization pattern for a
		''' Serializable type. All restoring of state is left to the base.
		''' </summary>
		Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
			MyBase.New(info, context)
		End Sub

		''' <summary>
		''' Sets up the identity of the collection: its default name, its namespace and the
		''' interface/type pairs for the list and its items.
		''' </summary>
		Protected Overrides Sub InitializeClass()
			' The default name is applied only when no name was supplied. A name set through the
			' (Name, ParentObject) constructor is therefore kept.
			If Me.Name.Length = 0 Then Me.Name = "OrderMasterAsyncDetailsViewList"
			Me.CALNENIXNamespace = NamespaceEnum.OrderInfo

			' _ListInterface must be set here because InitializeSchema later uses its FullName as
			' the schema name.
			_ListInterface = GetType(API.OrderInfo.IOrderMasterAsyncDetailsViewList)
			' The concrete list class is whatever App maps to the interface, not necessarily this
			' class. Callers should depend on the interface.
			_ListType = App.GetAPITypeForInterface(_ListInterface)

			_ItemInterface = GetType(API.OrderInfo.IOrderMasterAsyncDetailsView)
			' _ItemType is resolved the same way. PropertyDescriptors below repeats this lookup
			' for the item interface on its own, because it is Shared and has no instance state.
			_ItemType = App.GetAPITypeForInterface(_ItemInterface)

		End Sub

		#End Region

		#Region "Class Public Interface"

		''' <summary>
		''' Shadows the base indexer to return the typed item interface. Out-of-range indexes return
		''' Nothing instead of throwing. With 3 items, indexes 0 to 2 return items, and -1 or 3
		''' return Nothing, so callers must check for Nothing.
		''' </summary>
		Default Public Shadows ReadOnly Property Item(ByVal nIndex As Integer) As API.OrderInfo.IOrderMasterAsyncDetailsView
			Get
				' Uses And rather than AndAlso, so both comparisons are evaluated. This is
				' harmless here because neither side can fail.
				If nIndex >= 0 And nIndex < Me.Items.Count Then
					Return CType(MyBase.Item(nIndex), API.OrderInfo.IOrderMasterAsyncDetailsView)
				Else
					Return Nothing
				End If
			End Get

		End Property

		''' <summary>
		''' Loads the rows for one async order and on-site line. The two arguments match the two key
		''' columns of the schema (KeyPosition 1 and 2).
		''' </summary>
		Overridable Shadows Sub Fill(ByVal OrderMasterAsyncId As Long,
																OnsiteOrderLineNo As Integer) Implements API.OrderInfo.IOrderMasterAsyncDetailsViewList.Fill
			' Clearing the filter first stops criteria from an earlier Fill on this instance from
			' being combined with the new ones.
			Filter.Reset()
			' Filter values are passed as strings. Fill(1234, 2) sets OrderMasterAsyncId to "1234"
			' and OnsiteOrderLineNo to "2". The filter names must match the schema property names
			' exactly.
			Filter.Add("OrderMasterAsyncId", CStr(OrderMasterAsyncId))
			Filter.Add("OnsiteOrderLineNo", CStr(OnsiteOrderLineNo))
			' The base Fill does the actual load, using the filter values just set.
			MyBase.Fill()
		End Sub

		''' <summary>
		''' Typed wrapper over the base Add. It returns Count - 1, the index of the last item, which
		''' is the added item when the base appends at the end. With 4 items before the call, it
		''' returns 4.
		''' </summary>
		Public Shadows Function Add(ByVal Item As API.OrderInfo.IOrderMasterAsyncDetailsView) As Integer
			MyBase.Add(CType(Item, IBusinessObject))
			Return Me.Count - 1
		End Function

		''' <summary>
		''' Typed wrapper over the base AddNew. The cast assumes the base creates an instance of
		''' _ItemType, which implements the item interface.
		''' </summary>
		Public Shadows Function AddNew() As API.OrderInfo.IOrderMasterAsyncDetailsView
			Return CType(MyBase.AddNew(), API.OrderInfo.IOrderMasterAsyncDetailsView)
		End Function

		''' <summary>
		''' Creates an item of the list's item type through BaseCreateNew and flags it as new before
		''' returning it as the typed interface.
		''' </summary>
		Public Function CreateNew() As API.OrderInfo.IOrderMasterAsyncDetailsView
			Dim NewObject As IBusinessObject = MyBase.BaseCreateNew()
			' IsNewObjectFlag is set here explicitly, so the returned object is marked as new when
			' the caller receives it.
			NewObject.IsNewObjectFlag = True
			Return CType(NewObject, API.OrderInfo.IOrderMasterAsyncDetailsView)
		End Function

		''' <summary>
		''' Typed wrapper that converts the item to IBusinessObject and delegates removal to the
		''' base.
		''' </summary>
		Overloads Sub Remove(ByVal Item As API.OrderInfo.IOrderMasterAsyncDetailsView)
			MyBase.Remove(CType(Item, IBusinessObject))
		End Sub

		#End Region

		#Region "Schema"

		''' <summary>
		''' Builds the single schema for this list. The schema names the source view, declares each
		''' property with its column, type, limits and lookup rules, and ends with three
		''' relationships to customer collections. Property names declared here are the names used
		''' by the Fill filters and by the relationship pairs.
		''' </summary>
		Protected Overrides Sub InitializeSchema()
			Dim ListSch As API.Core.ISchema = New API.Core.Schema

			' The schema is named after the full name of the list interface, which InitializeClass
			' must already have assigned.
			ListSch.Name = _ListInterface.FullName
			ListSch.ItemCaption = "Order Master Async Details View"
			ListSch.TableName = "ORD_MASTER_ASYNC_DETAILS_VW"
			' Declared as a view, and every property below is read-only, so this list describes
			' data to display and exposes nothing to edit.
			ListSch.DatabaseObjectType = DatabaseObjectTypeEnum.View


			' First key column. It is required, and its range starts at 0 (up to twelve nines),
			' unlike the other numeric ids below that allow negative values.
			Dim pinfoOrderMasterAsyncId As API.Core.LongValuePropertyInfo = New API.Core.LongValuePropertyInfo
			With pinfoOrderMasterAsyncId
				.Name = "OrderMasterAsyncId"
				.ColumnName = "ORDER_MASTER_ASYNC_ID"
				.Type = GetType(Long)
				.PropertyType = PropertyTypeEnum.ValueType
				.Caption = "Order Master Async Id"
				.Description = "This value property displays the Order Master Async Id."
				.IsValueType = True
				.IsRequired = True
				' KeyPosition 1 combines with OnsiteOrderLineNo at KeyPosition 2 to form the
				' composite key that Fill filters on.
				.KeyPosition = 1  'Key Column
				.MinValue = 0
				.MaxValue = 999999999999
				.AccessModifier = AccessModifiers.ReadOnly
				.TypeRef = "NUMERIC_ID"
			End With
			ListSch.Add(pinfoOrderMasterAsyncId)

			' Batch holds up to 10 characters and is uppercased by the Capitalization rule.
			Dim pinfoBatch As API.Core.StringValuePropertyInfo = New API.Core.StringValuePropertyInfo
			With pinfoBatch
				.Name = "Batch"
				.ColumnName = "BATCH"
				.Type = GetType(String)
				.PropertyType = PropertyTypeEnum.ValueType
				.Caption = "Batch"
				.Description = "This value property displays the Batch."
				.IsValueType = True
				.MaxLength = 10
				.Capitalization = CapitalizationRuleEnum.Uppercase
				.AccessModifier = AccessModifiers.ReadOnly
				.TypeRef = "BATCH_ID"
			End With
			ListSch.Add(pinfoBatch)

			' Organization and organization unit ids are both required, limited to 8 characters,
			' uppercased and share the ORG type reference.
			Dim pinfoOrganizationId As API.Core.StringValuePropertyInfo = New API.Core.StringValuePropertyInfo
			With pinfoOrganizationId
				.Name = "OrganizationId"
				.ColumnName = "ORG_ID"
				.Type = GetType(String)
				.PropertyType = PropertyTypeEnum.ValueType
				.Caption = "Organization Id"
				.Description = "This value property displays the Organization Id."
				.IsValueType = True
				.IsRequired = True
				.MaxLength = 8
				.Capitalization = CapitalizationRuleEnum.Uppercase
				.AccessModifier = AccessModifiers.ReadOnly
				.TypeRef = "ORG"
			End With
			ListSch.Add(pinfoOrganizationId)

			Dim pinfoOrganizationUnitId As API.Core.StringValuePropertyInfo = New API.Core.StringValuePropertyInfo
			With pinfoOrganizationUnitId
				.Name = "OrganizationUnitId"
				.ColumnName = "ORG_UNIT_ID"
				.Type = GetType(String)
				.PropertyType = PropertyTypeEnum.ValueType
				.Caption = "Organization Unit Id"
				.Description = "This value property displays the Organization Unit Id."
				.IsValueType = True
				.IsRequired = True
				.MaxLength = 8
				.Capitalization = CapitalizationRuleEnum.Uppercase
				.AccessModifier = AccessModifiers.ReadOnly
				.TypeRef = "ORG"
			End With
			ListSch.Add(pinfoOrganizationUnitId)

			' The maximum length comes from the runtime parameter CustomerIDLength, not from a
			' constant, so it follows application configuration. The padding settings ask for left
			' padding with '0' and no prefix: with a length of 8, "123" is described as
			' "00000123".
			Dim pinfoBillMasterCustomerId As API.Core.StringValuePropertyInfo = New API.Core.StringValuePropertyInfo
			With pinfoBillMasterCustomerId
				.Name = "BillMasterCustomerId"
				.ColumnName = "BILL_MASTER_CUSTOMER_ID"
				.Type = GetType(String)
				.PropertyType = PropertyTypeEnum.ValueType
				.Caption = "Bill Master Customer Id"
				.Description = "This value property displays the Bill Master Customer Id."
				.IsValueType = True
				' Because this is read at schema build time, a change to CustomerIDLength after
				' the schema is built is not reflected here.
				.MaxLength = App.ApplicationRuntimeParameters.CustomerIDLength
				.Capitalization = CapitalizationRuleEnum.Uppercase
				.PaddingDirection = StringPaddingDirectionEnum.Left
				.PaddingCharacter = "0"c
				.PaddingPrefix = ""
				.AccessModifier = AccessModifiers.ReadOnly
				.TypeRef = "CUSTOMER_ID"
			End With
			ListSch.Add(pinfoBillMasterCustomerId)

			' Sub customer ids range from -999 to 999. Together with BillMasterCustomerId, this id
			' is the pair matched in BillCustomerInfo.
			Dim pinfoBillSubCustomerId As API.Core.IntegerValuePropertyInfo = New API.Core.IntegerValuePropertyInfo
			With pinfoBillSubCustomerId
				.Name = "BillSubCustomerId"
				.ColumnName = "BILL_SUB_CUSTOMER_ID"
				.Type = GetType(Int32)
				.PropertyType = PropertyTypeEnum.ValueType
				.Caption = "Bill Sub Customer Id"
				.Description = "This value property displays the Bill Sub Customer Id."
				.IsValueType = True
				.MinValue = -999
				.MaxValue = 999
				.AccessModifier = AccessModifiers.ReadOnly
				.TypeRef = "SUB_SEQUENCE"
			End With
			ListSch.Add(pinfoBillSubCustomerId)

			' Same rules as the bill customer id. This value and ShipSubCustomerId drive the
			' ShipCustomerInfo relationship.
			Dim pinfoShipMasterCustomerId As API.Core.StringValuePropertyInfo = New API.Core.StringValuePropertyInfo
			With pinfoShipMasterCustomerId
				.Name = "ShipMasterCustomerId"
				.ColumnName = "SHIP_MASTER_CUSTOMER_ID"
				.Type = GetType(String)
				.PropertyType = PropertyTypeEnum.ValueType
				.Caption = "Ship Master Customer Id"
				.Description = "This value property displays the Ship Master Customer Id."
				.IsValueType = True
				.MaxLength = App.ApplicationRuntimeParameters.CustomerIDLength
				.Capitalization = CapitalizationRuleEnum.Uppercase
				.PaddingDirection = StringPaddingDirectionEnum.Left
				.PaddingCharacter = "0"c
				.PaddingPrefix = ""
				.AccessModifier = AccessModifiers.ReadOnly
				.TypeRef = "CUSTOMER_ID"
			End With
			ListSch.Add(pinfoShipMasterCustomerId)

			Dim pinfoShipSubCustomerId As API.Core.IntegerValuePropertyInfo = New API.Core.IntegerValuePropertyInfo
			With pinfoShipSubCustomerId
				.Name = "ShipSubCustomerId"
				.ColumnName = "SHIP_SUB_CUSTOMER_ID"
				.Type = GetType(Int32)
				.PropertyType = PropertyTypeEnum.ValueType
				.Caption = "Ship Sub Customer Id"
				.Description = "This value property displays the Ship Sub Customer Id."
				.IsValueType = True
				.MinValue = -999
				.MaxValue = 999
				.AccessModifier = AccessModifiers.ReadOnly
				.TypeRef = "SUB_SEQUENCE"
			End With
			ListSch.Add(pinfoShipSubCustomerId)

			' Order date is required and mapped to a Date property.
			Dim pinfoOrderDate As API.Core.DateValuePropertyInfo = New API.Core.DateValuePropertyInfo
			With pinfoOrderDate
				.Name = "OrderDate"
				.ColumnName = "ORDER_DATE"
				.Type = GetType(Date)
				.PropertyType = PropertyTypeEnum.ValueType
				.Caption = "Order Date"
				.Description = "This value property displays the Order Date."
				.IsValueType = True
				.IsRequired = True
				.AccessModifier = AccessModifiers.ReadOnly
				.TypeRef = "datetime"
			End With
			ListSch.Add(pinfoOrderDate)

			' Boolean flags default to False and use the YES_NO type reference.
			Dim pinfoProcessedToProductionFlag As API.Core.BooleanValuePropertyInfo = New API.Core.BooleanValuePropertyInfo
			With pinfoProcessedToProductionFlag
				.Name = "ProcessedToProductionFlag"
				.ColumnName = "PROCESSED_TO_PRODUCTION_FLAG"
				.Type = GetType(Boolean)
				.PropertyType = PropertyTypeEnum.ValueType
				.Caption = "Processed To Production Flag"
				.Description = "This value property displays the Processed To Production Flag."
				.IsValueType = True
				.DefaultValue = False
				.AccessModifier = AccessModifiers.ReadOnly
				.TypeRef = "YES_NO"
			End With
			ListSch.Add(pinfoProcessedToProductionFlag)

			' Date of processing to production, marked as required.
			Dim pinfoProcessedToProductionDate As API.Core.DateValuePropertyInfo = New API.Core.DateValuePropertyInfo
			With pinfoProcessedToProductionDate
				.Name = "ProcessedToProductionDate"
				.ColumnName = "PROCESSED_TO_PRODUCTION_DATE"
				.Type = GetType(Date)
				.PropertyType = PropertyTypeEnum.ValueType
				.Caption = "Processed To Production Date"
				.Description = "This value property displays the Processed To Production Date."
				.IsValueType = True
				.IsRequired = True
				.AccessModifier = AccessModifiers.ReadOnly
				.TypeRef = "datetime"
			End With
			ListSch.Add(pinfoProcessedToProductionDate)

			' Check reference and the credit card transaction id below both allow up to 8000
			' characters with no capitalization rule, so case is kept.
			Dim pinfoCheckReference As API.Core.StringValuePropertyInfo = New API.Core.StringValuePropertyInfo
			With pinfoCheckReference
				.Name = "CheckReference"
				.ColumnName = "CHECK_REFERENCE"
				.Type = GetType(String)
				.PropertyType = PropertyTypeEnum.ValueType
				.Caption = "Check Reference"
				.Description = "This value property displays the Check Reference."
				.IsValueType = True
				.MaxLength = 8000
				.AccessModifier = AccessModifiers.ReadOnly
				.TypeRef = "varchar"
			End With
			ListSch.Add(pinfoCheckReference)

			Dim pinfoCCTransactionId As API.Core.StringValuePropertyInfo = New API.Core.StringValuePropertyInfo
			With pinfoCCTransactionId
				.Name = "CCTransactionId"
				.ColumnName = "CC_TXN_ID"
				.Type = GetType(String)
				.PropertyType = PropertyTypeEnum.ValueType
				.Caption = "CC Transaction Id"
				.Description = "This value property displays the CC Transaction Id."
				.IsValueType = True
				.MaxLength = 8000
				.AccessModifier = AccessModifiers.ReadOnly
				.TypeRef = "varchar"
			End With
			ListSch.Add(pinfoCCTransactionId)

			' Unlike the bill and ship master ids, the payor master id and payor sub id are both
			' required.
			Dim pinfoPayorMasterCustomerId As API.Core.StringValuePropertyInfo = New API.Core.StringValuePropertyInfo
			With pinfoPayorMasterCustomerId
				.Name = "PayorMasterCustomerId"
				.ColumnName = "PAYOR_MASTER_CUSTOMER_ID"
				.Type = GetType(String)
				.PropertyType = PropertyTypeEnum.ValueType
				.Caption = "Payor Master Customer Id"
				.Description = "This value property displays the Payor Master Customer Id."
				.IsValueType = True
				.IsRequired = True
				.MaxLength = App.ApplicationRuntimeParameters.CustomerIDLength
				.Capitalization = CapitalizationRuleEnum.Uppercase
				.PaddingDirection = StringPaddingDirectionEnum.Left
				.PaddingCharacter = "0"c
				.PaddingPrefix = ""
				.AccessModifier = AccessModifiers.ReadOnly
				.TypeRef = "CUSTOMER_ID"
			End With
			ListSch.Add(pinfoPayorMasterCustomerId)

			Dim pinfoPayorSubCustomerId As API.Core.IntegerValuePropertyInfo = New API.Core.IntegerValuePropertyInfo
			With pinfoPayorSubCustomerId
				.Name = "PayorSubCustomerId"
				.ColumnName = "PAYOR_SUB_CUSTOMER_ID"
				.Type = GetType(Int32)
				.PropertyType = PropertyTypeEnum.ValueType
				.Caption = "Payor Sub Customer Id"
				.Description = "This value property displays the Payor Sub Customer Id."
				.IsValueType = True
				.IsRequired = True
				.MinValue = -999
				.MaxValue = 999
				.AccessModifier = AccessModifiers.ReadOnly
				.TypeRef = "SUB_SEQUENCE"
			End With
			ListSch.Add(pinfoPayorSubCustomerId)

			' Product id allows negative values down to minus twelve nines, unlike
			' OrderMasterAsyncId.
			Dim pinfoProductId As API.Core.LongValuePropertyInfo = New API.Core.LongValuePropertyInfo
			With pinfoProductId
				.Name = "ProductId"
				.ColumnName = "PRODUCT_ID"
				.Type = GetType(System.Int64)
				.PropertyType = PropertyTypeEnum.ValueType
				.Caption = "Product Id"
				.Description = "This value property displays the Product Id."
				.IsValueType = True
				.MinValue = -999999999999
				.MaxValue = 999999999999
				.AccessModifier = AccessModifiers.ReadOnly
				.TypeRef = "NUMERIC_ID"
			End With
			ListSch.Add(pinfoProductId)

			Dim pinfoDescription As API.Core.StringValuePropertyInfo = New API.Core.StringValuePropertyInfo
			With pinfoDescription
				.Name = "Description"
				.ColumnName = "DESCRIPTION"
				.Type = GetType(String)
				.PropertyType = PropertyTypeEnum.ValueType
				.Caption = "Description"
				.Description = "This value property displays the Description."
				.IsValueType = True
				.MaxLength = 500
				.AccessModifier = AccessModifiers.ReadOnly
				.TypeRef = "PRODUCT_MEDIUM_DESCRIPTION"
			End With
			ListSch.Add(pinfoDescription)

			' The amount range of plus or minus 9999999999999.99 allows thirteen integer digits
			' and two decimals. The default is 0.
			Dim pinfoAmount As API.Core.DecimalValuePropertyInfo = New API.Core.DecimalValuePropertyInfo
			With pinfoAmount
				.Name = "Amount"
				.ColumnName = "AMOUNT"
				.Type = GetType(Decimal)
				.PropertyType = PropertyTypeEnum.ValueType
				.Caption = "Amount"
				.Description = "This value property displays the Amount."
				.IsValueType = True
				.IsRequired = True
				.DefaultValue = 0
				.MinValue = -9999999999999.99D
				.MaxValue = 9999999999999.99D
				.AccessModifier = AccessModifiers.ReadOnly
				.TypeRef = "AMOUNT"
			End With
			ListSch.Add(pinfoAmount)

			' Flag for receipt at the site, defaulting to False.
			Dim pinfoReceivedAtSiteFlag As API.Core.BooleanValuePropertyInfo = New API.Core.BooleanValuePropertyInfo
			With pinfoReceivedAtSiteFlag
				.Name = "ReceivedAtSiteFlag"
				.ColumnName = "RECEIVED_AT_SITE_FLAG"
				.Type = GetType(Boolean)
				.PropertyType = PropertyTypeEnum.ValueType
				.Caption = "Received At Site Flag"
				.Description = "This value property displays the Received At Site Flag."
				.IsValueType = True
				.DefaultValue = False
				.AccessModifier = AccessModifiers.ReadOnly
				.TypeRef = "YES_NO"
			End With
			ListSch.Add(pinfoReceivedAtSiteFlag)

			' Comments are limited to 255 characters and keep their case.
			Dim pinfoComments As API.Core.StringValuePropertyInfo = New API.Core.StringValuePropertyInfo
			With pinfoComments
				.Name = "Comments"
				.ColumnName = "COMMENTS"
				.Type = GetType(String)
				.PropertyType = PropertyTypeEnum.ValueType
				.Caption = "Comments"
				.Description = "This value property displays the Comments."
				.IsValueType = True
				.MaxLength = 255
				.AccessModifier = AccessModifiers.ReadOnly
				.TypeRef = "COMMENTS_MEDIUM"
			End With
			ListSch.Add(pinfoComments)

			' Campaign, fund and appeal codes each hold up to 24 characters and are uppercased.
			Dim pinfoCampaign As API.Core.StringValuePropertyInfo = New API.Core.StringValuePropertyInfo
			With pinfoCampaign
				.Name = "Campaign"
				.ColumnName = "CAMPAIGN"
				.Type = GetType(String)
				.PropertyType = PropertyTypeEnum.ValueType
				.Caption = "Campaign"
				.Description = "This value property displays the Campaign."
				.IsValueType = True
				.MaxLength = 24
				.Capitalization = CapitalizationRuleEnum.Uppercase
				.AccessModifier = AccessModifiers.ReadOnly
				.TypeRef = "CAMPAIGN_CODE"
			End With
			ListSch.Add(pinfoCampaign)

			Dim pinfoFund As API.Core.StringValuePropertyInfo = New API.Core.StringValuePropertyInfo
			With pinfoFund
				.Name = "Fund"
				.ColumnName = "FUND"
				.Type = GetType(String)
				.PropertyType = PropertyTypeEnum.ValueType
				.Caption = "Fund"
				.Description = "This value property displays the Fund."
				.IsValueType = True
				.MaxLength = 24
				.Capitalization = CapitalizationRuleEnum.Uppercase
				.AccessModifier = AccessModifiers.ReadOnly
				.TypeRef = "FUND_CODE"
			End With
			ListSch.Add(pinfoFund)

			Dim pinfoAppeal As API.Core.StringValuePropertyInfo = New API.Core.StringValuePropertyInfo
			With pinfoAppeal
				.Name = "Appeal"
				.ColumnName = "APPEAL"
				.Type = GetType(String)
				.PropertyType = PropertyTypeEnum.ValueType
				.Caption = "Appeal"
				.Description = "This value property displays the Appeal."
				.IsValueType = True
				.MaxLength = 24
				.Capitalization = CapitalizationRuleEnum.Uppercase
				.AccessModifier = AccessModifiers.ReadOnly
				.TypeRef = "APPEAL_CODE"
			End With
			ListSch.Add(pinfoAppeal)

			' The fund-raising event id and event detail id use the same signed twelve-digit range
			' as ProductId.
			Dim pinfoFundRaisingEventId As API.Core.LongValuePropertyInfo = New API.Core.LongValuePropertyInfo
			With pinfoFundRaisingEventId
				.Name = "FundRaisingEventId"
				.ColumnName = "FND_EVENT_ID"
				.Type = GetType(System.Int64)
				.PropertyType = PropertyTypeEnum.ValueType
				.Caption = "Fund Raising Event Id"
				.Description = "This value property displays the Fund Raising Event Id."
				.IsValueType = True
				.MinValue = -999999999999
				.MaxValue = 999999999999
				.AccessModifier = AccessModifiers.ReadOnly
				.TypeRef = "NUMERIC_ID"
			End With
			ListSch.Add(pinfoFundRaisingEventId)

			Dim pinfoFundRaisingEventDetailId As API.Core.LongValuePropertyInfo = New API.Core.LongValuePropertyInfo
			With pinfoFundRaisingEventDetailId
				.Name = "FundRaisingEventDetailId"
				.ColumnName = "FND_EVENT_DETAIL_ID"
				.Type = GetType(System.Int64)
				.PropertyType = PropertyTypeEnum.ValueType
				.Caption = "Fund Raising Event Detail Id"
				.Description = "This value property displays the Fund Raising Event Detail Id."
				.IsValueType = True
				.MinValue = -999999999999
				.MaxValue = 999999999999
				.AccessModifier = AccessModifiers.ReadOnly
				.TypeRef = "NUMERIC_ID"
			End With
			ListSch.Add(pinfoFundRaisingEventDetailId)

			' No MaxLength is set for the bill customer name, so the schema imposes no length
			' limit on it.
			Dim pinfoBillCustomerName As API.Core.StringValuePropertyInfo = New API.Core.StringValuePropertyInfo
			With pinfoBillCustomerName
				.Name = "BillCustomerName"
				.ColumnName = "BILL_CUSTOMER_NAME"
				.Type = GetType(String)
				.PropertyType = PropertyTypeEnum.ValueType
				.Caption = "Bill Customer Name"
				.Description = "This value property displays the Bill Customer Name."
				.IsValueType = True
				.AccessModifier = AccessModifiers.ReadOnly
				.TypeRef = "varchar"
			End With
			ListSch.Add(pinfoBillCustomerName)

			' Second key column. It is required and has no MinValue or MaxValue set.
			Dim pinfoOnsiteOrderLineNo As API.Core.IntegerValuePropertyInfo = New API.Core.IntegerValuePropertyInfo
			With pinfoOnsiteOrderLineNo
				.Name = "OnsiteOrderLineNo"
				.ColumnName = "ONSITE_ORDER_LINE_NO"
				.Type = GetType(Int32)
				.PropertyType = PropertyTypeEnum.ValueType
				.Caption = "Onsite Order Line No"
				.Description = "This value property displays the Onsite Order Line No."
				.IsValueType = True
				.IsRequired = True
				.KeyPosition = 2  'Key Column
				.AccessModifier = AccessModifiers.ReadOnly
				.TypeRef = "int"
			End With
			ListSch.Add(pinfoOnsiteOrderLineNo)

			' Product code has no MaxLength, unlike most of the other string columns.
			Dim pinfoProductCode As API.Core.StringValuePropertyInfo = New API.Core.StringValuePropertyInfo
			With pinfoProductCode
				.Name = "ProductCode"
				.ColumnName = "PRODUCT_CODE"
				.Type = GetType(String)
				.PropertyType = PropertyTypeEnum.ValueType
				.Caption = "Product Code"
				.Description = "This value property displays the Product Code."
				.IsValueType = True
				.AccessModifier = AccessModifiers.ReadOnly
				.TypeRef = "PRODUCT_CODE"
			End With
			ListSch.Add(pinfoProductCode)

			' Order number holds up to 10 characters with no capitalization rule.
			Dim pinfoOrderNumber As API.Core.StringValuePropertyInfo = New API.Core.StringValuePropertyInfo
			With pinfoOrderNumber
				.Name = "OrderNumber"
				.ColumnName = "ORDER_NO"
				.Type = GetType(String)
				.PropertyType = PropertyTypeEnum.ValueType
				.Caption = "OrderNumber"
				.Description = "This value property displays the Order Number."
				.IsValueType = True
				.MaxLength = 10
				.AccessModifier = AccessModifiers.ReadOnly
				.TypeRef = "varchar"
			End With
			ListSch.Add(pinfoOrderNumber)

			' Reject reason holds up to 80 characters.
			Dim pinfoOrderRejectReason As API.Core.StringValuePropertyInfo = New API.Core.StringValuePropertyInfo
			With pinfoOrderRejectReason
				.Name = "OrderRejectReason"
				.ColumnName = "ORDER_REJECT_REASON"
				.Type = GetType(String)
				.PropertyType = PropertyTypeEnum.ValueType
				.Caption = "Order Reject Reason"
				.Description = "This value property displays the Order Reject Reason."
				.IsValueType = True
				.MaxLength = 80
				.AccessModifier = AccessModifiers.ReadOnly
				.TypeRef = "varchar"
			End With
			ListSch.Add(pinfoOrderRejectReason)

			' Recurring gift flag, defaulting to False like the other flags.
			Dim pinfoRecurringGiftFlag As API.Core.BooleanValuePropertyInfo = New API.Core.BooleanValuePropertyInfo
			With pinfoRecurringGiftFlag
				.Name = "RecurringGiftFlag"
				.ColumnName = "RECURRING_GIFT_FLAG"
				.Type = GetType(Boolean)
				.PropertyType = PropertyTypeEnum.ValueType
				.Caption = "Recurring Gift Flag"
				.Description = "This value property displays the Recurring Gift Flag."
				.IsValueType = True
				.DefaultValue = False
				.AccessModifier = AccessModifiers.ReadOnly
				.TypeRef = "YES_NO"
			End With
			ListSch.Add(pinfoRecurringGiftFlag)

			' Next recurring gift date is not marked required, unlike OrderDate.
			Dim pinfoNextRecurringGiftDate As API.Core.DateValuePropertyInfo = New API.Core.DateValuePropertyInfo
			With pinfoNextRecurringGiftDate
				.Name = "NextRecurringGiftDate"
				.ColumnName = "NEXT_RECURRING_GIFT_DATE"
				.Type = GetType(Date)
				.PropertyType = PropertyTypeEnum.ValueType
				.Caption = "Next Recurring Gift Date"
				.Description = "This value property displays the Next Recurring Gift Date."
				.IsValueType = True
				.AccessModifier = AccessModifiers.ReadOnly
				.TypeRef = "datetime"
			End With
			ListSch.Add(pinfoNextRecurringGiftDate)

			' Code properties are typed as AppCode and load with Low fill priority. Their "Type"
			' parameter names the code set to look up, here RECEIPT_TYPE. Only this property and
			' ProcessingStatusCode are marked required among the code properties.
			Dim pinfoReceiptTypeCode As API.Core.CodePropertyInfo = New API.Core.CodePropertyInfo
			With pinfoReceiptTypeCode
				.Name = "ReceiptTypeCode"
				.ColumnName = "RECEIPT_TYPE_CODE"
				.IsValueType = True
				.PropertyType = PropertyTypeEnum.Code
				.Type = GetType(Core.AppCode)
				.Caption = "Receipt Type Code"
				.Description = "This code property displays the Receipt Type Code."
				.DatabaseFillPriority = DatabasePropertyLoadPriority.Low
				.IsRequired = True
				.AccessModifier = AccessModifiers.ReadOnly
				.Parameters.Add(New CodeParameter("Type", "RECEIPT_TYPE", False))
			End With
			ListSch.Add(pinfoReceiptTypeCode)

			' Processing status code, looked up in the PROCESSING_STATUS set and required.
			Dim pinfoProcessingStatusCode As API.Core.CodePropertyInfo = New API.Core.CodePropertyInfo
			With pinfoProcessingStatusCode
				.Name = "ProcessingStatusCode"
				.ColumnName = "PROCESSING_STATUS_CODE"
				.IsValueType = True
				.PropertyType = PropertyTypeEnum.Code
				.Type = GetType(Core.AppCode)
				.Caption = "Processing Status Code"
				.Description = "This code property displays the Processing Status Code."
				.DatabaseFillPriority = DatabasePropertyLoadPriority.Low
				.IsRequired = True
				.AccessModifier = AccessModifiers.ReadOnly
				.Parameters.Add(New CodeParameter("Type", "PROCESSING_STATUS", False))
			End With
			ListSch.Add(pinfoProcessingStatusCode)

			' The market, list and key codes follow the same pattern and are optional.
			Dim pinfoMarketCode As API.Core.CodePropertyInfo = New API.Core.CodePropertyInfo
			With pinfoMarketCode
				.Name = "MarketCode"
				.ColumnName = "MARKET_CODE"
				.IsValueType = True
				.PropertyType = PropertyTypeEnum.Code
				.Type = GetType(Core.AppCode)
				.Caption = "Market Code"
				.Description = "This code property displays the Market Code."
				.DatabaseFillPriority = DatabasePropertyLoadPriority.Low
				.AccessModifier = AccessModifiers.ReadOnly
				.Parameters.Add(New CodeParameter("Type", "MARKET", False))
			End With
			ListSch.Add(pinfoMarketCode)

			Dim pinfoListCode As API.Core.CodePropertyInfo = New API.Core.CodePropertyInfo
			With pinfoListCode
				.Name = "ListCode"
				.ColumnName = "LIST_CODE"
				.IsValueType = True
				.PropertyType = PropertyTypeEnum.Code
				.Type = GetType(Core.AppCode)
				.Caption = "List Code"
				.Description = "This code property displays the List Code."
				.DatabaseFillPriority = DatabasePropertyLoadPriority.Low
				.AccessModifier = AccessModifiers.ReadOnly
				.Parameters.Add(New CodeParameter("Type", "LIST", False))
			End With
			ListSch.Add(pinfoListCode)

			Dim pinfoKeyCode As API.Core.CodePropertyInfo = New API.Core.CodePropertyInfo
			With pinfoKeyCode
				.Name = "KeyCode"
				.ColumnName = "KEY_CODE"
				.IsValueType = True
				.PropertyType = PropertyTypeEnum.Code
				.Type = GetType(Core.AppCode)
				.Caption = "Key Code"
				.Description = "This code property displays the Key Code."
				.DatabaseFillPriority = DatabasePropertyLoadPriority.Low
				.AccessModifier = AccessModifiers.ReadOnly
				.Parameters.Add(New CodeParameter("Type", "KEY", False))
			End With
			ListSch.Add(pinfoKeyCode)

			' Besides the Type parameter, this code and GiftFrequencyCode add a Subsystem
			' parameter of "FND", which the other code properties do not pass.
			Dim pinfoRecurringGiftStatusCode As API.Core.CodePropertyInfo = New API.Core.CodePropertyInfo
			With pinfoRecurringGiftStatusCode
				.Name = "RecurringGiftStatusCode"
				.ColumnName = "RECURRING_GIFT_STATUS_CODE"
				.IsValueType = True
				.PropertyType = PropertyTypeEnum.Code
				.Type = GetType(Core.AppCode)
				.Caption = "Recurring Gift Status Code"
				.Description = "This code property displays the Recurring Gift Status Code."
				.DatabaseFillPriority = DatabasePropertyLoadPriority.Low
				.AccessModifier = AccessModifiers.ReadOnly
				.Parameters.Add(New CodeParameter("Subsystem", "FND", False))
				.Parameters.Add(New CodeParameter("Type", "RECURRING_GIFT_STATUS", False))
			End With
			ListSch.Add(pinfoRecurringGiftStatusCode)

			' Gift frequency code. Its caption leaves out the word "Code".
			Dim pinfoGiftFrequencyCode As API.Core.CodePropertyInfo = New API.Core.CodePropertyInfo
			With pinfoGiftFrequencyCode
				.Name = "GiftFrequencyCode"
				.ColumnName = "GIFT_FREQUENCY_CODE"
				.IsValueType = True
				.PropertyType = PropertyTypeEnum.Code
				.Type = GetType(Core.AppCode)
				.Caption = "Gift Frequency"
				.Description = "This code property displays the Gift Frequency Code."
				.DatabaseFillPriority = DatabasePropertyLoadPriority.Low
				.AccessModifier = AccessModifiers.ReadOnly
				.Parameters.Add(New CodeParameter("Subsystem", "FND", False))
				.Parameters.Add(New CodeParameter("Type", "GIFT_FREQUENCY", False))
			End With
			ListSch.Add(pinfoGiftFrequencyCode)

			' A relationship property with no ColumnName, so it is not read from the view. It
			' links to the customer collection by matching ShipMasterCustomerId and
			' ShipSubCustomerId against MasterCustomerId and SubCustomerId.
			Dim pinfoShipCustomerInfo As API.Core.ListPropertyInfo = New API.Core.ListPropertyInfo
			With pinfoShipCustomerInfo
				.Name = "ShipCustomerInfo"
				.Type = GetType(API.CustomerInfo.ICustomers)
				.PropertyType = PropertyTypeEnum.List
				.Caption = "ShipCustomerInfo"
				.Description = "This list property displays the Ship Customer information."
				.IsValueType = False
				.Relationship.TargetCollectionInterface = GetType(API.CustomerInfo.ICustomers)
				.Relationship.MinOccurs = 0
				.Relationship.MaxOccurs = 0
				' The first name in each pair must be a property declared above in this schema.
				' The second must be a property of the ICustomers items.
				.Relationship.Add(New Core.RelationshipPair("ShipMasterCustomerId", "MasterCustomerId", True, ValuePropogationFlags.Default))
				.Relationship.Add(New Core.RelationshipPair("ShipSubCustomerId", "SubCustomerId", True, ValuePropogationFlags.Default))
				' Declared one-to-one, so one customer is expected per ship master/sub id pair.
				.Relationship.RelationshipType = RelationshipTypeEnum.OneToOne
				.AccessModifier = AccessModifiers.ReadOnly
			End With
			ListSch.Add(pinfoShipCustomerInfo)

			' Same relationship shape as ShipCustomerInfo, driven by the bill customer id pair.
			Dim pinfoBillCustomerInfo As API.Core.ListPropertyInfo = New API.Core.ListPropertyInfo
			With pinfoBillCustomerInfo
				.Name = "BillCustomerInfo"
				.Type = GetType(API.CustomerInfo.ICustomers)
				.PropertyType = PropertyTypeEnum.List
				.Caption = "BillCustomerInfo"
				.Description = "This list property displays the Bill Customer information."
				.IsValueType = False
				.Relationship.TargetCollectionInterface = GetType(API.CustomerInfo.ICustomers)
				.Relationship.MinOccurs = 0
				.Relationship.MaxOccurs = 0
				.Relationship.Add(New Core.RelationshipPair("BillMasterCustomerId", "MasterCustomerId", True, ValuePropogationFlags.Default))
				.Relationship.Add(New Core.RelationshipPair("BillSubCustomerId", "SubCustomerId", True, ValuePropogationFlags.Default))
				.Relationship.RelationshipType = RelationshipTypeEnum.OneToOne
				.AccessModifier = AccessModifiers.ReadOnly
			End With
			ListSch.Add(pinfoBillCustomerInfo)

			' Same relationship shape, driven by the payor id pair, which is required in this
			' schema.
			Dim pinfoPayorInfo As API.Core.ListPropertyInfo = New API.Core.ListPropertyInfo
			With pinfoPayorInfo
				.Name = "PayorInfo"
				.Type = GetType(API.CustomerInfo.ICustomers)
				.PropertyType = PropertyTypeEnum.List
				.Caption = "PayorInfo"
				.Description = "This list property displays the payor information."
				.IsValueType = False
				.Relationship.TargetCollectionInterface = GetType(API.CustomerInfo.ICustomers)
				.Relationship.MinOccurs = 0
				.Relationship.MaxOccurs = 0
				.Relationship.Add(New Core.RelationshipPair("PayorMasterCustomerId", "MasterCustomerId", True, ValuePropogationFlags.Default))
				.Relationship.Add(New Core.RelationshipPair("PayorSubCustomerId", "SubCustomerId", True, ValuePropogationFlags.Default))
				.Relationship.RelationshipType = RelationshipTypeEnum.OneToOne
				.AccessModifier = AccessModifiers.ReadOnly
			End With
			ListSch.Add(pinfoPayorInfo)

			' Only after this line does the fully built schema become part of the collection.
			' Properties added to ListSch later would still show up, because the same object is
			' referenced.
			Schemas.Add(ListSch)

		End Sub

		''' <summary>
		''' Returns property descriptors for the item type without needing an instance, for example
		''' for binding setup. It first looks for a public static PropertyDescriptors method on the
		''' resolved item type, including inherited ones because of FlattenHierarchy.
		''' </summary>
		Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
			Dim DescriptorsMethod As System.Reflection.MethodInfo
			Dim ItemType As System.Type = App.GetAPITypeForInterface(GetType(API.OrderInfo.IOrderMasterAsyncDetailsView))
			DescriptorsMethod = ItemType.GetMethod("PropertyDescriptors", System.Reflection.BindingFlags.Static Or System.Reflection.BindingFlags.Public Or System.Reflection.BindingFlags.FlattenHierarchy)
			' If the item type has no such method, the standard TypeDescriptor reflection over the
			' type is used instead.
			If DescriptorsMethod Is Nothing Then
				Return System.ComponentModel.TypeDescriptor.GetProperties(ItemType)
			End If
			' Invoke(Nothing, Nothing) calls the method as Shared with no arguments, so any method
			' found must be parameterless and return a PropertyDescriptorCollection.
			Return CType(DescriptorsMethod.Invoke(Nothing, Nothing), System.ComponentModel.PropertyDescriptorCollection)
		End Function

		#End Region

	End Class

End Namespace
