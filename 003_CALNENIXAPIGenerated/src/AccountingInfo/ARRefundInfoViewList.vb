' Holds a data-bindable list of AR refund info view items whose columns come from the database
' view FAR_REFUND_INFO_VW. InitializeClass records the list and item interfaces and asks
' Global.App for the concrete classes behind them. InitializeSchema then builds a single Schema
' that maps each item property to its view column, with its caption, limits, defaults and load
' priority. InitializeSchema names that schema from _ListInterface, so it relies on
' InitializeClass having set that field first. The typed Item, Add, AddNew, CreateNew and Remove
' members wrap the base collection and cast between IBusinessObject and IARRefundInfoView. The
' shared PropertyDescriptors method looks up the item class by reflection to describe its bindable
' properties.
Imports CALNENIX.API.Core
Imports CALNENIX.Enumerations

Namespace AccountingInfo

  ''' <summary>
  ''' Serializable goes with the SerializationInfo constructor below, and the Bindable and
  ''' ListBindable attributes let designers and grids bind to the list directly.
  ''' </summary>
  <Serializable(), System.ComponentModel.Bindable(True), System.ComponentModel.ListBindable(True), System.ComponentModel.Description("A collection of AR Refund Info View objects")>
  Public Class ARRefundInfoViewList
    Inherits BusinessObjectCollection
    Implements CALNENIX.API.AccountingInfo.IARRefundInfoViewList

#Region " Business Methods "

#Region " Constructors "

    ''' <summary>
    ''' Leaves all setup to the base collection; this class supplies only the two Initialize
    ''' overrides that set up the list and its schema.
    ''' </summary>
    Public Sub New()
      MyBase.New()
    End Sub

    ''' <summary>
    ''' Passes the organization and organization unit IDs to the base unchanged; this class never
    ''' reads them itself.
    ''' </summary>
    Public Sub New(OrgId As String, OrgUnitId As String)
      MyBase.New(OrgId, OrgUnitId)
    End Sub

    ''' <summary>
    ''' Passes the name and parent to the base; InitializeClass replaces Name only when it is still
    ''' empty, so any non-empty name stored by the base is kept.
    ''' </summary>
    Public Sub New(Name As String, ParentObject As IBusinessObject)
      MyBase.New(Name, ParentObject)
    End Sub

    ''' <summary>
    ''' Has the signature .NET uses to rebuild an object that implements ISerializable, and hands
    ''' all the work to the base.
    ''' </summary>
    Public Sub New(info As System.Runtime.Serialization.SerializationInfo, context As System.Runtime.Serialization.StreamingContext)
      MyBase.New(info, context)
    End Sub

#End Region

#End Region

#Region " Schema "

#Region " Schema Members "

    Protected Overrides Sub InitializeClass()
      ' Keeps a name that was already set and falls back to the class name only when Name has zero
      ' length.
      If Name.Length = 0 Then Name = "ARRefundInfoViewList"
      '
      CALNENIXNamespace = Global.CALNENIX.Enumerations.NamespaceEnum.AccountingInfo
      ' The list and item classes are not named here; GetAPITypeForInterface maps each interface
      ' to whatever concrete type the application registers for it.
      _ListInterface = GetType(CALNENIX.API.AccountingInfo.IARRefundInfoViewList)
      _ListType = Global.App.GetAPITypeForInterface(_ListInterface)
      ' _ItemInterface and _ItemType describe the elements, and the typed members below cast every
      ' element to this interface.
      _ItemInterface = GetType(CALNENIX.API.AccountingInfo.IARRefundInfoView)
      _ItemType = Global.App.GetAPITypeForInterface(_ItemInterface)
    End Sub

    ''' <summary>
    ''' Builds the column map for the list. Each property info is filled in through a With block and
    ''' added in turn, and the finished schema is registered only at the end.
    ''' </summary>
    Protected Overrides Sub InitializeSchema()
      Dim oSchema As ISchema = New Schema()
      ' Reads _ListInterface, so InitializeClass must run before this method or FullName fails on
      ' a null reference.
      oSchema.Name = _ListInterface.FullName
      oSchema.ItemCaption = "AR Refund Info View"
      oSchema.TableName = "FAR_REFUND_INFO_VW"
      ' Marks the source as a view rather than a table, which sets how the framework treats
      ' TableName.
      oSchema.DatabaseObjectType = DatabaseObjectTypeEnum.View
      '
      Dim oTransactionDate As New DateValuePropertyInfo()
      With oTransactionDate
        .Name = "TransactionDate"
        .ColumnName = "txn_date"
        .Type = GetType(DateTime)
        .PropertyType = PropertyTypeEnum.ValueType
        .Caption = "Transaction Date"
        .Description = "This value property displays the transaction date."
        .IsValueType = True
        .IsRequired = True
        .DatabaseFillPriority = DatabasePropertyLoadPriority.LoadWithInstance
        .AccessModifier = AccessModifiers.Public
        .TypeRef = "datetime"
      End With
      oSchema.Add(oTransactionDate)
      '
      Dim oVoucherNumber As New LongValuePropertyInfo()
      With oVoucherNumber
        .Name = "VoucherNumber"
        .ColumnName = "voucher_no"
        .Type = GetType(Int64)
        .PropertyType = PropertyTypeEnum.ValueType
        .Caption = "Voucher Number"
        .Description = "This value property displays the voucher number."
        .IsValueType = True
        .DatabaseFillPriority = DatabasePropertyLoadPriority.LoadWithInstance
        ' The limits allow up to twelve digits either side of zero, so 999999999999 passes and
        ' 1000000000000 is out of range.
        .MinValue = -999999999999L
        .MaxValue = 999999999999L
        .AccessModifier = AccessModifiers.Public
        .TypeRef = "NUMERIC_ID"
      End With
      oSchema.Add(oVoucherNumber)
      '
      Dim oRefundAmount As New DecimalValuePropertyInfo()
      With oRefundAmount
        .Name = "RefundAmount"
        .ColumnName = "refund_amount"
        .Type = GetType(Decimal)
        .PropertyType = PropertyTypeEnum.ValueType
        .Caption = "Refund Amount"
        .Description = "This value property displays the refund amount."
        .IsValueType = True
        .IsRequired = True
        .DatabaseFillPriority = DatabasePropertyLoadPriority.LoadWithInstance
        ' The limits allow thirteen integer digits and two decimals, so 9999999999999.99 is the
        ' largest refund amount accepted.
        .MinValue = -9999999999999.99D
        .MaxValue = 9999999999999.99D
        .AccessModifier = AccessModifiers.Public
        .TypeRef = "AMOUNT"
      End With
      oSchema.Add(oRefundAmount)
      '
      Dim oVoucherLabelName As New StringValuePropertyInfo()
      With oVoucherLabelName
        .Name = "VoucherLabelName"
        .ColumnName = "voucher_label_name"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.ValueType
        .Caption = "Voucher Label Name"
        .Description = "This value property displays the voucher label name."
        .IsValueType = True
        .DatabaseFillPriority = DatabasePropertyLoadPriority.LoadWithInstance
        ' The plain varchar columns all share the 8000 character ceiling, while the comments
        ' column below is held to 2000.
        .MaxLength = 8000
        .AccessModifier = AccessModifiers.Public
        .TypeRef = "varchar"
      End With
      oSchema.Add(oVoucherLabelName)
      '
      Dim oComments As New StringValuePropertyInfo()
      With oComments
        .Name = "Comments"
        .ColumnName = "comments"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.ValueType
        .Caption = "Comments"
        .Description = "This value property displays any comments."
        .IsValueType = True
        .DatabaseFillPriority = DatabasePropertyLoadPriority.LoadWithInstance
        .MaxLength = 2000
        .AccessModifier = AccessModifiers.Public
        .TypeRef = "COMMENTS_LONG"
      End With
      oSchema.Add(oComments)
      '
      Dim oVoucherMasterCustomerId As New StringValuePropertyInfo()
      With oVoucherMasterCustomerId
        .Name = "VoucherMasterCustomerId"
        .ColumnName = "voucher_master_customer_id"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.ValueType
        .Caption = "Voucher Master Customer Id"
        .Description = "This value property displays the voucher master customer ID."
        .IsValueType = True
        .DatabaseFillPriority = DatabasePropertyLoadPriority.LoadWithInstance
        .MaxLength = 8000
        .AccessModifier = AccessModifiers.Public
        .TypeRef = "varchar"
      End With
      oSchema.Add(oVoucherMasterCustomerId)
      '
      Dim oVoucherSubCustomerId As New StringValuePropertyInfo()
      With oVoucherSubCustomerId
        .Name = "VoucherSubCustomerId"
        .ColumnName = "voucher_sub_customer_id"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.ValueType
        .Caption = "Voucher Sub Customer Id"
        .Description = "This value property displays the voucher subcustomer ID."
        .IsValueType = True
        .DatabaseFillPriority = DatabasePropertyLoadPriority.LoadWithInstance
        .MaxLength = 8000
        .AccessModifier = AccessModifiers.Public
        .TypeRef = "varchar"
      End With
      oSchema.Add(oVoucherSubCustomerId)
      '
      Dim oCheckDate As New DateValuePropertyInfo()
      With oCheckDate
        .Name = "CheckDate"
        .ColumnName = "check_date"
        .Type = GetType(DateTime)
        .PropertyType = PropertyTypeEnum.ValueType
        .Caption = "Check Date"
        .Description = "This value property displays the check date."
        .IsValueType = True
        .DatabaseFillPriority = DatabasePropertyLoadPriority.LoadWithInstance
        .AccessModifier = AccessModifiers.Public
        .TypeRef = "datetime"
      End With
      oSchema.Add(oCheckDate)
      '
      Dim oCheckNumber As New StringValuePropertyInfo()
      With oCheckNumber
        .Name = "CheckNumber"
        .ColumnName = "check_no"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.ValueType
        .Caption = "Check Number"
        .Description = "This value property displays the check number."
        .IsValueType = True
        .DatabaseFillPriority = DatabasePropertyLoadPriority.LoadWithInstance
        .MaxLength = 8000
        .AccessModifier = AccessModifiers.Public
        .TypeRef = "varchar"
      End With
      oSchema.Add(oCheckNumber)
      '
      Dim oCreditCardFlag As New BooleanValuePropertyInfo()
      With oCreditCardFlag
        .Name = "CreditCardFlag"
        .ColumnName = "credit_card_flag"
        .Type = GetType(Boolean)
        .PropertyType = PropertyTypeEnum.ValueType
        .Caption = "Credit Card Flag"
        .Description = "This value property allows for the setting of the Credit Card flag."
        .IsValueType = True
        .DatabaseFillPriority = DatabasePropertyLoadPriority.LoadWithInstance
        ' A row that has no credit card value starts as False.
        .DefaultValue = False
        .AccessModifier = AccessModifiers.Public
        .TypeRef = "YES_NO"
      End With
      oSchema.Add(oCreditCardFlag)
      '
      Dim oCCAuthorization As New StringValuePropertyInfo()
      With oCCAuthorization
        .Name = "CCAuthorization"
        .ColumnName = "cc_authorization"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.ValueType
        .Caption = "CC Authorization"
        .Description = "This value property displays the credit card authorization number."
        .IsValueType = True
        .DatabaseFillPriority = DatabasePropertyLoadPriority.LoadWithInstance
        .MaxLength = 8000
        .AccessModifier = AccessModifiers.Public
        .TypeRef = "varchar"
      End With
      oSchema.Add(oCCAuthorization)
      '
      Dim oAddedOn As New DateValuePropertyInfo()
      With oAddedOn
        .Name = "AddedOn"
        .ColumnName = "adddate"
        .Type = GetType(DateTime)
        .PropertyType = PropertyTypeEnum.ValueType
        .Caption = "Added On"
        .Description = "This value property displays the date the record was added."
        .IsValueType = True
        .IsRequired = True
        ' The four audit columns (added on and by, changed on and by) use LoadWithCollection,
        ' while every other column uses LoadWithInstance.
        .DatabaseFillPriority = DatabasePropertyLoadPriority.LoadWithCollection
        ' The default is taken once, when this schema is built, and .Date drops the time, so a
        ' server time of 14:30 gives midnight of that same day.
        .DefaultValue = Global.App.ServerDateTime.Date
        .AccessModifier = AccessModifiers.Public
        .TypeRef = "datetime"
      End With
      oSchema.Add(oAddedOn)
      '
      Dim oAddedBy As New StringValuePropertyInfo()
      With oAddedBy
        .Name = "AddedBy"
        .ColumnName = "addoper"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.ValueType
        .Caption = "Added By"
        .Description = "This value property displays the name of the person who added the record."
        .IsValueType = True
        .IsRequired = True
        .DatabaseFillPriority = DatabasePropertyLoadPriority.LoadWithCollection
        .MaxLength = 20
        ' The user ID columns take the All capitalization rule and are capped at 20 characters.
        .Capitalization = CapitalizationRuleEnum.All
        .AccessModifier = AccessModifiers.Public
        .TypeRef = "USER_ID"
      End With
      oSchema.Add(oAddedBy)
      '
      Dim oChangedOn As New DateValuePropertyInfo()
      With oChangedOn
        .Name = "ChangedOn"
        .ColumnName = "moddate"
        .Type = GetType(DateTime)
        .PropertyType = PropertyTypeEnum.ValueType
        .Caption = "Changed On"
        .Description = "This value property displays the date the record was last modified."
        .IsValueType = True
        .DatabaseFillPriority = DatabasePropertyLoadPriority.LoadWithCollection
        .AccessModifier = AccessModifiers.Public
        .TypeRef = "datetime"
      End With
      oSchema.Add(oChangedOn)
      '
      Dim oChangedBy As New StringValuePropertyInfo()
      With oChangedBy
        .Name = "ChangedBy"
        .ColumnName = "modoper"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.ValueType
        .Caption = "Changed By"
        .Description = "This value property displays the name of the person who last modified the record."
        .IsValueType = True
        .DatabaseFillPriority = DatabasePropertyLoadPriority.LoadWithCollection
        .MaxLength = 20
        .Capitalization = CapitalizationRuleEnum.All
        .AccessModifier = AccessModifiers.Public
        .TypeRef = "USER_ID"
      End With
      oSchema.Add(oChangedBy)
      '
      Dim oBillMasterCustomerId As New StringValuePropertyInfo()
      With oBillMasterCustomerId
        .Name = "BillMasterCustomerId"
        .ColumnName = "bill_master_customer_id"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.ValueType
        .Caption = "Bill Master Customer Id"
        .Description = "This value property displays the bill-to customer ID."
        .IsValueType = True
        .IsRequired = True
        .DatabaseFillPriority = DatabasePropertyLoadPriority.LoadWithInstance
        ' The length comes from the runtime CustomerIDLength parameter through CInt, so the
        ' allowed width of customer IDs follows configuration rather than a fixed number.
        .MaxLength = CInt(Global.App.ApplicationRuntimeParameters.CustomerIDLength)
        .Capitalization = CapitalizationRuleEnum.All
        ' Customer IDs are set to be padded on the left with the character 0 and no prefix; the
        ' ship-to ID below uses the same settings.
        .PaddingDirection = StringPaddingDirectionEnum.Left
        .PaddingCharacter = "0"c
        .PaddingPrefix = ""
        .AccessModifier = AccessModifiers.Public
        .TypeRef = "CUSTOMER_ID"
      End With
      oSchema.Add(oBillMasterCustomerId)
      '
      Dim oBillSubCustomerId As New IntegerValuePropertyInfo()
      With oBillSubCustomerId
        .Name = "BillSubCustomerId"
        .ColumnName = "bill_sub_customer_id"
        .Type = GetType(Int32)
        .PropertyType = PropertyTypeEnum.ValueType
        .Caption = "Bill Sub Customer Id"
        .Description = "This value property displays the bill-to subcustomer ID."
        .IsValueType = True
        .IsRequired = True
        .DatabaseFillPriority = DatabasePropertyLoadPriority.LoadWithInstance
        ' Sub-customer IDs start at 0 and must stay between -999 and 999, for example 12 is valid
        ' and 1000 is not.
        .DefaultValue = 0
        .MinValue = -999
        .MaxValue = 999
        .AccessModifier = AccessModifiers.Public
        .TypeRef = "SUB_SEQUENCE"
      End With
      oSchema.Add(oBillSubCustomerId)
      '
      Dim oShipMasterCustomerId As New StringValuePropertyInfo()
      With oShipMasterCustomerId
        .Name = "ShipMasterCustomerId"
        .ColumnName = "ship_master_customer_id"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.ValueType
        .Caption = "Ship Master Customer Id"
        .Description = "This value property displays the ship-to customer ID."
        .IsValueType = True
        .IsRequired = True
        .DatabaseFillPriority = DatabasePropertyLoadPriority.LoadWithInstance
        ' Same configured width as the bill-to customer ID, so changing CustomerIDLength affects
        ' both columns.
        .MaxLength = CInt(Global.App.ApplicationRuntimeParameters.CustomerIDLength)
        .Capitalization = CapitalizationRuleEnum.All
        .PaddingDirection = StringPaddingDirectionEnum.Left
        .PaddingCharacter = "0"c
        .PaddingPrefix = ""
        .AccessModifier = AccessModifiers.Public
        .TypeRef = "CUSTOMER_ID"
      End With
      oSchema.Add(oShipMasterCustomerId)
      '
      Dim oShipSubCustomerId As New IntegerValuePropertyInfo()
      With oShipSubCustomerId
        .Name = "ShipSubCustomerId"
        .ColumnName = "ship_sub_customer_id"
        .Type = GetType(Int32)
        .PropertyType = PropertyTypeEnum.ValueType
        .Caption = "Ship Sub Customer Id"
        .Description = "This value property displays the ship-to subcustomer ID."
        .IsValueType = True
        .IsRequired = True
        .DatabaseFillPriority = DatabasePropertyLoadPriority.LoadWithInstance
        .DefaultValue = 0
        .MinValue = -999
        .MaxValue = 999
        .AccessModifier = AccessModifiers.Public
        .TypeRef = "SUB_SEQUENCE"
      End With
      oSchema.Add(oShipSubCustomerId)
      '
      Dim oOrderNumber As New StringValuePropertyInfo()
      With oOrderNumber
        .Name = "OrderNumber"
        .ColumnName = "order_no"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.ValueType
        .Caption = "Order Number"
        .Description = "This value property displays the order number."
        .IsValueType = True
        .IsRequired = True
        .DatabaseFillPriority = DatabasePropertyLoadPriority.LoadWithInstance
        .MaxLength = 10
        .PaddingDirection = StringPaddingDirectionEnum.Left
        .PaddingCharacter = "0"c
        ' The order number has a prefix of "1", while the invoice number below has an empty
        ' prefix, although both pad on the left with 0 up to 10 characters.
        .PaddingPrefix = "1"
        .AccessModifier = AccessModifiers.Public
        .TypeRef = "ORDER_NO"
      End With
      oSchema.Add(oOrderNumber)
      '
      Dim oInvoiceNumber As New StringValuePropertyInfo()
      With oInvoiceNumber
        .Name = "InvoiceNumber"
        .ColumnName = "invoice_no"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.ValueType
        .Caption = "Invoice Number"
        .Description = "This value property displays the invoice number."
        .IsValueType = True
        .DatabaseFillPriority = DatabasePropertyLoadPriority.LoadWithInstance
        .MaxLength = 10
        .PaddingDirection = StringPaddingDirectionEnum.Left
        .PaddingCharacter = "0"c
        .PaddingPrefix = ""
        .AccessModifier = AccessModifiers.Public
        .TypeRef = "INVOICE_NO"
      End With
      oSchema.Add(oInvoiceNumber)
      '
      Dim oReceiptMasterCustomerId As New StringValuePropertyInfo()
      With oReceiptMasterCustomerId
        .Name = "ReceiptMasterCustomerId"
        .ColumnName = "receipt_master_customer_id"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.ValueType
        .Caption = "Receipt Master Customer Id"
        .Description = "This value property displays the receipt customer ID."
        .IsValueType = True
        .DatabaseFillPriority = DatabasePropertyLoadPriority.LoadWithInstance
        .MaxLength = 8000
        .AccessModifier = AccessModifiers.Public
        .TypeRef = "varchar"
      End With
      oSchema.Add(oReceiptMasterCustomerId)
      '
      Dim oReceiptSubCustomerId As New StringValuePropertyInfo()
      With oReceiptSubCustomerId
        .Name = "ReceiptSubCustomerId"
        .ColumnName = "receipt_sub_customer_id"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.ValueType
        .Caption = "Receipt Sub Customer Id"
        .Description = "This value property displays the receipt subcustomer ID."
        .IsValueType = True
        .DatabaseFillPriority = DatabasePropertyLoadPriority.LoadWithInstance
        .MaxLength = 8000
        .AccessModifier = AccessModifiers.Public
        .TypeRef = "varchar"
      End With
      oSchema.Add(oReceiptSubCustomerId)
      '
      Dim oVoucherStatusCode As New CodePropertyInfo()
      With oVoucherStatusCode
        .Name = "VoucherStatusCode"
        .ColumnName = "voucher_status_code"
        .IsValueType = True
        .PropertyType = PropertyTypeEnum.CodeProperty
        .Type = GetType(AppCode)
        .Caption = "Voucher Status Code"
        .Description = "This code property displays the Voucher Status codes."
        .DatabaseFillPriority = DatabasePropertyLoadPriority.LoadWithInstance
        .IsRequired = True
        .AccessModifier = AccessModifiers.Public
        ' Limits the code lookup to the voucher_status_code type; the meaning of the third
        ' argument lies inside CodeParameter.
        .Parameters.Add(New CodeParameter("Type", "voucher_status_code", False))
      End With
      oSchema.Add(oVoucherStatusCode)
      '
      Schemas.Add(oSchema)
    End Sub

#Region " Item "

    ''' <summary>
    ''' IndexerName fixes the name "Item" that the indexer gets when other .NET languages use it.
    ''' </summary>
    <System.Runtime.CompilerServices.IndexerName("Item")>
    Public ReadOnly Property Item(nIndex As Integer) As CALNENIX.API.AccountingInfo.IARRefundInfoView Implements CALNENIX.API.AccountingInfo.IARRefundInfoViewList.Item
      Get
        ' An index outside 0 to Count-1 returns Nothing instead of throwing, so on an empty list
        ' both Item(0) and Item(-1) return Nothing.
        If nIndex >= 0 And nIndex < Me.Items.Count Then
          Return CType(MyBase.Item(nIndex), CALNENIX.API.AccountingInfo.IARRefundInfoView)
        End If
        '
        Return Nothing
      End Get
    End Property

#End Region

#Region " Add Method "

    ''' <summary>
    ''' Returns Count-1 after the base Add, which is the new element's index when the base appends
    ''' it; with three items already present, the call returns 3.
    ''' </summary>
    Public Function Add(Item As CALNENIX.API.AccountingInfo.IARRefundInfoView) As Integer Implements CALNENIX.API.AccountingInfo.IARRefundInfoViewList.Add
      MyBase.Add(Item)
      Return Me.Count - 1
    End Function

#End Region

#Region " AddNew Method "

    Public Overloads Function AddNew() As CALNENIX.API.AccountingInfo.IARRefundInfoView Implements CALNENIX.API.AccountingInfo.IARRefundInfoViewList.AddNew
      ' Goes through BindingList(Of IBusinessObject).AddNew, so binding's AddingNew and AddNewCore
      ' steps run and the new item is put into the list before it is cast to the item interface.
      Return CType(CType(Me, System.ComponentModel.BindingList(Of IBusinessObject)).AddNew(), CALNENIX.API.AccountingInfo.IARRefundInfoView)
    End Function

#End Region

#Region " CreateNew Method "

    ''' <summary>
    ''' Unlike AddNew, this uses BaseCreateNew and then marks the result as new; whether the item is
    ''' also added to the list depends on BaseCreateNew.
    ''' </summary>
    Public Overloads Function CreateNew() As CALNENIX.API.AccountingInfo.IARRefundInfoView Implements CALNENIX.API.AccountingInfo.IARRefundInfoViewList.CreateNew
      Dim oItem As CALNENIX.API.Core.IBusinessObject = BaseCreateNew()
      ' The flag is set on the created object before the cast, so callers always receive an item
      ' already marked as new.
      oItem.IsNewObjectFlag = True
      Return CType(oItem, API.AccountingInfo.IARRefundInfoView)
    End Function

#End Region

#Region " Remove Method "

    ''' <summary>
    ''' Hands the item straight to the base Remove with no check of its own for an item that is not
    ''' in the list.
    ''' </summary>
    Public Sub Remove(Item As CALNENIX.API.AccountingInfo.IARRefundInfoView) Implements CALNENIX.API.AccountingInfo.IARRefundInfoViewList.Remove
      MyBase.Remove(Item)
    End Sub

#End Region

#End Region

#Region " PropertyDescriptors "

    ''' <summary>
    ''' Being Shared, this can describe item properties without a list instance. It resolves the
    ''' item class the same way InitializeClass does.
    ''' </summary>
    Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
      Dim t As Type = Global.App.GetAPITypeForInterface(GetType(CALNENIX.API.AccountingInfo.IARRefundInfoView))
      ' FlattenHierarchy together with Static and Public also finds a public static
      ' PropertyDescriptors method declared on a base class of the item type.
      Dim oMI As System.Reflection.MethodInfo = t.GetMethod("PropertyDescriptors", Reflection.BindingFlags.FlattenHierarchy Or Reflection.BindingFlags.Static Or Reflection.BindingFlags.Public)
      '
      If oMI Is Nothing Then Return System.ComponentModel.TypeDescriptor.GetProperties(t)
      ' Invoke gets Nothing as its target and its arguments because the method found is static and
      ' is called with no parameters.
      Return CType(oMI.Invoke(Nothing, Nothing), System.ComponentModel.PropertyDescriptorCollection)
    End Function

#End Region

#End Region

#Region " Properties "

#End Region

  End Class

End Namespace
