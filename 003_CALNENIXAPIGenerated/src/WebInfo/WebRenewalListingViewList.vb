' Defines a typed collection of web renewal listing view objects on top of
' BusinessObjectCollection, converting between IWebRenewalListingView and IBusinessObject at each
' public member. InitializeClass records the list and item interfaces and asks App for the
' concrete types that implement them. InitializeSchema then builds one schema that maps item
' properties to columns of a database view, keyed by order number and order line number, with a
' child list of order masters linked by OrderNumber. Fill narrows loading to one order line by
' rebuilding the filter before calling the base Fill. The shared PropertyDescriptors function
' resolves the item type the same way InitializeClass does and lets that type supply its own
' descriptors.
Option Explicit On
Option Infer Off
Option Strict On


Imports System.Runtime.Serialization
Imports System.ComponentModel
Imports System.Reflection

Imports CALNENIX.API.Core
Imports CALNENIX.Enumerations
Imports CALNENIX.Rules
Imports CALNENIX.API.Validation
Imports CALNENIX.API.Data
Imports CALNENIX.Shared
Imports CALNENIX.API.WebInfo

Namespace WebInfo


    ''' <summary>
    ''' A collection of Web Renewals View objects
    ''' </summary>
    <Serializable()> _
    <ListBindable(True), Bindable(True)> _
    <Description("A collection of Web Renewals View objects")> _
    Public Class WebRenewalListingViewList
           Inherits BusinessObjectCollection
        Implements IWebRenewalListingViewList

#Region "Constructors"

        ''' <summary>
        ''' Create a new instance of the WebRenewalListingViewList object
        ''' </summary>
        ''' <remarks>
        ''' Use this constructor to create new instance of WebRenewalListingViewList 
        ''' </remarks>
        Public Sub New()
            ' All setup is handed to the base; no name is passed, so InitializeClass assigns the
            ' default list name because Name is empty.
            MyBase.new()
        End Sub

        ''' <summary>
        ''' Create a new instance of the WebRenewalListingViewList object
        ''' </summary>
        ''' <remarks>
        ''' Use this overload to create new instance of a WebRenewalListingViewList  
        ''' providing member values for parent compound unique keys
        ''' </remarks>
        ''' <param name="OrgId">WebRenewalListingView.OrganizationId value</param>
        ''' <param name="OrgUnitId">WebRenewalListingView.OrganizationUnitId value</param>
        Public Sub New(ByVal OrgId As String, OrgUnitId As String)
            ' The organization and unit identifiers are passed to the base unchanged; OrgUnitId
            ' has no ByVal keyword, but Visual Basic passes by value by default.
            MyBase.new(OrgId, OrgUnitId)
        End Sub

        ''' <summary>
        ''' Create a new instance of the WebRenewalListingViewList object
        ''' </summary>
        ''' <remarks>
        ''' Used internally by the business objects code library during hierarchical instantiation.
        ''' Use this overload to create new instance of WebRenewalListingViewList 
        ''' </remarks>
        ''' <param name="Name">WebRenewalListingViewList List Name</param>
        ''' <param name="ParentObject">Parent object of WebRenewalListingViewList List</param>
        Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
            ' A non-empty Name given here is kept, because InitializeClass only assigns the
            ' default name when Name has length zero.
            MyBase.new(Name, ParentObject)
        End Sub

        ''' <summary>
        ''' This is the deserialization constructor shape .NET uses for ISerializable types;
        ''' restoring state is left entirely to the base.
        ''' </summary>
        Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
            MyBase.New(info, context)
        End Sub

        Protected Overrides Sub InitializeClass()
            ' Only an empty name is replaced, so a name supplied through the named-parent
            ' constructor survives; Name must not be Nothing here because its Length is read.
            If Me.Name.Length = 0 Then Me.Name = "WebRenewalListingViewList"
            Me.CALNENIXNamespace = NamespaceEnum.WebInfo
            ' The interfaces are stored and the concrete types are looked up through App, so the
            ' list and its items are whatever classes App maps to these interfaces.
            Me._ListInterface = GetType(IWebRenewalListingViewList)
            Me._ListType = App.GetAPITypeForInterface(Me._ListInterface)
            Me._ItemInterface = GetType(CALNENIX.API.WebInfo.IWebRenewalListingView)
            Me._ItemType = App.GetAPITypeForInterface(Me._ItemInterface)
        End Sub

#End Region

#Region "Properties and Methods"

        ''' <summary>
        ''' Shadows hides the untyped base Item, so callers holding this class get
        ''' IWebRenewalListingView directly, while callers using the base type still reach the base
        ''' indexer.
        ''' </summary>
        Public Shadows ReadOnly Property Item(ByVal nIndex As Integer) As IWebRenewalListingView
            Get
                ' retrieves the item at the specified index nIndex
                If nIndex < 0 Or nIndex >= Me.Items.Count Then
                    ' An out-of-range index returns Nothing instead of throwing; with three items,
                    ' indexes -1 and 3 both give Nothing while 0 to 2 return items.
                    Return Nothing
                Else
                    ' The cast throws InvalidCastException if a stored object does not implement
                    ' IWebRenewalListingView.
                    Return CType(MyBase.Item(nIndex), IWebRenewalListingView)
                End If
            End Get
        End Property

        ''' <summary>
        ''' Loads only the rows for one order line, matching the two key properties declared in the
        ''' schema (KeyPosition 1 and 2).
        ''' </summary>
        Public Overridable Overloads Sub Fill( _
            ByVal OrderNumber As String, _
            ByVal OrderLineNumber As Decimal)

            ' Reset must come first so criteria from an earlier Fill are cleared instead of added
            ' to.
            Me.Filter.Reset()
            Me.Filter.Add("OrderNumber", OrderNumber)
            ' Filter values are strings, so the decimal line number goes through CStr, which
            ' formats with the current culture; a whole value such as 2 becomes "2".
            Me.Filter.Add("OrderLineNumber", CStr(OrderLineNumber))
            ' The parameterless base Fill does the loading and relies on the filter entries just
            ' set.
            Me.Fill()
        End Sub

        ''' <summary>
        ''' The returned index is Count - 1 after the base Add, which matches the new item's
        ''' position only when the base appends at the end; adding to a list of four returns 3.
        ''' </summary>
        Public Function Add(ByVal Item As IWebRenewalListingView) As Integer
            ' Add the item to the collection
            MyBase.Add(CType(Item, IBusinessObject))
            Return Me.Count - 1
        End Function

        ''' <summary>
        ''' Overloads the base AddNew only to cast the returned object to the item interface.
        ''' </summary>
        Public Overloads Function AddNew() As IWebRenewalListingView
            Return CType(MyBase.AddNew(), IWebRenewalListingView)
        End Function

        ''' <summary>
        ''' The item comes from BaseCreateNew and is flagged as new before it is returned; unlike
        ''' Add, this method does not call Add on the collection itself.
        ''' </summary>
        Public Shadows Function CreateNew() As IWebRenewalListingView
            Dim NewItem As IBusinessObject = MyBase.BaseCreateNew()
            ' IsNewObjectFlag is set to True before the item reaches the caller.
            NewItem.IsNewObjectFlag = True
            Return CType(NewItem, IWebRenewalListingView)
        End Function

        ''' <summary>
        ''' Shadows the base Remove so callers pass the typed interface; the item is cast to
        ''' IBusinessObject and removed by the base.
        ''' </summary>
        Public Shadows Sub Remove(ByVal Item As IWebRenewalListingView)
            MyBase.Remove(CType(Item, IBusinessObject))
        End Sub

#End Region

#Region "Schema"

        ''' <summary>
        ''' Builds one schema describing each item property, its column, limits and formatting, then
        ''' registers it on the collection. It reads _ListInterface, so InitializeClass must have
        ''' run first, or FullName would be read from Nothing and throw.
        ''' </summary>
        Protected Overrides Sub InitializeSchema()

            Dim Schema As ISchema
            Dim ValuePropertyInfo As ValuePropertyInfo
            Dim ListPropertyInfo As ListPropertyInfo

            Schema = New CALNENIX.API.Core.Schema
            Schema.Name = Me._ListInterface.FullName
            Schema.ItemCaption = "Web Membership Renewals View"
            ' The items map onto a database view, not a table, as DatabaseObjectType states.
            Schema.TableName = "WEB_RENEWALLIsting_VW"
            Schema.DatabaseObjectType = DatabaseObjectTypeEnum.View

            ' Each property block creates a new info object before it is filled and added, so
            ' every schema entry is a separate instance even though one variable is reused.
            ValuePropertyInfo = New StringValuePropertyInfo
            With CType(ValuePropertyInfo, StringValuePropertyInfo)
                .Name = "OrganizationId"
                .ColumnName = "org_id"
                .Type = GetType(System.String)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Organization Id"
                .Description = "Organization Id"
                .IsValueType = True
                .IsRequired = True
                .MaxLength = 8
                ' Organization and unit identifiers are limited to 8 characters and set to upper
                ' case.
                .Capitalization = CapitalizationRuleEnum.Uppercase
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "ORG"
            End With
            Schema.Add(ValuePropertyInfo)

            ValuePropertyInfo = New StringValuePropertyInfo
            With CType(ValuePropertyInfo, StringValuePropertyInfo)
                .Name = "OrganizationUnitId"
                .ColumnName = "org_unit_id"
                .Type = GetType(System.String)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Organization Unit Id"
                .Description = "Organization Unit Id"
                .IsValueType = True
                .IsRequired = True
                .MaxLength = 8
                .Capitalization = CapitalizationRuleEnum.Uppercase
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "ORG"
            End With
            Schema.Add(ValuePropertyInfo)

            ValuePropertyInfo = New StringValuePropertyInfo
            With CType(ValuePropertyInfo, StringValuePropertyInfo)
                .Name = "OrderNumber"
                .ColumnName = "order_no"
                .Type = GetType(System.String)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Order Number"
                .Description = "Order Number"
                .IsValueType = True
                .IsRequired = True
                ' KeyPosition 1 and 2 make order number and order line number the compound key,
                ' the same pair that Fill filters on.
                .KeyPosition = 1
                .MaxLength = 10
                ' Order numbers are configured for left padding with "0" up to 10 characters and
                ' carry a PaddingPrefix of "1"; the customer ID fields below use the same padding
                ' with an empty prefix.
                .PaddingDirection = StringPaddingDirectionEnum.Left
                .PaddingCharacter = "0"c
                .PaddingPrefix = "1"
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "ORDER_NO"
            End With
            Schema.Add(ValuePropertyInfo)

            ValuePropertyInfo = New DecimalValuePropertyInfo
            With CType(ValuePropertyInfo, DecimalValuePropertyInfo)
                .Name = "OrderLineNumber"
                .ColumnName = "order_line_no"
                .Type = GetType(System.Decimal)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Order Line Number"
                .Description = "Order Line Number"
                .IsValueType = True
                .IsRequired = True
                .KeyPosition = 2
                ' Fix truncates toward zero, which leaves whole literals unchanged, so the line
                ' number range is -999 to 999.
                .MinValue = CType(Fix(-999), System.Decimal)
                .MaxValue = CType(Fix(999), System.Decimal)
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "numeric"
            End With
            Schema.Add(ValuePropertyInfo)

            ValuePropertyInfo = New StringValuePropertyInfo
            With CType(ValuePropertyInfo, StringValuePropertyInfo)
                .Name = "Description"
                .ColumnName = "Description"
                .Type = GetType(System.String)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Description"
                .Description = "Description"
                .IsValueType = True
                .IsRequired = True
                .MaxLength = 100
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "COMMENTS_SHORT"
            End With
            Schema.Add(ValuePropertyInfo)

            ValuePropertyInfo = New LongValuePropertyInfo
            With CType(ValuePropertyInfo, LongValuePropertyInfo)
                .Name = "OrderQuantity"
                .ColumnName = "order_qty"
                .Type = GetType(System.Int64)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Order Quantity"
                .Description = "Order Quantity"
                .IsValueType = True
                .IsRequired = True
                ' 9999999999 is too large for Integer, so the literal is typed Long and Fix
                ' returns Long; the range of ±9,999,999,999 fits in Int64.
                .MinValue = CType(Fix(-9999999999), System.Int64)
                .MaxValue = CType(Fix(9999999999), System.Int64)
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "QUANTITY"
            End With
            Schema.Add(ValuePropertyInfo)

            ValuePropertyInfo = New DecimalValuePropertyInfo
            With CType(ValuePropertyInfo, DecimalValuePropertyInfo)
                .Name = "BaseAmount"
                .ColumnName = "base_amount"
                .Type = GetType(System.Decimal)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Base Amount"
                .Description = "Base Amount"
                .IsValueType = True
                ' BaseAmount is not marked IsRequired, unlike the properties above it, and is
                ' limited to -99999 to 99999.
                .MinValue = CType(Fix(-99999), System.Decimal)
                .MaxValue = CType(Fix(99999), System.Decimal)
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "numeric"
            End With
            Schema.Add(ValuePropertyInfo)

            ValuePropertyInfo = New StringValuePropertyInfo
            With CType(ValuePropertyInfo, StringValuePropertyInfo)
                .Name = "BillMasterCustomerID"
                .ColumnName = "BILL_Master_CUSTOMER_id"
                .Type = GetType(System.String)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "BillMasterCustomerID"
                .Description = "BillMasterCustomerID"
                .IsValueType = True
                .IsRequired = True
                ' The maximum length comes from a runtime parameter read when the schema is built;
                ' CInt throws OverflowException if that value does not fit in Integer.
                .MaxLength = CInt(App.ApplicationRuntimeParameters.CustomerIDLength)
                .Capitalization = CapitalizationRuleEnum.Uppercase
                .PaddingDirection = StringPaddingDirectionEnum.Left
                .PaddingCharacter = "0"c
                .PaddingPrefix = ""
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "CUSTOMER_ID"
            End With
            Schema.Add(ValuePropertyInfo)

            ValuePropertyInfo = New StringValuePropertyInfo
            With CType(ValuePropertyInfo, StringValuePropertyInfo)
                .Name = "ShipMasterCustomerID"
                .ColumnName = "SHIP_master_CUSTOMER_ID"
                .Type = GetType(System.String)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "ShipMasterCustomerID"
                .Description = "ShipMasterCustomerID"
                .IsValueType = True
                .IsRequired = True
                .MaxLength = CInt(App.ApplicationRuntimeParameters.CustomerIDLength)
                .Capitalization = CapitalizationRuleEnum.Uppercase
                .PaddingDirection = StringPaddingDirectionEnum.Left
                .PaddingCharacter = "0"c
                .PaddingPrefix = ""
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "CUSTOMER_ID"
            End With
            Schema.Add(ValuePropertyInfo)

            ValuePropertyInfo = New StringValuePropertyInfo
            With CType(ValuePropertyInfo, StringValuePropertyInfo)
                .Name = "CurrencyCode"
                .ColumnName = "currency_code"
                .Type = GetType(System.String)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Currency Code"
                .Description = "Currency Code"
                .IsValueType = True
                ' CurrencyCode is optional (no IsRequired) and limited to 6 characters.
                .MaxLength = 6
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "CURRENCY"
            End With
            Schema.Add(ValuePropertyInfo)

            ValuePropertyInfo = New IntegerValuePropertyInfo
            With CType(ValuePropertyInfo, IntegerValuePropertyInfo)
                .Name = "BillSubCustomerID"
                .ColumnName = "bill_sub_customer_id"
                .Type = GetType(System.Int32)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "BillSubCustomerID"
                .Description = "BillSubCustomerID"
                .IsValueType = True
                .IsRequired = True
                ' The literals are already Integer, so no Fix is needed; sub-customer IDs range
                ' from -999 to 999.
                .MinValue = CType(-999, System.Int32)
                .MaxValue = CType(999, System.Int32)
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "SUB_SEQUENCE"
            End With
            Schema.Add(ValuePropertyInfo)

            ValuePropertyInfo = New IntegerValuePropertyInfo
            With CType(ValuePropertyInfo, IntegerValuePropertyInfo)
                .Name = "ShipSubCustomerID"
                .ColumnName = "Ship_Sub_Customer_ID"
                .Type = GetType(System.Int32)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "ShipSubCustomerID"
                .Description = "ShipSubCustomerID"
                .IsValueType = True
                .IsRequired = True
                .MinValue = CType(-999, System.Int32)
                .MaxValue = CType(999, System.Int32)
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "SUB_SEQUENCE"
            End With
            Schema.Add(ValuePropertyInfo)

            ValuePropertyInfo = New DecimalValuePropertyInfo
            With CType(ValuePropertyInfo, DecimalValuePropertyInfo)
                .Name = "ActualAmount"
                .ColumnName = "actual_amount"
                .Type = GetType(System.Decimal)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Actual Amount"
                .Description = ""
                .IsValueType = True
                ' ActualAmount is the only property in this schema given a DatabaseFillPriority,
                ' set here to OptionalFill; it also carries no range limits.
                .DatabaseFillPriority = CALNENIX.Enumerations.DatabasePropertyLoadPriority.OptionalFill
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "decimal"
            End With
            Schema.Add(ValuePropertyInfo)

            ValuePropertyInfo = New DateValuePropertyInfo
            With CType(ValuePropertyInfo, DateValuePropertyInfo)
                .Name = "OrderDate"
                .ColumnName = "ORDER_DATE"
                .Type = GetType(System.DateTime)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Order Date"
                .Description = "Order Date"
                .IsValueType = True
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "datetime"
            End With
            Schema.Add(ValuePropertyInfo)

            ValuePropertyInfo = New StringValuePropertyInfo
            With CType(ValuePropertyInfo, StringValuePropertyInfo)
                .Name = "Subsystem"
                .ColumnName = "SUBSYSTEM"
                .Type = GetType(System.String)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Subsystem"
                .Description = "Returns the Subsystem for the Order line"
                .IsValueType = True
                .IsRequired = True
                .MaxLength = 4
                .Capitalization = CapitalizationRuleEnum.Uppercase
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "SUBSYSTEM_CODE"
            End With
            Schema.Add(ValuePropertyInfo)

            ValuePropertyInfo = New LongValuePropertyInfo
            With CType(ValuePropertyInfo, LongValuePropertyInfo)
                .Name = "ProductId"
                .ColumnName = "PRODUCT_ID"
                .Type = GetType(System.Int64)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Product Id"
                .Description = "Returns the Product Id for the Order line"
                .IsValueType = True
                .IsRequired = True
                ' Product IDs range over ±999,999,999,999, which needs Int64.
                .MinValue = CType(Fix(-999999999999), System.Int64)
                .MaxValue = CType(Fix(999999999999), System.Int64)
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "SUBSYSTEM_CODE"
            End With
            Schema.Add(ValuePropertyInfo)

            ' Declares a child list of order masters instead of a column value; it has no
            ' ColumnName and IsValueType is False.
            ListPropertyInfo = New ListPropertyInfo
            With CType(ListPropertyInfo, ListPropertyInfo)
                .Name = "OrderMasterInfo"
                .Type = GetType(Global.CALNENIX.API.OrderInfo.IOrderMasters)
                .PropertyType = PropertyTypeEnum.ChildList
                .Caption = "OrderMasterInfo"
                .Description = ""
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(Global.CALNENIX.API.OrderInfo.IOrderMasters)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 0
                ' The relationship links OrderNumber to OrderNumber alone, flagged True and with
                ' Child propagation; OrderLineNumber takes no part in the link.
                .Relationship.Add( _
                    New RelationshipPair _
                        ("OrderNumber", _
                         "OrderNumber", _
                         True, _
                         ValuePropogationFlags.Child))
                ' MinOccurs and MaxOccurs are both 0, and the relationship type is OneToOneorMany.
                .Relationship.RelationshipType = RelationshipTypeEnum.OneToOneorMany
                .AccessModifier = AccessModifiers.Public
            End With
            Schema.Add(ListPropertyInfo)

            ' CurrencySymbol and CurrencyPrecision are the only data properties here with no
            ' ColumnName; CurrencyPrecision is typed String.
            ValuePropertyInfo = New StringValuePropertyInfo
            With CType(ValuePropertyInfo, StringValuePropertyInfo)
                .Name = "CurrencySymbol"
                .Type = GetType(System.String)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "CurrencySymbol"
                .Description = ""
                .IsValueType = True
                .AccessModifier = AccessModifiers.Public
            End With
            Schema.Add(ValuePropertyInfo)

            ValuePropertyInfo = New StringValuePropertyInfo
            With CType(ValuePropertyInfo, StringValuePropertyInfo)
                .Name = "CurrencyPrecision"
                .Type = GetType(System.String)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "CurrencyPrecision"
                .Description = ""
                .IsValueType = True
                .AccessModifier = AccessModifiers.Public
            End With
            Schema.Add(ValuePropertyInfo)

            ' The schema is registered only after every property has been added, and it is the
            ' only schema this collection adds.
            Me.Schemas.Add(Schema)

        End Sub

#End Region

#Region "Factory Methods"

        ''' <summary>
        ''' Lets binding code get item property descriptors without an instance. It resolves the
        ''' concrete item type through App, as InitializeClass does, and prefers a public static
        ''' PropertyDescriptors method on that type, including inherited statics because of
        ''' FlattenHierarchy.
        ''' </summary>
        Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection

            Dim ItemType As Type
            Dim method As MethodInfo

            ItemType = App.GetAPITypeForInterface(GetType(IWebRenewalListingView))
            ' GetMethod throws AmbiguousMatchException if more than one public static method with
            ' this name matches.
            method = ItemType.GetMethod("PropertyDescriptors", BindingFlags.Static Or BindingFlags.Public Or BindingFlags.FlattenHierarchy)
            If method Is Nothing Then
                ' With no such method, the descriptors come from TypeDescriptor reflecting over
                ' the item type.
                Return TypeDescriptor.GetProperties(ItemType)
            Else
                ' The static method is invoked with no target and no arguments, and its result is
                ' cast to PropertyDescriptorCollection.
                Return CType(method.Invoke(Nothing, Nothing), PropertyDescriptorCollection)
            End If

        End Function

#End Region

    End Class

End Namespace
