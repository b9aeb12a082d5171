' Exposes the receipt view rows as a bindable, serializable collection of IARReceiptView items.
' InitializeClass names the list and resolves the concrete list and item types from their
' interfaces through App.GetAPITypeForInterface. InitializeSchema then describes every column of
' FAR_RECEIPT_VW, two code lookups and three related lists, and registers the result in Schemas.
' Fill(ReceiptNumber) narrows the shared Filter to one receipt number before calling the
' parameterless Fill. The typed Item, Add, AddNew, CreateNew and Remove members wrap the base
' collection and cast between IBusinessObject and IARReceiptView. The shared PropertyDescriptors
' hands descriptor lookup to the item type.
Imports System.ComponentModel
Imports System.Reflection
Imports System.Runtime.Serialization
Imports CALNENIX.API.Core
Imports CALNENIX.Enumerations

Namespace AccountingInfo
	''' <summary>
	''' Serializable, ListBindable and Bindable let instances be serialized and bound to list
	''' controls. Together with the deserialization constructor, they allow a filled list to be
	''' serialized as a whole. All element access goes through the IBusinessObject-based members of
	''' BusinessObjectCollection, so each typed member below casts in one direction or the other.
	''' </summary>
	<Serializable()> _
	<System.ComponentModel.Description("A collection of AR Receipt View objects")>
	<ComponentModel.ListBindable(True)>
	<ComponentModel.Bindable(True)>
	Public Class ARReceiptViewList
		Inherits CALNENIX.API.Core.BusinessObjectCollection
		Implements CALNENIX.API.AccountingInfo.IARReceiptViewList

#Region "Constructors"

		''' <summary>
		''' Creates an empty list with no organization or parent context. Every argument is left to
		''' the base constructor, and this class adds no state of its own here.
		''' </summary>
		Public Sub New()
			MyBase.New()
		End Sub

		''' <summary>
		''' Passes the organization and unit identifiers straight to the base constructor. The
		''' schema below declares ORG_ID and ORG_UNIT_ID as required, upper-cased, read-only columns
		''' of at most 8 characters. The ReceiptTypeCode lookup also names those two columns as its
		''' parameters, so both identifiers matter for that lookup.
		''' </summary>
		Public Sub New(OrgId As String, OrgUnitId As String)
			MyBase.New(OrgId, OrgUnitId)
		End Sub

		''' <summary>
		''' Creates the list as a named member of another business object. InitializeClass only
		''' supplies the default name "ARReceiptViewList" when Name is still empty, so a name that
		''' has already been set is not overwritten there.
		''' </summary>
		Public Sub New(Name As String, ParentObject As IBusinessObject)
			MyBase.New(Name, ParentObject)
		End Sub

		'' constructor required for deserialization
		Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
			' Hands the serialized state to the base unchanged. The (SerializationInfo,
			' StreamingContext) signature is the one the .NET serialization runtime looks for, so
			' its parameter list must stay exactly as it is.
			MyBase.New(info, context)
		End Sub

#End Region

#Region "Property Declaration"

		''' <summary>
		''' Sets the identity and type information that the rest of the class depends on.
		''' InitializeSchema reads _ListInterface.FullName for the schema name, so _ListInterface
		''' must already be assigned when the schema is built. The default name is applied only when
		''' Name has zero length. An existing name, such as one given through the (Name,
		''' ParentObject) constructor, is kept.
		''' </summary>
		Protected Overrides Sub InitializeClass()
			If Me.Name.Length = 0 Then
				Me.Name = "ARReceiptViewList"
			End If
			' Places the list in the AccountingInfo namespace of the enumeration, which matches
			' the VB namespace of this class.
			Me.CALNENIXNamespace = NamespaceEnum.AccountingInfo
			' Each interface is stored before its concrete type is looked up, because
			' App.GetAPITypeForInterface takes the stored interface as its argument. _ListType and
			' _ItemType are the resolved implementations for the list interface and the item
			' interface. Whatever type the registry maps IARReceiptView to is the type that the
			' typed members below cast to.
			_ListInterface = GetType(CALNENIX.API.AccountingInfo.IARReceiptViewList)
			_ListType = App.GetAPITypeForInterface(_ListInterface)
			_ItemInterface = GetType(CALNENIX.API.AccountingInfo.IARReceiptView)
			_ItemType = App.GetAPITypeForInterface(_ItemInterface)
		End Sub

#End Region

#Region "Properties"

		''' <summary>
		''' Shadows the base indexer with a typed, range-checked version. It returns Nothing instead
		''' of throwing when the index is outside 0 to Count - 1. For example, with three items
		''' loaded, Item(2) returns the last row, while Item(3) and Item(-1) both return Nothing.
		''' Callers must therefore test for Nothing rather than catch an exception.
		''' </summary>
		Public Shadows ReadOnly Property Item(nIndex As Integer) As CALNENIX.API.AccountingInfo.IARReceiptView Implements CALNENIX.API.AccountingInfo.IARReceiptViewList.Item
			Get
				If nIndex >= 0 And nIndex < Me.Items.Count Then
					' The base item is cast to IARReceiptView. An element of any other type would
					' make this CType raise InvalidCastException rather than return Nothing.
					Return CType(MyBase.Item(nIndex), CALNENIX.API.AccountingInfo.IARReceiptView)
				Else
					Return Nothing
				End If
			End Get
		End Property
#End Region

#Region "Methods"

		''' <summary>
		''' Loads the rows for a single receipt. The filter is reset first so criteria left over
		''' from an earlier Fill are not combined with this one. The key is then added under the
		''' name "ReceiptNumber", which matches the Name of the key property in the schema, not its
		''' column RECEIPT_NO. CStr turns 12345 into "12345". The parameterless Fill then runs with
		''' only that criterion in place. Renaming the schema property requires changing this filter
		''' name as well.
		''' </summary>
		Public Overridable Overloads Sub Fill(ReceiptNumber As Long)
			Filter.Reset()
			Filter.Add("ReceiptNumber", CStr(ReceiptNumber))
			Me.Fill()
		End Sub

		''' <summary>
		''' Adds an existing view object and reports its position as Count - 1, which is the last
		''' index after the base Add. For example, with two items already held, the new item is
		''' reported at index 2. The item is cast to IBusinessObject so that the base Add overload
		''' is chosen rather than this typed one.
		''' </summary>
		Public Overloads Function Add(Item As CALNENIX.API.AccountingInfo.IARReceiptView) As Integer
			MyBase.Add(CType(Item, IBusinessObject))
			Return Count - 1
		End Function

		''' <summary>
		''' Casting Me to BindingList(Of IBusinessObject) calls BindingList.AddNew, which is not
		''' virtual, instead of this shadowing overload. Calling AddNew on Me would recurse into
		''' this method. BindingList.AddNew creates the element through its AddingNew/AddNewCore
		''' path and inserts it into the list. The element is then cast to the typed view interface
		''' for the caller.
		''' </summary>
		Public Overloads Function AddNew() As CALNENIX.API.AccountingInfo.IARReceiptView Implements CALNENIX.API.AccountingInfo.IARReceiptViewList.AddNew
			Return CType(CType(Me, System.ComponentModel.BindingList(Of IBusinessObject)).AddNew(), CALNENIX.API.AccountingInfo.IARReceiptView)
		End Function

		''' <summary>
		''' Builds a new item through BaseCreateNew rather than through BindingList.AddNew. It sets
		''' IsNewObjectFlag to True before returning, so the object carries the new-object mark from
		''' the moment the caller receives it. The result is cast to IARReceiptView, so
		''' BaseCreateNew must produce an object that implements that interface.
		''' </summary>
		Public Overloads Function CreateNew() As CALNENIX.API.AccountingInfo.IARReceiptView Implements CALNENIX.API.AccountingInfo.IARReceiptViewList.CreateNew
			Dim oNew As IBusinessObject
			oNew = MyBase.BaseCreateNew
			oNew.IsNewObjectFlag = True
			Return CType(oNew, CALNENIX.API.AccountingInfo.IARReceiptView)
		End Function

		''' <summary>
		''' Casts the typed item to IBusinessObject so that the base Remove overload handles the
		''' removal. Without the cast, the call would resolve to this same overload.
		''' </summary>
		Public Overloads Sub Remove(Item As CALNENIX.API.AccountingInfo.IARReceiptView)
			MyBase.Remove(CType(Item, IBusinessObject))
		End Sub
#End Region
#Region "Initialize Schema"

		''' <summary>
		''' Describes how each property maps onto the FAR_RECEIPT_VW view. The schema is named after
		''' the list interface's full name, and DatabaseObjectType is set to View. Every property,
		''' code and list added below is declared ReadOnly. ReceiptNumber is the only entry with a
		''' KeyPosition. Most value properties use FillPriority1. Application and the four audit
		''' fields use FillPriority2, and PresettledFlag sets no fill priority at all.
		''' </summary>
		Protected Overrides Sub InitializeSchema()
			Dim schema As CALNENIX.API.Core.ISchema = New CALNENIX.API.Core.Schema
			schema.Name = _ListInterface.FullName
			schema.ItemCaption = "AR Receipt View"
			schema.TableName = "FAR_RECEIPT_VW"
			schema.DatabaseObjectType = DatabaseObjectTypeEnum.View

			Dim vpi As CALNENIX.API.Core.ValuePropertyInfo
			Dim lpi As CALNENIX.API.Core.ListPropertyInfo

			' ReceiptNumber is the single key, at position 1, and is limited to 0 through
			' 999999999999. Its property Name is the same text that Fill(ReceiptNumber) uses as
			' its filter name. The ReceiptOrderlineInfo relationship also joins on this property.
			vpi = New CALNENIX.API.Core.LongValuePropertyInfo With {
				.Name = "ReceiptNumber",
				.ColumnName = "RECEIPT_NO",
				.Type = GetType(Long),
				.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty,
				.Caption = "Receipt Number",
				.Description = "This value property displays the receipt number.",
				.IsValueType = True,
				.IsRequired = True,
				.KeyPosition = 1,
				.MinValue = 0L,
				.MaxValue = 999999999999L,
				.AccessModifier = AccessModifiers.ReadOnly,
				.DatabaseFillPriority = DatabasePropertyLoadPriority.FillPriority1,
				.TypeRef = "NUMERIC_ID"
			}
			schema.Add(vpi)

			' OrganizationId and OrganizationUnitId share the ORG type reference and the same
			' rules: required, upper-cased and at most 8 characters. Their column names, ORG_ID
			' and ORG_UNIT_ID, are the values passed as parameters to the ReceiptTypeCode lookup
			' further down.
			vpi = New CALNENIX.API.Core.StringValuePropertyInfo With {
				.Name = "OrganizationId",
				.ColumnName = "ORG_ID",
				.Type = GetType(String),
				.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty,
				.Caption = "Organization Id",
				.Description = "This value property displays the organization ID.",
				.IsValueType = True,
				.IsRequired = True,
				.MaxLength = 8,
				.Capitalization = CapitalizationRuleEnum.Upper,
				.AccessModifier = AccessModifiers.ReadOnly,
				.DatabaseFillPriority = DatabasePropertyLoadPriority.FillPriority1,
				.TypeRef = "ORG"
			}
			schema.Add(vpi)

			' Same rules as OrganizationId: at most 8 characters, upper-cased, required and
			' read-only.
			vpi = New CALNENIX.API.Core.StringValuePropertyInfo With {
				.Name = "OrganizationUnitId",
				.ColumnName = "ORG_UNIT_ID",
				.Type = GetType(String),
				.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty,
				.Caption = "Organization Unit Id",
				.Description = "This value property displays the oganization unit ID.",
				.IsValueType = True,
				.IsRequired = True,
				.MaxLength = 8,
				.Capitalization = CapitalizationRuleEnum.Upper,
				.AccessModifier = AccessModifiers.ReadOnly,
				.DatabaseFillPriority = DatabasePropertyLoadPriority.FillPriority1,
				.TypeRef = "ORG"
			}
			schema.Add(vpi)

			' Batch is limited to 10 upper-case characters and uses the same BATCH_ID type
			' reference as CCBatch.
			vpi = New CALNENIX.API.Core.StringValuePropertyInfo With {
				.Name = "Batch",
				.ColumnName = "BATCH",
				.Type = GetType(String),
				.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty,
				.Caption = "Batch",
				.Description = "This value property displays the batch number.",
				.IsValueType = True,
				.IsRequired = True,
				.MaxLength = 10,
				.Capitalization = CapitalizationRuleEnum.Upper,
				.AccessModifier = AccessModifiers.ReadOnly,
				.DatabaseFillPriority = DatabasePropertyLoadPriority.FillPriority1,
				.TypeRef = "BATCH_ID"
			}
			schema.Add(vpi)

			' CurrencyCode is limited to 6 characters. Unlike the organization and batch
			' identifiers, it has no capitalization rule, so its case is left as it arrives.
			vpi = New CALNENIX.API.Core.StringValuePropertyInfo With {
				.Name = "CurrencyCode",
				.ColumnName = "CURRENCY_CODE",
				.Type = GetType(String),
				.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty,
				.Caption = "Currency Code",
				.Description = "This value property displays the currency code.",
				.IsValueType = True,
				.IsRequired = True,
				.MaxLength = 6,
				.AccessModifier = AccessModifiers.ReadOnly,
				.DatabaseFillPriority = DatabasePropertyLoadPriority.FillPriority1,
				.TypeRef = "CURRENCY"
			}
			schema.Add(vpi)

			' Application is one of only five value properties placed in FillPriority2. Its
			' maximum length is 120.
			vpi = New CALNENIX.API.Core.StringValuePropertyInfo With {
				.Name = "Application",
				.ColumnName = "APPLICATION",
				.Type = GetType(String),
				.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty,
				.Caption = "Application",
				.Description = "This value property displays the application name.",
				.IsValueType = True,
				.IsRequired = True,
				.MaxLength = 120,
				.AccessModifier = AccessModifiers.ReadOnly,
				.DatabaseFillPriority = DatabasePropertyLoadPriority.FillPriority2,
				.TypeRef = "APPLICATION_CODE_MEDIUM"
			}
			schema.Add(vpi)

			' MasterCustomerId takes its maximum length from
			' App.ApplicationRuntimeParameters.CustomerIDLength. That value is read once, when
			' this schema is built. The value is upper-cased and prefix-padded with the character
			' '0', and PaddingPrefix is empty. BillMasterCustomerId repeats these exact settings,
			' so both IDs follow one format. PayorCustomer joins on this property.
			vpi = New CALNENIX.API.Core.StringValuePropertyInfo With {
				.Name = "MasterCustomerId",
				.ColumnName = "MASTER_CUSTOMER_ID",
				.Type = GetType(String),
				.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty,
				.Caption = "Master Customer Id",
				.Description = "This value property displays the master customer ID.",
				.IsValueType = True,
				.IsRequired = True,
				.MaxLength = App.ApplicationRuntimeParameters.CustomerIDLength,
				.Capitalization = CapitalizationRuleEnum.Upper,
				.PaddingDirection = StringPaddingDirectionEnum.PrefixPad,
				.PaddingCharacter = "0"c,
				.PaddingPrefix = "",
				.AccessModifier = AccessModifiers.ReadOnly,
				.DatabaseFillPriority = DatabasePropertyLoadPriority.FillPriority1,
				.TypeRef = "CUSTOMER_ID"
			}
			schema.Add(vpi)

			' SubCustomerId is limited to -999 through 999. Together with MasterCustomerId, it
			' forms the pair that the PayorCustomer relationship matches against the customer
			' list.
			vpi = New CALNENIX.API.Core.IntegerValuePropertyInfo With {
				.Name = "SubCustomerId",
				.ColumnName = "SUB_CUSTOMER_ID",
				.Type = GetType(Integer),
				.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty,
				.Caption = "Sub Customer Id",
				.Description = "This value property displays the sub customer ID.",
				.IsValueType = True,
				.IsRequired = True,
				.MinValue = -999,
				.MaxValue = 999,
				.AccessModifier = AccessModifiers.ReadOnly,
				.DatabaseFillPriority = DatabasePropertyLoadPriority.FillPriority1,
				.TypeRef = "SUB_SEQUENCE"
			}
			schema.Add(vpi)

			' BillMasterCustomerId copies the MasterCustomerId rules, including the
			' runtime-derived length and the '0' prefix padding. Only the BillToCustomer
			' relationship uses it.
			vpi = New CALNENIX.API.Core.StringValuePropertyInfo With {
				.Name = "BillMasterCustomerId",
				.ColumnName = "BILL_MASTER_CUSTOMER_ID",
				.Type = GetType(String),
				.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty,
				.Caption = "Bill Master Customer Id",
				.Description = "This value property displays the bill-to customer's master customer ID.",
				.IsValueType = True,
				.IsRequired = True,
				.MaxLength = App.ApplicationRuntimeParameters.CustomerIDLength,
				.Capitalization = CapitalizationRuleEnum.Upper,
				.PaddingDirection = StringPaddingDirectionEnum.PrefixPad,
				.PaddingCharacter = "0"c,
				.PaddingPrefix = "",
				.AccessModifier = AccessModifiers.ReadOnly,
				.DatabaseFillPriority = DatabasePropertyLoadPriority.FillPriority1,
				.TypeRef = "CUSTOMER_ID"
			}
			schema.Add(vpi)

			' BillSubCustomerId has the same -999 to 999 range as SubCustomerId and pairs with
			' BillMasterCustomerId in the BillToCustomer relationship.
			vpi = New CALNENIX.API.Core.IntegerValuePropertyInfo With {
				.Name = "BillSubCustomerId",
				.ColumnName = "BILL_SUB_CUSTOMER_ID",
				.Type = GetType(Integer),
				.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty,
				.Caption = "Bill Sub Customer Id",
				.Description = "This value property displays the bill-to customer's sub customer ID.",
				.IsValueType = True,
				.IsRequired = True,
				.MinValue = -999,
				.MaxValue = 999,
				.AccessModifier = AccessModifiers.ReadOnly,
				.DatabaseFillPriority = DatabasePropertyLoadPriority.FillPriority1,
				.TypeRef = "SUB_SEQUENCE"
			}
			schema.Add(vpi)

			' ReceiptDate is a required date with no default. Most other date properties in this
			' schema, apart from AddedOn, also carry no default.
			vpi = New CALNENIX.API.Core.DateValuePropertyInfo With {
				.Name = "ReceiptDate",
				.ColumnName = "RECEIPT_DATE",
				.Type = GetType(Date),
				.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty,
				.Caption = "Receipt Date",
				.Description = "This value property displays the date the receipt was created.",
				.IsValueType = True,
				.IsRequired = True,
				.AccessModifier = AccessModifiers.ReadOnly,
				.DatabaseFillPriority = DatabasePropertyLoadPriority.FillPriority1,
				.TypeRef = "datetime"
			}
			schema.Add(vpi)

			' ReceiptStatusDate is required, just as ReceiptDate is, and shares its datetime type
			' reference.
			vpi = New CALNENIX.API.Core.DateValuePropertyInfo With {
				.Name = "ReceiptStatusDate",
				.ColumnName = "RECEIPT_STATUS_DATE",
				.Type = GetType(Date),
				.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty,
				.Caption = "Receipt Status Date",
				.Description = "This value property displays the newest status date for the receipt.",
				.IsValueType = True,
				.IsRequired = True,
				.AccessModifier = AccessModifiers.ReadOnly,
				.DatabaseFillPriority = DatabasePropertyLoadPriority.FillPriority1,
				.TypeRef = "datetime"
			}
			schema.Add(vpi)

			' PostedFlag is not marked required and defaults to False. CCManualAuthFlag and
			' CreditCardFlag use the same pattern, while PresettledFlag sets no default.
			vpi = New CALNENIX.API.Core.BooleanValuePropertyInfo With {
				.Name = "PostedFlag",
				.ColumnName = "POSTED_FLAG",
				.Type = GetType(Boolean),
				.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty,
				.Caption = "Posted Flag",
				.Description = "This value property allows for the setting of the 'Posted' flag.",
				.IsValueType = True,
				.DefaultValue = False,
				.AccessModifier = AccessModifiers.ReadOnly,
				.DatabaseFillPriority = DatabasePropertyLoadPriority.FillPriority1,
				.TypeRef = "YES_NO"
			}
			schema.Add(vpi)

			' BaseAmount and ActualAmount share a symmetric range of plus or minus
			' 9999999999999.99, which is 13 integer digits and 2 decimals. Both are required. The
			' deferred and deposit amounts further down use the same range but are optional with a
			' default of 0.
			vpi = New CALNENIX.API.Core.DecimalValuePropertyInfo With {
				.Name = "BaseAmount",
				.ColumnName = "BASE_AMOUNT",
				.Type = GetType(Decimal),
				.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty,
				.Caption = "Base Amount",
				.Description = "This value property displays the Base Amount.",
				.IsValueType = True,
				.IsRequired = True,
				.MinValue = -9999999999999.99D,
				.MaxValue = 9999999999999.99D,
				.AccessModifier = AccessModifiers.ReadOnly,
				.DatabaseFillPriority = DatabasePropertyLoadPriority.FillPriority1,
				.TypeRef = "AMOUNT"
			}
			schema.Add(vpi)

			' The caption "Receipt Amount" differs from the property name ActualAmount. Anything
			' shown to users takes the caption, while code and filters use the name.
			vpi = New CALNENIX.API.Core.DecimalValuePropertyInfo With {
				.Name = "ActualAmount",
				.ColumnName = "ACTUAL_AMOUNT",
				.Type = GetType(Decimal),
				.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty,
				.Caption = "Receipt Amount",
				.Description = "This value property displays the Actual Amount of the receipt.",
				.IsValueType = True,
				.IsRequired = True,
				.MinValue = -9999999999999.99D,
				.MaxValue = 9999999999999.99D,
				.AccessModifier = AccessModifiers.ReadOnly,
				.DatabaseFillPriority = DatabasePropertyLoadPriority.FillPriority1,
				.TypeRef = "AMOUNT"
			}
			schema.Add(vpi)

			' ExchangeRate is bounded to plus or minus 1000000000 and is stored in the XRATE
			' column. ExchangeRateDate uses the matching XRATE_DATE column.
			vpi = New CALNENIX.API.Core.DecimalValuePropertyInfo With {
				.Name = "ExchangeRate",
				.ColumnName = "XRATE",
				.Type = GetType(Decimal),
				.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty,
				.Caption = "Exchange Rate",
				.Description = "This value property displays the exchange rate.",
				.IsValueType = True,
				.IsRequired = True,
				.MinValue = -1000000000D,
				.MaxValue = 1000000000D,
				.AccessModifier = AccessModifiers.ReadOnly,
				.DatabaseFillPriority = DatabasePropertyLoadPriority.FillPriority1,
				.TypeRef = "EXCHANGE_RATE"
			}
			schema.Add(vpi)

			' ExchangeRateDate is required, like the exchange rate it accompanies.
			vpi = New CALNENIX.API.Core.DateValuePropertyInfo With {
				.Name = "ExchangeRateDate",
				.ColumnName = "XRATE_DATE",
				.Type = GetType(Date),
				.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty,
				.Caption = "Exchange Rate Date",
				.Description = "This value property displays the date of the exchange rate.",
				.IsValueType = True,
				.IsRequired = True,
				.AccessModifier = AccessModifiers.ReadOnly,
				.DatabaseFillPriority = DatabasePropertyLoadPriority.FillPriority1,
				.TypeRef = "datetime"
			}
			schema.Add(vpi)

			' ReceiptReference is optional, because IsRequired is not set, and holds at most 30
			' characters.
			vpi = New CALNENIX.API.Core.StringValuePropertyInfo With {
				.Name = "ReceiptReference",
				.ColumnName = "RECEIPT_REFERENCE",
				.Type = GetType(String),
				.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty,
				.Caption = "Receipt Reference",
				.Description = "This value property displays the receipt reference.",
				.IsValueType = True,
				.MaxLength = 30,
				.AccessModifier = AccessModifiers.ReadOnly,
				.DatabaseFillPriority = DatabasePropertyLoadPriority.FillPriority1,
				.TypeRef = "RECEIPT_REFERENCE"
			}
			schema.Add(vpi)

			' POReference and CheckReference use the generic varchar type reference with an
			' 8000-character limit, not a named domain type.
			vpi = New CALNENIX.API.Core.StringValuePropertyInfo With {
				.Name = "POReference",
				.ColumnName = "PO_REFERENCE",
				.Type = GetType(String),
				.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty,
				.Caption = "PO Reference",
				.Description = "This value property displays the PO reference.",
				.IsValueType = True,
				.MaxLength = 8000,
				.AccessModifier = AccessModifiers.ReadOnly,
				.DatabaseFillPriority = DatabasePropertyLoadPriority.FillPriority1,
				.TypeRef = "varchar"
			}
			schema.Add(vpi)

			vpi = New CALNENIX.API.Core.StringValuePropertyInfo With {
				.Name = "CheckReference",
				.ColumnName = "CHECK_REFERENCE",
				.Type = GetType(String),
				.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty,
				.Caption = "Check Reference",
				.Description = "This value property displays the check reference.",
				.IsValueType = True,
				.MaxLength = 8000,
				.AccessModifier = AccessModifiers.ReadOnly,
				.DatabaseFillPriority = DatabasePropertyLoadPriority.FillPriority1,
				.TypeRef = "varchar"
			}
			schema.Add(vpi)

			' CCReference allows 50 characters under the CREDIT_CARD_NUMBER type reference.
			' PartialCCAccountNumber and OriginalCCReference use the same type reference and
			' length.
			vpi = New CALNENIX.API.Core.StringValuePropertyInfo With {
				.Name = "CCReference",
				.ColumnName = "CC_REFERENCE",
				.Type = GetType(String),
				.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty,
				.Caption = "CC Reference",
				.Description = "This value property displays the credit card reference number.",
				.IsValueType = True,
				.MaxLength = 50,
				.AccessModifier = AccessModifiers.ReadOnly,
				.DatabaseFillPriority = DatabasePropertyLoadPriority.FillPriority1,
				.TypeRef = "CREDIT_CARD_NUMBER"
			}
			schema.Add(vpi)

			' CCExpirationDate and CCStartDate are optional dates with no default.
			vpi = New CALNENIX.API.Core.DateValuePropertyInfo With {
				.Name = "CCExpirationDate",
				.ColumnName = "CC_EXPIRATION_DATE",
				.Type = GetType(Date),
				.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty,
				.Caption = "CC Expiration Date",
				.Description = "This value property displays the credit card's expiration date. ",
				.IsValueType = True,
				.AccessModifier = AccessModifiers.ReadOnly,
				.DatabaseFillPriority = DatabasePropertyLoadPriority.FillPriority1,
				.TypeRef = "datetime"
			}
			schema.Add(vpi)

			' CCName and CCAddress1 each allow 80 characters and have no capitalization rule.
			vpi = New CALNENIX.API.Core.StringValuePropertyInfo With {
				.Name = "CCName",
				.ColumnName = "CC_NAME",
				.Type = GetType(String),
				.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty,
				.Caption = "CC Name",
				.Description = "This value property displays the name on the credit card.",
				.IsValueType = True,
				.MaxLength = 80,
				.AccessModifier = AccessModifiers.ReadOnly,
				.DatabaseFillPriority = DatabasePropertyLoadPriority.FillPriority1,
				.TypeRef = "FULL_NAME"
			}
			schema.Add(vpi)

			vpi = New CALNENIX.API.Core.StringValuePropertyInfo With {
				.Name = "CCAddress1",
				.ColumnName = "CC_ADDRESS_1",
				.Type = GetType(String),
				.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty,
				.Caption = "CC Address 1",
				.Description = "This value property displays the address associated with the credit card.",
				.IsValueType = True,
				.MaxLength = 80,
				.AccessModifier = AccessModifiers.ReadOnly,
				.DatabaseFillPriority = DatabasePropertyLoadPriority.FillPriority1,
				.TypeRef = "ADDRESS_LINE"
			}
			schema.Add(vpi)

			' CCCity capitalizes the first character of each word. CCState and CCCountryCode are
			' instead forced entirely to upper case.
			vpi = New CALNENIX.API.Core.StringValuePropertyInfo With {
				.Name = "CCCity",
				.ColumnName = "CC_CITY",
				.Type = GetType(String),
				.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty,
				.Caption = "CC City",
				.Description = "This value property displays the city associated with the credit card.",
				.IsValueType = True,
				.MaxLength = 40,
				.Capitalization = CapitalizationRuleEnum.FirstCharactersOfWordsUpper,
				.AccessModifier = AccessModifiers.ReadOnly,
				.DatabaseFillPriority = DatabasePropertyLoadPriority.FillPriority1,
				.TypeRef = "ADDRESS_CITY"
			}
			schema.Add(vpi)

			' CCState allows 40 characters, which is the same length as CCCity.
			vpi = New CALNENIX.API.Core.StringValuePropertyInfo With {
				.Name = "CCState",
				.ColumnName = "CC_STATE",
				.Type = GetType(String),
				.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty,
				.Caption = "CC State",
				.Description = "This value property displays the state associated with the credit card.",
				.IsValueType = True,
				.MaxLength = 40,
				.Capitalization = CapitalizationRuleEnum.Upper,
				.AccessModifier = AccessModifiers.ReadOnly,
				.DatabaseFillPriority = DatabasePropertyLoadPriority.FillPriority1,
				.TypeRef = "STATE_CODE"
			}
			schema.Add(vpi)

			' CCPostalCode allows 15 characters and keeps its case unchanged.
			vpi = New CALNENIX.API.Core.StringValuePropertyInfo With {
				.Name = "CCPostalCode",
				.ColumnName = "CC_POSTAL_CODE",
				.Type = GetType(String),
				.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty,
				.Caption = "CC Postal Code",
				.Description = "This value property displays the zip code associated with the credit card.",
				.IsValueType = True,
				.MaxLength = 15,
				.AccessModifier = AccessModifiers.ReadOnly,
				.DatabaseFillPriority = DatabasePropertyLoadPriority.FillPriority1,
				.TypeRef = "POSTAL_CODE"
			}
			schema.Add(vpi)

			' CCCountryCode allows at most 5 upper-case characters.
			vpi = New CALNENIX.API.Core.StringValuePropertyInfo With {
				.Name = "CCCountryCode",
				.ColumnName = "CC_COUNTRY_CODE",
				.Type = GetType(String),
				.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty,
				.Caption = "CC Country Code",
				.Description = "This value property displays the country code associated with the credit card.",
				.IsValueType = True,
				.MaxLength = 5,
				.Capitalization = CapitalizationRuleEnum.Upper,
				.AccessModifier = AccessModifiers.ReadOnly,
				.DatabaseFillPriority = DatabasePropertyLoadPriority.FillPriority1,
				.TypeRef = "COUNTRY_CODE"
			}
			schema.Add(vpi)

			' CCAuthorization, CCRejectReason, CCSettlementNumber and CCTransactionId are all
			' optional varchar fields limited to 8000 characters.
			vpi = New CALNENIX.API.Core.StringValuePropertyInfo With {
				.Name = "CCAuthorization",
				.ColumnName = "CC_AUTHORIZATION",
				.Type = GetType(String),
				.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty,
				.Caption = "CC Authorization",
				.Description = "This value property displays the credit card authorization code.",
				.IsValueType = True,
				.MaxLength = 8000,
				.AccessModifier = AccessModifiers.ReadOnly,
				.DatabaseFillPriority = DatabasePropertyLoadPriority.FillPriority1,
				.TypeRef = "varchar"
			}
			schema.Add(vpi)

			' CCManualAuthFlag is optional and defaults to False.
			vpi = New CALNENIX.API.Core.BooleanValuePropertyInfo With {
				.Name = "CCManualAuthFlag",
				.ColumnName = "CC_MANUAL_AUTH_FLAG",
				.Type = GetType(Boolean),
				.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty,
				.Caption = "CC Manual Auth Flag",
				.Description = "This value property displays the allows for the setting of the 'Manual Authorization' flag.",
				.IsValueType = True,
				.DefaultValue = False,
				.AccessModifier = AccessModifiers.ReadOnly,
				.DatabaseFillPriority = DatabasePropertyLoadPriority.FillPriority1,
				.TypeRef = "YES_NO"
			}
			schema.Add(vpi)

			vpi = New CALNENIX.API.Core.StringValuePropertyInfo With {
				.Name = "CCRejectReason",
				.ColumnName = "CC_REJECT_REASON",
				.Type = GetType(String),
				.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty,
				.Caption = "CC Reject Reason",
				.Description = "This value property displays the reason why the credit card was rejected.",
				.IsValueType = True,
				.MaxLength = 8000,
				.AccessModifier = AccessModifiers.ReadOnly,
				.DatabaseFillPriority = DatabasePropertyLoadPriority.FillPriority1,
				.TypeRef = "varchar"
			}
			schema.Add(vpi)

			' CCBatch reuses the Batch settings: 10 upper-case characters under the BATCH_ID type
			' reference.
			vpi = New CALNENIX.API.Core.StringValuePropertyInfo With {
				.Name = "CCBatch",
				.ColumnName = "CC_BATCH",
				.Type = GetType(String),
				.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty,
				.Caption = "CC Batch",
				.Description = "This value property displays the batch associated with the batch.",
				.IsValueType = True,
				.MaxLength = 10,
				.Capitalization = CapitalizationRuleEnum.Upper,
				.AccessModifier = AccessModifiers.ReadOnly,
				.DatabaseFillPriority = DatabasePropertyLoadPriority.FillPriority1,
				.TypeRef = "BATCH_ID"
			}
			schema.Add(vpi)

			' CCIssuerNumber is declared as Decimal with a range of plus or minus 99999. This
			' differs from NachaTraceNumber, which is a Long.
			vpi = New CALNENIX.API.Core.DecimalValuePropertyInfo With {
				.Name = "CCIssuerNumber",
				.ColumnName = "CC_ISSUER_NO",
				.Type = GetType(Decimal),
				.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty,
				.Caption = "CC Issuer Number",
				.Description = "This value property displays the credit card's issuer number.",
				.IsValueType = True,
				.MinValue = -99999D,
				.MaxValue = 99999D,
				.AccessModifier = AccessModifiers.ReadOnly,
				.DatabaseFillPriority = DatabasePropertyLoadPriority.FillPriority1,
				.TypeRef = "numeric"
			}
			schema.Add(vpi)

			vpi = New CALNENIX.API.Core.DateValuePropertyInfo With {
				.Name = "CCStartDate",
				.ColumnName = "CC_START_DATE",
				.Type = GetType(Date),
				.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty,
				.Caption = "CC Start Date",
				.Description = "This value property displays the credit card start date.",
				.IsValueType = True,
				.AccessModifier = AccessModifiers.ReadOnly,
				.DatabaseFillPriority = DatabasePropertyLoadPriority.FillPriority1,
				.TypeRef = "datetime"
			}
			schema.Add(vpi)

			vpi = New CALNENIX.API.Core.StringValuePropertyInfo With {
				.Name = "CCSettlementNumber",
				.ColumnName = "CC_SETTLEMENT_NO",
				.Type = GetType(String),
				.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty,
				.Caption = "CC Settlement Number",
				.Description = "This value property displays the credit card settlement number.",
				.IsValueType = True,
				.MaxLength = 8000,
				.AccessModifier = AccessModifiers.ReadOnly,
				.DatabaseFillPriority = DatabasePropertyLoadPriority.FillPriority1,
				.TypeRef = "varchar"
			}
			schema.Add(vpi)

			vpi = New CALNENIX.API.Core.StringValuePropertyInfo With {
				.Name = "CCTransactionId",
				.ColumnName = "CC_TXN_ID",
				.Type = GetType(String),
				.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty,
				.Caption = "CC Transaction Id",
				.Description = "This value property displays the credit card transaction ID.",
				.IsValueType = True,
				.MaxLength = 8000,
				.AccessModifier = AccessModifiers.ReadOnly,
				.DatabaseFillPriority = DatabasePropertyLoadPriority.FillPriority1,
				.TypeRef = "varchar"
			}
			schema.Add(vpi)

			vpi = New CALNENIX.API.Core.StringValuePropertyInfo With {
				.Name = "Comments",
				.ColumnName = "COMMENTS",
				.Type = GetType(String),
				.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty,
				.Caption = "Comments",
				.Description = "This value property displays any comments.",
				.IsValueType = True,
				.MaxLength = 100,
				.AccessModifier = AccessModifiers.ReadOnly,
				.DatabaseFillPriority = DatabasePropertyLoadPriority.FillPriority1,
				.TypeRef = "COMMENTS_SHORT"
			}
			schema.Add(vpi)

			' AddedBy and AddedOn are required, while ChangedBy and ChangedOn are optional. All
			' four audit fields load with FillPriority2. The user-ID fields allow 20 upper-case
			' characters.
			vpi = New CALNENIX.API.Core.StringValuePropertyInfo With {
				.Name = "AddedBy",
				.ColumnName = "ADDOPER",
				.Type = GetType(String),
				.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty,
				.Caption = "Added By",
				.Description = "This value property displays the name of the person who created the record.",
				.IsValueType = True,
				.IsRequired = True,
				.MaxLength = 20,
				.Capitalization = CapitalizationRuleEnum.Upper,
				.AccessModifier = AccessModifiers.ReadOnly,
				.DatabaseFillPriority = DatabasePropertyLoadPriority.FillPriority2,
				.TypeRef = "USER_ID"
			}
			schema.Add(vpi)

			' Date.Today.Date is evaluated when InitializeSchema runs. The default is therefore
			' fixed at that moment and is not recomputed for each item created later.
			vpi = New CALNENIX.API.Core.DateValuePropertyInfo With {
				.Name = "AddedOn",
				.ColumnName = "ADDDATE",
				.Type = GetType(Date),
				.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty,
				.Caption = "Added On",
				.Description = "This value property displays the date the record was created.",
				.IsValueType = True,
				.IsRequired = True,
				.DefaultValue = Date.Today.Date,
				.AccessModifier = AccessModifiers.ReadOnly,
				.DatabaseFillPriority = DatabasePropertyLoadPriority.FillPriority2,
				.TypeRef = "datetime"
			}
			schema.Add(vpi)

			' ChangedBy has the same 20-character, upper-case rule as AddedBy but is not required.
			vpi = New CALNENIX.API.Core.StringValuePropertyInfo With {
				.Name = "ChangedBy",
				.ColumnName = "MODOPER",
				.Type = GetType(String),
				.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty,
				.Caption = "Changed By",
				.Description = "This value property displays the name of the person who last modified the record.",
				.IsValueType = True,
				.MaxLength = 20,
				.Capitalization = CapitalizationRuleEnum.Upper,
				.AccessModifier = AccessModifiers.ReadOnly,
				.DatabaseFillPriority = DatabasePropertyLoadPriority.FillPriority2,
				.TypeRef = "USER_ID"
			}
			schema.Add(vpi)

			' ChangedOn is optional and has no default, unlike AddedOn.
			vpi = New CALNENIX.API.Core.DateValuePropertyInfo With {
				.Name = "ChangedOn",
				.ColumnName = "MODDATE",
				.Type = GetType(Date),
				.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty,
				.Caption = "Changed On",
				.Description = "This value property displays the date the record was last modified.",
				.IsValueType = True,
				.AccessModifier = AccessModifiers.ReadOnly,
				.DatabaseFillPriority = DatabasePropertyLoadPriority.FillPriority2,
				.TypeRef = "datetime"
			}
			schema.Add(vpi)

			' ConcurrencyId is required, defaults to 0 and is bounded to plus or minus
			' 999999999999.
			vpi = New CALNENIX.API.Core.LongValuePropertyInfo With {
				.Name = "ConcurrencyId",
				.ColumnName = "CONCURRENCY_ID",
				.Type = GetType(Long),
				.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty,
				.Caption = "Concurrency Id",
				.Description = "This value property displays the concurrency ID.",
				.IsValueType = True,
				.IsRequired = True,
				.DefaultValue = 0,
				.MinValue = -999999999999L,
				.MaxValue = 999999999999L,
				.AccessModifier = AccessModifiers.ReadOnly,
				.DatabaseFillPriority = DatabasePropertyLoadPriority.FillPriority1,
				.TypeRef = "CONCURRENCY_ID"
			}
			schema.Add(vpi)

			' DeferredCCAuthExpDate is an optional date with no default.
			vpi = New CALNENIX.API.Core.DateValuePropertyInfo With {
				.Name = "DeferredCCAuthExpDate",
				.ColumnName = "DEFERRED_CC_AUTH_EXP_DATE",
				.Type = GetType(Date),
				.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty,
				.Caption = "Deferred CC Auth Exp Date",
				.Description = "This value property displays the deferred credit card's authorization expiration date.",
				.IsValueType = True,
				.AccessModifier = AccessModifiers.ReadOnly,
				.DatabaseFillPriority = DatabasePropertyLoadPriority.FillPriority1,
				.TypeRef = "datetime"
			}
			schema.Add(vpi)

			' CreditCardFlag is optional and defaults to False.
			vpi = New CALNENIX.API.Core.BooleanValuePropertyInfo With {
				.Name = "CreditCardFlag",
				.ColumnName = "CREDIT_CARD_FLAG",
				.Type = GetType(Boolean),
				.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty,
				.Caption = "Credit Card Flag",
				.Description = "This value property allows for the setting of the credit card flag.",
				.IsValueType = True,
				.DefaultValue = False,
				.AccessModifier = AccessModifiers.ReadOnly,
				.DatabaseFillPriority = DatabasePropertyLoadPriority.FillPriority1,
				.TypeRef = "YES_NO"
			}
			schema.Add(vpi)

			' The four deferred and deposit amounts default to 0 and are not required. They
			' otherwise share the same range and AMOUNT type reference as BaseAmount.
			vpi = New CALNENIX.API.Core.DecimalValuePropertyInfo With {
				.Name = "BaseDeferredAmount",
				.ColumnName = "BASE_DEFERRED_AMOUNT",
				.Type = GetType(Decimal),
				.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty,
				.Caption = "Base Deferred Amount",
				.Description = "This value property displays the base deferred amount.",
				.IsValueType = True,
				.DefaultValue = 0,
				.MinValue = -9999999999999.99D,
				.MaxValue = 9999999999999.99D,
				.AccessModifier = AccessModifiers.ReadOnly,
				.DatabaseFillPriority = DatabasePropertyLoadPriority.FillPriority1,
				.TypeRef = "AMOUNT"
			}
			schema.Add(vpi)

			vpi = New CALNENIX.API.Core.DecimalValuePropertyInfo With {
				.Name = "ActualDeferredAmount",
				.ColumnName = "ACTUAL_DEFERRED_AMOUNT",
				.Type = GetType(Decimal),
				.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty,
				.Caption = "Receipt Deferred Amount",
				.Description = "This value property displays the actual deferred amount.",
				.IsValueType = True,
				.DefaultValue = 0,
				.MinValue = -9999999999999.99D,
				.MaxValue = 9999999999999.99D,
				.AccessModifier = AccessModifiers.ReadOnly,
				.DatabaseFillPriority = DatabasePropertyLoadPriority.FillPriority1,
				.TypeRef = "AMOUNT"
			}
			schema.Add(vpi)

			vpi = New CALNENIX.API.Core.DecimalValuePropertyInfo With {
				.Name = "BaseDepositAmount",
				.ColumnName = "BASE_DEPOSIT_AMOUNT",
				.Type = GetType(Decimal),
				.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty,
				.Caption = "Base Deposit Amount",
				.Description = "This value property displays the base deposit amount.",
				.IsValueType = True,
				.DefaultValue = 0,
				.MinValue = -9999999999999.99D,
				.MaxValue = 9999999999999.99D,
				.AccessModifier = AccessModifiers.ReadOnly,
				.DatabaseFillPriority = DatabasePropertyLoadPriority.FillPriority1,
				.TypeRef = "AMOUNT"
			}
			schema.Add(vpi)

			vpi = New CALNENIX.API.Core.DecimalValuePropertyInfo With {
				.Name = "ActualDepositAmount",
				.ColumnName = "ACTUAL_DEPOSIT_AMOUNT",
				.Type = GetType(Decimal),
				.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty,
				.Caption = "Receipt Deposit Amount",
				.Description = "This value property displays the actual deposit amount.",
				.IsValueType = True,
				.DefaultValue = 0,
				.MinValue = -9999999999999.99D,
				.MaxValue = 9999999999999.99D,
				.AccessModifier = AccessModifiers.ReadOnly,
				.DatabaseFillPriority = DatabasePropertyLoadPriority.FillPriority1,
				.TypeRef = "AMOUNT"
			}
			schema.Add(vpi)

			' NachaTraceNumber is a Long limited to 0 through 999999999999999, which is 15 nines.
			vpi = New CALNENIX.API.Core.LongValuePropertyInfo With {
				.Name = "NachaTraceNumber",
				.ColumnName = "NACHA_TRACE_NO",
				.Type = GetType(Long),
				.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty,
				.Caption = "Nacha Trace Number",
				.Description = "This value property displays the Nacha Trace number.",
				.IsValueType = True,
				.MinValue = 0L,
				.MaxValue = 999999999999999L,
				.AccessModifier = AccessModifiers.ReadOnly,
				.DatabaseFillPriority = DatabasePropertyLoadPriority.FillPriority1,
				.TypeRef = "numeric"
			}
			schema.Add(vpi)

			' PartialCCAccountNumber shares the 50-character CREDIT_CARD_NUMBER settings used by
			' CCReference.
			vpi = New CALNENIX.API.Core.StringValuePropertyInfo With {
				.Name = "PartialCCAccountNumber",
				.ColumnName = "PARTIAL_CC_ACCT_NO",
				.Type = GetType(String),
				.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty,
				.Caption = "Partial CC Account Number",
				.Description = "This value property displays the partial credit card account number.",
				.IsValueType = True,
				.MaxLength = 50,
				.AccessModifier = AccessModifiers.ReadOnly,
				.DatabaseFillPriority = DatabasePropertyLoadPriority.FillPriority1,
				.TypeRef = "CREDIT_CARD_NUMBER"
			}
			schema.Add(vpi)

			vpi = New CALNENIX.API.Core.StringValuePropertyInfo With {
				.Name = "OriginalCCReference",
				.ColumnName = "ORIGINAL_CC_REFERENCE",
				.Type = GetType(String),
				.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty,
				.Caption = "Original CC Reference",
				.Description = "This value property displays the original credit card reference number.",
				.IsValueType = True,
				.MaxLength = 50,
				.AccessModifier = AccessModifiers.ReadOnly,
				.DatabaseFillPriority = DatabasePropertyLoadPriority.FillPriority1,
				.TypeRef = "CREDIT_CARD_NUMBER"
			}
			schema.Add(vpi)

			' CCReferenceStartDigits and CCReferenceEndDigits are the only properties in this
			' schema flagged IsAvailableforAdvancedSearch.
			vpi = New CALNENIX.API.Core.StringValuePropertyInfo With {
				.Name = "CCReferenceStartDigits",
				.ColumnName = "CC_REFERENCE_START_DIGITS",
				.Type = GetType(String),
				.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty,
				.Caption = "CC Reference Start Digits",
				.Description = "This value property displays the credit card reference start digits.",
				.IsValueType = True,
				.MaxLength = 8000,
				.AccessModifier = AccessModifiers.ReadOnly,
				.DatabaseFillPriority = DatabasePropertyLoadPriority.FillPriority1,
				.TypeRef = "varchar",
				.IsAvailableforAdvancedSearch = True
			}
			schema.Add(vpi)

			vpi = New CALNENIX.API.Core.StringValuePropertyInfo With {
				.Name = "CCReferenceEndDigits",
				.ColumnName = "CC_REFERENCE_END_DIGITS",
				.Type = GetType(String),
				.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty,
				.Caption = "CC Reference End Digits",
				.Description = "This value property displays the credit card reference end digits.",
				.IsValueType = True,
				.MaxLength = 8000,
				.AccessModifier = AccessModifiers.ReadOnly,
				.DatabaseFillPriority = DatabasePropertyLoadPriority.FillPriority1,
				.TypeRef = "varchar",
				.IsAvailableforAdvancedSearch = True
			}
			schema.Add(vpi)

			' PresettledFlag reads the CC_SETTLED_FLAG column, so its property name and its column
			' name differ. Unlike the other Boolean flags, it sets neither DefaultValue nor
			' DatabaseFillPriority. Its type names are written unqualified and resolve through the
			' Imports at the top of the file.
			vpi = New BooleanValuePropertyInfo With {
				.Name = "PresettledFlag",
				.ColumnName = "CC_SETTLED_FLAG",
				.Type = GetType(Boolean),
				.PropertyType = PropertyTypeEnum.ValueProperty,
				.Caption = "Pre-Settled",
				.Description = "This value property displays 'Settled Credit Card Flag' of the batch",
				.IsValueType = True,
				.AccessModifier = AccessModifiers.ReadOnly,
				.TypeRef = "YES_NO"
			}
			schema.Add(vpi)

			' ReceiptTypeCode is a code property whose Type is ReceiptTypeList.
			Dim cpi As CALNENIX.API.Core.CodePropertyInfo
			cpi = New CALNENIX.API.Core.CodePropertyInfo With {
				.Name = "ReceiptTypeCode",
				.ColumnName = "RECEIPT_TYPE_CODE",
				.IsValueType = True,
				.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Code,
				.Type = GetType(CALNENIX.API.Core.ReceiptTypeList),
				.Caption = "Receipt Type Code",
				.Description = "This code property displays the Receipt Type code.",
				.DatabaseFillPriority = DatabasePropertyLoadPriority.FillPriority1,
				.IsRequired = True,
				.AccessModifier = AccessModifiers.ReadOnly
			}
			' Both ReceiptTypeCode parameters pass column names of this view, ORG_ID and
			' ORG_UNIT_ID, with the flag True. The ReceiptStatusCode parameters instead pass the
			' literal values "FAR" and "RECEIPT_STATUS" with the flag False.
			cpi.Parameters.Add(New CALNENIX.API.Core.CodeParameter("ORG_ID", "ORG_ID", True))
			cpi.Parameters.Add(New CALNENIX.API.Core.CodeParameter("ORG_UNIT_ID", "ORG_UNIT_ID", True))
			schema.Add(cpi)

			' ReceiptStatusCode resolves through AppCode and is parameterized by a subsystem and a
			' type.
			cpi = New CALNENIX.API.Core.CodePropertyInfo With {
				.Name = "ReceiptStatusCode",
				.ColumnName = "RECEIPT_STATUS_CODE",
				.IsValueType = True,
				.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Code,
				.Type = GetType(CALNENIX.API.Core.AppCode),
				.Caption = "Receipt Status Code",
				.Description = "This code property displays the Receipt Status code.",
				.DatabaseFillPriority = DatabasePropertyLoadPriority.FillPriority1,
				.IsRequired = True,
				.AccessModifier = AccessModifiers.ReadOnly
			}
			cpi.Parameters.Add(New CALNENIX.API.Core.CodeParameter("Subsystem", "FAR", False))
			cpi.Parameters.Add(New CALNENIX.API.Core.CodeParameter("Type", "RECEIPT_STATUS", False))
			schema.Add(cpi)

			' BillToCustomer links to at most one ICustomers entry, since MinOccurs is 0 and
			' MaxOccurs is 1. It matches this row's BillMasterCustomerId and BillSubCustomerId
			' against the customer's MasterCustomerId and SubCustomerId.
			lpi = New CALNENIX.API.Core.ListPropertyInfo With {
				.Name = "BillToCustomer",
				.Type = GetType(CALNENIX.API.CustomerInfo.ICustomer),
				.PropertyType = PropertyTypeEnum.DependentObject,
				.Caption = "Customer",
				.Description = "This list property displays the bill-to customer.",
				.IsValueType = False
			}
			lpi.Relationship.TargetCollectionInterface = GetType(CALNENIX.API.CustomerInfo.ICustomers)
			lpi.Relationship.MinOccurs = 0
			lpi.Relationship.MaxOccurs = 1
			' Both pairs carry the PropogateFromChild flag, and the relationship type is
			' ParentChild1ToOneAssociation.
			lpi.Relationship.Add(New CALNENIX.API.Core.RelationshipPair("BillMasterCustomerId", "MasterCustomerId", True, ValuePropogationFlags.PropogateFromChild))
			lpi.Relationship.Add(New CALNENIX.API.Core.RelationshipPair("BillSubCustomerId", "SubCustomerId", True, ValuePropogationFlags.PropogateFromChild))
			lpi.Relationship.RelationshipType = RelationshipTypeEnum.ParentChild1ToOneAssociation
			lpi.AccessModifier = AccessModifiers.ReadOnly
			schema.Add(lpi)

			' PayorCustomer uses the same shape as BillToCustomer. The difference is that it joins
			' on the receipt's own MasterCustomerId and SubCustomerId instead of the bill-to pair.
			lpi = New CALNENIX.API.Core.ListPropertyInfo With {
				.Name = "PayorCustomer",
				.Type = GetType(CALNENIX.API.CustomerInfo.ICustomer),
				.PropertyType = PropertyTypeEnum.DependentObject,
				.Caption = "Payor",
				.Description = "This list property displays the payor customer.",
				.IsValueType = False
			}
			lpi.Relationship.TargetCollectionInterface = GetType(CALNENIX.API.CustomerInfo.ICustomers)
			lpi.Relationship.MinOccurs = 0
			lpi.Relationship.MaxOccurs = 1
			lpi.Relationship.Add(New CALNENIX.API.Core.RelationshipPair("MasterCustomerId", "MasterCustomerId", True, ValuePropogationFlags.PropogateFromChild))
			lpi.Relationship.Add(New CALNENIX.API.Core.RelationshipPair("SubCustomerId", "SubCustomerId", True, ValuePropogationFlags.PropogateFromChild))
			lpi.Relationship.RelationshipType = RelationshipTypeEnum.ParentChild1ToOneAssociation
			lpi.AccessModifier = AccessModifiers.ReadOnly
			schema.Add(lpi)

			' ReceiptOrderlineInfo relates this receipt to an IAROrderlineSummaryViewList on
			' ReceiptNumber. It sets MaxOccurs to 0, where both customer links use 1, while
			' keeping the same relationship type.
			lpi = New CALNENIX.API.Core.ListPropertyInfo With {
				.Name = "ReceiptOrderlineInfo",
				.Type = GetType(CALNENIX.API.AccountingInfo.IAROrderlineSummaryViewList),
				.PropertyType = PropertyTypeEnum.DependentObject,
				.Caption = "Receipt Order Line Info",
				.Description = "This list property displays the order line information for the receipt.",
				.IsValueType = False
			}
			lpi.Relationship.TargetCollectionInterface = GetType(CALNENIX.API.AccountingInfo.IAROrderlineSummaryViewList)
			lpi.Relationship.MinOccurs = 0
			lpi.Relationship.MaxOccurs = 0
			lpi.Relationship.Add(New CALNENIX.API.Core.RelationshipPair("ReceiptNumber", "ReceiptNumber", True, ValuePropogationFlags.PropogateFromChild))
			lpi.Relationship.RelationshipType = RelationshipTypeEnum.ParentChild1ToOneAssociation
			lpi.AccessModifier = AccessModifiers.ReadOnly
			schema.Add(lpi)

			' The schema is registered only after every property has been added. An exception
			' while building any entry above therefore leaves nothing added to Schemas.
			Schemas.Add(schema)
		End Sub
#End Region

#Region "Methods"

		''' <summary>
		''' Shared, so it can be called without an instance. It resolves the concrete item type and
		''' searches it for a public static PropertyDescriptors method. FlattenHierarchy makes the
		''' search include static methods inherited from base types. If no such method exists,
		''' descriptors come from TypeDescriptor.GetProperties on that type. GetMethod by name
		''' throws AmbiguousMatchException if more than one matching overload is found.
		''' </summary>
		Public Shared Shadows Function PropertyDescriptors() As PropertyDescriptorCollection
			Dim objtype As Type = App.GetAPITypeForInterface(GetType(CALNENIX.API.AccountingInfo.IARReceiptView))
			Dim mi As MethodInfo = objtype.GetMethod("PropertyDescriptors", BindingFlags.Static Or BindingFlags.Public Or BindingFlags.FlattenHierarchy)
			If mi Is Nothing Then
				Return TypeDescriptor.GetProperties(objtype)
			Else
				' The found method is invoked with no target and no arguments, as a static method
				' takes neither. Its result must be a PropertyDescriptorCollection, or this CType
				' throws InvalidCastException.
				Return CType(mi.Invoke(Nothing, Nothing), PropertyDescriptorCollection)
			End If
		End Function

#End Region

	End Class
End Namespace
