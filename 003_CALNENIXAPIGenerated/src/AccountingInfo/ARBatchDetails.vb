' Defines a typed, data-bound collection of AR batch detail items and describes how each item maps
' onto the FAR_BATCH_DETAIL table. InitializeClass records the list and item interfaces and
' resolves their concrete API types through App. InitializeSchema then builds one schema from
' those values: stored columns, a five-part key, code lookups, links to receipts, batches, receipt
' types and GL cash accounts, and column-less calculated values. Because the schema name is read
' from _ListInterface, InitializeClass must run before InitializeSchema. The typed members (Item,
' Add, AddNew, CreateNew, Remove and the keyed Fill) cast to and from IARBatchDetail and otherwise
' pass work to BusinessObjectCollection.
Imports System
Imports System.ComponentModel
Imports System.Runtime.Serialization
Imports CALNENIX.API.Core
Imports CALNENIX.Enumerations
Imports CALNENIX.API.AccountingInfo
Imports CALNENIX.API.GeneralLedgerInfo

Namespace AccountingInfo

'GENERATION TEMPLATE: <List Implementation>
	
	<Serializable>
  <ComponentModel.ListBindable(True)>
  <ComponentModel.Bindable(True)>
  <ComponentModel.Description("A collection of ARBatchDetail objects.")>
	Public Class ARBatchDetails
		Inherits BusinessObjectCollection
		Implements IARBatchDetails
		
		'GENERATION TEMPLATE: <Constructors>
		Public Sub New()
			' Parameterless constructor; leaves all setup, including the InitializeClass and
			' InitializeSchema overrides below, to the base collection.
			MyBase.new()
		End Sub
		
		''' <summary>
		''' Builds a collection scoped to an organization and org unit; both values are handed
		''' unchanged to the base constructor, which decides how they are stored.
		''' </summary>
		Public Sub New(OrgId As String, OrgUnitId As String)
			MyBase.New(OrgId, OrgUnitId)
		End Sub

		''' <summary>
		''' Builds a collection that is named and attached to a parent business object, for use as a
		''' child list; the name is passed to the base, so InitializeClass will not replace it with
		''' the default unless it is empty.
		''' </summary>
		Public Sub New(Name As String, ParentObject As IBusinessObject)
			MyBase.New(Name, ParentObject)
		End Sub
		
    ''' <summary>
    ''' Deserialization constructor that matches the Serializable attribute on the class; the
    ''' serialized state is restored entirely by the base collection.
    ''' </summary>
    Public Sub New(info As SerializationInfo, context As StreamingContext)
      MyBase.New(info, context)
    End Sub
    		
		
		'GENERATION TEMPLATE: <Initialize Class>
		Protected Overrides Sub InitializeClass()
			' Supplies a default list name only when none was set, so a name given through the
			' (Name, ParentObject) constructor is kept; e.g. Name "" becomes "ARBatchDetails",
			' while Name "Details" stays "Details".
			If Me.Name.Length = 0 Then Me.Name = "ARBatchDetails"
			' Tags the collection with the AccountingInfo namespace value from NamespaceEnum.
			Me.CALNENIXNamespace = NamespaceEnum.AccountingInfo
			' The list and item interfaces are recorded first because each concrete type is looked
			' up from its interface on the next line; InitializeSchema later reads _ListInterface
			' for the schema name.
			_ListInterface = GetType(IARBatchDetails)
			_ListType = App.GetAPITypeForInterface(_ListInterface)
			_ItemInterface = GetType(IARBatchDetail)
			' The item type is resolved the same way as the list type, so the class that actually
			' backs IARBatchDetail is chosen by App rather than fixed in this file.
			_ItemType = App.GetAPITypeForInterface(_ItemInterface)
		End Sub

		'GENERATION TEMPLATE: <Class Item Property>
    Default Public Overloads ReadOnly Property Item(nIndex As Integer) As IARBatchDetail Implements CALNENIX.API.AccountingInfo.IARBatchDetails.Item
      Get
        ' Casts only when the index falls within Items; e.g. with 3 items, indexes 0 to 2 return
        ' an item, while -1 or 3 fall through and return Nothing without raising an error.
        If nIndex >= 0 And nIndex < Me.Items.Count Then Return CType(MyBase.Item(nIndex), IARBatchDetail)
        ' Callers must check for Nothing, because an index out of range gives no exception here.
        Return Nothing
      End Get
    End Property

		'GENERATION TEMPLATE: <List Custom Fill>
		Public Overridable Overloads Sub Fill(OrganizationId As String, OrganizationUnitId As String, Batch As String, ReceiptTypeCode As String, CurrencyCode As String)
			' Clears any earlier criteria first, so filters from a previous Fill or from other
			' code do not combine with this lookup.
			Filter.Reset()
			' The five filters use the same property names as the schema's key positions 1 to 5
			' (organization, org unit, batch, receipt type, currency), so this Fill asks for the
			' rows of one complete key.
			Filter.Add("OrganizationId", OrganizationId)
			Filter.Add("OrganizationUnitId", OrganizationUnitId)
			Filter.Add("Batch", Batch)
			Filter.Add("ReceiptTypeCode", ReceiptTypeCode)
			Filter.Add("CurrencyCode", CurrencyCode)
			' Runs the inherited parameterless Fill, which applies the Filter just built.
			Me.Fill()
		End Sub
		
		'GENERATION TEMPLATE: <Interface Methods>
		Public Overloads Function Add(Item As IARBatchDetail) As Integer Implements IARBatchDetails.Add
			' The item is handed to the base Add; any check that it really is an AR batch detail
			' lies there.
			MyBase.Add(Item)
			' Returns Count minus one after the add; e.g. with 2 items before the call, Count
			' becomes 3 and 2 is returned, the item's index when the base Add appends at the end.
			Return Me.Count()-1
		End Function
		
		Public Overloads Function AddNew() As IARBatchDetail Implements IARBatchDetails.AddNew
			' Returns the base AddNew result as an IARBatchDetail; the item's concrete type comes
			' from the _ItemType resolved in InitializeClass.
			Return MyBase.AddNew()
		End Function

		Public Overloads Function CreateNew() As IARBatchDetail Implements IARBatchDetails.CreateNew
			' Gets a fresh object from BaseCreateNew and works with it through IBusinessObject so
			' that the new-object flag can be set before the typed cast.
			Dim io As IBusinessObject = MyBase.BaseCreateNew
			' Marks the object as new, so later steps that check this flag treat it as a row to
			' insert.
			io.IsNewObjectFlag = True
			Return CType(io, IARBatchDetail)
		End Function
				
		Public Overloads Sub Remove(Item As IARBatchDetail) Implements IARBatchDetails.Remove
			' Typed wrapper that passes the item straight to the base Remove.
			MyBase.Remove(Item)
		End Sub
    
    'GENERATION TEMPLATE: <Schema Injection>
    Protected Overrides Sub InitializeSchema()
	    ' Builds a single schema that lists every property of an item, stored or calculated, and
	    ' registers it at the end of this method.
	    Dim schema As ISchema = New Schema
 	    ' Reads _ListInterface, which InitializeClass sets; if this ran first the value would be
 	    ' Nothing and reading FullName would fail.
 	    schema.Name = _ListInterface.FullName
			schema.ItemCaption = "AR Batch Detail"
			' Stored properties below name a ColumnName in this table; the calculated ones near
			' the end name none.
			schema.TableName = "FAR_BATCH_DETAIL"
			schema.DatabaseObjectType = DatabaseObjectTypeEnum.Table

			' Key part 1: organization ID, required, at most 8 characters and upper-cased.
			Dim organizationIdInfo As StringValuePropertyInfo = New StringValuePropertyInfo
			With organizationIdInfo
				.Name = "OrganizationId"
				.ColumnName = "ORG_ID"
				.Type = GetType(String)
				.PropertyType = PropertyTypeEnum.DataProperty
				.Caption = "Organization"
				.Description = "This value property displays the organization ID."
				.IsValueType = True
				.IsRequired = True
				' Read-only on both insert and update, so the value must come from somewhere other
				' than user entry, such as the keyed Fill or a parent.
				.IsReadOnly.OnInsert = True
				.IsReadOnly.OnUpdate = True
				.KeyPosition = 1
				.DatabaseFillPriority = DatabasePropertyLoadPriority.HigherThanNormal
				' MaxLength and Capitalization work together: an entry like "abc" is stored as
				' "ABC", and any value longer than 8 characters is over the limit.
				.MaxLength = 8
				.Capitalization = CapitalizationRuleEnum.ToUppercase
				.AccessModifier = AccessModifiers.Public
				.TypeRef = "ORG"
			End With
			schema.Add(organizationIdInfo)

			' Key part 2: org unit ID, with the same length, case and read-only rules as the
			' organization ID.
			Dim organizationUnitIdInfo As StringValuePropertyInfo = New StringValuePropertyInfo
			With organizationUnitIdInfo
				.Name = "OrganizationUnitId"
				.ColumnName = "ORG_UNIT_ID"
				.Type = GetType(String)
				.PropertyType = PropertyTypeEnum.DataProperty
				.Caption = "Org Unit"
				.Description = "This value property displays the Org Unit ID."
				.IsValueType = True
				.IsRequired = True
				.IsReadOnly.OnInsert = True
				.IsReadOnly.OnUpdate = True
				.KeyPosition = 2
				.DatabaseFillPriority = DatabasePropertyLoadPriority.HigherThanNormal
				.MaxLength = 8
				.Capitalization = CapitalizationRuleEnum.ToUppercase
				.AccessModifier = AccessModifiers.Public
				.TypeRef = "ORG"
			End With
			schema.Add(organizationUnitIdInfo)

			' Key part 3: batch identifier, required, up to 10 upper-cased characters.
			Dim batchInfoProp As StringValuePropertyInfo = New StringValuePropertyInfo
			With batchInfoProp
				.Name = "Batch"
				.ColumnName = "BATCH"
				.Type = GetType(String)
				.PropertyType = PropertyTypeEnum.DataProperty
				.Caption = "Batch"
				.Description = "This value property displays the batch."
				.IsValueType = True
				.IsRequired = True
				' Unlike the first two key parts, Batch is read-only only on update, so it can be
				' entered on insert but not changed afterwards.
				.IsReadOnly.OnUpdate = True
				.KeyPosition = 3
				.DatabaseFillPriority = DatabasePropertyLoadPriority.HigherThanNormal
				.MaxLength = 10
				.Capitalization = CapitalizationRuleEnum.ToUppercase
				.AccessModifier = AccessModifiers.Public
				.TypeRef = "BATCH_ID"
			End With
			schema.Add(batchInfoProp)

			' Debit account number, required, up to 32 characters; it is not part of the key but
			' is one of the four join fields of the GLCashAccountInfo relationship below.
			Dim debitAccountInfo As StringValuePropertyInfo = New StringValuePropertyInfo
			With debitAccountInfo
				.Name = "DebitAccount"
				.ColumnName = "DEBIT_ACCOUNT"
				.Type = GetType(String)
				.PropertyType = PropertyTypeEnum.DataProperty
				.Caption = "Debit Account"
				.Description = "This value property displays the debit account number."
				.IsValueType = True
				.IsRequired = True
				.DatabaseFillPriority = DatabasePropertyLoadPriority.HigherThanNormal
				.MaxLength = 32
				.AccessModifier = AccessModifiers.Public
				.TypeRef = "ACCOUNT_NO"
			End With
			schema.Add(debitAccountInfo)

			' Control count entered for the batch detail; required, defaults to 0.
			Dim controlCountInfo As LongValuePropertyInfo = New LongValuePropertyInfo
			With controlCountInfo
				.Name = "ControlCount"
				.ColumnName = "CONTROL_COUNT"
				.Type = GetType(Long)
				.PropertyType = PropertyTypeEnum.DataProperty
				.Caption = "Control Count"
				.Description = "This value property displays the control count."
				.IsValueType = True
				.IsRequired = True
				.DatabaseFillPriority = DatabasePropertyLoadPriority.HigherThanNormal
				.DefaultValue = 0
				.MinValue = CLng(0)
				' Range is 0 to 9,999,999,999 (ten digits); e.g. -1 is below the minimum and
				' 10,000,000,000 is above the maximum.
				.MaxValue = CLng(9999999999)
				.AccessModifier = AccessModifiers.Public
				.TypeRef = "numeric"
			End With
			schema.Add(controlCountInfo)

			' Base control amount, required, default 0; its minimum is 0, unlike the actual and
			' calculated amounts, which allow negative values.
			Dim baseControlAmountInfo As DecimalValuePropertyInfo = New DecimalValuePropertyInfo
			With baseControlAmountInfo
				.Name = "BaseControlAmount"
				.ColumnName = "BASE_CONTROL_AMOUNT"
				.Type = GetType(Decimal)
				.PropertyType = PropertyTypeEnum.DataProperty
				.Caption = "Base Control Amount"
				.Description = "This value property displays the base control count."
				.IsValueType = True
				.IsRequired = True
				.DatabaseFillPriority = DatabasePropertyLoadPriority.HigherThanNormal
				.DefaultValue = 0
				.MinValue = CDec(0)
				' 9999999999999.99D allows 13 whole digits and 2 decimals; e.g. 10000000000000.00
				' is out of range.
				.MaxValue = 9999999999999.99D
				.AccessModifier = AccessModifiers.Public
				.TypeRef = "AMOUNT"
			End With
			schema.Add(baseControlAmountInfo)

			' Actual control amount, required; it allows the full signed range, from
			' -9,999,999,999,999.99 up to the same positive value.
			Dim actualControlAmountInfo As DecimalValuePropertyInfo = New DecimalValuePropertyInfo
			With actualControlAmountInfo
				.Name = "ActualControlAmount"
				.ColumnName = "ACTUAL_CONTROL_AMOUNT"
				.Type = GetType(Decimal)
				.PropertyType = PropertyTypeEnum.DataProperty
				.Caption = "Actual Control Amount"
				.Description = "This value property displays the actual control amount."
				.IsValueType = True
				.IsRequired = True
				.DatabaseFillPriority = DatabasePropertyLoadPriority.HigherThanNormal
				.DefaultValue = 0
				.MinValue = -9999999999999.99D
				.MaxValue = 9999999999999.99D
				.AccessModifier = AccessModifiers.Public
				.TypeRef = "AMOUNT"
			End With
			schema.Add(actualControlAmountInfo)

			' Calculated count: read-only on both insert and update, so users cannot set it;
			' shares the 0 to 9,999,999,999 range of the control count.
			Dim calculatedCountInfo As LongValuePropertyInfo = New LongValuePropertyInfo
			With calculatedCountInfo
				.Name = "CalculatedCount"
				.ColumnName = "CALCULATED_COUNT"
				.Type = GetType(Long)
				.PropertyType = PropertyTypeEnum.DataProperty
				.Caption = "Calculated Count"
				.Description = "This value property displays the calculated count."
				.IsValueType = True
				.IsRequired = True
				.IsReadOnly.OnInsert = True
				.IsReadOnly.OnUpdate = True
				.DatabaseFillPriority = DatabasePropertyLoadPriority.HigherThanNormal
				.DefaultValue = 0
				.MinValue = CLng(0)
				.MaxValue = CLng(9999999999)
				.AccessModifier = AccessModifiers.Public
				.TypeRef = "numeric"
			End With
			schema.Add(calculatedCountInfo)

			' Base calculated amount: read-only at all times, signed, default 0.
			Dim baseCalculatedAmountInfo As DecimalValuePropertyInfo = New DecimalValuePropertyInfo
			With baseCalculatedAmountInfo
				.Name = "BaseCalculatedAmount"
				.ColumnName = "BASE_CALCULATED_AMOUNT"
				.Type = GetType(Decimal)
				.PropertyType = PropertyTypeEnum.DataProperty
				.Caption = "Base Calculated"
				.Description = "This value property displays the base calculated amount."
				.IsValueType = True
				.IsRequired = True
				.IsReadOnly.OnInsert = True
				.IsReadOnly.OnUpdate = True
				.DatabaseFillPriority = DatabasePropertyLoadPriority.HigherThanNormal
				.DefaultValue = 0
				.MinValue = -9999999999999.99D
				.MaxValue = 9999999999999.99D
				.AccessModifier = AccessModifiers.Public
				.TypeRef = "AMOUNT"
			End With
			schema.Add(baseCalculatedAmountInfo)

			' Actual calculated amount: same rules as the base calculated amount, for the
			' actual-currency side.
			Dim actualCalculatedAmountInfo As DecimalValuePropertyInfo = New DecimalValuePropertyInfo
			With actualCalculatedAmountInfo
				.Name = "ActualCalculatedAmount"
				.ColumnName = "ACTUAL_CALCULATED_AMOUNT"
				.Type = GetType(Decimal)
				.PropertyType = PropertyTypeEnum.DataProperty
				.Caption = "Actual Calculated"
				.Description = "This value property displays the actual calculated amount."
				.IsValueType = True
				.IsRequired = True
				.IsReadOnly.OnInsert = True
				.IsReadOnly.OnUpdate = True
				.DatabaseFillPriority = DatabasePropertyLoadPriority.HigherThanNormal
				.DefaultValue = 0
				.MinValue = -9999999999999.99D
				.MaxValue = 9999999999999.99D
				.AccessModifier = AccessModifiers.Public
				.TypeRef = "AMOUNT"
			End With
			schema.Add(actualCalculatedAmountInfo)

			' Base deferred amount: read-only, default 0, and, unlike the other amounts, not
			' marked required.
			Dim baseDeferredAmountInfo As DecimalValuePropertyInfo = New DecimalValuePropertyInfo
			With baseDeferredAmountInfo
				.Name = "BaseDeferredAmount"
				.ColumnName = "BASE_DEFERRED_AMOUNT"
				.Type = GetType(Decimal)
				.PropertyType = PropertyTypeEnum.DataProperty
				.Caption = "Base Deferred"
				.Description = "This value property displays the base deferred amount."
				.IsValueType = True
				.IsReadOnly.OnInsert = True
				.IsReadOnly.OnUpdate = True
				.DatabaseFillPriority = DatabasePropertyLoadPriority.HigherThanNormal
				.DefaultValue = 0
				.MinValue = -9999999999999.99D
				.MaxValue = 9999999999999.99D
				.AccessModifier = AccessModifiers.Public
				.TypeRef = "AMOUNT"
			End With
			schema.Add(baseDeferredAmountInfo)

			' Actual deferred amount: read-only and not required; it is also the only stored
			' amount here given no DefaultValue.
			Dim actualDeferredAmountInfo As DecimalValuePropertyInfo = New DecimalValuePropertyInfo
			With actualDeferredAmountInfo
				.Name = "ActualDeferredAmount"
				.ColumnName = "ACTUAL_DEFERRED_AMOUNT"
				.Type = GetType(Decimal)
				.PropertyType = PropertyTypeEnum.DataProperty
				.Caption = "Actual Deferred"
				.Description = "This value property displays the actual deferred amount."
				.IsValueType = True
				.IsReadOnly.OnInsert = True
				.IsReadOnly.OnUpdate = True
				.DatabaseFillPriority = DatabasePropertyLoadPriority.HigherThanNormal
				.MinValue = -9999999999999.99D
				.MaxValue = 9999999999999.99D
				.AccessModifier = AccessModifiers.Public
				.TypeRef = "AMOUNT"
			End With
			schema.Add(actualDeferredAmountInfo)

			' Exchange rate, required, default 1, limited to -1,000,000,000 through 1,000,000,000.
			Dim xrateInfo As DecimalValuePropertyInfo = New DecimalValuePropertyInfo
			With xrateInfo
				.Name = "Xrate"
				.ColumnName = "XRATE"
				.Type = GetType(Decimal)
				.PropertyType = PropertyTypeEnum.DataProperty
				.Caption = "Exchange Rate"
				.Description = "This value property displays the exchange rate."
				.IsValueType = True
				.IsRequired = True
				.DatabaseFillPriority = DatabasePropertyLoadPriority.HigherThanNormal
				.DefaultValue = 1
				.MinValue = CDec(-1000000000)
				.MaxValue = CDec(1000000000)
				.AccessModifier = AccessModifiers.Public
				.TypeRef = "EXCHANGE_RATE"
			End With
			schema.Add(xrateInfo)

			' Exchange date: required, yet read-only on insert and update, so it relies on its
			' default or on a non-user source.
			Dim xrateDateInfo As DateValuePropertyInfo = New DateValuePropertyInfo
			With xrateDateInfo
				.Name = "XrateDate"
				.ColumnName = "XRATE_DATE"
				.Type = GetType(DateTime)
				.PropertyType = PropertyTypeEnum.DataProperty
				.Caption = "Exchange Date"
				.Description = "This value property displays the exchange date."
				.IsValueType = True
				.IsRequired = True
				.IsReadOnly.OnInsert = True
				.IsReadOnly.OnUpdate = True
				.DatabaseFillPriority = DatabasePropertyLoadPriority.HigherThanNormal
				' The default is computed once, when this line runs during schema setup: the
				' server's current date with the time cut to midnight; it is not re-read for each
				' new row.
				.DefaultValue = App.ServerDateTime.Date
				.AccessModifier = AccessModifiers.Public
				.TypeRef = "datetime"
			End With
			schema.Add(xrateDateInfo)

			' User who added the row: required, up to 20 upper-cased characters.
			Dim addedByInfo As StringValuePropertyInfo = New StringValuePropertyInfo
			With addedByInfo
				.Name = "AddedBy"
				.ColumnName = "ADDOPER"
				.Type = GetType(String)
				.PropertyType = PropertyTypeEnum.DataProperty
				.Caption = "Added by"
				.Description = "This value property displays the name of the person who added the record."
				.IsValueType = True
				.IsRequired = True
				' Audit columns use LowerThanNormal fill priority, below the HigherThanNormal used
				' by the business columns.
				.DatabaseFillPriority = DatabasePropertyLoadPriority.LowerThanNormal
				.MaxLength = 20
				.Capitalization = CapitalizationRuleEnum.ToUppercase
				.AccessModifier = AccessModifiers.Public
				.TypeRef = "USER_ID"
			End With
			schema.Add(addedByInfo)

			' Date the row was added; unlike AddedBy, it is not marked required.
			Dim addedOnInfo As DateValuePropertyInfo = New DateValuePropertyInfo
			With addedOnInfo
				.Name = "AddedOn"
				.ColumnName = "ADDDATE"
				.Type = GetType(DateTime)
				.PropertyType = PropertyTypeEnum.DataProperty
				.Caption = "Added on"
				.Description = "This value property displays the date the record was added."
				.IsValueType = True
				.DatabaseFillPriority = DatabasePropertyLoadPriority.LowerThanNormal
				.AccessModifier = AccessModifiers.Public
				.TypeRef = "datetime"
			End With
			schema.Add(addedOnInfo)

			' User who last changed the row: optional, up to 20 upper-cased characters.
			Dim changedByInfo As StringValuePropertyInfo = New StringValuePropertyInfo
			With changedByInfo
				.Name = "ChangedBy"
				.ColumnName = "MODOPER"
				.Type = GetType(String)
				.PropertyType = PropertyTypeEnum.DataProperty
				.Caption = "Modified by"
				.Description = "This value property displays the name of the person to last modify the record."
				.IsValueType = True
				.DatabaseFillPriority = DatabasePropertyLoadPriority.LowerThanNormal
				.MaxLength = 20
				.Capitalization = CapitalizationRuleEnum.ToUppercase
				.AccessModifier = AccessModifiers.Public
				.TypeRef = "USER_ID"
			End With
			schema.Add(changedByInfo)

			' Date of the last change; optional and loaded at the lower audit priority.
			Dim changedOnInfo As DateValuePropertyInfo = New DateValuePropertyInfo
			With changedOnInfo
				.Name = "ChangedOn"
				.ColumnName = "MODDATE"
				.Type = GetType(DateTime)
				.PropertyType = PropertyTypeEnum.DataProperty
				.Caption = "Modified on"
				.Description = "This value property displays the date the record was last modified."
				.IsValueType = True
				.DatabaseFillPriority = DatabasePropertyLoadPriority.LowerThanNormal
				.AccessModifier = AccessModifiers.Public
				.TypeRef = "datetime"
			End With
			schema.Add(changedOnInfo)

			' Concurrency ID kept with the row, ranging 0 to 999,999,999,999 (twelve digits); it
			' has no default and is not marked required.
			Dim concurrencyIdInfo As LongValuePropertyInfo = New LongValuePropertyInfo
			With concurrencyIdInfo
				.Name = "ConcurrencyId"
				.ColumnName = "CONCURRENCY_ID"
				.Type = GetType(Long)
				.PropertyType = PropertyTypeEnum.DataProperty
				.Caption = "Concurrency ID"
				.Description = "This value property displays the concurrency ID."
				.IsValueType = True
				.DatabaseFillPriority = DatabasePropertyLoadPriority.HigherThanNormal
				.MinValue = CLng(0)
				.MaxValue = CLng(999999999999)
				.AccessModifier = AccessModifiers.Public
				.TypeRef = "CONCURRENCY_ID"
			End With
			schema.Add(concurrencyIdInfo)

			' Currency correction write-off in base currency: read-only, signed, default 0, and
			' loaded at High priority rather than HigherThanNormal.
			Dim baseCurrencyAdjustmentAmountInfo As DecimalValuePropertyInfo = New DecimalValuePropertyInfo
			With baseCurrencyAdjustmentAmountInfo
				.Name = "BaseCurrencyAdjustmentAmount"
				.ColumnName = "BASE_CURRENCY_ADJUSTMENT_AMOUNT"
				.Type = GetType(Decimal)
				.PropertyType = PropertyTypeEnum.DataProperty
				.Caption = "Currency Correction Write-off"
				.Description = "This value property displays the currency correction write-off."
				.IsValueType = True
				.IsRequired = True
				.IsReadOnly.OnInsert = True
				.IsReadOnly.OnUpdate = True
				.DatabaseFillPriority = DatabasePropertyLoadPriority.High
				.DefaultValue = 0
				.MinValue = -9999999999999.99D
				.MaxValue = 9999999999999.99D
				.AccessModifier = AccessModifiers.Public
				.TypeRef = "AMOUNT"
			End With
			schema.Add(baseCurrencyAdjustmentAmountInfo)

			' Merchant ID: optional, up to 30 characters, read-only on update, and not
			' upper-cased.
			Dim merchantIdInfo As StringValuePropertyInfo = New StringValuePropertyInfo
			With merchantIdInfo
				.Name = "MerchantId"
				.ColumnName = "MERCHANT_ID"
				.Type = GetType(String)
				.PropertyType = PropertyTypeEnum.DataProperty
				.Caption = "Merchant Id"
				.Description = "This value property displays the Merchant ID."
				.IsValueType = True
				.IsReadOnly.OnUpdate = True
				.DatabaseFillPriority = DatabasePropertyLoadPriority.High
				.MaxLength = 30
				.AccessModifier = AccessModifiers.Public
				.TypeRef = "varchar"
			End With
			schema.Add(merchantIdInfo)

			' Key part 4: receipt type code, resolved through the ReceiptTypeList code type and
			' offered for advanced search; read-only on update.
			Dim receiptTypeCodeInfo As CodePropertyInfo = New CodePropertyInfo
			With receiptTypeCodeInfo
				.Name = "ReceiptTypeCode"
				.ColumnName = "RECEIPT_TYPE_CODE"
				.IsValueType = True
				.PropertyType = PropertyTypeEnum.CodeProperty
				.Type = GetType(ReceiptTypeList)
				.Caption = "Receipt Type"
				.Description = "This code property displays the Receipt Type code."
				.KeyPosition = 4
				.DatabaseFillPriority = DatabasePropertyLoadPriority.HigherThanNormal
				.IsRequired = True
				.IsReadOnly.OnUpdate = True
				.IsAvailableforAdvancedSearch = True
				.AccessModifier = AccessModifiers.Public
				' The receipt type lookup is parameterized by this row's ORG_ID and ORG_UNIT_ID,
				' so the valid codes depend on the organization and org unit set above.
				.Parameters.Add(New CodeParameter("ORG_ID", "ORG_ID", True))
				.Parameters.Add(New CodeParameter("ORG_UNIT_ID", "ORG_UNIT_ID", True))
			End With
			schema.Add(receiptTypeCodeInfo)

			' Key part 5: currency code, required and searchable; unlike the other key parts, no
			' read-only flag is set for it.
			Dim currencyCodeInfo As CodePropertyInfo = New CodePropertyInfo
			With currencyCodeInfo
				.Name = "CurrencyCode"
				.ColumnName = "CURRENCY_CODE"
				.IsValueType = True
				.PropertyType = PropertyTypeEnum.CodeProperty
				.Type = GetType(CurrencyCode)
				.Caption = "Currency"
				.Description = "This code property displays the Currency code."
				.KeyPosition = 5
				.DatabaseFillPriority = DatabasePropertyLoadPriority.HigherThanNormal
				.IsRequired = True
				.IsAvailableforAdvancedSearch = True
				.AccessModifier = AccessModifiers.Public
			End With
			schema.Add(currencyCodeInfo)

			' Payment handler code, resolved through AppCode; optional, loaded at High priority
			' and read-only on update.
			Dim paymentHandlerInfo As CodePropertyInfo = New CodePropertyInfo
			With paymentHandlerInfo
				.Name = "PaymentHandler"
				.ColumnName = "PAYMENT_HANDLER_CODE"
				.IsValueType = True
				.PropertyType = PropertyTypeEnum.CodeProperty
				.Type = GetType(AppCode)
				.Caption = "Payment Handler"
				.Description = "This code property displays the Payment Handler."
				.DatabaseFillPriority = DatabasePropertyLoadPriority.High
				.IsReadOnly.OnUpdate = True
				.AccessModifier = AccessModifiers.Public
				' These two parameters give fixed literal values with False as the third argument,
				' whereas the receipt type parameters name this row's columns with True.
				.Parameters.Add(New CodeParameter("Subsystem", "CCP", False))
				.Parameters.Add(New CodeParameter("Type", "PAYMENT_HANDLER", False))
			End With
			schema.Add(paymentHandlerInfo)

			' Receipts linked to this detail through all five key fields.
			Dim receiptsInfo As ListPropertyInfo = New ListPropertyInfo
			With receiptsInfo
				.Name = "Receipts"
				.Type = GetType(IARReceipts)
				.PropertyType = PropertyTypeEnum.CollectionProperty
				.Caption = ""
				.Description = "This list property displays the receipts."
				.IsValueType = False
				.Relationship.TargetCollectionInterface = GetType(IARReceipts)
				.Relationship.MinOccurs = 0
				.Relationship.MaxOccurs = 0
				' Each pair maps a field of this detail to the same-named field of the receipt;
				' all five pairs together match the keyed Fill above.
				.Relationship.Add(New RelationshipPair("OrganizationId", "OrganizationId", True, ValuePropogationFlags.Always))
				.Relationship.Add(New RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, ValuePropogationFlags.Always))
				.Relationship.Add(New RelationshipPair("Batch", "Batch", True, ValuePropogationFlags.Always))
				.Relationship.Add(New RelationshipPair("ReceiptTypeCode", "ReceiptTypeCode", True, ValuePropogationFlags.Always))
				.Relationship.Add(New RelationshipPair("CurrencyCode", "CurrencyCode", True, ValuePropogationFlags.Always))
				' ParentChild is the only relationship type in this schema that is not ObjectList;
				' BatchReceipts below repeats the same five pairs under ObjectList.
				.Relationship.RelationshipType = RelationshipTypeEnum.ParentChild
				.AccessModifier = AccessModifiers.Public
			End With
			schema.Add(receiptsInfo)

			' Batch header lookup, returning at most one IARBatch.
			Dim batchInfoListInfo As ListPropertyInfo = New ListPropertyInfo
			With batchInfoListInfo
				.Name = "BatchInfo"
				.Type = GetType(IARBatch)
				.PropertyType = PropertyTypeEnum.CollectionProperty
				.Caption = "BatchInfo"
				.Description = "This list property displays the batch information."
				.IsValueType = False
				.Relationship.TargetCollectionInterface = GetType(IARBatches)
				.Relationship.MinOccurs = 0
				.Relationship.MaxOccurs = 1
				' Joined on Batch alone, without organization or org unit, unlike the other
				' relationships.
				.Relationship.Add(New RelationshipPair("Batch", "Batch", True, ValuePropogationFlags.Always))
				.Relationship.RelationshipType = RelationshipTypeEnum.ObjectList
				.AccessModifier = AccessModifiers.Public
			End With
			schema.Add(batchInfoListInfo)

			' A second receipts list with the same target interface, occurrence limits and five
			' join pairs as Receipts, differing in name, caption and relationship type.
			Dim batchReceiptsInfo As ListPropertyInfo = New ListPropertyInfo
			With batchReceiptsInfo
				.Name = "BatchReceipts"
				.Type = GetType(IARReceipts)
				.PropertyType = PropertyTypeEnum.CollectionProperty
				.Caption = "Batch Receipts"
				.Description = "This list property displays the batch receipts."
				.IsValueType = False
				.Relationship.TargetCollectionInterface = GetType(IARReceipts)
				.Relationship.MinOccurs = 0
				.Relationship.MaxOccurs = 0
				.Relationship.Add(New RelationshipPair("OrganizationId", "OrganizationId", True, ValuePropogationFlags.Always))
				.Relationship.Add(New RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, ValuePropogationFlags.Always))
				.Relationship.Add(New RelationshipPair("Batch", "Batch", True, ValuePropogationFlags.Always))
				.Relationship.Add(New RelationshipPair("ReceiptTypeCode", "ReceiptTypeCode", True, ValuePropogationFlags.Always))
				.Relationship.Add(New RelationshipPair("CurrencyCode", "CurrencyCode", True, ValuePropogationFlags.Always))
				.Relationship.RelationshipType = RelationshipTypeEnum.ObjectList
				.AccessModifier = AccessModifiers.Public
			End With
			schema.Add(batchReceiptsInfo)

			' Receipt type lookup of at most one item, joined on organization, org unit and
			' receipt type code.
			Dim receiptTypeInfoListInfo As ListPropertyInfo = New ListPropertyInfo
			With receiptTypeInfoListInfo
				.Name = "ReceiptTypeInfo"
				.Type = GetType(IARReceiptType)
				.PropertyType = PropertyTypeEnum.CollectionProperty
				.Caption = "Receipt Type Info"
				.Description = "This list property displays receipt type information."
				.IsValueType = False
				.Relationship.TargetCollectionInterface = GetType(IARReceiptTypes)
				.Relationship.MinOccurs = 0
				.Relationship.MaxOccurs = 1
				.Relationship.Add(New RelationshipPair("OrganizationId", "OrganizationId", True, ValuePropogationFlags.Always))
				.Relationship.Add(New RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, ValuePropogationFlags.Always))
				.Relationship.Add(New RelationshipPair("ReceiptTypeCode", "ReceiptTypeCode", True, ValuePropogationFlags.Always))
				.Relationship.RelationshipType = RelationshipTypeEnum.ObjectList
				.AccessModifier = AccessModifiers.Public
			End With
			schema.Add(receiptTypeInfoListInfo)

			' GL cash account lookup of at most one item.
			Dim glCashAccountInfoListInfo As ListPropertyInfo = New ListPropertyInfo
			With glCashAccountInfoListInfo
				.Name = "GLCashAccountInfo"
				.Type = GetType(IGLCashAccount)
				.PropertyType = PropertyTypeEnum.CollectionProperty
				.Caption = "GL Cash Account Information"
				.Description = "This list property displays the credit card merchant information."
				.IsValueType = False
				.Relationship.TargetCollectionInterface = GetType(IGLCashAccounts)
				.Relationship.MinOccurs = 0
				.Relationship.MaxOccurs = 1
				.Relationship.Add(New RelationshipPair("OrganizationId", "OrganizationId", True, ValuePropogationFlags.Always))
				.Relationship.Add(New RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, ValuePropogationFlags.Always))
				.Relationship.Add(New RelationshipPair("ReceiptTypeCode", "ReceiptTypeCode", True, ValuePropogationFlags.Always))
				' The debit account joins here as a fourth field, so changing DebitAccount changes
				' which cash account is matched.
				.Relationship.Add(New RelationshipPair("DebitAccount", "DebitAccount", True, ValuePropogationFlags.Always))
				.Relationship.RelationshipType = RelationshipTypeEnum.ObjectList
				.AccessModifier = AccessModifiers.Public
			End With
			schema.Add(glCashAccountInfoListInfo)

			' From here on the properties set no ColumnName and no range or required flags; their
			' descriptions mark them as transient.
			Dim actualDifferenceAmountInfo As DecimalValuePropertyInfo = New DecimalValuePropertyInfo
			With actualDifferenceAmountInfo
				.Name = "ActualDifferenceAmount"
				.Type = GetType(Decimal)
				.PropertyType = PropertyTypeEnum.DataProperty
				.Caption = "Actual Difference Amount"
				.Description = "This transient property displays the actual difference amount."
				.IsValueType = True
				.AccessModifier = AccessModifiers.Public
			End With
			schema.Add(actualDifferenceAmountInfo)

			' Base difference amount, a transient companion to ActualDifferenceAmount.
			Dim baseDifferenceAmountInfo As DecimalValuePropertyInfo = New DecimalValuePropertyInfo
			With baseDifferenceAmountInfo
				.Name = "BaseDifferenceAmount"
				.Type = GetType(Decimal)
				.PropertyType = PropertyTypeEnum.DataProperty
				.Caption = "Difference"
				.Description = "This transient property displays the base difference amount."
				.IsValueType = True
				.AccessModifier = AccessModifiers.Public
			End With
			schema.Add(baseDifferenceAmountInfo)

			' Difference count, a transient Long with no range set.
			Dim differenceCountInfo As LongValuePropertyInfo = New LongValuePropertyInfo
			With differenceCountInfo
				.Name = "DifferenceCount"
				.Type = GetType(Long)
				.PropertyType = PropertyTypeEnum.DataProperty
				.Caption = "Difference"
				.Description = "This transient property displays the difference count."
				.IsValueType = True
				.AccessModifier = AccessModifiers.Public
			End With
			schema.Add(differenceCountInfo)

			' The three ReceiptType difference values (count, base amount, actual amount) are
			' transient and carry only a name, type and caption.
			Dim receiptTypeCountDifferenceInfo As LongValuePropertyInfo = New LongValuePropertyInfo
			With receiptTypeCountDifferenceInfo
				.Name = "ReceiptTypeCountDifference"
				.Type = GetType(Long)
				.PropertyType = PropertyTypeEnum.DataProperty
				.Caption = "ReceiptTypeCountDifference"
				.Description = "This transient property displays the receipt type count difference."
				.IsValueType = True
				.AccessModifier = AccessModifiers.Public
			End With
			schema.Add(receiptTypeCountDifferenceInfo)

			Dim receiptTypeBaseAmountDifferenceInfo As DecimalValuePropertyInfo = New DecimalValuePropertyInfo
			With receiptTypeBaseAmountDifferenceInfo
				.Name = "ReceiptTypeBaseAmountDifference"
				.Type = GetType(Decimal)
				.PropertyType = PropertyTypeEnum.DataProperty
				.Caption = "ReceiptTypeBaseAmountDifference"
				.Description = "This transient property displays the receipt type base amount difference."
				.IsValueType = True
				.AccessModifier = AccessModifiers.Public
			End With
			schema.Add(receiptTypeBaseAmountDifferenceInfo)

			Dim receiptTypeActualAmountDifferenceInfo As DecimalValuePropertyInfo = New DecimalValuePropertyInfo
			With receiptTypeActualAmountDifferenceInfo
				.Name = "ReceiptTypeActualAmountDifference"
				.Type = GetType(Decimal)
				.PropertyType = PropertyTypeEnum.DataProperty
				.Caption = "ReceiptTypeActualAmountDifference"
				.Description = "This transient property displays the receipt type amount difference."
				.IsValueType = True
				.AccessModifier = AccessModifiers.Public
			End With
			schema.Add(receiptTypeActualAmountDifferenceInfo)

			' Receipt type deposit amount, transient.
			Dim receiptTypeDepositAmountInfo As DecimalValuePropertyInfo = New DecimalValuePropertyInfo
			With receiptTypeDepositAmountInfo
				.Name = "ReceiptTypeDepositAmount"
				.Type = GetType(Decimal)
				.PropertyType = PropertyTypeEnum.DataProperty
				.Caption = "ReceiptTypeDepositAmount"
				.Description = "This transient property displays the receipt type deposit amount."
				.IsValueType = True
				.AccessModifier = AccessModifiers.Public
			End With
			schema.Add(receiptTypeDepositAmountInfo)

			' Transient flag for whether the currency in use is the base currency.
			Dim isBaseCurrencyInfo As BooleanValuePropertyInfo = New BooleanValuePropertyInfo
			With isBaseCurrencyInfo
				.Name = "IsBaseCurrency"
				.Type = GetType(Boolean)
				.PropertyType = PropertyTypeEnum.DataProperty
				.Caption = "IsBaseCurrency"
				.Description = "This list property is TRUE if the currency being used is the Base Currency."
				.IsValueType = True
				.AccessModifier = AccessModifiers.Public
			End With
			schema.Add(isBaseCurrencyInfo)

			' Transient flag marking a deferred posting batch.
			Dim isDeferredPostingBatchInfo As BooleanValuePropertyInfo = New BooleanValuePropertyInfo
			With isDeferredPostingBatchInfo
				.Name = "IsDeferredPostingBatch"
				.Type = GetType(Boolean)
				.PropertyType = PropertyTypeEnum.DataProperty
				.Caption = "IsDeferredPostingBatch"
				.Description = "This transient property is TRUE if the batch is a Deferred Posting batch."
				.IsValueType = True
				.AccessModifier = AccessModifiers.Public
			End With
			schema.Add(isDeferredPostingBatchInfo)

			' Transient flag marking a direct posting batch.
			Dim isDirectPostingBatchInfo As BooleanValuePropertyInfo = New BooleanValuePropertyInfo
			With isDirectPostingBatchInfo
				.Name = "IsDirectPostingBatch"
				.Type = GetType(Boolean)
				.PropertyType = PropertyTypeEnum.DataProperty
				.Caption = "IsDirectPostingBatch"
				.Description = "This transient property is TRUE if the batch is a Direct Posting batch."
				.IsValueType = True
				.AccessModifier = AccessModifiers.Public
			End With
			schema.Add(isDirectPostingBatchInfo)

			' Declared through ObjectValuePropertyInfo with a Boolean type, unlike the three flags
			' above, which use BooleanValuePropertyInfo.
			Dim isReceiptTypeAutoUpdatedInfo As ObjectValuePropertyInfo = New ObjectValuePropertyInfo
			With isReceiptTypeAutoUpdatedInfo
				.Name = "IsReceiptTypeAutoUpdated"
				.Type = GetType(Boolean)
				.PropertyType = PropertyTypeEnum.DataProperty
				.Caption = ""
				.Description = "This transient property is TRUE if the receipt type is automatically updated."
				.IsValueType = True
				.AccessModifier = AccessModifiers.Public
			End With
			schema.Add(isReceiptTypeAutoUpdatedInfo)

			' Transient vendor value; it has no length limit or capitalization rule, unlike the
			' stored strings.
			Dim vendorInfo As StringValuePropertyInfo = New StringValuePropertyInfo
			With vendorInfo
				.Name = "Vendor"
				.Type = GetType(String)
				.PropertyType = PropertyTypeEnum.DataProperty
				.Caption = "Vendor"
				.Description = "This value property displays the Vendor as it relates to the specified batch."
				.IsValueType = True
				.AccessModifier = AccessModifiers.Public
			End With
			schema.Add(vendorInfo)

			' Transient holder for a currency code list, typed as ICodeList.
			Dim currencyCodeListInfo As ObjectValuePropertyInfo = New ObjectValuePropertyInfo
			With currencyCodeListInfo
				.Name = "CurrencyCodeList"
				.Type = GetType(ICodeList)
				.PropertyType = PropertyTypeEnum.DataProperty
				.Caption = "List Of Currency Codes"
				.Description = "This transient property displays the currency code list."
				.IsValueType = True
				.AccessModifier = AccessModifiers.Public
			End With
			schema.Add(currencyCodeListInfo)

			' Transient holder for a receipt type code list, typed as ICodeList.
			Dim receiptTypeCodeListInfo As ObjectValuePropertyInfo = New ObjectValuePropertyInfo
			With receiptTypeCodeListInfo
				.Name = "ReceiptTypeCodeList"
				.Type = GetType(ICodeList)
				.PropertyType = PropertyTypeEnum.DataProperty
				.Caption = "List of receipt Types"
				.Description = "This transient property displays the receipt type code list."
				.IsValueType = True
				.AccessModifier = AccessModifiers.Public
			End With
			schema.Add(receiptTypeCodeListInfo)
			' The schema is registered only after every property has been added, so the collection
			' never holds a partly built schema.
			Me.Schemas.Add(schema)
      
    End Sub

    ' GENERATION TEMPLATE: <Property Descriptors>
    Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection
      ' Shared, so it needs no instance; it looks up the concrete item type that App maps to
      ' IARBatchDetail, the same resolution InitializeClass uses.
      Dim method As Reflection.MethodInfo, t As Type = App.GetAPITypeForInterface(GetType(IARBatchDetail)) 
      ' Searches for a public static PropertyDescriptors method, including static methods
      ' inherited by the item type (FlattenHierarchy).
      method = t.GetMethod("PropertyDescriptors", Reflection.BindingFlags.Static Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.FlattenHierarchy)
      ' When the item type offers no such method, the standard TypeDescriptor property set of that
      ' type is returned instead.
      If method Is Nothing Then Return TypeDescriptor.GetProperties(t)
      ' Invokes the static method with no target and no arguments and casts its result to a
      ' PropertyDescriptorCollection.
      Return CType(method.Invoke(Nothing, Nothing), PropertyDescriptorCollection)
    End Function
    
    'GENERATION TEMPLATE: <Concrete Members>

  End Class

End Namespace
'END GENERATED CODE 
