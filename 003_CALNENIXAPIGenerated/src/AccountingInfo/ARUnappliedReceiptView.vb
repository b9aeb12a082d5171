' Maps rows of the database view FAR_UNAPPLIED_RECEIPT_VW onto a list class and an item class that
' expose each column as a typed property. The list's InitializeClass pairs fixed interface types
' with concrete types found at run time through App.GetAPITypeForInterface. InitializeSchema then
' builds one schema that describes each column's property name, column name, range, length,
' padding and required flag, and registers it in Schemas. Item properties read values through the
' base Getter, keyed by the same Name strings used in the schema, and CreditCardFlag is the only
' one with a setter. Both classes expose a shared PropertyDescriptors for data binding, and the
' list's version hands off to the item type's version by reflection.
Imports System.ComponentModel
Imports System.Runtime.Serialization
Imports CALNENIX.API.Core
Imports CALNENIX.API.Interfaces
Imports CALNENIX.Enumerations

Namespace AccountingInfo
  ''' <summary>
  ''' A collection of AR Unapplied Receipt View objects
  ''' </summary>
  <Serializable()>
  <Bindable(True)>
  <Description("A collection of AR Unapplied Receipt View objects")>
  <ListBindable(True)>
  Public Class ARUnappliedReceiptViewList
    Inherits BusinessObjectCollection
    Implements API.AccountingInfo.IARUnappliedReceiptViewList

#Region "Constructors"

    Public Sub New()
      MyBase.new()
    End Sub

    Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
      MyBase.new(OrgId, OrgUnitId)
    End Sub

    Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
      MyBase.new(Name, ParentObject)
    End Sub

    ''' <summary>
    ''' Deserialization constructor that hands the stored state to the base collection, as needed
    ''' for a Serializable type restored from a stream.
    ''' </summary>
    Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
      MyBase.new(info, context)
    End Sub

#End Region

#Region "Structure Members"

    ''' <summary>
    ''' Sets the fields that InitializeSchema and PropertyDescriptors rely on. Only the interfaces
    ''' are fixed, so _ListType and _ItemType can resolve to whatever concrete types the application
    ''' registers for them, not necessarily the classes in this file.
    ''' </summary>
    Protected Overrides Sub InitializeClass()
      ' A name that is already set, for example through the Name/ParentObject constructor, is
      ' kept, and only an empty name gets the default.
      If Me.Name.Length = 0 Then Name = "ARUnappliedReceiptViewList"
      CALNENIXNamespace = CALNENIX.Enumerations.NamespaceEnum.AccountingInfo
      _ListInterface = GetType(CALNENIX.API.AccountingInfo.IARUnappliedReceiptViewList)
      _ListType = App.GetAPITypeForInterface(_ListInterface)
      _ItemInterface = GetType(CALNENIX.API.AccountingInfo.IARUnappliedReceiptView)
      _ItemType = App.GetAPITypeForInterface(_ItemInterface)
    End Sub

#End Region

#Region "Overloaded/Hidden Properties/Methods"
    ''' <summary>
    ''' Shadows the base indexer so callers get the item interface type. An index out of range
    ''' returns Nothing and does not throw: with 3 items, both Item(3) and Item(-1) give Nothing.
    ''' </summary>
    Public Shadows ReadOnly Property Item(ByVal nIndex As Integer) As API.AccountingInfo.IARUnappliedReceiptView Implements API.AccountingInfo.IARUnappliedReceiptViewList.Item
      Get
        If nIndex >= 0 And nIndex < Me.Items.Count Then
          Return CType(MyBase.Item(nIndex), API.AccountingInfo.IARUnappliedReceiptView)
        Else
          Return Nothing
        End If
      End Get
    End Property

    ''' <summary>
    ''' The returned index is Count - 1 after the add, which is the last position. For example,
    ''' adding to a list of 2 items makes Count 3 and returns 2.
    ''' </summary>
    Public Shadows Function Add(ByVal Item As API.AccountingInfo.IARUnappliedReceiptView) As Integer Implements API.AccountingInfo.IARUnappliedReceiptViewList.Add
      MyBase.Add(Item)
      Return Me.Count - 1
    End Function

    Public Shadows Function AddNew() As API.AccountingInfo.IARUnappliedReceiptView Implements API.AccountingInfo.IARUnappliedReceiptViewList.AddNew
      Return CType(MyBase.AddNew(), API.AccountingInfo.IARUnappliedReceiptView)
    End Function

    ''' <summary>
    ''' Unlike AddNew, this goes through BaseCreateNew and then sets IsNewObjectFlag explicitly, so
    ''' the returned object is marked as new whatever BaseCreateNew left in that flag.
    ''' </summary>
    Public Shadows Function CreateNew() As API.AccountingInfo.IARUnappliedReceiptView Implements API.AccountingInfo.IARUnappliedReceiptViewList.CreateNew
      Dim Result As IBusinessObject = BaseCreateNew()
      Result.IsNewObjectFlag = True
      Return result
    End Function

    ''' <summary>
    ''' The cast to IBusinessObject selects the base Remove overload instead of calling this method
    ''' again.
    ''' </summary>
    Public Overloads Sub Remove(ByVal Item As API.AccountingInfo.IARUnappliedReceiptView) Implements API.AccountingInfo.IARUnappliedReceiptViewList.Remove
      MyBase.Remove(CType(Item, IBusinessObject))
    End Sub
#End Region

#Region "Schema Definitions"

    ''' <summary>
    ''' Builds the single schema for this list. It reads _ListInterface.FullName, so InitializeClass
    ''' must already have set _ListInterface, or that read fails on an unset field.
    ''' </summary>
    Protected Overrides Sub InitializeSchema()
      Dim schema As ISchema

      schema = New Schema
      schema.Name = _ListInterface.FullName
      schema.ItemCaption = "AR Unapplied Receipt View"
      schema.TableName = "FAR_UNAPPLIED_RECEIPT_VW"
      ' Marks the source as a database view and not a table.
      schema.DatabaseObjectType = DatabaseObjectTypeEnum.View

      Dim ARTransactionNumberProperty As LongValuePropertyInfo
      Dim TransactionDateProperty As DateValuePropertyInfo
      Dim OrderNumberProperty As StringValuePropertyInfo
      Dim ReceiptNumberProperty As LongValuePropertyInfo
      Dim BaseAmountProperty As DecimalValuePropertyInfo
      Dim ActualAmountProperty As DecimalValuePropertyInfo
      Dim ActualCurrencyCodeProperty As StringValuePropertyInfo
      Dim ExchangeRateProperty As DecimalValuePropertyInfo
      Dim AvailableForTransferProperty As StringValuePropertyInfo
      Dim BatchProperty As StringValuePropertyInfo
      Dim PayorIdProperty As StringValuePropertyInfo
      Dim LabelNameProperty As StringValuePropertyInfo
      Dim CreditCardFlagProperty As BooleanValuePropertyInfo
      Dim ReceiptStatusCodeProperty As CodePropertyInfo

      ' Both receipt and transaction numbers use the NUMERIC_ID type with a symmetric range of
      ' twelve nines either side of zero. Both are required and loaded at high priority.
      ARTransactionNumberProperty = New LongValuePropertyInfo
      With ARTransactionNumberProperty
        .Name = "ARTransactionNumber"
        .ColumnName = "far_txn_no"
        .Type = GetType(Long)
        .PropertyType = PropertyTypeEnum.DatabaseValue
        .Caption = "AR Transaction Number"
        .Description = "This value property displays the AR transaction number."
        .IsValueType = True
        .IsRequired = True
        .DatabaseFillPriority = DatabasePropertyLoadPriority.High
        .MinValue = -999999999999
        .MaxValue = 999999999999
        .AccessModifier = AccessModifiers.Public
        .TypeRef = "NUMERIC_ID"
      End With
      schema.Add(ARTransactionNumberProperty)
      TransactionDateProperty = New DateValuePropertyInfo
      With TransactionDateProperty
        .Name = "TransactionDate"
        .ColumnName = "txn_date"
        .Type = GetType(Date)
        .PropertyType = PropertyTypeEnum.DatabaseValue
        .Caption = "Transaction Date"
        .Description = "This value property displays the transaction date."
        .IsValueType = True
        .IsRequired = True
        .DatabaseFillPriority = DatabasePropertyLoadPriority.High
        .AccessModifier = AccessModifiers.Public
        .TypeRef = "datetime"
      End With
      schema.Add(TransactionDateProperty)
      OrderNumberProperty = New StringValuePropertyInfo
      With OrderNumberProperty
        .Name = "OrderNumber"
        .ColumnName = "order_no"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.DatabaseValue
        .Caption = "Order Number"
        .Description = "This value property displays the order number."
        .IsValueType = True
        .IsRequired = True
        .DatabaseFillPriority = DatabasePropertyLoadPriority.High
        ' OrderNumber is the only property with padding rules: at most 10 characters, padded on
        ' the left with '0', with PaddingPrefix "1". The base property-info type applies these
        ' settings.
        .MaxLength = 10
        .PaddingDirection = StringPaddingDirectionEnum.Left
        .PaddingCharacter = "0"c
        .PaddingPrefix = "1"
        .AccessModifier = AccessModifiers.Public
        .TypeRef = "ORDER_NO"
      End With
      schema.Add(OrderNumberProperty)
      ReceiptNumberProperty = New LongValuePropertyInfo
      With ReceiptNumberProperty
        .Name = "ReceiptNumber"
        .ColumnName = "receipt_no"
        .Type = GetType(Long)
        .PropertyType = PropertyTypeEnum.DatabaseValue
        .Caption = "Receipt Number"
        .Description = "This value property displays the receipt number."
        .IsValueType = True
        .IsRequired = True
        .DatabaseFillPriority = DatabasePropertyLoadPriority.High
        .MinValue = -999999999999
        .MaxValue = 999999999999
        .AccessModifier = AccessModifiers.Public
        .TypeRef = "NUMERIC_ID"
      End With
      schema.Add(ReceiptNumberProperty)
      BaseAmountProperty = New DecimalValuePropertyInfo
      With BaseAmountProperty
        .Name = "BaseAmount"
        .ColumnName = "base_amount"
        .Type = GetType(Decimal)
        .PropertyType = PropertyTypeEnum.DatabaseValue
        .Caption = "Base Amount"
        .Description = "This value property displays the base amount."
        .IsValueType = True
        .IsRequired = True
        .DatabaseFillPriority = DatabasePropertyLoadPriority.High
        ' Amount range allows thirteen integer digits and two decimal places, in either sign.
        .MinValue = -9999999999999.99D
        .MaxValue = 9999999999999.99D
        .AccessModifier = AccessModifiers.Public
        .TypeRef = "AMOUNT"
      End With
      schema.Add(BaseAmountProperty)
      ActualAmountProperty = New DecimalValuePropertyInfo
      With ActualAmountProperty
        .Name = "ActualAmount"
        .ColumnName = "actual_amount"
        .Type = GetType(Decimal)
        .PropertyType = PropertyTypeEnum.DatabaseValue
        ' The caption reads "Receipt Amount" while the property name is ActualAmount, so text
        ' shown to users differs from the code name.
        .Caption = "Receipt Amount"
        .Description = "This value property displays the actual amount."
        .IsValueType = True
        .IsRequired = True
        .DatabaseFillPriority = DatabasePropertyLoadPriority.High
        .MinValue = -9999999999999.99D
        .MaxValue = 9999999999999.99D
        .AccessModifier = AccessModifiers.Public
        .TypeRef = "AMOUNT"
      End With
      schema.Add(ActualAmountProperty)
      ActualCurrencyCodeProperty = New StringValuePropertyInfo
      With ActualCurrencyCodeProperty
        .Name = "ActualCurrencyCode"
        .ColumnName = "actual_currency_code"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.DatabaseValue
        .Caption = "Currency"
        .Description = "This value property displays the actual currency code."
        .IsValueType = True
        .DatabaseFillPriority = DatabasePropertyLoadPriority.High
        ' The currency code is limited to 6 characters and, unlike the amounts, is not marked
        ' required.
        .MaxLength = 6
        .AccessModifier = AccessModifiers.Public
        .TypeRef = "CURRENCY"
      End With
      schema.Add(ActualCurrencyCodeProperty)
      ExchangeRateProperty = New DecimalValuePropertyInfo
      With ExchangeRateProperty
        .Name = "ExchangeRate"
        .ColumnName = "xrate"
        .Type = GetType(Decimal)
        .PropertyType = PropertyTypeEnum.DatabaseValue
        .Caption = "Exchange Rate"
        .Description = "This value property displays the exchange rate."
        .IsValueType = True
        .IsRequired = True
        .DatabaseFillPriority = DatabasePropertyLoadPriority.High
        ' The exchange rate is bounded at plus or minus one billion, and no decimal-place limit is
        ' set here.
        .MinValue = -1000000000
        .MaxValue = 1000000000
        .AccessModifier = AccessModifiers.Public
        .TypeRef = "EXCHANGE_RATE"
      End With
      schema.Add(ExchangeRateProperty)
      ' Although its description speaks of an amount, this column is declared as String (varchar,
      ' up to 8000 characters), so callers get text and not a Decimal.
      AvailableForTransferProperty = New StringValuePropertyInfo
      With AvailableForTransferProperty
        .Name = "AvailableForTransfer"
        .ColumnName = "available_for_transfer"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.DatabaseValue
        .Caption = "Available For Transfer"
        .Description = "This value property displays the amount that is available for transfer."
        .IsValueType = True
        .DatabaseFillPriority = DatabasePropertyLoadPriority.High
        .MaxLength = 8000
        .AccessModifier = AccessModifiers.Public
        .TypeRef = "varchar"
      End With
      schema.Add(AvailableForTransferProperty)
      BatchProperty = New StringValuePropertyInfo
      With BatchProperty
        .Name = "Batch"
        .ColumnName = "batch"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.DatabaseValue
        .Caption = "Batch"
        .Description = "This value property displays the batch ID."
        .IsValueType = True
        .DatabaseFillPriority = DatabasePropertyLoadPriority.High
        .MaxLength = 10
        ' Batch is the only property with a capitalization rule, set to Proper.
        .Capitalization = CapitalizationRuleEnum.Proper
        .AccessModifier = AccessModifiers.Public
        .TypeRef = "BATCH_ID"
      End With
      schema.Add(BatchProperty)
      PayorIdProperty = New StringValuePropertyInfo
      With PayorIdProperty
        .Name = "PayorId"
        .ColumnName = "payor_id"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.DatabaseValue
        .Caption = "Payor Id"
        .Description = "This value property displays the payor ID."
        .IsValueType = True
        .DatabaseFillPriority = DatabasePropertyLoadPriority.High
        .MaxLength = 8000
        .AccessModifier = AccessModifiers.Public
        .TypeRef = "varchar"
      End With
      schema.Add(PayorIdProperty)
      LabelNameProperty = New StringValuePropertyInfo
      With LabelNameProperty
        .Name = "LabelName"
        .ColumnName = "label_name"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.DatabaseValue
        .Caption = "Label Name"
        .Description = "This value property displays the label name."
        .IsValueType = True
        .IsRequired = True
        .DatabaseFillPriority = DatabasePropertyLoadPriority.High
        .MaxLength = 8000
        .AccessModifier = AccessModifiers.Public
        .TypeRef = "varchar"
      End With
      schema.Add(LabelNameProperty)
      ' Unlike the other properties, the credit-card flag sets no DatabaseFillPriority and is not
      ' required. It has a DefaultValue of False and is typed YES_NO.
      CreditCardFlagProperty = New BooleanValuePropertyInfo
      With CreditCardFlagProperty
        .Name = "CreditCardFlag"
        .ColumnName = "CREDIT_CARD_FLAG"
        .Type = GetType(Boolean)
        .PropertyType = PropertyTypeEnum.DatabaseValue
        .Caption = "Credit Card"
        .Description = ""
        .IsValueType = True
        .DefaultValue = False
        .AccessModifier = AccessModifiers.Public
        .TypeRef = "YES_NO"
      End With
      schema.Add(CreditCardFlagProperty)
      ' A code property: its value is an AppCode and not a plain column value. The "Type"
      ' parameter carries "receipt_status_code", which names the code set this property reads
      ' from.
      ReceiptStatusCodeProperty = New CodePropertyInfo
      With ReceiptStatusCodeProperty
        .Name = "ReceiptStatusCode"
        .ColumnName = "receipt_status_code"
        .IsValueType = True
        .PropertyType = PropertyTypeEnum.DatabaseCode
        .Type = GetType(AppCode)
        .Caption = "Receipt Status Code"
        .Description = "This code property displays the Receipt Status codes."
        .DatabaseFillPriority = CALNENIX.Enumerations.DatabasePropertyLoadPriority.High
        .IsRequired = True
        .AccessModifier = AccessModifiers.Public
        .Parameters.Add(New CodeParameter("Type", "receipt_status_code", False))
      End With
      schema.Add(ReceiptStatusCodeProperty)
      ' Registers the finished schema only after all 14 properties have been added to it.
      Schemas.Add(schema)
    End Sub

    ''' <summary>
    ''' Resolves the concrete item type and looks for a public static PropertyDescriptors on it,
    ''' including inherited ones through FlattenHierarchy. If found, it is invoked with no target
    ''' and no arguments; when the item type is ARUnappliedReceiptView, that is the sorted version
    ''' further below. Otherwise it falls back to the plain TypeDescriptor.GetProperties list of
    ''' that type.
    ''' </summary>
    Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection
      Dim [cType] As Type = App.GetAPITypeForInterface(GetType(API.AccountingInfo.IARUnappliedReceiptView))
      Dim cProp As System.Reflection.MethodInfo = [cType].GetMethod("PropertyDescriptors", (System.Reflection.BindingFlags.Static Or System.Reflection.BindingFlags.Public Or System.Reflection.BindingFlags.FlattenHierarchy))

      If cProp Is Nothing Then
        Return TypeDescriptor.GetProperties([cType])
      Else
        Return CType(cProp.Invoke(Nothing, Nothing), System.ComponentModel.PropertyDescriptorCollection)

      End If
    End Function
#End Region

  End Class

  ''' <summary>
  ''' AR Unapplied Receipt View
  ''' </summary>
  <Serializable()>
  <Description("AR Unapplied Receipt View")>
  Public Class ARUnappliedReceiptView
    Inherits BusinessObject
    Implements API.AccountingInfo.IARUnappliedReceiptView

#Region "Constructors"

    Public Sub New()
      MyBase.new()
    End Sub

    Public Sub New(ByVal Container As IBusinessObjectCollection)
      MyBase.New(Container, Nothing)
    End Sub

    Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As DataRow)
      MyBase.New(Container, Row)
    End Sub

    Public Sub New(ByVal Schema As ISchema)
      MyBase.New(Schema)
    End Sub

    Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
      MyBase.new(info, context)
    End Sub

#End Region

#Region "Container Property"

    ''' <summary>
    ''' Ties the item class back to its list class, so the base can know which collection type holds
    ''' it.
    ''' </summary>
    Public Overrides ReadOnly Property ContainerType() As System.Type
      Get
        Return GetType(ARUnappliedReceiptViewList)
      End Get
    End Property

#End Region

#Region "Property Declarations"

    ''' <summary>
    ''' Each read-only property fetches its value from the base Getter by the Name string given in
    ''' the schema and casts it with CType. The cast throws if the stored value cannot be converted
    ''' to the property type.
    ''' </summary>
    Public Overridable ReadOnly Property ARTransactionNumber() As Long Implements API.AccountingInfo.IARUnappliedReceiptView.ARTransactionNumber
      Get
        Return CType(Getter("ARTransactionNumber"), Long)
      End Get
    End Property

    Public Overridable ReadOnly Property TransactionDate() As Date Implements API.AccountingInfo.IARUnappliedReceiptView.TransactionDate
      Get
        Return CType(Getter("TransactionDate"), Date)
      End Get
    End Property

    Public Overridable ReadOnly Property OrderNumber() As String Implements API.AccountingInfo.IARUnappliedReceiptView.OrderNumber
      Get
        Return CType(Getter("OrderNumber"), String)
      End Get
    End Property

    Public Overridable ReadOnly Property ReceiptNumber() As Long Implements API.AccountingInfo.IARUnappliedReceiptView.ReceiptNumber
      Get
        Return CType(Getter("ReceiptNumber"), Long)
      End Get
    End Property

    Public Overridable ReadOnly Property BaseAmount() As Decimal Implements API.AccountingInfo.IARUnappliedReceiptView.BaseAmount
      Get
        Return CType(Getter("BaseAmount"), Decimal)
      End Get
    End Property

    Public Overridable ReadOnly Property ActualAmount() As Decimal Implements API.AccountingInfo.IARUnappliedReceiptView.ActualAmount
      Get
        Return CType(Getter("ActualAmount"), Decimal)
      End Get
    End Property

    Public Overridable ReadOnly Property ActualCurrencyCode() As String Implements API.AccountingInfo.IARUnappliedReceiptView.ActualCurrencyCode
      Get
        Return CType(Getter("ActualCurrencyCode"), String)
      End Get
    End Property

    Public Overridable ReadOnly Property ExchangeRate() As Decimal Implements API.AccountingInfo.IARUnappliedReceiptView.ExchangeRate
      Get
        Return CType(Getter("ExchangeRate"), Decimal)
      End Get
    End Property

    Public Overridable ReadOnly Property AvailableForTransfer() As String Implements API.AccountingInfo.IARUnappliedReceiptView.AvailableForTransfer
      Get
        Return CType(Getter("AvailableForTransfer"), String)
      End Get
    End Property

    ''' <summary>
    ''' Returns the code object built for the DatabaseCode property, typed as ICode.
    ''' </summary>
    Public Overridable ReadOnly Property ReceiptStatusCode() As API.Core.ICode Implements API.AccountingInfo.IARUnappliedReceiptView.ReceiptStatusCode
      Get
        Return CType(Getter("ReceiptStatusCode"), API.Core.ICode)
      End Get
    End Property

    ''' <summary>
    ''' Reads the same ReceiptStatusCode entry but passes True as the extra Getter argument, and
    ''' casts the result to String instead of ICode. It is not Overridable, unlike the other
    ''' properties.
    ''' </summary>
    Public ReadOnly Property ReceiptStatusCodeString() As String Implements API.AccountingInfo.IARUnappliedReceiptView.ReceiptStatusCodeString
      Get
        Return CType(Getter("ReceiptStatusCode", True), String)
      End Get
    End Property

    Public Overridable ReadOnly Property Batch() As String Implements API.AccountingInfo.IARUnappliedReceiptView.Batch
      Get
        Return CType(Getter("Batch"), String)
      End Get
    End Property

    Public Overridable ReadOnly Property PayorId() As String Implements API.AccountingInfo.IARUnappliedReceiptView.PayorId
      Get
        Return CType(Getter("PayorId"), String)
      End Get
    End Property

    Public Overridable ReadOnly Property LabelName() As String Implements API.AccountingInfo.IARUnappliedReceiptView.LabelName
      Get
        Return CType(Getter("LabelName"), String)
      End Get
    End Property

    ''' <summary>
    ''' The only property with a setter. The value is written back through the base Setter under the
    ''' same name that the getter reads.
    ''' </summary>
    Public Overridable Property CreditCardFlag() As Boolean Implements API.AccountingInfo.IARUnappliedReceiptView.CreditCardFlag
      Get
        Return CType(Getter("CreditCardFlag"), Boolean)
      End Get
      Set(ByVal Value As Boolean)
        Setter("CreditCardFlag", Value)
      End Set
    End Property

#End Region

#Region "Schema Definitions"

    ''' <summary>
    ''' Builds the binding descriptor list for this item type in a fixed display order. Note that
    ''' this order places ReceiptStatusCode before Batch, while the schema defines it last.
    ''' </summary>
    Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection
      ' VB array bounds are inclusive, so PropNames(13) holds 14 names, indices 0 to 13, one for
      ' each property in the schema.
      Dim PropNames(13) As String
      Dim Attributes(0) As System.Attribute
      PropNames(0) = "ARTransactionNumber"
      PropNames(1) = "TransactionDate"
      PropNames(2) = "OrderNumber"
      PropNames(3) = "ReceiptNumber"
      PropNames(4) = "BaseAmount"
      PropNames(5) = "ActualAmount"
      PropNames(6) = "ActualCurrencyCode"
      PropNames(7) = "ExchangeRate"
      PropNames(8) = "AvailableForTransfer"
      PropNames(9) = "ReceiptStatusCode"
      PropNames(10) = "Batch"
      PropNames(11) = "PayorId"
      PropNames(12) = "LabelName"
      PropNames(13) = "CreditCardFlag"

      ' Only properties marked Bindable(True) pass the filter applied through
      ' App.TypeCache.GetProperties.
      Attributes(0) = New System.ComponentModel.BindableAttribute(True)
      Dim [cType] As Type
      [cType] = App.GetAPITypeForInterface(GetType(API.AccountingInfo.IARUnappliedReceiptView))
      Dim props As PropertyDescriptorCollection = App.TypeCache.GetProperties([cType], Attributes)
      ' PropertyDescriptorCollection.Sort returns a new collection with the named properties
      ' first, in the order of PropNames. Any other property that passes the filter, such as
      ' ReceiptStatusCodeString, comes after them in the default sort order.
      Return props.Sort(PropNames)
    End Function

#End Region

  End Class

End Namespace
