' Holds a bindable, serializable list of fund-raising auction item default view records, built on
' BusinessObjectCollection. InitializeClass names the list and resolves the concrete list and item
' types from their interfaces through App.GetAPITypeForInterface. InitializeSchema then maps every
' exposed property to a column of a database view, and it reads _ListInterface, so it depends on
' InitializeClass having run first. Fill narrows the base filter to one
' FundRaisingAuctionItemDefaultId before loading. The typed Item, Add, AddNew, CreateNew and
' Remove members wrap the base IBusinessObject members with casts to the item interface.
Imports CALNENIX
Imports CALNENIX.API.Core
Imports CALNENIX.API.FundRaisingInfo
Imports CALNENIX.API
Imports System.ComponentModel
Imports CALNENIX.Data
Imports System.Runtime.Serialization

Namespace FundRaisingInfo

	''' <summary>
	''' ListBindable and Bindable expose the collection to data-binding designers, and Serializable
	''' is paired with the streaming constructor below so that deserialization can rebuild the
	''' instance.
	''' </summary>
	<ListBindable(True), Bindable(True), Description("A collection of Fund Raising  Default Auction Item Default objects")> _
	<Serializable()> _
	Public Class FundRaisingDefaultAuctionItemDefaultViewList
		Inherits BusinessObjectCollection
		Implements IFundRaisingDefaultAuctionItemDefaultViewList

#Region " Business Methods "

		#Region "Constructors"

		''' <summary>
		''' Adds nothing of its own; the base default constructor runs implicitly.
		''' </summary>
		Public Sub New()

		End Sub

		''' <summary>
		''' Passes organization and organization unit straight to the base, which decides how they
		''' scope the collection.
		''' </summary>
		Public Sub New(OrgId as String, OrgUnitId as String)
			MyBase.New(OrgId, OrgUnitId)
		End Sub
	
		''' <summary>
		''' The Name given here survives InitializeClass, because that method only assigns a default
		''' name when Name is empty.
		''' </summary>
		Public Sub New(Name as String, ParentObject as IBusinessObject)
			MyBase.New(Name, ParentObject)
		End Sub

		''' <summary>
		''' Deserialization constructor; the base restores its state from the SerializationInfo.
		''' </summary>
		Public Sub New(ByVal info As Runtime.Serialization.SerializationInfo, ByVal context As Runtime.Serialization.StreamingContext)
			MyBase.New(info, context)
		End Sub

		#End Region
	
		#Region "Initialization"

		Protected Overrides Sub InitializeClass()
			' Keeps a name already supplied, for example through the Name constructor, and falls
			' back to the class name only when none was set.
			If Me.Name.Length = 0 Then
                Me.Name = "FundRaisingDefaultAuctionItemDefaultViewList"
            End If
            Me.CALNENIXNamespace = Enumerations.NamespaceEnum.FundRaisingInfo
			' Concrete types come from App's interface mapping rather than being hard-coded.
			' _ListInterface must be set before InitializeSchema runs, since the schema name is
			' read from it.
			_ListInterface = GetType(IFundRaisingDefaultAuctionItemDefaultViewList)
			_ListType = App.GetAPITypeForInterface(_ListInterface)
            _ItemInterface = GetType(IFundRaisingDefaultAuctionItemDefaultView)
			_ItemType = App.GetAPITypeForInterface(_ItemInterface)
		End Sub
	
		#End Region

        #Region "Properties"

        ''' <summary>
        ''' Returns Nothing for an out-of-range index instead of throwing. With three items, index 3
        ''' or -1 gives Nothing, and index 2 gives the last item.
        ''' </summary>
        Public ReadOnly Property Item(nIndex as Integer) As IFundRaisingDefaultAuctionItemDefaultView
            Get
                ' VB And does not short-circuit, so both bounds are always evaluated; both
                ' comparisons are cheap and side-effect free.
                If nIndex >= 0 And nIndex < Me.Items.Count Then
                    Return Me.Items(nIndex)
                End If
                Return Nothing
            End Get
        End Property
    
		#End Region

		#Region "Methods"

		Public Overridable Overloads Sub Fill(FundRaisingAuctionItemDefaultId as Long)
			' Clears earlier criteria first; without the reset, this id would be combined with
			' whatever filter was set before, and the result could narrow unexpectedly.
			Filter.Reset()
			Filter.Add("FundRaisingAuctionItemDefaultId", FundRaisingAuctionItemDefaultId)
			' The parameterless base Fill loads rows using the filter just set.
			Fill()
		End Sub

		Public Overloads Function Add(Item as IFundRaisingDefaultAuctionItemDefaultView) As Integer
			MyBase.Add(CType(Item, IBusinessObject))
			' Reports the last position, Count - 1, as the new item's index; adding to a list of
			' two items returns 2.
			Return Count - 1
		End Function
	
		''' <summary>
		''' Shadows hides the base AddNew only when it is called through this type. Calling through
		''' a BusinessObjectCollection reference reaches the untyped base version instead.
		''' </summary>
		Public Shadows Function AddNew() as IFundRaisingDefaultAuctionItemDefaultView
			Return CType(MyBase.AddNew(), IFundRaisingDefaultAuctionItemDefaultView)
		End Function
	
	
		Public Shadows Function CreateNew() as IFundRaisingDefaultAuctionItemDefaultView
			' BaseCreateNew builds the item and IsNewObjectFlag marks it as new. Nothing in this
			' method adds the item to the collection, unlike AddNew.
			Dim bo as IBusinessObject = Me.BaseCreateNew()
				  bo.IsNewObjectFlag = True
			Return CType(bo, IFundRaisingDefaultAuctionItemDefaultView)
		End Function

		Public Overloads Sub Remove(Item as IFundRaisingDefaultAuctionItemDefaultView)
			MyBase.Remove(CType(Item, IBusinessObject))
		End Sub
	
		#End Region 

		#End Region 

	#Region " Schema "

	''' <summary>
	''' Builds the single schema for this list. Each property info pairs an API property Name with a
	''' view ColumnName and carries its type, caption, limits and a TypeRef. Every property here is
	''' given the Read access modifier.
	''' </summary>
	Protected Overrides Sub InitializeSchema()
	
		Dim objSchema as ISchema
		Dim sta as StringValuePropertyInfo
		Dim dta as DateValuePropertyInfo
        Dim ita as IntegerValuePropertyInfo
        Dim staj as StringValuePropertyInfo
		Dim dtaj as DateValuePropertyInfo
		Dim bga as BooleanValuePropertyInfo
				Dim pia1, pia2, pia3 as LongValuePropertyInfo
		Dim pva as DecimalValuePropertyInfo
		Dim ca1, ca2 as CodePropertyInfo 
		Dim sta1, sta2 as StringValuePropertyInfo
		Dim bga1 as BooleanValuePropertyInfo

		objSchema = new Schema()

		' The schema is keyed by the list interface's full name, which InitializeClass must
		' already have set.
		objSchema.Name = _ListInterface.FullName
		objSchema.ItemCaption = "Fund Raising Auction Item Default"
        objSchema.TableName = "FND_DEFAULT_AUCTION_ITEM_DEFAULT_VW"

        ' Marks the source as a database view rather than a table.
        objSchema.DatabaseObjectType = DatabaseObjectTypeEnum.View
		    
		
		' FundRaisingAuctionItemDefaultId 
		pia1 = new LongValuePropertyInfo()
		' The only property with a KeyPosition, making it the single key. It is auto-numbered with
		' the number generated upfront, and its range runs from 0 to 999999999999.
		With pia1
			.Name = "FundRaisingAuctionItemDefaultId"
			.ColumnName = "FND_AUCTION_ITEM_DEFAULT_ID"
			.Type = GetType(Long)
			.PropertyType = Enumerations.PropertyTypeEnum.Number
			.Caption = "Fund Raising Auction Item Default Id"
			.Description = "Fund Raising Auction Item Default Id"
			.IsValueType = True
			.IsAutoNumbered = True
			.IsNumberGeneratedUpfront = True
			.IsRequired = True
			.KeyPosition = 1
			.MinValue = 0
			.MaxValue = 999999999999
			.AccessModifier = Enumerations.AccessModifiers.Read
            .TypeRef = "BIGINT"
		End With
        objSchema.Add(pia1)

		' OrganizationId 
		sta1 = new StringValuePropertyInfo()
		' Required, at most 8 characters, with an uppercase capitalization rule.
		' OrganizationUnitId below follows the same rules.
		With sta1
			.Name = "OrganizationId"
			.ColumnName = "ORG_ID"
			.Type = GetType(String)
			.PropertyType = Enumerations.PropertyTypeEnum.Number
			.Caption = "Organization Id"
			.Description = "Organization Id"
			.IsValueType = True
			.IsRequired = True
			.MaxLength = 8
			.Capitalization = Enumerations.CapitalizationRuleEnum.UCASE
			.AccessModifier = Enumerations.AccessModifiers.Read
            .TypeRef = "ORG"
		End With
        objSchema.Add(sta1)

		' OrganizationUnitId 
		sta2 = new StringValuePropertyInfo()
		With sta2
			.Name = "OrganizationUnitId"
			.ColumnName = "ORG_UNIT_ID"
			.Type = GetType(String)
			.PropertyType = Enumerations.PropertyTypeEnum.Number
			.Caption = "Organization Unit Id"
			.Description = "Organization Unit Id"
			.IsValueType = True
			.IsRequired = True
			.MaxLength = 8
			.Capitalization = Enumerations.CapitalizationRuleEnum.UCASE
			.AccessModifier = Enumerations.AccessModifiers.Read
            .TypeRef = "ORG"
		End With
        objSchema.Add(sta2)

		' FundRaisingEventDetailId 
		pia3 = new LongValuePropertyInfo()
		' Shares the key's 0 to 999999999999 range, but it is not part of the key.
		With pia3
			.Name = "FundRaisingEventDetailId"
			.ColumnName = "FND_EVENT_DETAIL_ID"
			.Type = GetType(Long)
			.PropertyType = Enumerations.PropertyTypeEnum.Number
			.Caption = "Fund Raising Event Detail Id"
			.Description = "Fund Raising Event Detail Id"
			.IsValueType = True
			.IsRequired = True
			.MinValue = 0
			.MaxValue = 999999999999
			.AccessModifier = Enumerations.AccessModifiers.Read
            .TypeRef = "BIGINT"
		End With
        objSchema.Add(pia3)

		' MinBidPercent 
		pva = new DecimalValuePropertyInfo()
		' The 0 to 999.9999 range allows four decimal places, so 12.5 fits but 1000 exceeds
		' MaxValue. GtdBidPercent below uses the same limits.
		With pva
			.Name = "MinBidPercent"
			.ColumnName = "MIN_BID_PCT"
			.Type = GetType(Decimal)
			.PropertyType = Enumerations.PropertyTypeEnum.Number
			.Caption = "Min Bid Percent"
			.Description = "Min Bid Percent"
			.IsValueType = True
			.MinValue = 0
			.MaxValue = 999.9999D
			.AccessModifier = Enumerations.AccessModifiers.Read
            .TypeRef = "PERCENTAGE_MEDIUM"
		End With
        objSchema.Add(pva)

		' GtdBidPercent 
		pva = new DecimalValuePropertyInfo()
		With pva
			.Name = "GtdBidPercent"
			.ColumnName = "GTD_BID_PCT"
			.Type = GetType(Decimal)
			.PropertyType = Enumerations.PropertyTypeEnum.Number
			.Caption = "Gtd Bid Percent"
			.Description = "Gtd Bid Percent"
			.IsValueType = True
			.MinValue = 0
			.MaxValue = 999.9999D
			.AccessModifier = Enumerations.AccessModifiers.Read
            .TypeRef = "PERCENTAGE_MEDIUM"
		End With
        objSchema.Add(pva)

		' BidLines 
		ita = new IntegerValuePropertyInfo()
		' Small count, limited to 0 through 9999.
		With ita
			.Name = "BidLines"
			.ColumnName = "BID_LINES"
			.Type = GetType(Integer)
			.PropertyType = Enumerations.PropertyTypeEnum.Number
			.Caption = "Bid Lines"
			.Description = "Bid Lines"
			.IsValueType = True
			.MinValue = 0
			.MaxValue = 9999
			.AccessModifier = Enumerations.AccessModifiers.Read
            .TypeRef = "COUNT_SMALL"
		End With
        objSchema.Add(ita)
				
		' TaxableFlag 
		bga1 = new BooleanValuePropertyInfo()
		' Both taxable flags default to False when no value is supplied.
		With bga1
			.Name = "TaxableFlag"
			.ColumnName = "TAXABLE_Flag"
			.Type = GetType(Boolean)
			.PropertyType = Enumerations.PropertyTypeEnum.Number
			.Caption = "Taxable"
			.Description = "Taxable"
			.IsValueType = True
			.DefaultValue = False
			.AccessModifier = Enumerations.AccessModifiers.Read
            .TypeRef = "YES_NO"
		End With
        objSchema.Add(bga1)
				
		' SpecialTaxableFlag 
		bga = new BooleanValuePropertyInfo()
		With bga
			.Name = "SpecialTaxableFlag"
			.ColumnName = "SPECIAL_TAXABLE_FLAG"
			.Type = GetType(Boolean)
			.PropertyType = Enumerations.PropertyTypeEnum.Number
			.Caption = "Special Taxable"
			.Description = "Special Taxable"
			.IsValueType = True
			.DefaultValue = False
			.AccessModifier = Enumerations.AccessModifiers.Read
            .TypeRef = "YES_NO"
		End With
        objSchema.Add(bga)

		' AddedBy 
		sta = new StringValuePropertyInfo()
		' Audit user is required, at most 20 characters and uppercased; ChangedBy below has the
		' same limits but is optional.
		With sta
			.Name = "AddedBy"
			.ColumnName = "ADDOPER"
			.Type = GetType(String)
			.PropertyType = Enumerations.PropertyTypeEnum.Number
			.Caption = "Added By"
			.Description = "Added By"
			.IsValueType = True
			.IsRequired = True
			.MaxLength = 20
			.Capitalization = Enumerations.CapitalizationRuleEnum.UCASE
			.AccessModifier = Enumerations.AccessModifiers.Read
            .TypeRef = "USER_ID"
		End With
        objSchema.Add(sta)
		
		' AddedOn 
		dta = new DateValuePropertyInfo()
		' Creation timestamp is required, while ChangedOn below is not.
		With dta
			.Name = "AddedOn"
			.ColumnName = "ADDDATE"
			.Type = GetType(DateTime)
			.PropertyType = Enumerations.PropertyTypeEnum.Number
			.Caption = "Added On"
			.Description = "Added On"
			.IsValueType = True
			.IsRequired = True
			.AccessModifier = Enumerations.AccessModifiers.Read
            .TypeRef = "datetime"
		End With
        objSchema.Add(dta)
		
		' ChangedBy 
		sta = new StringValuePropertyInfo()
		With sta
			.Name = "ChangedBy"
			.ColumnName = "MODOPER"
			.Type = GetType(String)
			.PropertyType = Enumerations.PropertyTypeEnum.Number
			.Caption = "Changed By"
			.Description = "Changed By"
			.IsValueType = True
			.MaxLength = 20
			.Capitalization = Enumerations.CapitalizationRuleEnum.UCASE
			.AccessModifier = Enumerations.AccessModifiers.Read
            .TypeRef = "USER_ID"
		End With
        objSchema.Add(sta)
		
		' ChangedOn 
		dta = new DateValuePropertyInfo()
		With dta
			.Name = "ChangedOn"
			.ColumnName = "MODDATE"
			.Type = GetType(DateTime)
			.PropertyType = Enumerations.PropertyTypeEnum.Number
			.Caption = "Changed On"
			.Description = "Changed On"
			.IsValueType = True
			.AccessModifier = Enumerations.AccessModifiers.Read
            .TypeRef = "datetime"
		End With
        objSchema.Add(dta)
		
		' ConcurrencyId 
		pia2 = new LongValuePropertyInfo()
		' Required and limited to 0 to 999999999999, like the key.
		With pia2
			.Name = "ConcurrencyId"
			.ColumnName = "CONCURRENCY_ID"
			.Type = GetType(Long)
			.PropertyType = Enumerations.PropertyTypeEnum.Number
			.Caption = "Concurrency Id"
			.Description = "Concurrency Id"
			.IsValueType = True
			.IsRequired = True
			.MinValue = 0
			.MaxValue = 999999999999
			.AccessModifier = Enumerations.AccessModifiers.Read
            .TypeRef = "CONCURRENCY_ID"
		End With
		objSchema.Add(pia2)
				
		' MapCategoryCode 
		ca1 = new CodePropertyInfo()
		' CodePropertyInfo values are typed as AppCode. The Type and Subsystem parameters choose
		' which code set supplies the values, and MapTypeCode below differs only in its Type
		' parameter.
		With ca1
			.Name = "MapCategoryCode"
			.ColumnName = "MAP_CATEGORY_CODE"
			.IsValueType = True
			.PropertyType = Enumerations.PropertyTypeEnum.code
			.Type = GetType(AppCode)
			.Caption = "Category"
			.Description = "Map Category Code"
			.AccessModifier = Enumerations.AccessModifiers.Read
			.Parameters.Add(New CodeParameter("Type", "MAP_CATEGORY", False))
			.Parameters.Add(New CodeParameter("Subsystem", "FND", False))
		End With
        objSchema.Add(ca1)

		' MapTypeCode 
		ca2 = new CodePropertyInfo()
		With ca2
			.Name = "MapTypeCode"
			.ColumnName = "MAP_TYPE_CODE"
			.IsValueType = True
			.PropertyType = Enumerations.PropertyTypeEnum.code
			.Type = GetType(AppCode)
			.Caption = "Type"
			.Description = "Map Type Code"
			.AccessModifier = Enumerations.AccessModifiers.Read
			.Parameters.Add(New CodeParameter("Type", "MAP_TYPE", False))
			.Parameters.Add(New CodeParameter("Subsystem", "FND", False))
		End With
        objSchema.Add(ca2)

		' Nothing is registered until this point, so the schema becomes visible only once every
		' property has been added.
		Schemas.Add(objSchema)

		End Sub
		
		''' <summary>
		''' Summary of PropertyDescriptions.
		''' </summary>
		Public Shared Shadows Function PropertyDescriptors() as PropertyDescriptorCollection
		
			' Resolves the concrete item type from the item interface, the same way
			' InitializeClass does.
			Dim t as Type = App.GetAPITypeForInterface(GetType(IFundRaisingDefaultAuctionItemDefaultView))
			' FlattenHierarchy lets a public static PropertyDescriptors declared on a base class
			' of the item type be found as well.
			Dim mi as System.Reflection.MethodInfo = t.GetMethod("PropertyDescriptors", Reflection.BindingFlags.Static Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.FlattenHierarchy)
			
			' Falls back to standard component-model reflection over the item type when it offers
			' no such method.
			If mi Is Nothing Then
				Return TypeDescriptor.GetProperties(t)
			End If

			' The target is Nothing because the found method is static, and the second Nothing
			' passes no arguments.
			Return CType(mi.Invoke(Nothing, Nothing), PropertyDescriptorCollection)
		
		End Function
	
		#End Region

End Class
End Namespace
