' Provides a typed collection of exhibition space credit records on top of
' BusinessObjectCollection, bindable to lists and serializable. InitializeClass names the
' collection and resolves the concrete list and item classes from their interfaces through
' App.GetAPITypeForInterface. InitializeSchema then describes the XBT_SPACE_CREDIT table: each
' property's column, limits, casing and padding, the code lookup for ActionCode, and an optional
' association to one order detail line. It reads _ListInterface for the schema name, so
' InitializeClass must have run before it. The typed Item, Add, AddNew, CreateNew and Remove
' members cast between the item interface and IBusinessObject and hand the work to the base class,
' while Fill(Long) narrows loading to one key.
Imports System.ComponentModel
Imports System.Runtime.Serialization
Imports CALNENIX.API.Core
Imports CALNENIX.Enumerations

Namespace ExhibitionInfo
''' <summary>
''' ListBindable and Bindable let data-binding consumers treat the collection as a list source;
''' Serializable lets the formatter rebuild it through the SerializationInfo constructor below.
''' </summary>
<Serializable(), _
ComponentModel.ListBindable(True), _
ComponentModel.Bindable(True), _
ComponentModel.Description("A collection of ExhibitionSpaceCredit objects.")> _
Public Class ExhibitionSpaceCredits
	Inherits BusinessObjectCollection
	Implements CALNENIX.API.ExhibitionInfo.IExhibitionSpaceCredits

#Region "   Constructors"

	'''<exclude />
	Public Sub New()

		' All setup is left to the base constructor.
		MyBase.New()

	End Sub

	''' <summary>
	''' Creates a new ExhibitionSpaceCredits instance for the specified organization and organization unit.
	''' </summary>
	Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)

		' The organization and unit pair goes straight to the base, which owns how it scopes the
		' collection.
		MyBase.New(OrgId, OrgUnitId)

	End Sub

	''' <summary>
	''' Builds the collection as a named member of a parent business object; a name supplied here is
	''' kept by InitializeClass instead of the default.
	''' </summary>
	Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)

		MyBase.New(Name, ParentObject)

	End Sub

	''' <summary>
	''' Deserialization constructor; the base restores all state from info and context.
	''' </summary>
	Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)

		MyBase.New(info, context)

	End Sub

#End Region

#Region " Schema "

	''' <summary>
	''' Sets the identity and types the schema and typed accessors depend on; _ListInterface must be
	''' assigned here before InitializeSchema reads its FullName.
	''' </summary>
	Protected Overrides Sub InitializeClass()

		' Only an empty name is replaced, so a name given through the Name/ParentObject
		' constructor survives.
		If Name.Length = 0 Then
			'Assign the default collection name 
			Name = "ExhibitionSpaceCredits"
		End If

		'Set general class properties
		CALNENIXNamespace = CALNENIX.Enumerations.NamespaceEnum.ExhibitionInfo
		' Its full name becomes the schema name in InitializeSchema.
		_ListInterface = GetType(CALNENIX.API.ExhibitionInfo.IExhibitionSpaceCredits)
		' The concrete list class is looked up from the interface rather than named directly.
		_ListType = App.GetAPITypeForInterface(_ListInterface)

		'Set the class type for the collection items.
		_ItemInterface = GetType(CALNENIX.API.ExhibitionInfo.IExhibitionSpaceCredit)
		' The concrete item class is resolved the same way from the item interface.
		_ItemType = App.GetAPITypeForInterface(_ItemInterface)

	End Sub

	''' <summary>
	''' Standard property accessor which returns project specific types derived from CALNENIX2Collection base type
	''' </summary>
	Public Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.ExhibitionInfo.IExhibitionSpaceCredit Implements CALNENIX.API.ExhibitionInfo.IExhibitionSpaceCredits.Item
		Get
			' An index outside 0 to Count-1 yields Nothing instead of an exception; with three
			' items, indexes -1 and 3 both return Nothing.
			If nIndex >= 0 And nIndex < Me.Items.Count Then
				' The base item is cast to the item interface, so callers get typed access without
				' casting.
				Return CType(MyBase.Item(nIndex), CALNENIX.API.ExhibitionInfo.IExhibitionSpaceCredit)
			End If
			Return Nothing
		End Get
	End Property

	''' <summary>
	''' Loads only the record whose key matches the given id.
	''' </summary>
	Public Overridable Overloads Sub Fill(ByVal ExhibitionSpaceCreditId As Long)

		'Filter by ExhibitionSpaceCreditId
		Filter.Reset()
		' Reset comes first so no earlier criteria combine with this key; the id travels as text,
		' so 42 becomes "42".
		Filter.Add("ExhibitionSpaceCreditId", CStr(ExhibitionSpaceCreditId))
		' The parameterless Fill loads using the filter just set.
		Fill()

	End Sub

	''' <summary>
	''' Adds a ExhibitionSpaceCredit object to the collection.
	''' </summary>
	''' <param name="Item">Specify the ExhibitionSpaceCredit to be added.</param>
	Overloads Function Add(ByVal Item As CALNENIX.API.ExhibitionInfo.IExhibitionSpaceCredit) As Integer

		' The item is passed to the base as IBusinessObject, and the reported index is Count - 1
		' after the add, so adding to an empty collection returns 0.
		Call MyBase.Add(CType(Item, IBusinessObject))
		Add = Count - 1

	End Function

	''' <summary>
	''' Adds a new ExhibitionSpaceCredit to the collection.
	''' </summary>
	''' <exclude>
	''' Overloaded. Not intended for use from remobjects service interface.
	''' </exclude>
	Overloads Function AddNew() As CALNENIX.API.ExhibitionInfo.IExhibitionSpaceCredit

		' The base creates the new item and this overload only narrows its type.
		Return CType(MyBase.AddNew(), CALNENIX.API.ExhibitionInfo.IExhibitionSpaceCredit)

	End Function

	''' <summary>
	''' Creates a new instance of a ExhibitionSpaceCredit
	''' </summary>
	Shadows Function CreateNew() As CALNENIX.API.ExhibitionInfo.IExhibitionSpaceCredit

		' Held as IBusinessObject so the flag can be set before the typed cast.
		Dim Obj As IBusinessObject

		Obj = MyBase.BaseCreateNew()
		' The object is flagged as new before it is returned.
		Obj.IsNewObjectFlag = True

		Return CType(Obj, CALNENIX.API.ExhibitionInfo.IExhibitionSpaceCredit)

	End Function

	Public Overloads Sub Remove(ByVal Item As CALNENIX.API.ExhibitionInfo.IExhibitionSpaceCredit)

		' The typed item is widened to IBusinessObject for the base removal.
		MyBase.Remove(CType(Item, IBusinessObject))

	End Sub

	''' <summary>
	''' Initialize this collection's schema.
	''' </summary>
	Protected Overrides Sub InitializeSchema()

		'Add a new schema and point to the schema in the base collection
		Dim CurSchema As ISchema = New Schema
		' Reused for each property block below, each one added to the schema before the variable
		' is reassigned.
		Dim CurPropInfo As PropertyInfo
		' Reading FullName here relies on InitializeClass having set _ListInterface.
		Dim ListInterfaceName As String = Me._ListInterface.FullName

		' The schema is keyed by the list interface's full name.
		CurSchema.Name = ListInterfaceName
		CurSchema.ItemCaption = "Exhibition Space Credit"
		CurSchema.TableName = "XBT_SPACE_CREDIT"
		' The schema maps to a table, XBT_SPACE_CREDIT, rather than another database object type.
		CurSchema.DatabaseObjectType = DatabaseObjectTypeEnum.Table

		'------------------------------------------------------------------------
		' Add schema properties
		'------------------------------------------------------------------------
		CurPropInfo = New LongValuePropertyInfo
		' The record key; it is the only property given a KeyPosition, so the key has one column.
		With CType(CurPropInfo, LongValuePropertyInfo)
			.Name = "ExhibitionSpaceCreditId"
			.ColumnName = "XBT_SPACE_CREDIT_ID"
			.Type = GetType(Long)
			.PropertyType = PropertyTypeEnum.Value
			.Caption = "Space Credit ID"
			.Description = "This value property displays the space credit ID."
			.IsValueType = True
			' Auto-numbered and required, limited to 0 through twelve nines.
			.IsAutoNumbered = True
			.IsRequired = True
			.KeyPosition = 1
			.MinValue = 0
			.MaxValue = 999999999999
			.AccessModifier = AccessModifiers.Private
			.TypeRef = "NUMERIC_ID"
		End With
		CurSchema.Add(CurPropInfo)

		CurPropInfo = New StringValuePropertyInfo
		With CType(CurPropInfo, StringValuePropertyInfo)
			' Stored upper-case, at most 8 characters.
			.Name = "OrganizationId"
			.ColumnName = "ORG_ID"
			.Type = GetType(String)
			.PropertyType = PropertyTypeEnum.Value
			.Caption = "Organization"
			.Description = "This value property displays the organization ID."
			.IsValueType = True
			.IsRequired = True
			.MaxLength = 8
			.Capitalization = CapitalizationRuleEnum.Upper
			.AccessModifier = AccessModifiers.Private
			.TypeRef = "ORG"
		End With
		CurSchema.Add(CurPropInfo)

		CurPropInfo = New StringValuePropertyInfo
		With CType(CurPropInfo, StringValuePropertyInfo)
			' Follows the same rules as OrganizationId and shares its ORG type reference.
			.Name = "OrganizationUnitId"
			.ColumnName = "ORG_UNIT_ID"
			.Type = GetType(String)
			.PropertyType = PropertyTypeEnum.Value
			.Caption = "Org Unit"
			.Description = "This value property displays the Org Unit ID."
			.IsValueType = True
			.IsRequired = True
			.MaxLength = 8
			.Capitalization = CapitalizationRuleEnum.Upper
			.AccessModifier = AccessModifiers.Private
			.TypeRef = "ORG"
		End With
		CurSchema.Add(CurPropInfo)

		CurPropInfo = New StringValuePropertyInfo
		With CType(CurPropInfo, StringValuePropertyInfo)
			.Name = "MasterCustomerId"
			.ColumnName = "MASTER_CUSTOMER_ID"
			.Type = GetType(String)
			.PropertyType = PropertyTypeEnum.Value
			.Caption = "Exhibitor ID"
			.Description = "This value property displays the exhibitor's customer ID."
			.IsValueType = True
			.IsRequired = True
			' Length comes from the runtime customer ID length parameter rather than a fixed
			' number.
			.MaxLength = App.ApplicationRuntimeParameters.CustomerIDLength
			.Capitalization = CapitalizationRuleEnum.Upper
			' Left padding with "0" and an empty prefix.
			.PaddingDirection = StringPaddingDirectionEnum.Left
			.PaddingCharacter = CChar("0")
			.PaddingPrefix = ""
			.AccessModifier = AccessModifiers.Private
			.TypeRef = "CUSTOMER_ID"
		End With
		CurSchema.Add(CurPropInfo)

		CurPropInfo = New IntegerValuePropertyInfo
		With CType(CurPropInfo, IntegerValuePropertyInfo)
			' Sub ID is limited to 0 through 999.
			.Name = "SubCustomerId"
			.ColumnName = "SUB_CUSTOMER_ID"
			.Type = GetType(Integer)
			.PropertyType = PropertyTypeEnum.Value
			.Caption = "Sub ID"
			.Description = "This value property displays the exhibitor's subcustomer ID."
			.IsValueType = True
			.IsRequired = True
			.MinValue = 0
			.MaxValue = 999
			.AccessModifier = AccessModifiers.Private
			.TypeRef = "SUB_SEQUENCE"
		End With
		CurSchema.Add(CurPropInfo)

		CurPropInfo = New StringValuePropertyInfo
		With CType(CurPropInfo, StringValuePropertyInfo)
			.Name = "OrderNumber"
			.ColumnName = "ORDER_NO"
			.Type = GetType(String)
			.PropertyType = PropertyTypeEnum.Value
			.Caption = "Order Number"
			.Description = "This value property displays the order number."
			.IsValueType = True
			.IsRequired = True
			' Ten characters at most, left padded with "0" and using "1" as the padding prefix.
			.MaxLength = 10
			.PaddingDirection = StringPaddingDirectionEnum.Left
			.PaddingCharacter = CChar("0")
			.PaddingPrefix = "1"
			.AccessModifier = AccessModifiers.Private
			.TypeRef = "ORDER_NO"
		End With
		CurSchema.Add(CurPropInfo)

		CurPropInfo = New IntegerValuePropertyInfo
		With CType(CurPropInfo, IntegerValuePropertyInfo)
			.Name = "OrderLineNumber"
			.ColumnName = "ORDER_LINE_NO"
			.Type = GetType(Integer)
			.PropertyType = PropertyTypeEnum.Value
			.Caption = "Line"
			.Description = "This value property displays the order line number."
			.IsValueType = True
			.IsRequired = True
			' Negative line numbers are allowed, so the range runs -999 to 999.
			.MinValue = -999
			.MaxValue = 999
			.AccessModifier = AccessModifiers.Private
			.TypeRef = "numeric"
		End With
		CurSchema.Add(CurPropInfo)

		CurPropInfo = New StringValuePropertyInfo
		With CType(CurPropInfo, StringValuePropertyInfo)
			.Name = "ShowCode"
			.ColumnName = "SHOW_CODE"
			.Type = GetType(String)
			.PropertyType = PropertyTypeEnum.Value
			.Caption = "Exhibition"
			.Description = "This value property displays the show code."
			.IsValueType = True
			.IsRequired = True
			.MaxLength = 24
			.AccessModifier = AccessModifiers.Private
			.TypeRef = "PRODUCT_CODE"
		End With
		CurSchema.Add(CurPropInfo)

		CurPropInfo = New StringValuePropertyInfo
		With CType(CurPropInfo, StringValuePropertyInfo)
			' Uses the same length, padding and prefix as OrderNumber, since the LinkedOrderDetail
			' relationship pairs it with the order detail's OrderNumber.
			.Name = "LinkedOrderNumber"
			.ColumnName = "LINKED_ORDER_NO"
			.Type = GetType(String)
			.PropertyType = PropertyTypeEnum.Value
			.Caption = "Linked Order Number"
			.Description = "This list property displays the linked product's order number."
			.IsValueType = True
			.IsRequired = True
			.MaxLength = 10
			.PaddingDirection = StringPaddingDirectionEnum.Left
			.PaddingCharacter = CChar("0")
			.PaddingPrefix = "1"
			.AccessModifier = AccessModifiers.Private
			.TypeRef = "ORDER_NO"
		End With
		CurSchema.Add(CurPropInfo)

		CurPropInfo = New IntegerValuePropertyInfo
		With CType(CurPropInfo, IntegerValuePropertyInfo)
			' Same -999 to 999 range as OrderLineNumber, which it is paired with in the
			' relationship.
			.Name = "LinkedOrderLineNumber"
			.ColumnName = "LINKED_ORDER_LINE_NO"
			.Type = GetType(Integer)
			.PropertyType = PropertyTypeEnum.Value
			.Caption = "Linked Line"
			.Description = "This value property displays the linked product's order line number."
			.IsValueType = True
			.IsRequired = True
			.MinValue = -999
			.MaxValue = 999
			.AccessModifier = AccessModifiers.Private
			.TypeRef = "numeric"
		End With
		CurSchema.Add(CurPropInfo)

		CurPropInfo = New StringValuePropertyInfo
		With CType(CurPropInfo, StringValuePropertyInfo)
			' Same 24-character limit and PRODUCT_CODE type as ShowCode.
			.Name = "LinkedShowCode"
			.ColumnName = "LINKED_SHOW_CODE"
			.Type = GetType(String)
			.PropertyType = PropertyTypeEnum.Value
			.Caption = "Linked Exhibition"
			.Description = "This value property displays the linked product's show code."
			.IsValueType = True
			.IsRequired = True
			.MaxLength = 24
			.AccessModifier = AccessModifiers.Private
			.TypeRef = "PRODUCT_CODE"
		End With
		CurSchema.Add(CurPropInfo)

		CurPropInfo = New DecimalValuePropertyInfo
		With CType(CurPropInfo, DecimalValuePropertyInfo)
			.Name = "CreditAmount"
			.ColumnName = "CREDIT_AMOUNT"
			.Type = GetType(Decimal)
			.PropertyType = PropertyTypeEnum.Value
			.Caption = "Credit Amount"
			.Description = "This value property displays teh credit amount."
			.IsValueType = True
			.IsRequired = True
			' Required on insert but read-only on update, so a stored credit amount cannot be
			' changed afterwards.
			.IsReadOnly.OnUpdate = True
			' CDec on string literals sets bounds of plus or minus 9999999999999.99, two decimal
			' places.
			.MinValue = CDec("-9999999999999.99")
			.MaxValue = CDec("9999999999999.99")
			.AccessModifier = AccessModifiers.Private
			.TypeRef = "AMOUNT"
		End With
		CurSchema.Add(CurPropInfo)

		CurPropInfo = New DateValuePropertyInfo
		With CType(CurPropInfo, DateValuePropertyInfo)
			.Name = "TransactionDate"
			.ColumnName = "TXN_DATE"
			.Type = GetType(Date)
			.PropertyType = PropertyTypeEnum.Value
			.Caption = "Txn Date"
			.Description = "This value property displays the transaction date."
			.IsValueType = True
			.IsRequired = True
			.AccessModifier = AccessModifiers.Private
			.TypeRef = "datetime"
		End With
		CurSchema.Add(CurPropInfo)

		CurPropInfo = New BooleanValuePropertyInfo
		With CType(CurPropInfo, BooleanValuePropertyInfo)
			' Unlike most properties here it is not marked required.
			.Name = "ARTransactionFlag"
			.ColumnName = "FAR_TXN_FLAG"
			.Type = GetType(Boolean)
			.PropertyType = PropertyTypeEnum.Value
			.Caption = "AR Txn"
			.Description = "This value property allows for the setting of the AR Transaction flag."
			.IsValueType = True
			.AccessModifier = AccessModifiers.Private
			.TypeRef = "YES_NO"
		End With
		CurSchema.Add(CurPropInfo)

		CurPropInfo = New StringValuePropertyInfo
		With CType(CurPropInfo, StringValuePropertyInfo)
			' Of the four audit fields only AddedBy is required; AddedOn, ChangedBy and ChangedOn
			' may be empty.
			.Name = "AddedBy"
			.ColumnName = "ADDOPER"
			.Type = GetType(String)
			.PropertyType = PropertyTypeEnum.Value
			.Caption = "Added by"
			.Description = "This value property displays the name of the person who added the record."
			.IsValueType = True
			.IsRequired = True
			.MaxLength = 20
			.Capitalization = CapitalizationRuleEnum.Upper
			.AccessModifier = AccessModifiers.Private
			.TypeRef = "USER_ID"
		End With
		CurSchema.Add(CurPropInfo)

		CurPropInfo = New DateValuePropertyInfo
		With CType(CurPropInfo, DateValuePropertyInfo)
			.Name = "AddedOn"
			.ColumnName = "ADDDATE"
			.Type = GetType(Date)
			.PropertyType = PropertyTypeEnum.Value
			.Caption = "Added on"
			.Description = "This value property displays the date the record was added."
			.IsValueType = True
			.AccessModifier = AccessModifiers.Private
			.TypeRef = "datetime"
		End With
		CurSchema.Add(CurPropInfo)

		CurPropInfo = New StringValuePropertyInfo
		With CType(CurPropInfo, StringValuePropertyInfo)
			.Name = "ChangedBy"
			.ColumnName = "MODOPER"
			.Type = GetType(String)
			.PropertyType = PropertyTypeEnum.Value
			.Caption = "Modified by"
			.Description = "This value property displays the name of the person who last modified the record."
			.IsValueType = True
			.MaxLength = 20
			.Capitalization = CapitalizationRuleEnum.Upper
			.AccessModifier = AccessModifiers.Private
			.TypeRef = "USER_ID"
		End With
		CurSchema.Add(CurPropInfo)

		CurPropInfo = New DateValuePropertyInfo
		With CType(CurPropInfo, DateValuePropertyInfo)
			.Name = "ChangedOn"
			.ColumnName = "MODDATE"
			.Type = GetType(Date)
			.PropertyType = PropertyTypeEnum.Value
			.Caption = "Modified on"
			.Description = "This value property displays the date the record was last modified."
			.IsValueType = True
			.AccessModifier = AccessModifiers.Private
			.TypeRef = "datetime"
		End With
		CurSchema.Add(CurPropInfo)

		' Concurrency value with the same 0 to twelve nines range as the key, and not required.
		CurPropInfo = New LongValuePropertyInfo
		With CType(CurPropInfo, LongValuePropertyInfo)
			.Name = "ConcurrencyId"
			.ColumnName = "CONCURRENCY_ID"
			.Type = GetType(Long)
			.PropertyType = PropertyTypeEnum.Value
			.Caption = "Concurrency ID"
			.Description = "This value property displays the concurrency ID."
			.IsValueType = True
			.MinValue = 0
			.MaxValue = 999999999999
			.AccessModifier = AccessModifiers.Private
			.TypeRef = "CONCURRENCY_ID"
		End With
		CurSchema.Add(CurPropInfo)

		CurPropInfo = New StringValuePropertyInfo
		With CType(CurPropInfo, StringValuePropertyInfo)
			.Name = "Comments"
			.ColumnName = "COMMENTS"
			.Type = GetType(String)
			.PropertyType = PropertyTypeEnum.Value
			.Caption = "Comments"
			.Description = "This value property displays any comments."
			.IsValueType = True
			' Free text up to 2000 characters, optional and not upper-cased.
			.MaxLength = 2000
			.AccessModifier = AccessModifiers.Private
			.TypeRef = "COMMENTS_LONG"
		End With
		CurSchema.Add(CurPropInfo)

		' ActionCode is typed as AppCode rather than a plain string.
		CurPropInfo = New CodePropertyInfo
		With CType(CurPropInfo, CodePropertyInfo)
			.Name = "ActionCode"
			.ColumnName = "ACTION_CODE"
			.IsValueType = True
			.PropertyType = PropertyTypeEnum.Code
			.Type = GetType(AppCode)
			.Caption = "Action"
			.Description = "This code property displays the Action code."
			.IsRequired = True
			.AccessModifier = AccessModifiers.Private
			' The Subsystem and Type parameters scope its valid codes to XBT and CREDIT_TXN_TYPE.
			.Parameters.Add(New CodeParameter("Subsystem", "XBT", False))
			.Parameters.Add(New CodeParameter("Type", "CREDIT_TXN_TYPE", False))
		End With
		CurSchema.Add(CurPropInfo)

		' The linked order detail is a relationship, not a stored value, so it has no ColumnName
		' and IsValueType is False.
		CurPropInfo = New ListPropertyInfo
		With CType(CurPropInfo, ListPropertyInfo)
			.Name = "LinkedOrderDetail"
			.Type = GetType(CALNENIX.API.OrderInfo.IOrderDetail)
			.PropertyType = PropertyTypeEnum.List
			.Caption = "Linked Order Detail"
			.Description = "Lists the Linked Order Detail record for this Space Credit entry"
			.IsValueType = False
			' The target is the order details collection; MinOccurs 0 and MaxOccurs 1 make the
			' link optional and single.
			.Relationship.TargetCollectionInterface = GetType(CALNENIX.API.OrderInfo.IOrderDetails)
			.Relationship.MinOccurs = 0
			.Relationship.MaxOccurs = 1

			'Specify the relationship property pairs
			.Relationship.Add(New RelationshipPair("LinkedOrderNumber", "OrderNumber", True, ValuePropogationFlags.IsCopyable))
			' The two pairs together match LinkedOrderNumber and LinkedOrderLineNumber to
			' OrderNumber and OrderLineNumber, so one order line is found by both values.
			.Relationship.Add(New RelationshipPair("LinkedOrderLineNumber", "OrderLineNumber", True, ValuePropogationFlags.IsCopyable))

			' An association, not ownership, of the linked order detail.
			.Relationship.RelationshipType = RelationshipTypeEnum.Association
			.AccessModifier = AccessModifiers.Private
		End With
		' Last property; the completed schema is then registered on the collection.
		CurSchema.Add(CurPropInfo)

		'Add the new schema to the schema collection
		Me.Schemas.Add(CurSchema)

	End Sub

	''' <summary>
	''' Returns a fully configured PropertyDescriptorCollection. Used by the Framework to merge model (class and instance) dynamic properties with static properties.
	''' </summary>
	Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection

		' Builds descriptors from the item class, not from this collection.
		Dim Method As Reflection.MethodInfo
		' The concrete item class registered for the item interface.
		Dim APIClass As Type = App.GetAPITypeForInterface(GetType(CALNENIX.API.ExhibitionInfo.IExhibitionSpaceCredit))

		' FlattenHierarchy includes a public static PropertyDescriptors inherited from a base
		' class, not only one declared on the item class.
		Method = APIClass.GetMethod("PropertyDescriptors", Reflection.BindingFlags.Static Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.FlattenHierarchy)

		' With no such method, plain reflection over the class's properties is used.
		If (Method Is Nothing) Then
			PropertyDescriptors = TypeDescriptor.GetProperties(APIClass)
		Else
			' A static method is invoked with no instance and no arguments, and its result is cast
			' to a PropertyDescriptorCollection.
			PropertyDescriptors = CType(Method.Invoke(Nothing, Nothing), PropertyDescriptorCollection)
		End If

	End Function

#End Region

End Class
End Namespace
