' Exposes a typed, read-only list of AR receipt view rows backed by the FAR_RECEIPT_INFO_VW
' database view, built on the shared BusinessObjectCollection base. InitializeClass fixes the list
' name, the namespace and the interface-to-type mappings for the list and its items.
' InitializeSchema then describes each view column as a property info object, collects them in one
' Schema named after the list interface and registers it in Schemas. The typed Item, Add, AddNew,
' CreateNew and Remove members cast to and from IARReceiptInfoView and delegate to the base
' collection. The shared PropertyDescriptors function resolves the concrete item type at run time
' and gets the item's property descriptors from that type or from the component model.
Imports System.Security.Permissions
Imports System.Runtime.Serialization
Imports System.ComponentModel
Imports CALNENIX.API.Core
Imports CALNENIX.Enumerations
Imports CALNENIX.API.AccountingInfo

Namespace AccountingInfo

  ''' <summary>
  ''' The attributes mark the list as serializable and as bindable for designers and data binding,
  ''' and supply the description text that design-time tools show. Items are exposed as
  ''' IARReceiptInfoView, and the list itself is used through IARReceiptInfoViewList.
  ''' </summary>
  <Serializable> _
  <Description("A collection of AR Receipt Info View objects")> _
  <Bindable(True)> _
  <ListBindable(True)> _
  Public Class ARReceiptInfoViewList
    Inherits BusinessObjectCollection
    Implements IARReceiptInfoViewList

#Region "Constructors"
    ''' <summary>
    ''' Adds nothing of its own to the base constructor; the four overloads differ only in which
    ''' base constructor they reach.
    ''' </summary>
    Public Sub New()
      MyBase.New()
    End Sub

    ''' <summary>
    ''' Passes the organization and organization unit identifiers straight to the base constructor,
    ''' which decides what is done with them.
    ''' </summary>
    Public Sub New(OrgId As String, OrgUnitId As String)
      MyBase.New(OrgId, OrgUnitId)
    End Sub

    ''' <summary>
    ''' Creates the list under a given Name and parent object; a non-empty Name passed here is kept
    ''' by InitializeClass, which replaces the name only when it is empty.
    ''' </summary>
    Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
      MyBase.New(Name, ParentObject)
    End Sub

    ''' <summary>
    ''' Constructor with the SerializationInfo/StreamingContext signature that .NET serialization
    ''' looks for when it rebuilds an object; it only forwards both arguments to the base.
    ''' </summary>
    Public Sub New(ByVal info As Runtime.Serialization.SerializationInfo, ByVal context As Runtime.Serialization.StreamingContext)
      MyBase.New(info, context)
    End Sub

    ''' <summary>
    ''' Sets the name, namespace and type mappings that the rest of the class reads. Each interface
    ''' field is assigned before its concrete type is looked up, because every
    ''' App.GetAPITypeForInterface call here is passed the interface just stored.
    ''' </summary>
    Protected Overrides Sub InitializeClass()
      ' Only an empty name gets the default, so "" becomes "ARReceiptInfoViewList" while a name
      ' such as "Receipts", given through the Name/ParentObject constructor, stays as it is.
      If Name.Length = 0 Then
        Name = "ARReceiptInfoViewList"
      End If

      ' Places the list under the AccountingInfo value of NamespaceEnum.
      CALNENIXNamespace = NamespaceEnum.AccountingInfo

      ' InitializeSchema uses _ListInterface.FullName as the schema name, so this field has to be
      ' set before the schema is built.
      _ListInterface = GetType(IARReceiptInfoViewList)
      ' The concrete list and item types come from App at run time by interface, so this class
      ' never names an implementation type directly; _ItemType is resolved the same way two lines
      ' below.
      _ListType = App.GetAPITypeForInterface(_ListInterface)
      _ItemInterface = GetType(IARReceiptInfoView)
      _ItemType = App.GetAPITypeForInterface(_ItemInterface)
    End Sub
#End Region

#Region "IARReceiptInfoViewList properties"
    ''' <summary>
    ''' Returns the item at nIndex cast to IARReceiptInfoView, or Nothing when the index falls
    ''' outside 0 to Items.Count - 1, without throwing. With three items, indexes 0, 1 and 2 return
    ''' items, while -1 and 3 both return Nothing, so callers must check the result for Nothing.
    ''' </summary>
    Public ReadOnly Property Item(nIndex As Integer) As IARReceiptInfoView Implements IARReceiptInfoViewList.Item
      Get
        If nIndex >= 0 And nIndex < Items.Count Then
          Return DirectCast(MyBase.Item(nIndex), IARReceiptInfoView)
        End If
        Return Nothing
      End Get
    End Property
    ''' <summary>
    ''' Shadows the base Add with a typed version, so a call made through a base-typed reference
    ''' reaches the base member rather than this one. The result is Count - 1 read after the base
    ''' call: adding to a list of three items returns 3, which is the new item's position when the
    ''' base appends at the end.
    ''' </summary>
    Public Shadows Function Add(Item As IARReceiptInfoView) As Integer Implements IARReceiptInfoViewList.Add

      MyBase.Add(Item)
      Return Me.Count - 1

    End Function
    ''' <summary>
    ''' Typed wrapper over the base AddNew, which it also shadows; DirectCast passes Nothing through
    ''' unchanged and throws InvalidCastException if the base returns an object that does not
    ''' implement IARReceiptInfoView.
    ''' </summary>
    Public Shadows Function AddNew() As IARReceiptInfoView Implements IARReceiptInfoViewList.AddNew

      Return DirectCast(MyBase.AddNew, IARReceiptInfoView)

    End Function
    ''' <summary>
    ''' Unlike AddNew, this does not call MyBase.AddNew; it takes its object from BaseCreateNew and
    ''' marks it as new before returning it.
    ''' </summary>
    Public Function CreateNew() As IARReceiptInfoView Implements IARReceiptInfoViewList.CreateNew

      Dim newObject = BaseCreateNew()
      ' Every object returned from here already has IsNewObjectFlag set to True.
      newObject.IsNewObjectFlag = True
      Return newObject

    End Function
    ''' <summary>
    ''' Typed wrapper that shadows the base Remove and hands the item to MyBase.Remove; as a Sub, it
    ''' tells the caller nothing about whether the item was in the list.
    ''' </summary>
    Public Shadows Sub Remove(Item As IARReceiptInfoView) Implements IARReceiptInfoViewList.Remove

      MyBase.Remove(Item)

    End Sub
#End Region

#Region "Schemas"
    ''' <summary>
    ''' Builds the single schema for this list: a Schema that names the view, one property info per
    ''' column, added in the order written here, and finally registration in Schemas. Every property
    ''' added is ReadOnly. Every value and code property uses Immediate fill priority, except
    ''' Application, which uses Optional, and ReceiptReference, POReference and CheckReference,
    ''' which use Deferred.
    ''' </summary>
    Protected Overrides Sub InitializeSchema()

      ' The local schema is filled entirely inside this method and becomes visible to the
      ' collection only through the Schemas.Add call at the end.
      Dim _Schema As ISchema = New Schema

      ' The schema name is the full name of IARReceiptInfoViewList, so it relies on
      ' InitializeClass having set _ListInterface. TableName and DatabaseObjectType point at the
      ' view FAR_RECEIPT_INFO_VW, not at a table.
      With _Schema
        .Name = _ListInterface.FullName
        .ItemCaption = "AR Receipt Info View"
        .TableName = "FAR_RECEIPT_INFO_VW"
        .DatabaseObjectType = DatabaseObjectTypeEnum.View
      End With

      '?ReceiptNumber
      Dim receiptNumberInfo As New LongValuePropertyInfo
      ' Each block below follows one pattern: Name is the item property, ColumnName the view
      ' column it maps to, Type the .NET type, Caption and Description the display texts, and
      ' TypeRef a type reference string. IsRequired is set on some properties and left out of
      ' others.
      With receiptNumberInfo
        .Name = "ReceiptNumber"
        .ColumnName = "RECEIPT_NO"
        .Type = GetType(Long)
        .PropertyType = PropertyTypeEnum.ValueType
        .Caption = "Receipt Number"
        .Description = "This value property displays the receipt number."
        .IsValueType = True
        .IsRequired = True
        .DatabaseFillPriority = DatabasePropertyLoadPriority.Immediate
        ' The bounds allow up to twelve digits on either side of zero: 999999999999 lies inside
        ' MaxValue, while 1000000000000 lies outside it.
        .MinValue = -999999999999
        .MaxValue = 999999999999
        .AccessModifier = AccessModifiers.ReadOnly
        .TypeRef = "NUMERIC_ID"
      End With
      _Schema.Add(receiptNumberInfo)

      '?OrganizationId
      Dim organizationIdInfo As New StringValuePropertyInfo
      With organizationIdInfo
        .Name = "OrganizationId"
        .ColumnName = "ORG_ID"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.ValueType
        .Caption = "Organization"
        .Description = "This value property displays the organization ID."
        .IsValueType = True
        .IsRequired = True
        .DatabaseFillPriority = DatabasePropertyLoadPriority.Immediate
        ' Eight characters at most, with Uppercase capitalization; OrganizationUnitId below uses
        ' the same length, rule and TypeRef.
        .MaxLength = 8
        .Capitalization = CapitalizationRuleEnum.Uppercase
        .AccessModifier = AccessModifiers.ReadOnly
        .TypeRef = "ORG"
      End With
      _Schema.Add(organizationIdInfo)

      '?OrganizationUnitId
      Dim organizationUnitIdInfo As New StringValuePropertyInfo
      With organizationUnitIdInfo
        .Name = "OrganizationUnitId"
        .ColumnName = "ORG_UNIT_ID"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.ValueType
        .Caption = "Org Unit"
        .Description = "This value property displays the Org Unit ID."
        .IsValueType = True
        .IsRequired = True
        .DatabaseFillPriority = DatabasePropertyLoadPriority.Immediate
        .MaxLength = 8
        .Capitalization = CapitalizationRuleEnum.Uppercase
        .AccessModifier = AccessModifiers.ReadOnly
        .TypeRef = "ORG"
      End With
      _Schema.Add(organizationUnitIdInfo)

      '?Batch
      Dim batchInfo As New StringValuePropertyInfo
      With batchInfo
        .Name = "Batch"
        .ColumnName = "BATCH"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.ValueType
        .Caption = "Batch"
        .Description = "This value property displays the batch ID."
        .IsValueType = True
        .IsRequired = True
        .DatabaseFillPriority = DatabasePropertyLoadPriority.Immediate
        ' Batch IDs allow up to 10 characters and are uppercased like the organization IDs.
        .MaxLength = 10
        .Capitalization = CapitalizationRuleEnum.Uppercase
        .AccessModifier = AccessModifiers.ReadOnly
        .TypeRef = "BATCH_ID"
      End With
      _Schema.Add(batchInfo)

      '?BaseAmount
      Dim baseAmountInfo As New DecimalValuePropertyInfo
      With baseAmountInfo
        .Name = "BaseAmount"
        .ColumnName = "BASE_AMOUNT"
        .Type = GetType(Decimal)
        .PropertyType = PropertyTypeEnum.ValueType
        .Caption = "Base Amount"
        .Description = "This value property displays the base amount."
        .IsValueType = True
        .IsRequired = True
        .DatabaseFillPriority = DatabasePropertyLoadPriority.Immediate
        ' The decimal bounds allow thirteen integer digits and two decimal places, so
        ' 9999999999999.99 is the largest value in range; ActualAmount repeats this range and
        ' TypeRef.
        .MinValue = -9999999999999.99D
        .MaxValue = 9999999999999.99D
        .AccessModifier = AccessModifiers.ReadOnly
        .TypeRef = "AMOUNT"
      End With
      _Schema.Add(baseAmountInfo)

      '?CurrencyCode
      Dim currencyCodeInfo As New StringValuePropertyInfo
      With currencyCodeInfo
        .Name = "CurrencyCode"
        .ColumnName = "CURRENCY_CODE"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.ValueType
        .Caption = "Currency"
        .Description = "This value property displays the currency code."
        .IsValueType = True
        .IsRequired = True
        .DatabaseFillPriority = DatabasePropertyLoadPriority.Immediate
        ' CurrencyCode allows 6 characters and, unlike the organization and batch IDs, sets no
        ' capitalization rule.
        .MaxLength = 6
        .AccessModifier = AccessModifiers.ReadOnly
        .TypeRef = "CURRENCY"
      End With
      _Schema.Add(currencyCodeInfo)

      '?ActualAmount
      Dim actualAmountInfo As New DecimalValuePropertyInfo
      With actualAmountInfo
        .Name = "ActualAmount"
        .ColumnName = "ACTUAL_AMOUNT"
        .Type = GetType(Decimal)
        .PropertyType = PropertyTypeEnum.ValueType
        .Caption = "Receipt Amount"
        .Description = "This value property displays the actual amount."
        .IsValueType = True
        .IsRequired = True
        .DatabaseFillPriority = DatabasePropertyLoadPriority.Immediate
        .MinValue = -9999999999999.99D
        .MaxValue = 9999999999999.99D
        .AccessModifier = AccessModifiers.ReadOnly
        .TypeRef = "AMOUNT"
      End With
      _Schema.Add(actualAmountInfo)

      '?MasterCustomerId
      Dim masterCustomerIdInfo As New StringValuePropertyInfo
      With masterCustomerIdInfo
        .Name = "MasterCustomerId"
        .ColumnName = "MASTER_CUSTOMER_ID"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.ValueType
        .Caption = "Payor ID"
        .Description = "This value property displays the payor customer ID."
        .IsValueType = True
        .IsRequired = True
        .DatabaseFillPriority = DatabasePropertyLoadPriority.Immediate
        ' The maximum length is read from App.ApplicationRuntimeParameters each time the schema is
        ' built instead of being fixed, so it follows the runtime setting; BillMasterCustomerId
        ' does the same.
        .MaxLength = CInt(App.ApplicationRuntimeParameters.CustomerIDLength)
        .Capitalization = CapitalizationRuleEnum.Uppercase
        ' Pads on the left with the character '0' and an empty PaddingPrefix; the padding itself
        ' is carried out by the property info class, not here.
        .PaddingDirection = StringPaddingDirectionEnum.Prefix
        .PaddingCharacter = "0"c
        .PaddingPrefix = ""
        .AccessModifier = AccessModifiers.ReadOnly
        .TypeRef = "CUSTOMER_ID"
      End With
      _Schema.Add(masterCustomerIdInfo)

      '?SubCustomerId
      Dim subCustomerIdInfo As New IntegerValuePropertyInfo
      With subCustomerIdInfo
        .Name = "SubCustomerId"
        .ColumnName = "SUB_CUSTOMER_ID"
        .Type = GetType(Integer)
        .PropertyType = PropertyTypeEnum.ValueType
        .Caption = "Sub ID"
        .Description = "This value property displays the payor subcustomer ID."
        .IsValueType = True
        .IsRequired = True
        .DatabaseFillPriority = DatabasePropertyLoadPriority.Immediate
        ' Defaults to 0 within a -999 to 999 range; BillSubCustomerId repeats these settings.
        .DefaultValue = 0
        .MinValue = -999
        .MaxValue = 999
        .AccessModifier = AccessModifiers.ReadOnly
        .TypeRef = "SUB_SEQUENCE"
      End With
      _Schema.Add(subCustomerIdInfo)

      '?PayorLabelName
      Dim payorLabelNameInfo As New StringValuePropertyInfo
      With payorLabelNameInfo
        .Name = "PayorLabelName"
        .ColumnName = "PAYOR_LABEL_NAME"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.ValueType
        .Caption = "Payor"
        .Description = "This value property displays the payor label name."
        .IsValueType = True
        .DatabaseFillPriority = DatabasePropertyLoadPriority.Immediate
        ' Every column given TypeRef "varchar" in this schema has MaxLength 8000 and leaves out
        ' IsRequired.
        .MaxLength = 8000
        .AccessModifier = AccessModifiers.ReadOnly
        .TypeRef = "varchar"
      End With
      _Schema.Add(payorLabelNameInfo)

      '?PayorSearchName
      Dim payorSearchNameInfo As New StringValuePropertyInfo
      With payorSearchNameInfo
        .Name = "PayorSearchName"
        .ColumnName = "PAYOR_SEARCH_NAME"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.ValueType
        .Caption = "Payor Search Name"
        .Description = "This value property displays the payor search name."
        .IsValueType = True
        .DatabaseFillPriority = DatabasePropertyLoadPriority.Immediate
        .MaxLength = 8000
        .AccessModifier = AccessModifiers.ReadOnly
        .TypeRef = "varchar"
      End With
      _Schema.Add(payorSearchNameInfo)

      '?BillMasterCustomerId
      Dim billMasterCustomerIdInfo As New StringValuePropertyInfo
      With billMasterCustomerIdInfo
        .Name = "BillMasterCustomerId"
        .ColumnName = "BILL_MASTER_CUSTOMER_ID"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.ValueType
        .Caption = "Bill-To ID"
        .Description = "This value property displays the bill-to customer ID."
        .IsValueType = True
        .IsRequired = True
        .DatabaseFillPriority = DatabasePropertyLoadPriority.Immediate
        .MaxLength = CInt(App.ApplicationRuntimeParameters.CustomerIDLength)
        .Capitalization = CapitalizationRuleEnum.Uppercase
        .PaddingDirection = StringPaddingDirectionEnum.Prefix
        .PaddingCharacter = "0"c
        .PaddingPrefix = ""
        .AccessModifier = AccessModifiers.ReadOnly
        .TypeRef = "CUSTOMER_ID"
      End With
      _Schema.Add(billMasterCustomerIdInfo)

      '?BillSubCustomerId
      Dim billSubCustomerIdInfo As New IntegerValuePropertyInfo
      With billSubCustomerIdInfo
        .Name = "BillSubCustomerId"
        .ColumnName = "BILL_SUB_CUSTOMER_ID"
        .Type = GetType(Integer)
        .PropertyType = PropertyTypeEnum.ValueType
        .Caption = "Sub ID"
        .Description = "This value property displays the bill-to subcustomer ID."
        .IsValueType = True
        .IsRequired = True
        .DatabaseFillPriority = DatabasePropertyLoadPriority.Immediate
        .DefaultValue = 0
        .MinValue = -999
        .MaxValue = 999
        .AccessModifier = AccessModifiers.ReadOnly
        .TypeRef = "SUB_SEQUENCE"
      End With
      _Schema.Add(billSubCustomerIdInfo)

      '?OrderNumber
      Dim orderNumberInfo As New StringValuePropertyInfo
      With orderNumberInfo
        .Name = "OrderNumber"
        .ColumnName = "ORDER_NO"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.ValueType
        .Caption = "Order Number"
        .Description = "This value property displays the order number."
        .IsValueType = True
        .IsRequired = True
        .DatabaseFillPriority = DatabasePropertyLoadPriority.Immediate
        .MaxLength = 10
        .PaddingDirection = StringPaddingDirectionEnum.Prefix
        .PaddingCharacter = "0"c
        ' Like the customer IDs, this pads on the left with '0', but its PaddingPrefix is "1"
        ' instead of empty; it allows 10 characters and sets no capitalization rule.
        .PaddingPrefix = "1"
        .AccessModifier = AccessModifiers.ReadOnly
        .TypeRef = "ORDER_NO"
      End With
      _Schema.Add(orderNumberInfo)

      '?OrderLineNumber
      Dim orderLineNumberInfo As New DecimalValuePropertyInfo
      ' The order line number is held as a Decimal, limited to -999 through 999.
      With orderLineNumberInfo
        .Name = "OrderLineNumber"
        .ColumnName = "ORDER_LINE_NO"
        .Type = GetType(Decimal)
        .PropertyType = PropertyTypeEnum.ValueType
        .Caption = "Line"
        .Description = "This value property displays the order line number."
        .IsValueType = True
        .IsRequired = True
        .DatabaseFillPriority = DatabasePropertyLoadPriority.Immediate
        .MinValue = -999
        .MaxValue = 999
        .AccessModifier = AccessModifiers.ReadOnly
        .TypeRef = "numeric"
      End With
      _Schema.Add(orderLineNumberInfo)

      '?OrderBaseAmount
      Dim orderBaseAmountInfo As New StringValuePropertyInfo
      ' Held as a String with TypeRef varchar, so unlike BaseAmount it has no MinValue or
      ' MaxValue.
      With orderBaseAmountInfo
        .Name = "OrderBaseAmount"
        .ColumnName = "ORDER_BASE_AMOUNT"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.ValueType
        .Caption = "Base Amount"
        .Description = "This value property displays the order base amount."
        .IsValueType = True
        .DatabaseFillPriority = DatabasePropertyLoadPriority.Immediate
        .MaxLength = 8000
        .AccessModifier = AccessModifiers.ReadOnly
        .TypeRef = "varchar"
      End With
      _Schema.Add(orderBaseAmountInfo)

      '?OrderBillMasterCustomer
      Dim orderBillMasterCustomerInfo As New StringValuePropertyInfo
      With orderBillMasterCustomerInfo
        .Name = "OrderBillMasterCustomer"
        .ColumnName = "ORDER_BILL_MAST_CUST"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.ValueType
        .Caption = "Bill-To ID"
        .Description = "This value property displays the order bill-to customer ID."
        .IsValueType = True
        .DatabaseFillPriority = DatabasePropertyLoadPriority.Immediate
        .MaxLength = 8000
        .AccessModifier = AccessModifiers.ReadOnly
        .TypeRef = "varchar"
      End With
      _Schema.Add(orderBillMasterCustomerInfo)

      '?OrderBillSubCustomer
      Dim orderBillSubCustomerInfo As New StringValuePropertyInfo
      With orderBillSubCustomerInfo
        .Name = "OrderBillSubCustomer"
        .ColumnName = "ORDER_BILL_SUB_CUST"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.ValueType
        .Caption = "Sub ID"
        .Description = "This value property displays the order bill-to subcustomer ID."
        .IsValueType = True
        .DatabaseFillPriority = DatabasePropertyLoadPriority.Immediate
        .MaxLength = 8000
        .AccessModifier = AccessModifiers.ReadOnly
        .TypeRef = "varchar"
      End With
      _Schema.Add(orderBillSubCustomerInfo)

      '?OrderBillLabelName
      Dim orderBillLabelNameInfo As New StringValuePropertyInfo
      With orderBillLabelNameInfo
        .Name = "OrderBillLabelName"
        .ColumnName = "ORDER_BILL_LABEL_NAME"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.ValueType
        .Caption = "Bill-To Name"
        .Description = "This value property displays the order bill-to label name."
        .IsValueType = True
        .DatabaseFillPriority = DatabasePropertyLoadPriority.Immediate
        .MaxLength = 8000
        .AccessModifier = AccessModifiers.ReadOnly
        .TypeRef = "varchar"
      End With
      _Schema.Add(orderBillLabelNameInfo)

      '?OrderBillSearchName
      Dim orderBillSearchNameInfo As New StringValuePropertyInfo
      With orderBillSearchNameInfo
        .Name = "OrderBillSearchName"
        .ColumnName = "ORDER_BILL_SEARCH_NAME"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.ValueType
        .Caption = "Bill-To Search Name"
        .Description = "This value property displays the order bill-to search name."
        .IsValueType = True
        .DatabaseFillPriority = DatabasePropertyLoadPriority.Immediate
        .MaxLength = 8000
        .AccessModifier = AccessModifiers.ReadOnly
        .TypeRef = "varchar"
      End With
      _Schema.Add(orderBillSearchNameInfo)

      '?OrderShipMasterCustomer
      Dim orderShipMasterCustomerInfo As New StringValuePropertyInfo
      With orderShipMasterCustomerInfo
        .Name = "OrderShipMasterCustomer"
        .ColumnName = "ORDER_SHIP_MAST_CUST"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.ValueType
        .Caption = "Ship-To ID"
        .Description = "This value property displays the order ship-to customer ID."
        .IsValueType = True
        .DatabaseFillPriority = DatabasePropertyLoadPriority.Immediate
        .MaxLength = 8000
        .AccessModifier = AccessModifiers.ReadOnly
        .TypeRef = "varchar"
      End With
      _Schema.Add(orderShipMasterCustomerInfo)

      '?OrderShipSubCustomer
      Dim orderShipSubCustomerInfo As New StringValuePropertyInfo
      With orderShipSubCustomerInfo
        .Name = "OrderShipSubCustomer"
        .ColumnName = "ORDER_SHIP_SUB_CUST"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.ValueType
        .Caption = "Sub ID"
        .Description = "This value property displays the order ship-to subcustomer ID."
        .IsValueType = True
        .DatabaseFillPriority = DatabasePropertyLoadPriority.Immediate
        .MaxLength = 8000
        .AccessModifier = AccessModifiers.ReadOnly
        .TypeRef = "varchar"
      End With
      _Schema.Add(orderShipSubCustomerInfo)

      '?ReceiptStatusDate
      Dim receiptStatusDateInfo As New DateValuePropertyInfo
      ' ReceiptStatusDate is the only date property here marked IsRequired.
      With receiptStatusDateInfo
        .Name = "ReceiptStatusDate"
        .ColumnName = "RECEIPT_STATUS_DATE"
        .Type = GetType(DateTime)
        .PropertyType = PropertyTypeEnum.ValueType
        .Caption = "Status Date"
        .Description = "This value property displays the receipt status date."
        .IsValueType = True
        .IsRequired = True
        .DatabaseFillPriority = DatabasePropertyLoadPriority.Immediate
        .AccessModifier = AccessModifiers.ReadOnly
        .TypeRef = "datetime"
      End With
      _Schema.Add(receiptStatusDateInfo)

      '?Application
      Dim applicationInfo As New StringValuePropertyInfo
      With applicationInfo
        .Name = "Application"
        .ColumnName = "APPLICATION"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.ValueType
        .Caption = "Application"
        .Description = "This value property displays the application."
        .IsValueType = True
        .IsRequired = True
        ' Application is the only property given Optional fill priority; it allows 12 characters
        ' and is uppercased.
        .DatabaseFillPriority = DatabasePropertyLoadPriority.Optional
        .MaxLength = 12
        .Capitalization = CapitalizationRuleEnum.Uppercase
        .AccessModifier = AccessModifiers.ReadOnly
        .TypeRef = "APPLICATION_CODE"
      End With
      _Schema.Add(applicationInfo)

      '?PostedFlag
      Dim postedFlagInfo As New BooleanValuePropertyInfo
      With postedFlagInfo
        .Name = "PostedFlag"
        .ColumnName = "POSTED_FLAG"
        .Type = GetType(Boolean)
        .PropertyType = PropertyTypeEnum.ValueType
        .Caption = "Receipt Posted"
        .Description = "This value property allows for the setting of the Posted flag."
        .IsValueType = True
        .DatabaseFillPriority = DatabasePropertyLoadPriority.Immediate
        ' PostedFlag defaults to False, as does CCManualAuthFlag further down; both use TypeRef
        ' YES_NO.
        .DefaultValue = False
        .AccessModifier = AccessModifiers.ReadOnly
        .TypeRef = "YES_NO"
      End With
      _Schema.Add(postedFlagInfo)

      '?ReceiptReference
      Dim receiptReferenceInfo As New StringValuePropertyInfo
      With receiptReferenceInfo
        .Name = "ReceiptReference"
        .ColumnName = "RECEIPT_REFERENCE"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.ValueType
        .Caption = "Reference Number"
        .Description = "This value property displays the receipt reference number."
        .IsValueType = True
        ' ReceiptReference, POReference and CheckReference are the only columns given Deferred
        ' fill priority.
        .DatabaseFillPriority = DatabasePropertyLoadPriority.Deferred
        .MaxLength = 8000
        .AccessModifier = AccessModifiers.ReadOnly
        .TypeRef = "varchar"
      End With
      _Schema.Add(receiptReferenceInfo)

      '?POReference
      Dim poReferenceInfo As New StringValuePropertyInfo
      With poReferenceInfo
        .Name = "POReference"
        .ColumnName = "PO_REFERENCE"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.ValueType
        .Caption = "PO Number"
        .Description = "This value property displays the PO reference number."
        .IsValueType = True
        .DatabaseFillPriority = DatabasePropertyLoadPriority.Deferred
        .MaxLength = 8000
        .AccessModifier = AccessModifiers.ReadOnly
        .TypeRef = "varchar"
      End With
      _Schema.Add(poReferenceInfo)

      '?CheckReference
      Dim checkReferenceInfo As New StringValuePropertyInfo
      With checkReferenceInfo
        .Name = "CheckReference"
        .ColumnName = "CHECK_REFERENCE"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.ValueType
        .Caption = "Check Number"
        .Description = "This value property displays the check number."
        .IsValueType = True
        .DatabaseFillPriority = DatabasePropertyLoadPriority.Deferred
        .MaxLength = 8000
        .AccessModifier = AccessModifiers.ReadOnly
        .TypeRef = "varchar"
      End With
      _Schema.Add(checkReferenceInfo)

      '?CCReference
      Dim ccReferenceInfo As New StringValuePropertyInfo
      With ccReferenceInfo
        .Name = "CCReference"
        .ColumnName = "CC_REFERENCE"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.ValueType
        .Caption = "Credit Card Number"
        .Description = "This value property displays the credit card reference number."
        .IsValueType = True
        ' CCReference has its own TypeRef and is limited to 50 characters, unlike the
        ' 8000-character varchar columns.
        .DatabaseFillPriority = DatabasePropertyLoadPriority.Immediate
        .MaxLength = 50
        .AccessModifier = AccessModifiers.ReadOnly
        .TypeRef = "CREDIT_CARD_NUMBER"
      End With
      _Schema.Add(ccReferenceInfo)

      '?CCExpirationDate
      Dim ccExpirationDateInfo As New DateValuePropertyInfo
      With ccExpirationDateInfo
        .Name = "CCExpirationDate"
        .ColumnName = "CC_EXPIRATION_DATE"
        .Type = GetType(DateTime)
        .PropertyType = PropertyTypeEnum.ValueType
        .Caption = "Expiration"
        .Description = "This value property displays the credit card expiration date."
        .IsValueType = True
        .DatabaseFillPriority = DatabasePropertyLoadPriority.Immediate
        .AccessModifier = AccessModifiers.ReadOnly
        .TypeRef = "datetime"
      End With
      _Schema.Add(ccExpirationDateInfo)

      '?CCName
      Dim ccNameInfo As New StringValuePropertyInfo
      With ccNameInfo
        .Name = "CCName"
        .ColumnName = "CC_NAME"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.ValueType
        .Caption = "Name"
        .Description = "This value property displays the name on the credit card."
        .IsValueType = True
        .DatabaseFillPriority = DatabasePropertyLoadPriority.Immediate
        .MaxLength = 80
        .AccessModifier = AccessModifiers.ReadOnly
        .TypeRef = "FULL_NAME"
      End With
      _Schema.Add(ccNameInfo)

      '?CCCity
      Dim ccCityInfo As New StringValuePropertyInfo
      With ccCityInfo
        .Name = "CCCity"
        .ColumnName = "CC_CITY"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.ValueType
        .Caption = "City"
        .Description = "This value property displays the city in which the credit card owner resides."
        .IsValueType = True
        .DatabaseFillPriority = DatabasePropertyLoadPriority.Immediate
        .MaxLength = 40
        ' CCCity and CCState use Proper capitalization, while the other capitalized strings in
        ' this schema use Uppercase.
        .Capitalization = CapitalizationRuleEnum.Proper
        .AccessModifier = AccessModifiers.ReadOnly
        .TypeRef = "ADDRESS_CITY"
      End With
      _Schema.Add(ccCityInfo)

      '?CCState
      Dim ccStateInfo As New StringValuePropertyInfo
      With ccStateInfo
        .Name = "CCState"
        .ColumnName = "CC_STATE"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.ValueType
        .Caption = "State"
        .Description = "This value property displays the state in which the credit card owner resides."
        .IsValueType = True
        .DatabaseFillPriority = DatabasePropertyLoadPriority.Immediate
        .MaxLength = 40
        .Capitalization = CapitalizationRuleEnum.Proper
        .AccessModifier = AccessModifiers.ReadOnly
        .TypeRef = "ADDRESS_CITY"
      End With
      _Schema.Add(ccStateInfo)

      '?CCPostalCode
      Dim ccPostalCodeInfo As New StringValuePropertyInfo
      With ccPostalCodeInfo
        .Name = "CCPostalCode"
        .ColumnName = "CC_POSTAL_CODE"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.ValueType
        .Caption = "Postal Code"
        .Description = "This value property displays the postal code associated with the credit card owner's address."
        .IsValueType = True
        .DatabaseFillPriority = DatabasePropertyLoadPriority.Immediate
        .MaxLength = 15
        .AccessModifier = AccessModifiers.ReadOnly
        .TypeRef = "POSTAL_CODE"
      End With
      _Schema.Add(ccPostalCodeInfo)

      '?CCCountryCode
      Dim ccCountryCodeInfo As New StringValuePropertyInfo
      With ccCountryCodeInfo
        .Name = "CCCountryCode"
        .ColumnName = "CC_COUNTRY_CODE"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.ValueType
        .Caption = "CC Country"
        .Description = "This value property displays the country code associated with the credit card owner's address."
        .IsValueType = True
        .DatabaseFillPriority = DatabasePropertyLoadPriority.Immediate
        .MaxLength = 5
        .Capitalization = CapitalizationRuleEnum.Uppercase
        .AccessModifier = AccessModifiers.ReadOnly
        .TypeRef = "COUNTRY_CODE"
      End With
      _Schema.Add(ccCountryCodeInfo)

      '?CCAuthorization
      Dim ccAuthorizationInfo As New StringValuePropertyInfo
      With ccAuthorizationInfo
        .Name = "CCAuthorization"
        .ColumnName = "CC_AUTHORIZATION"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.ValueType
        .Caption = "Authorization"
        .Description = "This value property displays the credit card authorization number."
        .IsValueType = True
        .DatabaseFillPriority = DatabasePropertyLoadPriority.Immediate
        .MaxLength = 8000
        .AccessModifier = AccessModifiers.ReadOnly
        .TypeRef = "varchar"
      End With
      _Schema.Add(ccAuthorizationInfo)

      '?CCManualAuthFlag
      Dim ccManualAuthFlagInfo As New BooleanValuePropertyInfo
      With ccManualAuthFlagInfo
        .Name = "CCManualAuthFlag"
        .ColumnName = "CC_MANUAL_AUTH_FLAG"
        .Type = GetType(Boolean)
        .PropertyType = PropertyTypeEnum.ValueType
        .Caption = "Manual Auth"
        .Description = "This value property allows for the setting of the Manual Authorization flag."
        .IsValueType = True
        .DatabaseFillPriority = DatabasePropertyLoadPriority.Immediate
        .DefaultValue = False
        .AccessModifier = AccessModifiers.ReadOnly
        .TypeRef = "YES_NO"
      End With
      _Schema.Add(ccManualAuthFlagInfo)

      '?CCIssuerNumber
      Dim ccIssuerNumberInfo As New DecimalValuePropertyInfo
      ' The issuer number is held as a Decimal, limited to -99 through 99.
      With ccIssuerNumberInfo
        .Name = "CCIssuerNumber"
        .ColumnName = "CC_ISSUER_NO"
        .Type = GetType(Decimal)
        .PropertyType = PropertyTypeEnum.ValueType
        .Caption = "Issuer Number"
        .Description = "This value property displays the credit card issuer number."
        .IsValueType = True
        .DatabaseFillPriority = DatabasePropertyLoadPriority.Immediate
        .MinValue = -99
        .MaxValue = 99
        .AccessModifier = AccessModifiers.ReadOnly
        .TypeRef = "numeric"
      End With
      _Schema.Add(ccIssuerNumberInfo)

      '?CCStartDate
      Dim ccStartDateInfo As New DateValuePropertyInfo
      With ccStartDateInfo
        .Name = "CCStartDate"
        .ColumnName = "CC_START_DATE"
        .Type = GetType(DateTime)
        .PropertyType = PropertyTypeEnum.ValueType
        .Caption = "Begin Date"
        .Description = "This value property displays the credit card's start date."
        .IsValueType = True
        .DatabaseFillPriority = DatabasePropertyLoadPriority.Immediate
        .AccessModifier = AccessModifiers.ReadOnly
        .TypeRef = "datetime"
      End With
      _Schema.Add(ccStartDateInfo)

      '?CCSettlementNumber
      Dim ccSettlementNumberInfo As New StringValuePropertyInfo
      With ccSettlementNumberInfo
        .Name = "CCSettlementNumber"
        .ColumnName = "CC_SETTLEMENT_NO"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.ValueType
        .Caption = "Settlement Number"
        .Description = "This value property displays the credit card settlement number."
        .IsValueType = True
        .DatabaseFillPriority = DatabasePropertyLoadPriority.Immediate
        .MaxLength = 8000
        .AccessModifier = AccessModifiers.ReadOnly
        .TypeRef = "varchar"
      End With
      _Schema.Add(ccSettlementNumberInfo)

      '?OrderShipLabelName
      Dim orderShipLabelNameInfo As New StringValuePropertyInfo
      With orderShipLabelNameInfo
        .Name = "OrderShipLabelName"
        .ColumnName = "ORDER_SHIP_LABEL_NAME"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.ValueType
        .Caption = "Ship-To Name"
        .Description = "This value property displays the ship-to label name."
        .IsValueType = True
        .DatabaseFillPriority = DatabasePropertyLoadPriority.Immediate
        .MaxLength = 8000
        .AccessModifier = AccessModifiers.ReadOnly
        .TypeRef = "varchar"
      End With
      _Schema.Add(orderShipLabelNameInfo)

      '?ReceiptDate
      Dim receiptDateInfo As New DateValuePropertyInfo
      With receiptDateInfo
        .Name = "ReceiptDate"
        .ColumnName = "RECEIPT_DATE"
        .Type = GetType(DateTime)
        .PropertyType = PropertyTypeEnum.ValueType
        .Caption = "Receipt Date"
        .Description = "This value property displays the receipt date."
        .IsValueType = True
        .DatabaseFillPriority = DatabasePropertyLoadPriority.Immediate
        .AccessModifier = AccessModifiers.ReadOnly
        .TypeRef = "datetime"
      End With
      _Schema.Add(receiptDateInfo)

      '?ExchangeRate
      Dim exchangeRateInfo As New DecimalValuePropertyInfo
      ' ExchangeRate and PaymentAmount set no MinValue or MaxValue, unlike BaseAmount and
      ' ActualAmount.
      With exchangeRateInfo
        .Name = "ExchangeRate"
        .ColumnName = "XRATE"
        .Type = GetType(Decimal)
        .PropertyType = PropertyTypeEnum.ValueType
        .Caption = "X-Rate"
        .Description = "This value property displays the exchange rate."
        .IsValueType = True
        .DatabaseFillPriority = DatabasePropertyLoadPriority.Immediate
        .AccessModifier = AccessModifiers.ReadOnly
        .TypeRef = "decimal"
      End With
      _Schema.Add(exchangeRateInfo)

      '?ExchangeRateDate
      Dim exchangeRateDateInfo As New DateValuePropertyInfo
      With exchangeRateDateInfo
        .Name = "ExchangeRateDate"
        .ColumnName = "XRATE_DATE"
        .Type = GetType(DateTime)
        .PropertyType = PropertyTypeEnum.ValueType
        .Caption = "X-Rate Date"
        .Description = "This value property displays the exchange rate date."
        .IsValueType = True
        .DatabaseFillPriority = DatabasePropertyLoadPriority.Immediate
        .AccessModifier = AccessModifiers.ReadOnly
        .TypeRef = "datetime"
      End With
      _Schema.Add(exchangeRateDateInfo)

      '?PaymentAmount
      Dim paymentAmountInfo As New DecimalValuePropertyInfo
      With paymentAmountInfo
        .Name = "PaymentAmount"
        .ColumnName = "PAYMENT_AMOUNT"
        .Type = GetType(Decimal)
        .PropertyType = PropertyTypeEnum.ValueType
        .Caption = "Receipt Amount"
        .Description = "This value property displays the payment amount."
        .IsValueType = True
        .DatabaseFillPriority = DatabasePropertyLoadPriority.Immediate
        .AccessModifier = AccessModifiers.ReadOnly
        .TypeRef = "decimal"
      End With
      _Schema.Add(paymentAmountInfo)

      '?CCAddress1
      Dim ccAddress1Info As New StringValuePropertyInfo
      ' CCAddress1 sets no MaxLength, unlike the other string properties in this schema.
      With ccAddress1Info
        .Name = "CCAddress1"
        .ColumnName = "CC_ADDRESS_1"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.ValueType
        .Caption = "CCAddress1"
        .Description = "This value property displays the first line of the address associated with the credit card."
        .IsValueType = True
        .DatabaseFillPriority = DatabasePropertyLoadPriority.Immediate
        .AccessModifier = AccessModifiers.ReadOnly
        .TypeRef = "ADDRESS_LINE"
      End With
      _Schema.Add(ccAddress1Info)

      '?ReceiptTypeCode
      Dim receiptTypeCodeInfo As New CodePropertyInfo()
      ' A code property rather than a value property: PropertyType is CodeType and Type is the
      ' ReceiptTypeList code list. The two CodeParameters name the ORG_ID and ORG_UNIT_ID columns
      ' in both of their first two arguments and pass True as the third.
      With receiptTypeCodeInfo
        .Name = "ReceiptTypeCode"
        .ColumnName = "RECEIPT_TYPE_CODE"
        .IsValueType = True
        .PropertyType = PropertyTypeEnum.CodeType
        .Type = GetType(ReceiptTypeList)
        .Caption = "Receipt Type"
        .Description = "This code property displays the Receipt Type codes."
        .DatabaseFillPriority = DatabasePropertyLoadPriority.Immediate
        .IsRequired = True
        .AccessModifier = AccessModifiers.ReadOnly
        .Parameters.Add(New CodeParameter("ORG_ID", "ORG_ID", True))
        .Parameters.Add(New CodeParameter("ORG_UNIT_ID", "ORG_UNIT_ID", True))
      End With
      _Schema.Add(receiptTypeCodeInfo)

      '?ReceiptStatusCode
      Dim receiptStatusCodeInfo As New CodePropertyInfo()
      ' Uses the general AppCode type with a single CodeParameter, Type set to "RECEIPT_STATUS"
      ' with False as the third argument, instead of the organization parameters used by
      ' ReceiptTypeCode.
      With receiptStatusCodeInfo
        .Name = "ReceiptStatusCode"
        .ColumnName = "RECEIPT_STATUS_CODE"
        .IsValueType = True
        .PropertyType = PropertyTypeEnum.CodeType
        .Type = GetType(AppCode)
        .Caption = "Receipt Status"
        .Description = "This code property displays the Receipt Status codes."
        .DatabaseFillPriority = DatabasePropertyLoadPriority.Immediate
        .IsRequired = True
        .AccessModifier = AccessModifiers.ReadOnly
        .Parameters.Add(New CodeParameter("Type", "RECEIPT_STATUS", False))
      End With
      _Schema.Add(receiptStatusCodeInfo)

      'Child Lists
      Dim payorCustomerInfo As New ListPropertyInfo
      ' The only child list: PayorCustomer links each receipt row to an ICustomer drawn from the
      ' ICustomers collection, as an Aggregation relationship.
      With payorCustomerInfo
        .Name = "PayorCustomer"
        .Type = GetType(CALNENIX.API.CustomerInfo.ICustomer)
        .PropertyType = PropertyTypeEnum.ListType
        .Caption = "Payor Customer"
        .Description = "This list property displays the payor customer."
        .IsValueType = False
        .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.CustomerInfo.ICustomers)
        .Relationship.MinOccurs = 0
        ' MinOccurs 0 and MaxOccurs 1 allow a row to have either no payor customer or exactly one.
        .Relationship.MaxOccurs = 1
        ' The link matches on both MasterCustomerId and SubCustomerId against the target's
        ' properties of the same names, and values propagate from this row to the customer object,
        ' not back.
        .Relationship.Add(New RelationshipPair("MasterCustomerId", "MasterCustomerId", True, ValuePropogationFlags.FromThisObjectToTargetObject))
        .Relationship.Add(New RelationshipPair("SubCustomerId", "SubCustomerId", True, ValuePropogationFlags.FromThisObjectToTargetObject))
        .Relationship.RelationshipType = RelationshipTypeEnum.Aggregation
        .AccessModifier = AccessModifiers.ReadOnly
      End With
      _Schema.Add(payorCustomerInfo)

      ' The schema is registered only after every property has been added to it.
      Schemas.Add(_Schema)
    End Sub
#End Region

#Region " IBO Mehtods"

    ''' <summary>
    ''' Shared, so it can be called without a list instance. It resolves the concrete item type for
    ''' IARReceiptInfoView through App and looks for a public static PropertyDescriptors method on
    ''' that type. If the method is found, its result is returned; if not,
    ''' TypeDescriptor.GetProperties describes the type instead.
    ''' </summary>
    Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection
      Dim aType As Type = App.GetAPITypeForInterface(GetType(IARReceiptInfoView))
      ' FlattenHierarchy lets the lookup find a public static PropertyDescriptors declared on a
      ' base class of the item type as well as on the type itself.
      Dim aFId As Reflection.MethodInfo = aType.GetMethod("PropertyDescriptors", Reflection.BindingFlags.Static Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.FlattenHierarchy)
      If aFId Is Nothing Then
        Return TypeDescriptor.GetProperties(aType)
      Else
        ' The method is invoked with Nothing as the target because it is static, and with Nothing
        ' as its argument list; DirectCast throws if the result is anything other than a
        ' PropertyDescriptorCollection or Nothing.
        Return DirectCast(aFId.Invoke(Nothing, Nothing), PropertyDescriptorCollection)
      End If
    End Function

#End Region

  End Class
End Namespace
