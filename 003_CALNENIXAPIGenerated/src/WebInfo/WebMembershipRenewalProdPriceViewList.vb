' Holds a typed, bindable collection of rows from the read-only view
' WEB_MBR_RENEWAL_PROD_PRICE_VW, each exposed through IWebMembershipRenewalProdPriceView.
' InitializeClass maps the list and item interfaces to concrete types through [Global].App, and
' InitializeSchema describes the view's columns, its three-part key, two code lookups, four child
' lists and a set of properties with no column. Fill(ProductId, RateStructure, RateCode) rebuilds
' the shared Filter from the key values and then runs the parameterless Fill. The typed Add,
' AddNew, CreateNew and Remove members cast to and from IBusinessObject and delegate to the base
' collection. The shared PropertyDescriptors describes the item type for component-model binding.
#Region "Option Statements"
Option Explicit On
Option Strict On
#End Region

#Region "Imports Statements"
Imports CALNENIX.API.Core
Imports System.ComponentModel
Imports System.Reflection
Imports CALNENIX.API.WebInfo
Imports CALNENIX.API.MembershipInfo
Imports system.Runtime.Serialization
#End Region

#Region "Web Membership Renewal Prod Price View List"

Namespace WebInfo

	''' <summary>
	''' A collection of Web Membership Renewal Prod Price View objects
	''' </summary>
	<Serializable(),
	  Description("A collection of Web Membership Renewal Prod Price View objects"),
	  Bindable(True),
	  ListBindable(True)>
	Public Class WebMembershipRenewalProdPriceViewList
		Inherits BusinessObjectCollection
		Implements IWebMembershipRenewalProdPriceViewList
		''' <summary>
		''' Backing value for SelectedPrice. It starts as an empty string and nothing in this class
		''' assigns it, so it changes only if other code in the same assembly writes to this Friend
		''' field.
		''' </summary>
		Friend _SelectedPrice As String = String.Empty

#Region "Constructor"

		''' <summary>
		''' Default Constructor
		''' </summary>
		''' <remarks></remarks>
		Public Sub New()
			' Creates an unnamed list with no organization context. InitializeClass later supplies
			' the default name.
			MyBase.New()
		End Sub

		''' <summary>
		''' Overloaded Constructor
		''' </summary>
		''' <param name="OrgId">The ID of the Organization</param>
		''' <param name="OrgUnitId">The ID of the Organization Unit</param>
		''' <remarks></remarks>
		Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
			' Scopes the list to an organization and organization unit. The base class receives
			' both IDs unchanged.
			MyBase.New(OrgId, OrgUnitId)
		End Sub

		''' <summary>
		''' Creates a new Web Membership Renewal Prod Price View list within the specified org and orgunit.
		''' </summary>
		''' <param name="Name">The Name of the list</param>
		''' <param name="ParentObject">A reference to the list's parent object</param>
		''' <remarks></remarks>
		Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
			' Creates a list with an explicit name that is owned by a parent business object.
			MyBase.New(Name, ParentObject)
		End Sub

		''' <summary>
		''' The special constructor is used to deserialize values.
		''' </summary>
		''' <param name="info"></param>
		''' <param name="context"></param>
		Public Sub New(info As SerializationInfo, context As StreamingContext)
			' Matches the constructor signature that .NET serialization calls when it rebuilds an
			' ISerializable object. The serialized state is passed unchanged to the base class.
			MyBase.New(info, context)
		End Sub

#End Region

#Region "Schema Definition Methods - Initialize, Add, and Apply"

		''' <summary>
		''' This method provides common initialization for this class in all constructors
		''' It lets you set the Name, and IBusinessObject references for this object
		''' </summary>
		Protected Overrides Sub InitializeClass()
			' Replaces only an empty name, so a name that a constructor has already set is kept.
			If Me.Name.Length = 0 Then Me.Name = "WebMembershipRenewalProdPriceViewList"
			Me.CALNENIXNamespace = Enumerations.NamespaceEnum.MembershipInfo
			'The List Class implements the IWebMembershipRenewalProdPriceViewList interface
			Me._ListInterface = GetType(IWebMembershipRenewalProdPriceViewList)
			' Resolves the concrete list class from the interface at run time through the
			' application's type mapping, so the class is not hard-coded.
			Me._ListType = [Global].App.GetAPITypeForInterface(Me._ListInterface)
			'The List Class contains object that implement the IWebMembershipRenewalProdPriceView Interface
			Me._ItemInterface = GetType(IWebMembershipRenewalProdPriceView)
			' Resolves the item class in the same way. Later typed casts on items and the shared
			' PropertyDescriptors rely on this interface-to-type mapping.
			Me._ItemType = [Global].App.GetAPITypeForInterface(Me._ItemInterface)

		End Sub

		''' <summary>
		''' Overridable Property returns the WebMembershipRenewalProdPriceView at the specified location
		''' in the list.
		''' </summary>
		''' <param name="nIndex">Index of the WebMembershipRenewalProdPriceView to return.</param>
		''' <value></value>
		''' <returns>The WebMembershipRenewalProdPriceView at the specified location in the list</returns>
		''' <remarks></remarks>
		<Browsable(False)>
		Public Overloads ReadOnly Property Item(ByVal nIndex As Integer) As IWebMembershipRenewalProdPriceView Implements IWebMembershipRenewalProdPriceViewList.Item
			Get
				' Checks the index against both bounds and returns Nothing instead of throwing.
				' For example, with 3 items, an index of 0 to 2 returns an item, while -1 or 3
				' returns Nothing.
				If (nIndex >= 0 And nIndex < Me.Items.Count) Then
					Return CType(MyBase.Item(nIndex), IWebMembershipRenewalProdPriceView)
				Else
					Return Nothing
				End If
			End Get
		End Property

		''' <summary>
		''' Filters the list to WebMembershipRenewalProdPriceView objects that are referenced by the specified primary key.
		''' </summary>
		''' <param name="ProductId">The PRODUCT_ID value to filter on.</param>
		''' <param name="RateStructure">The RATE_STRUCTURE value to filter on.</param>
		''' <param name="RateCode">The RATE_CODE value to filter on.</param>
		Public Overridable Overloads Sub Fill(ByVal ProductId As Int64, ByVal RateStructure As String, ByVal RateCode As String) Implements IWebMembershipRenewalProdPriceViewList.Fill
			' Clears any earlier criteria so that this call filters only on the three key values
			' below.
			Filter.Reset()
			' The filter takes strings, so the Int64 key is converted with CStr; for example, 1042
			' becomes "1042". The keys are added under their schema property names, in the same
			' order as KeyPosition 1 to 3.
			Filter.Add("ProductId", CStr(ProductId))
			Filter.Add("RateStructure", RateStructure)
			Filter.Add("RateCode", RateCode)
			' Runs the parameterless Fill overload with the filter that was just built.
			Me.Fill()
		End Sub

		''' <summary>
		''' Adds the Web Membership Renewal Prod Price View to the list.
		''' </summary>
		''' <param name="Item">The Web Membership Renewal Prod Price View to add.</param>
		''' <returns>The position into which the new element was inserted.</returns>
		''' <remarks></remarks>
		Public Shadows Function Add(ByVal Item As IWebMembershipRenewalProdPriceView) As Integer Implements IWebMembershipRenewalProdPriceViewList.Add
			' The typed item is cast up to IBusinessObject so that the base collection's Add
			' receives it.
			MyBase.Add(CType(Item, IBusinessObject))
			' Reports the new item's position as the last index. For example, adding to a list of
			' 2 makes Count 3, so 2 is returned.
			Return Me.Count - 1
		End Function

		''' <summary>
		''' Creates and adds a new Web Membership Renewal Prod Price View to the list
		''' </summary>
		''' <returns>The created Web Membership Renewal Prod Price View</returns>
		''' <remarks></remarks>
		Public Shadows Function AddNew() As IWebMembershipRenewalProdPriceView Implements IWebMembershipRenewalProdPriceViewList.AddNew
			' The base AddNew creates the item as the concrete type resolved in InitializeClass,
			' which is what lets this cast to the item interface succeed.
			Return CType(MyBase.AddNew(), IWebMembershipRenewalProdPriceView)
		End Function
		''' <summary>
		''' Creates a new Web Membership Renewal Prod Price View and adds to the list
		''' </summary>
		''' <returns>The Web Membership Renewal Prod Price View created</returns>
		''' <remarks></remarks>
		Public Function CreateNew() As IWebMembershipRenewalProdPriceView Implements IWebMembershipRenewalProdPriceViewList.CreateNew
			' The object is created through the base class, so its concrete type comes from the
			' mapping set in InitializeClass.
			Dim obj As IBusinessObject = MyBase.BaseCreateNew

			' Marks the created object as new before it is handed to the caller.
			obj.IsNewObjectFlag = True

			' The cast succeeds because the base class creates instances of the type that was
			' resolved for IWebMembershipRenewalProdPriceView.
			Return CType(obj, IWebMembershipRenewalProdPriceView)

		End Function

		''' <summary>
		'''  Deletes the specified object from the list.  
		''' </summary>
		''' <param name="Item">The object to remove from the list.</param>
		Public Shadows Sub Remove(ByVal Item As IWebMembershipRenewalProdPriceView) Implements IWebMembershipRenewalProdPriceViewList.Remove
			' The item is cast to IBusinessObject so that the base collection's Remove is called
			' rather than this shadowing overload.
			MyBase.Remove(CType(Item, IBusinessObject))
		End Sub

		''' <summary>
		''' Selected Price
		''' </summary>
		Public Overridable ReadOnly Property SelectedPrice() As String Implements IWebMembershipRenewalProdPriceViewList.SelectedPrice
			Get
				' Returns the Friend field unchanged; the value is an empty string unless assembly
				' code has set it.
				Return _SelectedPrice
			End Get
		End Property
		''' <summary>
		''' This method is called to build the Schema object. Each class has a related Schema object that
		''' defines the persistent properties and some meta information about this business object.
		''' </summary>
		''' <remarks></remarks>
		Protected Overrides Sub InitializeSchema()

			' Builds one schema that maps properties to the view's columns, then registers it at
			' the end of this method.
			Dim newSchema As ISchema = New Schema

			' The schema is named after the full name of the list interface, not after the class.
			newSchema.Name = Me._ListInterface.FullName
			newSchema.ItemCaption = "Web Membership Renewal Prod Price View"
			newSchema.TableName = "WEB_MBR_RENEWAL_PROD_PRICE_VW"
			' The object is marked as a database view; every property below also has Read access
			' only.
			newSchema.DatabaseObjectType = DatabaseObjectTypeEnum.View

			Dim p As ValuePropertyInfo
			Dim lp As ListPropertyInfo

			''''' Value Properties 

			p = New LongValuePropertyInfo()
			With p
				.Name = "ProductId"
				.ColumnName = "PRODUCT_ID"
				.Type = GetType(System.Int64)
				.PropertyType = Enumerations.PropertyTypeEnum.Value
				.Caption = "Product Id"
				.Description = "Product Id"
				.IsValueType = True
				.IsRequired = True
				' ProductId is the first part of the composite key, followed by RateStructure (2)
				' and RateCode (3). This is the same set of values that Fill filters on.
				.KeyPosition = 1
				' The allowed range is plus or minus 999,999,999,999, twelve nines on each side.
				CType(p, LongValuePropertyInfo).MinValue = -999999999999
				CType(p, LongValuePropertyInfo).MaxValue = 999999999999
				.AccessModifier = Enumerations.AccessModifiers.Read
				.TypeRef = "NUMERIC_ID"
			End With
			newSchema.Add(p)

			p = New StringValuePropertyInfo()
			' p is declared as ValuePropertyInfo, so it is cast to the string subtype to reach
			' MaxLength. Option Strict On rules out late-bound member access.
			With CType(p, StringValuePropertyInfo)
				.Name = "CurrencyCode"
				.ColumnName = "CURRENCY_CODE"
				.Type = GetType(System.String)
				.PropertyType = Enumerations.PropertyTypeEnum.Value
				.Caption = "Currency"
				.Description = "Currency"
				.IsValueType = True
				.IsRequired = True
				' Currency codes are limited to 6 characters and are required.
				.MaxLength = 6
				.AccessModifier = Enumerations.AccessModifiers.Read
				.TypeRef = "CURRENCY"
			End With
			newSchema.Add(p)

			p = New DecimalValuePropertyInfo()
			With p
				.Name = "Price"
				.ColumnName = "PRICE"
				.Type = GetType(System.Decimal)
				.PropertyType = Enumerations.PropertyTypeEnum.Value
				.Caption = "Price"
				.Description = "Price"
				.IsValueType = True
				.IsRequired = True
				' The price defaults to 0 and is bounded at plus or minus 9,999,999,999.99, with
				' two decimal places.
				CType(p, DecimalValuePropertyInfo).DefaultValue = 0
				CType(p, DecimalValuePropertyInfo).MinValue = -9999999999.99D
				CType(p, DecimalValuePropertyInfo).MaxValue = 9999999999.99D
				.AccessModifier = Enumerations.AccessModifiers.Read
				.TypeRef = "PRICE"
			End With
			newSchema.Add(p)

			p = New StringValuePropertyInfo()
			With p
				' The five user-defined fields set no MaxLength and are not required, unlike
				' CurrencyCode.
				.Name = "UserDefinedField1"
				.ColumnName = "USER_DEFINED_FIELD_1"
				.Type = GetType(System.String)
				.PropertyType = Enumerations.PropertyTypeEnum.Value
				.Caption = "UserDefinedField1"
				.Description = "UserDefinedField1"
				.IsValueType = True
				.AccessModifier = Enumerations.AccessModifiers.Read
				.TypeRef = "varchar"
			End With
			newSchema.Add(p)

			p = New StringValuePropertyInfo()
			With p
				.Name = "UserDefinedField2"
				.ColumnName = "USER_DEFINED_FIELD_2"
				.Type = GetType(System.String)
				.PropertyType = Enumerations.PropertyTypeEnum.Value
				.Caption = "UserDefinedField2"
				.Description = "UserDefinedField2"
				.IsValueType = True
				.AccessModifier = Enumerations.AccessModifiers.Read
				.TypeRef = "varchar"
			End With
			newSchema.Add(p)

			p = New StringValuePropertyInfo()
			With p
				.Name = "UserDefinedField3"
				.ColumnName = "USER_DEFINED_FIELD_3"
				.Type = GetType(System.String)
				.PropertyType = Enumerations.PropertyTypeEnum.Value
				.Caption = "UserDefinedField3"
				.Description = "UserDefinedField3"
				.IsValueType = True
				.AccessModifier = Enumerations.AccessModifiers.Read
				.TypeRef = "varchar"
			End With
			newSchema.Add(p)

			p = New StringValuePropertyInfo()
			With p
				.Name = "UserDefinedField4"
				.ColumnName = "USER_DEFINED_FIELD_4"
				.Type = GetType(System.String)
				.PropertyType = Enumerations.PropertyTypeEnum.Value
				.Caption = "UserDefinedField4"
				.Description = "UserDefinedField4"
				.IsValueType = True
				.AccessModifier = Enumerations.AccessModifiers.Read
				.TypeRef = "varchar"
			End With
			newSchema.Add(p)

			p = New StringValuePropertyInfo()
			With p
				.Name = "UserDefinedField5"
				.ColumnName = "USER_DEFINED_FIELD_5"
				.Type = GetType(System.String)
				.PropertyType = Enumerations.PropertyTypeEnum.Value
				.Caption = "UserDefinedField5"
				.Description = "UserDefinedField5"
				.IsValueType = True
				.AccessModifier = Enumerations.AccessModifiers.Read
				.TypeRef = "varchar"
			End With
			newSchema.Add(p)

			p = New StringValuePropertyInfo()
			With CType(p, StringValuePropertyInfo)
				.Name = "ShortName"
				.ColumnName = "SHORT_NAME"
				.Type = GetType(System.String)
				.PropertyType = Enumerations.PropertyTypeEnum.Value
				.Caption = "Short Name"
				.Description = "Short Name"
				.IsValueType = True
				' The short name allows up to 500 characters.
				.MaxLength = 500
				.AccessModifier = Enumerations.AccessModifiers.Read
				.TypeRef = "varchar"
			End With
			newSchema.Add(p)

			p = New StringValuePropertyInfo()
			With CType(p, StringValuePropertyInfo)
				.Name = "ProductCode"
				.ColumnName = "PRODUCT_CODE"
				.Type = GetType(System.String)
				.PropertyType = Enumerations.PropertyTypeEnum.Value
				.Caption = "Product Code"
				.Description = "Product Code"
				.IsValueType = True
				' ProductCode and ParentProduct share the PRODUCT_CODE type reference and the
				' 24-character limit. ParentProduct is the value that the child lists below match
				' against MemberGroup.
				.MaxLength = 24
				.AccessModifier = Enumerations.AccessModifiers.Read
				.TypeRef = "PRODUCT_CODE"
			End With
			newSchema.Add(p)

			p = New StringValuePropertyInfo()
			With CType(p, StringValuePropertyInfo)
				.Name = "ParentProduct"
				.ColumnName = "PARENT_PRODUCT"
				.Type = GetType(System.String)
				.PropertyType = Enumerations.PropertyTypeEnum.Value
				.Caption = "Parent Product"
				.Description = "Parent Product"
				.IsValueType = True
				.MaxLength = 24
				.AccessModifier = Enumerations.AccessModifiers.Read
				.TypeRef = "PRODUCT_CODE"
			End With
			newSchema.Add(p)

			p = New BooleanValuePropertyInfo()
			With p
				.Name = "DefaultForWebFlag"
				' The property name differs from its column: DefaultForWebFlag reads
				' DEFAULT_RATE_WEB_FLAG, which is typed as YES_NO.
				.ColumnName = "DEFAULT_RATE_WEB_FLAG"
				.Type = GetType(System.Boolean)
				.PropertyType = Enumerations.PropertyTypeEnum.Value
				.Caption = "Default For Web Flag"
				.Description = "Default For Web Flag"
				.IsValueType = True
				.AccessModifier = Enumerations.AccessModifiers.Read
				.TypeRef = "YES_NO"
			End With
			newSchema.Add(p)

			''''' Code Properties

			p = New CodePropertyInfo()
			With CType(p, CodePropertyInfo)
				.Name = "RateStructure"
				.ColumnName = "RATE_STRUCTURE"
				.IsValueType = True
				' This is a code lookup, not a plain value; its values come from the
				' OrderDetailRateStructure type set below.
				.PropertyType = Enumerations.PropertyTypeEnum.CodeLookup
				.Type = GetType(OrderDetailRateStructure)
				.Caption = "Rate Structure"
				.Description = "Rate Structure"
				.KeyPosition = 2
				.IsRequired = True
				.AccessModifier = Enumerations.AccessModifiers.Read
				' The rate-structure lookup is parameterised by the row's product ID, so the valid
				' codes depend on the product.
				.Parameters.Add(New CodeParameter("ProductId", "PRODUCT_ID", True))
			End With
			newSchema.Add(p)

			p = New CodePropertyInfo()
			With CType(p, CodePropertyInfo)
				.Name = "RateCode"
				.ColumnName = "RATE_CODE"
				.IsValueType = True
				.PropertyType = Enumerations.PropertyTypeEnum.CodeLookup
				.Type = GetType(OrderRateCode)
				.Caption = "Rate Code"
				.Description = "Rate Code"
				' RateCode is the last part of the key, and it is also sent to every child list
				' below.
				.KeyPosition = 3
				.IsRequired = True
				.AccessModifier = Enumerations.AccessModifiers.Read
				' The rate-code lookup takes both the product ID and the rate structure, so valid
				' rate codes depend on the two earlier key parts.
				.Parameters.Add(New CodeParameter("PRODUCT_ID", "PRODUCT_ID", True))
				.Parameters.Add(New CodeParameter("RATE_STRUCTURE", "RATE_STRUCTURE", True))
			End With
			newSchema.Add(p)

			''''' Collection Properties 

			lp = New ListPropertyInfo()
			With lp
				.Name = "BenefitInfo"
				' Benefit information is a one-to-many child collection of
				' IMembershipRateSubscriptions rows. Its MinOccurs and MaxOccurs are both set to
				' 0.
				.Type = GetType(IMembershipRateSubscriptions)
				.PropertyType = Enumerations.PropertyTypeEnum.Object
				.Caption = "Benefit Information"
				.Description = "Benefit Information"
				.IsValueType = False
				.Relationship.TargetCollectionInterface = GetType(IMembershipRateSubscriptions)
				.Relationship.MinOccurs = 0
				.Relationship.MaxOccurs = 0
				' Each of the three key values is matched by the same name on the child and flows
				' only from parent to child, so the children share this row's full key.
				.Relationship.Add(New RelationshipPair("ProductId", "ProductId", True, Enumerations.ValuePropogationFlags.ParentToChild))
				.Relationship.Add(New RelationshipPair("RateStructure", "RateStructure", True, Enumerations.ValuePropogationFlags.ParentToChild))
				.Relationship.Add(New RelationshipPair("RateCode", "RateCode", True, Enumerations.ValuePropogationFlags.ParentToChild))
				.Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.OneToMany
				.AccessModifier = Enumerations.AccessModifiers.Read
			End With
			newSchema.Add(lp)

			lp = New ListPropertyInfo()
			With lp
				.Name = "Chapters"
				' Chapters is a one-to-many child list of sub-product view rows.
				.Type = GetType(IWebMembershipRenewalSubProductViewList)
				.PropertyType = Enumerations.PropertyTypeEnum.Object
				.Caption = "Chapters"
				.Description = "Chapters"
				.IsValueType = False
				.Relationship.TargetCollectionInterface = GetType(IWebMembershipRenewalSubProductViewList)
				.Relationship.MinOccurs = 0
				.Relationship.MaxOccurs = 0
				' The parent's ParentProduct is matched to the child's MemberGroup, which is a
				' different name. RateCode and CurrencyCode are matched by the same name, and all
				' three values flow from parent to child.
				.Relationship.Add(New RelationshipPair("ParentProduct", "MemberGroup", True, Enumerations.ValuePropogationFlags.ParentToChild))
				.Relationship.Add(New RelationshipPair("RateCode", "RateCode", True, Enumerations.ValuePropogationFlags.ParentToChild))
				.Relationship.Add(New RelationshipPair("CurrencyCode", "CurrencyCode", True, Enumerations.ValuePropogationFlags.ParentToChild))
				.Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.OneToMany
				.AccessModifier = Enumerations.AccessModifiers.Read
			End With
			newSchema.Add(lp)

			lp = New ListPropertyInfo()
			With lp
				.Name = "SIGs"
				' SIGs uses the same target interface and the same three relationship pairs as
				' Chapters, so nothing in this schema separates the two lists.
				.Type = GetType(IWebMembershipRenewalSubProductViewList)
				.PropertyType = Enumerations.PropertyTypeEnum.Object
				.Caption = "SIGs"
				.Description = "Special Interest Groups"
				.IsValueType = False
				.Relationship.TargetCollectionInterface = GetType(IWebMembershipRenewalSubProductViewList)
				.Relationship.MinOccurs = 0
				.Relationship.MaxOccurs = 0
				.Relationship.Add(New RelationshipPair("ParentProduct", "MemberGroup", True, Enumerations.ValuePropogationFlags.ParentToChild))
				.Relationship.Add(New RelationshipPair("RateCode", "RateCode", True, Enumerations.ValuePropogationFlags.ParentToChild))
				.Relationship.Add(New RelationshipPair("CurrencyCode", "CurrencyCode", True, Enumerations.ValuePropogationFlags.ParentToChild))
				.Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.OneToMany
				.AccessModifier = Enumerations.AccessModifiers.Read
			End With
			newSchema.Add(lp)

			lp = New ListPropertyInfo()
			With lp
				.Name = "Donations"
				' Donations also repeats the Chapters relationship exactly, with the same
				' interface, pairs and one-to-many type.
				.Type = GetType(IWebMembershipRenewalSubProductViewList)
				.PropertyType = Enumerations.PropertyTypeEnum.Object
				.Caption = "Donations"
				.Description = "Donations"
				.IsValueType = False
				.Relationship.TargetCollectionInterface = GetType(IWebMembershipRenewalSubProductViewList)
				.Relationship.MinOccurs = 0
				.Relationship.MaxOccurs = 0
				.Relationship.Add(New RelationshipPair("ParentProduct", "MemberGroup", True, Enumerations.ValuePropogationFlags.ParentToChild))
				.Relationship.Add(New RelationshipPair("RateCode", "RateCode", True, Enumerations.ValuePropogationFlags.ParentToChild))
				.Relationship.Add(New RelationshipPair("CurrencyCode", "CurrencyCode", True, Enumerations.ValuePropogationFlags.ParentToChild))
				.Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.OneToMany
				.AccessModifier = Enumerations.AccessModifiers.Read
			End With
			newSchema.Add(lp)

			p = New BooleanValuePropertyInfo()
			With p
				' From this point on, the properties set no ColumnName, so none of them is tied to
				' a column of the view. IsSelected is a plain Boolean value.
				.Name = "IsSelected"
				.Type = GetType(System.Boolean)
				.PropertyType = Enumerations.PropertyTypeEnum.Value
				.Caption = "Is Selected"
				.Description = ""
				.IsValueType = True
				.AccessModifier = Enumerations.AccessModifiers.Read
			End With
			newSchema.Add(p)

			p = New DecimalValuePropertyInfo()
			With p
				' YourPrice is a decimal with no range or default, unlike the column-backed Price
				' above.
				.Name = "YourPrice"
				.Type = GetType(System.Decimal)
				.PropertyType = Enumerations.PropertyTypeEnum.Value
				.Caption = "Your Price"
				.Description = "Your Price"
				.IsValueType = True
				.AccessModifier = Enumerations.AccessModifiers.Read
			End With
			newSchema.Add(p)

			p = New StringValuePropertyInfo()
			With p
				' YourPriceFormatted and PriceFormatted are string counterparts of the two decimal
				' prices.
				.Name = "YourPriceFormatted"
				.Type = GetType(System.String)
				.PropertyType = Enumerations.PropertyTypeEnum.Value
				.Caption = "Your Price Formatted"
				.Description = "Your Price Formatted"
				.IsValueType = True
				.AccessModifier = Enumerations.AccessModifiers.Read
			End With
			newSchema.Add(p)

			p = New StringValuePropertyInfo()
			With p
				.Name = "PriceFormatted"
				.Type = GetType(System.String)
				.PropertyType = Enumerations.PropertyTypeEnum.Value
				.Caption = "Price Formatted"
				.Description = "Price Formatted"
				.IsValueType = True
				.AccessModifier = Enumerations.AccessModifiers.Read
			End With
			newSchema.Add(p)

			p = New StringValuePropertyInfo()
			With p
				' The caption and the description differ here: the property is captioned "Benefit
				' Summary" but described as "Member Benefits".
				.Name = "BenefitSummary"
				.Type = GetType(System.String)
				.PropertyType = Enumerations.PropertyTypeEnum.Value
				.Caption = "Benefit Summary"
				.Description = "Member Benefits"
				.IsValueType = True
				.AccessModifier = Enumerations.AccessModifiers.Read
			End With
			newSchema.Add(p)

			p = New StringValuePropertyInfo()
			With p
				' A single string for the combined rate code and price.
				.Name = "FormattedRateCodePrice"
				.Type = GetType(System.String)
				.PropertyType = Enumerations.PropertyTypeEnum.Value
				.Caption = "Formatted Rate Code and Price"
				.Description = "Formatted Rate Code and Price"
				.IsValueType = True
				.AccessModifier = Enumerations.AccessModifiers.Read
			End With
			newSchema.Add(p)

			p = New BooleanValuePropertyInfo()
			With p
				.Name = "HasChapters"
				.Type = GetType(System.Boolean)
				.PropertyType = Enumerations.PropertyTypeEnum.Value
				.Caption = "Has Chapters"
				.Description = ""
				.IsValueType = True
				.AccessModifier = Enumerations.AccessModifiers.Read
				' HasChapters and the three flags that follow default to False.
				CType(p, BooleanValuePropertyInfo).DefaultValue = False
			End With
			newSchema.Add(p)

			p = New BooleanValuePropertyInfo()
			With p
				.Name = "HasSIGs"
				.Type = GetType(System.Boolean)
				.PropertyType = Enumerations.PropertyTypeEnum.Value
				.Caption = "Has SIGs"
				.Description = ""
				.IsValueType = True
				.AccessModifier = Enumerations.AccessModifiers.Read
				CType(p, BooleanValuePropertyInfo).DefaultValue = False
			End With
			newSchema.Add(p)

			p = New BooleanValuePropertyInfo()
			With p
				.Name = "HasDonations"
				.Type = GetType(System.Boolean)
				.PropertyType = Enumerations.PropertyTypeEnum.Value
				.Caption = "HasDonations"
				.Description = ""
				.IsValueType = True
				.AccessModifier = Enumerations.AccessModifiers.Read
				CType(p, BooleanValuePropertyInfo).DefaultValue = False
			End With
			newSchema.Add(p)

			p = New BooleanValuePropertyInfo()
			With p
				.Name = "HasChaptersAndSIGs"
				.Type = GetType(System.Boolean)
				.PropertyType = Enumerations.PropertyTypeEnum.Value
				.Caption = "Has Chapters and SIGs"
				.Description = ""
				.IsValueType = True
				.AccessModifier = Enumerations.AccessModifiers.Read
				' HasChaptersAndSIGs is a separate flag with its own False default; it is not
				' derived from HasChapters or HasSIGs in this schema.
				CType(p, BooleanValuePropertyInfo).DefaultValue = False
			End With
			newSchema.Add(p)

			' Registers the finished schema on the list. No schema is attached until this line
			' runs.
			Me.Schemas.Add(newSchema)

		End Sub

		''' <summary>
		''' This Property Descriptor collection builder method is used by System.ComponentModel services in .NET
		''' to define the capabilities of this object. 
		''' </summary>
		''' <returns>A filled PropertyDescriptorCollection for a business object</returns>
		''' <remarks>
		''' This is shared/static method, similar to a Class Constructor, but for the Type rather than the Instance.
		''' Therefore, do NOT use the Implementation of this method from the base class.
		''' </remarks>
		Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
			' Resolves the concrete item type from the item interface, because this shared method
			' cannot use the instance fields set in InitializeClass.
			Dim apiType As Type = [Global].App.GetAPITypeForInterface(GetType(IWebMembershipRenewalProdPriceView))
			' Looks for a public shared PropertyDescriptors method on the item type, including
			' ones declared on its base classes, because FlattenHierarchy is set.
			Dim method As MethodInfo = apiType.GetMethod("PropertyDescriptors", BindingFlags.FlattenHierarchy Or BindingFlags.Static Or BindingFlags.Public)
			If method Is Nothing Then
				' If no such method exists, the descriptors come from the standard component-model
				' reflection over the item type.
				Return System.ComponentModel.TypeDescriptor.GetProperties(apiType)
			Else
				' The method is shared and takes no arguments, so it is invoked with no target and
				' no parameters, and the result is cast to a descriptor collection.
				Return CType(method.Invoke(Nothing, Nothing), PropertyDescriptorCollection)
			End If
		End Function

#End Region


	End Class

End Namespace
#End Region
