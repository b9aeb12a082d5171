' Holds order detail async items in a bindable, serializable collection built on the framework's
' BusinessObjectCollection and exposed through the IOrderDetailAsyncs interface. InitializeClass
' fills the inherited fields naming the list and item interfaces and resolves their concrete types
' from the application's interface map. InitializeSchema reads _ListInterface, so it depends on
' that step, and then describes each item property: its ORDER_DETAIL_ASYNC column, limits,
' defaults, code lookups and related objects. The typed members cast between IOrderDetailAsync and
' the base IBusinessObject, and Fill narrows the base query to the two-part key before loading.
' The shared PropertyDescriptors gives binding tools the item type's descriptors without an
' instance.
Imports CALNENIX, CALNENIX.API.Core

Namespace OrderInfo
    ''' <summary>
    ''' Serializable pairs with the (info, context) constructor below so the collection can be
    ''' stored and rebuilt. ListBindable and Bindable, from System.ComponentModel, mark the class as
    ''' usable as a data-binding source. The Description text is what design-time tools show for it.
    ''' </summary>
    <Serializable()> _
    <System.ComponentModel.ListBindable(True)> _
    <System.ComponentModel.Bindable(True)> _
    <System.ComponentModel.Description("A collection of Order Detail Async objects")> _
    Public Class OrderDetailAsyncs
        Inherits BusinessObjectCollection
        Implements CALNENIX.API.OrderInfo.IOrderDetailAsyncs

#Region " Constructors "

        ''' <summary>
        ''' Default Constructor
        ''' </summary>
        Public Sub New()
            ' Each constructor only forwards its arguments to the matching base constructor. The
            ' name, interfaces and schema are set in the overridden InitializeClass and
            ' InitializeSchema, which nothing in this class calls directly.
            MyBase.New()
        End Sub

        ''' <summary>
        ''' The organization and organization-unit ids pass straight to the base. This class neither
        ''' stores nor reads them.
        ''' </summary>
        Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
            MyBase.New(OrgId, OrgUnitId)
        End Sub

        ''' <summary>
        ''' ParentObject is typed as the core IBusinessObject interface, so any business object can
        ''' be given as the owner. This class never reads it itself.
        ''' </summary>
        Public Sub New(ByVal Name As String, ByVal ParentObject As CALNENIX.API.Core.IBusinessObject)
            MyBase.New(Name, ParentObject)
        End Sub

        ''' <summary>
        ''' The runtime calls this constructor to rebuild a serialized collection from its stored
        ''' state.
        ''' </summary>
        Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, _
            ByVal context As System.Runtime.Serialization.StreamingContext)

            ' Restoration is left entirely to the base constructor. This class declares no fields
            ' of its own, so there is no extra state to read from info here.
            MyBase.New(info, context)

        End Sub

#End Region

#Region "Initialize Class"

        ''' <summary>
        ''' Sets the identity the rest of the class relies on, and InitializeSchema names its schema
        ''' from _ListInterface, so this has to run before the schema is built. Name,
        ''' CALNENIXNamespace and the four underscore fields are not declared in this class; it only
        ''' assigns them.
        ''' </summary>
        Protected Overrides Sub InitializeClass()
            ' A name passed to the (Name, ParentObject) constructor is kept. Only an empty name is
            ' replaced with the default.
            If Name.Length = 0 Then
                Name = "OrderDetailAsyncs"
            End If
            ' The enum value matches the OrderInfo namespace of the interfaces assigned below.
            CALNENIXNamespace = Enumerations.NamespaceEnum.OrderInfo
            ' _ListInterface holds the interface type itself, not a class, so the schema name
            ' later built from its FullName stays the same whatever concrete type the map returns.
            _ListInterface = GetType(CALNENIX.API.OrderInfo.IOrderDetailAsyncs)
            ' The concrete list and item types are resolved at run time from the interfaces, so
            ' which classes are built depends on the application's interface-to-type mapping.
            _ListType = CALNENIX.Global.App.GetAPITypeForInterface(_ListInterface)
            ' The mapped item type has to implement IOrderDetailAsync. Otherwise the CType casts
            ' in Item, AddNew and CreateNew throw InvalidCastException when they meet one of its
            ' objects.
            _ItemInterface = GetType(CALNENIX.API.OrderInfo.IOrderDetailAsync)
            ' GetAPITypeForInterface runs once for the list and once for the item, and the results
            ' are kept in _ListType and _ItemType. PropertyDescriptors resolves the item type
            ' again on its own.
            _ItemType = CALNENIX.Global.App.GetAPITypeForInterface(_ItemInterface)
        End Sub

#End Region

#Region " IOrderDetailAsyncs - Methods Implementation "

        ''' <summary>
        ''' Typed indexer for the interface. The bounds test reads the base's Items list while the
        ''' value comes from the base Item, so both must describe the same contents. A stored object
        ''' that does not implement IOrderDetailAsync makes the CType throw InvalidCastException;
        ''' only a bad index yields Nothing.
        ''' </summary>
        Public ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.OrderInfo.IOrderDetailAsync _
            Implements CALNENIX.API.OrderInfo.IOrderDetailAsyncs.Item
            Get
                ' Out-of-range indexes, negative or at least Items.Count, return Nothing instead
                ' of throwing, so callers must check for Nothing. With 3 items, Item(3) and
                ' Item(-1) both return Nothing. "And" evaluates both comparisons, which is
                ' harmless here because neither has side effects.
                If nIndex >= 0 And nIndex < Items.Count Then
                    Return CType(MyBase.Item(nIndex), CALNENIX.API.OrderInfo.IOrderDetailAsync)
                Else
                    Return Nothing
                End If
            End Get
        End Property

        ''' <summary>
        ''' Looks up by the composite key. For example, Fill(1001, 3) clears the filter, adds
        ''' OnsiteOrderLineNumber = 3 and OrderMasterAsyncId = 1001, then calls the inherited
        ''' parameterless Fill. Overridable lets a subclass replace this lookup while callers keep
        ''' the same signature.
        ''' </summary>
        Public Overridable Overloads Sub Fill(ByVal OrderMasterAsyncId As Long, _
                                              ByVal OnsiteOrderLineNumber As Decimal)
            ' Reset clears any criteria left from an earlier query. Without it, the two keys below
            ' would be combined with stale conditions and could narrow or empty the result.
            Filter.Reset()
            ' The two filter values are the full key declared in the schema: OrderMasterAsyncId at
            ' key position 1 and OnsiteOrderLineNumber at key position 2. The line-number
            ' parameter is Decimal to match that property's declared type.
            Filter.Add("OnsiteOrderLineNumber", OnsiteOrderLineNumber)
            ' The filter names are the .Name values given to p1 and p2 in InitializeSchema, not
            ' their column names ONSITE_ORDER_LINE_NO and ORDER_MASTER_ASYNC_ID. The strings here
            ' and those names must be kept in step if a property is renamed.
            Filter.Add("OrderMasterAsyncId", OrderMasterAsyncId)
            ' The parameterless Fill comes from the base and runs only after both criteria are in
            ' place. Any exception from it passes straight to the caller, since nothing here
            ' catches it.
            Fill()
        End Sub

        ''' <summary>
        ''' The typed item is upcast to IBusinessObject for the base Add, and any value the base Add
        ''' returns is not used. A Nothing argument casts to Nothing and reaches the base unchanged.
        ''' </summary>
        Public Overloads Function Add(ByVal Item As CALNENIX.API.OrderInfo.IOrderDetailAsync) As Integer _
            Implements CALNENIX.API.OrderInfo.IOrderDetailAsyncs.Add
            MyBase.Add(CType(Item, CALNENIX.API.Core.IBusinessObject))
            ' Count - 1 is returned as the new item's index, which holds only when the base Add
            ' appends at the end. Adding to a collection that held 3 items returns 3.
            Return Count - 1
        End Function
        ''' <summary>
        ''' Shadows hides the base AddNew only when it is called through this type or the interface.
        ''' A call through a base-class reference reaches the base method instead.
        ''' </summary>
        Public Shadows Function AddNew() As CALNENIX.API.OrderInfo.IOrderDetailAsync _
            Implements CALNENIX.API.OrderInfo.IOrderDetailAsyncs.AddNew
            ' Whatever the base AddNew returns is cast to the item interface, so the object it
            ' builds must implement IOrderDetailAsync. Unlike CreateNew, nothing here sets
            ' IsNewObjectFlag; any such marking is left to the base.
            Return CType(MyBase.AddNew(), CALNENIX.API.OrderInfo.IOrderDetailAsync)
        End Function

        Public Function CreateNew() As CALNENIX.API.OrderInfo.IOrderDetailAsync _
            Implements CALNENIX.API.OrderInfo.IOrderDetailAsyncs.CreateNew
            ' BaseCreateNew returns the object as IBusinessObject, which exposes IsNewObjectFlag.
            ' The flag is therefore set through that interface before the narrower cast on return.
            Dim item As API.Core.IBusinessObject = BaseCreateNew()
            ' The item is flagged as new before it is returned. This method does not add it to the
            ' collection.
            item.IsNewObjectFlag = True
            ' A caller who wants the new item in the collection passes it to Add afterwards. Add
            ' then returns its index, Count - 1.
            Return CType(item, CALNENIX.API.OrderInfo.IOrderDetailAsync)
        End Function

        Public Overloads Sub Remove(ByVal Item As CALNENIX.API.OrderInfo.IOrderDetailAsync) _
            Implements CALNENIX.API.OrderInfo.IOrderDetailAsyncs.Remove
            ' The typed item is upcast to IBusinessObject and handed to the base Remove. CType of
            ' Nothing yields Nothing, so a Nothing item reaches the base as is. What happens to an
            ' item not in the collection is decided there.
            MyBase.Remove(CType(Item, CALNENIX.API.Core.IBusinessObject))
        End Sub

#End Region

#Region "Schema Initialization"

        ''' <summary>
        ''' Builds one schema for the item type and registers it. It creates 59 property
        ''' descriptions in a fixed p1 to p59 sequence, and each is made, configured in a With block
        ''' and added. Of these, 52 map to columns of ORDER_DETAIL_ASYNC, 3 are relationship lists
        ''' and 4 have no column. _ListInterface must already be set, since the schema name comes
        ''' from it.
        ''' </summary>
        Protected Overrides Sub InitializeSchema()
            Dim _schema As ISchema
            _schema = New Core.Schema()
            ' FullName gives the namespace-qualified name,
            ' CALNENIX.API.OrderInfo.IOrderDetailAsyncs, so the schema's name is tied to the
            ' interface rather than to the concrete class the map supplies.
            _schema.Name = _ListInterface.FullName
            ' ItemCaption labels a single item, while the class's Description attribute describes
            ' the whole collection.
            _schema.ItemCaption = "Order Detail Async"
            _schema.TableName = "ORDER_DETAIL_ASYNC"               ' Maps to Database View or Table name where data is retrieved from
            _schema.DatabaseObjectType = DatabaseObjectTypeEnum.Table

            ' Each descriptor class matches its property's kind of data: Decimal, Long, Integer,
            ' Boolean, Date and String values, Code for lookups, List for related objects and one
            ' Object value. In every value block the declared class and the .Type set later agree;
            ' for example, p19 is IntegerValuePropertyInfo with GetType(Integer), and the Date
            ' descriptors use DateTime.
            Dim p1 As DecimalValuePropertyInfo
            Dim p2 As LongValuePropertyInfo
            Dim p3 As DecimalValuePropertyInfo
            Dim p4 As BooleanValuePropertyInfo
            Dim p5 As LongValuePropertyInfo
            Dim p6 As LongValuePropertyInfo
            Dim p7 As StringValuePropertyInfo
            Dim p8 As DecimalValuePropertyInfo
            Dim p9 As StringValuePropertyInfo
            Dim p10 As LongValuePropertyInfo
            Dim p11 As LongValuePropertyInfo
            Dim p12 As BooleanValuePropertyInfo
            Dim p13 As StringValuePropertyInfo
            Dim p14 As StringValuePropertyInfo
            Dim p15 As StringValuePropertyInfo
            Dim p16 As StringValuePropertyInfo
            Dim p17 As LongValuePropertyInfo
            Dim p18 As StringValuePropertyInfo
            Dim p19 As IntegerValuePropertyInfo
            Dim p20 As LongValuePropertyInfo
            Dim p21 As LongValuePropertyInfo
            Dim p22 As DateValuePropertyInfo
            Dim p23 As StringValuePropertyInfo
            Dim p24 As DateValuePropertyInfo
            Dim p25 As StringValuePropertyInfo
            Dim p26 As LongValuePropertyInfo
            Dim p27 As BooleanValuePropertyInfo
            Dim p28 As StringValuePropertyInfo
            Dim p29 As StringValuePropertyInfo
            Dim p30 As StringValuePropertyInfo
            Dim p31 As StringValuePropertyInfo
            Dim p32 As StringValuePropertyInfo
            Dim p33 As IntegerValuePropertyInfo
            Dim p34 As BooleanValuePropertyInfo
            Dim p35 As DecimalValuePropertyInfo
            Dim p36 As DecimalValuePropertyInfo
            Dim p37 As DateValuePropertyInfo
            Dim p38 As DateValuePropertyInfo
            Dim p39 As StringValuePropertyInfo
            Dim p40 As DecimalValuePropertyInfo
            Dim p41 As StringValuePropertyInfo
            Dim p42 As StringValuePropertyInfo
            Dim p43 As LongValuePropertyInfo
            Dim p44 As BooleanValuePropertyInfo
            Dim p45 As DateValuePropertyInfo
            Dim p46 As BooleanValuePropertyInfo
            Dim p47 As DateValuePropertyInfo
            Dim p48 As CodePropertyInfo
            Dim p49 As CodePropertyInfo
            Dim p50 As CodePropertyInfo
            Dim p51 As CodePropertyInfo
            Dim p52 As CodePropertyInfo
            Dim p53 As ListPropertyInfo
            Dim p54 As ListPropertyInfo
            Dim p55 As ListPropertyInfo
            Dim p56 As StringValuePropertyInfo
            Dim p57 As StringValuePropertyInfo
            Dim p58 As StringValuePropertyInfo
            Dim p59 As ObjectValuePropertyInfo

            '***********************************************
            ' Define Order Detail Async Properties
            '***********************************************

            p1 = New DecimalValuePropertyInfo()
            With p1
                .Name = "OnsiteOrderLineNumber"
                .ColumnName = "ONSITE_ORDER_LINE_NO"
                ' Decimal matches the Decimal parameter of Fill, so the filter value and the
                ' property share a type.
                .Type = GetType(Decimal)
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "Onsite Order Line Number"
                .Description = "This value property displays the Onsite Order Line Number."
                .IsValueType = True
                ' Nine properties are marked required. Besides the two key parts, they are
                ' LoadNumber, Amount, AddedOn, AddedBy, ConcurrencyId, LineStatusCode and
                ' ProcessingStatusCode.
                .IsRequired = True
                ' This key position and OrderMasterAsyncId's position 1 together identify one row.
                ' The 0 to 99 range allows at most 100 onsite lines per master.
                .KeyPosition = 2
                .MinValue = 0
                .MaxValue = 99
                .AccessModifier = Enumerations.AccessModifiers.Public
                ' TypeRef carries a data-type label shared by several properties, such as numeric,
                ' NUMERIC_ID, AMOUNT, YES_NO, CODE_CODE and datetime. Properties with the same
                ' label do not always share limits, as the differing NUMERIC_ID maximums show.
                .TypeRef = "numeric"
            End With
            _schema.Add(p1)

            p2 = New LongValuePropertyInfo()
            With p2
                .Name = "OrderMasterAsyncId"
                .ColumnName = "ORDER_MASTER_ASYNC_ID"
                ' Long, like the Fill parameter that filters on this key.
                .Type = GetType(Long)
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "Order Master Async Id"
                .Description = "This value property displays the Order Master Async Id."
                .IsValueType = True
                .IsRequired = True
                ' Once a row is saved, its master id cannot be changed by an update, so a line
                ' never moves to another master. The line number at key position 2 is not marked
                ' read-only on update.
                .IsReadOnly.OnUpdate = True
                .KeyPosition = 1
                .MinValue = 0
                ' The NUMERIC_ID limit used here is 12 digits, 999999999999, which fits in a Long.
                ' ItemId, SubItemId and the event ids below use smaller maximums.
                .MaxValue = 999999999999
                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "NUMERIC_ID"
            End With
            _schema.Add(p2)

            p3 = New DecimalValuePropertyInfo()
            With p3
                .Name = "LoadNumber"
                .ColumnName = "LOAD_NO"
                .Type = GetType(Decimal)
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "Load Number"
                .Description = "This value property displays the Load Number."
                .IsValueType = True
                ' Required, but unlike Amount and ConcurrencyId it has no default, so a value must
                ' be supplied before the row is valid.
                .IsRequired = True
                .MinValue = 0
                ' Seven digits, 0 to 9999999, the same limit as ItemId, ConcurrencyId and both
                ' fund-raising event ids.
                .MaxValue = 9999999
                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "numeric"
            End With
            _schema.Add(p3)

            p4 = New BooleanValuePropertyInfo()
            With p4
                .Name = "MappedApproachFlag"
                .ColumnName = "MAPPED_APPROACH_FLAG"
                .Type = GetType(Boolean)
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "Mapped Approach "
                .Description = "This value property displays the Mapped Approach Flag."
                .IsValueType = True
                ' New items start False. Four of the six Boolean properties get a False default
                ' this way: MappedApproachFlag, ReceivedAtSiteFlag, ProcessedToProductionFlag and
                ' RecurringGiftFlag.
                .DefaultValue = False
                .AccessModifier = Enumerations.AccessModifiers.Public
                ' YES_NO is the TypeRef of all six Boolean properties in this schema: p4, p12,
                ' p27, p34, p44 and p46.
                .TypeRef = "YES_NO"
            End With
            _schema.Add(p4)

            p5 = New LongValuePropertyInfo()
            With p5
                ' ProductMapId and ProductId both take the full twelve-digit NUMERIC_ID range, and
                ' neither is required.
                .Name = "ProductMapId"
                .ColumnName = "PRODUCT_MAP_ID"
                .Type = GetType(Long)
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "Product Map Id"
                .Description = "This value property displays the Product Map Id."
                .IsValueType = True
                .MinValue = 0
                .MaxValue = 999999999999
                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "NUMERIC_ID"
            End With
            _schema.Add(p5)

            p6 = New LongValuePropertyInfo()
            With p6
                ' ProductId is optional, yet it is the property the ProductInfo relationship pairs
                ' with the product's ProductId.
                .Name = "ProductId"
                .ColumnName = "PRODUCT_ID"
                .Type = GetType(Long)
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "Product Id"
                .Description = "This value property displays the Product Id."
                .IsValueType = True
                .MinValue = 0
                .MaxValue = 999999999999
                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "NUMERIC_ID"
            End With
            _schema.Add(p6)

            p7 = New StringValuePropertyInfo()
            With p7
                .Name = "Description"
                .ColumnName = "DESCRIPTION"
                .Type = GetType(String)
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "Description"
                .Description = "This value property displays the Description."
                .IsValueType = True
                ' Up to 500 characters. No capitalization rule is set, unlike the code fields
                ' later in the schema.
                .MaxLength = 500
                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "PRODUCT_MEDIUM_DESCRIPTION"
            End With
            _schema.Add(p7)

            p8 = New DecimalValuePropertyInfo()
            With p8
                .Name = "Amount"
                .ColumnName = "AMOUNT"
                .Type = GetType(Decimal)
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "Amount"
                .Description = "This value property displays the Amount."
                .IsValueType = True
                .IsRequired = True
                .DefaultValue = 0
                ' The range allows 13 integer digits and 2 decimal places in either sign, for
                ' example -9999999999999.99. New rows start at 0.
                .MinValue = -9999999999999.99D
                .MaxValue = 9999999999999.99D
                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "AMOUNT"
            End With
            _schema.Add(p8)

            p9 = New StringValuePropertyInfo()
            With p9
                .Name = "BidNumber"
                .ColumnName = "BID_NUMBER"
                .Type = GetType(String)
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "Bid Number"
                .Description = "This value property displays the Bid Number."
                .IsValueType = True
                ' Bid numbers may hold up to 8000 characters.
                .MaxLength = 8000
                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "varchar"
            End With
            _schema.Add(p9)

            p10 = New LongValuePropertyInfo()
            With p10
                .Name = "ItemId"
                .ColumnName = "ITEM_ID"
                .Type = GetType(Long)
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "Item Id"
                .Description = "This value property displays the Item Id."
                .IsValueType = True
                .MinValue = 0
                .MaxValue = 9999999
                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "NUMERIC_ID"
            End With
            _schema.Add(p10)

            p11 = New LongValuePropertyInfo()
            With p11
                .Name = "SubItemId"
                .ColumnName = "SUB_ITEM_ID"
                .Type = GetType(Long)
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "Sub Item Id"
                .Description = "This value property displays the Sub Item Id."
                .IsValueType = True
                .MinValue = 0
                ' SubItemId allows six digits, 0 to 999999, one digit fewer than ItemId's 9999999.
                .MaxValue = 999999
                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "NUMERIC_ID"
            End With
            _schema.Add(p11)

            p12 = New BooleanValuePropertyInfo()
            With p12
                .Name = "ReceivedAtSiteFlag"
                .ColumnName = "RECEIVED_AT_SITE_FLAG"
                .Type = GetType(Boolean)
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "Received At Site"
                .Description = "This value property displays the Received At Site Flag."
                .IsValueType = True
                .DefaultValue = False
                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "YES_NO"
            End With
            _schema.Add(p12)

            p13 = New StringValuePropertyInfo()
            With p13
                .Name = "Comments"
                .ColumnName = "COMMENTS"
                .Type = GetType(String)
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "Comments"
                .Description = "This value property displays the Comments."
                .IsValueType = True
                ' COMMENTS_MEDIUM allows 255 characters. The two COMMENTS_LONG properties further
                ' down allow 2000 and 9999999.
                .MaxLength = 255
                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "COMMENTS_MEDIUM"
            End With
            _schema.Add(p13)

            p14 = New StringValuePropertyInfo()
            With p14
                .Name = "Campaign"
                .ColumnName = "CAMPAIGN"
                .Type = GetType(String)
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "Campaign"
                .Description = "This value property displays the Campaign."
                .IsValueType = True
                .MaxLength = 24
                ' Campaign, Fund and Appeal are each upper-cased and limited to 24 characters.
                .Capitalization = Enumerations.CapitalizationRuleEnum.Uppercase
                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "CAMPAIGN_CODE"
            End With
            _schema.Add(p14)

            p15 = New StringValuePropertyInfo()
            With p15
                .Name = "Fund"
                .ColumnName = "FUND"
                .Type = GetType(String)
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "Fund"
                .Description = "This value property displays the Fund."
                .IsValueType = True
                .MaxLength = 24
                .Capitalization = Enumerations.CapitalizationRuleEnum.Uppercase
                .AccessModifier = Enumerations.AccessModifiers.Public
                ' FUND_CODE, CAMPAIGN_CODE and APPEAL_CODE are separate TypeRefs even though the
                ' three fields share the same 24-character upper-case rule. The schema defines no
                ' relationship from these codes to the CampaignDescription, FundDescription and
                ' AppealDescription properties at its end.
                .TypeRef = "FUND_CODE"
            End With
            _schema.Add(p15)

            p16 = New StringValuePropertyInfo()
            With p16
                .Name = "Appeal"
                .ColumnName = "APPEAL"
                .Type = GetType(String)
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "Appeal"
                .Description = "This value property displays the Appeal."
                .IsValueType = True
                .MaxLength = 24
                .Capitalization = Enumerations.CapitalizationRuleEnum.Uppercase
                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "APPEAL_CODE"
            End With
            _schema.Add(p16)

            p17 = New LongValuePropertyInfo()
            With p17
                .Name = "FundEventTeamId"
                .ColumnName = "FUND_EVENT_TEAM_ID"
                .Type = GetType(Long)
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "Fund Event Team Id"
                .Description = "This value property displays the Fund Event Team Id."
                .IsValueType = True
                .MinValue = 0
                ' FundEventTeamId, like TRSJobId, allows six digits, 0 to 999999.
                .MaxValue = 999999
                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "NUMERIC_ID"
            End With
            _schema.Add(p17)

            p18 = New StringValuePropertyInfo()
            With p18
                .Name = "WalkerMasterCustomerId"
                .ColumnName = "WALKER_MASTER_CUSTOMER_ID"
                .Type = GetType(String)
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "Walker Master Customer Id"
                .Description = "This value property displays the Walker Master Customer Id."
                .IsValueType = True
                ' The maximum length comes from a runtime parameter, so the limit follows the
                ' installation's customer id length. Values are upper-cased and left-padded with
                ' "0" to that length. With a length of 8, "123" becomes "00000123". No prefix is
                ' added.
                .MaxLength = CALNENIX.Global.App.ApplicationRuntimeParameters.CustomerIDLength
                .Capitalization = Enumerations.CapitalizationRuleEnum.Uppercase
                .PaddingDirection = Enumerations.StringPaddingDirectionEnum.PadLeft
                .PaddingCharacter = "0"c
                .PaddingPrefix = ""
                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "CUSTOMER_ID"
            End With
            _schema.Add(p18)

            p19 = New IntegerValuePropertyInfo()
            With p19
                .Name = "WalkerSubCustomerId"
                .ColumnName = "WALKER_SUB_CUSTOMER_ID"
                .Type = GetType(Integer)
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "Walker Sub Customer Id"
                .Description = "This value property displays the Walker Sub Customer Id."
                .IsValueType = True
                ' The sub id defaults to 0 and is limited to 0 to 999.
                .DefaultValue = 0
                .MinValue = 0
                .MaxValue = 999
                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "SUB_SEQUENCE"
            End With
            _schema.Add(p19)

            p20 = New LongValuePropertyInfo()
            With p20
                .Name = "FundRaisingEventId"
                ' The column FND_EVENT_ID is shorter than the property name. Fill filters by
                ' property name, so a similar filter on this field would use FundRaisingEventId,
                ' not the column name.
                .ColumnName = "FND_EVENT_ID"
                .Type = GetType(Long)
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "Fund Raising Event Id"
                .Description = "This value property displays the Fund Raising Event Id."
                .IsValueType = True
                .MinValue = 0
                .MaxValue = 9999999
                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "NUMERIC_ID"
            End With
            _schema.Add(p20)

            p21 = New LongValuePropertyInfo()
            With p21
                .Name = "FundRaisingEventDetailId"
                .ColumnName = "FND_EVENT_DETAIL_ID"
                .Type = GetType(Long)
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "Fund Raising Event Detail Id"
                .Description = "This value property displays the Fund Raising Event Detail Id."
                .IsValueType = True
                .MinValue = 0
                .MaxValue = 9999999
                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "NUMERIC_ID"
            End With
            _schema.Add(p21)

            p22 = New DateValuePropertyInfo()
            With p22
                .Name = "AddedOn"
                ' The audit fields use short column names. ADDDATE and ADDOPER hold AddedOn and
                ' AddedBy, and MODDATE and MODOPER hold ChangedOn and ChangedBy.
                .ColumnName = "ADDDATE"
                .Type = GetType(DateTime)
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "Added On"
                .Description = "This value property displays the date the record was added."
                .IsValueType = True
                .IsRequired = True
                ' Date.Today is read when this schema is built and already carries a midnight
                ' time, so .Date changes nothing. If the schema object is kept and reused, new
                ' records receive the date of that build, not the date they were created.
                .DefaultValue = Date.Today.Date
                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "datetime"
            End With
            _schema.Add(p22)

            p23 = New StringValuePropertyInfo()
            With p23
                .Name = "AddedBy"
                .ColumnName = "ADDOPER"
                .Type = GetType(String)
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "Added By"
                .Description = "This value property displays the name of the person who created the record."
                .IsValueType = True
                ' Required and upper-cased, limited to 20 characters.
                .IsRequired = True
                .MaxLength = 20
                .Capitalization = Enumerations.CapitalizationRuleEnum.Uppercase
                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "USER_ID"
            End With
            _schema.Add(p23)

            p24 = New DateValuePropertyInfo()
            With p24
                .Name = "ChangedOn"
                .ColumnName = "MODDATE"
                .Type = GetType(DateTime)
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "Changed On"
                ' The change date and user are optional, unlike the added date and user, so a row
                ' that has never been updated can leave them empty.
                .Description = "This value property displays the date the record was last modified."
                .IsValueType = True
                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "datetime"
            End With
            _schema.Add(p24)

            p25 = New StringValuePropertyInfo()
            With p25
                .Name = "ChangedBy"
                .ColumnName = "MODOPER"
                .Type = GetType(String)
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "Changed By"
                .Description = "This value property displays the name of the person who last modified the record."
                .IsValueType = True
                .MaxLength = 20
                ' With the Uppercase rule, a user id given as abc is held as ABC, the same rule
                ' AddedBy uses.
                .Capitalization = Enumerations.CapitalizationRuleEnum.Uppercase
                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "USER_ID"
            End With
            _schema.Add(p25)

            p26 = New LongValuePropertyInfo
            With p26
                .Name = "ConcurrencyId"
                .ColumnName = "CONCURRENCY_ID"
                .Type = GetType(Long)
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "Concurrency Id"
                .Description = "This value property displays the Concurrency Id."
                .IsValueType = True
                ' Required, starting at 0 and limited to 0 to 9999999.
                .IsRequired = True
                .DefaultValue = 0
                .MinValue = 0
                .MaxValue = 9999999
                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "CONCURRENCY_ID"
            End With
            _schema.Add(p26)

            p27 = New BooleanValuePropertyInfo()
            With p27
                ' Unlike the other YES_NO flags in this schema, this flag and
                ' ExistingPledgePaymentFlag have no default value.
                .Name = "AnonymousFlag"
                .ColumnName = "ANONYMOUS_FLAG"
                .Type = GetType(Boolean)
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "Anonymous"
                .Description = "This value property displays the Anonymous Flag."
                .IsValueType = True
                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "YES_NO"
            End With
            _schema.Add(p27)

            p28 = New StringValuePropertyInfo()
            With p28
                .Name = "ListDonorAs"
                .ColumnName = "LIST_DONOR_AS"
                .Type = GetType(String)
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "List Donor As"
                .Description = "This value property displays the List Donor As."
                .IsValueType = True
                ' Up to 80 characters. No capitalization rule is set, unlike the 24-character code
                ' fields that follow.
                .MaxLength = 80
                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "varchar"
            End With
            _schema.Add(p28)

            p29 = New StringValuePropertyInfo()
            With p29
                .Name = "ListCode"
                .ColumnName = "LIST_CODE"
                .Type = GetType(String)
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "List Code"
                .Description = "This value property displays the List Code."
                .IsValueType = True
                .MaxLength = 24
                .Capitalization = Enumerations.CapitalizationRuleEnum.Uppercase
                .AccessModifier = Enumerations.AccessModifiers.Public
                ' ListCode, KeyCode and MarketCode share the CODE_CODE TypeRef and the same
                ' 24-character upper-case rule.
                .TypeRef = "CODE_CODE"
            End With
            _schema.Add(p29)

            p30 = New StringValuePropertyInfo()
            With p30
                .Name = "KeyCode"
                .ColumnName = "KEY_CODE"
                .Type = GetType(String)
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = ""
                .Description = "This value property displays the Key Code."
                .IsValueType = True
                .MaxLength = 24
                .Capitalization = Enumerations.CapitalizationRuleEnum.Uppercase
                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "CODE_CODE"
            End With
            _schema.Add(p30)

            p31 = New StringValuePropertyInfo()
            With p31
                .Name = "MarketCode"
                .ColumnName = "MARKET_CODE"
                .Type = GetType(String)
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "Market Code"
                .Description = "This value property displays the Market Code."
                .IsValueType = True
                .MaxLength = 24
                .Capitalization = Enumerations.CapitalizationRuleEnum.Uppercase
                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "CODE_CODE"
            End With
            _schema.Add(p31)

            p32 = New StringValuePropertyInfo()
            With p32
                .Name = "SolicitorMastCust"
                .ColumnName = "SOLICITOR_MAST_CUST"
                .Type = GetType(String)
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "Solicitor Master Customer Id"
                .Description = "This value property displays the Solicitor Master Customer Id."
                .IsValueType = True
                ' This uses the same padding and length rule as the walker id. The padded form is
                ' what the Solicitor relationship compares against the customer's
                ' MasterCustomerId.
                .MaxLength = CALNENIX.Global.App.ApplicationRuntimeParameters.CustomerIDLength
                .Capitalization = Enumerations.CapitalizationRuleEnum.Uppercase
                .PaddingDirection = Enumerations.StringPaddingDirectionEnum.PadLeft
                .PaddingCharacter = "0"c
                .PaddingPrefix = ""
                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "CUSTOMER_ID"
            End With
            _schema.Add(p32)

            p33 = New IntegerValuePropertyInfo()
            With p33
                .Name = "SolicitorSubCust"
                .ColumnName = "SOLICITOR_SUB_CUST"
                .Type = GetType(Integer)
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "Solicitor Sub Customer Id"
                .Description = "This value property displays the Solicitor Sub Customer Id."
                .IsValueType = True
                ' This is the only property in the schema given a sequence number. Unlike
                ' WalkerSubCustomerId, it also has no default and no range set.
                .PropertySequenceNumber = 999
                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "SUB_SEQUENCE"
            End With
            _schema.Add(p33)

            p34 = New BooleanValuePropertyInfo()
            With p34
                .Name = "ExistingPledgePaymentFlag"
                .ColumnName = "EXISTING_PLEDGE_PAYMENT_FLAG"
                .Type = GetType(Boolean)
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "Existing Pledge Payment"
                .Description = "This value property displays the Existing Pledge Payment flag."
                .IsValueType = True
                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "YES_NO"
            End With
            _schema.Add(p34)

            p35 = New DecimalValuePropertyInfo()
            With p35
                .Name = "TotalPledgeAmount"
                .ColumnName = "TOTAL_PLEDGE_AMOUNT"
                .Type = GetType(Decimal)
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "Total Pledge Amount"
                .Description = "This value property displays the Total Pledge Amount."
                .IsValueType = True
                .MinValue = 0
                ' Pledge totals are limited to 0 to 999999 and cannot be negative, a much narrower
                ' range than Amount.
                .MaxValue = 999999
                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "AMOUNT"
            End With
            _schema.Add(p35)

            p36 = New DecimalValuePropertyInfo()
            With p36
                .Name = "PledgePeriod"
                .ColumnName = "PLEDGE_PERIODS"
                ' The property is named PledgePeriod while its column is the plural
                ' PLEDGE_PERIODS. It is a Decimal from 0 to 999999.
                .Type = GetType(Decimal)
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "Pledge Period"
                .Description = "This value property displays the Pledge Period."
                .IsValueType = True
                .MinValue = 0
                .MaxValue = 999999
                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "numeric"
            End With
            _schema.Add(p36)

            p37 = New DateValuePropertyInfo()
            With p37
                .Name = "PledgeStartDate"
                .ColumnName = "PLEDGE_START_DATE"
                .Type = GetType(DateTime)
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "PledgeStartDate"
                .Description = "This value property displays the Pledge Start Date."
                .IsValueType = True
                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "datetime"
            End With
            _schema.Add(p37)

            p38 = New DateValuePropertyInfo()
            With p38
                .Name = "PledgeEndDate"
                .ColumnName = "PLEDGE_END_DATE"
                ' Neither pledge date has a default, and nothing in this schema ties the end date
                ' to the start date.
                .Type = GetType(DateTime)
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "Pledge End Date"
                .Description = "This value property displays the Pledge End Date."
                .IsValueType = True
                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "datetime"
            End With
            _schema.Add(p38)

            p39 = New StringValuePropertyInfo()
            With p39
                .Name = "OrderNumber"
                .ColumnName = "ORDER_NO"
                .Type = GetType(String)
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "Order Number"
                .Description = "This value property displays the Order Number."
                .IsValueType = True
                ' OrderNumber is a varchar of at most 12 characters and, like OrderLineNumber, is
                ' optional.
                .MaxLength = 12
                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "varchar"
            End With
            _schema.Add(p39)

            p40 = New DecimalValuePropertyInfo()
            With p40
                .Name = "OrderLineNumber"
                .ColumnName = "ORDER_LINE_NO"
                .Type = GetType(Decimal)
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "Order Line Number"
                .Description = "This value property displays the Order Line Number."
                .IsValueType = True
                .MinValue = 0
                ' OrderLineNumber allows three digits, 0 to 999, against the two digits, 0 to 99,
                ' of OnsiteOrderLineNumber, and it has no key position.
                .MaxValue = 999
                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "numeric"
            End With
            _schema.Add(p40)

            p41 = New StringValuePropertyInfo()
            With p41
                .Name = "OrderFailedReason"
                .ColumnName = "ORDER_FAILED_REASON"
                .Type = GetType(String)
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "Order Failed Reason"
                .Description = "This value property displays the Order Failed Reason."
                .IsValueType = True
                .MaxLength = 2000
                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "COMMENTS_LONG"
            End With
            _schema.Add(p41)

            p42 = New StringValuePropertyInfo()
            With p42
                .Name = "ProcessingComments"
                .ColumnName = "PROCESSING_COMMENTS"
                .Type = GetType(String)
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "Processiong Comments"
                .Description = "This value property displays the Processiong Comments."
                .IsValueType = True
                ' The length limit here is 9999999 characters, far above the 2000 allowed for
                ' OrderFailedReason.
                .MaxLength = 9999999
                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "COMMENTS_LONG"
            End With
            _schema.Add(p42)

            p43 = New LongValuePropertyInfo()
            With p43
                .Name = "TRSJobId"
                .ColumnName = "TRS_JOB_ID"
                .Type = GetType(Long)
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "TRS Job Id"
                .Description = "This value property displays the TRS Job Id."
                .IsValueType = True
                .MinValue = 0
                .MaxValue = 999999
                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "NUMERIC_ID"
            End With
            _schema.Add(p43)

            p44 = New BooleanValuePropertyInfo()
            With p44
                .Name = "ProcessedToProductionFlag"
                .ColumnName = "PROCESSED_TO_PRODUCTION_FLAG"
                .Type = GetType(Boolean)
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "Processed to Production Flag"
                .Description = "This value property displays the Processed to Production Flag."
                .IsValueType = True
                .DefaultValue = False
                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "YES_NO"
            End With
            _schema.Add(p44)

            p45 = New DateValuePropertyInfo()
            With p45
                ' ProcessedToProductionDate has no default while ProcessedToProductionFlag
                ' defaults to False. The schema sets no rule tying the date to the flag.
                .Name = "ProcessedToProductionDate"
                .ColumnName = "PROCESSED_TO_PRODUCTION_DATE"
                .Type = GetType(DateTime)
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "Processed to Production Date"
                .Description = "This value property displays the Processed to Production Date."
                .IsValueType = True
                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "datetime"
            End With
            _schema.Add(p45)

            p46 = New BooleanValuePropertyInfo()
            With p46
                .Name = "RecurringGiftFlag"
                .ColumnName = "RECURRING_GIFT_FLAG"
                .Type = GetType(Boolean)
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "Recurring Gift"
                .Description = "This value property identifies if the flag is a recurring gift or not."
                .IsValueType = True
                .DefaultValue = False
                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "YES_NO"
            End With
            _schema.Add(p46)

            p47 = New DateValuePropertyInfo()
            With p47
                ' Like the other optional dates, NextRecurringGiftDate has no default. The
                ' recurring-gift fields are RecurringGiftFlag, this date, GiftFrequencyCode and
                ' RecurringGiftStatusCode.
                .Name = "NextRecurringGiftDate"
                .ColumnName = "NEXT_RECURRING_GIFT_DATE"
                .Type = GetType(DateTime)
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "Next Recurring Gift Date"
                .Description = "This value property identifies the date when the processing date is set for the recurring gift."
                .IsValueType = True
                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "datetime"
            End With
            _schema.Add(p47)

            p48 = New CodePropertyInfo()
            With p48
                .Name = "LineStatusCode"
                .ColumnName = "LINE_STATUS_CODE"
                .IsValueType = True
                ' A code property holds an AppCode value from a lookup list. The CodeParameter
                ' entries added in each block name that list by Subsystem and Type.
                .PropertyType = Enumerations.PropertyTypeEnum.Code
                .Type = GetType(API.Core.AppCode)
                .Caption = "Line Status"
                .Description = "This code property displays the Line Status Code."
                ' Marked to load first from the database, as are ProcessingStatusCode,
                ' GiftFrequencyCode and RecurringGiftStatusCode. PledgePaymentFrequencyCode is the
                ' only code property here without this setting.
                .DatabaseFillPriority = Enumerations.DatabasePropertyLoadPriority.MustLoadFirst
                .IsRequired = True
                .AccessModifier = Enumerations.AccessModifiers.Public
                ' This lookup is given a Type only, with no Subsystem parameter. Every other code
                ' property in this schema also passes Subsystem "FND".
                .Parameters.Add(New Core.CodeParameter("Type", "LINE_STATUS", False))
            End With
            _schema.Add(p48)

            p49 = New CodePropertyInfo()
            With p49
                ' The code Type is PAYOUT_FREQUENCY, which is not derived from the property or
                ' column name, so the link to that list comes only from the parameter below.
                .Name = "PledgePaymentFrequencyCode"
                .ColumnName = "PLEDGE_PAYMENT_FREQUENCY_CODE"
                .IsValueType = True
                .PropertyType = Enumerations.PropertyTypeEnum.Code
                .Type = GetType(API.Core.AppCode)
                .Caption = "Pledge Payment Frequency"
                .Description = "This code property displays the Pledge Payment Frequency."
                .AccessModifier = Enumerations.AccessModifiers.Public
                .Parameters.Add(New Core.CodeParameter("Subsystem", "FND", False))
                .Parameters.Add(New Core.CodeParameter("Type", "PAYOUT_FREQUENCY", False))
            End With
            _schema.Add(p49)

            p50 = New CodePropertyInfo()
            With p50
                ' Processing status is required like LineStatusCode, but of the two only this one
                ' has a default.
                .Name = "ProcessingStatusCode"
                .ColumnName = "PROCESSING_STATUS_CODE"
                .IsValueType = True
                .PropertyType = Enumerations.PropertyTypeEnum.Code
                .Type = GetType(API.Core.AppCode)
                .Caption = "Processing Status Code"
                .Description = "This code property displays the Processing Status Code."
                .DatabaseFillPriority = Enumerations.DatabasePropertyLoadPriority.MustLoadFirst
                .IsRequired = True
                .AccessModifier = Enumerations.AccessModifiers.Public
                .Parameters.Add(New Core.CodeParameter("Subsystem", "FND", False))
                .Parameters.Add(New Core.CodeParameter("Type", "PROCESSING_STATUS", False))
                ' The default is the code value, not a caption. It belongs to the FND /
                ' PROCESSING_STATUS code list named by the parameters above, so it has to stay
                ' consistent with that list.
                .DefaultValue = "PENDING"
            End With
            _schema.Add(p50)

            p51 = New CodePropertyInfo()
            With p51
                ' Optional, with no default, and looked up in the FND GIFT_FREQUENCY list.
                .Name = "GiftFrequencyCode"
                .ColumnName = "GIFT_FREQUENCY_CODE"
                .IsValueType = True
                .PropertyType = Enumerations.PropertyTypeEnum.Code
                .Type = GetType(API.Core.AppCode)
                .Caption = "Gift Frequency"
                .Description = "This code property displays the Gift Frequency Code."
                .DatabaseFillPriority = Enumerations.DatabasePropertyLoadPriority.MustLoadFirst
                .AccessModifier = Enumerations.AccessModifiers.Public
                .Parameters.Add(New Core.CodeParameter("Subsystem", "FND", False))
                .Parameters.Add(New Core.CodeParameter("Type", "GIFT_FREQUENCY", False))
            End With
            _schema.Add(p51)

            p52 = New CodePropertyInfo()
            With p52
                ' Optional, with no default, and looked up in the FND RECURRING_GIFT_STATUS list.
                .Name = "RecurringGiftStatusCode"
                .ColumnName = "RECURRING_GIFT_STATUS_CODE"
                .IsValueType = True
                .PropertyType = Enumerations.PropertyTypeEnum.Code
                .Type = GetType(API.Core.AppCode)
                .Caption = "Recurring Gift Status"
                .Description = "This code property displays the Recurring Gift Status."
                .DatabaseFillPriority = Enumerations.DatabasePropertyLoadPriority.MustLoadFirst
                .AccessModifier = Enumerations.AccessModifiers.Public
                .Parameters.Add(New Core.CodeParameter("Subsystem", "FND", False))
                .Parameters.Add(New Core.CodeParameter("Type", "RECURRING_GIFT_STATUS", False))
            End With
            _schema.Add(p52)

            p53 = New ListPropertyInfo()
            With p53
                ' List properties have no ColumnName. Each reaches its target through
                ' RelationshipPair entries: the first argument is a property of this item and the
                ' second a property of the target, as the Solicitor pairs show with
                ' SolicitorMastCust and MasterCustomerId.
                .Name = "ProductInfo"
                ' Type is the single item interface IProduct, and TargetCollectionInterface is the
                ' collection interface IProducts. MinOccurs and MaxOccurs bound how many targets
                ' may be related.
                .Type = GetType(CALNENIX.API.ProductInfo.IProduct)
                .PropertyType = Enumerations.PropertyTypeEnum.List
                .Caption = "Product Info"
                .Description = "This list property displays the product information."
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.ProductInfo.IProducts)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 1
                ' This links to at most one product, or none, through ProductId. Child propagation
                ' is set on the pair, and the relationship is bidirectional.
                .Relationship.Add(New RelationshipPair("ProductId", "ProductId", True, Enumerations.ValuePropogationFlags.Child))
                .Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.Bidirectional
                .AccessModifier = Enumerations.AccessModifiers.Public
            End With
            _schema.Add(p53)

            p54 = New ListPropertyInfo
            With p54
                .Name = "OrderMasterAsync"
                ' The parent link uses the master interfaces from the same OrderInfo namespace as
                ' this collection.
                .Type = GetType(CALNENIX.API.OrderInfo.IOrderMasterAsync)
                .PropertyType = Enumerations.PropertyTypeEnum.List
                .Caption = "Order Master Async"
                .Description = "This list property displays the Order Master Async information."
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.OrderInfo.IOrderMasterAsyncs)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 1
                ' At most one parent master is linked, through OrderMasterAsyncId, the same column
                ' that is key position 1 and read-only on update.
                .Relationship.Add(New RelationshipPair("OrderMasterAsyncId", "OrderMasterAsyncId", True, Enumerations.ValuePropogationFlags.Child))
                .Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.Bidirectional
                .AccessModifier = Enumerations.AccessModifiers.Public
            End With
            _schema.Add(p54)

            p55 = New ListPropertyInfo()
            With p55
                .Name = "Solicitor"
                ' Solicitor targets customer interfaces from the CustomerInfo namespace, so this
                ' schema refers to types outside OrderInfo.
                .Type = GetType(CALNENIX.API.CustomerInfo.ICustomer)
                .PropertyType = Enumerations.PropertyTypeEnum.List
                .Caption = "Solicitor"
                .Description = "This list property displays the solicitor information."
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.CustomerInfo.ICustomers)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 1
                ' The solicitor is found by two pairs, and both must match: the master id maps to
                ' MasterCustomerId and the sub id maps to SubCustomerId. Changing one column
                ' without the other links to a different customer or to none.
                .Relationship.Add(New RelationshipPair("SolicitorMastCust", "MasterCustomerId", True, Enumerations.ValuePropogationFlags.Child))
                .Relationship.Add(New RelationshipPair("SolicitorSubCust", "SubCustomerId", True, Enumerations.ValuePropogationFlags.Child))
                .Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.Bidirectional
                .AccessModifier = Enumerations.AccessModifiers.Public
            End With
            _schema.Add(p55)

            p56 = New StringValuePropertyInfo()
            With p56
                ' No ColumnName is set, so this property and the three after it have no column in
                ' ORDER_DETAIL_ASYNC. Their values are not read from or written to the table
                ' through this mapping.
                .Name = "CampaignDescription"
                .Type = GetType(String)
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "Campaign"
                .Description = "This transient property displays the Campaign Description."
                .IsValueType = True
                .AccessModifier = Enumerations.AccessModifiers.Public
            End With
            _schema.Add(p56)

            p57 = New StringValuePropertyInfo()
            With p57
                ' Transient like CampaignDescription, with no column, no length limit and no
                ' TypeRef.
                .Name = "FundDescription"
                .Type = GetType(String)
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "Fund"
                .Description = "This transient property displays the Fund Description."
                .IsValueType = True
                .AccessModifier = Enumerations.AccessModifiers.Public
            End With
            _schema.Add(p57)

            p58 = New StringValuePropertyInfo()
            With p58
                ' Same shape as the two before it. It has no column, and its caption matches the
                ' caption of its code field, here Appeal.
                .Name = "AppealDescription"
                .Type = GetType(String)
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "Appeal"
                .Description = "This transient property displays the Appeal Description."
                .IsValueType = True
                .AccessModifier = Enumerations.AccessModifiers.Public
            End With
            _schema.Add(p58)

            p59 = New ObjectValuePropertyInfo()
            With p59
                ' Unlike the Code properties, this is an ObjectValuePropertyInfo with PropertyType
                ' Value and no Parameters, so no lookup list is named for it here.
                .Name = "ProcessingStatusList"
                ' This property holds a whole code list object rather than a single code value. It
                ' has no column mapping.
                .Type = GetType(API.Core.CodeList)
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "Processing Status List"
                .Description = "This transient property displays the Processing Status List."
                .IsValueType = True
                .AccessModifier = Enumerations.AccessModifiers.Public
            End With
            _schema.Add(p59)

            ' The schema is registered only after all properties have been added, so it is
            ' complete when others read it.
            Schemas.Add(_schema)
        End Sub

#End Region

#Region "Property Descriptors"

        ''' <summary>
        ''' Shared, so binding code can get descriptors without creating a collection. The item type
        ''' is resolved through the same interface map InitializeClass uses, and it is resolved
        ''' again on every call because nothing is cached here.
        ''' </summary>
        Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
            Dim method As System.Reflection.MethodInfo
            ' If the map returns Nothing for the interface, the GetMethod call on itemType throws
            ' NullReferenceException.
            Dim itemType As System.Type = CALNENIX.Global.App.GetAPITypeForInterface(GetType(CALNENIX.API.OrderInfo.IOrderDetailAsync))
            ' GetMethod by name alone finds one public static method, including inherited ones
            ' through FlattenHierarchy. The item type should therefore expose at most one public
            ' static method with this name, or the lookup is ambiguous. The method is invoked with
            ' no target and no arguments, so it must be static and parameterless.
            method = itemType.GetMethod("PropertyDescriptors", System.Reflection.BindingFlags.Static Or System.Reflection.BindingFlags.Public Or System.Reflection.BindingFlags.FlattenHierarchy)
            If method Is Nothing Then
                ' When the item type defines no such method, the descriptors come from ordinary
                ' reflection over the item type's properties.
                Return System.ComponentModel.TypeDescriptor.GetProperties(itemType)
            End If
            ' Invoke with no target and no arguments runs the static method. Its result is cast to
            ' PropertyDescriptorCollection, so a same-named method returning another type makes
            ' CType throw. Any exception thrown inside the method surfaces wrapped in
            ' TargetInvocationException.
            Return CType(method.Invoke(Nothing, Nothing), System.ComponentModel.PropertyDescriptorCollection)
        End Function

#End Region

    End Class
End Namespace
