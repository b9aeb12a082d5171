' Provides a typed, bindable collection of lockbox holding detail items and the schema that maps
' each item property to a column of the LCK_HOLDING_DETAIL table. InitializeClass records the list
' and item interfaces and resolves their concrete types through [Global].App. InitializeSchema
' builds a single Schema of column properties, code lookups and related lists and adds it to the
' inherited Schemas. Fill loads rows by replacing the inherited Filter with the five key fields
' and then calling the base Fill. Item, Add, AddNew, CreateNew and Remove wrap base members so
' callers work with ILockBoxHoldingDetail instead of untyped objects.
Imports System.ComponentModel
Imports System.Reflection
Imports CALNENIX.API.Core
Namespace LockBoxInfo
'''<summary> A collection of LockBoxHoldingDetail objects.</summary>
<Global.System.Serializable(), Bindable(True), ListBindable(True), Description("A collection of LockBoxHoldingDetail objects.")> _
Public Class LockBoxHoldingDetails
	Inherits BusinessObjectCollection
	Implements CALNENIX.API.LockBoxInfo.ILockBoxHoldingDetails
	''' <summary>
	''' Parameterless constructor; setup beyond the base constructor comes from the InitializeClass
	''' and InitializeSchema overrides below.
	''' </summary>
	Public Sub New()
		MyBase.new()
	End Sub
	''' <summary>
	''' Creates the collection for an organization and organization unit, passing both values
	''' straight to the base constructor.
	''' </summary>
	Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
		MyBase.new(OrgId, OrgUnitId)
	End Sub
	''' <summary>
	''' Creates the collection as a named child of another business object, for example when it is
	''' reached through a list property of a parent.
	''' </summary>
	Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
		MyBase.New(Name, ParentObject)
	End Sub
	''' <summary>
	''' Deserialization constructor matching the Serializable attribute on the class; all restored
	''' state is read by the base constructor.
	''' </summary>
	Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
		MyBase.new(info, context)
	End Sub
	''' <summary>
	''' Sets the identity of the collection: its name, its namespace and the interface and concrete
	''' types for the list and its items.
	''' </summary>
	Protected Overrides Sub InitializeClass()
		' Assigns the default name only when none has been set, so a name given through the (Name,
		' ParentObject) constructor is kept.
		If Me.Name.Length = 0 Then Me.Name = "LockBoxHoldingDetails"
		CALNENIXNamespace = Enumerations.NamespaceEnum.LockBoxInfo
		_ListInterface =  GetType(CALNENIX.API.LockBoxInfo.ILockBoxHoldingDetails)
		' The concrete list type is looked up from the interface at run time rather than fixed
		' here, so the registry in [Global].App decides which class serves ILockBoxHoldingDetails.
		_ListType = [Global].App.GetAPITypeForInterface(_ListInterface)
		_ItemInterface =  GetType(CALNENIX.API.LockBoxInfo.ILockBoxHoldingDetail)
		' Resolves the item class the same way; _ItemType must be set before new items can be
		' created through it.
		_ItemType = [Global].App.GetAPITypeForInterface(_ItemInterface)
	End Sub
	''' <summary> Gets an item from the collection by index.</summary>
	<Browsable(False)> _
	Default Public Overloads ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.LockBoxInfo.ILockBoxHoldingDetail
		Get
			' Uses And, not AndAlso, so both bounds are always tested; the result is the same
			' because neither test has side effects.
			If nIndex >= 0 And nIndex < Me.Items.Count Then
				' Casts the untyped base item to the item interface; an item that does not
				' implement ILockBoxHoldingDetail makes this cast throw.
				Return CType(MyBase.Item(nIndex), CALNENIX.API.LockBoxInfo.ILockBoxHoldingDetail)
			Else
				' An index outside the range returns Nothing instead of throwing: with 3 items,
				' indexes -1 and 3 both give Nothing, so callers must check the result.
				Return Nothing
			End If
		End Get
	End Property
	''' <summary>Fills the collection with the LockBoxHoldingDetail objects matching the specified key fields.</summary>
	Public Overridable Overloads Sub Fill(ByVal OrganizationId As String, ByVal OrganizationUnitId As String, ByVal Batch As String, ByVal FileId As Long, ByVal BankSeq As Integer)
		' Clears earlier criteria first so that conditions from a previous Fill or from other
		' callers do not combine with the new key.
		Filter.Reset()
		' The five filter names match the Name values of the schema properties with KeyPosition 1
		' to 5, in the same order.
		Filter.Add("OrganizationId", OrganizationId)
		Filter.Add("OrganizationUnitId", OrganizationUnitId)
		Filter.Add("Batch", Batch)
		' Numeric keys go into the filter as strings, so a FileId of 42 is added as "42" and a
		' BankSeq of -3 as "-3".
		Filter.Add("FileId", CStr(FileId))
		Filter.Add("BankSeq", CStr(BankSeq))
		' Runs the parameterless base Fill, which reads the Filter built just above.
		Fill()
	End Sub
	''' <summary>Adds an object to the collection.</summary>
	Public Function Add(ByVal Item As CALNENIX.API.LockBoxInfo.ILockBoxHoldingDetail) As Integer
		MyBase.Add(Item)
		Return Me.Count - 1
	End Function
	''' <summary> Adds a new LockBoxHoldingDetail to the collection. </summary>
	Public Overloads Function [AddNew]() As CALNENIX.API.LockBoxInfo.ILockBoxHoldingDetail
		Return CType(MyBase.AddNew(), CALNENIX.API.LockBoxInfo.ILockBoxHoldingDetail)
	End Function
	''' <summary>Creates a new LockBoxHoldingDetail without adding it to the collection (Add() method).</summary>
	Public Overloads Function [CreateNew]() As CALNENIX.API.LockBoxInfo.ILockBoxHoldingDetail
		' Builds an item through the base class without putting it in the collection; the caller
		' must pass it to Add for it to become part of this list.
		Dim InnerObject as IBusinessObject = MyBase.BaseCreateNew
		' Marks the item as new so that later processing treats it as a row to insert, not one
		' that was loaded.
		InnerObject.IsNewObjectFlag = true
		Return CType(InnerObject, CALNENIX.API.LockBoxInfo.ILockBoxHoldingDetail)
	End Function
	''' <summary>Removes the object from the collection.</summary>
	Public Overloads Sub Remove(ByVal Item As CALNENIX.API.LockBoxInfo.ILockBoxHoldingDetail)
		' Passes the item to the base Remove; no index lookup or type check is done here.
		MyBase.Remove(item)
	End Sub
	''' <summary>Initializes the schema table.</summary>
	Protected Overrides Sub InitializeSchema()
		Dim sinfo As ISchema
		Dim pinfo As IPropertyInfo
		sinfo = New Schema
		' The schema is named after the full name of the list interface rather than the concrete
		' list type resolved in InitializeClass.
		sinfo.Name = Me._ListInterface.FullName
		sinfo.ItemCaption = "LockBox Holding Detail"
		sinfo.TableName = "LCK_HOLDING_DETAIL"
		sinfo.DatabaseObjectType = DatabaseObjectTypeEnum.Table
		
		' The first five properties are the key: each is required, read-only on update and
		' numbered by KeyPosition 1 to 5, matching the Fill arguments.
		pinfo = New StringValuePropertyInfo
		With CType(pinfo, StringValuePropertyInfo)
			.Name = "OrganizationId"
			.ColumnName = "ORG_ID"
			.Type = GetType(String)
			.PropertyType = Enumerations.PropertyTypeEnum.ValueType
			.Caption = "Organization"
			.Description = "Organization"
			.IsValueType = True
			.IsRequired = True
			.IsReadOnly.OnUpdate = True
			.KeyPosition = 1
			.MaxLength = 8
			' Upper capitalization is set on OrganizationId, OrganizationUnitId, Batch,
			' MasterCustomerId and the two user id fields, and on no other string property.
			.Capitalization = Enumerations.CapitalizationRuleEnum.Upper
			.AccessModifier = Enumerations.AccessModifiers.Public
			.TypeRef = "ORG"
			.IsAvailableforAdvancedSearch = True
		End With
		sinfo.Add(pinfo)

		pinfo = New StringValuePropertyInfo
		With CType(pinfo, StringValuePropertyInfo)
			.Name = "OrganizationUnitId"
			.ColumnName = "ORG_UNIT_ID"
			.Type = GetType(String)
			.PropertyType = Enumerations.PropertyTypeEnum.ValueType
			.Caption = "Org Unit"
			.Description = "Org Unit"
			.IsValueType = True
			.IsRequired = True
			.IsReadOnly.OnUpdate = True
			.KeyPosition = 2
			.MaxLength = 8
			.Capitalization = Enumerations.CapitalizationRuleEnum.Upper
			.AccessModifier = Enumerations.AccessModifiers.Public
			.TypeRef = "ORG"
			.IsAvailableforAdvancedSearch = True
		End With
		sinfo.Add(pinfo)

		pinfo = New StringValuePropertyInfo
		With CType(pinfo, StringValuePropertyInfo)
			.Name = "Batch"
			.ColumnName = "BATCH"
			.Type = GetType(String)
			.PropertyType = Enumerations.PropertyTypeEnum.ValueType
			.Caption = "Batch"
			.Description = "Batch"
			.IsValueType = True
			.IsRequired = True
			.IsReadOnly.OnUpdate = True
			.KeyPosition = 3
			.MaxLength = 10
			.Capitalization = Enumerations.CapitalizationRuleEnum.Upper
			.AccessModifier = Enumerations.AccessModifiers.Public
			.TypeRef = "BATCH_ID"
			.IsAvailableforAdvancedSearch = True
		End With
		sinfo.Add(pinfo)

		' FileId is a Long limited to 0 through 999999999999, twelve digits.
		pinfo = New LongValuePropertyInfo
		With CType(pinfo, LongValuePropertyInfo)
			.Name = "FileId"
			.ColumnName = "FILE_ID"
			.Type = GetType(Long)
			.PropertyType = Enumerations.PropertyTypeEnum.ValueType
			.Caption = "File ID"
			.Description = "File ID"
			.IsValueType = True
			.IsRequired = True
			.IsReadOnly.OnUpdate = True
			.KeyPosition = 4
			.MinValue = CLng(0)
			.MaxValue = CLng(999999999999)
			.AccessModifier = Enumerations.AccessModifiers.Public
			.TypeRef = "NUMERIC_ID"
			.IsAvailableforAdvancedSearch = True
		End With
		sinfo.Add(pinfo)

		' BankSeq is the only key part that accepts negative values, from -99999 to 99999, and it
		' is not marked for advanced search.
		pinfo = New IntegerValuePropertyInfo
		With CType(pinfo, IntegerValuePropertyInfo)
			.Name = "BankSeq"
			.ColumnName = "BANK_SEQ"
			.Type = GetType(Integer)
			.PropertyType = Enumerations.PropertyTypeEnum.ValueType
			.Caption = "Bank Sequence"
			.Description = "Bank Sequence"
			.IsValueType = True
			.IsRequired = True
			.IsReadOnly.OnUpdate = True
			.KeyPosition = 5
			.MinValue = CInt(-99999)
			.MaxValue = CInt(99999)
			.AccessModifier = Enumerations.AccessModifiers.Public
			.TypeRef = "COUNT_SMALL"
		End With
		sinfo.Add(pinfo)

		' MasterCustomerId is neither required nor read-only; it is one half of the PayorCustomer
		' lookup defined further down.
		pinfo = New StringValuePropertyInfo
		With CType(pinfo, StringValuePropertyInfo)
			.Name = "MasterCustomerId"
			.ColumnName = "MASTER_CUSTOMER_ID"
			.Type = GetType(String)
			.PropertyType = Enumerations.PropertyTypeEnum.ValueType
			.Caption = "Payor ID"
			.Description = "Payor ID"
			.IsValueType = True
			' The length limit is read from the runtime parameters each time the schema is built,
			' so it follows the current setting rather than a fixed number.
			.MaxLength = CInt([Global].App.ApplicationRuntimeParameters.CustomerIDLength)
			.Capitalization = Enumerations.CapitalizationRuleEnum.Upper
			.PaddingDirection = Enumerations.StringPaddingDirectionEnum.RightAlign
			.PaddingCharacter = "0"c
			.PaddingPrefix = ""
			.AccessModifier = Enumerations.AccessModifiers.Public
			.TypeRef = "CUSTOMER_ID"
		End With
		sinfo.Add(pinfo)

		' SubCustomerId defaults to 0 and ranges 0 to 999; together with MasterCustomerId it keys
		' the PayorCustomer lookup.
		pinfo = New IntegerValuePropertyInfo
		With CType(pinfo, IntegerValuePropertyInfo)
			.Name = "SubCustomerId"
			.ColumnName = "SUB_CUSTOMER_ID"
			.Type = GetType(Integer)
			.PropertyType = Enumerations.PropertyTypeEnum.ValueType
			.Caption = "Sub ID"
			.Description = "Sub ID"
			.IsValueType = True
			.DefaultValue = CInt(0)
			.MinValue = CInt(0)
			.MaxValue = CInt(999)
			.AccessModifier = Enumerations.AccessModifiers.Public
			.TypeRef = "SUB_SEQUENCE"
		End With
		sinfo.Add(pinfo)

		pinfo = New StringValuePropertyInfo
		With CType(pinfo, StringValuePropertyInfo)
			.Name = "OrderNumber"
			.ColumnName = "ORDER_NO"
			.Type = GetType(String)
			.PropertyType = Enumerations.PropertyTypeEnum.ValueType
			.Caption = "Order Number"
			.Description = "Order Number"
			.IsValueType = True
			.MaxLength = 10
			.PaddingDirection = Enumerations.StringPaddingDirectionEnum.RightAlign
			.PaddingCharacter = "0"c
			' OrderNumber has PaddingPrefix "1", while MasterCustomerId and InvoiceNumber use an
			' empty prefix with the same right alignment and "0" padding character.
			.PaddingPrefix = "1"
			.AccessModifier = Enumerations.AccessModifiers.Public
			.TypeRef = "ORDER_NO"
		End With
		sinfo.Add(pinfo)

		' OrderLineNumber allows -999 to 999, unlike SubCustomerId, which shares the SUB_SEQUENCE
		' type reference but starts at 0.
		pinfo = New IntegerValuePropertyInfo
		With CType(pinfo, IntegerValuePropertyInfo)
			.Name = "OrderLineNumber"
			.ColumnName = "ORDER_LINE_NO"
			.Type = GetType(Integer)
			.PropertyType = Enumerations.PropertyTypeEnum.ValueType
			.Caption = "Line"
			.Description = "Line"
			.IsValueType = True
			.MinValue = CInt(-999)
			.MaxValue = CInt(999)
			.AccessModifier = Enumerations.AccessModifiers.Public
			.TypeRef = "SUB_SEQUENCE"
		End With
		sinfo.Add(pinfo)

		' BaseAmount and ActualAmount both allow up to 13 integer digits and 2 decimal places,
		' from -9999999999999.99 to 9999999999999.99, and cannot be changed on update.
		pinfo = New DecimalValuePropertyInfo
		With CType(pinfo, DecimalValuePropertyInfo)
			.Name = "BaseAmount"
			.ColumnName = "BASE_AMOUNT"
			.Type = GetType(Decimal)
			.PropertyType = Enumerations.PropertyTypeEnum.ValueType
			.Caption = "Base Amount"
			.Description = "Base Amount"
			.IsValueType = True
			.IsRequired = True
			.IsReadOnly.OnUpdate = True
			.MinValue = CDec(-9999999999999.99D)
			.MaxValue = CDec(9999999999999.99D)
			.AccessModifier = Enumerations.AccessModifiers.Public
			.TypeRef = "AMOUNT"
		End With
		sinfo.Add(pinfo)

		pinfo = New DecimalValuePropertyInfo
		With CType(pinfo, DecimalValuePropertyInfo)
			.Name = "ActualAmount"
			.ColumnName = "ACTUAL_AMOUNT"
			.Type = GetType(Decimal)
			.PropertyType = Enumerations.PropertyTypeEnum.ValueType
			.Caption = "Actual Amount"
			.Description = "Actual Amount"
			.IsValueType = True
			.IsRequired = True
			.IsReadOnly.OnUpdate = True
			.MinValue = CDec(-9999999999999.99D)
			.MaxValue = CDec(9999999999999.99D)
			.AccessModifier = Enumerations.AccessModifiers.Public
			.TypeRef = "AMOUNT"
		End With
		sinfo.Add(pinfo)

		' Xrate and XrateDate are required and read-only on update, so both must be set before the
		' row is first saved.
		pinfo = New DecimalValuePropertyInfo
		With CType(pinfo, DecimalValuePropertyInfo)
			.Name = "Xrate"
			.ColumnName = "XRATE"
			.Type = GetType(Decimal)
			.PropertyType = Enumerations.PropertyTypeEnum.ValueType
			.Caption = "Exchange Rate"
			.Description = "Exchange Rate"
			.IsValueType = True
			.IsRequired = True
			.IsReadOnly.OnUpdate = True
			.MinValue = CDec(-1000000000)
			.MaxValue = CDec(1000000000)
			.AccessModifier = Enumerations.AccessModifiers.Public
			.TypeRef = "EXCHANGE_RATE"
		End With
		sinfo.Add(pinfo)

		pinfo = New DateValuePropertyInfo
		With CType(pinfo, DateValuePropertyInfo)
			.Name = "XrateDate"
			.ColumnName = "XRATE_DATE"
			.Type = GetType(Date)
			.PropertyType = Enumerations.PropertyTypeEnum.ValueType
			.Caption = "Exchange Date"
			.Description = "Exchange Date"
			.IsValueType = True
			.IsRequired = True
			.IsReadOnly.OnUpdate = True
			.AccessModifier = Enumerations.AccessModifiers.Public
			.TypeRef = "datetime"
		End With
		sinfo.Add(pinfo)

		pinfo = New StringValuePropertyInfo
		With CType(pinfo, StringValuePropertyInfo)
			.Name = "ReceiptReference"
			.ColumnName = "RECEIPT_REFERENCE"
			.Type = GetType(String)
			.PropertyType = Enumerations.PropertyTypeEnum.ValueType
			.Caption = "Reference Number"
			.Description = "Reference Number"
			.IsValueType = True
			.MaxLength = 20
			.AccessModifier = Enumerations.AccessModifiers.Public
			.TypeRef = "varchar"
		End With
		sinfo.Add(pinfo)

		pinfo = New DateValuePropertyInfo
		With CType(pinfo, DateValuePropertyInfo)
			.Name = "CCExpirationDate"
			.ColumnName = "CC_EXPIRATION_DATE"
			.Type = GetType(Date)
			.PropertyType = Enumerations.PropertyTypeEnum.ValueType
			.Caption = "Expiration Date"
			.Description = "Expiration"
			.IsValueType = True
			.AccessModifier = Enumerations.AccessModifiers.Public
			.TypeRef = "datetime"
		End With
		sinfo.Add(pinfo)

		pinfo = New StringValuePropertyInfo
		With CType(pinfo, StringValuePropertyInfo)
			.Name = "CCAuthorization"
			.ColumnName = "CC_AUTHORIZATION"
			.Type = GetType(String)
			.PropertyType = Enumerations.PropertyTypeEnum.ValueType
			.Caption = "Authorization"
			.Description = "Authorization"
			.IsValueType = True
			.MaxLength = 20
			.AccessModifier = Enumerations.AccessModifiers.Public
			.TypeRef = "varchar"
		End With
		sinfo.Add(pinfo)

		' PostDate is read-only on insert instead of on update, so it cannot be given when the row
		' is created but can be changed afterwards.
		pinfo = New DateValuePropertyInfo
		With CType(pinfo, DateValuePropertyInfo)
			.Name = "PostDate"
			.ColumnName = "POST_DATE"
			.Type = GetType(Date)
			.PropertyType = Enumerations.PropertyTypeEnum.ValueType
			.Caption = "Post Date"
			.Description = "Post Date"
			.IsValueType = True
			.IsReadOnly.OnInsert = True
			.AccessModifier = Enumerations.AccessModifiers.Public
			.TypeRef = "datetime"
			.IsAvailableforAdvancedSearch = True
		End With
		sinfo.Add(pinfo)

		' ReceiptNumber allows negative values down to -999999999999, unlike FileId and
		' ConcurrencyId, which start at 0.
		pinfo = New LongValuePropertyInfo
		With CType(pinfo, LongValuePropertyInfo)
			.Name = "ReceiptNumber"
			.ColumnName = "RECEIPT_NO"
			.Type = GetType(Long)
			.PropertyType = Enumerations.PropertyTypeEnum.ValueType
			.Caption = "Receipt Number"
			.Description = "Receipt Number"
			.IsValueType = True
			.DefaultValue = CInt(0)
			.MinValue = CLng(-999999999999)
			.MaxValue = CLng(999999999999)
			.AccessModifier = Enumerations.AccessModifiers.Public
			.TypeRef = "NUMERIC_ID"
		End With
		sinfo.Add(pinfo)

		pinfo = New StringValuePropertyInfo
		With CType(pinfo, StringValuePropertyInfo)
			.Name = "ErrorMessage"
			.ColumnName = "ERROR_MESSAGE"
			.Type = GetType(String)
			.PropertyType = Enumerations.PropertyTypeEnum.ValueType
			.Caption = "Error Message"
			.Description = "Error Message"
			.IsValueType = True
			.MaxLength = 100
			.AccessModifier = Enumerations.AccessModifiers.Public
			.TypeRef = "COMMENTS_SHORT"
		End With
		sinfo.Add(pinfo)

		' AddedBy is the only required field among the four added and modified audit fields.
		pinfo = New StringValuePropertyInfo
		With CType(pinfo, StringValuePropertyInfo)
			.Name = "AddedBy"
			.ColumnName = "ADDOPER"
			.Type = GetType(String)
			.PropertyType = Enumerations.PropertyTypeEnum.ValueType
			.Caption = "Added by"
			.Description = "Added by"
			.IsValueType = True
			.IsRequired = True
			.MaxLength = 20
			.Capitalization = Enumerations.CapitalizationRuleEnum.Upper
			.AccessModifier = Enumerations.AccessModifiers.Public
			.TypeRef = "USER_ID"
		End With
		sinfo.Add(pinfo)

		pinfo = New DateValuePropertyInfo
		With CType(pinfo, DateValuePropertyInfo)
			.Name = "AddedOn"
			.ColumnName = "ADDDATE"
			.Type = GetType(Date)
			.PropertyType = Enumerations.PropertyTypeEnum.ValueType
			.Caption = "Added on"
			.Description = "Added on"
			.IsValueType = True
			.AccessModifier = Enumerations.AccessModifiers.Public
			.TypeRef = "datetime"
		End With
		sinfo.Add(pinfo)

		pinfo = New StringValuePropertyInfo
		With CType(pinfo, StringValuePropertyInfo)
			.Name = "ChangedBy"
			.ColumnName = "MODOPER"
			.Type = GetType(String)
			.PropertyType = Enumerations.PropertyTypeEnum.ValueType
			.Caption = "Modified by"
			.Description = "Modified by"
			.IsValueType = True
			.MaxLength = 20
			.Capitalization = Enumerations.CapitalizationRuleEnum.Upper
			.AccessModifier = Enumerations.AccessModifiers.Public
			.TypeRef = "USER_ID"
		End With
		sinfo.Add(pinfo)

		pinfo = New DateValuePropertyInfo
		With CType(pinfo, DateValuePropertyInfo)
			.Name = "ChangedOn"
			.ColumnName = "MODDATE"
			.Type = GetType(Date)
			.PropertyType = Enumerations.PropertyTypeEnum.ValueType
			.Caption = "Modified on"
			.Description = "Modified on"
			.IsValueType = True
			.AccessModifier = Enumerations.AccessModifiers.Public
			.TypeRef = "datetime"
		End With
		sinfo.Add(pinfo)

		' ConcurrencyId defaults to 0 and is limited to 0 through 999999999999.
		pinfo = New LongValuePropertyInfo
		With CType(pinfo, LongValuePropertyInfo)
			.Name = "ConcurrencyId"
			.ColumnName = "CONCURRENCY_ID"
			.Type = GetType(Long)
			.PropertyType = Enumerations.PropertyTypeEnum.ValueType
			.Caption = "Concurrency ID"
			.Description = "Concurrency ID"
			.IsValueType = True
			.DefaultValue = CInt(0)
			.MinValue = CLng(0)
			.MaxValue = CLng(999999999999)
			.AccessModifier = Enumerations.AccessModifiers.Public
			.TypeRef = "CONCURRENCY_ID"
		End With
		sinfo.Add(pinfo)

		pinfo = New StringValuePropertyInfo
		With CType(pinfo, StringValuePropertyInfo)
			.Name = "InvoiceNumber"
			.ColumnName = "INVOICE_NO"
			.Type = GetType(String)
			.PropertyType = Enumerations.PropertyTypeEnum.ValueType
			.Caption = "Invoice Number"
			.Description = "Invoice Number"
			.IsValueType = True
			.MaxLength = 10
			.PaddingDirection = Enumerations.StringPaddingDirectionEnum.RightAlign
			.PaddingCharacter = "0"c
			.PaddingPrefix = ""
			.AccessModifier = Enumerations.AccessModifiers.Public
			.TypeRef = "INVOICE_NO"
		End With
		sinfo.Add(pinfo)

		pinfo = New StringValuePropertyInfo
		With CType(pinfo, StringValuePropertyInfo)
			.Name = "AuthReference"
			.ColumnName = "AUTH_REFERENCE"
			.Type = GetType(String)
			.PropertyType = Enumerations.PropertyTypeEnum.ValueType
			.Caption = "Auth Reference"
			.Description = "Auth Reference"
			.IsValueType = True
			.MaxLength = 20
			.AccessModifier = Enumerations.AccessModifiers.Public
			.TypeRef = "varchar"
		End With
		sinfo.Add(pinfo)

		' Receipt type is a code value whose list type is ReceiptTypeList, required and fixed once
		' saved.
		pinfo = New CodePropertyInfo
		With CType(pinfo, CALNENIX.API.Core.CodePropertyInfo)
			.Name = "ReceiptTypeCode"
			.ColumnName = "RECEIPT_TYPE_CODE"
			.IsValueType = true
			.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.CodeValue
			.Type = GetType(CALNENIX.API.Core.ReceiptTypeList)
			.Caption = "Receipt Type"
			.Description = "Receipt Type"
			.IsRequired = True
			.IsReadOnly.OnUpdate = True
			.AccessModifier = Enumerations.AccessModifiers.Public
			' The receipt type parameters are named after this table's ORG_ID and ORG_UNIT_ID
			' columns, while the status parameters below pass the fixed values "LCK" and
			' "LOCKBOX_STATUS"; the third argument is True here and False there.
			.Parameters.Add(New CALNENIX.API.Core.CodeParameter("ORG_ID", "ORG_ID", True))
			.Parameters.Add(New CALNENIX.API.Core.CodeParameter("ORG_UNIT_ID", "ORG_UNIT_ID", True))
		End With
		sinfo.Add(pinfo)

		pinfo = New CodePropertyInfo
		With CType(pinfo, CALNENIX.API.Core.CodePropertyInfo)
			.Name = "StatusCode"
			.ColumnName = "STATUS_CODE"
			.IsValueType = true
			.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.CodeValue
			.Type = GetType(CALNENIX.API.Core.AppCode)
			.Caption = "Status"
			.Description = "Status"
			.IsRequired = True
			.AccessModifier = Enumerations.AccessModifiers.Public
			.Parameters.Add(New CALNENIX.API.Core.CodeParameter("Subsystem", "LCK", False))
			.Parameters.Add(New CALNENIX.API.Core.CodeParameter("Type", "LOCKBOX_STATUS", False))
		End With
		sinfo.Add(pinfo)

		' CurrencyCode is not required, but like the amounts and rate it cannot be changed on
		' update.
		pinfo = New CodePropertyInfo
		With CType(pinfo, CALNENIX.API.Core.CodePropertyInfo)
			.Name = "CurrencyCode"
			.ColumnName = "CURRENCY_CODE"
			.IsValueType = true
			.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.CodeValue
			.Type = GetType(CALNENIX.API.Core.CurrencyCode)
			.Caption = "Currency"
			.Description = "Currency"
			.IsReadOnly.OnUpdate = True
			.AccessModifier = Enumerations.AccessModifiers.Public
		End With
		sinfo.Add(pinfo)

		' ReceiptDists is the only LikeCollection relationship here; it links to the receipt
		' distribution list through all five key fields, and each pair has the Always propagation
		' flag.
		pinfo = New ListPropertyInfo
		With CType(pinfo, ListPropertyInfo)
			.Name = "ReceiptDists"
			.Type = GetType(CALNENIX.API.LockBoxInfo.ILockBoxReceiptDists)
			.PropertyType = Enumerations.PropertyTypeEnum.List
			.Caption = ""
			.Description = ""
			.IsValueType = False
			.Relationship.TargetCollectionInterface = GetType(CALNENIX.API.LockBoxInfo.ILockBoxReceiptDists)
			.Relationship.MinOccurs = CInt(0)
			.Relationship.MaxOccurs = CInt(0)
			.Relationship.Add(New RelationshipPair("OrganizationId", "OrganizationId", True, Enumerations.ValuePropogationFlags.Always))
			.Relationship.Add(New RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, Enumerations.ValuePropogationFlags.Always))
			.Relationship.Add(New RelationshipPair("Batch", "Batch", True, Enumerations.ValuePropogationFlags.Always))
			.Relationship.Add(New RelationshipPair("FileId", "FileId", True, Enumerations.ValuePropogationFlags.Always))
			.Relationship.Add(New RelationshipPair("BankSeq", "BankSeq", True, Enumerations.ValuePropogationFlags.Always))
			.Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.LikeCollection
			.AccessModifier = Enumerations.AccessModifiers.Public
		End With
		sinfo.Add(pinfo)

		' This lookup matches on organization, unit, FileId and Batch but not BankSeq, so holding
		' details that differ only in BankSeq relate to the same master information; at most one
		' is expected.
		pinfo = New ListPropertyInfo
		With CType(pinfo, ListPropertyInfo)
			.Name = "LckHolderMasterInfo"
			.Type = GetType(CALNENIX.API.LockBoxInfo.ILockBoxHoldingMasterInfoView)
			.PropertyType = Enumerations.PropertyTypeEnum.List
			.Caption = "Lck Holder Master Information"
			.Description = "Lck Holder Master Information"
			.IsValueType = False
			.Relationship.TargetCollectionInterface = GetType(CALNENIX.API.LockBoxInfo.ILockBoxHoldingMasterInfoViewList)
			.Relationship.MinOccurs = CInt(0)
			.Relationship.MaxOccurs = CInt(1)
			.Relationship.Add(New RelationshipPair("OrganizationId", "OrganizationId", True, Enumerations.ValuePropogationFlags.Always))
			.Relationship.Add(New RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, Enumerations.ValuePropogationFlags.Always))
			.Relationship.Add(New RelationshipPair("FileId", "FileId", True, Enumerations.ValuePropogationFlags.Always))
			.Relationship.Add(New RelationshipPair("Batch", "Batch", True, Enumerations.ValuePropogationFlags.Always))
			.Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.LikeLookup
			.AccessModifier = Enumerations.AccessModifiers.Public
		End With
		sinfo.Add(pinfo)

		' Receipt type details are looked up by organization, unit and ReceiptTypeCode, at most
		' one match.
		pinfo = New ListPropertyInfo
		With CType(pinfo, ListPropertyInfo)
			.Name = "ReceiptTypeInfo"
			.Type = GetType(CALNENIX.API.AccountingInfo.IARReceiptType)
			.PropertyType = Enumerations.PropertyTypeEnum.List
			.Caption = "Receipt Type Info"
			.Description = ""
			.IsValueType = False
			.Relationship.TargetCollectionInterface = GetType(CALNENIX.API.AccountingInfo.IARReceiptTypes)
			.Relationship.MinOccurs = CInt(0)
			.Relationship.MaxOccurs = CInt(1)
			.Relationship.Add(New RelationshipPair("OrganizationId", "OrganizationId", True, Enumerations.ValuePropogationFlags.Always))
			.Relationship.Add(New RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, Enumerations.ValuePropogationFlags.Always))
			.Relationship.Add(New RelationshipPair("ReceiptTypeCode", "ReceiptTypeCode", True, Enumerations.ValuePropogationFlags.Always))
			.Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.LikeLookup
			.AccessModifier = Enumerations.AccessModifiers.Public
		End With
		sinfo.Add(pinfo)

		' The payor customer is found through MasterCustomerId and SubCustomerId alone, with no
		' organization fields in the match.
		pinfo = New ListPropertyInfo
		With CType(pinfo, ListPropertyInfo)
			.Name = "PayorCustomer"
			.Type = GetType(CALNENIX.API.CustomerInfo.ICustomer)
			.PropertyType = Enumerations.PropertyTypeEnum.List
			.Caption = "Payor Customer"
			.Description = ""
			.IsValueType = False
			.Relationship.TargetCollectionInterface = GetType(CALNENIX.API.CustomerInfo.ICustomers)
			.Relationship.MinOccurs = CInt(0)
			.Relationship.MaxOccurs = CInt(1)
			.Relationship.Add(New RelationshipPair("MasterCustomerId", "MasterCustomerId", True, Enumerations.ValuePropogationFlags.Always))
			.Relationship.Add(New RelationshipPair("SubCustomerId", "SubCustomerId", True, Enumerations.ValuePropogationFlags.Always))
			.Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.LikeLookup
			.AccessModifier = Enumerations.AccessModifiers.Public
		End With
		sinfo.Add(pinfo)

		' SelectedRecord has no ColumnName, so it is not mapped to a table column; it defaults to
		' False.
		pinfo = New BooleanValuePropertyInfo
		With CType(pinfo, BooleanValuePropertyInfo)
			.Name = "SelectedRecord"
			.Type = GetType(Boolean)
			.PropertyType = Enumerations.PropertyTypeEnum.ValueType
			.Caption = ""
			.Description = "Selected Record"
			.IsValueType = True
			.AccessModifier = Enumerations.AccessModifiers.Public
			.DefaultValue = CBool(False)
		End With
		sinfo.Add(pinfo)

		' ReceiptTypeCodeList also has no ColumnName; it holds an ICodeList object rather than a
		' stored value.
		pinfo = New ObjectValuePropertyInfo
		With CType(pinfo, ObjectValuePropertyInfo)
			.Name = "ReceiptTypeCodeList"
			.Type = GetType(CALNENIX.API.Core.ICodeList)
			.PropertyType = Enumerations.PropertyTypeEnum.ValueType
			.Caption = "List of receipt Types"
			.Description = "This transient property displays the receipt type code list."
			.IsValueType = True
			.AccessModifier = Enumerations.AccessModifiers.Public
		End With
		sinfo.Add(pinfo)

		' The schema is registered only after every property has been added, so anything reading
		' Schemas sees the complete definition.
		Schemas.Add(sinfo)
	End Sub
	''' <summary>
	''' Returns the property descriptors for the item type without needing an instance, for example
	''' for binding setup when the collection is empty.
	''' </summary>
	Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection
		' Resolves the concrete item class from the interface, as InitializeClass does, so the
		' descriptors follow whichever class [Global].App registers.
		Dim pdctype As Type = [Global].App.GetAPITypeForInterface(GetType(CALNENIX.API.LockBoxInfo.ILockBoxHoldingDetail))
		' Searches for a public static method named PropertyDescriptors, FlattenHierarchy
		' including static methods inherited from base classes.
		Dim pdc As MethodInfo = pdctype.GetMethod("PropertyDescriptors", BindingFlags.Static Or BindingFlags.Public Or BindingFlags.FlattenHierarchy)
		If pdc Is Nothing Then
			' If the item class has no such method, falls back to the standard descriptors
			' TypeDescriptor builds from the type's public properties.
			Return TypeDescriptor.GetProperties(pdctype)
		Else
			' Invokes the static method with no target and no arguments and casts its result; a
			' method that needs parameters or returns another type fails here.
			Return CType(pdc.Invoke(Nothing, Nothing), PropertyDescriptorCollection)
		End If
	End Function
End Class
End Namespace
