' Defines the collection of fundraising detail rows attached to order lines and stored in the
' ORDER_FND_DETAIL table, built on the shared BusinessObjectCollection base. InitializeClass sets
' the collection name and resolves the list and item interfaces to concrete types through App.
' InitializeSchema, which reads the list interface that InitializeClass stores, then describes
' each column with its bounds, padding, casing and code list, the related customer, order,
' auction, plan and matched-gift lists, and several column-less values, and registers the finished
' schema last. Fill narrows the shared Filter to one order and line before loading. The typed
' Item, Add, AddNew, CreateNew and Remove members wrap base calls with casts to the item
' interface, and the Shared PropertyDescriptors finds binding descriptors for the item type
' through reflection.
Option Explicit On
Option Strict On

Imports CALNENIX.API.Core
Imports CALNENIX.API.OrderInfo
Imports CALNENIX.API.CustomerInfo
Imports CALNENIX.API.FundRaisingInfo
Imports CALNENIX.Enumerations

Namespace OrderInfo

    ''' <summary>
    ''' A collection of OrderFundRaisingDetail objects.
    ''' </summary>
    <Serializable(),
     System.ComponentModel.ListBindable(True),
     System.ComponentModel.Description("A collection of OrderFundRaisingDetail objects."), System.ComponentModel.Bindable(True)>
    Public Class OrderFundRaisingDetails
        Inherits BusinessObjectCollection
        Implements IOrderFundRaisingDetails

#Region "Constructors"

        ''' <summary>
        ''' Used to instantiate a new top level collection.
        ''' </summary>
        Public Sub New()
            ' No organization or unit IDs are given here, so the base constructor decides what
            ' they hold. This class never calls InitializeClass or InitializeSchema itself, so the
            ' name, the resolved types and the schema depend on those overrides being invoked from
            ' outside this class, such as from the base.
            MyBase.New()
        End Sub

        ''' <summary>
        ''' Used to instantiate a new top level collection.
        ''' </summary>
        Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
            ' Both IDs go to the base unchanged. This class neither checks nor stores them, so any
            ' rule about empty or Nothing values belongs to the base constructor.
            MyBase.New(OrgId, OrgUnitId)
        End Sub

        ''' <summary>
        ''' Used to instantiate a new child collection.
        ''' </summary>
        Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
            ' The name given here survives InitializeClass, which applies the default name only
            ' when Name is empty.
            MyBase.New(Name, ParentObject)
        End Sub

        ''' <summary>
        ''' Used to instantiate a new collection during deserialization [Do Not Use!].
        ''' </summary>
        Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            ' The runtime calls this constructor when a serialized instance is read back. It
            ' passes the stored SerializationInfo straight to the base class.
            MyBase.New(info, context)
        End Sub

#End Region

#Region "Class Identifiers and Behavior Flags"

        ''' <summary>
        ''' Sets class identifier variables to their initial values.
        ''' </summary>
        Protected Overrides Sub InitializeClass()
            ' A name passed in through the child-collection constructor is kept. The default name
            ' is applied only when Name is empty.
            If Name.Length = 0 Then
                ' The default matches the class name. A collection built through either top-level
                ' constructor normally arrives here with an empty Name and takes this value, while
                ' a child collection keeps the name its parent gave it.
                Name = "OrderFundRaisingDetails"
            End If
            ' Tags the collection with the OrderInfo member of NamespaceEnum, which matches the
            ' OrderInfo namespace this class is declared in.
            CALNENIXNamespace = NamespaceEnum.OrderInfo
            ' Both the list and item interfaces are resolved to concrete types through App, so the
            ' types used at run time can differ from the generated classes. The item type found
            ' here is what CreateNew and AddNew are expected to produce.
            _ListInterface = GetType(IOrderFundRaisingDetails)
            ' _ListType holds whatever concrete type App has registered for
            ' IOrderFundRaisingDetails. That type need not be this class if a replacement is
            ' registered for the interface.
            _ListType = App.GetAPITypeForInterface(_ListInterface)
            _ItemInterface = GetType(IOrderFundRaisingDetail)
            ' PropertyDescriptors repeats this same interface-to-type lookup on its own. Because
            ' it is Shared, it cannot read the instance field _ItemType set here.
            _ItemType = App.GetAPITypeForInterface(_ItemInterface)
        End Sub

#End Region

#Region "Properties"

        ''' <summary>
        ''' Returns Nothing for any index outside 0 to Count - 1 instead of throwing, so callers
        ''' must test the result. With three items, Item(3) and Item(-1) both give Nothing.
        ''' </summary>
        Public Overloads ReadOnly Property Item(ByVal nIndex As Integer) As IOrderFundRaisingDetail Implements IOrderFundRaisingDetails.Item
            Get
                ' Uses And, not AndAlso, so both comparisons always run. That is harmless here
                ' because neither has side effects.
                If nIndex >= 0 And nIndex < Items.Count Then
                    ' The element from the base indexer is cast to the item interface. A stored
                    ' element that does not implement IOrderFundRaisingDetail makes this CType
                    ' throw InvalidCastException instead of returning Nothing, so only the index
                    ' is guarded and the element type is not.
                    Return CType(MyBase.Item(nIndex), IOrderFundRaisingDetail)
                End If
                ' With an empty collection every index ends up here, Item(0) included, so a caller
                ' looping from 0 to Count - 1 never reaches this line, but a caller guessing
                ' indexes does.
                Return Nothing
            End Get
        End Property

#End Region

#Region "Public Methods"

        ''' <summary>
        ''' Loads only the rows whose two key properties equal the given order number and line.
        ''' OrderNumber goes into the filter exactly as passed: this method applies none of the left
        ''' padding, pad character or prefix that InitializeSchema declares for that property.
        ''' </summary>
        Public Overridable Overloads Sub Fill(ByVal OrderNumber As String, ByVal OrderLineNumber As Integer) Implements IOrderFundRaisingDetails.Fill
            ' Reset comes first so criteria left from an earlier Fill cannot narrow this load.
            ' Without it, a second call could match no rows.
            Filter.Reset()
            ' The filter keys are schema property names, the same strings set as Name in
            ' InitializeSchema, not the column names ORDER_NO and ORDER_LINE_NO. If either schema
            ' Name is renamed, these strings must change with it, or the filter names a property
            ' the schema no longer has.
            Filter.Add("OrderNumber", OrderNumber)
            Filter.Add("OrderLineNumber", CStr(OrderLineNumber))
            ' This class declares no parameterless Fill, so this call goes to the inherited
            ' overload. That overload performs the load under the two criteria just added to
            ' Filter.
            Fill()
        End Sub

        ''' <summary>
        ''' The argument is cast to IBusinessObject at run time. An object that implements
        ''' IOrderFundRaisingDetail but not IBusinessObject makes CType throw InvalidCastException
        ''' before anything reaches the base Add. A Nothing argument passes the cast unchanged.
        ''' </summary>
        Public Overloads Function Add(ByVal Item As IOrderFundRaisingDetail) As Integer Implements IOrderFundRaisingDetails.Add
            ' Called as a statement, so any value the base Add might return is dropped. The
            ' position reported to the caller is worked out from Count on the next line instead.
            MyBase.Add(CType(Item, IBusinessObject))
            ' The returned index is Count - 1. This assumes MyBase.Add appends at the end: adding
            ' to an empty collection returns 0, and adding to one with four items returns 4.
            Return Count - 1
        End Function

        ''' <summary>
        ''' Goes through the base AddNew rather than BaseCreateNew. Unlike CreateNew, this class
        ''' does not set IsNewObjectFlag on the result, so any marking of the new item is left to
        ''' the base.
        ''' </summary>
        Public Overloads Function AddNew() As IOrderFundRaisingDetail Implements IOrderFundRaisingDetails.AddNew
            ' The base AddNew result is cast to the item interface. The cast throws
            ' InvalidCastException if the concrete type registered for IOrderFundRaisingDetail
            ' does not implement it.
            Return CType(MyBase.AddNew(), IOrderFundRaisingDetail)
        End Function

        ''' <summary>
        ''' Builds one item through BaseCreateNew, marks it as new and returns it typed. This method
        ''' makes no call to Add, so putting the returned item into this collection is left to the
        ''' caller.
        ''' </summary>
        Public Overloads Function CreateNew() As IOrderFundRaisingDetail Implements IOrderFundRaisingDetails.CreateNew
            ' Declared as IBusinessObject so that IsNewObjectFlag, a member of that interface, can
            ' be set before the object is cast to the item interface.
            Dim o As IBusinessObject
            o = BaseCreateNew()
            ' IsNewObjectFlag is set on the object BaseCreateNew returns before it is handed back
            ' typed as IOrderFundRaisingDetail. Removing this line leaves that flag as
            ' BaseCreateNew left it.
            o.IsNewObjectFlag = True
            ' The cast throws InvalidCastException if the object built by BaseCreateNew does not
            ' implement IOrderFundRaisingDetail. In that case the flag has already been set on an
            ' object the caller never receives.
            Return CType(o, IOrderFundRaisingDetail)
        End Function

        ''' <summary>
        ''' Implements the interface member by forwarding to the base Remove. Whether an item that
        ''' is not in the list is ignored or raises an error is decided by the base, not here.
        ''' </summary>
        Public Overloads Sub Remove(ByVal Item As IOrderFundRaisingDetail) Implements IOrderFundRaisingDetails.Remove
            ' The item is passed on as IBusinessObject. A Nothing argument is handed to the base
            ' Remove unchanged.
            MyBase.Remove(CType(Item, IBusinessObject))
        End Sub

#End Region

#Region "Shared Methods"

        ''' <summary>
        ''' Returns binding descriptors for the item type without needing a collection instance. The
        ''' local variable below is named Type, so inside this function Type.GetMethod is called on
        ''' that variable, and the class must be written out as System.Type. The result is returned
        ''' by assigning to the function name PropertyDescriptors. If App returns Nothing for the
        ''' item interface, the GetMethod call fails with NullReferenceException before either
        ''' branch runs.
        ''' </summary>
        Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
            ' The Const holds the combined flags so the lookup below reads in one line. Static and
            ' Public are both needed, or GetMethod finds nothing.
            Const BindingFlags As System.Reflection.BindingFlags = System.Reflection.BindingFlags.Static Or System.Reflection.BindingFlags.Public Or System.Reflection.BindingFlags.FlattenHierarchy
            ' The interface is mapped to its concrete type at call time through App. A replacement
            ' item type registered there changes which descriptors binding sees.
            Dim Type As System.Type = App.GetAPITypeForInterface(GetType(IOrderFundRaisingDetail))
            ' GetMethod looks for a public Shared method named PropertyDescriptors on the concrete
            ' item type. FlattenHierarchy lets it also find one declared on a base class.
            ' Reflection throws AmbiguousMatchException here if that name is overloaded.
            Dim mi As System.Reflection.MethodInfo = Type.GetMethod("PropertyDescriptors", BindingFlags)

            ' Nothing means the item type declares no such method, so the default descriptors from
            ' TypeDescriptor are used. Otherwise the found method is invoked with no target and no
            ' arguments. It must therefore be Shared, take no parameters, and return a
            ' PropertyDescriptorCollection, or Invoke or the CType conversion fails.
            If mi Is Nothing Then
                'no overridding find, use the default
                PropertyDescriptors = System.ComponentModel.TypeDescriptor.GetProperties(Type)
            Else
                'use the overriding method
                PropertyDescriptors = CType(mi.Invoke(Nothing, Nothing), System.ComponentModel.PropertyDescriptorCollection)
            End If
        End Function

#End Region

        ''' <summary>
        ''' Builds the one schema for this collection. It holds a property-info entry for each
        ''' column of ORDER_FND_DETAIL, then the code-list properties, the related child lists and
        ''' the column-less values, each added to oSchema in turn. The Name strings set here are
        ''' what Fill and the relationship pairs below refer to, so renaming an entry means changing
        ''' those strings as well.
        ''' </summary>
        Protected Overrides Sub InitializeSchema()
            ' The schema is built in this local variable and becomes visible to the rest of the
            ' collection only through Schemas.Add at the end of the method.
            Dim oSchema As ISchema = New Schema()
            ' The schema name comes from _ListInterface, which InitializeClass sets. If that has
            ' not run first, _ListInterface is Nothing and reading FullName throws a
            ' NullReferenceException.
            oSchema.Name = _ListInterface.FullName
            ' ItemCaption labels a single row, while Name above identifies the whole schema by the
            ' list interface's full type name.
            oSchema.ItemCaption = "Order FundRaising Detail"
            ' All column-mapped properties below read and write ORDER_FND_DETAIL.
            ' DatabaseObjectType marks it as a table.
            oSchema.TableName = "ORDER_FND_DETAIL"
            oSchema.DatabaseObjectType = DatabaseObjectTypeEnum.Table
            ' Each entry below follows one pattern: a typed info object, Name for code and
            ' relationships, ColumnName for the table column, the CLR Type, caption and
            ' description, limits such as MaxLength, MinValue and MaxValue, AccessModifier,
            ' TypeRef, and finally oSchema.Add. Leave out that last Add and the entry exists only
            ' in this method.
            Dim oProp As StringValuePropertyInfo = New StringValuePropertyInfo()
            With oProp
                .Name = "OrderNumber"
                .ColumnName = "ORDER_NO"
                ' Across this method the info class and Type agree: StringValuePropertyInfo with
                ' String, IntegerValuePropertyInfo with Integer, LongValuePropertyInfo with Long,
                ' DecimalValuePropertyInfo with Decimal, DateValuePropertyInfo with
                ' System.DateTime and BooleanValuePropertyInfo with Boolean.
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.Normal
                .Caption = "Order Number"
                .Description = "This value property displays the order number."
                .IsValueType = True
                ' IsRequired is set on six entries in this schema: OrderNumber, OrderLineNumber,
                ' EstimatedValue, AddedBy, InTributeToSubCustomer and ValueOnSaleDate. All other
                ' columns may be left empty as far as this schema declares.
                .IsRequired = True
                ' Key columns are read-only on update, so a saved row cannot be moved to another
                ' order or line by changing them.
                .IsReadOnly.OnUpdate = True
                ' OrderNumber is key position 1 and OrderLineNumber is position 2. Fill filters on
                ' exactly this pair, and OrderDetail and MatchedGiftOrders relate through it.
                .KeyPosition = 1
                ' Ten characters is the width for OrderNumber. MatchingGiftOrderNumber and
                ' GiftBeingMatchedOrderNumber use the same MaxLength of 10, so any order number
                ' fits in either reference column.
                .MaxLength = 10
                ' The order number is padded on the left with "0" up to MaxLength 10, and the pad
                ' prefix is "1". MatchingGiftOrderNumber repeats these exact settings.
                .PaddingDirection = StringPaddingDirectionEnum.Left
                .PaddingCharacter = "0"c
                .PaddingPrefix = "1"
                ' NoAccess is set on every entry this method adds, including the code properties,
                ' the child lists and the column-less values at the end.
                .AccessModifier = AccessModifiers.NoAccess
                ' TypeRef is a plain string given per entry. This method does not check it against
                ' anything, so the spelling and case used here, such as ORDER_NO or the lowercase
                ' numeric and datetime, are kept exactly as written.
                .TypeRef = "ORDER_NO"
            End With
            oSchema.Add(oProp)
            Dim oOrderLineNumberProp As IntegerValuePropertyInfo = New IntegerValuePropertyInfo()
            With oOrderLineNumberProp
                ' OrderLineNumber is an Integer while OrderNumber is a String. That is why Fill
                ' converts the line number with CStr before adding it to the string-based filter.
                .Name = "OrderLineNumber"
                .ColumnName = "ORDER_LINE_NO"
                .Type = GetType(Integer)
                .PropertyType = PropertyTypeEnum.Normal
                .Caption = "Line"
                .Description = "This value property displays the order line number."
                .IsValueType = True
                .IsRequired = True
                .IsReadOnly.OnUpdate = True
                .KeyPosition = 2
                ' Line numbers are limited to 0 through 999. The matching-gift and
                ' gift-being-matched line numbers use the same bounds, so they can hold any valid
                ' line number.
                .MinValue = 0
                .MaxValue = 999
                .AccessModifier = AccessModifiers.NoAccess
                .TypeRef = "numeric"
            End With
            oSchema.Add(oOrderLineNumberProp)

            Dim oListDonorAsProp As StringValuePropertyInfo = New StringValuePropertyInfo()
            With oListDonorAsProp
                ' ListDonorAs is 80 characters with TypeRef FULL_NAME. That same width and TypeRef
                ' are used by BrokerageFirm, BrokerageContactName, InTributeToLabelName, the
                ' acknowledgement company name, CompanyMatchingGift, MatchingGiftCompanyName and
                ' MatchingGiftEmployeeName.
                .Name = "ListDonorAs"
                .ColumnName = "LIST_DONOR_AS"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.Normal
                .Caption = "List Donor As"
                .Description = "This value property displays the List Donor As."
                .IsValueType = True
                .MaxLength = 80
                .AccessModifier = AccessModifiers.NoAccess
                .TypeRef = "FULL_NAME"
            End With
            oSchema.Add(oListDonorAsProp)

            Dim oSpecialDebitAccountProp As StringValuePropertyInfo = New StringValuePropertyInfo()
            With oSpecialDebitAccountProp
                ' The special debit and credit accounts share a width of 32 and the ACCOUNT_NO
                ' TypeRef. Neither is required, and the schema sets no rule linking the two, so a
                ' row may carry one, both or neither.
                .Name = "SpecialDebitAccount"
                .ColumnName = "SPECIAL_DEBIT_ACCOUNT"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.Normal
                .Caption = "Special Debit Account"
                .Description = "This value property displays the special debit account."
                .IsValueType = True
                .MaxLength = 32
                .AccessModifier = AccessModifiers.NoAccess
                .TypeRef = "ACCOUNT_NO"
            End With
            oSchema.Add(oSpecialDebitAccountProp)


            Dim oSpecialCreditAccountProp As StringValuePropertyInfo = New StringValuePropertyInfo()
            With oSpecialCreditAccountProp
                .Name = "SpecialCreditAccount"
                .ColumnName = "SPECIAL_CREDIT_ACCOUNT"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.Normal
                .Caption = "Special Credit Account"
                .Description = "This value property displays the special credit account."
                .IsValueType = True
                .MaxLength = 32
                .AccessModifier = AccessModifiers.NoAccess
                .TypeRef = "ACCOUNT_NO"
            End With
            oSchema.Add(oSpecialCreditAccountProp)

            Dim oStockDescription As StringValuePropertyInfo = New StringValuePropertyInfo()
            With oStockDescription
                ' The Caption here is just "Description", the same caption InTributeToDescription
                ' uses, so two columns show the same label. Their Name and ColumnName values stay
                ' distinct, and code should refer to them by Name.
                .Name = "StockDescription"
                .ColumnName = "STOCK_DESCRIPTION"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.Normal
                .Caption = "Description"
                .Description = "This value property displays the stock description."
                .IsValueType = True
                ' Up to 100 characters, the same limit as RestrictionPurpose, which also uses the
                ' COMMENTS_SHORT TypeRef.
                .MaxLength = 100
                .AccessModifier = AccessModifiers.NoAccess
                .TypeRef = "COMMENTS_SHORT"
            End With
            oSchema.Add(oStockDescription)

            Dim oStockShares As LongValuePropertyInfo = New LongValuePropertyInfo()
            With oStockShares
                .Name = "StockShares"
                .ColumnName = "STOCK_SHARES"
                .Type = GetType(Long)
                .PropertyType = PropertyTypeEnum.Normal
                .Caption = "Stock Shares"
                .Description = "This value property displays the stock shares."
                .IsValueType = True
                .MinValue = 0
                ' 9999999999 has ten digits and exceeds Integer.MaxValue (2147483647). That is why
                ' this property and the event and auction IDs below are Long.
                .MaxValue = 9999999999
                .AccessModifier = AccessModifiers.NoAccess
                ' Share counts are whole numbers held as Long, with no decimal places. A
                ' fractional share amount cannot be stored in this column as declared.
                .TypeRef = "QUANTITY"
            End With
            oSchema.Add(oStockShares)

            ' EstimatedValue and ValueOnSaleDate are the two required decimal columns with a floor
            ' of 0. Their captions, "Value on Receipt Date" and "Value on Sale Date", show that
            ' they hold the same kind of amount at two points in time.
            Dim oEstimatedValue As DecimalValuePropertyInfo = New DecimalValuePropertyInfo()
            With oEstimatedValue
                .Name = "EstimatedValue"
                .ColumnName = "ESTIMATED_VALUE"
                .Type = GetType(Decimal)
                .PropertyType = PropertyTypeEnum.Normal
                .Caption = "Value on Receipt Date"
                .Description = "This value property displays the estimated value."
                .IsValueType = True
                .IsRequired = True
                ' Required, with a default of 0 and a floor of 0. A new row starts valid for this
                ' field, and a negative estimate is out of range.
                .DefaultValue = 0
                .MinValue = 0
                ' 9999999999999.99 allows 13 digits before the point and 2 after. The same bounds
                ' are used for the other AMOUNT columns here.
                .MaxValue = 9999999999999.99D
                .AccessModifier = AccessModifiers.NoAccess
                .TypeRef = "AMOUNT"
            End With
            oSchema.Add(oEstimatedValue)

            Dim oBrokerageFirm As StringValuePropertyInfo = New StringValuePropertyInfo()
            With oBrokerageFirm
                .Name = "BrokerageFirm"
                .ColumnName = "BROKERAGE_FIRM"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.Normal
                .Caption = "Brokerage Firm"
                .Description = "This value property displays the brokerage firm."
                .IsValueType = True
                .MaxLength = 80
                .AccessModifier = AccessModifiers.NoAccess
                .TypeRef = "FULL_NAME"
            End With
            oSchema.Add(oBrokerageFirm)

            Dim oBrokerageContactName As StringValuePropertyInfo = New StringValuePropertyInfo()
            With oBrokerageContactName
                .Name = "BrokerageContactName"
                .ColumnName = "BROKERAGE_CONTACT_NAME"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.Normal
                .Caption = "Contact"
                .Description = "This value property displays the brokerage contact name."
                .IsValueType = True
                .MaxLength = 80
                .AccessModifier = AccessModifiers.NoAccess
                .TypeRef = "FULL_NAME"
            End With
            oSchema.Add(oBrokerageContactName)

            Dim oBrokerageContactPhone As StringValuePropertyInfo = New StringValuePropertyInfo()
            With oBrokerageContactPhone
                .Name = "BrokerageContactPhone"
                ' Phone numbers are free text up to 100 characters. No ValidationExpression is set
                ' here, unlike the acknowledgement email address further down.
                .ColumnName = "BROKERAGE_CONTACT_PHONE"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.Normal
                .Caption = "Contact Phone"
                .Description = "This value property displays the brokerage contact's phone number."
                .IsValueType = True
                .MaxLength = 100
                .AccessModifier = AccessModifiers.NoAccess
                .TypeRef = "PHONE_NUMBER"
            End With
            oSchema.Add(oBrokerageContactPhone)

            Dim oPledgePeriods As IntegerValuePropertyInfo = New IntegerValuePropertyInfo()
            With oPledgePeriods
                ' The installment count is captioned "Total Installments". It is neither required
                ' nor given a default, so a row may leave it unset, and 0 through 99 is accepted
                ' when it is set.
                .Name = "PledgePeriods"
                .ColumnName = "PLEDGE_PERIODS"
                .Type = GetType(Integer)
                .PropertyType = PropertyTypeEnum.Normal
                .Caption = "Total Installments"
                .Description = "This value property displays the pledge periods."
                .IsValueType = True
                .MinValue = 0
                ' Installment count is limited to 0 through 99.
                .MaxValue = 99
                .AccessModifier = AccessModifiers.NoAccess
                .TypeRef = "numeric"
            End With
            oSchema.Add(oPledgePeriods)

            Dim oPledgeStartDate As DateValuePropertyInfo = New DateValuePropertyInfo()
            With oPledgeStartDate
                ' Neither this date nor PledgeEndDate declares a range, and the schema has no rule
                ' ordering them, so nothing here requires the end date to fall after the start
                ' date.
                .Name = "PledgeStartDate"
                .ColumnName = "PLEDGE_START_DATE"
                .Type = GetType(System.DateTime)
                .PropertyType = PropertyTypeEnum.Normal
                .Caption = "Pledge Start Date"
                .Description = "This value property displays the pledge start date."
                .IsValueType = True
                .AccessModifier = AccessModifiers.NoAccess
                .TypeRef = "datetime"
            End With
            oSchema.Add(oPledgeStartDate)

            Dim oPledgeEndDate As DateValuePropertyInfo = New DateValuePropertyInfo()
            With oPledgeEndDate
                .Name = "PledgeEndDate"
                .ColumnName = "PLEDGE_END_DATE"
                .Type = GetType(System.DateTime)
                .PropertyType = PropertyTypeEnum.Normal
                .Caption = "Pledge End Date"
                .Description = "This value property displays the pledge end date."
                .IsValueType = True
                .AccessModifier = AccessModifiers.NoAccess
                .TypeRef = "datetime"
            End With
            oSchema.Add(oPledgeEndDate)

            Dim oInstallmentAmount As DecimalValuePropertyInfo = New DecimalValuePropertyInfo()
            With oInstallmentAmount
                ' Defaults to 0 but is not required. With the negative floor, a value such as
                ' -250.00 is in range here, though it would be outside the range for
                ' EstimatedValue.
                .Name = "InstallmentAmount"
                .ColumnName = "INSTALLMENT_AMOUNT"
                .Type = GetType(Decimal)
                .PropertyType = PropertyTypeEnum.Normal
                .Caption = "Installment Amount"
                .Description = "This value property displays the installment amount."
                .IsValueType = True
                .DefaultValue = 0
                ' InstallmentAmount accepts negative amounts down to -9999999999999.99.
                ' EstimatedValue and ValueOnSaleDate stop at 0.
                .MinValue = -9999999999999.99D
                .MaxValue = 9999999999999.99D
                .AccessModifier = AccessModifiers.NoAccess
                .TypeRef = "AMOUNT"
            End With
            oSchema.Add(oInstallmentAmount)

            Dim oSoftCreditMasterCustomer As StringValuePropertyInfo = New StringValuePropertyInfo()
            With oSoftCreditMasterCustomer
                ' This Name string is used again in the SoftCreditCustomer relationship pair
                ' below, where it maps to MasterCustomerId. Renaming it here without changing that
                ' pair would break the link.
                .Name = "SoftCreditMasterCustomer"
                .ColumnName = "SOFT_CREDIT_MAST_CUST"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.Normal
                .Caption = "Ship-To ID"
                .Description = "This value property displays the ship-to ID."
                .IsValueType = True
                ' The length is read from runtime parameters when the schema is built, so it
                ' follows the installation's configured customer ID length. CInt throws if that
                ' value is outside the Integer range.
                .MaxLength = CInt(App.ApplicationRuntimeParameters.CustomerIDLength)
                ' The schema asks for upper case on customer IDs, so "abc" and "ABC" describe the
                ' same ID once the rule is applied. The other two master customer IDs in this
                ' schema carry the same setting.
                .Capitalization = CapitalizationRuleEnum.Uppercase
                ' Customer IDs are left-padded with "0" and an empty prefix, and uppercased. The
                ' in-tribute-to and acknowledgement master IDs use the same settings.
                .PaddingDirection = StringPaddingDirectionEnum.Left
                .PaddingCharacter = "0"c
                .PaddingPrefix = ""
                .AccessModifier = AccessModifiers.NoAccess
                .TypeRef = "CUSTOMER_ID"
            End With
            oSchema.Add(oSoftCreditMasterCustomer)


            Dim oSoftCreditSubCustomer As IntegerValuePropertyInfo = New IntegerValuePropertyInfo()
            With oSoftCreditSubCustomer
                .Name = "SoftCreditSubCustomer"
                ' Paired with SoftCreditMasterCustomer in the SoftCreditCustomer relationship,
                ' where this column maps to SubCustomerId on the customer side.
                .ColumnName = "SOFT_CREDIT_SUB_CUSTOMER"
                .Type = GetType(Integer)
                .PropertyType = PropertyTypeEnum.Normal
                .Caption = "Sub ID"
                .Description = "This value property displays the subcustomer ID."
                .IsValueType = True
                ' This sub ID accepts -999 to 999. The in-tribute-to sub ID accepts only 0 to 999,
                ' and the acknowledgement sub ID accepts 0 to 99.
                .MinValue = -999
                .MaxValue = 999
                .AccessModifier = AccessModifiers.NoAccess
                .TypeRef = "SUB_SEQUENCE"
            End With
            oSchema.Add(oSoftCreditSubCustomer)


            Dim oRestrictedGiftFlag As BooleanValuePropertyInfo = New BooleanValuePropertyInfo()
            With oRestrictedGiftFlag
                .Name = "RestrictedGiftFlag"
                .ColumnName = "RESTRICTED_GIFT_FLAG"
                .Type = GetType(Boolean)
                .PropertyType = PropertyTypeEnum.Normal
                .Caption = "Restricted Gift"
                .Description = "This value property allows for the setting of the Restricted Gift flag."
                .IsValueType = True
                ' The default is False, so a new row is unrestricted until set.
                ' CreateTransactionFlag and RecognizedFlag declare no default.
                .DefaultValue = False
                .AccessModifier = AccessModifiers.NoAccess
                .TypeRef = "YES_NO"
            End With
            oSchema.Add(oRestrictedGiftFlag)


            Dim oRestrictionPurpose As StringValuePropertyInfo = New StringValuePropertyInfo()
            With oRestrictionPurpose
                ' RestrictionPurpose and RestrictionExpirationDate sit beside RestrictedGiftFlag,
                ' but the schema sets no rule tying either one to the flag. A purpose or
                ' expiration can be stored whatever the flag holds.
                .Name = "RestrictionPurpose"
                .ColumnName = "RESTRICTION_PURPOSE"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.Normal
                .Caption = "Restriction Purpose"
                .Description = "This value property displays the restriction purpose."
                .IsValueType = True
                .MaxLength = 100
                .AccessModifier = AccessModifiers.NoAccess
                .TypeRef = "COMMENTS_SHORT"
            End With
            oSchema.Add(oRestrictionPurpose)


            Dim oRestrictionExpirationDate As DateValuePropertyInfo = New DateValuePropertyInfo()
            With oRestrictionExpirationDate
                .Name = "RestrictionExpirationDate"
                .ColumnName = "RESTRICTION_EXPIRATION_DATE"
                .Type = GetType(System.DateTime)
                .PropertyType = PropertyTypeEnum.Normal
                .Caption = "Expiration"
                .Description = "This value property displays the restriction expiration date."
                .IsValueType = True
                .AccessModifier = AccessModifiers.NoAccess
                .TypeRef = "datetime"
            End With
            oSchema.Add(oRestrictionExpirationDate)


            Dim oCreateTransactionFlag As BooleanValuePropertyInfo = New BooleanValuePropertyInfo()
            With oCreateTransactionFlag
                .Name = "CreateTransactionFlag"
                .ColumnName = "CREATE_TRANSACTION_FLAG"
                .Type = GetType(Boolean)
                .PropertyType = PropertyTypeEnum.Normal
                .Caption = "Create Txn"
                .Description = "This value property allows for the setting of the Create Transaction flag."
                .IsValueType = True
                .AccessModifier = AccessModifiers.NoAccess
                .TypeRef = "YES_NO"
            End With
            oSchema.Add(oCreateTransactionFlag)

            Dim oAddOper As StringValuePropertyInfo = New StringValuePropertyInfo()
            With oAddOper
                .Name = "AddedBy"
                .ColumnName = "ADDOPER"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.Normal
                .Caption = "Added by"
                .Description = "This value property displays the name of the person who created the record."
                .IsValueType = True
                ' AddedBy is required and uppercased, up to 20 characters. ChangedBy below has the
                ' same format but is not required.
                .IsRequired = True
                .MaxLength = 20
                ' Upper case applies to AddedBy and ChangedBy alike, so "jsmith" and "JSMITH"
                ' record the same user ID once the rule is applied.
                .Capitalization = CapitalizationRuleEnum.Uppercase
                .AccessModifier = AccessModifiers.NoAccess
                .TypeRef = "USER_ID"
            End With
            oSchema.Add(oAddOper)

            Dim oAddDate As DateValuePropertyInfo = New DateValuePropertyInfo()
            With oAddDate
                ' AddedOn and ChangedOn declare no default value in this schema, so whatever fills
                ' them on insert or update is not set up here.
                .Name = "AddedOn"
                .ColumnName = "ADDDATE"
                .Type = GetType(System.DateTime)
                .PropertyType = PropertyTypeEnum.Normal
                .Caption = "Added on"
                .Description = "This value property displays the date the record was added."
                .IsValueType = True
                .AccessModifier = AccessModifiers.NoAccess
                .TypeRef = "datetime"
            End With
            oSchema.Add(oAddDate)

            Dim oModOper As StringValuePropertyInfo = New StringValuePropertyInfo()
            With oModOper
                .Name = "ChangedBy"
                .ColumnName = "MODOPER"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.Normal
                .Caption = "Modified by"
                .Description = "This value property displays the name of the person who last modified the record."
                .IsValueType = True
                .MaxLength = 20
                .Capitalization = CapitalizationRuleEnum.Uppercase
                .AccessModifier = AccessModifiers.NoAccess
                .TypeRef = "USER_ID"
            End With
            oSchema.Add(oModOper)

            Dim oModDate As DateValuePropertyInfo = New DateValuePropertyInfo()
            With oModDate
                .Name = "ChangedOn"
                .ColumnName = "MODDATE"
                .Type = GetType(System.DateTime)
                .PropertyType = PropertyTypeEnum.Normal
                .Caption = "Modified on"
                .Description = "This value property displays the date the record was last modified."
                .IsValueType = True
                .AccessModifier = AccessModifiers.NoAccess
                .TypeRef = "datetime"
            End With
            oSchema.Add(oModDate)

            Dim oConcurrencyId As LongValuePropertyInfo = New LongValuePropertyInfo()
            With oConcurrencyId
                ' ConcurrencyId is an ordinary Long property in this schema. It is neither
                ' required nor read-only on update, and nothing in this class reads or changes it.
                .Name = "ConcurrencyId"
                .ColumnName = "CONCURRENCY_ID"
                .Type = GetType(Long)
                .PropertyType = PropertyTypeEnum.Normal
                .Caption = "Concurrency ID"
                .Description = "This value property displays the concurrency ID."
                .IsValueType = True
                .MinValue = 0
                ' The concurrency ID is limited to 0 through 999999999999, twelve digits, and
                ' stored as a Long.
                .MaxValue = 999999999999
                .AccessModifier = AccessModifiers.NoAccess
                .TypeRef = "CONCURRENCY_ID"
            End With
            oSchema.Add(oConcurrencyId)

            Dim oRecognizedFlag As BooleanValuePropertyInfo = New BooleanValuePropertyInfo()
            With oRecognizedFlag
                .Name = "RecognizedFlag"
                .ColumnName = "RECOGNIZED_FLAG"
                .Type = GetType(Boolean)
                .PropertyType = PropertyTypeEnum.Normal
                .Caption = "Recognized"
                .Description = "This value property allows for the setting of the Recognized flag."
                .IsValueType = True
                .AccessModifier = AccessModifiers.NoAccess
                .TypeRef = "YES_NO"
            End With
            oSchema.Add(oRecognizedFlag)

            Dim oStockSymbolProp As StringValuePropertyInfo = New StringValuePropertyInfo()
            With oStockSymbolProp
                .Name = "StockSymbol"
                .ColumnName = "STOCK_SYMBOL"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.Normal
                .Caption = "Stock Symbol"
                .Description = "This value property displays the stock symbol."
                .IsValueType = True
                ' No MaxLength is set for the stock symbol, unlike the other string columns in
                ' this schema.
                .Capitalization = CapitalizationRuleEnum.Uppercase
                .AccessModifier = AccessModifiers.NoAccess
                ' CODE_CODE here is only a TypeRef string. StockSymbol is a
                ' StringValuePropertyInfo, not a CodePropertyInfo, so no code list or parameters
                ' are attached to it.
                .TypeRef = "CODE_CODE"
            End With
            oSchema.Add(oStockSymbolProp)

            Dim oInTributeToDescription As StringValuePropertyInfo = New StringValuePropertyInfo()
            With oInTributeToDescription
                ' 255 characters with the LONG_DESCRIPTION TypeRef. TributeMessage below also
                ' allows 255, the widest explicit string limit in this schema.
                .Name = "InTributeToDescription"
                .ColumnName = "IN_TRIBUTE_TO_DESCR"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.Normal
                .Caption = "Description"
                .Description = "This value property displays the description of an 'In Tribute To' fundraising activity."
                .IsValueType = True
                .MaxLength = 255
                .AccessModifier = AccessModifiers.NoAccess
                .TypeRef = "LONG_DESCRIPTION"
            End With
            oSchema.Add(oInTributeToDescription)

            Dim oInTributeToMasterCustomer As StringValuePropertyInfo = New StringValuePropertyInfo()
            With oInTributeToMasterCustomer
                ' Paired in the InTributeToCustomer relationship below, where it maps to
                ' MasterCustomerId. Together with InTributeToSubCustomer it identifies the tribute
                ' customer.
                .Name = "InTributeToMasterCustomer"
                .ColumnName = "IN_TRIBUTE_TO_MAST_CUST"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.Normal
                .Caption = "Tribute To"
                .Description = "This value property displays the master customeer ID of the person in charge of the 'In Tribute To' fundraising activity."
                .IsValueType = True
                ' This is the second CustomerIDLength read in this method. If that value is of a
                ' fractional type, CInt rounds halves to the nearest even number, so 8.5 becomes 8
                ' and 9.5 becomes 10.
                .MaxLength = CInt(App.ApplicationRuntimeParameters.CustomerIDLength)
                .Capitalization = CapitalizationRuleEnum.Uppercase
                .PaddingDirection = StringPaddingDirectionEnum.Left
                .PaddingCharacter = "0"c
                .PaddingPrefix = ""
                .AccessModifier = AccessModifiers.NoAccess
                .TypeRef = "CUSTOMER_ID"
            End With
            oSchema.Add(oInTributeToMasterCustomer)


            Dim oInTributeToSubCustomer As IntegerValuePropertyInfo = New IntegerValuePropertyInfo()
            With oInTributeToSubCustomer
                .Name = "InTributeToSubCustomer"
                .ColumnName = "IN_TRIBUTE_TO_SUB_CUST"
                .Type = GetType(Integer)
                .PropertyType = PropertyTypeEnum.Normal
                .Caption = "In Tribute To"
                .Description = "This value property displays the subcustomeer ID of the person in charge of the 'In Tribute To' fundraising activity."
                .IsValueType = True
                ' Required, with a default of 0, so every row holds a sub ID here even when the
                ' tribute master customer is empty.
                .IsRequired = True
                .DefaultValue = 0
                .MinValue = 0
                ' Because the required default is 0 and 0 lies inside the 0 to 999 range, a new
                ' row passes both the required and range checks for this column before anything is
                ' set.
                .MaxValue = 999
                .AccessModifier = AccessModifiers.NoAccess
                .TypeRef = "SUB_SEQUENCE"
            End With
            oSchema.Add(oInTributeToSubCustomer)

            Dim oMatchingGiftOrderNumberProp As StringValuePropertyInfo = New StringValuePropertyInfo()
            With oMatchingGiftOrderNumberProp
                ' This column and MatchingGiftOrderLineNumber are the target side of the
                ' MatchedGiftOrders relationship. Neither is marked read-only on update, so both
                ' can still change after a save, unlike the gift-being-matched pair.
                .Name = "MatchingGiftOrderNumber"
                .ColumnName = "MATCHING_GIFT_ORDER_NO"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.Normal
                .Caption = "Matching Gift Order Number"
                .Description = "This value property displays the matching gift order number."
                .IsValueType = True
                .MaxLength = 10
                .PaddingDirection = StringPaddingDirectionEnum.Left
                .PaddingCharacter = "0"c
                .PaddingPrefix = "1"
                .AccessModifier = AccessModifiers.NoAccess
                .TypeRef = "ORDER_NO"
            End With
            oSchema.Add(oMatchingGiftOrderNumberProp)

            Dim oMatchingGiftOrderLineNumberProp As IntegerValuePropertyInfo = New IntegerValuePropertyInfo()
            With oMatchingGiftOrderLineNumberProp
                .Name = "MatchingGiftOrderLineNumber"
                .ColumnName = "MATCHING_GIFT_ORDER_LINE_NO"
                .Type = GetType(Integer)
                .PropertyType = PropertyTypeEnum.Normal
                .Caption = "Matching Gift Order Line Number"
                .Description = "This value property displays the matching gift order line number."
                .IsValueType = True
                .MinValue = 0
                .MaxValue = 999
                .AccessModifier = AccessModifiers.NoAccess
                .TypeRef = "numeric"
            End With
            oSchema.Add(oMatchingGiftOrderLineNumberProp)

            Dim oGiftBeingMatchedOrderNumberProp As StringValuePropertyInfo = New StringValuePropertyInfo()
            With oGiftBeingMatchedOrderNumberProp
                ' Same width of 10 as OrderNumber, but with TypeRef numeric and no padding
                ' direction, character or prefix. The padding rules that apply to OrderNumber and
                ' MatchingGiftOrderNumber are not declared for this column.
                .Name = "GiftBeingMatchedOrderNumber"
                .ColumnName = "GIFT_BEING_MATCHED_ORDER_NO"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.Normal
                .Caption = "Gift Being Matched Order Number"
                .Description = "This value property displays the gift being matched order number."
                .IsValueType = True
                ' Like the key columns, the matched gift's order number cannot change once the row
                ' is saved.
                .IsReadOnly.OnUpdate = True
                .MaxLength = 10
                .AccessModifier = AccessModifiers.NoAccess
                .TypeRef = "numeric"
            End With
            oSchema.Add(oGiftBeingMatchedOrderNumberProp)

            Dim oGiftBeingMatchedOrderLineNumberProp As IntegerValuePropertyInfo = New IntegerValuePropertyInfo()
            With oGiftBeingMatchedOrderLineNumberProp
                .Name = "GiftBeingMatchedOrderLineNumber"
                .ColumnName = "GIFT_BEING_MATCHED_ORDER_LINE_NO"
                .Type = GetType(Integer)
                .PropertyType = PropertyTypeEnum.Normal
                .Caption = "Gift Being Matched Order Line Number"
                .Description = "This value property displays the gift being matched order line number."
                .IsValueType = True
                ' Read-only on update, like GiftBeingMatchedOrderNumber, so both halves of the
                ' matched reference are fixed after the first save.
                .IsReadOnly.OnUpdate = True
                .MinValue = 0
                .MaxValue = 999
                .AccessModifier = AccessModifiers.NoAccess
                .TypeRef = "numeric"
            End With
            oSchema.Add(oGiftBeingMatchedOrderLineNumberProp)

            Dim oCustomerFundRaisingMatchingGiftPlanID As LongValuePropertyInfo = New LongValuePropertyInfo()
            With oCustomerFundRaisingMatchingGiftPlanID
                ' Stored as a Long with TypeRef NUMERIC_ID. FndProspectMovesPlanID uses the same
                ' TypeRef but is declared as a String.
                .Name = "CustomerFundRaisingMatchingGiftPlanID"
                .ColumnName = "CUS_FND_MATCHING_GIFT_PLAN_ID"
                .Type = GetType(Long)
                .PropertyType = PropertyTypeEnum.Normal
                .Caption = "Customer Fundraising Matching Gift Plan ID"
                .Description = "This value property displays the customer fundraising matching gift plan ID."
                .IsValueType = True
                ' Only an upper bound is set here, so no lower limit is declared for this ID.
                .MaxValue = 999999999999
                .AccessModifier = AccessModifiers.NoAccess
                .TypeRef = "NUMERIC_ID"
            End With
            oSchema.Add(oCustomerFundRaisingMatchingGiftPlanID)

            Dim oRestrictedDonationRecognitionDate As DateValuePropertyInfo = New DateValuePropertyInfo()
            With oRestrictedDonationRecognitionDate
                .Name = "RestrictedDonationRecognitionDate"
                .ColumnName = "RESTRICTED_DONATION_RECOGNITION_DATE"
                .Type = GetType(System.DateTime)
                .PropertyType = PropertyTypeEnum.Normal
                .Caption = "Restricted Donation Recognition Date"
                .Description = "This value property displays the restricted donation recognition date."
                .IsValueType = True
                .AccessModifier = AccessModifiers.NoAccess
                .TypeRef = "datetime"
            End With
            oSchema.Add(oRestrictedDonationRecognitionDate)

            Dim oGiveTributeCustomerCreditFlag As BooleanValuePropertyInfo = New BooleanValuePropertyInfo()
            With oGiveTributeCustomerCreditFlag
                .Name = "GiveTributeCustomerCreditFlag"
                .ColumnName = "GIVE_TRIBUTE_CUSTOMER_CREDIT_FLAG"
                .Type = GetType(Boolean)
                .PropertyType = PropertyTypeEnum.Normal
                .Caption = "Create Soft Credit"
                .Description = "This value property displays whether to give credit to a tribute customer."
                .IsValueType = True
                ' High fill priority is set only on this flag and AnonymousFlag. The
                ' recurring-gift, label and code properties use Always.
                .DatabaseFillPriority = DatabasePropertyLoadPriority.High
                .DefaultValue = False
                .AccessModifier = AccessModifiers.NoAccess
                .TypeRef = "YES_NO"
            End With
            oSchema.Add(oGiveTributeCustomerCreditFlag)

            Dim oAnonymousFlag As BooleanValuePropertyInfo = New BooleanValuePropertyInfo()
            With oAnonymousFlag
                .Name = "AnonymousFlag"
                .ColumnName = "ANONYMOUS_FLAG"
                .Type = GetType(Boolean)
                .PropertyType = PropertyTypeEnum.Normal
                .Caption = "Anonymous"
                .Description = "This value property identifies as to whether to keep the customer anonymous."
                .IsValueType = True
                .DatabaseFillPriority = DatabasePropertyLoadPriority.High
                .DefaultValue = False
                .AccessModifier = AccessModifiers.NoAccess
                .TypeRef = "YES_NO"
            End With
            oSchema.Add(oAnonymousFlag)

            Dim oFndEventRegistrantIDProp As LongValuePropertyInfo = New LongValuePropertyInfo()
            With oFndEventRegistrantIDProp
                ' Event registrant and event detail IDs are Long columns with TypeRef BIGINT.
                ' Neither is linked to a child list in this schema.
                .Name = "FndEventRegistrantID"
                .ColumnName = "FND_EVENT_REGISTRANT_ID"
                .Type = GetType(Long)
                .PropertyType = PropertyTypeEnum.Normal
                .Caption = "Event Registrant ID"
                .Description = "This value property displays the Event Registrant ID."
                .IsValueType = True
                .AccessModifier = AccessModifiers.NoAccess
                ' No range is declared for this ID or for FndEventDetailID, unlike the other event
                ' and auction IDs, which are bounded at 0 to 9999999999.
                .TypeRef = "BIGINT"
            End With
            oSchema.Add(oFndEventRegistrantIDProp)

            Dim oFndEventDetailIDProp As LongValuePropertyInfo = New LongValuePropertyInfo()
            With oFndEventDetailIDProp
                .Name = "FndEventDetailID"
                .ColumnName = "FND_EVENT_DETAIL_ID"
                .Type = GetType(Long)
                .PropertyType = PropertyTypeEnum.Normal
                .Caption = "Event Detail ID"
                .Description = "This value property displays the Event Detail ID."
                .IsValueType = True
                .AccessModifier = AccessModifiers.NoAccess
                .TypeRef = "BIGINT"
            End With
            oSchema.Add(oFndEventDetailIDProp)

            Dim oFndProspectMovesPlanIdProp As StringValuePropertyInfo = New StringValuePropertyInfo()
            With oFndProspectMovesPlanIdProp
                ' Declared as String despite the NUMERIC_ID TypeRef, and with no MaxLength, so
                ' this schema sets no length limit for the value.
                .Name = "FndProspectMovesPlanID"
                .ColumnName = "FND_PROSPECT_MOVES_PLAN_ID"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.Normal
                .Caption = "FND PROSPECT MOVES PLAN ID"
                .Description = "This value property displays the Fund Prospect Moves Plan ID."
                .IsValueType = True
                .AccessModifier = AccessModifiers.NoAccess
                .TypeRef = "NUMERIC_ID"
            End With
            oSchema.Add(oFndProspectMovesPlanIdProp)

            Dim oFundRaisingAuctionItemIdProp As LongValuePropertyInfo = New LongValuePropertyInfo()
            With oFundRaisingAuctionItemIdProp
                .Name = "FundRaisingAuctionItemId"
                .ColumnName = "FND_AUCTION_ITEM_ID"
                .Type = GetType(Long)
                .PropertyType = PropertyTypeEnum.Normal
                .Caption = "FundRaising Auction Item Id"
                .Description = "This value property displays the Fund Raising Auction Item Id."
                .IsValueType = True
                .MinValue = 0
                ' Same 0 to 9999999999 bounds as the event team, master and product IDs below.
                .MaxValue = 9999999999
                .AccessModifier = AccessModifiers.NoAccess
                .TypeRef = "BIGINT"
            End With
            oSchema.Add(oFundRaisingAuctionItemIdProp)

            Dim oFundRaisingEventTeamIDProp As LongValuePropertyInfo = New LongValuePropertyInfo()
            With oFundRaisingEventTeamIDProp
                .Name = "FundRaisingEventTeamID"
                .ColumnName = "FND_EVENT_TEAM_ID"
                .Type = GetType(Long)
                .PropertyType = PropertyTypeEnum.Normal
                .Caption = "Event Team ID"
                .Description = "This value property displays the Event Team ID."
                .IsValueType = True
                .MinValue = 0
                .MaxValue = 9999999999
                .AccessModifier = AccessModifiers.NoAccess
                .TypeRef = "BIGINT"
            End With
            oSchema.Add(oFundRaisingEventTeamIDProp)

            Dim oFundRaisingEventMasterIdProp As LongValuePropertyInfo = New LongValuePropertyInfo()
            With oFundRaisingEventMasterIdProp
                .Name = "FundRaisingEventMasterId"
                .ColumnName = "FND_EVENT_MASTER_ID"
                .Type = GetType(Long)
                .PropertyType = PropertyTypeEnum.Normal
                .Caption = "FundRaising Event Master Id"
                .Description = "This value property displays the Fund Raising Event Master Id."
                .IsValueType = True
                .MinValue = 0
                .MaxValue = 9999999999
                .AccessModifier = AccessModifiers.NoAccess
                .TypeRef = "BIGINT"
            End With
            oSchema.Add(oFundRaisingEventMasterIdProp)

            Dim oFundRaisingEventProductIdProp As LongValuePropertyInfo = New LongValuePropertyInfo()
            With oFundRaisingEventProductIdProp
                ' Last of the four event and auction IDs sharing the Long range 0 to 9999999999.
                ' Of these four, only FundRaisingAuctionItemId is used in a relationship, the
                ' FundRaisingAuctionItemInfo list.
                .Name = "FundRaisingEventProductId"
                .ColumnName = "FND_EVENT_PRODUCT_ID"
                .Type = GetType(Long)
                .PropertyType = PropertyTypeEnum.Normal
                .Caption = "FundRaising Event Product Id"
                .Description = "This value property displays the Fund Raising Event Product Id."
                .IsValueType = True
                .MinValue = 0
                .MaxValue = 9999999999
                .AccessModifier = AccessModifiers.NoAccess
                .TypeRef = "BIGINT"
            End With
            oSchema.Add(oFundRaisingEventProductIdProp)

            Dim oRecurringGiftFlagProp As BooleanValuePropertyInfo = New BooleanValuePropertyInfo()
            With oRecurringGiftFlagProp
                .Name = "RecurringGiftFlag"
                .ColumnName = "RECURRING_GIFT_FLAG"
                .Type = GetType(Boolean)
                .PropertyType = PropertyTypeEnum.Normal
                .Caption = "Recurring Gift"
                .Description = "This value property displays the Recurring Gift Flag."
                .IsValueType = True
                ' Always fill priority is shared by the recurring-gift fields,
                ' InTributeToLabelName and the FND and ORD code properties.
                .DatabaseFillPriority = DatabasePropertyLoadPriority.Always
                .DefaultValue = False
                .AccessModifier = AccessModifiers.NoAccess
                .TypeRef = "YES_NO"
            End With
            oSchema.Add(oRecurringGiftFlagProp)

            Dim oNextRecurringGiftDateProp As DateValuePropertyInfo = New DateValuePropertyInfo()
            With oNextRecurringGiftDateProp
                .Name = "NextRecurringGiftDate"
                .ColumnName = "NEXT_RECURRING_GIFT_DATE"
                .Type = GetType(System.DateTime)
                .PropertyType = PropertyTypeEnum.Normal
                .Caption = "Next Recurring Gift Date"
                .Description = "This value property displays the Next Recurring Gift Date."
                .IsValueType = True
                .DatabaseFillPriority = DatabasePropertyLoadPriority.Always
                .AccessModifier = AccessModifiers.NoAccess
                .TypeRef = "datetime"
            End With
            oSchema.Add(oNextRecurringGiftDateProp)


            Dim oInTributeToLabelNameProp As StringValuePropertyInfo = New StringValuePropertyInfo()
            With oInTributeToLabelNameProp
                .Name = "InTributeToLabelName"
                .ColumnName = "IN_TRIBUTE_TO_LABEL_NAME"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.Normal
                .Caption = "In Tribute To Label Name"
                .Description = "This value property displays the In Tribute to Label Name."
                .IsValueType = True
                .DatabaseFillPriority = DatabasePropertyLoadPriority.Always
                .MaxLength = 80
                .AccessModifier = AccessModifiers.NoAccess
                .TypeRef = "FULL_NAME"
            End With
            oSchema.Add(oInTributeToLabelNameProp)

            Dim oValueOnSaleDateProp As DecimalValuePropertyInfo = New DecimalValuePropertyInfo()
            With oValueOnSaleDateProp
                .Name = "ValueOnSaleDate"
                .ColumnName = "VALUE_ON_SALE_DATE"
                .Type = GetType(Decimal)
                .PropertyType = PropertyTypeEnum.Normal
                .Caption = "Value on Sale Date"
                .Description = "This value property displays the value on sale date"
                .IsValueType = True
                ' Required with a floor of 0, but no DefaultValue is set here, unlike
                ' EstimatedValue.
                .IsRequired = True
                .MinValue = 0
                .MaxValue = 9999999999999.99D
                .AccessModifier = AccessModifiers.NoAccess
                .TypeRef = "AMOUNT"
            End With
            oSchema.Add(oValueOnSaleDateProp)

            Dim oSaleDateProp As DateValuePropertyInfo = New DateValuePropertyInfo()
            With oSaleDateProp
                ' SaleDate is not marked required, although ValueOnSaleDate above is, so the
                ' schema allows a sale value without a sale date.
                .Name = "SaleDate"
                .ColumnName = "SALE_DATE"
                .Type = GetType(System.DateTime)
                .PropertyType = PropertyTypeEnum.Normal
                .Caption = "Sale Date"
                .Description = "This value property displays the Sale date."
                .IsValueType = True
                .AccessModifier = AccessModifiers.NoAccess
                .TypeRef = "datetime"
            End With
            oSchema.Add(oSaleDateProp)

            '''''''''''''''''''''''''''''''''''Adding tributeclass'''''''''''''''''''''''''''''''''''''''''
            Dim oTributeAcknowledgementMasterCustomerId As StringValuePropertyInfo = New StringValuePropertyInfo()
            With oTributeAcknowledgementMasterCustomerId
                ' Third CustomerIDLength read in this method. Each read takes the runtime value at
                ' the moment the schema is built, so all three customer ID widths agree for that
                ' build.
                .Name = "TributeAcknowledgementMasterCustomerId"
                .ColumnName = "TRIBUTE_ACK_MAST_CUST"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.Normal
                .Caption = "Tribute Acknowledgement Master Customer Id"
                .Description = "This value property displays the tribute acknowledgement master customer id."
                .IsValueType = True
                .MaxLength = CInt(App.ApplicationRuntimeParameters.CustomerIDLength)
                .Capitalization = CapitalizationRuleEnum.Uppercase
                .PaddingDirection = StringPaddingDirectionEnum.Left
                .PaddingCharacter = "0"c
                .PaddingPrefix = ""
                .AccessModifier = AccessModifiers.NoAccess
                .TypeRef = "CUSTOMER_ID"
            End With
            oSchema.Add(oTributeAcknowledgementMasterCustomerId)


            Dim oTributeAcknowledgementSubCustomerId As IntegerValuePropertyInfo = New IntegerValuePropertyInfo()
            With oTributeAcknowledgementSubCustomerId
                .Name = "TributeAcknowledgementSubCustomerId"
                .ColumnName = "TRIBUTE_ACK_SUB_CUST"
                .Type = GetType(Integer)
                .PropertyType = PropertyTypeEnum.Normal
                .Caption = "Tribute Acknowledgement Sub Customer Id"
                .Description = "This value property displays the tribute acknowledgement sub customer id."
                .IsValueType = True
                .MinValue = 0
                ' Bounded at 99, a narrower range than the other sub-customer IDs in this schema.
                .MaxValue = 99
                .AccessModifier = AccessModifiers.NoAccess
                .TypeRef = "SUB_SEQUENCE"
            End With
            oSchema.Add(oTributeAcknowledgementSubCustomerId)

            Dim oTributeAcknowledgementDate As DateValuePropertyInfo = New DateValuePropertyInfo()
            With oTributeAcknowledgementDate
                .Name = "TributeAcknowledgementDate"
                .ColumnName = "TRIBUTE_ACK_DATE"
                .Type = GetType(System.DateTime)
                .PropertyType = PropertyTypeEnum.Normal
                .Caption = "Ack. Date"
                .Description = "This value property displays the tribute acknowledgement date."
                .IsValueType = True
                .AccessModifier = AccessModifiers.NoAccess
                .TypeRef = "datetime"
            End With
            oSchema.Add(oTributeAcknowledgementDate)

            Dim oTributeAcknowledgementToFirstName As StringValuePropertyInfo = New StringValuePropertyInfo()
            With oTributeAcknowledgementToFirstName
                .Name = "TributeAcknowledgementToFirstName"
                ' First name is 40 characters with TypeRef varchar and no capitalization rule.
                ' Last name below is 60 characters and Proper-cased.
                .ColumnName = "TRIBUTE_ACK_TO_FIRST_NAME"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.Normal
                .Caption = "First Name"
                .Description = "This value property displays the tribute acknowledgement to first name."
                .IsValueType = True
                .MaxLength = 40
                .AccessModifier = AccessModifiers.NoAccess
                .TypeRef = "varchar"
            End With
            oSchema.Add(oTributeAcknowledgementToFirstName)

            Dim oTributeAcknowledgementToLastName As StringValuePropertyInfo = New StringValuePropertyInfo()
            With oTributeAcknowledgementToLastName
                .Name = "TributeAcknowledgementToLastName"
                .ColumnName = "TRIBUTE_ACK_TO_LAST_NAME"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.Normal
                .Caption = "Last Name"
                .Description = "This value property displays the tribute acknowledgement to last name."
                .IsValueType = True
                .MaxLength = 60
                ' Last name and city use Proper capitalization, while state uses Uppercase.
                .Capitalization = CapitalizationRuleEnum.Proper
                .AccessModifier = AccessModifiers.NoAccess
                .TypeRef = "LAST_NAME"
            End With
            oSchema.Add(oTributeAcknowledgementToLastName)

            Dim oTributeAcknowledgementToEmailAddress As StringValuePropertyInfo = New StringValuePropertyInfo()
            With oTributeAcknowledgementToEmailAddress
                .Name = "TributeAcknowledgementToEmailAddress"
                .ColumnName = "TRIBUTE_ACK_TO_EMAIL_ADDRESS"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.Normal
                .Caption = "Email Address"
                .Description = "This value property displays the tribute acknowledgement to email address."
                .IsValueType = True
                .MaxLength = 100
                .ValidationExpression = "^.+@[\w-]+\.\w+"
                .AccessModifier = AccessModifiers.NoAccess
                .TypeRef = "EMAIL_ADDRESS"
            End With
            oSchema.Add(oTributeAcknowledgementToEmailAddress)

            Dim oTributeAcknowledgementToCompanyName As StringValuePropertyInfo = New StringValuePropertyInfo()
            With oTributeAcknowledgementToCompanyName
                .Name = "TributeAcknowledgementToCompanyName"
                .ColumnName = "TRIBUTE_ACK_TO_COMPANY_NAME"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.Normal
                .Caption = "Company"
                .Description = "This value property displays the tribute acknowledgement to company name."
                .IsValueType = True
                .MaxLength = 80
                .AccessModifier = AccessModifiers.NoAccess
                .TypeRef = "FULL_NAME"
            End With
            oSchema.Add(oTributeAcknowledgementToCompanyName)

            Dim oTributeAcknowledgementToAddress1 As StringValuePropertyInfo = New StringValuePropertyInfo()
            With oTributeAcknowledgementToAddress1
                .Name = "TributeAcknowledgementToAddress1"
                .ColumnName = "TRIBUTE_ACK_TO_ADDRESS_1"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.Normal
                .Caption = "Address"
                .Description = "This value property displays the tribute acknowledgement to address line 1."
                .IsValueType = True
                ' Both address lines are 80 characters with the ADDRESS_LINE TypeRef and the same
                ' Caption "Address". Only their Name and ColumnName tell them apart.
                .MaxLength = 80
                .AccessModifier = AccessModifiers.NoAccess
                .TypeRef = "ADDRESS_LINE"
            End With
            oSchema.Add(oTributeAcknowledgementToAddress1)

            Dim oTributeAcknowledgementToAddress2 As StringValuePropertyInfo = New StringValuePropertyInfo()
            With oTributeAcknowledgementToAddress2
                .Name = "TributeAcknowledgementToAddress2"
                .ColumnName = "TRIBUTE_ACK_TO_ADDRESS_2"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.Normal
                .Caption = "Address"
                .Description = "This value property displays the tribute acknowledgement to address line 2."
                .IsValueType = True
                .MaxLength = 80
                .AccessModifier = AccessModifiers.NoAccess
                .TypeRef = "ADDRESS_LINE"
            End With
            oSchema.Add(oTributeAcknowledgementToAddress2)

            Dim oTributeAcknowledgementToCity As StringValuePropertyInfo = New StringValuePropertyInfo()
            With oTributeAcknowledgementToCity
                .Name = "TributeAcknowledgementToCity"
                .ColumnName = "TRIBUTE_ACK_TO_CITY"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.Normal
                .Caption = "City"
                .Description = "This value property displays the tribute acknowledgement to city."
                .IsValueType = True
                .MaxLength = 40
                .Capitalization = CapitalizationRuleEnum.Proper
                .AccessModifier = AccessModifiers.NoAccess
                .TypeRef = "ADDRESS_CITY"
            End With
            oSchema.Add(oTributeAcknowledgementToCity)

            Dim oTributeAcknowledgementToState As StringValuePropertyInfo = New StringValuePropertyInfo()
            With oTributeAcknowledgementToState
                .Name = "TributeAcknowledgementToState"
                .ColumnName = "TRIBUTE_ACK_TO_STATE"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.Normal
                .Caption = "State"
                .Description = "This value property displays the tribute acknowledgement to state."
                .IsValueType = True
                ' State allows up to 40 characters and is upper-cased. No code list is attached,
                ' unlike the country below, which is a CodePropertyInfo.
                .MaxLength = 40
                .Capitalization = CapitalizationRuleEnum.Uppercase
                .AccessModifier = AccessModifiers.NoAccess
                .TypeRef = "STATE_CODE"
            End With
            oSchema.Add(oTributeAcknowledgementToState)

            Dim oTributeAcknowledgementToPostalCode As StringValuePropertyInfo = New StringValuePropertyInfo()
            With oTributeAcknowledgementToPostalCode
                .Name = "TributeAcknowledgementToPostalCode"
                .ColumnName = "TRIBUTE_ACK_TO_POSTAL_CODE"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.Normal
                .Caption = "Postal Code"
                .Description = "This value property displays the tribute acknowledgement to postal code."
                .IsValueType = True
                ' Postal codes are limited to 15 characters with no pattern check.
                .MaxLength = 15
                .AccessModifier = AccessModifiers.NoAccess
                .TypeRef = "POSTAL_CODE"
            End With
            oSchema.Add(oTributeAcknowledgementToPostalCode)

            Dim oTributeMessage As StringValuePropertyInfo = New StringValuePropertyInfo()
            With oTributeMessage
                .Name = "TributeMessage"
                .ColumnName = "TRIBUTE_MESSAGE"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.Normal
                .Caption = "Tribute Message"
                .Description = "This value property displays the tribute message."
                .IsValueType = True
                .MaxLength = 255
                .AccessModifier = AccessModifiers.NoAccess
                .TypeRef = "COMMENTS_MEDIUM"
            End With
            oSchema.Add(oTributeMessage)

            Dim oCompanyMatchesGiftFlag As BooleanValuePropertyInfo = New BooleanValuePropertyInfo()
            With oCompanyMatchesGiftFlag
                ' This flag declares no default, so it stays unset on a new row until a value is
                ' given. CompanyMatchingGift and the matching gift company and employee names sit
                ' beside it with no declared rule linking them.
                .Name = "CompanyMatchesGiftFlag"
                .ColumnName = "COMPANY_MATCHES_GIFT_FLAG"
                .Type = GetType(Boolean)
                .PropertyType = PropertyTypeEnum.Normal
                .Caption = "Company Matches Gift?"
                .Description = "This value property displays the company matches gift flag."
                .IsValueType = True
                .AccessModifier = AccessModifiers.NoAccess
                .TypeRef = "YES_NO"
            End With
            oSchema.Add(oCompanyMatchesGiftFlag)

            Dim oCompanyMatchingGift As StringValuePropertyInfo = New StringValuePropertyInfo()
            With oCompanyMatchingGift
                .Name = "CompanyMatchingGift"
                .ColumnName = "COMPANY_MATCHING_GIFT"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.Normal
                .Caption = "Company Matching Gift"
                .Description = "This value property displays the company matching gift."
                .IsValueType = True
                .MaxLength = 80
                .AccessModifier = AccessModifiers.NoAccess
                .TypeRef = "FULL_NAME"
            End With
            oSchema.Add(oCompanyMatchingGift)

            Dim oMatchingGiftCompanyName As StringValuePropertyInfo = New StringValuePropertyInfo()
            With oMatchingGiftCompanyName
                .Name = "MatchingGiftCompanyName"
                .ColumnName = "MATCHING_GIFT_COMPANY_NAME"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.Normal
                .Caption = "Matching Gift Employer"
                .Description = "This value property displays the matching gift employer name."
                .IsValueType = True
                .MaxLength = 80
                .AccessModifier = AccessModifiers.NoAccess
                .TypeRef = "FULL_NAME"
            End With
            oSchema.Add(oMatchingGiftCompanyName)

            Dim oMatchingGiftEmployeeName As StringValuePropertyInfo = New StringValuePropertyInfo()
            With oMatchingGiftEmployeeName
                .Name = "MatchingGiftEmployeeName"
                .ColumnName = "MATCHING_GIFT_EMPLOYEE_NAME"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.Normal
                .Caption = "Matching Gift Employee"
                .Description = "This value property displays the matching gift employee name."
                .IsValueType = True
                .MaxLength = 80
                .AccessModifier = AccessModifiers.NoAccess
                .TypeRef = "FULL_NAME"
            End With
            oSchema.Add(oMatchingGiftEmployeeName)

            Dim oNextRecurringGiftAmount As DecimalValuePropertyInfo = New DecimalValuePropertyInfo()
            With oNextRecurringGiftAmount
                .Name = "NextRecurringGiftAmount"
                .ColumnName = "NEXT_RECURRING_GIFT_AMOUNT"
                .Type = GetType(Decimal)
                .PropertyType = PropertyTypeEnum.Normal
                .Caption = "Next Recurring Gift Amount"
                .Description = ""
                .IsValueType = True
                .DatabaseFillPriority = DatabasePropertyLoadPriority.Always
                .DefaultValue = 0
                ' Like InstallmentAmount, this amount may be negative. It defaults to 0 and uses
                ' fill priority Always.
                .MinValue = -9999999999999.99D
                .MaxValue = 9999999999999.99D
                .AccessModifier = AccessModifiers.NoAccess
                .TypeRef = "AMOUNT"
            End With
            oSchema.Add(oNextRecurringGiftAmount)


            Dim oPlanTypeCodeProp As CodePropertyInfo = New CodePropertyInfo()
            With oPlanTypeCodeProp
                ' Each code property sets PropertyType to Code. The AppCode ones add Subsystem and
                ' Type CodeParameters, and the third CodeParameter argument is False in every
                ' parameter added in this method.
                .Name = "PlanTypeCode"
                .ColumnName = "PLAN_TYPE_CODE"
                .IsValueType = True
                .PropertyType = PropertyTypeEnum.Code
                .Type = GetType(AppCode)
                .Caption = "Plan Type"
                .Description = "This code property displays the Plan Type code."
                .DatabaseFillPriority = DatabasePropertyLoadPriority.Always
                .AccessModifier = AccessModifiers.NoAccess
                ' Subsystem and Type select the code list that this value is drawn from. Changing
                ' either string points the property at a different list.
                .Parameters.Add(New CodeParameter("Subsystem", "FND", False))
                .Parameters.Add(New CodeParameter("Type", "PLAN_TYPE", False))
            End With
            oSchema.Add(oPlanTypeCodeProp)

            Dim oPledgePaymentFrequencyCodeProp As CodePropertyInfo = New CodePropertyInfo()
            With oPledgePaymentFrequencyCodeProp
                .Name = "PledgePaymentFrequencyCode"
                .ColumnName = "PLEDGE_PAYMENT_FREQUENCY_CODE"
                .IsValueType = True
                .PropertyType = PropertyTypeEnum.Code
                .Type = GetType(AppCode)
                .Caption = "Pledge Payment Frequency"
                .Description = "This code property displays the Pledge Payment Frequency code."
                .DatabaseFillPriority = DatabasePropertyLoadPriority.Always
                .AccessModifier = AccessModifiers.NoAccess
                ' This is the only code property here drawn from the ORD subsystem. The others use
                ' FND, or CUS for the name prefix.
                .Parameters.Add(New CodeParameter("Subsystem", "ORD", False))
                .Parameters.Add(New CodeParameter("Type", "PAY_FREQUENCY", False))
            End With
            oSchema.Add(oPledgePaymentFrequencyCodeProp)

            Dim oTributeTypeCodeProp As CodePropertyInfo = New CodePropertyInfo()
            With oTributeTypeCodeProp
                .Name = "TributeTypeCode"
                .ColumnName = "TRIBUTE_TYPE_CODE"
                .IsValueType = True
                .PropertyType = PropertyTypeEnum.Code
                .Type = GetType(AppCode)
                .Caption = "Tribute Type"
                .Description = "This code property displays the Tribute Type code."
                .DatabaseFillPriority = DatabasePropertyLoadPriority.Always
                .AccessModifier = AccessModifiers.NoAccess
                .Parameters.Add(New CodeParameter("Subsystem", "FND", False))
                .Parameters.Add(New CodeParameter("Type", "TRIBUTE_TYPE", False))
            End With
            oSchema.Add(oTributeTypeCodeProp)

            Dim oGiftFrequencyCodeProp As CodePropertyInfo = New CodePropertyInfo()
            With oGiftFrequencyCodeProp
                .Name = "GiftFrequencyCode"
                .ColumnName = "GIFT_FREQUENCY_CODE"
                .IsValueType = True
                .PropertyType = PropertyTypeEnum.Code
                .Type = GetType(AppCode)
                .Caption = "Gift Frequency"
                .Description = "This code property displays the Gift Frequency Code."
                .DatabaseFillPriority = DatabasePropertyLoadPriority.Always
                .AccessModifier = AccessModifiers.NoAccess
                .Parameters.Add(New CodeParameter("Subsystem", "FND", False))
                .Parameters.Add(New CodeParameter("Type", "GIFT_FREQUENCY", False))
            End With
            oSchema.Add(oGiftFrequencyCodeProp)

            Dim oRecurringGiftStatusCodeProp As CodePropertyInfo = New CodePropertyInfo()
            With oRecurringGiftStatusCodeProp
                .Name = "RecurringGiftStatusCode"
                .ColumnName = "RECURRING_GIFT_STATUS_CODE"
                .IsValueType = True
                .PropertyType = PropertyTypeEnum.Code
                .Type = GetType(AppCode)
                .Caption = "Recurring Gift Status"
                .Description = "This code property displays the Recurring Gift Status Code."
                .DatabaseFillPriority = DatabasePropertyLoadPriority.Always
                .AccessModifier = AccessModifiers.NoAccess
                .Parameters.Add(New CodeParameter("Subsystem", "FND", False))
                .Parameters.Add(New CodeParameter("Type", "RECURRING_GIFT_STATUS", False))
            End With
            oSchema.Add(oRecurringGiftStatusCodeProp)

            Dim oTributeAcknowledgementToCountryCode As CodePropertyInfo = New CodePropertyInfo()
            With oTributeAcknowledgementToCountryCode
                .Name = "TributeAcknowledgementToCountryCode"
                .ColumnName = "TRIBUTE_ACK_TO_COUNTRY_CODE"
                .IsValueType = True
                .PropertyType = PropertyTypeEnum.Code
                ' This uses CountryCode rather than AppCode, and no Subsystem or Type parameters
                ' are added.
                .Type = GetType(CountryCode)
                .Caption = "Country"
                .Description = "This value property displays the tribute acknowledgement to country code."
                .AccessModifier = AccessModifiers.NoAccess
            End With
            oSchema.Add(oTributeAcknowledgementToCountryCode)

            Dim oTributeAcknowledgementToPrefix As CodePropertyInfo = New CodePropertyInfo()
            With oTributeAcknowledgementToPrefix
                .Name = "TributeAcknowledgementToPrefix"
                .ColumnName = "TRIBUTE_ACK_TO_PREFIX"
                .IsValueType = True
                .PropertyType = PropertyTypeEnum.Code
                .Type = GetType(AppCode)
                .Caption = "Prefix"
                .Description = "This value property displays the tribute acknowledgement to prefix."
                .AccessModifier = AccessModifiers.NoAccess
                ' The name prefix is read from the CUS subsystem's NAME_PREFIX list, not from an
                ' FND list.
                .Parameters.Add(New CodeParameter("Subsystem", "CUS", False))
                .Parameters.Add(New CodeParameter("Type", "NAME_PREFIX", False))
            End With
            oSchema.Add(oTributeAcknowledgementToPrefix)

            Dim oTributeDonationContactAcknowledgementLetterId As CodePropertyInfo = New CodePropertyInfo()
            With oTributeDonationContactAcknowledgementLetterId
                .Name = "TributeDonationContactAcknowledgementLetterId"
                .ColumnName = "TRIBUTE_DONATION_CONTACT_ACK_LETTER_ID"
                .IsValueType = True
                .PropertyType = PropertyTypeEnum.Code
                ' The letter code comes from FNDStandardLetterList, limited by OPTION_1 set to
                ' "TRIBUTE_ACK".
                .Type = GetType(FNDStandardLetterList)
                .Caption = "Letter Code"
                .Description = "This code property displays the letter code for tribute donation contact."
                .AccessModifier = AccessModifiers.NoAccess
                .Parameters.Add(New CodeParameter("OPTION_1", "TRIBUTE_ACK", False))
            End With
            oSchema.Add(oTributeDonationContactAcknowledgementLetterId)

#Region "Child Lists"

            ' Related rows are exposed as list properties with IsValueType False and no
            ' ColumnName, so they add no column to ORDER_FND_DETAIL. MinOccurs 0 with MaxOccurs 1
            ' allows zero or one related customer.
            Dim oSoftCreditCustomer As ListPropertyInfo = New ListPropertyInfo()
            With oSoftCreditCustomer
                .Name = "SoftCreditCustomer"
                .Type = GetType(ICustomer)
                .PropertyType = PropertyTypeEnum.List
                .Caption = "Soft Credit Customer"
                .Description = "This list property displays the Soft Credits customer details"
                .IsValueType = False
                ' Type names the related item interface, while TargetCollectionInterface names the
                ' collection interface that holds such items. Here they are ICustomer and
                ' ICustomers.
                .Relationship.TargetCollectionInterface = GetType(ICustomers)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 1
                ' The soft-credit customer is found by master ID and sub ID together. Both pairs
                ' use Current_To_Child, so the values flow from this row to the customer side.
                .Relationship.Add(New RelationshipPair("SoftCreditMasterCustomer", "MasterCustomerId",
                                                       True, ValuePropogationFlags.Current_To_Child))
                .Relationship.Add(New RelationshipPair("SoftCreditSubCustomer", "SubCustomerId",
                                                       True, ValuePropogationFlags.Current_To_Child))

                ' All child lists in this schema declare OneToOne.
                .Relationship.RelationshipType = RelationshipTypeEnum.OneToOne
                .AccessModifier = AccessModifiers.NoAccess
            End With
            oSchema.Add(oSoftCreditCustomer)

            Dim oInTributeToCustomer As ListPropertyInfo = New ListPropertyInfo()
            With oInTributeToCustomer
                .Name = "InTributeToCustomer"
                .Type = GetType(ICustomer)
                .PropertyType = PropertyTypeEnum.List
                .Caption = "In Tribute To Customer"
                .Description = "This list property displays the 'In Tribute To' customer."
                .IsValueType = False
                ' MasterCustomerId and SubCustomerId are the same target properties used by
                ' SoftCreditCustomer and TributeAcknowledgementCustomer. The three customer links
                ' differ only in which pair of local columns feeds them.
                .Relationship.TargetCollectionInterface = GetType(ICustomers)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 1
                ' The same two-part lookup as the soft-credit customer, driven by the InTributeTo
                ' columns.
                .Relationship.Add(New RelationshipPair("InTributeToMasterCustomer", "MasterCustomerId",
                                                       True, ValuePropogationFlags.Current_To_Child))
                .Relationship.Add(New RelationshipPair("InTributeToSubCustomer", "SubCustomerId",
                                                       True, ValuePropogationFlags.Current_To_Child))

                .Relationship.RelationshipType = RelationshipTypeEnum.OneToOne
                .AccessModifier = AccessModifiers.NoAccess
            End With
            oSchema.Add(oInTributeToCustomer)

            Dim oOrderDetail As ListPropertyInfo = New ListPropertyInfo()
            With oOrderDetail
                .Name = "OrderDetail"
                .Type = GetType(IOrderDetail)
                .PropertyType = PropertyTypeEnum.List
                .Caption = "Order Detail"
                .Description = "This list property displays the order detail."
                .IsValueType = False
                ' Every RelationshipPair in this method passes True as its third argument and
                ' Current_To_Child as its propagation flag. The first string names the property on
                ' this row and the second names it on the related type.
                .Relationship.TargetCollectionInterface = GetType(IOrderDetails)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 1
                ' Both parts of the composite key are paired. With only OrderNumber, the
                ' relationship would reach every line of the order rather than this one line.
                .Relationship.Add(New RelationshipPair("OrderNumber", "OrderNumber",
                                                       True, ValuePropogationFlags.Current_To_Child))
                .Relationship.Add(New RelationshipPair("OrderLineNumber", "OrderLineNumber",
                                                       True, ValuePropogationFlags.Current_To_Child))

                .Relationship.RelationshipType = RelationshipTypeEnum.OneToOne
                .AccessModifier = AccessModifiers.NoAccess
            End With
            oSchema.Add(oOrderDetail)

            Dim oFundRaisingAuctionItemInfo As ListPropertyInfo = New ListPropertyInfo()
            With oFundRaisingAuctionItemInfo
                .Name = "FundRaisingAuctionItemInfo"
                .Type = GetType(IFundRaisingAuctionItem)
                .PropertyType = PropertyTypeEnum.List
                .Caption = "FundRaising Auction Item Info"
                .Description = "This list property displays the Fund Raising Auction Item Information."
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(IFundRaisingAuctionItems)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 1
                ' A single ID pair links the auction item. FundRaisingAuctionItemId is a Long
                ' limited to 0 to 9999999999 above.
                .Relationship.Add(New RelationshipPair("FundRaisingAuctionItemId", "FundRaisingAuctionItemId",
                                           True, ValuePropogationFlags.Current_To_Child))

                .Relationship.RelationshipType = RelationshipTypeEnum.OneToOne
                .AccessModifier = AccessModifiers.NoAccess
            End With
            oSchema.Add(oFundRaisingAuctionItemInfo)

            Dim oMatchedGiftOrders As ListPropertyInfo = New ListPropertyInfo()
            With oMatchedGiftOrders
                .Name = "MatchedGiftOrders"
                ' This list refers back to this same collection type: it holds other fundraising
                ' detail rows, not a related entity.
                .Type = GetType(IOrderFundRaisingDetails)
                .PropertyType = PropertyTypeEnum.List
                .Caption = "MatchingGift OrderList Info"
                .Description = "This property will list all the donation orders for with which current matching gift is matched."
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(IOrderFundRaisingDetails)
                .Relationship.MinOccurs = 0
                ' MaxOccurs is 0 here, while every other child list in this schema uses 1.
                .Relationship.MaxOccurs = 0
                ' Rows match when their MatchingGiftOrderNumber and MatchingGiftOrderLineNumber
                ' equal this row's OrderNumber and OrderLineNumber. MatchingGiftOrderNumber uses
                ' the same width, pad character and prefix as OrderNumber, so both sides are
                ' formatted alike.
                .Relationship.Add(New RelationshipPair("OrderNumber", "MatchingGiftOrderNumber",
                                           True, ValuePropogationFlags.Current_To_Child))
                .Relationship.Add(New RelationshipPair("OrderLineNumber", "MatchingGiftOrderLineNumber",
                                           True, ValuePropogationFlags.Current_To_Child))

                .Relationship.RelationshipType = RelationshipTypeEnum.OneToOne
                .AccessModifier = AccessModifiers.NoAccess
            End With
            oSchema.Add(oMatchedGiftOrders)

            Dim oOrderMaster As ListPropertyInfo = New ListPropertyInfo()
            With oOrderMaster
                .Name = "OrderMaster"
                .Type = GetType(IOrderMaster)
                .PropertyType = PropertyTypeEnum.List
                .Caption = "OrderMaster"
                .Description = "This list property will return OrderMaster"
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(IOrderMasters)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 1
                ' Only OrderNumber is paired, because the order master is matched per order, not
                ' per line. OrderDetail, below, pairs both key parts.
                .Relationship.Add(New RelationshipPair("OrderNumber", "OrderNumber",
                                                       True, ValuePropogationFlags.Current_To_Child))

                .Relationship.RelationshipType = RelationshipTypeEnum.OneToOne
                .AccessModifier = AccessModifiers.NoAccess
            End With
            oSchema.Add(oOrderMaster)

            Dim oPlanDetails As ListPropertyInfo = New ListPropertyInfo()
            With oPlanDetails
                .Name = "PlanDetails"
                .Type = GetType(ICustomerFundRaisingMatchingGiftPlan)
                .PropertyType = PropertyTypeEnum.List
                .Caption = "PlanDetails"
                .Description = "This list property will display plan description"
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(ICustomerFundRaisingMatchingGiftPlans)

                ' PlanDetails is the only child list declared with MinOccurs 1. Every other list
                ' allows zero related rows.
                .Relationship.MinOccurs = 1
                .Relationship.MaxOccurs = 1
                ' The local property name ends in "ID" and the target name ends in "Id". The two
                ' strings must match their schemas' property names exactly, case included.
                .Relationship.Add(New RelationshipPair("CustomerFundRaisingMatchingGiftPlanID", "CustomerFundRaisingMatchingGiftPlanId",
                                           True, ValuePropogationFlags.Current_To_Child))

                .Relationship.RelationshipType = RelationshipTypeEnum.OneToOne
                .AccessModifier = AccessModifiers.NoAccess
            End With
            oSchema.Add(oPlanDetails)

            Dim oTributeAcknowledgementCustomer As ListPropertyInfo = New ListPropertyInfo()
            With oTributeAcknowledgementCustomer
                .Name = "TributeAcknowledgementCustomer"
                .Type = GetType(ICustomer)
                .PropertyType = PropertyTypeEnum.List
                .Caption = "Tribute Acknowledgement Customer"
                .Description = "This list property displays the 'Tribute Acknowledgement' customer."
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(ICustomers)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 1
                ' A third customer link on the same pattern. Its sub ID is limited to 0 to 99 in
                ' this schema, while the in-tribute-to sub ID allows up to 999.
                .Relationship.Add(New RelationshipPair("TributeAcknowledgementMasterCustomerId", "MasterCustomerId",
                                                       True, ValuePropogationFlags.Current_To_Child))
                .Relationship.Add(New RelationshipPair("TributeAcknowledgementSubCustomerId", "SubCustomerId",
                                                       True, ValuePropogationFlags.Current_To_Child))

                .Relationship.RelationshipType = RelationshipTypeEnum.OneToOne
                .AccessModifier = AccessModifiers.NoAccess
            End With
            oSchema.Add(oTributeAcknowledgementCustomer)


            'Create Property And it's Informormation
            Dim oMatchingGiftOrderInfo As ObjectValuePropertyInfo = New ObjectValuePropertyInfo()
            ' This property and the ones that follow have no ColumnName, so they are not tied to a
            ' column of ORDER_FND_DETAIL.
            With oMatchingGiftOrderInfo
                .Name = "MatchingGiftOrderInfo"
                ' ObjectValuePropertyInfo with Type IOrderDetail holds a whole order-detail object
                ' as the value, not a scalar, yet it is still marked IsValueType True.
                ' GiftBeingMatchedOrderInfo below has the same shape.
                .Type = GetType(IOrderDetail)
                .PropertyType = PropertyTypeEnum.Normal
                .Caption = "MatchingGiftOrderInfo"
                .Description = "This transient property displays the matching gift order information."
                .IsValueType = True
                .AccessModifier = AccessModifiers.NoAccess
            End With
            oSchema.Add(oMatchingGiftOrderInfo)

            Dim oGiftBeingMatchedOrderInfo As ObjectValuePropertyInfo = New ObjectValuePropertyInfo()
            With oGiftBeingMatchedOrderInfo
                .Name = "GiftBeingMatchedOrderInfo"
                .Type = GetType(IOrderDetail)
                .PropertyType = PropertyTypeEnum.Normal
                .Caption = "GiftBeingMatchedOrderInfo"
                .Description = "This transient property displays the gift being matched order information."
                .IsValueType = True
                .AccessModifier = AccessModifiers.NoAccess
            End With
            oSchema.Add(oGiftBeingMatchedOrderInfo)

            ' No ColumnName, no range and no default are set for this amount.
            Dim oMatchedDonationAmount As DecimalValuePropertyInfo = New DecimalValuePropertyInfo()
            With oMatchedDonationAmount
                .Name = "MatchedDonationAmount"
                .Type = GetType(Decimal)
                .PropertyType = PropertyTypeEnum.Normal
                .Caption = "Matched Donation Amount"
                .Description = "This property will return Matched Donation Amount"
                .IsValueType = True
                .AccessModifier = AccessModifiers.NoAccess
            End With
            oSchema.Add(oMatchedDonationAmount)

            Dim oFormattedOrderOrderLineNumberProp As StringValuePropertyInfo = New StringValuePropertyInfo()
            With oFormattedOrderOrderLineNumberProp
                .Name = "FormattedOrderOrderLineNumber"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.Normal
                .Caption = ""
                .Description = "This transient property will return Formatted Order OrderLine Number"
                .IsValueType = True
                .AccessModifier = AccessModifiers.NoAccess
            End With
            oSchema.Add(oFormattedOrderOrderLineNumberProp)

            Dim oMatchingGiftDonorName As StringValuePropertyInfo = New StringValuePropertyInfo()
            With oMatchingGiftDonorName
                .Name = "MatchingGiftDonorName"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.Normal
                .Caption = ""
                .Description = "This transient property will return Matching Gift Donor Name"
                .IsValueType = True
                .AccessModifier = AccessModifiers.NoAccess
            End With
            oSchema.Add(oMatchingGiftDonorName)

            Dim oMatchingGiftTotalAmount As DecimalValuePropertyInfo = New DecimalValuePropertyInfo()
            With oMatchingGiftTotalAmount
                ' Like MatchedDonationAmount, a Decimal with no ColumnName, no bounds and no
                ' default. Any value from -7.5 upward is accepted as far as this schema declares.
                .Name = "MatchingGiftTotalAmount"
                .Type = GetType(Decimal)
                .PropertyType = PropertyTypeEnum.Normal
                .Caption = ""
                .Description = "This transient property will return MatchingGift Total Amount"
                .IsValueType = True
                .AccessModifier = AccessModifiers.NoAccess
            End With
            oSchema.Add(oMatchingGiftTotalAmount)

            Dim oIsAddressValidated As BooleanValuePropertyInfo = New BooleanValuePropertyInfo()
            With oIsAddressValidated
                .Name = "IsAddressValidated"
                .Type = GetType(Boolean)
                .PropertyType = PropertyTypeEnum.Normal
                .Caption = "IsAddressValidated"
                .Description = "This transient property determines if the address is validated."
                .IsValueType = True
                .AccessModifier = AccessModifiers.NoAccess
                ' The only column-less property here with an explicit default: False until set.
                .DefaultValue = False
            End With
            oSchema.Add(oIsAddressValidated)

#End Region

            ' The schema is registered only after every property and child list has been added to
            ' it. Keep this call last so nothing registered is missing properties.
            Schemas.Add(oSchema)

        End Sub

    End Class


End Namespace
