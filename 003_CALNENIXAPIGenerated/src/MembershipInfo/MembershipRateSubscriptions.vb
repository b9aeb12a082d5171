' Typed collection of membership rate subscription records stored in the MBR_RATE_SUBSCRIPTION
' table, built on BusinessObjectCollection. InitializeClass sets the collection name and resolves
' the concrete list and item types from their interfaces through App.GetAPITypeForInterface.
' InitializeSchema then describes the table columns, code lookups, parent product links, unbound
' display fields and the uniqueness rule in one Schema, which it registers in Schemas. The typed
' members (Item, Add, AddNew, CreateNew, Remove and Fill by ID) cast to
' IMembershipRateSubscription and hand the work to the inherited collection, while the two domain
' operations from the interface always throw here. InitializeSchema reads _ListInterface, so
' InitializeClass must run before it, and the shared PropertyDescriptors gives data binding the
' item properties without creating an instance.
Imports CALNENIX.API.Core
Namespace MembershipInfo
''' <summary>
''' The class is marked Serializable and bindable, so it can be stored and bound directly to list
''' controls; the serialization constructor below goes with the Serializable attribute.
''' </summary>
<Serializable(), System.ComponentModel.Description("A collection of MembershipRateSubscription objects."), System.ComponentModel.ListBindable(True), System.ComponentModel.Bindable(True)> _
    Public Class MembershipRateSubscriptions
		Inherits BusinessObjectCollection
		Implements CALNENIX.API.MembershipInfo.IMembershipRateSubscriptions


		Public Sub New()
			MyBase.New()
		End Sub

		''' <summary>
		''' Passes OrgId and OrgUnitId straight to the base collection without keeping either here.
		''' </summary>
		Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
			MyBase.New(OrgId, OrgUnitId)
		End Sub
		''' <summary>
		''' Used when the collection belongs to another business object; a non-empty Name passed
		''' here is kept by InitializeClass, which only replaces an empty one.
		''' </summary>
		Public Sub New(ByVal Name As String, ByVal ParentObject As CALNENIX.API.Core.IBusinessObject)
			MyBase.New(Name, ParentObject)
		End Sub


		''' <summary>
		''' Deserialization constructor for the Serializable attribute; state is restored through
		''' the base class only, since this class declares no fields of its own.
		''' </summary>
		Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
			MyBase.new(info, context)
		End Sub

		''' <summary>
		''' Fills the identity and type fields that the rest of the class reads; InitializeSchema
		''' uses _ListInterface.FullName as the schema name, so these fields must be set before the
		''' schema is built.
		''' </summary>
		Protected Overrides Sub InitializeClass()
			' The default name applies only when none was given, so a name supplied by the caller
			' is left unchanged.
			If Name.Length = 0 Then Name = "MembershipRateSubscriptions"
			CALNENIXNamespace = CALNENIX.Enumerations.NamespaceEnum.MembershipInfo
			_ListInterface = GetType(CALNENIX.API.MembershipInfo.IMembershipRateSubscriptions)
			' The concrete list and item types come from App's interface mapping at run time
			' rather than being fixed in this class.
			_ListType = App.GetAPITypeForInterface(_ListInterface)
			_ItemInterface = GetType(CALNENIX.API.MembershipInfo.IMembershipRateSubscription)
			_ItemType = App.GetAPITypeForInterface(_ItemInterface)
		End Sub
		''' <summary>
		''' Typed indexer that returns Nothing instead of throwing when nIndex is out of range: with
		''' three items, indexes 0 to 2 return items while 3 or -1 return Nothing, so callers must
		''' check the result.
		''' </summary>
		Public Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.MembershipInfo.IMembershipRateSubscription Implements CALNENIX.API.MembershipInfo.IMembershipRateSubscriptions.Item
			Get
				If nIndex >= 0 And nIndex < Me.Items.Count Then
					Return DirectCast(MyBase.Item(nIndex), CALNENIX.API.MembershipInfo.IMembershipRateSubscription)
				Else
					Return Nothing
				End If
			End Get
		End Property
		''' <summary>
		''' Loads by primary key. Filter is reset first so criteria left from an earlier query are
		''' not combined with the new one; the single MembershipRateSubscriptionID criterion is then
		''' added and the inherited Fill runs.
		''' </summary>
		Public Overridable Overloads Sub Fill(ByVal MembershipRateSubscriptionID As Long)
			Filter.Reset()
			Filter.Add("MembershipRateSubscriptionID", MembershipRateSubscriptionID)
			Fill()
		End Sub
		''' <summary>
		''' Returns the new item's index as Count - 1, which is its position only if the inherited
		''' Add appends to the end; with two items already present the result is 2.
		''' </summary>
		Public Overloads Function Add(ByVal Item As CALNENIX.API.MembershipInfo.IMembershipRateSubscription) As Integer
			MyBase.Add(Item)
			Return Count - 1
		End Function
		''' <summary>
		''' Hands creation to the inherited AddNew and only narrows the result to the item
		''' interface; unlike CreateNew, it sets no flag here.
		''' </summary>
		Public Shadows Function AddNew() As CALNENIX.API.MembershipInfo.IMembershipRateSubscription
			Return DirectCast(MyBase.AddNew, CALNENIX.API.MembershipInfo.IMembershipRateSubscription)
		End Function
		Public Shadows Function CreateNew() As CALNENIX.API.MembershipInfo.IMembershipRateSubscription
			Dim oItem As CALNENIX.API.Core.IBusinessObject
			' BaseCreateNew builds the item, and IsNewObjectFlag is set before the item is
			' returned, so the caller always receives an object already marked as new.
			oItem = MyBase.BaseCreateNew
			oItem.IsNewObjectFlag = True
			Return DirectCast(oItem, CALNENIX.API.MembershipInfo.IMembershipRateSubscription)
		End Function
		Public Overloads Sub Remove(ByVal Item As CALNENIX.API.MembershipInfo.IMembershipRateSubscription)
			' The cast selects the base Remove overload that takes an IBusinessObject.
			MyBase.Remove(DirectCast(Item, CALNENIX.API.Core.IBusinessObject))
		End Sub
		''' <summary>
		''' Declared by the interface but always throws NotImplementedException in this class.
		''' Because it is Overridable, a working version has to come from a derived class that
		''' overrides it, so calling it on this type directly fails.
		''' </summary>
		Public Overridable Function CreateMembershipSubscription(ByVal MemberProductID As Long, ByVal MemberRateStucture As String, ByVal MemberRateCode As String, ByVal SubscriptionParentProduct As String, ByVal SubscriptionProductCode As String, ByVal SubscriptionRateStructure As String, ByVal SubscriptionRateCode As String, Optional IncludeAssociates As Boolean = False) As CALNENIX.API.MembershipInfo.IMembershipRateSubscription Implements CALNENIX.API.MembershipInfo.IMembershipRateSubscriptions.CreateMembershipSubscription
			Throw New System.NotImplementedException(" CreateMembershipSubscription is not implemeted in the generated layer.  Please use the base layer method.")
		End Function

		''' <summary>
		''' Like CreateMembershipSubscription, this always throws here, so only an override can
		''' return the current subscriptions.
		''' </summary>
		Public Overridable Function GetCurrentMembershipRateSubscriptions() As CALNENIX.API.MembershipInfo.IMembershipRateSubscriptions Implements CALNENIX.API.MembershipInfo.IMembershipRateSubscriptions.GetCurrentMembershipRateSubscriptions
			Throw New System.NotImplementedException(" GetCurrentMembershipRateSubscriptions is not implemeted in the generated layer.  Please use the base layer method.")
		End Function

		''' <summary>
		''' Builds the single Schema for this collection in a fixed order: table-backed columns
		''' first, then code lookups, parent product links and unbound display fields, and finally
		''' the uniqueness rule.
		''' </summary>
		Protected Overrides Sub InitializeSchema()

			Dim oSch As CALNENIX.API.Core.ISchema = New CALNENIX.API.Core.Schema
			With oSch
				' Uses the full name of the list interface, which InitializeClass must already
				' have set.
				.Name = _ListInterface.FullName
				.ItemCaption = "Membership Rate Subscription"
				.TableName = "MBR_RATE_SUBSCRIPTION"
				.DatabaseObjectType = Core.DatabaseObjectTypeEnum.Table
				' ProductId and SubProductId are both required and bounded from 0 up to twelve
				' nines; each later serves as the local side of a product link.
				Dim oProductID As LongValuePropertyInfo = New LongValuePropertyInfo
				With oProductID
					.Name = "ProductId"
					.ColumnName = "PRODUCT_ID"
					.Type = GetType(Long)
					.PropertyType = Enumerations.PropertyTypeEnum.Value
					.Caption = "Product ID"
					.Description = "This value property displays the product ID."
					.IsValueType = True
					.IsRequired = True
					.MinValue = 0
					.MaxValue = 999999999999
					.AccessModifier = Enumerations.AccessModifiers.Public
					.TypeRef = "NUMERIC_ID"
				End With
				.Add(oProductID)
				Dim oSubProductID As LongValuePropertyInfo = New LongValuePropertyInfo
				With oSubProductID
					.Name = "SubProductId"
					.ColumnName = "SUB_PRODUCT_ID"
					.Type = GetType(Long)
					.PropertyType = Enumerations.PropertyTypeEnum.Value
					.Caption = "Sub-Product ID"
					.Description = "This value property displays the sub-product ID."
					.IsValueType = True
					.IsRequired = True
					.MinValue = 0
					.MaxValue = 999999999999
					.AccessModifier = Enumerations.AccessModifiers.Public
					.TypeRef = "NUMERIC_ID"
				End With
				.Add(oSubProductID)


				' Boolean columns carry the YES_NO TypeRef and, like ActiveFlag, are not marked
				' required.
				Dim oAssociatesFlagProp As BooleanValuePropertyInfo = New BooleanValuePropertyInfo
				With oAssociatesFlagProp
					.Name = "AssociatesFlag"
					.ColumnName = "ASSOCIATES_FLAG"
					.Type = GetType(Boolean)
					.PropertyType = Enumerations.PropertyTypeEnum.Value
					.Caption = "Associates"
					.Description = "This value property allows for the setting of the Associates flag."
					.IsValueType = True
					.AccessModifier = Enumerations.AccessModifiers.Public
					.TypeRef = "YES_NO"
				End With
				.Add(oAssociatesFlagProp)


				' Audit columns: AddedBy is required, upper-cased and limited to 20 characters.
				' ChangedBy has the same length and case rules but is optional, so a record that
				' was never modified can leave it unset.
				Dim oAddedBy As StringValuePropertyInfo = New StringValuePropertyInfo
				With oAddedBy
					.Name = "AddedBy"
					.ColumnName = "ADDOPER"
					.Type = GetType(String)
					.PropertyType = Enumerations.PropertyTypeEnum.Value
					.Caption = "Added by"
					.Description = "This value property displays the name of the person who added the record."
					.IsValueType = True
					.IsRequired = True
					.MaxLength = 20
					.Capitalization = Enumerations.CapitalizationRuleEnum.UpperCase
					.AccessModifier = Enumerations.AccessModifiers.Public
					.TypeRef = "USER_ID"
				End With
				.Add(oAddedBy)
				Dim oAddedOn As DateValuePropertyInfo = New DateValuePropertyInfo
				With oAddedOn
					.Name = "AddedOn"
					.ColumnName = "ADDDATE"
					.Type = GetType(DateTime)
					.PropertyType = Enumerations.PropertyTypeEnum.Value
					.Caption = "Added on"
					.Description = "This value property displays the date the record was added."
					.IsValueType = True
					.AccessModifier = Enumerations.AccessModifiers.Public
					.TypeRef = "datetime"
				End With
				.Add(oAddedOn)
				Dim oChangedBy As StringValuePropertyInfo = New StringValuePropertyInfo
				With oChangedBy
					.Name = "ChangedBy"
					.ColumnName = "MODOPER"
					.Type = GetType(String)
					.PropertyType = Enumerations.PropertyTypeEnum.Value
					.Caption = "Modified by"
					.Description = "This value property displays the name of the person who last modified the record."
					.IsValueType = True
					.MaxLength = 20
					.Capitalization = Enumerations.CapitalizationRuleEnum.UpperCase
					.AccessModifier = Enumerations.AccessModifiers.Public
					.TypeRef = "USER_ID"
				End With
				.Add(oChangedBy)
				Dim oChangedOn As DateValuePropertyInfo = New DateValuePropertyInfo
				With oChangedOn
					.Name = "ChangedOn"
					.ColumnName = "MODDATE"
					.Type = GetType(DateTime)
					.PropertyType = Enumerations.PropertyTypeEnum.Value
					.Caption = "Modified on"
					.Description = "This value property displays the date the record was last modified."
					.IsValueType = True
					.AccessModifier = Enumerations.AccessModifiers.Public
					.TypeRef = "datetime"
				End With
				.Add(oChangedOn)
				' ConcurrencyId has the same range as the identifier columns but its own
				' CONCURRENCY_ID TypeRef instead of NUMERIC_ID.
				Dim oconcurrencyID As LongValuePropertyInfo = New LongValuePropertyInfo
				With oconcurrencyID
					.Name = "ConcurrencyId"
					.ColumnName = "CONCURRENCY_ID"
					.Type = GetType(Long)
					.PropertyType = Enumerations.PropertyTypeEnum.Value
					.Caption = "Concurrency ID"
					.Description = "This value property displays the concurrency ID."
					.IsValueType = True
					.MinValue = 0
					.MaxValue = 999999999999
					.AccessModifier = Enumerations.AccessModifiers.Public
					.TypeRef = "CONCURRENCY_ID"
				End With
				.Add(oconcurrencyID)
				Dim oEffectiveBeginDate As DateValuePropertyInfo = New DateValuePropertyInfo
				With oEffectiveBeginDate
					.Name = "EffectiveBeginDate"
					.ColumnName = "EFFECTIVE_BEGIN_DATE"
					.Type = GetType(DateTime)
					.PropertyType = Enumerations.PropertyTypeEnum.Value
					.Caption = "Begin Date"
					.Description = "This value property displays the effective begin date."
					.IsValueType = True
					.IsRequired = True
					' The default is the server's current date with the time removed, computed
					' when this schema is built. A server time of 14:30 yields midnight of the
					' same day, and that value stays until the schema is built again.
					.DefaultValue = App.ServerDateTime.Date
					.AccessModifier = Enumerations.AccessModifiers.Public
					.TypeRef = "datetime"
				End With
				.Add(oEffectiveBeginDate)

				' The end date is optional, so a subscription can be open-ended; the schema places
				' no rule tying it to the begin date.
				Dim oEffectiveEndDate As DateValuePropertyInfo = New DateValuePropertyInfo
				With oEffectiveEndDate
					.Name = "EffectiveEndDate"
					.ColumnName = "EFFECTIVE_END_DATE"
					.Type = GetType(DateTime)
					.PropertyType = Enumerations.PropertyTypeEnum.Value
					.Caption = "End Date"
					.Description = "This value property displays the effective end date."
					.IsValueType = True
					.AccessModifier = Enumerations.AccessModifiers.Public
					.TypeRef = "datetime"
				End With
				.Add(oEffectiveEndDate)


				Dim oActiveFlagProp As BooleanValuePropertyInfo = New BooleanValuePropertyInfo
				With oActiveFlagProp
					.Name = "ActiveFlag"
					.ColumnName = "ACTIVE_FLAG"
					.Type = GetType(Boolean)
					.PropertyType = Enumerations.PropertyTypeEnum.Value
					.Caption = "Current"
					.Description = "This property tells whether Member subscription is active currently."
					.IsValueType = True
					.AccessModifier = Enumerations.AccessModifiers.Public
					.TypeRef = "YES_NO"
				End With
				.Add(oActiveFlagProp)

				' Primary key at position 1. It is required, flagged IsAutoNumbered and
				' IsNumberGeneratedUpfront, and read-only on update, so an existing row keeps its
				' key. Fill(Long) filters on this property's Name.
				Dim oMembershipRateSubscriptionId As LongValuePropertyInfo = New LongValuePropertyInfo
				With oMembershipRateSubscriptionId
					.Name = "MembershipRateSubscriptionID"
					.ColumnName = "MBR_RATE_SUBSCRIPTION_ID"
					.Type = GetType(Long)
					.PropertyType = Enumerations.PropertyTypeEnum.Value
					.Caption = "Membership Rate Subscription ID"
					.Description = ""
					.IsValueType = True
					.IsAutoNumbered = True
					.IsNumberGeneratedUpfront = True
					.IsRequired = True
					.IsReadOnly.OnUpdate = True
					.KeyPosition = 1
					.DatabaseFillPriority = Enumerations.DatabasePropertyLoadPriority.Key
					.MinValue = 0
					.MaxValue = 999999999999
					.AccessModifier = Enumerations.AccessModifiers.Public
					.TypeRef = "NUMERIC_ID"
				End With
				.Add(oMembershipRateSubscriptionId)

				' Decimal amount defaulting to 0 and bounded from 0 to 9999999999.99; the D suffix
				' keeps both limits Decimal rather than Double.
				Dim oMemberPriceAllocatedToSubscriptionBenifit As DecimalValuePropertyInfo = New DecimalValuePropertyInfo()
				With oMemberPriceAllocatedToSubscriptionBenifit
					.Name = "MemberPriceAllocatedToSubscriptionBenifit"
					.ColumnName = "MBR_PRICE_ALLOCATED_TO_SUB_BENEFIT"
					.Type = GetType(Decimal)
					.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Value
					.Caption = "Member Price Allocated To Subscription Benifit"
					.Description = "This property store amount which is allocated to the membership benifit subscription product."
					.IsValueType = True
					.DatabaseFillPriority = Enumerations.DatabasePropertyLoadPriority.Key
					.DefaultValue = 0
					.MinValue = 0D
					.MaxValue = 9999999999.99D
					.AccessModifier = Enumerations.AccessModifiers.Public
					.TypeRef = "PRICE"
				End With
				.Add(oMemberPriceAllocatedToSubscriptionBenifit)

				' RateStructure and SubRateStructure draw their values from RateStructureList and
				' take no parameters, unlike the AppCode properties below.
				Dim oRateStructure As CALNENIX.API.Core.CodePropertyInfo = New CALNENIX.API.Core.CodePropertyInfo
				With oRateStructure
					.Name = "RateStructure"
					.ColumnName = "RATE_STRUCTURE"
					.IsValueType = True
					.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Code
					.Type = GetType(CALNENIX.API.Core.RateStructureList)
					.Caption = "Rate Structure"
					.Description = "This code property displays the Rate Structure coode."
					.IsRequired = True
					.AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
				End With
				.Add(oRateStructure)

				Dim oRateCode As CALNENIX.API.Core.CodePropertyInfo = New CALNENIX.API.Core.CodePropertyInfo
				With oRateCode
					.Name = "RateCode"
					.ColumnName = "RATE_CODE"
					.IsValueType = True
					.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Code
					.Type = GetType(CALNENIX.API.Core.AppCode)
					.Caption = "Rate Code"
					.Description = "This code property displays the Rate Code."
					.IsRequired = True
					.AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
					' Subsystem and Type parameters are attached to this AppCode property.
					' SubRateCode repeats the RATE type but uses SUB instead of MBR, and
					' ShipViaCode uses ORD with SHIP_VIA.
					.Parameters.Add(New CALNENIX.API.Core.CodeParameter("Subsystem", "MBR", False))
					.Parameters.Add(New CALNENIX.API.Core.CodeParameter("Type", "RATE", False))
				End With
				.Add(oRateCode)

				Dim oSubRateStructure As CALNENIX.API.Core.CodePropertyInfo = New CALNENIX.API.Core.CodePropertyInfo
				With oSubRateStructure
					.Name = "SubRateStructure"
					.ColumnName = "SUB_RATE_STRUCTURE"
					.IsValueType = True
					.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Code
					.Type = GetType(CALNENIX.API.Core.RateStructureList)
					.Caption = "Sub Rate Structure"
					.Description = "This code property displays the Subscription Rate Structure."
					.IsRequired = True
					.AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
				End With
				.Add(oSubRateStructure)

				Dim oSubRateCode As CALNENIX.API.Core.CodePropertyInfo = New CALNENIX.API.Core.CodePropertyInfo
				With oSubRateCode
					.Name = "SubRateCode"
					.ColumnName = "SUB_RATE_CODE"
					.IsValueType = True
					.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Code
					.Type = GetType(CALNENIX.API.Core.AppCode)
					.Caption = "Sub Rate Code"
					.Description = "This code property displays the Subscription Rate Code."
					.IsRequired = True
					.AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
					.Parameters.Add(New CALNENIX.API.Core.CodeParameter("Subsystem", "SUB", False))
					.Parameters.Add(New CALNENIX.API.Core.CodeParameter("Type", "RATE", False))
				End With
				.Add(oSubRateCode)


				' ShipViaCode is the only code property in this schema that is not required.
				Dim oShipViaCode As CALNENIX.API.Core.CodePropertyInfo = New CALNENIX.API.Core.CodePropertyInfo
				With oShipViaCode
					.Name = "ShipViaCode"
					.ColumnName = "SHIP_VIA_CODE"
					.IsValueType = True
					.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Code
					.Type = GetType(CALNENIX.API.Core.AppCode)
					.Caption = "Ship-Via"
					.Description = "This code property displays the Ship Via code."
					.AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
					.Parameters.Add(New CALNENIX.API.Core.CodeParameter("Subsystem", "ORD", False))
					.Parameters.Add(New CALNENIX.API.Core.CodeParameter("Type", "SHIP_VIA", False))
				End With
				.Add(oShipViaCode)

				' Parent link to at most one IProduct in an IProducts collection, pairing the
				' local ProductId with the product's ProductId.
				Dim oProduct As ListPropertyInfo = New ListPropertyInfo
				With oProduct
					.Name = "Product"
					.Type = GetType(CALNENIX.API.ProductInfo.IProduct)
					.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.List
					.Caption = "Product"
					.Description = "This list property displays the product."
					.IsValueType = False
					.Relationship.TargetCollectionInterface = GetType(CALNENIX.API.ProductInfo.IProducts)
					.Relationship.MinOccurs = 0
					.Relationship.MaxOccurs = 1
					.Relationship.Add(New RelationshipPair("ProductId", "ProductId", True, Enumerations.ValuePropogationFlags.UpdateFromTargetWithMe))
					.Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.Parent
					.AccessModifier = Enumerations.AccessModifiers.Public
				End With
				.Add(oProduct)

				' Uses the same IProducts target as Product; only the pairing differs, matching
				' the local SubProductId against the product's ProductId, so one record can
				' reference two products through the same target type.
				Dim oSubscriptionProduct As ListPropertyInfo = New ListPropertyInfo
				With oSubscriptionProduct
					.Name = "SubscriptionProduct"
					.Type = GetType(CALNENIX.API.ProductInfo.IProduct)
					.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.List
					.Caption = "Subscription Product"
					.Description = "This list property displays the subscription product."
					.IsValueType = False
					.Relationship.TargetCollectionInterface = GetType(CALNENIX.API.ProductInfo.IProducts)
					.Relationship.MinOccurs = 0
					.Relationship.MaxOccurs = 1
					.Relationship.Add(New RelationshipPair("SubProductId", "ProductId", True, Enumerations.ValuePropogationFlags.UpdateFromTargetWithMe))
					.Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.Parent
					.AccessModifier = Enumerations.AccessModifiers.Public
				End With
				.Add(oSubscriptionProduct)


				' From here on the properties have no ColumnName, unlike every property above, and
				' their descriptions call them transient. CreateMembershipSubscription takes
				' parameters named like SubscriptionParentProduct and SubscriptionProductCode.
				Dim oSubscriptionParentProduct As StringValuePropertyInfo = New StringValuePropertyInfo()
				With oSubscriptionParentProduct
					.Name = "SubscriptionParentProduct"
					.Type = GetType(String)
					.PropertyType = Enumerations.PropertyTypeEnum.Value
					.Caption = "Subscription Parent Product"
					.Description = "This transient property displays the subscription parent product."
					.IsValueType = True
					.AccessModifier = Enumerations.AccessModifiers.Public
				End With
				.Add(oSubscriptionParentProduct)

				Dim oSubscriptionProductCode As StringValuePropertyInfo = New StringValuePropertyInfo()
				With oSubscriptionProductCode
					.Name = "SubscriptionProductCode"
					.Type = GetType(String)
					.PropertyType = Enumerations.PropertyTypeEnum.Value
					.Caption = "Subscription Product Code"
					.Description = "This transient property displays the subscription product code."
					.IsValueType = True
					.AccessModifier = Enumerations.AccessModifiers.Public
				End With
				.Add(oSubscriptionProductCode)

				Dim oSubscriptionProductDescription As StringValuePropertyInfo = New StringValuePropertyInfo()
				With oSubscriptionProductDescription
					.Name = "SubscriptionProductDescription"
					.Type = GetType(String)
					.PropertyType = Enumerations.PropertyTypeEnum.Value
					.Caption = "Subscription Product Description"
					.Description = "This transient property displays the subscription prodcut description."
					.IsValueType = True
					.AccessModifier = Enumerations.AccessModifiers.Public
					' The default is the property's own name, as with
					' AlternateSubscriptionProductDescription below, so an unset value holds that
					' literal text.
					.DefaultValue = "SubscriptionProductDescription"
				End With
				.Add(oSubscriptionProductDescription)

				' Both edition flags default to False.
				Dim oPrintEditionFlag As BooleanValuePropertyInfo = New BooleanValuePropertyInfo()
				With oPrintEditionFlag
					.Name = "PrintEditionFlag"
					.Type = GetType(Boolean)
					.PropertyType = Enumerations.PropertyTypeEnum.Value
					.Caption = "Print Edition"
					.Description = "This transient property show the Print Edition flag of subscription product."
					.IsValueType = True
					.AccessModifier = Enumerations.AccessModifiers.Public
					.DefaultValue = False
				End With
				.Add(oPrintEditionFlag)

				Dim oDigitalEditionFlag As BooleanValuePropertyInfo = New BooleanValuePropertyInfo()
				With oDigitalEditionFlag
					.Name = "DigitalEditionFlag"
					.Type = GetType(Boolean)
					.PropertyType = Enumerations.PropertyTypeEnum.Value
					.Caption = "Digital Edition"
					.Description = "This transient property show the Digital Edition flag of subscription product."
					.IsValueType = True
					.AccessModifier = Enumerations.AccessModifiers.Public
					.DefaultValue = False
				End With
				.Add(oDigitalEditionFlag)

				Dim oAlternateSubscriptionProductDescription As StringValuePropertyInfo = New StringValuePropertyInfo()
				With oAlternateSubscriptionProductDescription
					.Name = "AlternateSubscriptionProductDescription"
					.Type = GetType(String)
					.PropertyType = Enumerations.PropertyTypeEnum.Value
					.Caption = "Alternate Subscription Product Description"
					.Description = "This transient property displays the alternate subscription prodcut description."
					.IsValueType = True
					.AccessModifier = Enumerations.AccessModifiers.Public
					.DefaultValue = "AlternateSubscriptionProductDescription"
				End With
				.Add(oAlternateSubscriptionProductDescription)

				' Adds an empty list and then reaches it through index Count - 1 to fill it, which
				' works because the newly added list is the last entry.
				.UniqueConstraints.Add(New PropertyInfoList)
				With .UniqueConstraints(.UniqueConstraints.Count - 1)
					' Five-column uniqueness: two rows with the same product, rate structure, rate
					' code and sub-product may coexist only if their EffectiveBeginDate values
					' differ. SubRateStructure and SubRateCode take no part in the rule.
					.Add(oSch("ProductID"))
					.Add(oSch("RateStructure"))
					.Add(oSch("RateCode"))
					.Add(oSch("SubProductID"))
					.Add(oSch("EffectiveBeginDate"))
				End With

			End With
			' Registered only after every property and the constraint are attached, so the schema
			' is complete when it enters Schemas.
			Schemas.Add(oSch)

		End Sub
		Public Overloads Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
			' The purpose of overloading this shared sub is to give the opportunity to make this object work without a constructor
			Dim oType As Type = Global.App.GetAPITypeForInterface(GetType(CALNENIX.API.MembershipInfo.IMembershipRateSubscription))
			' Looks for a public shared PropertyDescriptors on the concrete item type, including
			' one inherited from a base type through FlattenHierarchy.
			Dim oTypeInfo As System.Reflection.MethodInfo = oType.GetMethod("PropertyDescriptors", System.Reflection.BindingFlags.Static Or
				 System.Reflection.BindingFlags.Public Or
				 System.Reflection.BindingFlags.FlattenHierarchy)
			' When the item type has no such method, falls back to the standard TypeDescriptor
			' view of the type's properties.
			If oTypeInfo Is Nothing Then
				Return System.ComponentModel.TypeDescriptor.GetProperties(oType)
			End If

			' Invokes the shared method with no target instance and no arguments, then casts its
			' result to PropertyDescriptorCollection.
			Return DirectCast(oTypeInfo.Invoke(Nothing, Nothing), System.ComponentModel.PropertyDescriptorCollection)
		End Function

	End Class

End Namespace
