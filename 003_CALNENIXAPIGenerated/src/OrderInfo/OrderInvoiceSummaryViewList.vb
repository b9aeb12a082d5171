' Defines the collection that loads order invoice summary rows and describes how each row maps
' onto the database. InitializeClass records the list and item interfaces and resolves their
' concrete types through App. InitializeSchema declares every item property with its column, key
' position, range and padding, on a view with read-only access. Fill(OrderNumber, OrderLineNumber)
' rebuilds the filter from those two key values before running the inherited Fill. The typed Item,
' Add, AddNew, CreateNew and Remove members wrap base members and cast between IBusinessObject and
' IOrderInvoiceSummaryView.
Option Strict On
Option Explicit On
Option Infer Off

Imports System.Collections.ObjectModel
Imports System.ComponentModel
Imports System.Reflection
Imports CALNENIX.API.Core
Imports CALNENIX.Enumerations

Namespace OrderInfo

  ''' <summary>
  ''' Bindable and ListBindable let designers bind to the collection as a list.
  ''' </summary>
  <Serializable(), Bindable(True), Description("A collection of Order Invoice Summary View objects"), ListBindable(True)> _
  Public Class OrderInvoiceSummaryViewList
    Inherits CALNENIX.API.Core.BusinessObjectCollection
    Implements CALNENIX.API.OrderInfo.IOrderInvoiceSummaryViewList

#Region " Constructors "

    Public Sub New()
      MyBase.New()
    End Sub

    Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
      MyBase.New(OrgId, OrgUnitId)
    End Sub

    ''' <summary>
    ''' A name given here survives InitializeClass, which sets the default name only when Name is
    ''' empty.
    ''' </summary>
    Public Sub New(ByVal Name As String, ByVal ParentObject As CALNENIX.API.Core.IBusinessObject)
      MyBase.New(Name, ParentObject)
    End Sub

    Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
      MyBase.New(info, context)
    End Sub

#End Region

#Region " Class Initialization "

    ' Sets the list name and type references
    Protected Overrides Sub InitializeClass()
      ' Only an empty name is replaced, so a list created through the named constructor keeps its
      ' caller-given name.
      If Me.Name.Length = 0 Then Me.Name = "OrderInvoiceSummaryViewList"
      Me.CALNENIXNamespace = CALNENIX.Enumerations.NamespaceEnum.OrderInfo
      Me._ListInterface = GetType(API.OrderInfo.IOrderInvoiceSummaryViewList)
      ' The list and item types come from App's interface mapping rather than fixed classes, so
      ' whatever class App maps to each interface is the one created.
      Me._ListType = App.GetAPITypeForInterface(_ListInterface)
      Me._ItemInterface = GetType(API.OrderInfo.IOrderInvoiceSummaryView)
      ' This must follow the assignment to _ItemInterface, because the lookup reads that field.
      Me._ItemType = App.GetAPITypeForInterface(_ItemInterface)
    End Sub

#End Region

#Region " Interface Implementations "

#Region " List Interface "

    Default Public Shadows ReadOnly Property Item(ByVal nIndex As Integer) As API.OrderInfo.IOrderInvoiceSummaryView
      Get

        ' An out-of-range index returns Nothing instead of throwing. With three items, indexes 0
        ' to 2 return items, while 3 or -1 return Nothing.
        If nIndex >= 0 And nIndex < Items.Count Then

          Return CType(MyBase.Item(nIndex), API.OrderInfo.IOrderInvoiceSummaryView)

        End If

        Return Nothing

      End Get
    End Property

    Public Overridable Overloads Sub Fill(ByVal OrderNumber As String, ByVal OrderLineNumber As Decimal) Implements API.OrderInfo.IOrderInvoiceSummaryViewList.Fill
      ' Reset runs first so that criteria from an earlier Fill do not pile up alongside the new
      ' pair.
      Filter.Reset()
      Filter.Add("OrderNumber", OrderNumber)
      ' The decimal line number is turned into a string filter value; for example, 3D gives "3".
      Filter.Add("OrderLineNumber", CStr(OrderLineNumber))
      Me.Fill()
    End Sub

    Public Overloads Function Add(ByVal Item As API.OrderInfo.IOrderInvoiceSummaryView) As Integer Implements API.OrderInfo.IOrderInvoiceSummaryViewList.Add
      MyBase.Add(CType(Item, IBusinessObject))
      ' Returns Count - 1, the index of the last item. If the list held 2 items, Count becomes 3
      ' after the add and 2 is returned.
      Return Count - 1
    End Function

    Public Shadows Function AddNew() As API.OrderInfo.IOrderInvoiceSummaryView Implements API.OrderInfo.IOrderInvoiceSummaryViewList.AddNew
      Return CType(MyBase.AddNew(), CALNENIX.API.OrderInfo.IOrderInvoiceSummaryView)
    End Function

    Public Shadows Function CreateNew() As API.OrderInfo.IOrderInvoiceSummaryView Implements API.OrderInfo.IOrderInvoiceSummaryViewList.CreateNew
      Dim Item As API.Core.IBusinessObject = Me.BaseCreateNew
      ' The base-created item is flagged as new before it is returned. Unlike AddNew, this method
      ' makes no Add call of its own.
      Item.IsNewObjectFlag = True
      Return CType(Item, API.OrderInfo.IOrderInvoiceSummaryView)
    End Function

    Public Overloads Sub Remove(ByVal Item As API.OrderInfo.IOrderInvoiceSummaryView) Implements API.OrderInfo.IOrderInvoiceSummaryViewList.Remove
      MyBase.Remove(CType(Item, IBusinessObject))
    End Sub

    ''' <summary>
    ''' Builds the only schema this list registers. Each Name below must match a key the item class
    ''' passes to Getter, and ColumnName maps it to a view column.
    ''' </summary>
    Protected Overrides Sub InitializeSchema()
      Dim Schema As ISchema = New Schema()
      Schema.Name = _ListInterface.FullName
      Dim Prop As ValuePropertyInfo
      Schema.ItemCaption = "Order Invoice Summary View"
      Schema.TableName = "ORD_INVOICE_SUMMARY_VW"
      ' The source is a view, and every property below is declared with read-only access.
      Schema.DatabaseObjectType = Core.DatabaseObjectTypeEnum.View

      Prop = New StringValuePropertyInfo
      With CType(Prop, StringValuePropertyInfo)
        .Name = "OrderNumber"
        .ColumnName = "order_no"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.ValueProperty
        .Caption = "Order Number"
        .Description = "This value property displays the order number."
        .IsValueType = True
        .IsRequired = True
        ' OrderNumber (key position 1) and OrderLineNumber (key position 2) form the two-part key.
        ' Fill filters on exactly these two fields.
        .KeyPosition = 1
        .MaxLength = 10
        .PaddingDirection = StringPaddingDirectionEnum.LeftPadding
        ' The order number holds at most 10 characters and is left-padded with '0'. The prefix "1"
        ' here differs from the empty prefix on InvoiceNumber.
        .PaddingCharacter = "0"c
        .PaddingPrefix = "1"
        .AccessModifier = AccessModifiers.Read
        .TypeRef = "ORDER_NO"
      End With
      Schema.Add(Prop)

      Prop = New DecimalValuePropertyInfo
      With CType(Prop, DecimalValuePropertyInfo)
        .Name = "OrderLineNumber"
        .ColumnName = "order_line_no"
        .Type = GetType(Decimal)
        .PropertyType = PropertyTypeEnum.ValueProperty
        .Caption = "Order Line Number"
        .Description = "This value property displays the order line number."
        .IsValueType = True
        .IsRequired = True
        .KeyPosition = 2
        ' The line number is limited to the range -999 to 999.
        .MinValue = -999
        .MaxValue = 999
        .AccessModifier = AccessModifiers.Read
        .TypeRef = "numeric"
      End With
      Schema.Add(Prop)

      Prop = New StringValuePropertyInfo
      With CType(Prop, StringValuePropertyInfo)
        .Name = "InvoiceNumber"
        .ColumnName = "invoice_no"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.ValueProperty
        .Caption = "Invoice Number"
        .Description = "This value property displays the invoice number."
        .IsValueType = True
        .MaxLength = 10
        .PaddingDirection = StringPaddingDirectionEnum.LeftPadding
        .PaddingCharacter = "0"c
        .PaddingPrefix = ""
        .AccessModifier = AccessModifiers.Read
        .TypeRef = "INVOICE_NO"
      End With
      Schema.Add(Prop)

      Prop = New StringValuePropertyInfo
      With CType(Prop, StringValuePropertyInfo)
        .Name = "Description"
        .ColumnName = "description"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.ValueProperty
        .Caption = "Description"
        .Description = "This value property displays the description."
        .IsValueType = True
        .IsRequired = True
        .MaxLength = 100
        .AccessModifier = AccessModifiers.Read
        .TypeRef = "COMMENTS_SHORT"
      End With
      Schema.Add(Prop)

      Prop = New DecimalValuePropertyInfo
      With CType(Prop, DecimalValuePropertyInfo)
        .Name = "BaseNetBilledAmount"
        .ColumnName = "base_net_billed_amount"
        .Type = GetType(Decimal)
        .PropertyType = PropertyTypeEnum.ValueProperty
        .Caption = "Base Net Billed Amount"
        .Description = "This value property displays the base net billed amount."
        .IsValueType = True
        ' Amount fields allow up to 13 integer digits and 2 decimals, in either sign.
        .MinValue = -9999999999999.99D
        .MaxValue = 9999999999999.99D
        .AccessModifier = AccessModifiers.Read
        .TypeRef = "AMOUNT"
      End With
      Schema.Add(Prop)

      Prop = New DecimalValuePropertyInfo
      With CType(Prop, DecimalValuePropertyInfo)
        .Name = "BasePostedPaidAmount"
        .ColumnName = "base_posted_paid_amount"
        .Type = GetType(Decimal)
        .PropertyType = PropertyTypeEnum.ValueProperty
        .Caption = "Base Posted Paid Amount"
        .Description = "This value property displays the base posted paid amount."
        .IsValueType = True
        .MinValue = -9999999999999.99D
        .MaxValue = 9999999999999.99D
        .AccessModifier = AccessModifiers.Read
        .TypeRef = "AMOUNT"
      End With
      Schema.Add(Prop)

      Prop = New DecimalValuePropertyInfo
      With CType(Prop, DecimalValuePropertyInfo)
        .Name = "BaseBalanceAmount"
        .ColumnName = "base_balance_amount"
        .Type = GetType(Decimal)
        .PropertyType = PropertyTypeEnum.ValueProperty
        .Caption = "Base Balance Amount"
        .Description = "This value property displays the base balance amount."
        .IsValueType = True
        .MinValue = -9999999999999.99D
        .MaxValue = 9999999999999.99D
        .AccessModifier = AccessModifiers.Read
        .TypeRef = "AMOUNT"
      End With
      Schema.Add(Prop)

      Prop = New DecimalValuePropertyInfo
      With CType(Prop, DecimalValuePropertyInfo)
        .Name = "PayPriority"
        .ColumnName = "pay_priority"
        .Type = GetType(Decimal)
        .PropertyType = PropertyTypeEnum.ValueProperty
        .Caption = "Pay Priority"
        .Description = "This value property displays the pay priority."
        .IsValueType = True
        .IsRequired = True
        ' PayPriority is required and limited to the range -999999 to 999999.
        .MinValue = -999999
        .MaxValue = 999999
        .AccessModifier = AccessModifiers.Read
        .TypeRef = "numeric"
      End With
      Schema.Add(Prop)

      Prop = New DecimalValuePropertyInfo
      With CType(Prop, DecimalValuePropertyInfo)
        .Name = "ActualBalanceAmount"
        .ColumnName = "actual_balance_amount"
        .Type = GetType(Decimal)
        .PropertyType = PropertyTypeEnum.ValueProperty
        .Caption = "Actual Balance Amount"
        .Description = "This value property displays the actual balance amount."
        .IsValueType = True
        ' The actual-currency amounts and CurrencyCode are marked with low database fill priority,
        ' unlike the base amounts.
        .DatabaseFillPriority = DatabasePropertyLoadPriority.Low
        .MinValue = -9999999999999.99D
        .MaxValue = 9999999999999.99D
        .AccessModifier = AccessModifiers.Read
        .TypeRef = "AMOUNT"
        ' Of all the properties declared here, only ActualBalanceAmount is marked as available for
        ' advanced search.
        .IsAvailableforAdvancedSearch = True
      End With
      Schema.Add(Prop)

      Prop = New DecimalValuePropertyInfo
      With CType(Prop, DecimalValuePropertyInfo)
        .Name = "ActualNetBilledAmount"
        .ColumnName = "actual_net_billed_amount"
        .Type = GetType(Decimal)
        .PropertyType = PropertyTypeEnum.ValueProperty
        .Caption = "Actual Net Billed Amount"
        .Description = "This value property displays the actual net billed amount."
        .IsValueType = True
        .DatabaseFillPriority = DatabasePropertyLoadPriority.Low
        .MinValue = -9999999999999.99D
        .MaxValue = 9999999999999.99D
        .AccessModifier = AccessModifiers.Read
        .TypeRef = "AMOUNT"
      End With
      Schema.Add(Prop)

      Prop = New DecimalValuePropertyInfo
      With CType(Prop, DecimalValuePropertyInfo)
        .Name = "ActualPostedPaidAmount"
        .ColumnName = "Actual_Posted_Paid_Amount"
        .Type = GetType(Decimal)
        .PropertyType = PropertyTypeEnum.ValueProperty
        .Caption = "Actual Posted Paid Amount"
        .Description = "This value property displays the actual posted paid amount."
        .IsValueType = True
        .DatabaseFillPriority = DatabasePropertyLoadPriority.Low
        .MinValue = -9999999999999.99D
        .MaxValue = 9999999999999.99D
        .AccessModifier = AccessModifiers.Read
        .TypeRef = "AMOUNT"
      End With
      Schema.Add(Prop)

      Prop = New DateValuePropertyInfo
      With CType(Prop, DateValuePropertyInfo)
        .Name = "InvoiceDate"
        .ColumnName = "invoice_date"
        .Type = GetType(DateTime)
        .PropertyType = PropertyTypeEnum.ValueProperty
        .Caption = "Invoice Date"
        .Description = "This value property displays the invoice date."
        .IsValueType = True
        .AccessModifier = AccessModifiers.Read
        .TypeRef = "datetime"
      End With
      Schema.Add(Prop)

      ' Code properties use AppCode as their type, and a "Type" parameter names the code set:
      ' line_status_code here and currency_code below.
      Prop = New CodePropertyInfo
      With CType(Prop, CodePropertyInfo)
        .Name = "LineStatusCode"
        .ColumnName = "line_status_code"
        .IsValueType = True
        .PropertyType = PropertyTypeEnum.CodeProperty
        .Type = GetType(AppCode)
        .Caption = "Line Status Code"
        .Description = "This code property displays the Line Status code."
        .IsRequired = True
        .AccessModifier = AccessModifiers.Read
        .Parameters.Add(New CodeParameter("Type", "line_status_code", False))
      End With
      Schema.Add(Prop)

      Prop = New CodePropertyInfo
      With CType(Prop, CodePropertyInfo)
        .Name = "CurrencyCode"
        .ColumnName = "Currency_Code"
        .IsValueType = True
        .PropertyType = PropertyTypeEnum.CodeProperty
        .Type = GetType(AppCode)
        .Caption = "Currency"
        .Description = "This code property displays the Currency code."
        .DatabaseFillPriority = DatabasePropertyLoadPriority.Low
        .IsRequired = True
        .AccessModifier = AccessModifiers.Read
        .Parameters.Add(New CodeParameter("Type", "currency_code", False))
      End With
      Schema.Add(Prop)

      ' The finished schema is added to Schemas only after all 14 properties are in place.
      Schemas.Add(Schema)
    End Sub

#End Region

#End Region

#Region " Property Helpers "

    ''' <summary>
    ''' Asks the resolved item class for its own shared PropertyDescriptors method through
    ''' reflection and falls back to TypeDescriptor, so the list reports the same field order as its
    ''' items.
    ''' </summary>
    Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection
      Dim BOType As Type
      Dim MethInfo As MethodInfo
      ' Get Type information for the Business Object class
      BOType = App.GetAPITypeForInterface(GetType(API.OrderInfo.IOrderInvoiceSummaryView))

      ' Get a MethodInfo object for the PropertyDescriptors method on the class
      MethInfo = BOType.GetMethod("PropertyDescriptors", BindingFlags.Static Or _
                                                BindingFlags.Public Or _
                                                BindingFlags.FlattenHierarchy)

      ' If the MethodInfo is null, no static PropertyDescriptors method was found, use the default TypeDescriptor
      If MethInfo Is Nothing Then
        Return TypeDescriptor.GetProperties(BOType)
      End If

      ' A static PropertyDescriptors method has been found, call it.
      Return CType(MethInfo.Invoke(Nothing, Nothing), PropertyDescriptorCollection)

    End Function
#End Region

  End Class

End Namespace
