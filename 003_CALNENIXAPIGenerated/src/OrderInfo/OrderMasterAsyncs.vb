' Holds a bindable, serializable list of order master async business objects on top of the
' framework's BusinessObjectCollection, and describes how they map to the ORDER_MASTER_ASYNC
' table. InitializeClass names the list and resolves the list and item interfaces to concrete API
' types through App.GetAPITypeForInterface. InitializeSchema reads the list interface stored by
' InitializeClass and registers one schema: column properties, two code lookups, a child detail
' list and four parent lookups. The typed members wrap the base collection's untyped operations
' and cast results to IOrderMasterAsync. The batch and production operations here only throw, so
' callers rely on an overriding type.
Option Explicit On

Imports CALNENIX.API.Core
Imports CALNENIX.API.OrderInfo
Imports CALNENIX.Enumerations

Namespace OrderInfo
    ''' <summary>
    ''' Serializable is what makes the streaming constructor below necessary. Bindable and
    ''' ListBindable mark the list for data binding, and the shared PropertyDescriptors function
    ''' supplies the item columns that binding sees.
    ''' </summary>
    <ComponentModel.Description("A collection of Order Master Async objects")>
    <ComponentModel.Bindable(True)>
    <ComponentModel.ListBindable(True)>
    <Serializable>
    Public Class OrderMasterAsyncs
        Inherits BusinessObjectCollection
        Implements IOrderMasterAsyncs

#Region "Constructors"

        ''' <summary>
        ''' Each constructor only forwards to the matching BusinessObjectCollection constructor.
        ''' This class declares no fields of its own, so all state lives in the base type.
        ''' </summary>
        Public Sub New()

            MyBase.New()
        End Sub

        ''' <summary>
        ''' Passes the organization and organization unit straight to the base type. No validation
        ''' or upper-casing happens here, although the schema marks both columns as uppercase with
        ''' at most 8 characters.
        ''' </summary>
        Public Sub New(ByVal OrgId As String,
                       ByVal OrgUnitId As String)
            MyBase.New(OrgId, OrgUnitId)
        End Sub

        ''' <summary>
        ''' Gives the list a name and a parent business object. InitializeClass replaces Name only
        ''' when it is empty, so a name that is already set when it runs is kept.
        ''' </summary>
        Public Sub New(ByVal Name As String,
                       ByVal ParentObject As IBusinessObject)

            MyBase.New(Name, ParentObject)
        End Sub

        ''' <summary>
        ''' The runtime formatter looks for this exact signature when it deserializes a type that
        ''' implements ISerializable. It must stay even though nothing in this class calls it.
        ''' </summary>
        Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo,
                       ByVal context As System.Runtime.Serialization.StreamingContext)

            MyBase.New(info, context)
        End Sub

#End Region

#Region "Class Initialization"

        ''' <summary>
        ''' Initializes a new instance of the class.
        ''' </summary>
        Protected Overrides Sub InitializeClass()

            ' Supplies the default list name only when none was given. The check reads
            ' Name.Length, so it expects Name to be an empty string rather than Nothing.
            If Me.Name.Length = 0 Then
                Me.Name = "OrderMasterAsyncs"
            End If

            ' Tags the list with the OrderInfo area of the API so the framework can group it with
            ' the other order types.
            Me.CALNENIXNamespace = NamespaceEnum.OrderInfo

            ' InitializeSchema reads _ListInterface.FullName for the schema name. This assignment
            ' must therefore happen before the schema is built, or that call would fail on
            ' Nothing.
            Me._ListInterface = GetType(IOrderMasterAsyncs)
            ' Maps the interface to whatever concrete class the application registers for it, so a
            ' derived implementation can replace this one without changing the callers.
            Me._ListType = App.GetAPITypeForInterface(_ListInterface)
            ' The item interface and its resolved type tell the base collection what kind of
            ' object each entry is. PropertyDescriptors resolves the same interface separately.
            Me._ItemInterface = GetType(IOrderMasterAsync)
            Me._ItemType = App.GetAPITypeForInterface(_ItemInterface)

        End Sub

#End Region

#Region "Generated Business Object Methods"

        ''' <summary>
        ''' Returns Nothing for an index outside 0 to Count - 1 instead of throwing. With three
        ''' items, indexes 0, 1 and 2 return objects, while 3 or -1 return Nothing, so callers must
        ''' check the result.
        ''' </summary>
        Default ReadOnly Property Item(ByVal nIndex As Integer) As IOrderMasterAsync Implements IOrderMasterAsyncs.Item
            Get
                If nIndex >= 0 And nIndex < Me.Items.Count Then
                    ' CType on a reference type throws InvalidCastException if the stored item
                    ' does not implement IOrderMasterAsync.
                    Return CType(MyBase.Item(nIndex), IOrderMasterAsync)
                Else
                    Return Nothing
                End If
            End Get
        End Property

        ''' <summary>
        ''' Loads the list by its key. It clears any earlier filter, adds a single equality
        ''' criterion on OrderMasterAsyncId, which is the schema's KeyPosition 1 column, and then
        ''' runs the inherited parameterless Fill to query with that filter.
        ''' </summary>
        Public Overridable Overloads Sub Fill(ByVal OrderMasterAsyncId As Long) Implements IOrderMasterAsyncs.Fill

            ' Without this reset, criteria left over from an earlier fill would be combined with
            ' the new id and could hide the wanted row.
            Me.Filter.Reset()
            Me.Filter.Add("OrderMasterAsyncId", OrderMasterAsyncId)

            Me.Fill()

        End Sub

        ''' <summary>
        ''' Returns the position of the added item, which assumes the base Add appends at the end.
        ''' With two items already present, Count becomes 3 after the add and the method returns 2.
        ''' </summary>
        Public Function Add(ByVal Item As IOrderMasterAsync) As Integer Implements IOrderMasterAsyncs.Add

            MyBase.Add(Item)
            Return Me.Count - 1
        End Function

        ''' <summary>
        ''' Shadows hides the base AddNew only for callers that hold this type or the interface. A
        ''' call through a base-typed reference still reaches the untyped base version.
        ''' </summary>
        Public Shadows Function AddNew() As IOrderMasterAsync Implements IOrderMasterAsyncs.AddNew
            Return CType(MyBase.AddNew, IOrderMasterAsync)
        End Function

        ''' <summary>
        ''' Builds an item through the base factory and sets IsNewObjectFlag before returning it.
        ''' This lets later save logic tell it apart from rows loaded by Fill. AddNew above does not
        ''' set this flag itself.
        ''' </summary>
        Public Shadows Function CreateNew() As IOrderMasterAsync Implements IOrderMasterAsyncs.CreateNew

            Dim obj As IBusinessObject = MyBase.BaseCreateNew

            ' The flag is set on the untyped object before the cast, so it is already in place
            ' when the caller first sees the item.
            obj.IsNewObjectFlag = True

            Return CType(obj, IOrderMasterAsync)
        End Function

        ''' <summary>
        ''' Typed pass-through to the base removal, so the interface contract can accept
        ''' IOrderMasterAsync directly.
        ''' </summary>
        Public Overloads Sub Remove(ByVal Item As IOrderMasterAsync) Implements IOrderMasterAsyncs.Remove
            MyBase.Remove(Item)
        End Sub

        ''' <summary>
        ''' Opens the batch for process.
        ''' </summary>
        ''' <param name="Batch">The Batch.</param>
        ''' <returns>A string.</returns>
        Public Overridable Function OpenBatchForProcess(ByVal Batch As String) As String Implements IOrderMasterAsyncs.OpenBatchForProcess
            ' Overridable and always throwing here, so any working batch opening must come from a
            ' type that overrides this member.
            Throw New NotImplementedException(" OpenBatchForProcess is not implemeted in the generated layer.  Please use the base layer method.")
        End Function

        ''' <summary>
        ''' Processes to production.
        ''' </summary>
        ''' <param name="AsyncMasterID">The AsyncMasterID.</param>
        ''' <param name="TRSId">The TRSId.</param>
        ''' <returns>A Boolean.</returns>
        Public Overridable Function ProcessToProduction(ByVal AsyncMasterID As Long, ByVal TRSId As Long) As Boolean Implements IOrderMasterAsyncs.ProcessToProduction
            ' This overload takes an async master id and a second Long id, while the one below
            ' takes a batch string. Both throw unless overridden.
            Throw New NotImplementedException(" ProcessToProduction is not implemeted in the generated layer.  Please use the base layer method.")
        End Function

        ''' <summary>
        ''' Processes to production.
        ''' </summary>
        ''' <param name="Batch">The Batch.</param>
        ''' <returns>A string.</returns>
        Public Overridable Function ProcessToProduction(ByVal Batch As String) As String Implements IOrderMasterAsyncs.ProcessToProduction
            ' Batch-string form of the production step. It returns a string, unlike the Boolean of
            ' the id-based overload, and it also throws here.
            Throw New NotImplementedException(" ProcessToProduction is not implemeted in the generated layer.  Please use the base layer method.")
        End Function

#End Region

#Region "Schema Definition"

        ''' <summary>
        ''' Initializes the schema.
        ''' </summary>
        Protected Overrides Sub InitializeSchema()


            ' Builds a single schema object, fills it with property definitions in order, and adds
            ' it to Schemas once at the end, so nothing partial is registered if a step throws.
            Dim objMyBase As ISchema = New Core.Schema

            ' Named after the list interface's full name, which relies on InitializeClass having
            ' already set _ListInterface.
            objMyBase.Name = _ListInterface.FullName
            objMyBase.ItemCaption = "Order Master Async"
            objMyBase.TableName = "ORDER_MASTER_ASYNC"

            ' Marks the source as a table rather than another kind of database object, with
            ' ORDER_MASTER_ASYNC as the table name set just above.
            objMyBase.DatabaseObjectType = DatabaseObjectTypeEnum.Table

            'Value Property OrderMasterAsyncId Settings
            Dim propOrderMasterAsyncId As New LongValuePropertyInfo

            ' Primary key. It is auto-numbered with the number obtained before insert, required,
            ' read-only on update, and limited to 0 through 999999999999. That upper bound has
            ' twelve nines, so it exceeds Integer and needs the Long type declared here.
            With propOrderMasterAsyncId
                .Name = "OrderMasterAsyncId"
                .ColumnName = "ORDER_MASTER_ASYNC_ID"
                .Type = GetType(Long)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Order Master Async Id"
                .Description = "This value property displays the Order Master Async Id."
                .IsValueType = True
                .IsAutoNumbered = True
                .IsNumberGeneratedUpfront = True
                .IsRequired = True
                .IsReadOnly.OnUpdate = True
                .KeyPosition = 1
                .MinValue = 0
                .MaxValue = 999999999999
                .AccessModifier = AccessModifiers.Friends
                .TypeRef = "NUMERIC_ID"

            End With

            objMyBase.Add(propOrderMasterAsyncId)

            'Value Property OrganizationId Settings
            Dim propOrganizationId As New StringValuePropertyInfo

            ' Organization and unit are required, hold at most 8 characters, and use the uppercase
            ' rule. They are also the first two join columns of ReceiptTypeInfo below.
            With propOrganizationId
                .Name = "OrganizationId"
                .ColumnName = "ORG_ID"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Organization Id"
                .Description = "This value property displays the Organization Id."
                .IsValueType = True
                .IsRequired = True
                .MaxLength = 8
                .Capitalization = CapitalizationRuleEnum.Uppercase
                .AccessModifier = AccessModifiers.Friends
                .TypeRef = "ORG"

            End With

            objMyBase.Add(propOrganizationId)

            'Value Property OrganizationUnitId Settings
            Dim propOrganizationUnitId As New StringValuePropertyInfo

            With propOrganizationUnitId
                .Name = "OrganizationUnitId"
                .ColumnName = "ORG_UNIT_ID"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Organization Unit Id"
                .Description = "This value property displays the Organization Unit Id."
                .IsValueType = True
                .IsRequired = True
                .MaxLength = 8
                .Capitalization = CapitalizationRuleEnum.Uppercase
                .AccessModifier = AccessModifiers.Friends
                .TypeRef = "ORG"

            End With

            objMyBase.Add(propOrganizationUnitId)

            'Value Property BillMasterCustomerId Settings
            Dim propBillMasterCustomerId As New StringValuePropertyInfo

            ' The bill customer id is optional, holds at most 12 characters, and has no uppercase
            ' or padding rule, unlike the payor id further down.
            With propBillMasterCustomerId
                .Name = "BillMasterCustomerId"
                .ColumnName = "BILL_MASTER_CUSTOMER_ID"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Bill Master Customer Id"
                .Description = "This value property displays the Bill Master Customer Id."
                .IsValueType = True
                .MaxLength = 12
                .AccessModifier = AccessModifiers.Friends
                .TypeRef = "varchar"

            End With

            objMyBase.Add(propBillMasterCustomerId)

            'Value Property BillSubCustomerId Settings
            Dim propBillSubCustomerId As New IntegerValuePropertyInfo

            ' Sub customer numbers are limited to 0 through 999. Together with the master id, they
            ' form the two-column join to the bill customer.
            With propBillSubCustomerId
                .Name = "BillSubCustomerId"
                .ColumnName = "BILL_SUB_CUSTOMER_ID"
                .Type = GetType(Integer)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Bill Sub Customer Id"
                .Description = "This value property displays the Bill Sub Customer Id."
                .IsValueType = True
                .MinValue = 0
                .MaxValue = 999
                .AccessModifier = AccessModifiers.Friends
                .TypeRef = "SUB_SEQUENCE"

            End With

            objMyBase.Add(propBillSubCustomerId)

            'Value Property ShipMasterCustomerId Settings
            Dim propShipMasterCustomerId As New StringValuePropertyInfo

            ' The ship customer is optional and mirrors the bill customer's 12-character, unpadded
            ' master id.
            With propShipMasterCustomerId
                .Name = "ShipMasterCustomerId"
                .ColumnName = "SHIP_MASTER_CUSTOMER_ID"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Ship Master Customer Id"
                .Description = "This value property displays the Ship Master Customer Id."
                .IsValueType = True
                .MaxLength = 12
                .AccessModifier = AccessModifiers.Friends
                .TypeRef = "varchar"

            End With

            objMyBase.Add(propShipMasterCustomerId)

            'Value Property ShipSubCustomerId Settings
            Dim propShipSubCustomerId As New IntegerValuePropertyInfo

            ' Same 0 to 999 range as the bill sub customer. It pairs with ShipMasterCustomerId in
            ' the ShipCustomerInfo relationship.
            With propShipSubCustomerId
                .Name = "ShipSubCustomerId"
                .ColumnName = "SHIP_SUB_CUSTOMER_ID"
                .Type = GetType(Integer)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Ship Sub Customer Id"
                .Description = "This value property displays the Ship Sub Customer Id."
                .IsValueType = True
                .MinValue = 0
                .MaxValue = 999
                .AccessModifier = AccessModifiers.Friends
                .TypeRef = "SUB_SEQUENCE"

            End With

            objMyBase.Add(propShipSubCustomerId)

            'Value Property OrderDate Settings
            Dim propOrderDate As New DateValuePropertyInfo

            ' The order date has no default and is not required, so it may stay empty until set.
            With propOrderDate
                .Name = "OrderDate"
                .ColumnName = "ORDER_DATE"
                .Type = GetType(Date)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Order Date"
                .Description = "This value property displays the Order Date."
                .IsValueType = True
                .AccessModifier = AccessModifiers.Friends
                .TypeRef = "datetime"

            End With

            objMyBase.Add(propOrderDate)

            'Value Property ProcessedToProductionFlag Settings
            Dim propProcessedToProductionFlag As New BooleanValuePropertyInfo

            ' Defaults to False, so new rows start as not yet processed. ProcessedToProductionDate
            ' below carries no default.
            With propProcessedToProductionFlag
                .Name = "ProcessedToProductionFlag"
                .ColumnName = "PROCESSED_TO_PRODUCTION_FLAG"
                .Type = GetType(Boolean)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Processed To Production "
                .Description = "This value property displays the Processed To Production Flag."
                .IsValueType = True
                .DefaultValue = False
                .AccessModifier = AccessModifiers.Friends
                .TypeRef = "YES_NO"

            End With

            objMyBase.Add(propProcessedToProductionFlag)

            'Value Property ProcessedToProductionDate Settings
            Dim propProcessedToProductionDate As New DateValuePropertyInfo

            With propProcessedToProductionDate
                .Name = "ProcessedToProductionDate"
                .ColumnName = "PROCESSED_TO_PRODUCTION_DATE"
                .Type = GetType(Date)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Processed To Production Date"
                .Description = "This value property displays the Processed To Production Date."
                .IsValueType = True
                .AccessModifier = AccessModifiers.Friends
                .TypeRef = "datetime"

            End With

            objMyBase.Add(propProcessedToProductionDate)

            'Value Property Batch Settings
            Dim propBatch As New StringValuePropertyInfo

            ' Batch holds at most 10 characters and uses the uppercase rule. It is the only column
            ' typed as BATCH_ID.
            With propBatch
                .Name = "Batch"
                .ColumnName = "BATCH"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Batch"
                .Description = "This value property displays the Batch."
                .IsValueType = True
                .MaxLength = 10
                .Capitalization = CapitalizationRuleEnum.Uppercase
                .AccessModifier = AccessModifiers.Friends
                .TypeRef = "BATCH_ID"

            End With

            objMyBase.Add(propBatch)

            'Value Property CheckReference Settings
            Dim propCheckReference As New StringValuePropertyInfo

            ' Check reference and card transaction id both allow up to 8000 characters with no
            ' case rule.
            With propCheckReference
                .Name = "CheckReference"
                .ColumnName = "CHECK_REFERENCE"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Check Reference"
                .Description = "This value property displays the Check Reference."
                .IsValueType = True
                .MaxLength = 8000
                .AccessModifier = AccessModifiers.Friends
                .TypeRef = "varchar"

            End With

            objMyBase.Add(propCheckReference)

            'Value Property CCTransactionId Settings
            Dim propCCTransactionId As New StringValuePropertyInfo

            ' The CreditCardReqAnswer relationship below joins on this column alone.
            With propCCTransactionId
                .Name = "CCTransactionId"
                .ColumnName = "CC_TXN_ID"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "CC Transaction Id"
                .Description = "This value property displays the CC Transaction Id."
                .IsValueType = True
                .MaxLength = 8000
                .AccessModifier = AccessModifiers.Friends
                .TypeRef = "varchar"

            End With

            objMyBase.Add(propCCTransactionId)

            'Value Property PayorMasterCustomerId Settings
            Dim propPayorMasterCustomerId As New StringValuePropertyInfo

            ' Required payor id whose maximum length comes from the runtime parameters, not a
            ' constant. It is padded on the left with zeros and has no prefix. With a length of 8,
            ' these settings describe turning 123 into 00000123.
            With propPayorMasterCustomerId
                .Name = "PayorMasterCustomerId"
                .ColumnName = "PAYOR_MASTER_CUSTOMER_ID"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Payor Master Customer Id"
                .Description = "This value property displays the Payor Master Customer Id."
                .IsValueType = True
                .IsRequired = True
                ' This is read when the schema is built, so a later change to the runtime
                ' parameter does not affect a schema that already exists.
                .MaxLength = CInt(App.ApplicationRuntimeParameters.CustomerIDLength)
                .Capitalization = CapitalizationRuleEnum.Uppercase
                .PaddingDirection = StringPaddingDirectionEnum.Left
                .PaddingCharacter = "0"c
                .PaddingPrefix = ""
                .AccessModifier = AccessModifiers.Friends
                .TypeRef = "CUSTOMER_ID"

            End With

            objMyBase.Add(propPayorMasterCustomerId)

            'Value Property PayorSubCustomerId Settings
            Dim propPayorSubCustomerId As New IntegerValuePropertyInfo

            ' Required, unlike the bill and ship sub customer ids. It is limited to 0 through 999
            ' and pairs with PayorMasterCustomerId in PayorInfo.
            With propPayorSubCustomerId
                .Name = "PayorSubCustomerId"
                .ColumnName = "PAYOR_SUB_CUSTOMER_ID"
                .Type = GetType(Integer)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Payor Sub Customer Id"
                .Description = "This value property displays the Payor Sub Customer Id."
                .IsValueType = True
                .IsRequired = True
                .MinValue = 0
                .MaxValue = 999
                .AccessModifier = AccessModifiers.Friends
                .TypeRef = "SUB_SEQUENCE"

            End With

            objMyBase.Add(propPayorSubCustomerId)

            'Value Property AddedOn Settings
            Dim propAddedOn As New DateValuePropertyInfo

            ' AddedOn is required and defaults to today's date with no time part.
            With propAddedOn
                .Name = "AddedOn"
                .ColumnName = "ADDDATE"
                .Type = GetType(Date)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Added On"
                .Description = "This value property displays the date the record was added."
                .IsValueType = True
                .IsRequired = True
                ' The default is computed when the schema is built, not when a record is created.
                ' A schema kept across midnight would still offer the earlier date.
                .DefaultValue = Date.Today.Date
                .AccessModifier = AccessModifiers.Friends
                .TypeRef = "datetime"

            End With

            objMyBase.Add(propAddedOn)

            'Value Property AddedBy Settings
            Dim propAddedBy As New StringValuePropertyInfo

            ' AddedBy and ChangedBy share the USER_ID type with a maximum of 20 characters and the
            ' uppercase rule. Only AddedBy is required.
            With propAddedBy
                .Name = "AddedBy"
                .ColumnName = "ADDOPER"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Added By"
                .Description = "This value property displays the name of the person who created the record."
                .IsValueType = True
                .IsRequired = True
                .MaxLength = 20
                .Capitalization = CapitalizationRuleEnum.Uppercase
                .AccessModifier = AccessModifiers.Friends
                .TypeRef = "USER_ID"

            End With

            objMyBase.Add(propAddedBy)

            'Value Property ChangedOn Settings
            Dim propChangedOn As New DateValuePropertyInfo

            ' ChangedOn has no default and is not required, so a record that was never modified
            ' can leave it empty.
            With propChangedOn
                .Name = "ChangedOn"
                .ColumnName = "MODDATE"
                .Type = GetType(Date)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Changed On"
                .Description = "This value property displays the date the record was last modified."
                .IsValueType = True
                .AccessModifier = AccessModifiers.Friends
                .TypeRef = "datetime"

            End With

            objMyBase.Add(propChangedOn)

            'Value Property ChangedBy Settings
            Dim propChangedBy As New StringValuePropertyInfo

            With propChangedBy
                .Name = "ChangedBy"
                .ColumnName = "MODOPER"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Changed By"
                .Description = "This value property displays the name of the person who last modified the record."
                .IsValueType = True
                .MaxLength = 20
                .Capitalization = CapitalizationRuleEnum.Uppercase
                .AccessModifier = AccessModifiers.Friends
                .TypeRef = "USER_ID"

            End With

            objMyBase.Add(propChangedBy)

            'Value Property ConcurrencyId Settings
            Dim propConcurrencyId As New LongValuePropertyInfo

            ' The concurrency id is required, starts at 0, and may range from -999999999999 to
            ' 999999999999.
            With propConcurrencyId
                .Name = "ConcurrencyId"
                .ColumnName = "CONCURRENCY_ID"
                .Type = GetType(Long)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Concurrency Id"
                .Description = "This value property displays the Concurrency Id."
                .IsValueType = True
                .IsRequired = True
                .DefaultValue = 0
                .MinValue = -999999999999
                .MaxValue = 999999999999
                .AccessModifier = AccessModifiers.Friends
                .TypeRef = "CONCURRENCY_ID"

            End With

            objMyBase.Add(propConcurrencyId)

            'Value Property OrderNumber Settings
            Dim propOrderNumber As New StringValuePropertyInfo

            ' The order number is stored as text of at most 10 characters, with no case rule.
            With propOrderNumber
                .Name = "OrderNumber"
                .ColumnName = "ORDER_NO"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Order Number"
                .Description = "This value property displays the Order Number."
                .IsValueType = True
                .MaxLength = 10
                .AccessModifier = AccessModifiers.Friends
                .TypeRef = "varchar"

            End With

            objMyBase.Add(propOrderNumber)

            'Value Property OrderRejectReason Settings
            Dim propOrderRejectReason As New StringValuePropertyInfo

            With propOrderRejectReason
                .Name = "OrderRejectReason"
                .ColumnName = "ORDER_REJECT_REASON"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Order Reject Reason"
                .Description = "This value property displays the Order Reject Reason."
                .IsValueType = True
                .MaxLength = 80
                .AccessModifier = AccessModifiers.Friends
                .TypeRef = "varchar"

            End With

            objMyBase.Add(propOrderRejectReason)

            'Value Property CurrencyCode Settings
            Dim propCurrencyCode As New StringValuePropertyInfo

            ' The currency code has no maximum length set and is read-only on update, so it can be
            ' given only when the record is first saved.
            With propCurrencyCode
                .Name = "CurrencyCode"
                .ColumnName = "CURRENCY_CODE"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Currency Code"
                .Description = "This value property displays the Currency Code."
                .IsValueType = True
                .IsReadOnly.OnUpdate = True
                .AccessModifier = AccessModifiers.Friends
                .TypeRef = "CURRENCY"

            End With

            objMyBase.Add(propCurrencyCode)

            'Value Property ReceiptNumber Settings
            Dim propReceiptNumber As New DecimalValuePropertyInfo

            ' The receipt number uses a Decimal type but shares the NUMERIC_ID type reference with
            ' the Long primary key.
            With propReceiptNumber
                .Name = "ReceiptNumber"
                .ColumnName = "RECEIPT_NO"
                .Type = GetType(Decimal)
                .PropertyType = PropertyTypeEnum.ValueProperty
                .Caption = "Receipt Number"
                .Description = "This value property displays the Receipt Number."
                .IsValueType = True
                .AccessModifier = AccessModifiers.Friends
                .TypeRef = "NUMERIC_ID"

            End With

            objMyBase.Add(propReceiptNumber)

            'Code Property ReceiptTypeCode Settings
            Dim propReceiptTypeCode As New CodePropertyInfo

            ' Code property stored in RECEIPT_TYPE_CODE. Its Type parameter RECEIPT_TYPE selects
            ' which code list the AppCode value is checked against, and it is required.
            With propReceiptTypeCode
                .Name = "ReceiptTypeCode"
                .ColumnName = "RECEIPT_TYPE_CODE"
                .IsValueType = True
                .PropertyType = PropertyTypeEnum.CodeProperty
                .Type = GetType(AppCode)
                .Caption = "Receipt Type"
                .Description = "This code property displays the Receipt Type Code."
                .DatabaseFillPriority = DatabasePropertyLoadPriority.Code
                .IsRequired = True
                .AccessModifier = AccessModifiers.Friends

                'Code Parameters
                .Parameters.Add(New CodeParameter("Type", "RECEIPT_TYPE"))
            End With

            objMyBase.Add(propReceiptTypeCode)

            'Code Property ProcessingStatusCode Settings
            Dim propProcessingStatusCode As New CodePropertyInfo

            ' Same code-property pattern as the receipt type, but drawn from the PROCESSING_STATUS
            ' code list, and also required.
            With propProcessingStatusCode
                .Name = "ProcessingStatusCode"
                .ColumnName = "PROCESSING_STATUS_CODE"
                .IsValueType = True
                .PropertyType = PropertyTypeEnum.CodeProperty
                .Type = GetType(AppCode)
                .Caption = "Processing Status"
                .Description = "This code property displays the Processing Status Code."
                .DatabaseFillPriority = DatabasePropertyLoadPriority.Code
                .IsRequired = True
                .AccessModifier = AccessModifiers.Friends

                'Code Parameters
                .Parameters.Add(New CodeParameter("Type", "PROCESSING_STATUS"))
            End With

            objMyBase.Add(propProcessingStatusCode)

            'Child List Property Details Settings
            Dim propDetails As New ListPropertyInfo

            ' Child list of detail records joined on OrderMasterAsyncId on both sides. It is not a
            ' column of this table, so IsValueType is False and no ColumnName is set.
            With propDetails
                .Name = "Details"
                .Type = GetType(IOrderDetailAsyncs)
                .PropertyType = PropertyTypeEnum.List
                .Caption = "Details"
                .Description = "This list property displays the Order Detail Asyncs."
                .IsValueType = False

                ' The target collection interface names the list type the framework loads for this
                ' relationship. MinOccurs and MaxOccurs are both 0 here, while the parent lookups
                ' below use 0 and 1.
                .Relationship.TargetCollectionInterface = GetType(IOrderDetailAsyncs)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 0
                .Relationship.Add(New RelationshipPair("OrderMasterAsyncId", "OrderMasterAsyncId"))
                .Relationship.RelationshipType = RelationshipTypeEnum.Child
                .AccessModifier = AccessModifiers.Friends
            End With

            objMyBase.Add(propDetails)

            'Parent List Property BillCustomerInfo Settings
            Dim propBillCustomerInfo As New ListPropertyInfo

            ' Parent lookup to a customer by the pair BillMasterCustomerId with MasterCustomerId
            ' and BillSubCustomerId with SubCustomerId. At most one customer is expected.
            With propBillCustomerInfo
                .Name = "BillCustomerInfo"
                .Type = GetType(API.CustomerInfo.ICustomer)
                .PropertyType = PropertyTypeEnum.List
                .Caption = "Bill Customer Info"
                .Description = "This list property displays the Bill Customer Information."
                .IsValueType = False

                .Relationship.TargetCollectionInterface = GetType(API.CustomerInfo.ICustomers)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 1
                .Relationship.Add(New RelationshipPair("BillMasterCustomerId", "MasterCustomerId"))
                .Relationship.Add(New RelationshipPair("BillSubCustomerId", "SubCustomerId"))
                .Relationship.RelationshipType = RelationshipTypeEnum.Parent
                .AccessModifier = AccessModifiers.Friends
            End With

            objMyBase.Add(propBillCustomerInfo)

            'Parent List Property ShipCustomerInfo Settings
            Dim propShipCustomerInfo As New ListPropertyInfo

            ' Same two-column customer join as BillCustomerInfo, keyed on the ship columns
            ' instead.
            With propShipCustomerInfo
                .Name = "ShipCustomerInfo"
                .Type = GetType(API.CustomerInfo.ICustomer)
                .PropertyType = PropertyTypeEnum.List
                .Caption = "ShipCustomerInfo"
                .Description = "This list property displays the Ship Customer Information."
                .IsValueType = False

                .Relationship.TargetCollectionInterface = GetType(API.CustomerInfo.ICustomers)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 1
                .Relationship.Add(New RelationshipPair("ShipMasterCustomerId", "MasterCustomerId"))
                .Relationship.Add(New RelationshipPair("ShipSubCustomerId", "SubCustomerId"))
                .Relationship.RelationshipType = RelationshipTypeEnum.Parent
                .AccessModifier = AccessModifiers.Friends
            End With

            objMyBase.Add(propShipCustomerInfo)

            'Parent List Property PayorInfo Settings
            Dim propPayorInfo As New ListPropertyInfo

            ' Customer lookup for the payor. Its key columns are required, unlike the bill and
            ' ship keys.
            With propPayorInfo
                .Name = "PayorInfo"
                .Type = GetType(API.CustomerInfo.ICustomer)
                .PropertyType = PropertyTypeEnum.List
                .Caption = "Payor Info"
                .Description = "This list property displays the Payor Information."
                .IsValueType = False

                .Relationship.TargetCollectionInterface = GetType(API.CustomerInfo.ICustomers)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 1
                .Relationship.Add(New RelationshipPair("PayorMasterCustomerId", "MasterCustomerId"))
                .Relationship.Add(New RelationshipPair("PayorSubCustomerId", "SubCustomerId"))
                .Relationship.RelationshipType = RelationshipTypeEnum.Parent
                .AccessModifier = AccessModifiers.Friends
            End With

            objMyBase.Add(propPayorInfo)

            'Parent List Property CreditCardReqAnswer Settings
            Dim propCreditCardReqAnswer As New ListPropertyInfo

            ' Single-column parent lookup from the card transaction text to CreditCardReqAnswerId.
            ' The source column allows up to 8000 characters.
            With propCreditCardReqAnswer
                .Name = "CreditCardReqAnswer"
                .Type = GetType(API.CreditCardInfo.ICreditCardReqAnswer)
                .PropertyType = PropertyTypeEnum.List
                .Caption = "Credit Card Req Answer"
                .Description = "This list property displays the Credit Card Req Answer information."
                .IsValueType = False

                .Relationship.TargetCollectionInterface = GetType(API.CreditCardInfo.ICreditCardReqAnswers)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 1
                .Relationship.Add(New RelationshipPair("CCTransactionId", "CreditCardReqAnswerId"))
                .Relationship.RelationshipType = RelationshipTypeEnum.Parent
                .AccessModifier = AccessModifiers.Friends
            End With

            objMyBase.Add(propCreditCardReqAnswer)

            'Parent List Property ReceiptTypeInfo Settings
            Dim propReceiptTypeInfo As New ListPropertyInfo

            ' Receipt types are looked up per organization and unit. The join uses three pairs, so
            ' the same receipt type code can resolve to different records in different
            ' organization units.
            With propReceiptTypeInfo
                .Name = "ReceiptTypeInfo"
                .Type = GetType(API.AccountingInfo.IARReceiptType)
                .PropertyType = PropertyTypeEnum.List
                .Caption = "Receipt Type Info"
                .Description = "This list property displays the Receipt Type Information."
                .IsValueType = False

                .Relationship.TargetCollectionInterface = GetType(API.AccountingInfo.IARReceiptTypes)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 1
                .Relationship.Add(New RelationshipPair("OrganizationId", "OrganizationId"))
                .Relationship.Add(New RelationshipPair("OrganizationUnitId", "OrganizationUnitId"))
                .Relationship.Add(New RelationshipPair("ReceiptTypeCode", "ReceiptTypeCode"))
                .Relationship.RelationshipType = RelationshipTypeEnum.Parent
                .AccessModifier = AccessModifiers.Friends
            End With

            objMyBase.Add(propReceiptTypeInfo)

            ' Registers the finished schema. Every property above reaches the framework only
            ' through this one call.
            Me.Schemas.Add(objMyBase)

        End Sub

        ''' <summary>
        ''' Override shadowed <see cref="BusinessObject.PropertyDescriptors"/> method to provide 
        ''' the custom collection of <see cref="PropertyDescriptor"/> for the class.
        ''' </summary>
        ''' <returns></returns>
        Public Shared Shadows Function PropertyDescriptors() As ComponentModel.PropertyDescriptorCollection
            ' Returns the property descriptors of the item type, not the list, so bound grids show
            ' order columns. It resolves the concrete item class, looks for a public static
            ' PropertyDescriptors method on it or its base classes, and calls that method when
            ' found. Otherwise it falls back to TypeDescriptor.
            Dim ClassImplementingType As System.Type
            ClassImplementingType = App.GetAPITypeForInterface(GetType(IOrderMasterAsync))
            Dim minfo As Reflection.MethodInfo
            ' FlattenHierarchy lets a shared PropertyDescriptors declared on a base class of the
            ' item type be found as well.
            minfo = ClassImplementingType.GetMethod("PropertyDescriptors", Reflection.BindingFlags.Static Or
                                                                                 Reflection.BindingFlags.Public Or
                                                                                 Reflection.BindingFlags.FlattenHierarchy)
            ' If no such method exists, the standard component-model reflection over the item
            ' class supplies the descriptors instead.
            If minfo Is Nothing Then
                Return System.ComponentModel.TypeDescriptor.GetProperties(ClassImplementingType)
            Else
                ' Both arguments are Nothing because the method is shared and takes no parameters.
                ' The result is cast to the descriptor collection the caller expects.
                Return CType(minfo.Invoke(Nothing, Nothing), System.ComponentModel.PropertyDescriptorCollection)
            End If
        End Function

#End Region

    End Class

End Namespace
