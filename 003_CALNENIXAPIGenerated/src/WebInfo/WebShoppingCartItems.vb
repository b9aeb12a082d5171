' Defines a bindable, serializable collection of web shopping cart items. Its schema maps item
' properties to columns of the WEB_SHOPPING_CART_ITEM table, and it also carries unmapped
' properties for product, price, inventory and facility values. Both setup steps are Protected
' Overrides of the base collection. InitializeClass records the namespace and the list and item
' interfaces, then resolves their concrete types through GetAPITypeForInterface. InitializeSchema
' builds one Schema named after _ListInterface, so it must run after InitializeClass. Typed Item,
' Add, AddNew, CreateNew, Remove and Fill members wrap the base collection, and the lookup methods
' at the end throw NotImplementedException here.
Imports CALNENIX.Enumerations
Imports CALNENIX.API.Core


Namespace WebInfo
    ''' <summary>
    ''' Typed collection of web shopping cart items. The list and item types are looked up from
    ''' their interfaces at runtime, and the schema maps each item to the WEB_SHOPPING_CART_ITEM
    ''' table.
    ''' </summary>
    <Serializable()> _
    <System.ComponentModel.ListBindable(True)> _
    <System.ComponentModel.Bindable(True)> _
    <System.ComponentModel.Description("A collection of Web Shopping Cart Item objects")> _
    Public Class WebShoppingCartItems
        Inherits BusinessObjectCollection
        Implements API.WebInfo.IWebShoppingCartItems

#Region " Class Constructor "
        ''' <summary>
        ''' Creates an empty collection with no organization context.
        ''' </summary>
        Public Sub New()
            ' Nothing collection-specific happens here. Everything this class configures comes
            ' from its InitializeClass and InitializeSchema overrides.
            MyBase.New()
        End Sub


        ''' <summary>
        ''' Creates the collection scoped to an organization and organization unit.
        ''' </summary>
        Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
            ' The organization and unit ids go straight to the base constructor, and this class
            ' keeps no copy of them. The schema separately declares OrganizationId and
            ' OrganizationUnitId item properties, each with an 8-character, upper-case rule.
            MyBase.New(OrgId, OrgUnitId)
        End Sub

        ''' <summary>
        ''' Creates the collection under a parent business object with the given name.
        ''' InitializeClass keeps that name unless it is empty.
        ''' </summary>
        Public Sub New(ByVal Name As String, ByVal ParentObject As API.Core.IBusinessObject)
            ' ParentObject is typed as the core business-object interface, so the parameter list
            ' accepts any business object as the owner, not only a cart-related one.
            MyBase.New(Name, ParentObject)
        End Sub


#End Region

#Region " Class Factories "
        ''' <summary>
        ''' Deserialization constructor. It forwards the serialized state to the base collection.
        ''' </summary>
        Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)

            ' Serialization formatters look for this (SerializationInfo, StreamingContext)
            ' signature when they rebuild a type that implements ISerializable. This class
            ' declares no fields of its own, so it has nothing extra to read back and only
            ' forwards to the base.
            MyBase.New(info, context)
        End Sub

#End Region

#Region " Class Initializer "
        ''' <summary>
        ''' Assign all key class information in this scope
        ''' </summary>
        Protected Overrides Sub InitializeClass()
            ' Keeps a name given through the Name/ParentObject constructor. Only an empty name
            ' falls back to the default.
            If Name.Length = 0 Then
                ' This line runs only when Name is an empty string. If Name were Nothing, the
                ' Length test just above would throw NullReferenceException instead of reaching
                ' this fallback.
                Name = "WebShoppingCartItems"
            End If
            ' Tags the collection with the WebInfo namespace value, which matches the API.WebInfo
            ' namespace of both interfaces assigned below.
            Me.CALNENIXNamespace = CALNENIX.Enumerations.NamespaceEnum.WebInfo
            ' This is the one list value hard-coded in this class. GetAPITypeForInterface reads it
            ' a few lines down, and InitializeSchema later uses its FullName as the schema name.
            Me._ListInterface = GetType(API.WebInfo.IWebShoppingCartItems)
            ' The list type is resolved from the interface at runtime rather than fixed to this
            ' class. The item type below is resolved the same way.
            Me._ListType = CALNENIX.Global.App.GetAPITypeForInterface(Me._ListInterface)
            ' The item interface is fixed here, but the concrete item class is whatever
            ' GetAPITypeForInterface returns for it. The shared PropertyDescriptors function
            ' further down resolves this same interface on its own.
            Me._ItemInterface = GetType(API.WebInfo.IWebShoppingCartItem)
            ' Uses the same resolver as the list type, so registering a different item class for
            ' the interface changes _ItemType without any edit to this file.
            Me._ItemType = CALNENIX.Global.App.GetAPITypeForInterface(Me._ItemInterface)
        End Sub

#End Region

#Region " Class Schema Initializer "
        ''' <summary>
        ''' Assign all schema information
        ''' </summary>
        Protected Overrides Sub InitializeSchema()
            ' Each call builds a new Schema instance. The instance reaches the collection only
            ' through the Schemas.Add call at the end of this method.
            Dim Schema As ISchema = New Schema
            ' Depends on _ListInterface having been set in InitializeClass. Building the schema
            ' before that would fail on FullName.
            Schema.Name = Me._ListInterface.FullName
            ' ItemCaption is the singular display label for one item. Name, set just above, is the
            ' full type name of the list interface.
            Schema.ItemCaption = "Web Shopping Cart Item"
            ' Every property below that sets a ColumnName names a column of this table. Fill(Long)
            ' filters on the WebShoppingCartItemId property, which maps to
            ' WEB_SHOPPING_CART_ITEM_ID.
            Schema.TableName = "WEB_SHOPPING_CART_ITEM"
            ' CBool("False") evaluates to False.
            Schema.UsePrimarySearchGroup = CBool("False")
            ' Marks the data source as a table, which is consistent with the TableName set above.
            Schema.DatabaseObjectType = DatabaseObjectTypeEnum.Table

            ' Primary key of each item. The Fill overload near the end of the class filters by
            ' this property, so Fill(id) loads the rows that carry that one key value.
            Dim pWebShoppingCartItemId As New LongValuePropertyInfo
            With pWebShoppingCartItemId
                .Name = "WebShoppingCartItemId"
                .ColumnName = "WEB_SHOPPING_CART_ITEM_ID"
                .Type = GetType(Long)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Web Shopping Cart Item Id"
                .Description = "Web Shopping Cart Item Id"
                .IsValueType = True
                ' The id is auto-numbered, yet its AccessModifier is Read_Write, so the schema
                ' itself does not forbid code from assigning the id directly.
                .IsAutoNumbered = True
                ' The key is generated up front, so it exists before the row is saved. The badge
                ' and questionnaire links below copy this value into their child items when a
                ' child is added.
                .IsNumberGeneratedUpfront = True
                .IsRequired = True
                ' This is the only property with a KeyPosition, so it is the sole key of the
                ' table.
                .KeyPosition = 1
                ' Among the properties that set a sequence number, the values run from 1 to 40.
                ' There are gaps at 19, 29 and 32 to 39, and many later properties set no sequence
                ' number at all.
                .PropertySequenceNumber = 1
                .AccessModifier = AccessModifiers.Read_Write
                ' TypeRef is a string tag kept separately from Type. Every Long property in this
                ' schema that sets a TypeRef uses NUMERIC_ID, even though their MinValue and
                ' MaxValue ranges differ.
                .TypeRef = "NUMERIC_ID"
            End With
            ' Properties are added to the schema one at a time right after each is configured.
            ' Their PropertySequenceNumber values are not in the order they are added.
            Schema.Add(pWebShoppingCartItemId)
            Dim pRelatedWebShoppingCartItemId As New LongValuePropertyInfo
            With pRelatedWebShoppingCartItemId
                .Name = "RelatedWebShoppingCartItemId"
                .ColumnName = "RELATED_WEB_SHOPPING_CART_ITEM_ID"
                .Type = GetType(Long)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Related Web Shopping Cart Item Id"
                .Description = "Related Web Shopping Cart Item Id"
                .IsValueType = True
                ' The property is required and its lower bound is 0, so 0 is an accepted value. No
                ' relationship entry in this schema links it to another cart item.
                .IsRequired = True
                .PropertySequenceNumber = 2
                ' Range is 0 to 999,999,999,999 (12 digits). That is above the Int32 range, which
                ' is why these ids are Long.
                .MinValue = 0
                .MaxValue = 999999999999
                .AccessModifier = AccessModifiers.Read_Write
                .TypeRef = "NUMERIC_ID"
            End With
            Schema.Add(pRelatedWebShoppingCartItemId)
            Dim pOrganizationId As New StringValuePropertyInfo
            With pOrganizationId
                .Name = "OrganizationId"
                ' The property name and the column name differ here: OrganizationId versus ORG_ID.
                ' Fill passes property names to Filter, so code that filters on this field would
                ' use OrganizationId, not ORG_ID.
                .ColumnName = "ORG_ID"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Organization Id"
                .Description = "Organization Id"
                .IsValueType = True
                .IsRequired = True
                .PropertySequenceNumber = 3
                ' Organization ids are upper-cased and limited to 8 characters. Organization unit
                ' ids follow the same rule.
                .MaxLength = 8
                .Capitalization = CapitalizationRuleEnum.Upper
                .AccessModifier = AccessModifiers.Read_Write
                .TypeRef = "ORG"
            End With
            Schema.Add(pOrganizationId)
            Dim pOrganizationUnitId As New StringValuePropertyInfo
            With pOrganizationUnitId
                .Name = "OrganizationUnitId"
                ' Same treatment as OrganizationId: a required value, limited to 8 characters,
                ' upper-cased, with the ORG TypeRef. Only the name, column and sequence number
                ' differ.
                .ColumnName = "ORG_UNIT_ID"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Organization Unit Id"
                .Description = "Organization Unit Id"
                .IsValueType = True
                .IsRequired = True
                .PropertySequenceNumber = 4
                .MaxLength = 8
                .Capitalization = CapitalizationRuleEnum.Upper
                .AccessModifier = AccessModifiers.Read_Write
                .TypeRef = "ORG"
            End With
            Schema.Add(pOrganizationUnitId)

            ' Required, but unlike UmbrellaOptionProductId and ComponentProductId below, it sets
            ' no MinValue or MaxValue. Its only limit is therefore the range of Long itself.
            Dim pProductId As New LongValuePropertyInfo
            With pProductId
                .Name = "ProductId"
                .ColumnName = "PRODUCT_ID"
                .Type = GetType(Long)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Product Id"
                .Description = "Product Id"
                .IsValueType = True
                .IsRequired = True
                ' Forty is the highest sequence number in the schema. That places ProductId after
                ' every other sequenced property, even though it is added fifth.
                .PropertySequenceNumber = 40
                .AccessModifier = AccessModifiers.Read_Write
                .TypeRef = "NUMERIC_ID"
            End With
            Schema.Add(pProductId)
            ' Optional, because IsRequired is not set, and bounded from 0 to 999,999,999,999. The
            ' value 0 lies inside that range.
            Dim pUmbrellaOptionProductId As New LongValuePropertyInfo
            With pUmbrellaOptionProductId
                .Name = "UmbrellaOptionProductId"
                .ColumnName = "UMBRELLA_OPTION_PRODUCT_ID"
                .Type = GetType(Long)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Umbrella Option Product Id"
                .Description = "Umbrella Option Product Id"
                .IsValueType = True
                .PropertySequenceNumber = 12
                .MinValue = 0
                .MaxValue = 999999999999
                .AccessModifier = AccessModifiers.Read_Write
                .TypeRef = "NUMERIC_ID"
            End With
            Schema.Add(pUmbrellaOptionProductId)
            ' Has the same optional status, bounds and TypeRef as UmbrellaOptionProductId. The two
            ' differ only in name, column and sequence number (14 versus 12).
            Dim pComponentProductId As New LongValuePropertyInfo
            With pComponentProductId
                .Name = "ComponentProductId"
                .ColumnName = "COMPONENT_PRODUCT_ID"
                .Type = GetType(Long)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Component Product Id"
                .Description = "Component Product Id"
                .IsValueType = True
                .PropertySequenceNumber = 14
                .MinValue = 0
                .MaxValue = 999999999999
                .AccessModifier = AccessModifiers.Read_Write
                .TypeRef = "NUMERIC_ID"
            End With
            Schema.Add(pComponentProductId)
            ' Amount is the only stored price in the table. ListPrice, MemberPrice, YourPrice and
            ' TotalOfYourPrice further down are also Decimal, but none of them has a column.
            Dim pAmount As New DecimalValuePropertyInfo
            With pAmount
                .Name = "Amount"
                .ColumnName = "AMOUNT"
                .Type = GetType(Decimal)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Amount"
                .Description = "Amount"
                .IsValueType = True
                .IsRequired = True
                .PropertySequenceNumber = 8
                ' Required, and defaults to 0, so a new item has a zero amount until a price is
                ' set.
                .DefaultValue = 0
                .AccessModifier = AccessModifiers.Read_Write
                ' The PRICE tag appears only here. The unmapped Decimal prices set no TypeRef at
                ' all.
                .TypeRef = "PRICE"
            End With
            Schema.Add(pAmount)
            Dim pRateCode As New StringValuePropertyInfo
            With pRateCode
                ' The caption is just Rate. RateCodeDescr, added later with no column, is a
                ' separate property meant to hold descriptive text for this code.
                .Name = "RateCode"
                .ColumnName = "RATE_CODE"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Rate"
                .Description = "Rate"
                .IsValueType = True
                .PropertySequenceNumber = 17
                ' Code columns in this schema are upper-cased and at most 24 characters.
                .MaxLength = 24
                .Capitalization = CapitalizationRuleEnum.Upper
                .AccessModifier = AccessModifiers.Read_Write
                .TypeRef = "CODE_CODE"
            End With
            Schema.Add(pRateCode)
            Dim pRateStructure As New StringValuePropertyInfo
            With pRateStructure
                ' This is the single 24-character structure code. QualifiedRateStructures, a
                ' varchar(max) column, and RateStructureDescr, which has no column, are separate
                ' properties.
                .Name = "RateStructure"
                .ColumnName = "RATE_STRUCTURE"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Rate Structure"
                .Description = "Rate Structure"
                .IsValueType = True
                .PropertySequenceNumber = 13
                .MaxLength = 24
                .Capitalization = CapitalizationRuleEnum.Upper
                .AccessModifier = AccessModifiers.Read_Write
                .TypeRef = "CODE_CODE"
            End With
            Schema.Add(pRateStructure)
            Dim pQuantity As New IntegerValuePropertyInfo
            With pQuantity
                .Name = "Quantity"
                .ColumnName = "QUANTITY"
                ' Quantity is an Integer, so Int32 bounds its range by type as well as by the
                ' MaxValue set below.
                .Type = GetType(Integer)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Quantity"
                .Description = "Quantity"
                .IsValueType = True
                .IsRequired = True
                .PropertySequenceNumber = 5
                ' Quantity defaults to 1 and may be set to 0. The upper bound of 999,999,999 stays
                ' inside Int32.
                .DefaultValue = 1
                .MinValue = 0
                .MaxValue = 999999999
                .AccessModifier = AccessModifiers.Read_Write
                .TypeRef = "QUANTITY"
            End With
            Schema.Add(pQuantity)
            Dim pAnonymousUserId As New StringValuePropertyInfo
            With pAnonymousUserId
                .Name = "AnonymousUserId"
                .ColumnName = "ANONYMOUS_USER_ID"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Anonymous User Id"
                .Description = "Anonymous User Id"
                .IsValueType = True
                .PropertySequenceNumber = 16
                ' Sets no capitalization rule, unlike the code and id columns, and allows up to
                ' 255 characters.
                .MaxLength = 255
                .AccessModifier = AccessModifiers.Read_Write
                ' nvarchar is a plain SQL type name rather than one of the upper-case domain tags.
                ' WorkflowId and WorkflowName below use the same tag.
                .TypeRef = "nvarchar"
            End With
            Schema.Add(pAnonymousUserId)
            Dim pMasterCustomerId As New StringValuePropertyInfo
            With pMasterCustomerId
                .Name = "MasterCustomerId"
                .ColumnName = "MASTER_CUSTOMER_ID"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Master Customer Id"
                .Description = "Master Customer Id"
                .IsValueType = True
                ' Not marked IsRequired, so the schema allows an item that has no master customer
                ' id.
                .PropertySequenceNumber = 6
                ' The length comes from the runtime parameters when the schema is built, so later
                ' changes to CustomerIDLength do not reach this schema. Ids are left-padded with
                ' '0': with a length of 8, 123 becomes 00000123.
                .MaxLength = CALNENIX.Global.App.ApplicationRuntimeParameters.CustomerIDLength
                .Capitalization = CapitalizationRuleEnum.Upper
                .PaddingDirection = StringPaddingDirectionEnum.Left
                .PaddingCharacter = "0"c
                .PaddingPrefix = ""
                .AccessModifier = AccessModifiers.Read_Write
                ' ShipMasterCustomerId shares the CUSTOMER_ID tag. Each of these two customer ids
                ' is paired with an Integer sub id bounded from 0 to 999.
                .TypeRef = "CUSTOMER_ID"
            End With
            Schema.Add(pMasterCustomerId)
            Dim pSubCustomerId As New IntegerValuePropertyInfo
            With pSubCustomerId
                .Name = "SubCustomerId"
                .ColumnName = "SUB_CUSTOMER_ID"
                .Type = GetType(Integer)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Sub Customer Id"
                .Description = "Sub Customer Id"
                .IsValueType = True
                .PropertySequenceNumber = 7
                ' Sub customer ids range from 0 to 999, three digits.
                .MinValue = 0
                .MaxValue = 999
                .AccessModifier = AccessModifiers.Read_Write
                ' MasterCustomerId and SubCustomerId together form the pair that the CustomerInfos
                ' relationship matches against the customer collection.
                .TypeRef = "SUB_SEQUENCE"
            End With
            Schema.Add(pSubCustomerId)
            Dim pShipMasterCustomerId As New StringValuePropertyInfo
            With pShipMasterCustomerId
                .Name = "ShipMasterCustomerId"
                .ColumnName = "SHIP_MASTER_CUSTOMER_ID"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Ship Master Customer Id"
                .Description = "Ship Master Customer Id"
                .IsValueType = True
                .PropertySequenceNumber = 10
                ' Uses the same length, padding and upper-casing as MasterCustomerId, so ship-to
                ' ids compare equal to customer ids in the same form.
                .MaxLength = CALNENIX.Global.App.ApplicationRuntimeParameters.CustomerIDLength
                .Capitalization = CapitalizationRuleEnum.Upper
                .PaddingDirection = StringPaddingDirectionEnum.Left
                .PaddingCharacter = "0"c
                .PaddingPrefix = ""
                .AccessModifier = AccessModifiers.Read_Write
                .TypeRef = "CUSTOMER_ID"
            End With
            Schema.Add(pShipMasterCustomerId)
            ' Has the same 0 to 999 range as SubCustomerId. The ShipCustomerInfos relationship
            ' matches this property to the customer's SubCustomerId.
            Dim pShipSubCustomerId As New IntegerValuePropertyInfo
            With pShipSubCustomerId
                .Name = "ShipSubCustomerId"
                .ColumnName = "SHIP_SUB_CUSTOMER_ID"
                .Type = GetType(Integer)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Ship Sub Customer Id"
                .Description = "Ship Sub Customer Id"
                .IsValueType = True
                .PropertySequenceNumber = 11
                .MinValue = 0
                .MaxValue = 999
                .AccessModifier = AccessModifiers.Read_Write
                .TypeRef = "SUB_SEQUENCE"
            End With
            Schema.Add(pShipSubCustomerId)
            Dim pOrderNumber As New StringValuePropertyInfo
            With pOrderNumber
                .Name = "OrderNumber"
                .ColumnName = "ORDER_NO"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Order Number"
                .Description = "Order Number"
                .IsValueType = True
                .PropertySequenceNumber = 27
                ' Ten characters at most. Unlike the customer ids, this length is a fixed literal
                ' here and is not read from the runtime parameters.
                .MaxLength = 10
                .PaddingDirection = StringPaddingDirectionEnum.Left
                .PaddingCharacter = "0"c
                ' Order numbers pad left with '0' like customer ids, but also carry the prefix
                ' "1", and no capitalization rule is set.
                .PaddingPrefix = "1"
                .AccessModifier = AccessModifiers.Read_Write
                .TypeRef = "ORDER_NO"
            End With
            Schema.Add(pOrderNumber)
            Dim pOrderLineNumber As New IntegerValuePropertyInfo
            With pOrderLineNumber
                .Name = "OrderLineNumber"
                .ColumnName = "ORDER_LINE_NO"
                .Type = GetType(Integer)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Order Line Number"
                .Description = "Order Line Number"
                .IsValueType = True
                .PropertySequenceNumber = 18
                ' Line numbers may be negative, down to -999.
                .MinValue = -999
                .MaxValue = 999
                .AccessModifier = AccessModifiers.Read_Write
                ' The numeric tag is a plain SQL type name. PledgePeriods further down uses the
                ' same tag for its Integer value.
                .TypeRef = "numeric"
            End With
            Schema.Add(pOrderLineNumber)
            Dim pMarketCode As New StringValuePropertyInfo
            With pMarketCode
                ' The first of three consecutive CODE_CODE properties (market, pay frequency and
                ' delivery method). They take sequence numbers 20 to 22, and each is upper-cased
                ' and limited to 24 characters.
                .Name = "MarketCode"
                .ColumnName = "MARKET_CODE"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Market"
                .Description = "Market"
                .IsValueType = True
                .PropertySequenceNumber = 20
                .MaxLength = 24
                .Capitalization = CapitalizationRuleEnum.Upper
                .AccessModifier = AccessModifiers.Read_Write
                .TypeRef = "CODE_CODE"
            End With
            Schema.Add(pMarketCode)
            Dim pPayFrequencyCode As New StringValuePropertyInfo
            With pPayFrequencyCode
                ' Same shape as MarketCode: optional, upper-cased, at most 24 characters, with the
                ' CODE_CODE tag.
                .Name = "PayFrequencyCode"
                .ColumnName = "PAY_FREQUENCY_CODE"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Pay Frequency"
                .Description = "Pay Frequency"
                .IsValueType = True
                .PropertySequenceNumber = 21
                .MaxLength = 24
                .Capitalization = CapitalizationRuleEnum.Upper
                .AccessModifier = AccessModifiers.Read_Write
                .TypeRef = "CODE_CODE"
            End With
            Schema.Add(pPayFrequencyCode)
            Dim pDeliveryMethodCode As New StringValuePropertyInfo
            With pDeliveryMethodCode
                ' Last of the three code columns with sequence numbers 20 to 22. Its rules match
                ' MarketCode and PayFrequencyCode.
                .Name = "DeliveryMethodCode"
                .ColumnName = "DELIVERY_METHOD_CODE"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Delivery Method"
                .Description = "Delivery Method"
                .IsValueType = True
                .PropertySequenceNumber = 22
                .MaxLength = 24
                .Capitalization = CapitalizationRuleEnum.Upper
                .AccessModifier = AccessModifiers.Read_Write
                .TypeRef = "CODE_CODE"
            End With
            Schema.Add(pDeliveryMethodCode)

            Dim pOptedOutFlag As New BooleanValuePropertyInfo
            With pOptedOutFlag
                ' The flags with sequence numbers 23 to 26 (opted out, always renew, valid
                ' scheduled price and wish list) all default to False and share the YES_NO tag.
                .Name = "OptedOutFlag"
                .ColumnName = "OPTED_OUT_FLAG"
                .Type = GetType(Boolean)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Opted Out"
                .Description = "Opted Out"
                .IsValueType = True
                .PropertySequenceNumber = 23
                .DefaultValue = False
                .AccessModifier = AccessModifiers.Read_Write
                .TypeRef = "YES_NO"
            End With
            Schema.Add(pOptedOutFlag)
            Dim pAlwaysRenewFlag As New BooleanValuePropertyInfo
            With pAlwaysRenewFlag
                .Name = "AlwaysRenewFlag"
                .ColumnName = "ALWAYS_RENEW_FLAG"
                .Type = GetType(Boolean)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Always Renew"
                .Description = "Always Renew"
                .IsValueType = True
                .PropertySequenceNumber = 24
                .DefaultValue = False
                .AccessModifier = AccessModifiers.Read_Write
                .TypeRef = "YES_NO"
            End With
            Schema.Add(pAlwaysRenewFlag)
            Dim pHasValidScheduledPriceFlag As New BooleanValuePropertyInfo
            With pHasValidScheduledPriceFlag
                .Name = "HasValidScheduledPriceFlag"
                ' The column name repeats the property name in upper case with underscores, like
                ' most columns here. The same default of False applies.
                .ColumnName = "HAS_VALID_SCHEDULED_PRICE_FLAG"
                .Type = GetType(Boolean)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Has Valid Scheduled Price"
                .Description = "Has Valid Scheduled Price"
                .IsValueType = True
                .PropertySequenceNumber = 25
                .DefaultValue = False
                .AccessModifier = AccessModifiers.Read_Write
                .TypeRef = "YES_NO"
            End With
            Schema.Add(pHasValidScheduledPriceFlag)
            Dim pWishListFlag As New BooleanValuePropertyInfo
            With pWishListFlag
                .Name = "WishListFlag"
                .ColumnName = "WISH_LIST_FLAG"
                .Type = GetType(Boolean)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Wish List"
                .Description = "Wish List"
                .IsValueType = True
                .PropertySequenceNumber = 26
                .DefaultValue = False
                .AccessModifier = AccessModifiers.Read_Write
                .TypeRef = "YES_NO"
            End With
            Schema.Add(pWishListFlag)
            Dim pAddToOrderFlag As New BooleanValuePropertyInfo
            With pAddToOrderFlag
                .Name = "AddToOrderFlag"
                .ColumnName = "ADD_TO_ORDER_FLAG"
                .Type = GetType(Boolean)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Add To Order"
                .Description = "Add To Order"
                .IsValueType = True
                .PropertySequenceNumber = 9
                ' This is the only flag that defaults to True: a new item is marked for adding to
                ' the order unless cleared.
                .DefaultValue = True
                .AccessModifier = AccessModifiers.Read_Write
                .TypeRef = "YES_NO"
            End With
            Schema.Add(pAddToOrderFlag)
            Dim pAddedBy As New StringValuePropertyInfo
            With pAddedBy
                ' The column is ADDOPER, not a name built from the property name, so code that
                ' uses the column name must look for ADDOPER.
                .Name = "AddedBy"
                .ColumnName = "ADDOPER"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Added By"
                .Description = "Added By"
                .IsValueType = True
                .IsRequired = True
                ' The default is the literal string user_name. Nothing in this file replaces that
                ' string with an actual user.
                .DefaultValue = "user_name"
                ' Limited to 20 characters and upper-cased. ChangedBy below uses the same length,
                ' capitalization rule and USER_ID tag.
                .MaxLength = 20
                .Capitalization = CapitalizationRuleEnum.Upper
                .AccessModifier = AccessModifiers.Read_Write
                .TypeRef = "USER_ID"
            End With
            Schema.Add(pAddedBy)
            Dim pAddedOn As New DateValuePropertyInfo
            With pAddedOn
                .Name = "AddedOn"
                .ColumnName = "ADDDATE"
                .Type = GetType(Date)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Added On"
                .Description = "Added On"
                .IsValueType = True
                .IsRequired = True
                ' Date.Today is evaluated once, when this schema is built, not each time an item
                ' is created. A schema that outlives the day keeps supplying the earlier date.
                .DefaultValue = Date.Today.Date
                .AccessModifier = AccessModifiers.Read_Write
                ' ChangedOn below shares this datetime tag but sets no default and is not
                ' required. Of the audit dates, only AddedOn gets a default.
                .TypeRef = "datetime"
            End With
            Schema.Add(pAddedOn)
            Dim pChangedBy As New StringValuePropertyInfo
            With pChangedBy
                ' Mirrors AddedBy in its 20-character limit, upper-case rule and USER_ID tag.
                ' Unlike AddedBy, it is optional and has no default.
                .Name = "ChangedBy"
                .ColumnName = "MODOPER"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Changed By"
                .Description = "Changed By"
                .IsValueType = True
                .MaxLength = 20
                .Capitalization = CapitalizationRuleEnum.Upper
                .AccessModifier = AccessModifiers.Read_Write
                .TypeRef = "USER_ID"
            End With
            Schema.Add(pChangedBy)
            Dim pChangedOn As New DateValuePropertyInfo
            With pChangedOn
                .Name = "ChangedOn"
                ' MODDATE pairs with MODOPER above, in the same way that ADDDATE pairs with
                ' ADDOPER.
                .ColumnName = "MODDATE"
                .Type = GetType(Date)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Changed On"
                .Description = "Changed On"
                .IsValueType = True
                .AccessModifier = AccessModifiers.Read_Write
                .TypeRef = "datetime"
            End With
            Schema.Add(pChangedOn)
            Dim pConcurrencyId As New StringValuePropertyInfo
            With pConcurrencyId
                .Name = "ConcurrencyId"
                .ColumnName = "CONCURRENCY_ID"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Concurrency Id"
                .Description = "Concurrency Id"
                .IsValueType = True
                .IsRequired = True
                ' Required string defaulting to "0", at most 9 characters.
                .DefaultValue = "0"
                .MaxLength = 9
                .AccessModifier = AccessModifiers.Read_Write
                ' Like every property in this schema, this one is Read_Write, so nothing here
                ' prevents code from assigning a concurrency id directly.
                .TypeRef = "CONCURRENCY_ID"
            End With
            Schema.Add(pConcurrencyId)

            Dim pLabelName As New StringValuePropertyInfo
            With pLabelName
                ' LabelName and ShipLabelName set no MaxLength, sequence number or IsRequired. The
                ' varchar tag is the only type detail given for them.
                .Name = "LabelName"
                .ColumnName = "LABEL_NAME"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Label Name"
                .Description = ""
                .IsValueType = True
                .AccessModifier = AccessModifiers.Read_Write
                .TypeRef = "varchar"
            End With
            Schema.Add(pLabelName)
            Dim pShipLabelName As New StringValuePropertyInfo
            With pShipLabelName
                .Name = "ShipLabelName"
                .ColumnName = "SHIP_LABEL_NAME"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Ship Label Name"
                .Description = ""
                .IsValueType = True
                .AccessModifier = AccessModifiers.Read_Write
                .TypeRef = "varchar"
            End With
            Schema.Add(pShipLabelName)
            Dim pQualifiedRateStructures As New StringValuePropertyInfo
            With pQualifiedRateStructures
                .Name = "QualifiedRateStructures"
                .ColumnName = "QUALIFIED_RATE_STRUCTURES"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Qualified Rate Structures"
                .Description = ""
                .IsValueType = True
                .AccessModifier = AccessModifiers.Read_Write
                ' No MaxLength is set for this varchar(max) column.
                .TypeRef = "varchar(max)"
            End With
            Schema.Add(pQualifiedRateStructures)
            Dim pSegmentRuleCode As New StringValuePropertyInfo
            With pSegmentRuleCode
                ' The segment group (rule code, two qualifiers and name) sets no sequence numbers.
                ' Unlike the CODE_CODE properties, SegmentRuleCode has no capitalization rule and
                ' no length limit.
                .Name = "SegmentRuleCode"
                .ColumnName = "SEGMENT_RULE_CODE"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Segment Rule Code"
                .Description = ""
                .IsValueType = True
                .AccessModifier = AccessModifiers.Read_Write
                .TypeRef = "varchar"
            End With
            Schema.Add(pSegmentRuleCode)
            Dim pSegmentQualifier1 As New StringValuePropertyInfo
            With pSegmentQualifier1
                .Name = "SegmentQualifier1"
                .ColumnName = "SEGMENT_QUALIFIER1"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "SegmentQualifier1"
                .Description = ""
                .IsValueType = True
                ' SegmentQualifier1 is limited to 8000 characters. SegmentQualifier2 below sets no
                ' MaxLength.
                .MaxLength = 8000
                .AccessModifier = AccessModifiers.Read_Write
                .TypeRef = "varchar"
            End With
            Schema.Add(pSegmentQualifier1)
            Dim pSegmentQualifier2 As New StringValuePropertyInfo
            With pSegmentQualifier2
                .Name = "SegmentQualifier2"
                .ColumnName = "SEGMENT_QUALIFIER2"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Segment Qualifier 2"
                .Description = ""
                .IsValueType = True
                .AccessModifier = AccessModifiers.Read_Write
                .TypeRef = "varchar"
            End With
            Schema.Add(pSegmentQualifier2)
            Dim pSegmentName As New StringValuePropertyInfo
            With pSegmentName
                .Name = "SegmentName"
                .ColumnName = "SEGMENT_NAME"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Segment Name"
                .Description = ""
                .IsValueType = True
                ' SegmentName has the same 8000-character limit as SegmentQualifier1.
                .MaxLength = 8000
                .AccessModifier = AccessModifiers.Read_Write
                .TypeRef = "varchar"
            End With
            Schema.Add(pSegmentName)
            Dim pDCDFileName As New StringValuePropertyInfo
            With pDCDFileName
                ' DCDFileName carries the only sequence number in the DCD group, 15. It has no
                ' MaxLength, although DCDFileTitle, with the same LONG_DESCRIPTION tag, is capped
                ' at 255 characters.
                .Name = "DCDFileName"
                .ColumnName = "DCD_FILE_NAME"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "File Name"
                .Description = ""
                .IsValueType = True
                .PropertySequenceNumber = 15
                .AccessModifier = AccessModifiers.Read_Write
                .TypeRef = "LONG_DESCRIPTION"
            End With
            Schema.Add(pDCDFileName)
            Dim pDCDFileTitle As New StringValuePropertyInfo
            With pDCDFileTitle
                .Name = "DCDFileTitle"
                .ColumnName = "DCD_FILE_TITLE"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "File Title"
                .Description = ""
                .IsValueType = True
                .MaxLength = 255
                .AccessModifier = AccessModifiers.Read_Write
                .TypeRef = "LONG_DESCRIPTION"
            End With
            Schema.Add(pDCDFileTitle)
            ' Optional and bounded from 0 to 999,999,999,999, the same range as the other optional
            ' Long ids in this schema.
            Dim pDCDFileId As New LongValuePropertyInfo
            With pDCDFileId
                .Name = "DCDFileId"
                .ColumnName = "DCD_FILE_ID"
                .Type = GetType(Long)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "DCD File ID"
                .Description = ""
                .IsValueType = True
                .MinValue = 0
                .MaxValue = 999999999999
                .AccessModifier = AccessModifiers.Read_Write
                .TypeRef = "NUMERIC_ID"
            End With
            Schema.Add(pDCDFileId)

            Dim pPreferredCurrency As New StringValuePropertyInfo
            With pPreferredCurrency
                .Name = "PreferredCurrency"
                ' The property name differs from its column, PREFERRED_CURRENCY_CODE.
                .ColumnName = "PREFERRED_CURRENCY_CODE"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Preferred Currency"
                .Description = ""
                .IsValueType = True
                .AccessModifier = AccessModifiers.Read_Write
                ' This is the only stored currency value. CurrencyCode, CurrencyLockCode and
                ' PreferredCurrencySymbol further down have no column.
                .TypeRef = "CURRENCY"
            End With
            Schema.Add(pPreferredCurrency)

            Dim pSubsystem As New StringValuePropertyInfo
            With pSubsystem
                .Name = "Subsystem"
                ' The column name keeps the mixed-case spelling Subsystem, unlike the upper-case
                ' column names elsewhere. The value is required, upper-cased and has sequence
                ' number 28.
                .ColumnName = "Subsystem"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Subsystem"
                .Description = ""
                .IsValueType = True
                .IsRequired = True
                .PropertySequenceNumber = 28
                .Capitalization = CapitalizationRuleEnum.Upper
                .AccessModifier = AccessModifiers.Read_Write
                ' Subsystem is one of the two arguments of GetRateCodeDescription at the end of
                ' the class, together with RateCode.
                .TypeRef = "SUBSYSTEM_CODE"
            End With
            Schema.Add(pSubsystem)
            Dim pWorkflowId As New StringValuePropertyInfo
            With pWorkflowId
                ' WorkflowId and WorkflowName take sequence numbers 30 and 31.
                ' QuestionnaireWorkflowId below is a separate varchar property with no sequence
                ' number.
                .Name = "WorkflowId"
                .ColumnName = "WORKFLOW_ID"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Workflow Id"
                .Description = ""
                .IsValueType = True
                .PropertySequenceNumber = 30
                .AccessModifier = AccessModifiers.Read_Write
                .TypeRef = "nvarchar"
            End With
            Schema.Add(pWorkflowId)
            Dim pWorkflowName As New StringValuePropertyInfo
            With pWorkflowName
                .Name = "WorkflowName"
                .ColumnName = "WORKFLOW_NAME"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Workflow Name"
                .Description = ""
                .IsValueType = True
                .PropertySequenceNumber = 31
                .AccessModifier = AccessModifiers.Read_Write
                .TypeRef = "nvarchar"
            End With
            Schema.Add(pWorkflowName)
            Dim pStartDate As New DateValuePropertyInfo
            With pStartDate
                ' StartDate and EndDate are optional datetime columns with no default. The schema
                ' records no rule that EndDate must come after StartDate.
                .Name = "StartDate"
                .ColumnName = "START_DATE"
                .Type = GetType(Date)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Start Date"
                .Description = ""
                .IsValueType = True
                .AccessModifier = AccessModifiers.Read_Write
                .TypeRef = "datetime"
            End With
            Schema.Add(pStartDate)
            Dim pEndDate As New DateValuePropertyInfo
            With pEndDate
                .Name = "EndDate"
                .ColumnName = "END_DATE"
                .Type = GetType(Date)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "EndDate"
                .Description = ""
                .IsValueType = True
                .AccessModifier = AccessModifiers.Read_Write
                .TypeRef = "datetime"
            End With
            Schema.Add(pEndDate)

            Dim pMbrSubBenefitFlag As New BooleanValuePropertyInfo
            With pMbrSubBenefitFlag
                .Name = "MbrSubBenefitFlag"
                .ColumnName = "MBR_SUB_BENEFIT_FLAG"
                .Type = GetType(Boolean)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Member Sub Benefit"
                .Description = ""
                .IsValueType = True
                ' Unlike the other YES_NO flags, this one sets no DefaultValue.
                .AccessModifier = AccessModifiers.Read_Write
                .TypeRef = "YES_NO"
            End With
            Schema.Add(pMbrSubBenefitFlag)
            Dim pQuestionnaireWorkflowId As StringValuePropertyInfo = New StringValuePropertyInfo
            With pQuestionnaireWorkflowId
                .Name = "QuestionnaireWorkflowId"
                .ColumnName = "QUESTIONNAIRE_WORKFLOW_ID"
                .Type = GetType(System.String)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Questionnaire Workflow Id"
                ' Unlike most Description values here, this one is more than a repeat of the
                ' caption. It is the only one that states what the value is used for.
                .Description = "QuestionnaireWorkflowId used in updating question answer order"
                .IsValueType = True
                .AccessModifier = AccessModifiers.Read_Write
                .TypeRef = "varchar"
            End With
            Schema.Add(pQuestionnaireWorkflowId)

            Dim pAwardNomineeNominationId As LongValuePropertyInfo = New LongValuePropertyInfo
            With pAwardNomineeNominationId
                .Name = "AwardNomineeNominationId"
                .ColumnName = "AWARD_NOMINEE_NOMINATION_ID"
                ' System.Int64 is the same type as the Long used for the other id properties.
                .Type = GetType(System.Int64)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Award Nominee Nomination Id"
                .Description = "Award Nominee Nomination Id"
                .IsValueType = True
                ' This id starts at 1, not 0, so 0 is outside its range, unlike the other Long ids
                ' here.
                .MinValue = 1
                ' Upper bound is 11 digits (99,999,999,999), one digit fewer than the other ids.
                .MaxValue = 99999999999
                .AccessModifier = AccessModifiers.Read_Write
                .TypeRef = "NUMERIC_ID"
            End With
            Schema.Add(pAwardNomineeNominationId)
            Dim pAppealCode As New StringValuePropertyInfo
            With pAppealCode
                ' The properties from AppealCode to AnonymousFlag set no sequence numbers.
                ' AppealCode and TributeTypeCode are upper-cased CODE_CODE values without the
                ' 24-character limit that the earlier code columns carry.
                .Name = "AppealCode"
                .ColumnName = "APPEAL_CODE"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Appeal Code"
                .Description = ""
                .IsValueType = True
                .Capitalization = CapitalizationRuleEnum.Upper
                .AccessModifier = AccessModifiers.Read_Write
                .TypeRef = "CODE_CODE"
            End With
            Schema.Add(pAppealCode)
            Dim pPledgePeriods As New IntegerValuePropertyInfo
            With pPledgePeriods
                .Name = "PledgePeriods"
                .ColumnName = "PLEDGE_PERIODS"
                .Type = GetType(Integer)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Total Installments"
                .Description = ""
                .IsValueType = True
                ' Installments range from 0 to 99.
                .MinValue = 0
                .MaxValue = 99
                .AccessModifier = AccessModifiers.Read_Write
                .TypeRef = "numeric"
            End With
            Schema.Add(pPledgePeriods)
            Dim pRecurringGiftFlag As New BooleanValuePropertyInfo
            With pRecurringGiftFlag
                .Name = "RecurringGiftFlag"
                .ColumnName = "RECURRING_GIFT_FLAG"
                .Type = GetType(Boolean)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Recurring Gift Flag"
                .Description = ""
                .IsValueType = True
                ' Defaults to False, like the other YES_NO flags except AddToOrderFlag, which
                ' defaults to True, and MbrSubBenefitFlag, which has no default.
                .DefaultValue = False
                .AccessModifier = AccessModifiers.Read_Write
                .TypeRef = "YES_NO"
            End With
            Schema.Add(pRecurringGiftFlag)
            Dim pTributeTypeCode As New StringValuePropertyInfo
            With pTributeTypeCode
                .Name = "TributeTypeCode"
                .ColumnName = "TRIBUTE_TYPE_CODE"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Tribute Type"
                .Description = ""
                .IsValueType = True
                .Capitalization = CapitalizationRuleEnum.Upper
                .AccessModifier = AccessModifiers.Read_Write
                .TypeRef = "CODE_CODE"
            End With
            Schema.Add(pTributeTypeCode)
            Dim pInTributeToDescription As New StringValuePropertyInfo
            With pInTributeToDescription
                .Name = "InTributeToDescription"
                .ColumnName = "IN_TRIBUTE_TO_DESCR"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Description"
                .Description = ""
                .IsValueType = True
                ' The 255-character limit and LONG_DESCRIPTION tag match DCDFileTitle.
                .MaxLength = 255
                .AccessModifier = AccessModifiers.Read_Write
                .TypeRef = "LONG_DESCRIPTION"
            End With
            Schema.Add(pInTributeToDescription)
            Dim pListDonorAs As New StringValuePropertyInfo
            With pListDonorAs
                ' ListDonorAs and the two matching-gift name properties share the FULL_NAME tag
                ' and an 80-character limit. None of the three sets a capitalization rule.
                .Name = "ListDonorAs"
                .ColumnName = "LIST_DONOR_AS"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "ListDonorAs"
                .Description = ""
                .IsValueType = True
                .MaxLength = 80
                .AccessModifier = AccessModifiers.Read_Write
                .TypeRef = "FULL_NAME"
            End With
            Schema.Add(pListDonorAs)
            Dim pMatchingGiftCompanyName As New StringValuePropertyInfo
            With pMatchingGiftCompanyName
                .Name = "MatchingGiftCompanyName"
                .ColumnName = "MATCHING_GIFT_COMPANY_NAME"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Company Name"
                .Description = ""
                .IsValueType = True
                .MaxLength = 80
                .AccessModifier = AccessModifiers.Read_Write
                .TypeRef = "FULL_NAME"
            End With
            Schema.Add(pMatchingGiftCompanyName)
            Dim pMatchingGiftEmployeeName As New StringValuePropertyInfo
            With pMatchingGiftEmployeeName
                .Name = "MatchingGiftEmployeeName"
                .ColumnName = "MATCHING_GIFT_EMPLOYEE_NAME"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Employee Name"
                .Description = ""
                .IsValueType = True
                .MaxLength = 80
                .AccessModifier = AccessModifiers.Read_Write
                .TypeRef = "FULL_NAME"
            End With
            Schema.Add(pMatchingGiftEmployeeName)
            Dim pAnonymousFlag As New BooleanValuePropertyInfo
            With pAnonymousFlag
                ' This is separate from AnonymousUserId. It is a YES_NO flag that defaults to
                ' False, not a string id.
                .Name = "AnonymousFlag"
                .ColumnName = "ANONYMOUS_FLAG"
                .Type = GetType(Boolean)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Anonymous"
                .Description = ""
                .IsValueType = True
                .DefaultValue = False
                .AccessModifier = AccessModifiers.Read_Write
                .TypeRef = "YES_NO"
            End With
            Schema.Add(pAnonymousFlag)

            Dim pCustomerInfos As New ListPropertyInfo
            With pCustomerInfos
                ' A related list rather than a column. It has no ColumnName, IsValueType is False,
                ' and its Type is the customers collection interface instead of a scalar type.
                .Name = "CustomerInfos"
                .Type = GetType(API.CustomerInfo.ICustomers)
                .PropertyType = PropertyTypeEnum.ValueList
                .Caption = "Customer Info"
                .Description = "Customer Information for MasterCustomerID"
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(API.CustomerInfo.ICustomers)
                .Relationship.MinOccurs = 0
                ' MinOccurs and MaxOccurs are both 0 in all four list relationships in this
                ' schema.
                .Relationship.MaxOccurs = 0
                ' Both parts of the customer id are matched to link a customer record.
                .Relationship.Add(New RelationshipPair("MasterCustomerId", "MasterCustomerId", True))
                .Relationship.Add(New RelationshipPair("SubCustomerId", "SubCustomerId", True))
                ' Both customer links use Value_Object, while the badge and questionnaire links
                ' below use Parent_Child.
                .Relationship.RelationshipType = RelationshipTypeEnum.Value_Object
                .AccessModifier = AccessModifiers.Read_Write
            End With
            Schema.Add(pCustomerInfos)

            Dim pShipCustomerInfos As New ListPropertyInfo
            With pShipCustomerInfos
                .Name = "ShipCustomerInfos"
                ' The target is the same customers collection interface as CustomerInfos. Only the
                ' source fields on this item differ.
                .Type = GetType(API.CustomerInfo.ICustomers)
                .PropertyType = PropertyTypeEnum.ValueList
                .Caption = "ShipCustomerInfos"
                .Description = ""
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(API.CustomerInfo.ICustomers)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 0
                ' Maps the ship-to fields onto the customer's MasterCustomerId and SubCustomerId.
                ' The third argument is False here and True in CustomerInfos.
                .Relationship.Add(New RelationshipPair("ShipMasterCustomerId", "MasterCustomerId", False))
                .Relationship.Add(New RelationshipPair("ShipSubCustomerId", "SubCustomerId", False))
                .Relationship.RelationshipType = RelationshipTypeEnum.Value_Object
                .AccessModifier = AccessModifiers.Read_Write
            End With
            Schema.Add(pShipCustomerInfos)
            Dim pShoppingCartBadges As New ListPropertyInfo
            With pShoppingCartBadges
                .Name = "ShoppingCartBadges"
                ' The badge list has its own collection interface in the WebInfo namespace.
                ' MaxBadges, an unmapped Integer added later, is not tied to this list anywhere in
                ' the schema.
                .Type = GetType(API.WebInfo.IWebShoppingCartItemBadges)
                .PropertyType = PropertyTypeEnum.ValueList
                .Caption = "Badges"
                .Description = ""
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(API.WebInfo.IWebShoppingCartItemBadges)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 0
                ' Badges are keyed on the parent's WebShoppingCartItemId. The OnAdd flag copies
                ' that value into a badge when the badge is added, so the parent key must already
                ' be set at that point.
                .Relationship.Add(New RelationshipPair("WebShoppingCartItemId", "WebShoppingCartItemId", True, ValuePropogationFlags.OnAdd))
                ' Parent_Child here, unlike the Value_Object customer links, to go with the OnAdd
                ' propagation of the item key set above.
                .Relationship.RelationshipType = RelationshipTypeEnum.Parent_Child
                .AccessModifier = AccessModifiers.Read_Write
            End With
            Schema.Add(pShoppingCartBadges)
            Dim pCartItemQuestionnaires As New ListPropertyInfo
            With pCartItemQuestionnaires
                .Name = "CartItemQuestionnaires"
                ' The questionnaire list has its own collection interface in the WebInfo
                ' namespace. Its link repeats the badge key pairing but adds AutoDelete.
                .Type = GetType(API.WebInfo.IWebShoppingCartItemQuestionnaires)
                .PropertyType = PropertyTypeEnum.ValueList
                .Caption = "Shopping Cart Item Questionnaires"
                .Description = "Shopping Cart Item Questionnaires"
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(API.WebInfo.IWebShoppingCartItemQuestionnaires)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 0
                ' Questionnaires are keyed and propagated on add the same way as badges.
                .Relationship.Add(New RelationshipPair("WebShoppingCartItemId", "WebShoppingCartItemId", True, ValuePropogationFlags.OnAdd))
                ' Only the questionnaire link sets AutoDelete. The badge link above leaves it
                ' unset, so the two child lists differ on that point.
                .Relationship.AutoDelete = True
                .Relationship.RelationshipType = RelationshipTypeEnum.Parent_Child
                .AccessModifier = AccessModifiers.Read_Write
            End With
            Schema.Add(pCartItemQuestionnaires)
            ' From here on, properties set no ColumnName, so they do not map to columns of
            ' WEB_SHOPPING_CART_ITEM. They carry product, price, availability and facility values
            ' on the item.
            Dim ParentProduct As New StringValuePropertyInfo
            ' This is the only property variable here without the p prefix, but the schema
            ' registers it as ParentProduct all the same. Like every unmapped property after it,
            ' it sets no TypeRef and no length, range or default.
            With ParentProduct
                .Name = "ParentProduct"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Parent Product"
                .Description = "ParentProduct"
                .IsValueType = True
                .AccessModifier = AccessModifiers.Read_Write
            End With
            Schema.Add(ParentProduct)

            Dim pProductCode As New StringValuePropertyInfo
            With pProductCode
                ' ProductCode, the two names and ProductTypeCode sit beside the stored ProductId.
                ' No relationship entry in this schema links them to that id.
                .Name = "ProductCode"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Product Code"
                .Description = "ProductCode"
                .IsValueType = True
                .AccessModifier = AccessModifiers.Read_Write
            End With
            Schema.Add(pProductCode)
            Dim pShortName As New StringValuePropertyInfo
            With pShortName
                .Name = "ShortName"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Short Name"
                .Description = "ShortName"
                .IsValueType = True
                .AccessModifier = AccessModifiers.Read_Write
            End With
            Schema.Add(pShortName)
            Dim pLongName As New StringValuePropertyInfo
            With pLongName
                .Name = "LongName"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Long Name"
                .Description = "LongName"
                .IsValueType = True
                .AccessModifier = AccessModifiers.Read_Write
            End With
            Schema.Add(pLongName)
            Dim pProductTypeCode As New StringValuePropertyInfo
            With pProductTypeCode
                .Name = "ProductTypeCode"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Product Type Code"
                .Description = "ProductTypeCode"
                .IsValueType = True
                .AccessModifier = AccessModifiers.Read_Write
            End With
            Schema.Add(pProductTypeCode)
            Dim pListPrice As New DecimalValuePropertyInfo
            With pListPrice
                ' List, member and your prices are Decimals with no range or default. The stored
                ' Amount, by contrast, defaults to 0.
                .Name = "ListPrice"
                .Type = GetType(Decimal)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "List Price"
                .Description = "ListPrice"
                .IsValueType = True
                .AccessModifier = AccessModifiers.Read_Write
            End With
            Schema.Add(pListPrice)
            Dim pMemberPrice As New DecimalValuePropertyInfo
            With pMemberPrice
                .Name = "MemberPrice"
                .Type = GetType(Decimal)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Member Price"
                .Description = "MemberPrice"
                .IsValueType = True
                .AccessModifier = AccessModifiers.Read_Write
            End With
            Schema.Add(pMemberPrice)
            Dim pYourPrice As New DecimalValuePropertyInfo
            With pYourPrice
                .Name = "YourPrice"
                .Type = GetType(Decimal)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Your Price"
                .Description = "YourPrice"
                .IsValueType = True
                .AccessModifier = AccessModifiers.Read_Write
            End With
            Schema.Add(pYourPrice)
            Dim pCurrencyCode As New StringValuePropertyInfo
            With pCurrencyCode
                ' CurrencyCode and CurrencyLockCode have no column. The stored currency value is
                ' PreferredCurrency, in column PREFERRED_CURRENCY_CODE. GetCurrencySymbol at the
                ' end of the class takes a currency code argument.
                .Name = "CurrencyCode"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Currency Code"
                .Description = "CurrencyCode"
                .IsValueType = True
                .AccessModifier = AccessModifiers.Read_Write
            End With
            Schema.Add(pCurrencyCode)
            Dim pCurrencyLockCode As New StringValuePropertyInfo
            With pCurrencyLockCode
                .Name = "CurrencyLockCode"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Currency Lock Code"
                .Description = "CurrencyLockCode"
                .IsValueType = True
                .AccessModifier = AccessModifiers.Read_Write
            End With
            Schema.Add(pCurrencyLockCode)
            Dim pMaxBadges As New IntegerValuePropertyInfo
            With pMaxBadges
                ' MaxBadges and MaxTickets have no range. Nothing in the schema compares MaxBadges
                ' with the number of entries in ShoppingCartBadges.
                .Name = "MaxBadges"
                .Type = GetType(Integer)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Max Badges"
                .Description = "MaxBadges"
                .IsValueType = True
                .AccessModifier = AccessModifiers.Read_Write
            End With
            Schema.Add(pMaxBadges)
            Dim pMaxTickets As New IntegerValuePropertyInfo
            With pMaxTickets
                .Name = "MaxTickets"
                .Type = GetType(Integer)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Max Tickets"
                .Description = "MaxTickets"
                .IsValueType = True
                .AccessModifier = AccessModifiers.Read_Write
            End With
            Schema.Add(pMaxTickets)
            Dim pDirectPriceUpdateFlag As New BooleanValuePropertyInfo
            With pDirectPriceUpdateFlag
                ' The unmapped flags (DirectPriceUpdateFlag, MembersOnlyFlag, ShippableFlag and
                ' EligibleForFreeShipping) set neither a default nor a TypeRef, unlike the stored
                ' YES_NO flags.
                .Name = "DirectPriceUpdateFlag"
                .Type = GetType(Boolean)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Direct Price Update Flag"
                .Description = "DirectPriceUpdateFlag"
                .IsValueType = True
                .AccessModifier = AccessModifiers.Read_Write
            End With
            Schema.Add(pDirectPriceUpdateFlag)
            Dim pMembersOnlyFlag As New BooleanValuePropertyInfo
            With pMembersOnlyFlag
                .Name = "MembersOnlyFlag"
                .Type = GetType(Boolean)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Members Only Flag"
                .Description = "MembersOnlyFlag"
                .IsValueType = True
                .AccessModifier = AccessModifiers.Read_Write
            End With
            Schema.Add(pMembersOnlyFlag)
            Dim pShoppingCartTag As New StringValuePropertyInfo
            With pShoppingCartTag
                ' Has no column and an empty Description. The caption repeats the property name
                ' without spaces.
                .Name = "ShoppingCartTag"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "ShoppingCartTag"
                .Description = ""
                .IsValueType = True
                .AccessModifier = AccessModifiers.Read_Write
            End With
            Schema.Add(pShoppingCartTag)
            Dim pInvCountAvailable As New IntegerValuePropertyInfo
            With pInvCountAvailable
                ' Three Integer counts (inventory left, available seats and wait list places) with
                ' no MinValue. The schema therefore does not exclude negative counts.
                .Name = "InvCountAvailable"
                .Type = GetType(Integer)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Inventory Left"
                .Description = ""
                .IsValueType = True
                .AccessModifier = AccessModifiers.Read_Write
            End With
            Schema.Add(pInvCountAvailable)
            Dim pMTGAvailableCount As New IntegerValuePropertyInfo
            With pMTGAvailableCount
                .Name = "MTGAvailableCount"
                .Type = GetType(Integer)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Available Seats"
                .Description = ""
                .IsValueType = True
                .AccessModifier = AccessModifiers.Read_Write
            End With
            Schema.Add(pMTGAvailableCount)
            Dim pMTGWaitListAvailableCount As New IntegerValuePropertyInfo
            With pMTGWaitListAvailableCount
                .Name = "MTGWaitListAvailableCount"
                .Type = GetType(Integer)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Wait List Count Available"
                .Description = ""
                .IsValueType = True
                .AccessModifier = AccessModifiers.Read_Write
            End With
            Schema.Add(pMTGWaitListAvailableCount)
            Dim pRateCodeDescr As New StringValuePropertyInfo
            With pRateCodeDescr
                ' These hold descriptions for RateCode and RateStructure. GetRateCodeDescription
                ' and GetRateStructureDescription at the end of the class have matching names but
                ' throw in this class.
                .Name = "RateCodeDescr"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Rate Code Description"
                .Description = ""
                .IsValueType = True
                .AccessModifier = AccessModifiers.Read_Write
            End With
            Schema.Add(pRateCodeDescr)
            Dim pRateStructureDescr As New StringValuePropertyInfo
            With pRateStructureDescr
                .Name = "RateStructureDescr"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Rate Structure Description"
                .Description = ""
                .IsValueType = True
                .AccessModifier = AccessModifiers.Read_Write
            End With
            Schema.Add(pRateStructureDescr)
            Dim pUmbrellaOption1 As New StringValuePropertyInfo
            With pUmbrellaOption1
                ' UmbrellaOption1 and UmbrellaOption2 are strings, whereas the stored
                ' UmbrellaOptionProductId is a Long id.
                .Name = "UmbrellaOption1"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Umbrella Option 1"
                .Description = ""
                .IsValueType = True
                .AccessModifier = AccessModifiers.Read_Write
            End With
            Schema.Add(pUmbrellaOption1)
            Dim pUmbrellaOption2 As New StringValuePropertyInfo
            With pUmbrellaOption2
                .Name = "UmbrellaOption2"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Umbrella Option 2"
                .Description = ""
                .IsValueType = True
                .AccessModifier = AccessModifiers.Read_Write
            End With
            Schema.Add(pUmbrellaOption2)
            Dim pPreferredCurrencySymbol As New StringValuePropertyInfo
            With pPreferredCurrencySymbol
                .Name = "PreferredCurrencySymbol"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "PreferredCurrencySymbol"
                .Description = ""
                .IsValueType = True
                .AccessModifier = AccessModifiers.Read_Write
            End With
            Schema.Add(pPreferredCurrencySymbol)
            Dim pTotalOfYourPrice As New DecimalValuePropertyInfo
            With pTotalOfYourPrice
                ' A plain Decimal property. No code in this file derives it from YourPrice and
                ' Quantity.
                .Name = "TotalOfYourPrice"
                .Type = GetType(Decimal)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Total Your Price"
                .Description = ""
                .IsValueType = True
                .AccessModifier = AccessModifiers.Read_Write
            End With
            Schema.Add(pTotalOfYourPrice)
            Dim pProductURL As New StringValuePropertyInfo
            With pProductURL
                ' ProductURL and ShippableFlag set an empty Caption, where almost every other
                ' property has a readable caption.
                .Name = "ProductURL"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = ""
                .Description = ""
                .IsValueType = True
                .AccessModifier = AccessModifiers.Read_Write
            End With
            Schema.Add(pProductURL)
            Dim pShippableFlag As New BooleanValuePropertyInfo
            With pShippableFlag
                .Name = "ShippableFlag"
                .Type = GetType(Boolean)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = ""
                .Description = ""
                .IsValueType = True
                .AccessModifier = AccessModifiers.Read_Write
            End With
            Schema.Add(pShippableFlag)
            Dim pFacilityMCID As New StringValuePropertyInfo
            With pFacilityMCID
                ' The facility id pair has the same types as MasterCustomerId and SubCustomerId
                ' (String and Integer). Unlike those, it has no padding, length or range rules.
                .Name = "FacilityMCID"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Facility Master Customer ID"
                .Description = ""
                .IsValueType = True
                .AccessModifier = AccessModifiers.Read_Write
            End With
            Schema.Add(pFacilityMCID)
            Dim pFacilitySCId As New IntegerValuePropertyInfo
            With pFacilitySCId
                .Name = "FacilitySCId"
                .Type = GetType(Integer)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Facility Sub Customer Id"
                .Description = ""
                .IsValueType = True
                .AccessModifier = AccessModifiers.Read_Write
            End With
            Schema.Add(pFacilitySCId)
            Dim pFacilityName As New StringValuePropertyInfo
            With pFacilityName
                ' The schema registers this property as FaciltiyName, not under the variable's
                ' spelling. Anything that looks it up by name must use FaciltiyName.
                .Name = "FaciltiyName"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Facility Name"
                .Description = ""
                .IsValueType = True
                .AccessModifier = AccessModifiers.Read_Write
            End With
            Schema.Add(pFacilityName)
            Dim pMeetingBadgeConfigId As New LongValuePropertyInfo
            With pMeetingBadgeConfigId
                ' The only Long property in this schema that sets no NUMERIC_ID tag and no range.
                .Name = "MeetingBadgeConfigId"
                .Type = GetType(Long)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Meeting Badge Config Id"
                .Description = ""
                .IsValueType = True
                .AccessModifier = AccessModifiers.Read_Write
            End With
            Schema.Add(pMeetingBadgeConfigId)
            Dim pSessionRoom As New StringValuePropertyInfo
            With pSessionRoom
                .Name = "SessionRoom"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Session Room"
                .Description = ""
                .IsValueType = True
                .AccessModifier = AccessModifiers.Read_Write
            End With
            Schema.Add(pSessionRoom)
            Dim pCECreditType As New StringValuePropertyInfo
            With pCECreditType
                ' CECreditType and CECredits are a String and a Decimal with no limits, held on
                ' the item without a column.
                .Name = "CECreditType"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "CE Credit Type"
                .Description = ""
                .IsValueType = True
                .AccessModifier = AccessModifiers.Read_Write
            End With
            Schema.Add(pCECreditType)
            Dim pCECredits As New DecimalValuePropertyInfo
            With pCECredits
                .Name = "CECredits"
                .Type = GetType(Decimal)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "CE Credits"
                .Description = ""
                .IsValueType = True
                .AccessModifier = AccessModifiers.Read_Write
            End With
            Schema.Add(pCECredits)
            Dim pEligibleForFreeShipping As New BooleanValuePropertyInfo
            With pEligibleForFreeShipping
                ' This is the last property added to the schema before registration. Its Caption
                ' and Description carry the same text.
                .Name = "EligibleForFreeShipping"
                .Type = GetType(Boolean)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Eligible for Free Shipping"
                .Description = "Eligible for Free Shipping"
                .IsValueType = True
                .AccessModifier = AccessModifiers.Read_Write
            End With
            Schema.Add(pEligibleForFreeShipping)

            ' The schema is registered only after every property is added. If any step above
            ' throws, nothing is registered.
            Me.Schemas.Add(Schema)
        End Sub

#End Region

#Region " IExtensible Support "
        ''' <summary>
        ''' Shared, so callers use it without an instance of the collection. Overloads lets it sit
        ''' beside any same-named base member. GetAPITypeForInterface must return a type here,
        ''' because a Nothing result would make the GetMethod call below throw
        ''' NullReferenceException.
        ''' </summary>
        Public Shared Overloads Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
            ' Resolves the concrete item type registered for the interface, so descriptors
            ' describe that type rather than this generated collection.
            Dim Type As Type = CALNENIX.Global.App.GetAPITypeForInterface(GetType(API.WebInfo.IWebShoppingCartItem))
            ' FlattenHierarchy lets a public static PropertyDescriptors declared on a base type be
            ' found. Type.GetMethod by name throws AmbiguousMatchException if several public
            ' static overloads share that name.
            Dim mi As Reflection.MethodInfo = Type.GetMethod("PropertyDescriptors", Reflection.BindingFlags.Public Or Reflection.BindingFlags.Static Or Reflection.BindingFlags.FlattenHierarchy)
            ' This variable is assigned only on the fallback path. When a method is found, the
            ' Invoke result is returned directly.
            Dim oPropertyCollection As System.ComponentModel.PropertyDescriptorCollection
            ' With no such method, falls back to the reflection-based descriptors of the resolved
            ' type.
            If mi Is Nothing Then
                ' TypeDescriptor.GetProperties(Type) returns the public properties of the resolved
                ' item type, as seen through the component model, including any custom type
                ' description provider registered for it.
                oPropertyCollection = System.ComponentModel.TypeDescriptor.GetProperties(Type)
                Return oPropertyCollection
            End If

            ' Invoked as a static method with no arguments. If the method found takes parameters,
            ' Invoke throws.
            Return CType(mi.Invoke(Nothing, Nothing), System.ComponentModel.PropertyDescriptorCollection)

        End Function

#End Region

        ''' <summary>
        ''' Marked Default and Shadows, so col(i) calls this typed indexer and hides the base Item
        ''' for callers that hold this class. The bounds check uses the base Items.Count.
        ''' </summary>
        Default Public Shadows ReadOnly Property Item(ByVal nIndex As Integer) As API.WebInfo.IWebShoppingCartItem Implements API.WebInfo.IWebShoppingCartItems.Item
            Get
                ' An out-of-range index returns Nothing instead of throwing, so callers must check
                ' the result. With 3 items, Item(3) and Item(-1) both return Nothing. And
                ' evaluates both sides, which has no effect here.
                If nIndex >= 0 And nIndex < Items.Count Then
                    ' DirectCast throws InvalidCastException, rather than returning Nothing, if
                    ' the stored element does not implement the item interface.
                    Return DirectCast(MyBase.Item(nIndex), API.WebInfo.IWebShoppingCartItem)
                Else
                    Return Nothing
                End If
            End Get
        End Property

        ''' <summary>
        ''' Overridable, so a derived class can change how one id is loaded. The parameterless Fill
        ''' that it ends with runs with whatever criteria Filter holds at that moment.
        ''' </summary>
        Public Overridable Overloads Sub Fill(ByVal WebShoppingCartItemId As Long)

            ' Clears earlier criteria so a previous Fill's filter does not combine with this id.
            Filter.Reset()
            ' The filter key is the property name, not the column name WEB_SHOPPING_CART_ITEM_ID.
            ' For an id of 42, Filter ends up holding the single criterion WebShoppingCartItemId =
            ' 42.
            Filter.Add("WebShoppingCartItemId", WebShoppingCartItemId)

            ' Must come after the criterion is added. Calling Fill before Filter.Add would load
            ' with the cleared filter and ignore the id.
            Fill()
        End Sub
        ''' <summary>
        ''' Typed overload that accepts only cart items and reports the position of the added item.
        ''' </summary>
        Public Overloads Function Add(ByVal Item As API.WebInfo.IWebShoppingCartItem) As Integer
            ' Any result the base Add may return is not used. The position is worked out from
            ' Count afterwards, so an empty list returns 0.
            MyBase.Add(Item)
            ' Returns Count - 1 after the base Add, which is the last position. If the list held 2
            ' items before, the result is 2.
            Return Me.Count - 1
        End Function

        ''' <summary>
        ''' DirectCast throws InvalidCastException if the base returns an object that does not
        ''' implement the item interface.
        ''' </summary>
        Public Shadows Function AddNew() As API.WebInfo.IWebShoppingCartItem
            Return DirectCast(MyBase.AddNew(), API.WebInfo.IWebShoppingCartItem)
        End Function
        Public Shadows Function CreateNew() As API.WebInfo.IWebShoppingCartItem
            ' BaseCreateNew must return an object, because a Nothing result would make the flag
            ' assignment below throw NullReferenceException. This method never calls Add, so it
            ' does not place the new object in this collection itself.
            Dim oObj As API.Core.IBusinessObject = MyBase.BaseCreateNew()
            ' The new object is flagged as new before it is returned. AddNew above does not set
            ' this flag in this class.
            oObj.IsNewObjectFlag = True
            ' The cast throws InvalidCastException if BaseCreateNew returned an object that does
            ' not implement the item interface.
            Return DirectCast(oObj, API.WebInfo.IWebShoppingCartItem)
        End Function
        ''' <summary>
        ''' Typed overload that accepts only cart items.
        ''' </summary>
        Public Overloads Sub Remove(ByVal Item As API.WebInfo.IWebShoppingCartItem)
            ' This overload adds no check of its own. Whatever the base Remove does with an item
            ' that is not in the list applies unchanged.
            MyBase.Remove(Item)
        End Sub

        ''' <summary>
        ''' Always throws NotImplementedException in this class. Being Overridable, it can be
        ''' supplied by a derived class. This one-argument overload is not bound to the interface;
        ''' only the two-argument overload below is.
        ''' </summary>
        Public Overridable Shadows Function GetProductInfo(ByVal ProductId As Long) As API.WebInfo.ICalmedorWebProductView
            Throw New NotImplementedException(" GetProductInfo is not implemeted in the generated layer.  Please use the base layer method.")
        End Function

        ''' <summary>
        ''' Implements the interface's GetProductInfo. The QualifiedRateStructures argument shares
        ''' its name with the varchar(max) item property. Here the method always throws
        ''' NotImplementedException.
        ''' </summary>
        Public Overridable Shadows Function GetProductInfo(ByVal ProductId As Long, ByVal QualifiedRateStructures As String) As API.WebInfo.ICalmedorWebProductView Implements API.WebInfo.IWebShoppingCartItems.GetProductInfo
            Throw New NotImplementedException(" GetProductInfo is not implemeted in the generated layer.  Please use the base layer method.")
        End Function

        ''' <summary>
        ''' Implements the interface member and always throws NotImplementedException in this class.
        ''' A derived class can override it to return a currency code.
        ''' </summary>
        Public Overridable Shadows Function GetBaseCurrencyCode() As String Implements API.WebInfo.IWebShoppingCartItems.GetBaseCurrencyCode
            Throw New NotImplementedException(" GetBaseCurrencyCode is not implemeted in the generated layer.  Please use the base layer method.")
        End Function

        ''' <summary>
        ''' Takes a rate structure code like the stored RateStructure value. In this class it always
        ''' throws, so RateStructureDescr is never filled from it here.
        ''' </summary>
        Public Overridable Shadows Function GetRateStructureDescription(ByVal RateStructure As String) As String Implements API.WebInfo.IWebShoppingCartItems.GetRateStructureDescription
            Throw New NotImplementedException(" GetRateStructureDescription is not implemeted in the generated layer.  Please use the base layer method.")
        End Function

        ''' <summary>
        ''' Takes a currency code such as CurrencyCode. In this class it always throws, so
        ''' PreferredCurrencySymbol is never set from it here.
        ''' </summary>
        Public Overridable Shadows Function GetCurrencySymbol(ByVal CurrencyCode As String) As String Implements API.WebInfo.IWebShoppingCartItems.GetCurrencySymbol
            Throw New NotImplementedException(" GetCurrencySymbol is not implemeted in the generated layer.  Please use the base layer method.")
        End Function

        ''' <summary>
        ''' Not part of the interface. It takes the Subsystem and RateCode pair held on each item
        ''' and always throws NotImplementedException in this class.
        ''' </summary>
        Public Overridable Shadows Function GetRateCodeDescription(ByVal Subsystem As String, ByVal RateCode As String) As String
            Throw New NotImplementedException(" GetRateCodeDescription is not implemeted in the generated layer.  Please use the base layer method.")
        End Function

    End Class

End Namespace
