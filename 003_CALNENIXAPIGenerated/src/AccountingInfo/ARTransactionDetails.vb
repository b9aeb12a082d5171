' Provides a typed collection of AR transaction detail records on top of BusinessObjectCollection,
' exposing them through the IARTransactionDetails and IARTransactionDetail interfaces.
' InitializeClass sets the collection name and resolves the concrete list and item types from
' their interfaces. InitializeSchema describes how each item property maps to a column of
' FAR_TXN_DETAIL, and it reads _ListInterface, so it depends on InitializeClass having run first.
' The four-argument Fill loads the collection by building a filter over the four key properties
' and then calling the base Fill. The typed Add, AddNew, CreateNew, Remove and Item members hand
' their work to the base class and cast to the item interface.
Imports System.ComponentModel
Imports System.Reflection
Imports CALNENIX.API.Core
Imports CALNENIX.API
Imports CALNENIX.Enumerations
Imports CALNENIX.API.GeneralLedgerInfo

Namespace AccountingInfo

	''' <summary>
	''' Collection class bound to the IARTransactionDetails interface; the Shadows members below
	''' hide the untyped base members so callers see IARTransactionDetail items.
	''' </summary>
	<Serializable(), _
	 Bindable(True), _
	 ListBindable(True), _
	 Description("A collection of ARTransactionDetail objects.")> _
	Public Class ARTransactionDetails
		Inherits BusinessObjectCollection
		Implements CALNENIX.API.AccountingInfo.IARTransactionDetails

#Region "Factory Methods and Constructors"

		''' <summary>
		''' Creates an empty collection with the base class defaults.
		''' </summary>
		Public Sub New()
			MyBase.New()
		End Sub

		''' <summary>
		''' Creates a collection scoped to an organization and an organization unit, both of which
		''' are passed straight to the base class.
		''' </summary>
		Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
			MyBase.New(OrgId, OrgUnitId)
		End Sub

		''' <summary>
		''' Creates a collection with a given name under a parent business object; the base class
		''' handles the link to the parent.
		''' </summary>
		Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
			MyBase.New(Name, ParentObject)
		End Sub

		''' <summary>
		''' Deserialization constructor required by the Serializable pattern; the base class
		''' restores all state from info and context.
		''' </summary>
		Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
			MyBase.new(info, context)
		End Sub

#End Region

#Region "Initialize"

		Protected Overrides Sub InitializeClass()
			' Only an empty name is replaced with the default, so a name that is already set is
			' kept.
			If Me.Name.Length = 0 Then Me.Name = "ARTransactionDetails"
			CALNENIXNamespace = 1
			_ListInterface = GetType(CALNENIX.API.AccountingInfo.IARTransactionDetails)
			' The concrete list type is looked up from the interface through Global.App rather
			' than named here, so it follows whatever mapping App holds.
			_ListType = [Global].App.GetAPITypeForInterface(_ListInterface)
			_ItemInterface = GetType(CALNENIX.API.AccountingInfo.IARTransactionDetail)
			' The item type is resolved the same way, which lets the base class create items
			' without this class naming a concrete type.
			_ItemType = [Global].App.GetAPITypeForInterface(_ItemInterface)

		End Sub

#End Region

#Region "Strong Type Accessors - State Management"

		Public Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.AccountingInfo.IARTransactionDetail Implements CALNENIX.API.AccountingInfo.IARTransactionDetails.Item
			Get
				' An index outside the range returns Nothing instead of throwing; with three
				' items, index 3 or -1 gives Nothing and index 2 gives the last item.
				If nIndex >= 0 And nIndex < Me.Items.Count Then
					' Reads through the base default indexer and casts the result to the item
					' interface.
					Return CType(Me(nIndex), CALNENIX.API.AccountingInfo.IARTransactionDetail)
				End If
				Return Nothing
			End Get
		End Property


#End Region

#Region "Properties"


#End Region

#Region "Methods"

		''' <summary>
		''' Loads the rows that match all four key values: transaction number, organization, account
		''' and function code.
		''' </summary>
		Public Overridable Overloads Sub Fill(ByVal ARTransactionNumber As Long, ByVal OrganizationId As String, ByVal Account As String, ByVal TransactionFunctionCode As String)
			' Clears constraints left by an earlier Fill so they do not combine with the new ones.
			Filter.Reset()
			'Add filter constraints
			Filter.Add("ARTransactionNumber", ARTransactionNumber)
			' These four filter names match the properties that InitializeSchema marks with
			' KeyPosition 1 to 4, so they must stay in step with the schema names.
			Filter.Add("OrganizationId", OrganizationId)
			Filter.Add("Account", Account)
			Filter.Add("TransactionFunctionCode", TransactionFunctionCode)
			'Fill collection
			Fill()
		End Sub

		''' <summary>
		''' Adds an existing item and returns the position it is expected to occupy.
		''' </summary>
		Public Shadows Function Add(ByVal Item As CALNENIX.API.AccountingInfo.IARTransactionDetail) As Integer Implements CALNENIX.API.AccountingInfo.IARTransactionDetails.Add
			MyBase.Add(Item)
			' The index comes from the count after the add, so it is the new item's position when
			' the base appends at the end; with two items already present, it returns 2.
			Return MyBase.Count - 1
		End Function

		Public Shadows Function AddNew() As CALNENIX.API.AccountingInfo.IARTransactionDetail Implements CALNENIX.API.AccountingInfo.IARTransactionDetails.AddNew
			' The base AddNew produces the item, and it is returned through the item interface.
			Return MyBase.AddNew()
		End Function

		Public Shadows Function CreateNew() As CALNENIX.API.AccountingInfo.IARTransactionDetail Implements CALNENIX.API.AccountingInfo.IARTransactionDetails.CreateNew
			' Unlike AddNew, this method does not itself add the created object to the collection.
			Dim o As IBusinessObject = MyBase.BaseCreateNew
			' Marks the object as new so that later handling can treat it as a record that has not
			' been stored yet.
			o.IsNewObjectFlag = True
			Return o
		End Function

		''' <summary>
		''' Removes through the base collection; the typed signature only limits what callers can
		''' pass.
		''' </summary>
		Public Shadows Sub Remove(ByVal Item As CALNENIX.API.AccountingInfo.IARTransactionDetail) Implements CALNENIX.API.AccountingInfo.IARTransactionDetails.Remove
			MyBase.Remove(Item)
		End Sub

#End Region

#Region "Schema"

		''' <summary>
		''' Builds the single schema that describes an item: its table, each property's column, its
		''' type, limits, key position and load priority. At the end the schema is registered in
		''' Schemas.
		''' </summary>
		Protected Overrides Sub InitializeSchema()

			'AR TRANSACTION DETAIL
			Dim Schema As ISchema = New Schema
			' The schema name is the list interface's full name, so _ListInterface must be set
			' before this runs.
			Schema.Name = _ListInterface.FullName
			Schema.ItemCaption = "AR Transaction Detail"

			'TABLE ATTRIBUTES
			Schema.TableName = "FAR_TXN_DETAIL"
			' Marks the mapping target as a table rather than another kind of database object.
			Schema.DatabaseObjectType = DatabaseObjectTypeEnum.Table

			'ARTransactionNumber
			Dim ARTransactionNumberPropertyInfo As New LongValuePropertyInfo
			' Key part 1 of 4. The range of plus or minus 999999999999 allows up to twelve digits.
			With ARTransactionNumberPropertyInfo
				.Name = "ARTransactionNumber"
				.ColumnName = "FAR_TXN_NO"
				.Type = GetType(Long)
				.PropertyType = PropertyTypeEnum.DataProperty
				.Caption = "Txn Number"
				.Description = "This value property displays the AR transaction number."
				.IsValueType = True
				.IsRequired = True
				.KeyPosition = 1
				.DatabaseFillPriority = DatabasePropertyLoadPriority.Highest
				.MinValue = -999999999999
				.MaxValue = 999999999999
				.AccessModifier = AccessModifiers.ReadOnly
				.TypeRef = "NUMERIC_ID"
			End With
			Schema.Add(ARTransactionNumberPropertyInfo)

			'OrganizationId
			Dim OrganizationIdPropertyInfo As New StringValuePropertyInfo
			' Key part 2. At most 8 characters, with the AllCaps rule applied.
			With OrganizationIdPropertyInfo
				.Name = "OrganizationId"
				.ColumnName = "ORG_ID"
				.Type = GetType(String)
				.PropertyType = PropertyTypeEnum.DataProperty
				.Caption = "Organization"
				.Description = "This value property displays the organization's ID."
				.IsValueType = True
				.IsRequired = True
				.KeyPosition = 2
				.DatabaseFillPriority = DatabasePropertyLoadPriority.Highest
				.MaxLength = 8
				.Capitalization = CapitalizationRuleEnum.AllCaps
				.AccessModifier = AccessModifiers.ReadOnly
				.TypeRef = "ORG"
			End With
			Schema.Add(OrganizationIdPropertyInfo)

			'Account
			Dim AccountPropertyInfo As New StringValuePropertyInfo
			' Key part 3, up to 32 characters; unlike the organization id, it has no
			' capitalization rule.
			With AccountPropertyInfo
				.Name = "Account"
				.ColumnName = "ACCOUNT"
				.Type = GetType(String)
				.PropertyType = PropertyTypeEnum.DataProperty
				.Caption = "GL Account"
				.Description = "This value property displays the GLL account number."
				.IsValueType = True
				.IsRequired = True
				.KeyPosition = 3
				.DatabaseFillPriority = DatabasePropertyLoadPriority.Highest
				.MaxLength = 32
				.AccessModifier = AccessModifiers.ReadOnly
				.TypeRef = "ACCOUNT_NO"
			End With
			Schema.Add(AccountPropertyInfo)

			'TransactionFunctionCode
			Dim TransactionFunctionCodePropertyInfo As New StringValuePropertyInfo
			' Key part 4, up to 8 characters.
			With TransactionFunctionCodePropertyInfo
				.Name = "TransactionFunctionCode"
				.ColumnName = "TXN_FUNCTION_CODE"
				.Type = GetType(String)
				.PropertyType = PropertyTypeEnum.DataProperty
				.Caption = "Txn Function"
				.Description = "This value property displays the transaction function code."
				.IsValueType = True
				.IsRequired = True
				.KeyPosition = 4
				.DatabaseFillPriority = DatabasePropertyLoadPriority.Highest
				.MaxLength = 8
				.AccessModifier = AccessModifiers.ReadOnly
				.TypeRef = "varchar"
			End With
			Schema.Add(TransactionFunctionCodePropertyInfo)

			'OrderNumber
			Dim OrderNumberPropertyInfo As New StringValuePropertyInfo
			' Required but not part of the key. The value has at most 10 characters, with right
			' padding using the character 0 and the prefix 1; StringValuePropertyInfo applies
			' these settings.
			With OrderNumberPropertyInfo
				.Name = "OrderNumber"
				.ColumnName = "ORDER_NO"
				.Type = GetType(String)
				.PropertyType = PropertyTypeEnum.DataProperty
				.Caption = "Order Number"
				.Description = "This value property displays the order number."
				.IsValueType = True
				.IsRequired = True
				.DatabaseFillPriority = DatabasePropertyLoadPriority.Highest
				.MaxLength = 10
				.PaddingDirection = StringPaddingDirectionEnum.Right
				.PaddingCharacter = "0"c
				.PaddingPrefix = "1"
				.AccessModifier = AccessModifiers.ReadOnly
				.TypeRef = "ORDER_NO"
			End With
			Schema.Add(OrderNumberPropertyInfo)

			'OrderLineNumber
			Dim OrderLineNumberPropertyInfo As New IntegerValuePropertyInfo
			' Starts at 0 and is limited to the range -999 to 999, which is at most three digits.
			With OrderLineNumberPropertyInfo
				.Name = "OrderLineNumber"
				.ColumnName = "ORDER_LINE_NO"
				.Type = GetType(Integer)
				.PropertyType = PropertyTypeEnum.DataProperty
				.Caption = "Line"
				.Description = "This value property displays the order line number."
				.IsValueType = True
				.IsRequired = True
				.DatabaseFillPriority = DatabasePropertyLoadPriority.Highest
				.DefaultValue = 0
				.MinValue = -999
				.MaxValue = 999
				.AccessModifier = AccessModifiers.ReadOnly
				.TypeRef = "numeric"
			End With
			Schema.Add(OrderLineNumberPropertyInfo)

			'CompanyNumber
			Dim CompanyNumberPropertyInfo As New StringValuePropertyInfo
			' Company number, required and not in the key, at most 5 characters.
			With CompanyNumberPropertyInfo
				.Name = "CompanyNumber"
				.ColumnName = "COMPANY_NUMBER"
				.Type = GetType(String)
				.PropertyType = PropertyTypeEnum.DataProperty
				.Caption = "Company"
				.Description = "This value property displays the company number."
				.IsValueType = True
				.IsRequired = True
				.DatabaseFillPriority = DatabasePropertyLoadPriority.Highest
				.MaxLength = 5
				.AccessModifier = AccessModifiers.ReadOnly
				.TypeRef = "COMPANY_NUMBER"
			End With
			Schema.Add(CompanyNumberPropertyInfo)

			'BaseAmount
			Dim BaseAmountPropertyInfo As New DecimalValuePropertyInfo
			' The range allows thirteen integer digits and two decimal places.
			With BaseAmountPropertyInfo
				.Name = "BaseAmount"
				.ColumnName = "BASE_AMOUNT"
				.Type = GetType(Decimal)
				.PropertyType = PropertyTypeEnum.DataProperty
				.Caption = "Base Amount"
				.Description = "This value property displays the base amount."
				.IsValueType = True
				.IsRequired = True
				.DatabaseFillPriority = DatabasePropertyLoadPriority.Highest
				.MinValue = -9999999999999.99D
				.MaxValue = 9999999999999.99D
				.AccessModifier = AccessModifiers.ReadOnly
				.TypeRef = "AMOUNT"
			End With
			Schema.Add(BaseAmountPropertyInfo)

			'IntercompanyGLTransactionNumber
			Dim IntercompanyGLTransactionNumberPropertyInfo As New LongValuePropertyInfo
			' Not required and loaded at Low priority, unlike the eight required properties above,
			' which all use Highest.
			With IntercompanyGLTransactionNumberPropertyInfo
				.Name = "IntercompanyGLTransactionNumber"
				.ColumnName = "INTERCOMPANY_GL_TXN_NO"
				.Type = GetType(Long)
				.PropertyType = PropertyTypeEnum.DataProperty
				.Caption = "Intercompany GL Txn Number"
				.Description = "This value property displays the intercompany GL transaction number."
				.IsValueType = True
				.DatabaseFillPriority = DatabasePropertyLoadPriority.Low
				.MinValue = -999999999999
				.MaxValue = 999999999999
				.AccessModifier = AccessModifiers.ReadOnly
				.TypeRef = "NUMERIC_ID"
			End With
			Schema.Add(IntercompanyGLTransactionNumberPropertyInfo)

			'IntercompanyGLXrate
			Dim IntercompanyGLXratePropertyInfo As New DecimalValuePropertyInfo
			' The rate range of plus or minus 9999999999.99 is narrower than the amount range: ten
			' integer digits and two decimal places.
			With IntercompanyGLXratePropertyInfo
				.Name = "IntercompanyGLXrate"
				.ColumnName = "INTERCOMPANY_GL_XRATE"
				.Type = GetType(Decimal)
				.PropertyType = PropertyTypeEnum.DataProperty
				.Caption = "Intercompany GL Exchange Rate"
				.Description = "This value property displays the intercompany GL exchange rate."
				.IsValueType = True
				.DatabaseFillPriority = DatabasePropertyLoadPriority.Low
				.MinValue = -9999999999.99D
				.MaxValue = 9999999999.99D
				.AccessModifier = AccessModifiers.ReadOnly
				.TypeRef = "PRICE"
			End With
			Schema.Add(IntercompanyGLXratePropertyInfo)

			'ConsolidatedGLTransactionNumber
			Dim ConsolidatedGLTransactionNumberPropertyInfo As New LongValuePropertyInfo
			' Same limits and load priority as the intercompany transaction number.
			With ConsolidatedGLTransactionNumberPropertyInfo
				.Name = "ConsolidatedGLTransactionNumber"
				.ColumnName = "CONSOLIDATED_GL_TXN_NO"
				.Type = GetType(Long)
				.PropertyType = PropertyTypeEnum.DataProperty
				.Caption = "Consolidated GL Txn Number"
				.Description = "This value property displays the consolidated GL transaction number."
				.IsValueType = True
				.DatabaseFillPriority = DatabasePropertyLoadPriority.Low
				.MinValue = -999999999999
				.MaxValue = 999999999999
				.AccessModifier = AccessModifiers.ReadOnly
				.TypeRef = "NUMERIC_ID"
			End With
			Schema.Add(ConsolidatedGLTransactionNumberPropertyInfo)

			'ConsolidatedGLXrate
			Dim ConsolidatedGLXratePropertyInfo As New DecimalValuePropertyInfo
			' Same range as the intercompany rate.
			With ConsolidatedGLXratePropertyInfo
				.Name = "ConsolidatedGLXrate"
				.ColumnName = "CONSOLIDATED_GL_XRATE"
				.Type = GetType(Decimal)
				.PropertyType = PropertyTypeEnum.DataProperty
				.Caption = "Consolidated GL Exchange Rate"
				.Description = "This value property displays the consolidated GL exchange rate."
				.IsValueType = True
				.DatabaseFillPriority = DatabasePropertyLoadPriority.Low
				.MinValue = -9999999999.99D
				.MaxValue = 9999999999.99D
				.AccessModifier = AccessModifiers.ReadOnly
				.TypeRef = "PRICE"
			End With
			Schema.Add(ConsolidatedGLXratePropertyInfo)

			'AddedBy
			Dim AddedByPropertyInfo As New StringValuePropertyInfo
			' User id of the person who added the record, at most 20 characters, with the AllCaps
			' rule.
			With AddedByPropertyInfo
				.Name = "AddedBy"
				.ColumnName = "ADDOPER"
				.Type = GetType(String)
				.PropertyType = PropertyTypeEnum.DataProperty
				.Caption = "Added by"
				.Description = "This value property displays the name of the person who added the record."
				.IsValueType = True
				.DatabaseFillPriority = DatabasePropertyLoadPriority.Low
				.MaxLength = 20
				.Capitalization = CapitalizationRuleEnum.AllCaps
				.AccessModifier = AccessModifiers.ReadOnly
				.TypeRef = "USER_ID"
			End With
			Schema.Add(AddedByPropertyInfo)

			'AddedOn
			Dim AddedOnPropertyInfo As New DateValuePropertyInfo
			' The date has no range or length limits set, only its column and a Low load priority.
			With AddedOnPropertyInfo
				.Name = "AddedOn"
				.ColumnName = "ADDDATE"
				.Type = GetType(Date)
				.PropertyType = PropertyTypeEnum.DataProperty
				.Caption = "Added on"
				.Description = "This value property displays the date the record was added."
				.IsValueType = True
				.DatabaseFillPriority = DatabasePropertyLoadPriority.Low
				.AccessModifier = AccessModifiers.ReadOnly
				.TypeRef = "datetime"
			End With
			Schema.Add(AddedOnPropertyInfo)

			'IntercompanyGLCurrency
			Dim IntercompanyGLCurrencyPropertyInfo As New CodePropertyInfo
			' Code property of type AppCode. The Subsystem and Type parameters select which set of
			' codes is valid for this column.
			With IntercompanyGLCurrencyPropertyInfo
				.Name = "IntercompanyGLCurrency"
				.ColumnName = "INTERCOMPANY_GL_CURRENCY"
				.IsValueType = True
				.PropertyType = PropertyTypeEnum.CodeProperty
				.Type = GetType(AppCode)
				.Caption = "Intercompany GL Currency"
				.Description = "This code property displays the Intercompany GL Currency codes."
				.DatabaseFillPriority = DatabasePropertyLoadPriority.Low
				.AccessModifier = AccessModifiers.ReadOnly
				.Parameters.Add(New CodeParameter("Subsystem", "FAR", False))
				.Parameters.Add(New CodeParameter("Type", "INTERCOMPANY_GL_CURRENCY", False))
			End With
			Schema.Add(IntercompanyGLCurrencyPropertyInfo)

			'ConsolidatedGLCurrency
			Dim ConsolidatedGLCurrencyPropertyInfo As New CodePropertyInfo
			' Same setup as the intercompany currency, but with its own code Type value.
			With ConsolidatedGLCurrencyPropertyInfo
				.Name = "ConsolidatedGLCurrency"
				.ColumnName = "CONSOLIDATED_GL_CURRENCY"
				.IsValueType = True
				.PropertyType = PropertyTypeEnum.CodeProperty
				.Type = GetType(AppCode)
				.Caption = "Consolidated GL Currency"
				.Description = "This code property displays the Consolidated GL Currency codes."
				.DatabaseFillPriority = DatabasePropertyLoadPriority.Low
				.AccessModifier = AccessModifiers.ReadOnly
				.Parameters.Add(New CodeParameter("Subsystem", "FAR", False))
				.Parameters.Add(New CodeParameter("Type", "CONSOLIDATED_GL_CURRENCY", False))
			End With
			Schema.Add(ConsolidatedGLCurrencyPropertyInfo)

			'AccountInfo
			Dim AccountInfoPropertyInfo As New ListPropertyInfo
			' List property with no column. It links each detail to at most one GL account master
			' by matching Account and OrganizationId, and it is declared as a composition.
			With AccountInfoPropertyInfo
				.Name = "AccountInfo"
				.Type = GetType(CALNENIX.API.GeneralLedgerInfo.IGLAccountMaster)
				.PropertyType = PropertyTypeEnum.ListProperty
				.Caption = "Account Info"
				.Description = "This list property displays the account's information."
				.IsValueType = False
				.Relationship.TargetCollectionInterface = GetType(CALNENIX.API.GeneralLedgerInfo.IGLAccountMasters)
				.Relationship.MinOccurs = 0
				.Relationship.MaxOccurs = 1
				.Relationship.Add(New RelationshipPair("Account", "Account", True))
				.Relationship.Add(New RelationshipPair("OrganizationId", "OrganizationId", True))
				.Relationship.RelationshipType = RelationshipTypeEnum.Composition
				.AccessModifier = AccessModifiers.ReadOnly
			End With
			Schema.Add(AccountInfoPropertyInfo)

			'AccountDescription
			Dim AccountDescriptionPropertyInfo As New StringValuePropertyInfo
			' Has no ColumnName and no load priority, so this schema does not read it from
			' FAR_TXN_DETAIL.
			With AccountDescriptionPropertyInfo
				.Name = "AccountDescription"
				.Type = GetType(String)
				.PropertyType = PropertyTypeEnum.DataProperty
				.Caption = "Account Description"
				.Description = "This transient property displays the account description."
				.IsValueType = True
				.AccessModifier = AccessModifiers.ReadOnly
			End With
			Schema.Add(AccountDescriptionPropertyInfo)

			' The schema takes effect only once it is added here; a property added to Schema after
			' this line would still belong to it, because the same object is registered.
			Schemas.Add(Schema)

		End Sub


#End Region

#Region "Property Descriptors"

		''' <summary>
		''' Returns the property descriptors of the concrete item type resolved from
		''' IARTransactionDetail. If that type has a public static PropertyDescriptors method,
		''' inherited ones included through FlattenHierarchy, the method is called with no
		''' arguments. Otherwise the standard TypeDescriptor properties of the type are returned.
		''' </summary>
		Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection
			Dim method As MethodInfo
			Dim Type As Type = [Global].App.GetAPITypeForInterface(GetType(CALNENIX.API.AccountingInfo.IARTransactionDetail))
			method = Type.GetMethod("PropertyDescriptors", BindingFlags.Static Or BindingFlags.Public Or BindingFlags.FlattenHierarchy)
			' Falls back to reflection over the type when it does not define its own descriptor
			' method.
			If method Is Nothing Then Return TypeDescriptor.GetProperties(Type)
			' Nothing is passed as the target because the method is static.
			Return CType(method.Invoke(Nothing, Nothing), PropertyDescriptorCollection)
		End Function

#End Region

	End Class

End Namespace
