' Holds a list of fund raising event product map business objects and describes their table,
' columns, code lookups and related lists to the shared business-object base class.
' InitializeClass resolves the concrete list and item types from their interfaces, and
' InitializeSchema builds the schema that maps each property to its column and its validation
' rules. The Fill overload loads records by resetting the base Filter, adding the map id and type
' code, and then running the inherited Fill. The Add, AddNew, CreateNew and Remove members wrap
' base methods with the typed item interface. The shared PropertyDescriptors hands descriptor
' requests to the resolved item type.
Namespace FundRaisingInfo
<System.Serializable(),
System.ComponentModel.Description("A collection of Fund Raising Event Product Map objects"),
System.ComponentModel.ListBindable(True),
System.ComponentModel.Bindable(True)>
Public Class FundRaisingEventProductMaps
    Inherits CALNENIX.API.Core.BusinessObjectCollection
    Implements CALNENIX.API.FundRaisingInfo.IFundRaisingEventProductMaps



#Region " Constructor "

    ''' <summary>
    ''' Parameterless constructor; all setup is left to the base class.
    ''' </summary>
    Public Sub New()
        ' Always call MyBase.New
        MyBase.New()
    End Sub


    ''' <summary>
    ''' The organization and unit ids are passed to the base unchanged; nothing else is set here.
    ''' </summary>
    Public Sub New(ByVal OrgId As String,
                   ByVal OrgUnitId As String)
        MyBase.New(OrgId, OrgUnitId)
        ' Add any initialization statements required here.
    End Sub


    ''' <summary>
    ''' Used when the list belongs to a parent business object. InitializeClass sets the default
    ''' name only when Name is empty, so a non-empty name given here is not replaced there.
    ''' </summary>
    Public Sub New(ByVal Name As String, ByVal ParentObject As CALNENIX.API.Core.IBusinessObject)
        MyBase.New(Name, ParentObject)
    End Sub


    ''' <summary>
    ''' Deserialization constructor that goes with the Serializable attribute; the base rebuilds the
    ''' state from the serialization info.
    ''' </summary>
    Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
        MyBase.New(info, context)
    End Sub
#End Region 'Constructor

    ''' <summary>
    ''' Sets the name, the namespace and the list and item types that the base uses. The concrete
    ''' types come from the application's interface-to-type mapping rather than being fixed here, so
    ''' whatever implementation that mapping returns is the one the list works with.
    ''' </summary>
    Protected Overrides Sub InitializeClass()
        If Me.Name.Length = 0 Then Me.Name = "FundRaisingEventProductMaps"
        Me.CALNENIXNamespace = Enumerations.NamespaceEnum.FundRaisingInfo
        ' InitializeSchema reads _ListInterface.FullName for the schema name, so this field has to
        ' be set before the schema is built.
        _ListInterface = GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingEventProductMaps)
        _ListType = Global.App.GetAPITypeForInterface(_ListInterface)
        _ItemInterface = GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingEventProductMap)
        _ItemType = Global.App.GetAPITypeForInterface(_ItemInterface)

    End Sub


#Region " Item Method Overloads "

    ''' <summary>
    ''' Returns Nothing instead of throwing when the index is out of range. For example, with 3
    ''' items, indexes 0 to 2 return items, while 3 or -1 return Nothing. Because And does not
    ''' short-circuit, both bounds are always checked.
    ''' </summary>
    Public ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.FundRaisingInfo.IFundRaisingEventProductMap
        Get
            ' Return the item in the position specified by the integer parameter
            If nIndex >=0 And nIndex <Me.Items.Count Then
                Return Me.Items.Item(nIndex)
            Else
                Return Nothing
            End If
        End Get
    End Property


#End Region ' Items method overloads

#Region " Fill Method Overloads "

    ''' <summary>
    ''' The argument order is the reverse of the order in which the criteria are added. The map id
    ''' is key position 1 and the type code is key position 3 in the schema below, so this loads
    ''' records by those two key columns.
    ''' </summary>
    Public Overridable Overloads Sub Fill(ByVal FundRaisingEventProductMapId As Long,ByVal MapTypeCode As String)
   
        ' The filter is reset first so that criteria left from an earlier fill are not combined
        ' with the two added here.
        Filter.Reset()

        Filter.Add("MapTypeCode",MapTypeCode)

        Filter.Add("FundRaisingEventProductMapId",FundRaisingEventProductMapId)

        ' The inherited parameterless Fill runs the load using the filter built above.
        Fill()

    End Sub
#End Region 'Fill method overloads

#Region " AddNew Method Overloads "
    ''' <summary>
    ''' Assumes the base appends at the end, so the new index is Count - 1. For example, adding to a
    ''' list of 2 items makes Count 3 and returns 2.
    ''' </summary>
    Public Overloads Function Add(ByVal Item As CALNENIX.API.FundRaisingInfo.IFundRaisingEventProductMap) As Integer
        ' Add the item parameter to the list
        MyBase.Add(Item)

        ' Return the index of the new item
        Return Me.Count - 1

    End Function
    ''' <summary>
    ''' The base creates the item. DirectCast throws InvalidCastException if that object does not
    ''' implement the item interface.
    ''' </summary>
    Public Overloads Function AddNew() As CALNENIX.API.FundRaisingInfo.IFundRaisingEventProductMap Implements CALNENIX.API.FundRaisingInfo.IFundRaisingEventProductMaps.AddNew
        Return DirectCast(MyBase.AddNew(), CALNENIX.API.FundRaisingInfo.IFundRaisingEventProductMap)
    End Function
    ''' <summary>
    ''' Gets an object from BaseCreateNew and sets its IsNewObjectFlag before returning it as the
    ''' typed interface.
    ''' </summary>
    Public Overloads Function CreateNew() As CALNENIX.API.FundRaisingInfo.IFundRaisingEventProductMap Implements CALNENIX.API.FundRaisingInfo.IFundRaisingEventProductMaps.CreateNew
        Dim NewItem As CALNENIX.API.Core.IBusinessObject = MyBase.BaseCreateNew()
        NewItem.IsNewObjectFlag = True
        Return DirectCast(NewItem, CALNENIX.API.FundRaisingInfo.IFundRaisingEventProductMap)
    End Function

#End Region 'AddNew method overloads

#Region " Remove Method Overloads "

    ''' <summary>
    ''' Delegates to the base removal; only the parameter type is narrowed to the item interface.
    ''' </summary>
    Public Overloads Sub Remove(ByVal Item As CALNENIX.API.FundRaisingInfo.IFundRaisingEventProductMap)
        MyBase.Remove(Item)
    End Sub

#End Region 'Remove overloads

    ''' <summary>
    ''' Builds one schema for the FND_EVENT_PRODUCT_MAP table. Data properties map a name to a
    ''' column and give its type, caption and limits. Code properties carry the lookup parameters
    ''' for their code lists. List properties link to other collections through pairs of property
    ''' names. The finished schema is registered at the end.
    ''' </summary>
    Protected Overrides Sub InitializeSchema()

        Dim aSchema As CALNENIX.API.Core.ISchema = New CALNENIX.API.Core.Schema
        ' The schema is named after the list interface's full name, which is why _ListInterface
        ' must already be set.
        aSchema.Name = _ListInterface.FullName
        aSchema.ItemCaption = "Fund Raising Event Product Map"
        aSchema.TableName = "FND_EVENT_PRODUCT_MAP"
        aSchema.DatabaseObjectType = Core.DatabaseObjectTypeEnum.Table
              
        'FundRaisingEventDetailId Property
        Dim FundRaisingEventDetailIdProperty As New CALNENIX.API.Core.LongValuePropertyInfo
        ' Required, and it cannot be changed on update. The allowed range is 0 to 999999999999
        ' (twelve nines). EventDetailInfo and AuctionItems both match on this property.
        With FundRaisingEventDetailIdProperty
            .Name = "FundRaisingEventDetailId"
            .ColumnName = "FND_EVENT_DETAIL_ID"
            .Type = GetType(Long)
        .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.DataProperty
            
            .Caption = "Event Detail Id"
            .Description = "Fund Raising Event Detail Id"
            .IsValueType = True
            .IsRequired = True
            .IsReadOnly.OnUpdate = True
            .MinValue = 0
            .MaxValue = 999999999999
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.PublicAccess        
            .TypeRef = "BIGINT"
        End With
        aSchema.Add(FundRaisingEventDetailIdProperty)

            
        'ProductId Property
        Dim ProductIdProperty As New CALNENIX.API.Core.LongValuePropertyInfo
        ' Required, with no range limits, unlike the other id columns. MappedProduct uses this
        ' value to find the product.
        With ProductIdProperty
            .Name = "ProductId"
            .ColumnName = "PRODUCT_ID"
            .Type = GetType(Long)
        .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.DataProperty
            
            .Caption = "Product Id"
            .Description = "Product Id"
            .IsValueType = True
            .IsRequired = True
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.PublicAccess        
            .TypeRef = "NUMERIC_ID"
        End With
        aSchema.Add(ProductIdProperty)

            
        'MapDescription Property
        Dim MapDescriptionProperty As New CALNENIX.API.Core.StringValuePropertyInfo
        ' Optional free text of up to 255 characters.
        With MapDescriptionProperty
            .Name = "MapDescription"
            .ColumnName = "MAP_DESCRIPTION"
            .Type = GetType(String)
        .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.DataProperty
            
            .Caption = "Map Description"
            .Description = "Description"
            .IsValueType = True
            .MaxLength = 255
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.PublicAccess        
            .TypeRef = "LONG_DESCRIPTION"
        End With
        aSchema.Add(MapDescriptionProperty)

            
        'AddedBy Property
        Dim AddedByProperty As New CALNENIX.API.Core.StringValuePropertyInfo
        ' Required user id of up to 20 characters, with proper-case capitalization. Its
        ' counterpart ChangedBy has the same limits but is optional.
        With AddedByProperty
            .Name = "AddedBy"
            .ColumnName = "ADDOPER"
            .Type = GetType(String)
        .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.DataProperty
            
            .Caption = "Added By"
            .Description = "Added By"
            .IsValueType = True
            .IsRequired = True
            .MaxLength = 20
            .Capitalization = CALNENIX.Enumerations.CapitalizationRuleEnum.ProperCase
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.PublicAccess        
            .TypeRef = "USER_ID"
        End With
        aSchema.Add(AddedByProperty)

            
        'AddedOn Property
        Dim AddedOnProperty As New CALNENIX.API.Core.DateValuePropertyInfo
        With AddedOnProperty
            .Name = "AddedOn"
            .ColumnName = "ADDDATE"
            .Type = GetType(Date)
        .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.DataProperty
            
            .Caption = "Added On"
            .Description = "Added On"
            .IsValueType = True
            .IsRequired = True
            ' The default is computed when this schema is built, as today's date with the time
            ' part removed.
            .DefaultValue = Date.Today.Date
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.PublicAccess        
            .TypeRef = "datetime"
        End With
        aSchema.Add(AddedOnProperty)

            
        'ChangedBy Property
        Dim ChangedByProperty As New CALNENIX.API.Core.StringValuePropertyInfo
        ' Not marked required, unlike AddedBy, so a record that was never changed can leave it
        ' empty.
        With ChangedByProperty
            .Name = "ChangedBy"
            .ColumnName = "MODOPER"
            .Type = GetType(String)
        .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.DataProperty
            
            .Caption = "Changed By"
            .Description = "Changed By"
            .IsValueType = True
            .MaxLength = 20
            .Capitalization = CALNENIX.Enumerations.CapitalizationRuleEnum.ProperCase
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.PublicAccess        
            .TypeRef = "USER_ID"
        End With
        aSchema.Add(ChangedByProperty)

            
        'ChangedOn Property
        Dim ChangedOnProperty As New CALNENIX.API.Core.DateValuePropertyInfo
        ' Optional, with no default, unlike AddedOn.
        With ChangedOnProperty
            .Name = "ChangedOn"
            .ColumnName = "MODDATE"
            .Type = GetType(Date)
        .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.DataProperty
            
            .Caption = "Changed On"
            .Description = "Changed On"
            .IsValueType = True
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.PublicAccess        
            .TypeRef = "datetime"
        End With
        aSchema.Add(ChangedOnProperty)

            
        'ConcurrencyId Property
        Dim ConcurrencyIdProperty As New CALNENIX.API.Core.LongValuePropertyInfo
        ' Required. Unlike the id columns, its range allows negative values: -999999999999 to
        ' 999999999999.
        With ConcurrencyIdProperty
            .Name = "ConcurrencyId"
            .ColumnName = "CONCURRENCY_ID"
            .Type = GetType(Long)
        .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.DataProperty
            
            .Caption = "Concurrency Id"
            .Description = "Concurrency Id"
            .IsValueType = True
            .IsRequired = True
            .MinValue = -999999999999
            .MaxValue = 999999999999
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.PublicAccess        
            .TypeRef = "CONCURRENCY_ID"
        End With
        aSchema.Add(ConcurrencyIdProperty)

            
        'FundRaisingEventProductMapId Property
        Dim FundRaisingEventProductMapIdProperty As New CALNENIX.API.Core.LongValuePropertyInfo
        ' Primary key of the map. It is auto-numbered, with the number generated upfront, and
        ' cannot be changed on update. The Fill overload filters on it, and the BudgetDetails and
        ' EventProducts child lists link back through it.
        With FundRaisingEventProductMapIdProperty
            .Name = "FundRaisingEventProductMapId"
            .ColumnName = "FND_EVENT_PRODUCT_MAP_ID"
            .Type = GetType(Long)
        .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.DataProperty
            
            .Caption = "Event Product Map Id"
            .Description = "Event Product Map Id"
            .IsValueType = True
            .IsAutoNumbered = True
            .IsNumberGeneratedUpfront = True
            .IsRequired = True
            .IsReadOnly.OnUpdate = True
            ' Only this property (1) and MapTypeCode (3) have key positions in this schema.
            .KeyPosition = 1
            .MinValue = 0
            .MaxValue = 999999999999
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.PublicAccess        
            .TypeRef = "BIGINT"
        End With
        aSchema.Add(FundRaisingEventProductMapIdProperty)

            
        'WebDefaultDonationFlag Property
        Dim WebDefaultDonationFlagProperty As New CALNENIX.API.Core.BooleanValuePropertyInfo
        ' Defaults to False and uses the Medium1 fill priority, the same as WebEnabledFlag.
        With WebDefaultDonationFlagProperty
            .Name = "WebDefaultDonationFlag"
            .ColumnName = "WEB_DEFAULT_DONATION_FLAG"
            .Type = GetType(Boolean)
        .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.DataProperty
            
            .Caption = "Web Default Donation Flag"
            .Description = "Web Default Donation Flag"
            .IsValueType = True
            .DatabaseFillPriority = Enumerations.DatabasePropertyLoadPriority.Medium1
            .DefaultValue = False
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.PublicAccess        
            .TypeRef = "YES_NO"
        End With
        aSchema.Add(WebDefaultDonationFlagProperty)

            
        'WebEnabledFlag Property
        Dim WebEnabledFlagProperty As New CALNENIX.API.Core.BooleanValuePropertyInfo
        ' Defaults to False and uses the same Medium1 fill priority as WebDefaultDonationFlag.
        With WebEnabledFlagProperty
            .Name = "WebEnabledFlag"
            .ColumnName = "WEB_ENABLED_FLAG"
            .Type = GetType(Boolean)
        .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.DataProperty
            
            .Caption = "Web Enabled Flag"
            .Description = "Web Enabled Flag"
            .IsValueType = True
            .DatabaseFillPriority = Enumerations.DatabasePropertyLoadPriority.Medium1
            .DefaultValue = False
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.PublicAccess        
            .TypeRef = "YES_NO"
        End With
        aSchema.Add(WebEnabledFlagProperty)

            
        'MapCategoryCode Property
        Dim MapCategoryCodeProperty As New CALNENIX.API.Core.CodePropertyInfo
        ' A code property typed as AppCode. Its values are looked up with Type MAP_CATEGORY in
        ' subsystem FND. It is required, cannot be changed on update and is offered in advanced
        ' search.
        With MapCategoryCodeProperty
            .Name = "MapCategoryCode"
            .ColumnName = "MAP_CATEGORY_CODE"
            .IsValueType = True
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.CodeProperty
            .Type = GetType(CALNENIX.API.Core.AppCode)
            
            .Caption = "Category"
            .Description = "Category"
            .IsRequired = True
            .IsReadOnly.OnUpdate = True
            .IsAvailableforAdvancedSearch = True
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.PublicAccess                    
        
            'Add the parameters needed to run this OLEDB query and set the codes on the property.
            .Parameters.Add(New CALNENIX.API.Core.CodeParameter("Type","MAP_CATEGORY", False))
            ' Both parameters here pass False as their third argument, the same as the fixed
            ' parameters of MapTypeCode.
            .Parameters.Add(New CALNENIX.API.Core.CodeParameter("Subsystem","FND", False))

        End With
        aSchema.Add(MapCategoryCodeProperty)

            
        'MapTypeCode Property
        Dim MapTypeCodeProperty As New CALNENIX.API.Core.CodePropertyInfo
        ' The map type code, looked up with Type MAP_TYPE in subsystem FND. It is key position 3,
        ' and the Fill overload filters on it.
        With MapTypeCodeProperty
            .Name = "MapTypeCode"
            .ColumnName = "MAP_TYPE_CODE"
            .IsValueType = True
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.CodeProperty
            .Type = GetType(CALNENIX.API.Core.AppCode)
            
            .Caption = "Type"
            .Description = "Type"
            .KeyPosition = 3
            .IsRequired = True
            .IsReadOnly.OnUpdate = True
            .IsAvailableforAdvancedSearch = True
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.PublicAccess                    
        
            'Add the parameters needed to run this OLEDB query and set the codes on the property.
            .Parameters.Add(New CALNENIX.API.Core.CodeParameter("Type","MAP_TYPE", False))
            .Parameters.Add(New CALNENIX.API.Core.CodeParameter("Subsystem","FND", False))

        End With
        aSchema.Add(MapTypeCodeProperty)

            
        'MapCategorySubcode Property
        Dim MapCategorySubcodeProperty As New CALNENIX.API.Core.CodePropertyInfo
        ' A required subcode typed as AppSubcode, looked up under the same FND subsystem and
        ' MAP_CATEGORY type as MapCategoryCode.
        With MapCategorySubcodeProperty
            .Name = "MapCategorySubcode"
            .ColumnName = "MAP_CATEGORY_SUBCODE"
            .IsValueType = True
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.CodeProperty
            .Type = GetType(CALNENIX.API.Core.AppSubcode)
            
            .Caption = "Map Category Subcode "
            .Description = "Map Category Subcode "
            ' Low fill priority, compared with Medium1 for the web flags.
            .DatabaseFillPriority = CALNENIX.Enumerations.DatabasePropertyLoadPriority.Low
            .IsRequired = True
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.PublicAccess                    
        
            
            'Add the parameters needed to run this OLEDB query and set the codes on the property.
            .Parameters.Add(New CALNENIX.API.Core.CodeParameter("SubSystem","FND", False))
            .Parameters.Add(New CALNENIX.API.Core.CodeParameter("Type","MAP_CATEGORY", False))
            ' This parameter is the only one in the schema with True as its third argument. Its
            ' value equals the column name of MapCategoryCode, which ties this lookup to that
            ' column.
            .Parameters.Add(New CALNENIX.API.Core.CodeParameter("CODE","MAP_CATEGORY_CODE", True))
            
        End With
        aSchema.Add(MapCategorySubcodeProperty)

            
        'AuctionItems Property
        Dim AuctionItemsProperty As New CALNENIX.API.Core.ListPropertyInfo
        ' Hard parent-child list of auction items matched on three pairs: detail id, category code
        ' and type code. It shares the 0/0 occurrence setting with the other parent-child lists,
        ' while the single-record links below use 0/1.
        With AuctionItemsProperty
            .Name = "AuctionItems"
            .Type = GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingAuctionItems)
        .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.CollectionProperty
            
            
            .Caption = ""
            .Description = "AuctionItems"
            .IsValueType = False
            .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingAuctionItems)
            .Relationship.MinOccurs = 0
            .Relationship.MaxOccurs = 0
            .Relationship.Add(New Core.RelationshipPair("FundRaisingEventDetailId", "FundRaisingEventDetailId", True))
            .Relationship.Add(New Core.RelationshipPair("MapCategoryCode", "MapCategoryCode", True))
            .Relationship.Add(New Core.RelationshipPair("MapTypeCode", "MapTypeCode", True))
            .Relationship.RelationshipType = CALNENIX.Enumerations.RelationshipTypeEnum.HardParentChild
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.PublicAccess        
        End With
        aSchema.Add(AuctionItemsProperty)

            
        'MappedProduct Property
        Dim MappedProductProperty As New CALNENIX.API.Core.ListPropertyInfo
        With MappedProductProperty
            .Name = "MappedProduct"
            ' The property type is a single product, while the relationship target is the products
            ' collection, and MaxOccurs is 1.
            .Type = GetType(CALNENIX.API.ProductInfo.IProduct)
        .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.CollectionProperty
            
            
            .Caption = "Mapped Product"
            .Description = "Details of the mapped product"
            .IsValueType = False
            .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.ProductInfo.IProducts)
            .Relationship.MinOccurs = 0
            .Relationship.MaxOccurs = 1
            .Relationship.Add(New Core.RelationshipPair("ProductId", "ProductId", True))
            ' Declared with no relationship, unlike the child lists, so it is a lookup keyed on
            ' ProductId.
            .Relationship.RelationshipType = CALNENIX.Enumerations.RelationshipTypeEnum.NoRelationship
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.PublicAccess        
        End With
        aSchema.Add(MappedProductProperty)

            
        'EventDetailInfo Property
        Dim EventDetailInfoProperty As New CALNENIX.API.Core.ListPropertyInfo
        ' Lookup of the single event detail through FundRaisingEventDetailId, set up like
        ' MappedProduct with MaxOccurs 1 and no relationship.
        With EventDetailInfoProperty
            .Name = "EventDetailInfo"
            .Type = GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingEventDetail)
        .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.CollectionProperty
            
            
            .Caption = "Event Detail Info"
            .Description = "Event Detail Info"
            .IsValueType = False
            .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingEventDetails)
            .Relationship.MinOccurs = 0
            .Relationship.MaxOccurs = 1
            .Relationship.Add(New Core.RelationshipPair("FundRaisingEventDetailId", "FundRaisingEventDetailId", True))
            .Relationship.RelationshipType = CALNENIX.Enumerations.RelationshipTypeEnum.NoRelationship
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.PublicAccess        
        End With
        aSchema.Add(EventDetailInfoProperty)

            
        'BudgetDetails Property
        Dim BudgetDetailsProperty As New CALNENIX.API.Core.ListPropertyInfo
        ' Hard parent-child list of budget details keyed on this map's id.
        With BudgetDetailsProperty
            .Name = "BudgetDetails"
            .Type = GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingEventBudgetDetails)
        .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.CollectionProperty
            
            
            .Caption = "Budget Details"
            .Description = "Budget Details"
            .IsValueType = False
            .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingEventBudgetDetails)
            .Relationship.MinOccurs = 0
            .Relationship.MaxOccurs = 0
            .Relationship.Add(New Core.RelationshipPair("FundRaisingEventProductMapId", "FundRaisingEventProductMapId", True))
            .Relationship.RelationshipType = CALNENIX.Enumerations.RelationshipTypeEnum.HardParentChild
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.PublicAccess        
        End With
        aSchema.Add(BudgetDetailsProperty)

            
        'EventProducts Property
        Dim EventProductsProperty As New CALNENIX.API.Core.ListPropertyInfo
        ' Hard parent-child list of event products, keyed on the map id in the same way as
        ' BudgetDetails.
        With EventProductsProperty
            .Name = "EventProducts"
            .Type = GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingEventProducts)
        .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.CollectionProperty
            
            
            .Caption = "Event Products"
            .Description = "Event Products"
            .IsValueType = False
            .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingEventProducts)
            .Relationship.MinOccurs = 0
            .Relationship.MaxOccurs = 0
            .Relationship.Add(New Core.RelationshipPair("FundRaisingEventProductMapId", "FundRaisingEventProductMapId", True))
            .Relationship.RelationshipType = CALNENIX.Enumerations.RelationshipTypeEnum.HardParentChild
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.PublicAccess        
        End With
        aSchema.Add(EventProductsProperty)

            
        'MapCategoryCodeList Property
        Dim MapCategoryCodeListProperty As New CALNENIX.API.Core.ObjectValuePropertyInfo
        ' Holds a code list object. No ColumnName is set, so it is not tied to a table column.
        With MapCategoryCodeListProperty
            .Name = "MapCategoryCodeList"
            .Type = GetType(CALNENIX.API.Core.ICodeList)
        .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.DataProperty
            
            .Caption = "Map Category Code List"
            .Description = "Map Category Code List"
            .IsValueType = True
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.PublicAccess        
        End With
        aSchema.Add(MapCategoryCodeListProperty)

            
        'MapTypeCodeList Property
        Dim MapTypeCodeListProperty As New CALNENIX.API.Core.ObjectValuePropertyInfo
        ' Like MapCategoryCodeList, this has no column mapping and holds a code list object.
        With MapTypeCodeListProperty
            .Name = "MapTypeCodeList"
            .Type = GetType(CALNENIX.API.Core.ICodeList)
        .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.DataProperty
            
            .Caption = "Map Type Code List"
            .Description = "Map Type Code List"
            .IsValueType = True
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.PublicAccess        
        End With
        aSchema.Add(MapTypeCodeListProperty)

            
        'EventName Property
        Dim EventNameProperty As New CALNENIX.API.Core.StringValuePropertyInfo
        ' A string with no ColumnName and no MaxLength, unlike the stored string columns above.
        With EventNameProperty
            .Name = "EventName"
            .Type = GetType(String)
        .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.DataProperty
            
            .Caption = "Event Name"
            .Description = "Event Name"
            .IsValueType = True
            .AccessModifier = CALNENIX.Enumerations.AccessModifiers.PublicAccess        
        End With
        aSchema.Add(EventNameProperty)

   ' Registers the finished schema. Until this call the schema exists only in this method's local
   ' variable.
   Schemas.Add(aSchema)


    End Sub
#Region "    Shared Methods       "

    ''' <summary>
    ''' Shadows the base shared method so that descriptors come from the concrete item type resolved
    ''' through the application mapping, not from the base collection class.
    ''' </summary>
    Public Shared Shadows Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
        Dim info As System.Reflection.MethodInfo
        Dim APIType As Type = Global.App.GetAPITypeForInterface(GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingEventProductMap))
        ' FlattenHierarchy lets this find a public shared PropertyDescriptors that a base class of
        ' the item type declares.
        info = APIType.GetMethod("PropertyDescriptors", Reflection.BindingFlags.Static Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.FlattenHierarchy)
        If info Is Nothing Then
            'No Shared method was implemented... so calling the base class returns only the
            'property descriptors for the base class.
            'Instead, We need to return a default set of descriptors for this particular type.
            Return System.ComponentModel.TypeDescriptor.GetProperties(APIType)
        Else
            ' Invoke is given Nothing as the target because the method is shared, and Nothing as
            ' the arguments because it takes none. DirectCast throws if the method returns some
            ' other type.
            Return DirectCast(info.Invoke(Nothing, Nothing), System.ComponentModel.PropertyDescriptorCollection)
        End If
    End Function

#End Region




End Class
End Namespace
