' Defines a typed, bindable and serializable collection of membership product business objects on
' top of BusinessObjectCollection. The constructors pass their arguments straight to the base
' class. InitializeClass sets a default name, the MembershipInfo namespace, and the list and item
' types, which it resolves from their interfaces through App.GetAPITypeForInterface.
' InitializeSchema builds a single schema for the MBR_PRODUCT table out of value, code, list and
' transient property definitions, then registers it in Schemas. It reads _ListInterface, so it
' relies on InitializeClass having run first. The typed members cast base results to
' IMembershipProduct, and Fill(ProductId) builds a one-key filter before the parameterless base
' load.
Imports CALNENIX.Shared
Imports CALNENIX.API.Core
Imports CALNENIX.Enumerations
Imports CALNENIX.Shared.Utilities
Imports CALNENIX.API.Interfaces
Imports CALNENIX.API.MembershipInfo

Namespace MembershipInfo

	''' <summary>
	''' Serializable works together with the SerializationInfo constructor below so that instances
	''' can pass through .NET runtime serialization, and the binding attributes expose the
	''' collection and its items to data-binding designers.
	''' </summary>
	<Serializable()>
	<System.ComponentModel.ListBindable(True)>
	<System.ComponentModel.Bindable(True)>
	<System.ComponentModel.Description("A collection of MembershipProduct objects.")>
	Public Class MembershipProducts
		Inherits BusinessObjectCollection
		Implements CALNENIX.API.MembershipInfo.IMembershipProducts

#Region "Constructors"

		''' <summary>
		''' Sets no name, so InitializeClass later replaces the empty name with
		''' "MembershipProducts".
		''' </summary>
		Public Sub New()
			MyBase.New()
		End Sub

		'* Use this constructer when creating a ROOT Collection
		Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
			MyBase.New(OrgId, OrgUnitId)
		End Sub

		''' <summary>
		''' The name given here survives InitializeClass, because the default name is only applied
		''' when Name has zero length.
		''' </summary>
		Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
			MyBase.New(Name, ParentObject)
		End Sub

		''' <summary>
		''' This is the deserialization constructor that the ISerializable pattern calls; all
		''' restoring of state is left to the base class.
		''' </summary>
		Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
			MyBase.New(info, context)
		End Sub
#End Region

#Region "Initialize Schema"

		''' <summary>
		''' Fills in the identity of the collection. InitializeSchema later reads _ListInterface, so
		''' these assignments have to be in place before the schema is built.
		''' </summary>
		Protected Overrides Sub InitializeClass()

			If Me.Name.Length = 0 Then
				Me.Name = "MembershipProducts"
			End If

			Me.CALNENIXNamespace = Enumerations.NamespaceEnum.MembershipInfo

			' Each interface is mapped to its concrete API type at run time through App, so the
			' list and item types come from that mapping rather than from a fixed class.
			Me._ListInterface = GetType(IMembershipProducts)
			Me._ListType = App.GetAPITypeForInterface(Me._ListInterface)
			Me._ItemInterface = GetType(IMembershipProduct)
			Me._ItemType = App.GetAPITypeForInterface(Me._ItemInterface)

		End Sub

		''' <summary>
		''' An index outside the range returns Nothing instead of throwing. For example, with three
		''' items, indexes -1 and 3 give Nothing and index 2 gives the last item.
		''' </summary>
		Default Public Overloads ReadOnly Property Item(ByVal nIndex As Integer) As IMembershipProduct Implements IMembershipProducts.Item
			Get
				' Both comparisons are always evaluated because And does not short-circuit, but
				' both are cheap integer checks against Items.Count.
				If nIndex >= 0 And nIndex < Me.Items.Count Then
					Return DirectCast(MyBase.Item(nIndex), IMembershipProduct)
				End If
				Return Nothing
			End Get
		End Property

		''' <summary>
		''' Loads the collection for a single product. The filter is reset first, so the load is
		''' driven only by the ProductId criterion added here and not by criteria left over from an
		''' earlier call.
		''' </summary>
		Public Overridable Overloads Sub Fill(ByVal ProductId As Long) Implements IMembershipProducts.Fill
			Me.Filter.Reset()
			Me.Filter.Add("ProductId", ProductId)
			Me.Fill()
		End Sub

		''' <summary>
		''' The returned index is Count - 1, read after the base Add. With four items already
		''' present, the result is 4, the position of the last item.
		''' </summary>
		Public Overloads Function Add(ByVal Item As IMembershipProduct) As Integer Implements IMembershipProducts.Add
			MyBase.Add(Item)
			Return Me.Count - 1
		End Function

		''' <summary>
		''' DirectCast throws InvalidCastException if the base returns an object that does not
		''' implement IMembershipProduct.
		''' </summary>
		Public Overloads Function AddNew() As IMembershipProduct Implements IMembershipProducts.AddNew
			Return DirectCast(MyBase.AddNew(), IMembershipProduct)
		End Function

		''' <summary>
		''' Unlike AddNew, this builds the object through BaseCreateNew and marks it with
		''' IsNewObjectFlag = True before handing it back.
		''' </summary>
		Public Overloads Function CreateNew() As IMembershipProduct Implements IMembershipProducts.CreateNew
			Dim businessObject As IBusinessObject = MyBase.BaseCreateNew()
			businessObject.IsNewObjectFlag = True
			Return DirectCast(businessObject, IMembershipProduct)
		End Function

		Public Overloads Sub Remove(ByVal Item As IMembershipProduct) Implements IMembershipProducts.Remove
			MyBase.Remove(Item)
		End Sub

		''' <summary>
		''' Builds the metadata that maps each property to its column, type, caption and limits,
		''' plus the relationships to other collections. Definitions are added to the schema in the
		''' order they are written here.
		''' </summary>
		Protected Overrides Sub InitializeSchema()

			Dim s As ISchema
			Dim piList As ListPropertyInfo

			s = New CALNENIX.API.Core.Schema
			' The schema is named after the list interface. Because IMembershipProducts is
			' referenced as CALNENIX.API.MembershipInfo.IMembershipProducts, the name becomes
			' "CALNENIX.API.MembershipInfo.IMembershipProducts".
			s.Name = Me._ListInterface.FullName
			s.ItemCaption = "Membership Product"
			s.TableName = "MBR_PRODUCT"
			s.DatabaseObjectType = DatabaseObjectTypeEnum.Table


			' Property Definition - ProductId
			Dim spi_ProductId As New LongValuePropertyInfo
			' ProductId is the only property given a KeyPosition, so it is the single key column.
			' Its allowed range runs from 0 to 999999999999, which is twelve nines.
			With spi_ProductId
				.Name = "ProductId"
				.ColumnName = "PRODUCT_ID"
				.Type = GetType(Long)
				.PropertyType = PropertyTypeEnum.DataValue
				.Caption = "Product ID"
				.Description = "This value property displays the product ID."
				.IsValueType = True
				.IsRequired = True
				.KeyPosition = 1
				.MinValue = 0
				.MaxValue = 999999999999
				.AccessModifier = AccessModifiers.ReadWrite
				.TypeRef = "NUMERIC_ID"
			End With
			s.Add(spi_ProductId)

			' Property Definition - OrganizationId
			Dim spi_OrganizationId As New StringValuePropertyInfo
			' Organization and org unit share the same rules: required, at most 8 characters,
			' uppercased, and typed ORG. Both also serve as the first two join pairs of the
			' MembershipGroupDetail lookup further down.
			With spi_OrganizationId
				.Name = "OrganizationId"
				.ColumnName = "ORG_ID"
				.Type = GetType(String)
				.PropertyType = PropertyTypeEnum.DataValue
				.Caption = "Organization"
				.Description = "This value property displays the organization ID."
				.IsValueType = True
				.IsRequired = True
				.MaxLength = 8
				.Capitalization = CapitalizationRuleEnum.Uppercase
				.AccessModifier = AccessModifiers.ReadWrite
				.TypeRef = "ORG"
			End With
			s.Add(spi_OrganizationId)

			' Property Definition - OrganizationUnitId
			Dim spi_OrganizationUnitId As New StringValuePropertyInfo
			With spi_OrganizationUnitId
				.Name = "OrganizationUnitId"
				.ColumnName = "ORG_UNIT_ID"
				.Type = GetType(String)
				.PropertyType = PropertyTypeEnum.DataValue
				.Caption = "Org Unit"
				.Description = "This value property displays the Org Unit ID."
				.IsValueType = True
				.IsRequired = True
				.MaxLength = 8
				.Capitalization = CapitalizationRuleEnum.Uppercase
				.AccessModifier = AccessModifiers.ReadWrite
				.TypeRef = "ORG"
			End With
			s.Add(spi_OrganizationUnitId)

			' Property Definition - Level1
			Dim spi_Level1 As New StringValuePropertyInfo
			' The three Level properties are required, limited to 12 characters, and marked
			' read-only on update, so they can be set when the row is first created but not
			' changed later. Level1 is also a join pair of MembershipGroupDetail.
			With spi_Level1
				.Name = "Level1"
				.ColumnName = "LEVEL1"
				.Type = GetType(String)
				.PropertyType = PropertyTypeEnum.DataValue
				.Caption = "Level 1"
				.Description = "This value property displays the Level 1."
				.IsValueType = True
				.IsRequired = True
				.IsReadOnly.OnUpdate = True
				.MaxLength = 12
				.AccessModifier = AccessModifiers.ReadWrite
				.TypeRef = "MBR_LEVEL"
			End With
			s.Add(spi_Level1)

			' Property Definition - Level2
			Dim spi_Level2 As New StringValuePropertyInfo
			With spi_Level2
				.Name = "Level2"
				.ColumnName = "LEVEL2"
				.Type = GetType(String)
				.PropertyType = PropertyTypeEnum.DataValue
				.Caption = "Level 2"
				.Description = "This value property displays the Level 2."
				.IsValueType = True
				.IsRequired = True
				.IsReadOnly.OnUpdate = True
				.MaxLength = 12
				' Level2 and Level3 must also match this pattern. Because of the + quantifier, an
				' empty value fails it, and a value with a space such as "GOLD 2" fails as well.
				.ValidationExpression = "^[a-zA-Z0-9-_]+$"
				.AccessModifier = AccessModifiers.ReadWrite
				.TypeRef = "MBR_LEVEL"
			End With
			s.Add(spi_Level2)

			' Property Definition - Level3
			Dim spi_Level3 As New StringValuePropertyInfo
			With spi_Level3
				.Name = "Level3"
				.ColumnName = "LEVEL3"
				.Type = GetType(String)
				.PropertyType = PropertyTypeEnum.DataValue
				.Caption = "Level 3"
				.Description = "This value property displays the Level 3."
				.IsValueType = True
				.IsRequired = True
				.IsReadOnly.OnUpdate = True
				.MaxLength = 12
				.ValidationExpression = "^[a-zA-Z0-9-_]+$"
				.AccessModifier = AccessModifiers.ReadWrite
				.TypeRef = "MBR_LEVEL"
			End With
			s.Add(spi_Level3)

			' Property Definition - Description
			Dim spi_Description As New StringValuePropertyInfo
			With spi_Description
				.Name = "Description"
				.ColumnName = "DESCR"
				.Type = GetType(String)
				.PropertyType = PropertyTypeEnum.DataValue
				.Caption = "Description"
				.Description = "This value property displays the description."
				.IsValueType = True
				.IsRequired = True
				' Description is required and capped at 500 characters.
				.MaxLength = 500
				.AccessModifier = AccessModifiers.ReadWrite
				.TypeRef = "PRODUCT_MEDIUM_DESCRIPTION"
			End With
			s.Add(spi_Description)

			' Property Definition - RecalculateRenewalFlag
			Dim spi_RecalculateRenewalFlag As New BooleanValuePropertyInfo
			' RecalculateRenewalFlag, RenewAllComponentsFlag and IncludeInCountFlag all default to
			' True and share the YES_NO type reference.
			With spi_RecalculateRenewalFlag
				.Name = "RecalculateRenewalFlag"
				.ColumnName = "RECALCULATE_RENEWAL_FLAG"
				.Type = GetType(Boolean)
				.PropertyType = PropertyTypeEnum.DataValue
				.Caption = "Recalculate Renewal"
				.Description = "This value property allows for the setting of the Recalculate Renewal flag."
				.IsValueType = True
				.DefaultValue = True
				.AccessModifier = AccessModifiers.ReadWrite
				.TypeRef = "YES_NO"
			End With
			s.Add(spi_RecalculateRenewalFlag)

			' Property Definition - RenewAllComponentsFlag
			Dim spi_RenewAllComponentsFlag As New BooleanValuePropertyInfo
			With spi_RenewAllComponentsFlag
				.Name = "RenewAllComponentsFlag"
				.ColumnName = "RENEW_ALL_COMPONENTS_FLAG"
				.Type = GetType(Boolean)
				.PropertyType = PropertyTypeEnum.DataValue
				.Caption = "Renew Components"
				.Description = "This value property allows for the setting of the Fenew All Components flag."
				.IsValueType = True
				.DefaultValue = True
				.AccessModifier = AccessModifiers.ReadWrite
				.TypeRef = "YES_NO"
			End With
			s.Add(spi_RenewAllComponentsFlag)

			' Property Definition - SubgroupMasterCustomer
			Dim spi_SubgroupMasterCustomer As New StringValuePropertyInfo
			' The maximum length is not fixed here. It is read from
			' App.ApplicationRuntimeParameters.CustomerIDLength each time the schema is built. The
			' value is uppercased and set up for left padding with the character '0' and an empty
			' prefix. It is not required, and it pairs with SubgroupSubCustomer in the
			' SubGroupCustomer lookup.
			With spi_SubgroupMasterCustomer
				.Name = "SubgroupMasterCustomer"
				.ColumnName = "SUBGROUP_MAST_CUST"
				.Type = GetType(String)
				.PropertyType = PropertyTypeEnum.DataValue
				.Caption = "Sub-Group ID"
				.Description = "This value property displays the Sub-Group customer ID."
				.IsValueType = True
				.MaxLength = App.ApplicationRuntimeParameters.CustomerIDLength
				.Capitalization = CapitalizationRuleEnum.Uppercase
				.PaddingDirection = StringPaddingDirectionEnum.Left
				.PaddingCharacter = "0"c
				.PaddingPrefix = ""
				.AccessModifier = AccessModifiers.ReadWrite
				.TypeRef = "CUSTOMER_ID"
			End With
			s.Add(spi_SubgroupMasterCustomer)

			' Property Definition - SubgroupSubCustomer
			Dim spi_SubgroupSubCustomer As New IntegerValuePropertyInfo
			' The sub customer number defaults to 0 and is limited to the range -999 through 999.
			With spi_SubgroupSubCustomer
				.Name = "SubgroupSubCustomer"
				.ColumnName = "SUBGROUP_SUB_CUST"
				.Type = GetType(Integer)
				.PropertyType = PropertyTypeEnum.DataValue
				.Caption = "Sub ID"
				.Description = "This value property displays the Sub-Group subcustomer ID."
				.IsValueType = True
				.DefaultValue = 0
				.MinValue = -999
				.MaxValue = 999
				.AccessModifier = AccessModifiers.ReadWrite
				.TypeRef = "SUB_SEQUENCE"
			End With
			s.Add(spi_SubgroupSubCustomer)

			' Property Definition - AddedBy
			Dim spi_AddedBy As New StringValuePropertyInfo
			' Only AddedBy is required among the audit fields. ChangedBy has the same 20-character
			' uppercase rules without being required, and the two date fields have no requirement
			' at all.
			With spi_AddedBy
				.Name = "AddedBy"
				.ColumnName = "ADDOPER"
				.Type = GetType(String)
				.PropertyType = PropertyTypeEnum.DataValue
				.Caption = "Added by"
				.Description = "This value property displays the name of the person who added the record."
				.IsValueType = True
				.IsRequired = True
				.MaxLength = 20
				.Capitalization = CapitalizationRuleEnum.Uppercase
				.AccessModifier = AccessModifiers.ReadWrite
				.TypeRef = "USER_ID"
			End With
			s.Add(spi_AddedBy)

			' Property Definition - AddedOn
			Dim spi_AddedOn As New DateValuePropertyInfo
			With spi_AddedOn
				.Name = "AddedOn"
				.ColumnName = "ADDDATE"
				.Type = GetType(Date)
				.PropertyType = PropertyTypeEnum.DataValue
				.Caption = "Added on"
				.Description = "This value property displays the date the record was added."
				.IsValueType = True
				.AccessModifier = AccessModifiers.ReadWrite
				.TypeRef = "datetime"
			End With
			s.Add(spi_AddedOn)

			' Property Definition - ChangedBy
			Dim spi_ChangedBy As New StringValuePropertyInfo
			With spi_ChangedBy
				.Name = "ChangedBy"
				.ColumnName = "MODOPER"
				.Type = GetType(String)
				.PropertyType = PropertyTypeEnum.DataValue
				.Caption = "Modified by"
				.Description = "This value property displays the name of the person who last modified the record."
				.IsValueType = True
				.MaxLength = 20
				.Capitalization = CapitalizationRuleEnum.Uppercase
				.AccessModifier = AccessModifiers.ReadWrite
				.TypeRef = "USER_ID"
			End With
			s.Add(spi_ChangedBy)

			' Property Definition - ChangedOn
			Dim spi_ChangedOn As New DateValuePropertyInfo
			With spi_ChangedOn
				.Name = "ChangedOn"
				.ColumnName = "MODDATE"
				.Type = GetType(Date)
				.PropertyType = PropertyTypeEnum.DataValue
				.Caption = "Modified on"
				.Description = "This value property displays the date the record was last modified."
				.IsValueType = True
				.AccessModifier = AccessModifiers.ReadWrite
				.TypeRef = "datetime"
			End With
			s.Add(spi_ChangedOn)

			' Property Definition - ConcurrencyId
			Dim spi_ConcurrencyId As New LongValuePropertyInfo
			' ConcurrencyId uses the same 0 to 999999999999 range as ProductId, but it has no key
			' position and is not required.
			With spi_ConcurrencyId
				.Name = "ConcurrencyId"
				.ColumnName = "CONCURRENCY_ID"
				.Type = GetType(Long)
				.PropertyType = PropertyTypeEnum.DataValue
				.Caption = "Concurrency ID"
				.Description = "This value property displays the concurrency ID."
				.IsValueType = True
				.MinValue = 0
				.MaxValue = 999999999999
				.AccessModifier = AccessModifiers.ReadWrite
				.TypeRef = "CONCURRENCY_ID"
			End With
			s.Add(spi_ConcurrencyId)

			' Property Definition - IncludeInCountFlag
			Dim spi_IncludeInCountFlag As New BooleanValuePropertyInfo
			With spi_IncludeInCountFlag
				.Name = "IncludeInCountFlag"
				.ColumnName = "INCLUDE_IN_COUNT_FLAG"
				.Type = GetType(Boolean)
				.PropertyType = PropertyTypeEnum.DataValue
				.Caption = "Include In Count"
				.Description = "This value property allows for the setting of the Include In Count flag."
				.IsValueType = True
				.DefaultValue = True
				.AccessModifier = AccessModifiers.ReadWrite
				.TypeRef = "YES_NO"
			End With
			s.Add(spi_IncludeInCountFlag)

			' Property Definition - OnlineContentURL
			Dim spi_OnlineContentURL As New StringValuePropertyInfo
			With spi_OnlineContentURL
				.Name = "OnlineContentURL"
				.ColumnName = "ONLINE_CONTENT_URL"
				.Type = GetType(String)
				.PropertyType = PropertyTypeEnum.DataValue
				.Caption = "Online Content URL"
				.Description = "The URL that the member uses to access the online content to which the membership entitles him"
				.IsValueType = True
				' The URL is limited to 100 characters.
				.MaxLength = 100
				.AccessModifier = AccessModifiers.ReadWrite
				.TypeRef = "URL"
			End With
			s.Add(spi_OnlineContentURL)

			' Property Definition - MemberGroup
			Dim cpi_MemberGroup As New CodePropertyInfo
			' MemberGroup is typed MemberGroupLookup and takes no code parameters, unlike the
			' three AppCode properties below. It is a join field of both the Product lookup and
			' the MembershipGroupDetail lookup.
			With cpi_MemberGroup
				.Name = "MemberGroup"
				.ColumnName = "MEMBER_GROUP"
				.IsValueType = True
				.PropertyType = PropertyTypeEnum.Code
				.Type = GetType(MemberGroupLookup)
				.Caption = "Member Group"
				.Description = "This code property displays the Member Group code."
				.AccessModifier = AccessModifiers.ReadWrite
			End With
			s.Add(cpi_MemberGroup)

			' Property Definition - DefaultEndMask
			Dim cpi_DefaultEndMask As New CodePropertyInfo
			With cpi_DefaultEndMask
				.Name = "DefaultEndMask"
				.ColumnName = "DEFAULT_END_MASK"
				.IsValueType = True
				.PropertyType = PropertyTypeEnum.Code
				.Type = GetType(AppCode)
				.Caption = "End Mask"
				.Description = "This code property displays the Default End Mask code."
				.AccessModifier = AccessModifiers.ReadWrite
				' The two parameters select the code set: subsystem "MBR" and type "DEF_END_MASK".
				' The start mask and associate class properties use the same pattern with their
				' own Type value.
				.Parameters.Add(New CodeParameter("Subsystem", "MBR", False))
				.Parameters.Add(New CodeParameter("Type", "DEF_END_MASK", False))
			End With
			s.Add(cpi_DefaultEndMask)

			' Property Definition - DefaultStartMask
			Dim cpi_DefaultStartMask As New CodePropertyInfo
			With cpi_DefaultStartMask
				.Name = "DefaultStartMask"
				.ColumnName = "DEFAULT_START_MASK"
				.IsValueType = True
				.PropertyType = PropertyTypeEnum.Code
				.Type = GetType(AppCode)
				.Caption = "Start Mask"
				.Description = "This code property displays the Default Start Mask code."
				.AccessModifier = AccessModifiers.ReadWrite
				.Parameters.Add(New CodeParameter("Type", "DEF_START_MASK", False))
				.Parameters.Add(New CodeParameter("SubSystem", "MBR", False))
			End With
			s.Add(cpi_DefaultStartMask)

			' Property Definition - AssociateClassCode
			Dim cpi_AssociateClassCode As New CodePropertyInfo
			With cpi_AssociateClassCode
				.Name = "AssociateClassCode"
				.ColumnName = "ASSOCIATE_CLASS_CODE"
				.IsValueType = True
				.PropertyType = PropertyTypeEnum.Code
				.Type = GetType(AppCode)
				.Caption = "Associate Class"
				.Description = "This code property displays the Associate Class code."
				.AccessModifier = AccessModifiers.ReadWrite
				.Parameters.Add(New CodeParameter("Subsystem", "MBR", False))
				.Parameters.Add(New CodeParameter("Type", "ASSOCIATE_CLASS", False))
			End With
			s.Add(cpi_AssociateClassCode)

			' Embedded Collection Property Definition - Counts
			piList = New ListPropertyInfo
			With piList
				.Name = "Counts"
				.Type = GetType(IMembershipCounts)
				.PropertyType = PropertyTypeEnum.List
				.Caption = ""
				.Description = "This list property displays the counts."
				.IsValueType = False
				.Relationship.TargetCollectionInterface = GetType(IMembershipCounts)
				.Relationship.MinOccurs = 0
				.Relationship.MaxOccurs = 0
				.Relationship.Add(New RelationshipPair("ProductId", "ProductId", True))
				.Relationship.RelationshipType = RelationshipTypeEnum.Embedded
				.AccessModifier = AccessModifiers.ReadWrite
			End With
			s.Add(piList)

			' Embedded Collection Property Definition - PostalLinks
			piList = New ListPropertyInfo
			With piList
				.Name = "PostalLinks"
				.Type = GetType(IMembershipProductPostalLinks)
				.PropertyType = PropertyTypeEnum.List
				.Caption = ""
				.Description = "This list property displays the postal links."
				.IsValueType = False
				.Relationship.TargetCollectionInterface = GetType(IMembershipProductPostalLinks)
				.Relationship.MinOccurs = 0
				.Relationship.MaxOccurs = 0
				.Relationship.Add(New RelationshipPair("ProductId", "ProductId", True))
				.Relationship.RelationshipType = RelationshipTypeEnum.Embedded
				.AccessModifier = AccessModifiers.ReadWrite
			End With
			s.Add(piList)

			' Collection Property Definition - Product
			piList = New ListPropertyInfo
			' This lookup joins on two pairs: ProductId to ProductId, and MemberGroup to the
			' product's ParentProduct. With MaxOccurs = 1, at most one product is expected,
			' although the item type is IProduct and the target collection is IProducts.
			With piList
				.Name = "Product"
				.Type = GetType(CALNENIX.API.ProductInfo.IProduct)
				.PropertyType = PropertyTypeEnum.List
				.Caption = ""
				.Description = "This list property displays the products."
				.IsValueType = False
				.Relationship.TargetCollectionInterface = GetType(CALNENIX.API.ProductInfo.IProducts)
				.Relationship.MinOccurs = 0
				.Relationship.MaxOccurs = 1
				.Relationship.Add(New RelationshipPair("ProductId", "ProductId", True))
				.Relationship.Add(New RelationshipPair("MemberGroup", "ParentProduct", True))
				.Relationship.RelationshipType = RelationshipTypeEnum.Lookup
				.AccessModifier = AccessModifiers.ReadWrite
			End With
			s.Add(piList)

			' Collection Property Definition - Subscriptions
			piList = New ListPropertyInfo
			' Subscriptions is a lookup rather than an embedded list. It joins on ProductId alone
			' and, like the embedded lists, keeps MaxOccurs at 0.
			With piList
				.Name = "Subscriptions"
				.Type = GetType(IMembershipRateSubscriptions)
				.PropertyType = PropertyTypeEnum.List
				.Caption = "Subscriptions"
				.Description = "This list property displays the subscriptions."
				.IsValueType = False
				.Relationship.TargetCollectionInterface = GetType(IMembershipRateSubscriptions)
				.Relationship.MinOccurs = 0
				.Relationship.MaxOccurs = 0
				.Relationship.Add(New RelationshipPair("ProductId", "ProductId", True))
				.Relationship.RelationshipType = RelationshipTypeEnum.Lookup
				.AccessModifier = AccessModifiers.ReadWrite
			End With
			s.Add(piList)

			' Collection Property Definition - SubGroupCustomer
			piList = New ListPropertyInfo
			' The customer is found by a composite key. SubgroupMasterCustomer maps to
			' MasterCustomerId and SubgroupSubCustomer maps to SubCustomerId, so a product with
			' sub customer 0 points at the customer whose sub ID is 0 under that master ID.
			With piList
				.Name = "SubGroupCustomer"
				.Type = GetType(CALNENIX.API.CustomerInfo.ICustomer)
				.PropertyType = PropertyTypeEnum.List
				.Caption = "Sub Group Customer"
				.Description = "This list property displays the Sub-Group customer."
				.IsValueType = False
				.Relationship.TargetCollectionInterface = GetType(CALNENIX.API.CustomerInfo.ICustomers)
				.Relationship.MinOccurs = 0
				.Relationship.MaxOccurs = 1
				.Relationship.Add(New RelationshipPair("SubgroupMasterCustomer", "MasterCustomerId", True))
				.Relationship.Add(New RelationshipPair("SubgroupSubCustomer", "SubCustomerId", True))
				.Relationship.RelationshipType = RelationshipTypeEnum.Lookup
				.AccessModifier = AccessModifiers.ReadWrite
			End With
			s.Add(piList)

			' Collection Property Definition - MembershipGroupDetail
			piList = New ListPropertyInfo
			' The group detail row is matched on four fields at once: organization, org unit,
			' member group and Level1. At most one match is expected.
			With piList
				.Name = "MembershipGroupDetail"
				.Type = GetType(IMembershipGroupDetail)
				.PropertyType = PropertyTypeEnum.List
				.Caption = "Membership Group Details"
				.Description = "This list property displays the membership group detail."
				.IsValueType = False
				.Relationship.TargetCollectionInterface = GetType(IMembershipGroupDetails)
				.Relationship.MinOccurs = 0
				.Relationship.MaxOccurs = 1
				.Relationship.Add(New RelationshipPair("OrganizationId", "OrganizationId", True))
				.Relationship.Add(New RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True))
				.Relationship.Add(New RelationshipPair("MemberGroup", "MemberGroup", True))
				.Relationship.Add(New RelationshipPair("Level1", "Level1", True))
				.Relationship.RelationshipType = RelationshipTypeEnum.Lookup
				.AccessModifier = AccessModifiers.ReadWrite
			End With
			s.Add(piList)

			' Collection Property Definition - MemberProductInfo
			piList = New ListPropertyInfo
			' This targets the same product collection as the Product lookup but joins on
			' ProductId only. Its pair passes ValuePropogationFlags.None, whereas every other pair
			' uses the three-argument form.
			With piList
				.Name = "MemberProductInfo"
				.Type = GetType(CALNENIX.API.ProductInfo.IProduct)
				.PropertyType = PropertyTypeEnum.List
				.Caption = "MemberProductInfo"
				.Description = "This list property dispays information about the Membership Property."
				.IsValueType = False
				.Relationship.TargetCollectionInterface = GetType(CALNENIX.API.ProductInfo.IProducts)
				.Relationship.MinOccurs = 0
				.Relationship.MaxOccurs = 1
				.Relationship.Add(New RelationshipPair("ProductId", "ProductId", True, ValuePropogationFlags.None))
				.Relationship.RelationshipType = RelationshipTypeEnum.Lookup
				.AccessModifier = AccessModifiers.ReadWrite
			End With
			s.Add(piList)

			' Transient Property Definition - TotalSubGroupProductCurrentActiveMemberCount
			Dim tpi_TotalSubGroupProductCurrentActiveMemberCount As New IntegerValuePropertyInfo
			' None of the transient definitions from here on set a ColumnName, so, unlike the
			' definitions above, they carry no mapping to a column of MBR_PRODUCT.
			With tpi_TotalSubGroupProductCurrentActiveMemberCount
				.Name = "TotalSubGroupProductCurrentActiveMemberCount"
				.Type = GetType(Integer)
				.PropertyType = PropertyTypeEnum.DataValue
				.Caption = "TotalSubGroupProduct Current Active MemberCount "
				.Description = "This transient property displays the current active members for the Sub-Group product."
				.IsValueType = True
				.AccessModifier = AccessModifiers.ReadWrite
			End With
			s.Add(tpi_TotalSubGroupProductCurrentActiveMemberCount)

			' Transient Property Definition - TotalSubGroupProductProformaMemberCount
			Dim tpi_TotalSubGroupProductProformaMemberCount As New IntegerValuePropertyInfo
			With tpi_TotalSubGroupProductProformaMemberCount
				.Name = "TotalSubGroupProductProformaMemberCount"
				.Type = GetType(Integer)
				.PropertyType = PropertyTypeEnum.DataValue
				.Caption = "TotalSubGroupProductProformaMemberCount"
				.Description = "This transient property displays the proforma members of the Sub-Group product."
				.IsValueType = True
				.AccessModifier = AccessModifiers.ReadWrite
			End With
			s.Add(tpi_TotalSubGroupProductProformaMemberCount)


			' Transient Property Definition - ProductCode
			Dim tpi_ProductCode As New StringValuePropertyInfo
			With tpi_ProductCode
				.Name = "ProductCode"
				.Type = GetType(String)
				.PropertyType = PropertyTypeEnum.DataValue
				.Caption = "Product Code"
				.Description = "This transient property displays the product code."
				.IsValueType = True
				.AccessModifier = AccessModifiers.ReadWrite
			End With
			s.Add(tpi_ProductCode)

			' Transient Property Definition - Level1List
			Dim tpi_Level1List As New ObjectValuePropertyInfo
			' Level1List holds an ICodeList object, yet it is declared as a data value with
			' IsValueType = True, the same as the scalar transients.
			With tpi_Level1List
				.Name = "Level1List"
				.Type = GetType(ICodeList)
				.PropertyType = PropertyTypeEnum.DataValue
				.Caption = "Level1 List"
				.Description = "This transient property displays the Level 1 list."
				.IsValueType = True
				.AccessModifier = AccessModifiers.ReadWrite
			End With
			s.Add(tpi_Level1List)


			' Transient Property Definition - MasterProductFlag
			Dim tpi_MasterProductFlag As New BooleanValuePropertyInfo
			With tpi_MasterProductFlag
				.Name = "MasterProductFlag"
				.Type = GetType(Boolean)
				.PropertyType = PropertyTypeEnum.DataValue
				.Caption = "Master Product"
				.Description = "This transient property displays the master product flag."
				.IsValueType = True
				.AccessModifier = AccessModifiers.ReadWrite
			End With
			s.Add(tpi_MasterProductFlag)

			' Transient Property Definition - MembershipStartDate
			Dim tpi_MembershipStartDate As New DateValuePropertyInfo
			With tpi_MembershipStartDate
				.Name = "MembershipStartDate"
				.Type = GetType(Date)
				.PropertyType = PropertyTypeEnum.DataValue
				.Caption = "Membership Start Date"
				.Description = "This transient property displays the start date of the membership product."
				.IsValueType = True
				.AccessModifier = AccessModifiers.ReadWrite
			End With
			s.Add(tpi_MembershipStartDate)

			' Transient Property Definition - MembershipEndDate
			Dim tpi_MembershipEndDate As New DateValuePropertyInfo
			With tpi_MembershipEndDate
				.Name = "MembershipEndDate"
				.Type = GetType(Date)
				.PropertyType = PropertyTypeEnum.DataValue
				.Caption = "Membership End Date"
				.Description = "This transient property displays the end date of the membership product."
				.IsValueType = True
				.AccessModifier = AccessModifiers.ReadWrite
			End With
			s.Add(tpi_MembershipEndDate)

			' Until this point the definitions exist only in the local schema. Registering it here
			' is what makes the schema visible to the collection.
			Me.Schemas.Add(s)

		End Sub

		''' <summary>
		''' Gets property descriptors for the concrete item type without needing an instance. The
		''' type is first resolved from IMembershipProduct, and then the method looks for a public
		''' static PropertyDescriptors method on that type or its bases.
		''' </summary>
		Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
			Dim member As System.Reflection.MethodInfo
			Dim apiType As Type = App.GetAPITypeForInterface(GetType(IMembershipProduct))

			' FlattenHierarchy lets a static method declared on a base class be found. GetMethod
			' throws AmbiguousMatchException if more than one public static overload has this
			' name.
			member = apiType.GetMethod("PropertyDescriptors", System.Reflection.BindingFlags.Static Or System.Reflection.BindingFlags.Public Or System.Reflection.BindingFlags.FlattenHierarchy)
			' When the item type provides no such method, the standard reflection-based
			' descriptors from TypeDescriptor are returned instead.
			If member Is Nothing Then
				Return System.ComponentModel.TypeDescriptor.GetProperties(apiType)
			Else
				' The method is invoked with no target and no arguments, so it must be
				' parameterless. Its result must be a PropertyDescriptorCollection, or DirectCast
				' throws.
				Return DirectCast(member.Invoke(Nothing, Nothing), System.ComponentModel.PropertyDescriptorCollection)
			End If
		End Function

#End Region

	End Class

End Namespace
