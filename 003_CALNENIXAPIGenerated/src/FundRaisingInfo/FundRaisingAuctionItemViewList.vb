' Wraps BusinessObjectCollection as a typed list of auction item view records read from the
' database view FND_AUCTION_ITEM_VW. InitializeClass resolves the concrete list and item types
' from their interfaces through [Global].App.GetAPITypeForInterface. InitializeSchema then builds
' one schema that maps each view column, plus a few columnless values and an embedded child list,
' to a read-only property. The typed members cast between the item interface and IBusinessObject
' and hand the work to the base collection. The shared PropertyDescriptors function resolves the
' same item type to describe its properties for data binding.
Imports System.ComponentModel
Imports CALNENIX.API.Core
Imports CALNENIX.API.Interfaces


Namespace FundRaisingInfo
	''' <summary>
	''' Serializable pairs with the SerializationInfo constructor below, and Bindable and
	''' ListBindable mark the list for component-model data binding.
	''' </summary>
	<Serializable(), Bindable(True), Description("A collection of Fund Raising Auction Item View objects"),
	 ListBindable(True)>
	Public Class FundRaisingAuctionItemViewList
		Inherits BusinessObjectCollection
		Implements CALNENIX.API.FundRaisingInfo.IFundRaisingAuctionItemViewList
	
		Public Sub New()
			MyBase.New()
		End Sub
		
		''' <summary>
		''' Passes the organization and organization unit ids straight to the base; this class keeps
		''' no copy of them.
		''' </summary>
		Public Sub New(OrgId As String, OrgUnitId As String)
			MyBase.New(OrgId, OrgUnitId)
		End Sub
		
		''' <summary>
		''' Passes the collection name and owning object to the base. A non-empty name given here
		''' survives InitializeClass, which only fills in a default when the name is empty.
		''' </summary>
		Public Sub New(Name As String, ParentObject As IBusinessObject)
			MyBase.New(Name, ParentObject)
		End Sub
		
		''' <summary>
		''' Deserialization constructor. It forwards the SerializationInfo and StreamingContext
		''' unchanged, because this class declares no fields of its own to restore.
		''' </summary>
		Public Sub New(info As System.Runtime.Serialization.SerializationInfo, context As System.Runtime.Serialization.StreamingContext)
			MyBase.New(info, context)
		End Sub
		
		Protected Overrides Sub InitializeClass()
		
			' Keeps any name already set and uses the class name only when the name is empty.
			If Me.Name.Length = 0 Then
				Me.Name = "FundRaisingAuctionItemViewList"
			End If

			CALNENIXNamespace = CALNENIX.Enumerations.NamespaceEnum.FundRaisingInfo
			
			' The list interface must be set before InitializeSchema runs, because the schema
			' takes its Name from _ListInterface.FullName. The concrete type is looked up through
			' the application's interface mapping rather than named here.
			_ListInterface = GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingAuctionItemViewList)
			_ListType = [Global].App.GetAPITypeForInterface(_ListInterface)
			
			' The item interface and its resolved _ItemType are the types every element of this
			' list is cast to and created as.
			_ItemInterface = GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingAuctionItemView)
			
			' Get the actual type for the request interface type
			_ItemType = [Global].App.GetAPITypeForInterface(_ItemInterface)
		End Sub
		
		''' <summary>
		''' Returns Nothing for an index outside the list instead of throwing. With 3 items, indexes
		''' 0 to 2 return elements, while -1 or 3 return Nothing. The non-short-circuit And is
		''' harmless here because both tests are plain comparisons.
		''' </summary>
		Public ReadOnly Property Item(nIndex as Integer) As CALNENIX.API.FundRaisingInfo.IFundRaisingAuctionItemView Implements CALNENIX.API.FundRaisingInfo.IFundRaisingAuctionItemViewList.Item
			Get			
				If nIndex >=0 And nIndex < Me.Items.Count Then
					' Going through CObj makes this a run-time checked cast, so an element that
					' does not implement the item interface raises InvalidCastException.
					Return DirectCast(CObj(Me(nIndex)), CALNENIX.API.FundRaisingInfo.IFundRaisingAuctionItemView)
				Else
					Return Nothing
				End If
			End Get 
		End Property
		
		
		''' <summary>
		''' Returns Count - 1 after the base Add, which is the new item's index when the base
		''' appends at the end. For example, adding to a list of 2 items returns 2.
		''' </summary>
		Public Overloads Function Add(Item As CALNENIX.API.FundRaisingInfo.IFundRaisingAuctionItemView) As Integer Implements CALNENIX.API.FundRaisingInfo.IFundRaisingAuctionItemViewList.Add
		
			MyBase.Add(DirectCast(Item, IBusinessObject))
			
			Return Me.Count - 1
		End Function
		
		''' <summary>
		''' Shadows hides the untyped base AddNew, so callers holding this class get the item
		''' interface back without casting.
		''' </summary>
		Public Shadows Function AddNew() As CALNENIX.API.FundRaisingInfo.IFundRaisingAuctionItemView Implements CALNENIX.API.FundRaisingInfo.IFundRaisingAuctionItemViewList.AddNew
			Return DirectCast(CObj(MyBase.AddNew()), CALNENIX.API.FundRaisingInfo.IFundRaisingAuctionItemView)
		End Function
		
		
		''' <summary>
		''' Unlike AddNew, this method makes no Add call of its own. It takes the object from
		''' BaseCreateNew, sets IsNewObjectFlag, and returns it as the item interface.
		''' </summary>
		Public Shadows Function CreateNew() As CALNENIX.API.FundRaisingInfo.IFundRaisingAuctionItemView Implements CALNENIX.API.FundRaisingInfo.IFundRaisingAuctionItemViewList.CreateNew
		
			Dim Obj As CALNENIX.API.Core.IBusinessObject = MyBase.BaseCreateNew
			
			Obj.IsNewObjectFlag = True
			
			Return DirectCast(CObj(Obj), CALNENIX.API.FundRaisingInfo.IFundRaisingAuctionItemView)
		End Function

		''' <summary>
		''' Casts to IBusinessObject and lets the base remove it. A call made through a base-typed
		''' reference reaches the base Remove directly, because this method shadows it rather than
		''' overriding it.
		''' </summary>
		Public Shadows Sub Remove(ByVal Item As CALNENIX.API.FundRaisingInfo.IFundRaisingAuctionItemView) Implements CALNENIX.API.FundRaisingInfo.IFundRaisingAuctionItemViewList.Remove
		
			MyBase.Remove(DirectCast(Item, IBusinessObject))
		End Sub
		
		''' <summary>
		''' Builds the single schema for this list and appends it to Schemas. Properties are added
		''' in the order written below, and every one has a Read access modifier.
		''' </summary>
		Protected Overrides Sub InitializeSchema()
		
			Dim objSchema As ISchema
			
			' Create new schema instance and initialize it accordingly.
			objSchema = New Schema()
			
			' Depends on InitializeClass having set _ListInterface; if it is still Nothing,
			' FullName throws a NullReferenceException.
			objSchema.Name = _ListInterface.FullName()
			objSchema.ItemCaption = "Fund Raising Auction Item View"
			objSchema.TableName = "FND_AUCTION_ITEM_VW"
			' Marks the source as a view, not a table, matching the read-only access given to
			' every property.
			objSchema.DatabaseObjectType = DatabaseObjectTypeEnum.View
			
			Dim objOrganizationId As StringValuePropertyInfo
			Dim objOrganizationUnitId As StringValuePropertyInfo
			Dim objAuctionItemId As StringValuePropertyInfo
			Dim objEventDetailId As StringValuePropertyInfo
			Dim objMapCategory As StringValuePropertyInfo
			Dim objMapType As StringValuePropertyInfo
			Dim objProcurementItem As StringValuePropertyInfo
			Dim objQuantity As LongValuePropertyInfo
			Dim objCatalogName As StringValuePropertyInfo
			Dim objCatalogNumber As StringValuePropertyInfo
			Dim objStartingBidAmount As DecimalValuePropertyInfo
			Dim objMinBidAmount As DecimalValuePropertyInfo
			Dim objGuaranteedBidAmount As StringValuePropertyInfo
			Dim objAuctionTypeCode As CodePropertyInfo
			Dim objAuctionItemList As ListPropertyInfo
			Dim objNewBidPercentage As DecimalValuePropertyInfo
			Dim objNewGtdBidPercentage As DecimalValuePropertyInfo
			Dim objNewCatalogNumber As StringValuePropertyInfo
			Dim objNewCatalogName As StringValuePropertyInfo
			Dim objNewMinBidAmount As DecimalValuePropertyInfo
			Dim objNewGtdBidAmount As DecimalValuePropertyInfo
	
			
			' Organization Id
			objOrganizationId = New StringValuePropertyInfo()
			
			' Required, at most 8 characters, and forced to upper case. It shares the ORG type
			' reference with OrganizationUnitId below.
			With objOrganizationId
				.Name = "OrganizationId"
				.ColumnName = "ORG_ID"
				.Type = GetType(System.String)
				.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Standard
				.Caption = "Organization Id"
				.Description = "Organization Id"
				.IsValueType = True
				.IsRequired = True
				.MaxLength = 8
				.Capitalization = CALNENIX.Enumerations.CapitalizationRuleEnum.Uppercase
				.AccessModifier = CALNENIX.Enumerations.AccessModifiers.Read
				.TypeRef = "ORG"
			End With
			
			' Add property to schema
			objSchema.Add(objOrganizationId)
	
			
			' Organization Unit Id
			objOrganizationUnitId = New StringValuePropertyInfo()
			
			With objOrganizationUnitId
				.Name = "OrganizationUnitId"
				.ColumnName = "ORG_UNIT_ID"
				.Type = GetType(System.String)
				.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Standard
				.Caption = "Organization Unit Id"
				.Description = "Organization Unit Id"
				.IsValueType = True
				.IsRequired = True
				.MaxLength = 8
				.Capitalization = CALNENIX.Enumerations.CapitalizationRuleEnum.Uppercase
				.AccessModifier = CALNENIX.Enumerations.AccessModifiers.Read
				.TypeRef = "ORG"
			End With
			
			' Add property to schema
			objSchema.Add(objOrganizationUnitId)
	
			
			' Auction Item Id
			objAuctionItemId = New StringValuePropertyInfo()
			
			' Optional varchar column of up to 8000 characters. Its value is also the parent key
			' that the AuctionItemList relationship further down links on.
			With objAuctionItemId
				.Name = "AuctionItemId"
				.ColumnName = "AUCTION_ITEM_ID"
				.Type = GetType(System.String)
				.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Standard
				.Caption = "Auction Item Id"
				.Description = "Auction Item Id"
				.IsValueType = True
				.MaxLength = 8000
				.AccessModifier = CALNENIX.Enumerations.AccessModifiers.Read
				.TypeRef = "varchar"
			End With
			
			' Add property to schema
			objSchema.Add(objAuctionItemId)
	
			
			' Event Detail Id
			objEventDetailId = New StringValuePropertyInfo()
			
			' EventDetailId, MapCategory, MapType, ProcurementItem, CatalogName and CatalogNumber
			' all follow the same pattern as AuctionItemId: optional varchar of up to 8000
			' characters, with no capitalization rule.
			With objEventDetailId
				.Name = "EventDetailId"
				.ColumnName = "EVENT_DETAIL_ID"
				.Type = GetType(System.String)
				.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Standard
				.Caption = "Event Detail Id"
				.Description = "Event Detail Id"
				.IsValueType = True
				.MaxLength = 8000
				.AccessModifier = CALNENIX.Enumerations.AccessModifiers.Read
				.TypeRef = "varchar"
			End With
			
			' Add property to schema
			objSchema.Add(objEventDetailId)
	
			
			' Map Category
			objMapCategory = New StringValuePropertyInfo()
			
			With objMapCategory
				.Name = "MapCategory"
				.ColumnName = "MAP_CATEGORY"
				.Type = GetType(System.String)
				.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Standard
				.Caption = "Map Category"
				.Description = "Map Category"
				.IsValueType = True
				.MaxLength = 8000
				.AccessModifier = CALNENIX.Enumerations.AccessModifiers.Read
				.TypeRef = "varchar"
			End With
			
			' Add property to schema
			objSchema.Add(objMapCategory)
	
			
			' Map Type
			objMapType = New StringValuePropertyInfo()
			
			With objMapType
				.Name = "MapType"
				.ColumnName = "MAP_TYPE"
				.Type = GetType(System.String)
				.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Standard
				.Caption = "Map Type"
				.Description = "Map Type"
				.IsValueType = True
				.MaxLength = 8000
				.AccessModifier = CALNENIX.Enumerations.AccessModifiers.Read
				.TypeRef = "varchar"
			End With
			
			' Add property to schema
			objSchema.Add(objMapType)
	
			
			' Procurement Item
			objProcurementItem = New StringValuePropertyInfo()
			
			With objProcurementItem
				.Name = "ProcurementItem"
				.ColumnName = "PROCUREMENT_ITEM"
				.Type = GetType(System.String)
				.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Standard
				.Caption = "Procurement Item"
				.Description = "Procurement Item"
				.IsValueType = True
				.MaxLength = 8000
				.AccessModifier = CALNENIX.Enumerations.AccessModifiers.Read
				.TypeRef = "varchar"
			End With
			
			' Add property to schema
			objSchema.Add(objProcurementItem)
	
			
			' Quantity
			objQuantity = New LongValuePropertyInfo()
			
			' Stored as Int64 because the maximum of 9,999,999,999 is larger than the Int32 limit
			' of 2,147,483,647. The value is required, defaults to 1, and may be 0.
			With objQuantity
				.Name = "Quantity"
				.ColumnName = "QUANTITY"
				.Type = GetType(System.Int64)
				.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Standard
				.Caption = "Quantity"
				.Description = "Quantity"
				.IsValueType = True
				.IsRequired = True
				.DefaultValue = 1
				.MinValue = 0
				.MaxValue = 9999999999
				.AccessModifier = CALNENIX.Enumerations.AccessModifiers.Read
				.TypeRef = "QUANTITY"
			End With
			
			' Add property to schema
			objSchema.Add(objQuantity)
	
			
			' Catalog Name
			objCatalogName = New StringValuePropertyInfo()
			
			With objCatalogName
				.Name = "CatalogName"
				.ColumnName = "CATALOG_NAME"
				.Type = GetType(System.String)
				.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Standard
				.Caption = "Catalog Name"
				.Description = "Catalog Name"
				.IsValueType = True
				.MaxLength = 8000
				.AccessModifier = CALNENIX.Enumerations.AccessModifiers.Read
				.TypeRef = "varchar"
			End With
			
			' Add property to schema
			objSchema.Add(objCatalogName)
	
			
			' Catalog Number
			objCatalogNumber = New StringValuePropertyInfo()
			
			With objCatalogNumber
				.Name = "CatalogNumber"
				.ColumnName = "CATALOG_NUMBER"
				.Type = GetType(System.String)
				.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Standard
				.Caption = "Catalog Number"
				.Description = "Catalog Number"
				.IsValueType = True
				.MaxLength = 8000
				.AccessModifier = CALNENIX.Enumerations.AccessModifiers.Read
				.TypeRef = "varchar"
			End With
			
			' Add property to schema
			objSchema.Add(objCatalogNumber)
	
			
			' Starting Bid Amount
			objStartingBidAmount = New DecimalValuePropertyInfo()
			
			' The range ±9999999999999.99 allows 13 integer digits and 2 decimal places.
			' MinBidAmount below uses the same bounds and AMOUNT type reference.
			With objStartingBidAmount
				.Name = "StartingBidAmount"
				.ColumnName = "STARTING_BID_AMOUNT"
				.Type = GetType(System.Decimal)
				.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Standard
				.Caption = "Starting Bid Amount"
				.Description = "Starting Bid Amount"
				.IsValueType = True
				.MinValue = -9999999999999.99D
				.MaxValue = 9999999999999.99D
				.AccessModifier = CALNENIX.Enumerations.AccessModifiers.Read
				.TypeRef = "AMOUNT"
			End With
			
			' Add property to schema
			objSchema.Add(objStartingBidAmount)
	
			
			' Min Bid Amount
			objMinBidAmount = New DecimalValuePropertyInfo()
			
			With objMinBidAmount
				.Name = "MinBidAmount"
				.ColumnName = "MIN_BID_AMOUNT"
				.Type = GetType(System.Decimal)
				.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Standard
				.Caption = "Min Bid Amount"
				.Description = "Min Bid Amount"
				.IsValueType = True
				.MinValue = -9999999999999.99D
				.MaxValue = 9999999999999.99D
				.AccessModifier = CALNENIX.Enumerations.AccessModifiers.Read
				.TypeRef = "AMOUNT"
			End With
			
			' Add property to schema
			objSchema.Add(objMinBidAmount)
	
			
			' Guaranteed Bid Amount
			objGuaranteedBidAmount = New StringValuePropertyInfo()
			
			' Unlike the other bid amounts, this one is declared as a varchar string of up to 8000
			' characters, so the decimal range checks do not apply to it.
			With objGuaranteedBidAmount
				.Name = "GuaranteedBidAmount"
				.ColumnName = "GUARANTEED_BID_AMOUNT"
				.Type = GetType(System.String)
				.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Standard
				.Caption = "Guaranteed Bid Amount"
				.Description = "Guaranteed Bid Amount"
				.IsValueType = True
				.MaxLength = 8000
				.AccessModifier = CALNENIX.Enumerations.AccessModifiers.Read
				.TypeRef = "varchar"
			End With
			
			' Add property to schema
			objSchema.Add(objGuaranteedBidAmount)
	
			
			' Auction Type Code
			objAuctionTypeCode = New CodePropertyInfo()
			
			' Typed as AppCode rather than a primitive. The Type and Subsystem parameters,
			' AUCTION_TYPE and FND, select which code set its values come from.
			With objAuctionTypeCode
				.Name = "AuctionTypeCode"
				.ColumnName = "AUCTION_TYPE_CODE"
				.IsValueType = True
				.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Code
				.Type = GetType(AppCode)
				.Caption = "Auction Type Code"
				.Description = "Auction Type Code"
				.AccessModifier = CALNENIX.Enumerations.AccessModifiers.Read
				.Parameters.Add(New CodeParameter("Type", "AUCTION_TYPE", False))
				.Parameters.Add(New CodeParameter("Subsystem", "FND", False))
			End With
			
			' Add property to schema
			objSchema.Add(objAuctionTypeCode)
	
			
			' Auction Item List
			objAuctionItemList = New ListPropertyInfo()
			
			' Has no ColumnName, so it is not read from the view. It exposes related
			' IFundRaisingAuctionItems records as an embedded collection.
			With objAuctionItemList
				.Name = "AuctionItemList"
				.Type = GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingAuctionItems)
				.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Collection
				.Caption = "AuctionItemList"
				.Description = ""
				.IsValueType = False
				
				.Relationship.TargetCollectionInterface = GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingAuctionItems)
				' MinOccurs and MaxOccurs are both set to 0 here, and the shown code puts no other
				' count limit on the collection.
				.Relationship.MinOccurs = 0
				.Relationship.MaxOccurs = 0
				
				' Links this view's AuctionItemId to FundRaisingAuctionItemId on the child
				' records, with value propagation set to Both.
				.Relationship.Add(New RelationshipPair("AuctionItemId", "FundRaisingAuctionItemId", True, CALNENIX.Enumerations.ValuePropogationFlags.Both))
				
				.Relationship.RelationshipType = CALNENIX.Enumerations.RelationshipTypeEnum.Embedded
				
				.AccessModifier = CALNENIX.Enumerations.AccessModifiers.Read
			End With
			
			' Add property to schema
			objSchema.Add(objAuctionItemList)
	
			
			' New Bid Percentage
			objNewBidPercentage = New DecimalValuePropertyInfo()
			
			' This property and the other New... properties below have no ColumnName, MaxLength or
			' range, unlike the column-backed ones above, and each uses its Name as its caption.
			With objNewBidPercentage
				.Name = "NewBidPercentage"
				.Type = GetType(System.Decimal)
				.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Standard
				.Caption = "NewBidPercentage"
				.Description = "NewBidPercentage"
				.IsValueType = True
				.AccessModifier = CALNENIX.Enumerations.AccessModifiers.Read
			End With
			
			' Add property to schema
			objSchema.Add(objNewBidPercentage)
	
			
			' New Gtd Bid Percentage
			objNewGtdBidPercentage = New DecimalValuePropertyInfo()
			
			With objNewGtdBidPercentage
				.Name = "NewGtdBidPercentage"
				.Type = GetType(System.Decimal)
				.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Standard
				.Caption = "NewGtdBidPercentage"
				.Description = "NewGtdBidPercentage"
				.IsValueType = True
				.AccessModifier = CALNENIX.Enumerations.AccessModifiers.Read
			End With
			
			' Add property to schema
			objSchema.Add(objNewGtdBidPercentage)
	
			
			' New Catalog Number
			objNewCatalogNumber = New StringValuePropertyInfo()
			
			With objNewCatalogNumber
				.Name = "NewCatalogNumber"
				.Type = GetType(System.String)
				.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Standard
				.Caption = "NewCatalogNumber"
				.Description = "NewCatalogNumber"
				.IsValueType = True
				.AccessModifier = CALNENIX.Enumerations.AccessModifiers.Read
			End With
			
			' Add property to schema
			objSchema.Add(objNewCatalogNumber)
	
			
			' New Catalog Name
			objNewCatalogName = New StringValuePropertyInfo()
			
			With objNewCatalogName
				.Name = "NewCatalogName"
				.Type = GetType(System.String)
				.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Standard
				.Caption = "NewCatalogName"
				.Description = "NewCatalogName"
				.IsValueType = True
				.AccessModifier = CALNENIX.Enumerations.AccessModifiers.Read
			End With
			
			' Add property to schema
			objSchema.Add(objNewCatalogName)
	
			
			' New Min Bid Amount
			objNewMinBidAmount = New DecimalValuePropertyInfo()
			
			With objNewMinBidAmount
				.Name = "NewMinBidAmount"
				.Type = GetType(System.Decimal)
				.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Standard
				.Caption = "NewMinBidAmount"
				.Description = "NewMinBidAmount"
				.IsValueType = True
				.AccessModifier = CALNENIX.Enumerations.AccessModifiers.Read
			End With
			
			' Add property to schema
			objSchema.Add(objNewMinBidAmount)
	
			
			' New Gtd Bid Amount
			objNewGtdBidAmount = New DecimalValuePropertyInfo()
			
			With objNewGtdBidAmount
				.Name = "NewGtdBidAmount"
				.Type = GetType(System.Decimal)
				.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.Standard
				.Caption = "NewGtdBidAmount"
				.Description = "NewGtdBidAmount"
				.IsValueType = True
				.AccessModifier = CALNENIX.Enumerations.AccessModifiers.Read
			End With
			
			' Add property to schema
			objSchema.Add(objNewGtdBidAmount)
	
	
			' Add the schema to the schema list for this class	
			Me.Schemas.Add(objSchema)
	
		End Sub
		
		''' <summary>
		''' Describes the item type's properties without needing an instance, for example when a
		''' binding tool has an empty list.
		''' </summary>
		Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection
		
			' Get the actual type for the request interface type
			Dim objType As System.Type = [Global].App. _
				GetAPITypeForInterface(GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingAuctionItemView))
	
			' Static, Public and FlattenHierarchy together find a public shared
			' PropertyDescriptors declared on the concrete item type or inherited from one of its
			' base classes.
			Dim infoMethod As System.Reflection.MethodInfo = _
				objType.GetMethod("PropertyDescriptors", _
				System.Reflection.BindingFlags.Static Or _
				System.Reflection.BindingFlags.Public Or _
				System.Reflection.BindingFlags.FlattenHierarchy)
	
			' When the item type offers no such method, falls back to the standard reflected
			' property set of that type.
			If infoMethod Is Nothing Then
				Return TypeDescriptor.GetProperties(objType)
			Else
				' Invokes the method with no instance and no arguments because it is shared. A
				' return value that is not a PropertyDescriptorCollection makes DirectCast throw.
				Return DirectCast(infoMethod.Invoke(Nothing, Nothing), PropertyDescriptorCollection)
			End If
		End Function
	
	End Class
End Namespace
