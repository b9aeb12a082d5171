' Provides a typed, bindable collection of fund raising event related constituent records on top
' of BusinessObjectCollection. InitializeClass names the list and records its list and item
' interfaces together with the concrete types App resolves for them. InitializeSchema reads the
' list interface recorded there and builds the schema that maps each item property to a
' FND_EVENT_RELATED_CUSTOMER column, a code lookup or an associated customer object, then
' registers it in Schemas. The typed members (Item, Add, AddNew, CreateNew, Remove, Fill) cast
' between IFundRaisingEventRelatedCustomer and IBusinessObject and hand the work to the base
' collection.
Imports System.ComponentModel
Imports CALNENIX.API.FundRaisingInfo
Imports CALNENIX.API.CustomerInfo
Imports CALNENIX.API.Core
Imports CALNENIX.Enumerations
Imports System.Reflection
Imports System.Runtime.Serialization
Imports [Global]

Namespace FundRaisingInfo

	''' -----------------------------------------------------------------------------
	''' Summary:	A collection of Fund Raising Event Related Constituent objects
	''' -----------------------------------------------------------------------------
	<Serializable(), _
		ComponentModel.ListBindable(True), _
		ComponentModel.Bindable(True), _
		ComponentModel.Description("A collection of Fund Raising Event Related Constituent objects")> _
	Public Class FundRaisingEventRelatedCustomers
		Inherits BusinessObjectCollection
		Implements IFundRaisingEventRelatedCustomers
		
#Region " New "
		
		''' <summary>
		''' Builds an empty list with no organization context; the base constructor does all setup.
		''' </summary>
		Public Sub New()
			MyBase.New()
		End Sub

		''' <summary>
		''' Scopes the list to an organization and organization unit, which the base collection
		''' keeps for later loads.
		''' </summary>
		Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
			MyBase.New(OrgId, OrgUnitId)
		End Sub

		''' -----------------------------------------------------------------------------
		''' <summary>
		''' Create child or parent list
		''' </summary>
		''' <remarks>This constructor is invoked by dtls functionality to create a detail list or 
		''' an empty parent list when a zero key is assigned</remarks>
		''' -----------------------------------------------------------------------------
		Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
			MyBase.New(Name, ParentObject)
		End Sub

		''' <summary>
		''' Deserialization constructor that the Serializable attribute needs; the base class
		''' restores its own state from info.
		''' </summary>
		Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
			MyBase.New(info, context)
		End Sub

#End Region

#Region " Class Members "

		''' -----------------------------------------------------------------------------
		''' Summary:		Initialize the class and schema
		''' Remarks:	Initialize the class and schema
		''' -----------------------------------------------------------------------------
		Protected Overrides Sub InitializeClass()
			' Only an empty name is replaced, so a name passed to the (Name, ParentObject)
			' constructor for a detail list is kept.
			If Name.Length = 0 Then
				Name = "FundRaisingEventRelatedCustomers"
			End If
			CALNENIXNamespace = NamespaceEnum.FundRaisingInfo
			_ListInterface = GetType(IFundRaisingEventRelatedCustomers)
			' The concrete list and item types are looked up from their interfaces through App, so
			' this class never names an implementing class directly.
			_ListType = App.GetAPITypeForInterface(_ListInterface)
			_ItemInterface = GetType(IFundRaisingEventRelatedCustomer)
			_ItemType = App.GetAPITypeForInterface(_ItemInterface)
	End Sub

		Default Public Shadows ReadOnly Property Item(ByVal nIndex As Integer) As IFundRaisingEventRelatedCustomer Implements IFundRaisingEventRelatedCustomers.Item
			Get
				' An index outside 0 to Count - 1 returns Nothing instead of throwing; with three
				' items, index 3 or -1 both give Nothing.
				If nIndex >= 0 And nIndex < Me.Items.Count Then
					Return CType(MyBase.Item(nIndex), IFundRaisingEventRelatedCustomer)
				End If
				Return Nothing
			End Get
		End Property

		''' <summary>
		''' Loads the list by a single key value and drops any earlier criteria.
		''' </summary>
		Public Overloads Overridable Sub Fill(ByVal FundRaisingEventRelatedCustomerId As Long) Implements IFundRaisingEventRelatedCustomers.Fill
			' Without the reset, criteria left from an earlier Fill would be combined with this
			' one.
			Filter.Reset()
			' The filter holds the value as text, so 42 is stored as "42" under the property name
			' FundRaisingEventRelatedCustomerId.
			Filter.Add("FundRaisingEventRelatedCustomerId", CStr(FundRaisingEventRelatedCustomerId))
			Fill()
		End Sub

		''' <summary>
		''' Returns Count - 1 read after the base add; if the base appended the item, that is its
		''' index, e.g. 2 when two items were already present.
		''' </summary>
		Public Overloads Function Add(ByVal Item As IFundRaisingEventRelatedCustomer) As Integer Implements IFundRaisingEventRelatedCustomers.Add
			MyBase.Add(CType(Item, IBusinessObject))
			Return Count - 1
		End Function

		Public Shadows Function AddNew() As IFundRaisingEventRelatedCustomer Implements IFundRaisingEventRelatedCustomers.AddNew
			' The cast reaches the inherited BindingList AddNew instead of this shadowing method,
			' so the call does not recurse, and the new item is cast back to the typed interface.
			Return CType(CType(Me, BindingList(Of IBusinessObject)).AddNew(), IFundRaisingEventRelatedCustomer)
		End Function

		Public Function CreateNew() As IFundRaisingEventRelatedCustomer Implements IFundRaisingEventRelatedCustomers.CreateNew
			' Unlike AddNew, the item comes from the base factory, and this method itself marks it
			' as new below.
			Dim newItem As IBusinessObject = MyBase.BaseCreateNew()
			newItem.IsNewObjectFlag = True
			Return CType(newItem, IFundRaisingEventRelatedCustomer)
		End Function

		Public Overloads Sub Remove(ByVal Item As IFundRaisingEventRelatedCustomer) Implements IFundRaisingEventRelatedCustomers.Remove
			' Removal goes through the base collection using the IBusinessObject view of the item.
			MyBase.Remove(CType(Item, IBusinessObject))
		End Sub

		''' <summary>
		''' Describes every item property for persistence and binding, then registers the schema in
		''' Schemas.
		''' </summary>
		Protected Overrides Sub InitializeSchema()

			' always create the schema first
			Dim listSchema As ISchema = New Core.Schema
			' Reads _ListInterface, so InitializeClass must have run first; if it had not,
			' FullName would be read from Nothing and throw.
			listSchema.Name = _ListInterface.FullName
			listSchema.ItemCaption = "Fund Raising Event Related Constituent"
			listSchema.TableName = "FND_EVENT_RELATED_CUSTOMER"
			' CBool("False") gives False, so searches on this list do not use the primary search
			' group.
			listSchema.UsePrimarySearchGroup = CBool("False")
			listSchema.DatabaseObjectType = DatabaseObjectTypeEnum.Table

			' Then create properties
			Dim _FundRaisingEventRelatedCustomerId As LongValuePropertyInfo
			_FundRaisingEventRelatedCustomerId = New LongValuePropertyInfo()
			With _FundRaisingEventRelatedCustomerId
				.Name = "FundRaisingEventRelatedCustomerId"
				.ColumnName = "FND_EVENT_RELATED_CUSTOMER_ID"
				.Type = GetType(System.Int64)
				.PropertyType = PropertyTypeEnum.DataProperty
				.Caption = "Fund Raising Event Related Customer Id"
				.Description = "Fund Raising Event Related Customer Id"
				.IsValueType = True
				' The key is auto-numbered, with its number generated upfront, and is key position
				' 1, the only key in this schema.
				.IsAutoNumbered = True
				.IsNumberGeneratedUpfront = True
				.IsRequired = True
				.KeyPosition = 1
				.MinValue = 0
				' Upper bound of 999999999999 (twelve nines), the same as the other BIGINT ids
				' here; the lower bound is 0.
				.MaxValue = CType("999999999999", Int64)
				.AccessModifier = AccessModifiers.Private
				.TypeRef = "BIGINT"
			End With
			listSchema.Add(_FundRaisingEventRelatedCustomerId)

			Dim _FundRaisingEventDetailId As LongValuePropertyInfo
			_FundRaisingEventDetailId = New LongValuePropertyInfo()
			With _FundRaisingEventDetailId
				.Name = "FundRaisingEventDetailId"
				.ColumnName = "FND_EVENT_DETAIL_ID"
				.Type = GetType(System.Int64)
				.PropertyType = PropertyTypeEnum.DataProperty
				.Caption = "Fund Raising Event Detail Id"
				.Description = "Fund Raising Event Detail Id"
				.IsValueType = True
				' Required, but not a key here; it holds the event detail id each row belongs to.
				.IsRequired = True
				.MinValue = 0
				.MaxValue = CType("999999999999", Int64)
				.AccessModifier = AccessModifiers.Private
				.TypeRef = "BIGINT"
			End With
			listSchema.Add(_FundRaisingEventDetailId)

			Dim _MasterCustomerId As StringValuePropertyInfo
			_MasterCustomerId = New StringValuePropertyInfo()
			With _MasterCustomerId
				.Name = "MasterCustomerId"
				.ColumnName = "MASTER_CUSTOMER_ID"
				.Type = GetType(System.String)
				.PropertyType = PropertyTypeEnum.DataProperty
				.Caption = "Master Customer Id"
				.Description = "Master Customer Id"
				.IsValueType = True
				.IsRequired = True
				' Maximum length comes from the runtime parameter CustomerIDLength instead of a
				' fixed number, so it follows the application setup.
				.MaxLength = App.ApplicationRuntimeParameters.CustomerIDLength
				.Capitalization = CapitalizationRuleEnum.Uppercase
				' Configured for uppercase and '0' padding on the prefix side, with an empty
				' padding prefix.
				.PaddingDirection = StringPaddingDirectionEnum.Prefix
				.PaddingCharacter = "0"c
				.PaddingPrefix = ""
				.AccessModifier = AccessModifiers.Private
				.TypeRef = "CUSTOMER_ID"
			End With
			listSchema.Add(_MasterCustomerId)

			Dim _SubCustomerId As IntegerValuePropertyInfo
			_SubCustomerId = New IntegerValuePropertyInfo()
			With _SubCustomerId
				.Name = "SubCustomerId"
				.ColumnName = "SUB_CUSTOMER_ID"
				.Type = GetType(System.Int32)
				.PropertyType = PropertyTypeEnum.DataProperty
				.Caption = "Sub Customer Id"
				.Description = "Sub Customer Id"
				.IsValueType = True
				.IsRequired = True
				' Defaults to 0 and is limited to the range 0 to 999.
				.DefaultValue = CType(0, Integer)
				.MinValue = 0
				.MaxValue = CType(999, Integer)
				.AccessModifier = AccessModifiers.Private
				.TypeRef = "SUB_SEQUENCE"
			End With
			listSchema.Add(_SubCustomerId)

			' Optional (not required), with no range set; RelatedCustomerAddressInfo below matches
			' on this value.
			Dim _CustomerAddressId As LongValuePropertyInfo
			_CustomerAddressId = New LongValuePropertyInfo()
			With _CustomerAddressId
				.Name = "CustomerAddressId"
				.ColumnName = "CUS_ADDRESS_ID"
				.Type = GetType(System.Int64)
				.PropertyType = PropertyTypeEnum.DataProperty
				.Caption = "Customer Address Id"
				.Description = "Customer Address Id"
				.IsValueType = True
				.AccessModifier = AccessModifiers.Private
				.TypeRef = "NUMERIC_ID"
			End With
			listSchema.Add(_CustomerAddressId)

			Dim _AddedBy As StringValuePropertyInfo
			_AddedBy = New StringValuePropertyInfo()
			With _AddedBy
				.Name = "AddedBy"
				.ColumnName = "ADDOPER"
				.Type = GetType(System.String)
				.PropertyType = PropertyTypeEnum.DataProperty
				.Caption = "Added By"
				.Description = "Added By"
				.IsValueType = True
				' Added By and Added On are required, while Changed By and Changed On below are
				' optional.
				.IsRequired = True
				.MaxLength = 20
				.Capitalization = CapitalizationRuleEnum.Uppercase
				.AccessModifier = AccessModifiers.Private
				.TypeRef = "USER_ID"
			End With
			listSchema.Add(_AddedBy)

			Dim _AddedOn As DateValuePropertyInfo
			_AddedOn = New DateValuePropertyInfo()
			With _AddedOn
				.Name = "AddedOn"
				.ColumnName = "ADDDATE"
				.Type = GetType(System.DateTime)
				.PropertyType = PropertyTypeEnum.DataProperty
				.Caption = "Added On"
				.Description = "Added On"
				.IsValueType = True
				.IsRequired = True
				' This default is computed once, when the schema is built, and holds that day's
				' date with no time part.
				.DefaultValue = Date.Today.Date
				.AccessModifier = AccessModifiers.Private
				.TypeRef = "datetime"
			End With
			listSchema.Add(_AddedOn)

			Dim _ChangedBy As StringValuePropertyInfo
			_ChangedBy = New StringValuePropertyInfo()
			With _ChangedBy
				.Name = "ChangedBy"
				.ColumnName = "MODOPER"
				.Type = GetType(System.String)
				.PropertyType = PropertyTypeEnum.DataProperty
				.Caption = "Changed By"
				.Description = "Changed By"
				.IsValueType = True
				.MaxLength = 20
				.Capitalization = CapitalizationRuleEnum.Uppercase
				.AccessModifier = AccessModifiers.Private
				.TypeRef = "USER_ID"
			End With
			listSchema.Add(_ChangedBy)

			Dim _ChangedOn As DateValuePropertyInfo
			_ChangedOn = New DateValuePropertyInfo()
			With _ChangedOn
				.Name = "ChangedOn"
				.ColumnName = "MODDATE"
				.Type = GetType(System.DateTime)
				.PropertyType = PropertyTypeEnum.DataProperty
				.Caption = "Changed On"
				.Description = "Changed On"
				.IsValueType = True
				.AccessModifier = AccessModifiers.Private
				.TypeRef = "datetime"
			End With
			listSchema.Add(_ChangedOn)

			Dim _ConcurrencyId As LongValuePropertyInfo
			_ConcurrencyId = New LongValuePropertyInfo()
			With _ConcurrencyId
				.Name = "ConcurrencyId"
				.ColumnName = "CONCURRENCY_ID"
				.Type = GetType(System.Int64)
				.PropertyType = PropertyTypeEnum.DataProperty
				.Caption = "Concurrency Id"
				.Description = "Concurrency Id"
				.IsValueType = True
				.IsRequired = True
				' Unlike the other ids, negative values down to -999999999999 are allowed.
				.MinValue = -999999999999
				.MaxValue = CType("999999999999", Int64)
				.AccessModifier = AccessModifiers.Private
				.TypeRef = "CONCURRENCY_ID"
			End With
			listSchema.Add(_ConcurrencyId)

			Dim _PrTitle As StringValuePropertyInfo
			_PrTitle = New StringValuePropertyInfo()
			With _PrTitle
				.Name = "PrTitle"
				.ColumnName = "PR_TITLE"
				.Type = GetType(System.String)
				.PropertyType = PropertyTypeEnum.DataProperty
				.Caption = "Pr Title"
				.Description = "Pr Title"
				.IsValueType = True
				.MaxLength = 250
				.AccessModifier = AccessModifiers.Private
				.TypeRef = "LONG_DESCRIPTION"
			End With
			listSchema.Add(_PrTitle)

			Dim _PrMessage As StringValuePropertyInfo
			_PrMessage = New StringValuePropertyInfo()
			With _PrMessage
				.Name = "PrMessage"
				.ColumnName = "PR_MESSAGE"
				.Type = GetType(System.String)
				.PropertyType = PropertyTypeEnum.DataProperty
				.Caption = "Pr Message"
				.Description = "Pr Message"
				.IsValueType = True
				.MaxLength = 2000
				.AccessModifier = AccessModifiers.Private
				.TypeRef = "COMMENTS_LONG"
			End With
			listSchema.Add(_PrMessage)

			Dim _PrLogoImageURL As StringValuePropertyInfo
			_PrLogoImageURL = New StringValuePropertyInfo()
			With _PrLogoImageURL
				.Name = "PrLogoImageURL"
				.ColumnName = "PR_LOGO_IMAGE_URL"
				.Type = GetType(System.String)
				.PropertyType = PropertyTypeEnum.DataProperty
				.Caption = "Pr Logo Image URL"
				' Left with an empty description, unlike the other properties, whose description
				' repeats the caption.
				.Description = ""
				.IsValueType = True
				.MaxLength = 150
				.AccessModifier = AccessModifiers.Private
				.TypeRef = "URL"
			End With
			listSchema.Add(_PrLogoImageURL)

			Dim _RelationshipTypeCode As CodePropertyInfo
			_RelationshipTypeCode = New CodePropertyInfo()
			With _RelationshipTypeCode
				.Name = "RelationshipTypeCode"
				.ColumnName = "RELATIONSHIP_TYPE_CODE"
				.IsValueType = True
				.PropertyType = PropertyTypeEnum.CodeProperty
				.Type = GetType(AppCode)
				.Caption = "Relationship Type "
				.Description = "Relationship Type"
				.IsRequired = True
				.AccessModifier = AccessModifiers.Private
				' Code values are taken from the RELATIONSHIP_TYPE lookup of the FND subsystem;
				' the False argument is passed the same way for every code parameter in this
				' schema.
				.Parameters.Add(New CodeParameter("Type", "RELATIONSHIP_TYPE", False))
				.Parameters.Add(New CodeParameter("SUBSYSTEM", "FND", False))
			End With
			listSchema.Add(_RelationshipTypeCode)

			Dim _RelationshipCode As CodePropertyInfo
			_RelationshipCode = New CodePropertyInfo()
			With _RelationshipCode
				.Name = "RelationshipCode"
				.ColumnName = "RELATIONSHIP_CODE"
				.IsValueType = True
				.PropertyType = PropertyTypeEnum.CodeProperty
				.Type = GetType(AppCode)
				.Caption = "Relationship"
				.Description = "Relationship"
				.IsRequired = True
				' The only property here marked as available for advanced search.
				.IsAvailableforAdvancedSearch = True
				.AccessModifier = AccessModifiers.Private
				.Parameters.Add(New CodeParameter("Type", "RELATIONSHIP", False))
				.Parameters.Add(New CodeParameter("SUBSYSTEM", "FND", False))
			End With
			listSchema.Add(_RelationshipCode)

			Dim _RelationshipStatusCode As CodePropertyInfo
			_RelationshipStatusCode = New CodePropertyInfo()
			With _RelationshipStatusCode
				.Name = "RelationshipStatusCode"
				.ColumnName = "RELATIONSHIP_STATUS_CODE"
				.IsValueType = True
				.PropertyType = PropertyTypeEnum.CodeProperty
				.Type = GetType(AppCode)
				.Caption = "Relationship Status Code"
				.Description = "Relationship Status Code"
				.IsRequired = True
				.AccessModifier = AccessModifiers.Private
				.Parameters.Add(New CodeParameter("Type", "RELATION_STATUS", False))
				.Parameters.Add(New CodeParameter("SUBSYSTEM", "FND", False))
			End With
			listSchema.Add(_RelationshipStatusCode)

			Dim _CustomerAddressTypeCode As CodePropertyInfo
			_CustomerAddressTypeCode = New CodePropertyInfo()
			With _CustomerAddressTypeCode
				.Name = "CustomerAddressTypeCode"
				.ColumnName = "CUS_ADDRESS_TYPE_CODE"
				.IsValueType = True
				.PropertyType = PropertyTypeEnum.CodeProperty
				.Type = GetType(AppCode)
				.Caption = "Customer Address Type Code"
				.Description = "Customer Address Type Code"
				.AccessModifier = AccessModifiers.Private
				.Parameters.Add(New CodeParameter("Type", "ADDRESS_TYPE", False))
				' Unlike the three relationship codes, this lookup comes from the CUS subsystem
				' and is not required.
				.Parameters.Add(New CodeParameter("SUBSYSTEM", "CUS", False))
			End With
			listSchema.Add(_CustomerAddressTypeCode)

			Dim _RelatedCustomerAddressInfo As ListPropertyInfo
			_RelatedCustomerAddressInfo = New ListPropertyInfo()
			With _RelatedCustomerAddressInfo
				' Object property with no ColumnName; it is not a table column but is reached
				' through the relationship below.
				.Name = "RelatedCustomerAddressInfo"
				.Type = GetType(ICustomerAddress)
				.PropertyType = PropertyTypeEnum.ObjectProperty
				.Caption = "Related Customer Address"
				.Description = "Related Customer Address"
				.IsValueType = False
				.Relationship.TargetCollectionInterface = GetType(ICustomerAddresses)
				.Relationship.MinOccurs = 0
				' An association to zero or one address from ICustomerAddresses, matched on
				' CustomerAddressId.
				.Relationship.MaxOccurs = 1
				' CustomerAddressId on this item is matched to CustomerAddressId on the address,
				' and no value propagation is requested.
				.Relationship.Add(New RelationshipPair("CustomerAddressId", "CustomerAddressId", True, ValuePropogationFlags.None))
				.Relationship.RelationshipType = RelationshipTypeEnum.Association
				.AccessModifier = AccessModifiers.Private
			End With
			listSchema.Add(_RelatedCustomerAddressInfo)

			Dim _RelatedCustomer As ListPropertyInfo
			_RelatedCustomer = New ListPropertyInfo()
			With _RelatedCustomer
				.Name = "RelatedCustomer"
				.Type = GetType(ICustomer)
				.PropertyType = PropertyTypeEnum.ObjectProperty
				.Caption = "Related Customer"
				.Description = "Related Customer"
				.IsValueType = False
				.Relationship.TargetCollectionInterface = GetType(ICustomers)
				.Relationship.MinOccurs = 0
				.Relationship.MaxOccurs = 1
				' The customer is matched on both MasterCustomerId and SubCustomerId together,
				' with the same propagation flag value on each pair.
				.Relationship.Add(New RelationshipPair("MasterCustomerId", "MasterCustomerId", True, CType(4, ValuePropogationFlags)))
				.Relationship.Add(New RelationshipPair("SubCustomerId", "SubCustomerId", True, CType(4, ValuePropogationFlags)))
				.Relationship.RelationshipType = RelationshipTypeEnum.Association
				.AccessModifier = AccessModifiers.Private
			End With
			listSchema.Add(_RelatedCustomer)

			' Finally, Add the schema for this object to the global schema collection
			Schemas.Add(listSchema)

		End Sub

		''' -----------------------------------------------------------------------
    ''' <summary>
    ''' Property descriptors
    ''' </summary>
    ''' -----------------------------------------------------------------------
    Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
        ' Gets descriptors for the concrete item type, not for this list class.
        Dim mi As MethodInfo
		Dim typeFundRaisingEventRelatedCustomer As Type = App.GetAPITypeForInterface(GetType(IFundRaisingEventRelatedCustomer))
		' FlattenHierarchy lets a public static PropertyDescriptors method declared on a base
		' class of the item type be found as well.
		mi = typeFundRaisingEventRelatedCustomer.GetMethod("PropertyDescriptors", _
		  BindingFlags.Static Or BindingFlags.Public Or BindingFlags.FlattenHierarchy)
        If mi Is Nothing Then
			' With no such method, standard reflection over the item type's public properties
			' supplies the descriptors.
			Return TypeDescriptor.GetProperties(typeFundRaisingEventRelatedCustomer)
        Else
            ' The method is static, so it is invoked with no instance and no arguments, and its
            ' result is cast to PropertyDescriptorCollection.
            Return CType(mi.Invoke(Nothing, Nothing), PropertyDescriptorCollection)
		End If
	End Function

#End Region

  End Class

End Namespace
