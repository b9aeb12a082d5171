' Wraps a read-only database view of unapplied receivable detail rows in two cooperating classes:
' a collection that loads and holds the rows, and an item class that exposes each row's columns as
' typed properties. The collection's InitializeSchema maps every property name to a view column
' with its type, range and load priority. It also declares a parent-child link to transaction
' details keyed on ARTransactionNumber. Item properties read values through Getter using those
' same schema names, so a name change must be made in both places. Both classes resolve concrete
' types from interfaces through App, not by naming them directly.
Imports CALNENIX.API.Core
Imports CALNENIX.API.Interfaces
Imports System.Runtime.Serialization
Imports System.ComponentModel

Imports CALNENIX
Imports CALNENIX.Shared

Namespace AccountingInfo

#Region "ROOT LIST"
	''' <summary>
	''' Collection side of the pair; the base collection holds the items, and this class adds typed
	''' access, an OrderNumber filter and the schema that the items rely on.
	''' </summary>
	<Serializable()> _
	<Bindable(True), ListBindable(True)> _
	<ComponentModel.Description("A collection of AR Unapplied Detail View objects")>
	Public Class ARUnappliedDetailViewList
		Inherits BusinessObjectCollection
		Implements CALNENIX.API.AccountingInfo.IARUnappliedDetailViewList

#Region "CONSTRUCTION / DISPOSAL"
    ''' <summary>
    ''' Constructor
    ''' </summary>
	Public Sub New()
		MyBase.New
    End Sub

    ''' <summary>
    ''' Constructor
    ''' </summary>
    ''' <param name="OrgId">OrgId for the object.</param>
    ''' <param name="OrgUnitId">OrgUnitId for the object.</param>
	Public Sub New(OrgId As String, OrgUnitId As String)
		MyBase.New(OrgId, OrgUnitId)
    End Sub

    ''' <summary>
    ''' Constructor
    ''' </summary>
    ''' <param name="Name">The name to assign to the object.</param>
    ''' <param name="ParentObject">The object that is the parent of the collection.</param>
	Public Sub New(Name As String, ParentObject As IBusinessObject)
		MyBase.New(Name, ParentObject)
    End Sub

    ''' <summary>
    ''' Deserialization Constructor
    ''' </summary>
	Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
		' Deserialization constructor that hands the serialized state to the base collection, so
		' the class can be rebuilt by the runtime serializer.
		MyBase.New(info, context)
    End Sub

#End Region

#Region "DOMAIN-SPECIFIC COLLECTION INITIALIZATION"
''' <summary>
''' Sets the collection's identity: a default name, the namespace, and the list and item interfaces
''' with their concrete types.
''' </summary>
Protected Overrides Sub InitializeClass()

	' Replaces the name only when it is empty, so a name given through the Name/ParentObject
	' constructor is kept.
	If Name.Length = 0 Then Name = "ARUnappliedDetailViewList"
	CALNENIXNamespace = Enumerations.NamespaceEnum.AccountingInfo
	_ListInterface = GetType(CALNENIX.API.AccountingInfo.IARUnappliedDetailViewList)
	' Asks App for the concrete type behind the interface instead of naming it, so a different
	' implementation registered for the interface is picked up with no change here.
	_ListType = App.GetAPITypeForInterface(_ListInterface)
	_ItemInterface = GetType(CALNENIX.API.AccountingInfo.IARUnappliedDetailView)
	_ItemType = App.GetAPITypeForInterface(_ItemInterface)

End Sub
#End Region

#Region "CUSTOM IMPLEMENTATION"

#Region "PROPERTIES"
Default Public ReadOnly Property Item(nIndex As Integer) As CALNENIX.API.AccountingInfo.IARUnappliedDetailView
	Get
		' Out-of-range indexes return Nothing instead of throwing. For example, with 3 items,
		' index 3 or -1 gives Nothing, while index 2 returns the last item.
		If nIndex >= 0 And nIndex < Items.Count Then Return MyBase.Item(nIndex)
		Return Nothing
	End Get
End Property

#End Region

#Region "METHODS"
''' <summary>
''' Fill the collection using a set of filter criteria.
''' </summary>
''' <param name="OrderNumber">OrderNumber parameter</param>

Overridable Overloads Sub Fill(OrderNumber As String)
	' Clears every earlier criterion first, so only the order number given here restricts the
	' load; without the reset, filters from an earlier Fill would still apply.
	Filter.Reset()
	Filter.Add("OrderNumber", OrderNumber)
	' Runs the base parameterless Fill, which loads using the filter just set.
	Fill()
End Sub
''' <summary>
''' Add a new item to the collection, specifying values for the item's properties
''' </summary>
Public Function Add(Item As CALNENIX.API.AccountingInfo.IARUnappliedDetailView) As Integer
	MyBase.Add(Item)
	' Returns Count - 1 as the new item's index. For example, adding to a 2-item list returns 2,
	' which is the item's position when the base Add appends it at the end.
	Return Me.Count - 1
End Function

''' <summary>
''' Add a new, empty item to the collection
''' </summary>
Public Shadows Function AddNew() As CALNENIX.API.AccountingInfo.IARUnappliedDetailView
	' Shadows the base AddNew so callers receive the item interface without casting it themselves.
	Return CType(MyBase.AddNew(), CALNENIX.API.AccountingInfo.IARUnappliedDetailView)
End Function

''' <summary>
''' Creates a new, empty item, but does not add it to the collection.
''' </summary>
Public Function CreateNew() As CALNENIX.API.AccountingInfo.IARUnappliedDetailView
	Dim o As IBusinessObject
	' Builds an item through the base class without putting it in the collection; the caller must
	' call Add to include it.
	o = BaseCreateNew
	' Marks the object as new so the framework treats it as unsaved rather than as a loaded row.
	o.IsNewObjectFlag = True
	Return o
End Function

''' <summary>
''' Remove an existing item from the collection.
''' </summary>
Public Sub Remove(Item As CALNENIX.API.AccountingInfo.IARUnappliedDetailView)
	MyBase.Remove(item)
End Sub

#End Region

#End Region

#Region "SCHEMA INITIALIZATION"
''' <summary>
''' Builds the metadata that drives loading and validation: each property info pairs a property
''' Name, which Getter uses, with a view ColumnName, plus limits and captions.
''' </summary>
Protected Overrides Sub InitializeSchema()
Dim s As ISchema = New Schema
s.Name = _ListInterface.FullName
s.ItemCaption = "AR Unapplied Detail View" 
' Points at a database view, so rows are read from FAR_UNAPPLIED_DETAIL_VW; DatabaseObjectType on
' the next line tells the framework it is a view and not a table.
s.TableName = "FAR_UNAPPLIED_DETAIL_VW"
		s.DatabaseObjectType = DatabaseObjectTypeEnum.VIEW

    Dim pixARTransactionNumber As LongValuePropertyInfo = New LongValuePropertyInfo 
    With pixARTransactionNumber
	   .Name = "ARTransactionNumber"
       .ColumnName = "far_txn_no"
      .Type = GetType(Long)
	  .PropertyType = Enumerations.PropertyTypeEnum.Value
	  .Caption = "AR Transaction Number"
	  .Description = "This value property displays the AR transaction number."
	  .IsValueType = True
	  .IsRequired = True
	  .DatabaseFillPriority = Enumerations.DatabasePropertyLoadPriority.Key
       ' Twelve-digit limits in both directions, for example 999999999999 is accepted and
       ' 1000000000000 is out of range. ReceiptNumber uses the same NUMERIC_ID limits.
       .MinValue = -999999999999
       .MaxValue = 999999999999
	  .AccessModifier = Enumerations.AccessModifiers.Public
	  .TypeRef = "NUMERIC_ID"
    End With
    s.Add(pixARTransactionNumber)


    Dim pixOrderNumber As StringValuePropertyInfo = New StringValuePropertyInfo 
    With pixOrderNumber
	   .Name = "OrderNumber"
       .ColumnName = "order_no"
      .Type = GetType(String)
	  .PropertyType = Enumerations.PropertyTypeEnum.Value
	  .Caption = "Order Number"
	  .Description = "This value property displays the order number."
	  .IsValueType = True
	  .IsRequired = True
	  ' OrderNumber is the only property given a KeyPosition, which puts it first in the key. It
	  ' is also the column that Fill(OrderNumber) filters on.
	  .KeyPosition = 1
	  .DatabaseFillPriority = Enumerations.DatabasePropertyLoadPriority.Key
       ' Order numbers are limited to 10 characters and set to be padded at the front with '0',
       ' with a PaddingPrefix of "1" also configured.
       .MaxLength = 10
       .PaddingDirection = Enumerations.StringPaddingDirectionEnum.PadPrefix
       .PaddingCharacter = "0"c
       .PaddingPrefix = "1"
	  .AccessModifier = Enumerations.AccessModifiers.Public
	  .TypeRef = "ORDER_NO"
    End With
    s.Add(pixOrderNumber)


    Dim pixTransactionDate As DateValuePropertyInfo = New DateValuePropertyInfo 
    With pixTransactionDate
	   .Name = "TransactionDate"
       .ColumnName = "txn_date"
      .Type = GetType(Date)
	  .PropertyType = Enumerations.PropertyTypeEnum.Value
	  .Caption = "Transaction Date"
	  .Description = "This value property displays the transaction date."
	  .IsValueType = True
	  .IsRequired = True
	  .DatabaseFillPriority = Enumerations.DatabasePropertyLoadPriority.Key
	  .AccessModifier = Enumerations.AccessModifiers.Public
	  .TypeRef = "datetime"
    End With
    s.Add(pixTransactionDate)


    Dim pixReceiptNumber As LongValuePropertyInfo = New LongValuePropertyInfo 
    With pixReceiptNumber
	   .Name = "ReceiptNumber"
       .ColumnName = "receipt_no"
      .Type = GetType(Long)
	  .PropertyType = Enumerations.PropertyTypeEnum.Value
	  .Caption = "Receipt Number"
	  .Description = "This value property displays the receipt number."
	  .IsValueType = True
	  ' Not marked IsRequired, unlike the transaction number, date and amounts, so a row may leave
	  ' the receipt number empty. TransferOrder, ActualCurrencyCode and Comments are optional in
	  ' the same way.
	  .DatabaseFillPriority = Enumerations.DatabasePropertyLoadPriority.Key
       .MinValue = -999999999999
       .MaxValue = 999999999999
	  .AccessModifier = Enumerations.AccessModifiers.Public
	  .TypeRef = "NUMERIC_ID"
    End With
    s.Add(pixReceiptNumber)


    Dim pixBaseAmount As DecimalValuePropertyInfo = New DecimalValuePropertyInfo 
    With pixBaseAmount
	   .Name = "BaseAmount"
       .ColumnName = "base_amount"
      .Type = GetType(Decimal)
	  .PropertyType = Enumerations.PropertyTypeEnum.Value
	  .Caption = "Base Amount"
	  .Description = "This value property displays the base amount."
	  .IsValueType = True
	  .IsRequired = True
	  .DatabaseFillPriority = Enumerations.DatabasePropertyLoadPriority.Key
       ' Amounts allow 13 integer digits and 2 decimals, for example up to 9999999999999.99 in
       ' either sign; ActualAmount uses the same limits.
       .MinValue = -9999999999999.99D
       .MaxValue = 9999999999999.99D
	  .AccessModifier = Enumerations.AccessModifiers.Public
	  .TypeRef = "AMOUNT"
    End With
    s.Add(pixBaseAmount)


    Dim pixActualAmount As DecimalValuePropertyInfo = New DecimalValuePropertyInfo 
    With pixActualAmount
	   .Name = "ActualAmount"
       .ColumnName = "actual_amount"
      .Type = GetType(Decimal)
	  .PropertyType = Enumerations.PropertyTypeEnum.Value
	  ' The caption shown to users is "Receipt Amount", while code refers to the property as
	  ' ActualAmount.
	  .Caption = "Receipt Amount"
	  .Description = "This value property displays the actual amount."
	  .IsValueType = True
	  .IsRequired = True
	  .DatabaseFillPriority = Enumerations.DatabasePropertyLoadPriority.Key
       .MinValue = -9999999999999.99D
       .MaxValue = 9999999999999.99D
	  .AccessModifier = Enumerations.AccessModifiers.Public
	  .TypeRef = "AMOUNT"
    End With
    s.Add(pixActualAmount)


    Dim pixTransferOrder As StringValuePropertyInfo = New StringValuePropertyInfo 
    With pixTransferOrder
	   .Name = "TransferOrder"
       .ColumnName = "transfer_order"
      .Type = GetType(String)
	  .PropertyType = Enumerations.PropertyTypeEnum.Value
	  .Caption = "Transfer Order"
	  .Description = "This value property displays the transfer code."
	  .IsValueType = True
	  .DatabaseFillPriority = Enumerations.DatabasePropertyLoadPriority.Key
       .MaxLength = 8000
	  .AccessModifier = Enumerations.AccessModifiers.Public
	  .TypeRef = "varchar"
    End With
    s.Add(pixTransferOrder)


    Dim pixActualCurrencyCode As StringValuePropertyInfo = New StringValuePropertyInfo 
    With pixActualCurrencyCode
	   .Name = "ActualCurrencyCode"
       .ColumnName = "actual_currency_code"
      .Type = GetType(String)
	  .PropertyType = Enumerations.PropertyTypeEnum.Value
	  .Caption = "Currency"
	  .Description = "This value property displays the actual currency code."
	  .IsValueType = True
	  .DatabaseFillPriority = Enumerations.DatabasePropertyLoadPriority.Key
       .MaxLength = 6
	  .AccessModifier = Enumerations.AccessModifiers.Public
	  .TypeRef = "CURRENCY"
    End With
    s.Add(pixActualCurrencyCode)


    Dim pixExchangeRate As DecimalValuePropertyInfo = New DecimalValuePropertyInfo 
    With pixExchangeRate
	   .Name = "ExchangeRate"
       .ColumnName = "xrate"
      .Type = GetType(Decimal)
	  .PropertyType = Enumerations.PropertyTypeEnum.Value
	  .Caption = "X-Rate"
	  .Description = "This value property displays the exchange rate."
	  .IsValueType = True
	  .IsRequired = True
	  .DatabaseFillPriority = Enumerations.DatabasePropertyLoadPriority.Key
       ' Exchange rates are bounded at plus or minus 1,000,000,000.
       .MinValue = -1000000000D
       .MaxValue = 1000000000D
	  .AccessModifier = Enumerations.AccessModifiers.Public
	  .TypeRef = "EXCHANGE_RATE"
    End With
    s.Add(pixExchangeRate)


    Dim pixComments As StringValuePropertyInfo = New StringValuePropertyInfo 
    With pixComments
	   .Name = "Comments"
       .ColumnName = "comments"
      .Type = GetType(String)
	  .PropertyType = Enumerations.PropertyTypeEnum.Value
	  .Caption = "Comments"
	  .Description = "This value property displays any comments."
	  .IsValueType = True
	  .DatabaseFillPriority = Enumerations.DatabasePropertyLoadPriority.Key
       .MaxLength = 100
	  .AccessModifier = Enumerations.AccessModifiers.Public
	  .TypeRef = "COMMENTS_SHORT"
    End With
    s.Add(pixComments)


    Dim pixTransactionTypeCode As StringValuePropertyInfo = New StringValuePropertyInfo 
    With pixTransactionTypeCode
	   .Name = "TransactionTypeCode"
       .ColumnName = "txn_type_code"
      .Type = GetType(String)
	  .PropertyType = Enumerations.PropertyTypeEnum.Value
	  .Caption = "Transaction Type Code"
	  .Description = "This value property displays the transaction type code."
	  .IsValueType = True
	  .IsRequired = True
	  .DatabaseFillPriority = Enumerations.DatabasePropertyLoadPriority.Key
	  .AccessModifier = Enumerations.AccessModifiers.Public
	  .TypeRef = "varchar"
    End With
    s.Add(pixTransactionTypeCode)


	' Details is a list property and has no ColumnName; its items come from the
	' IARTransactionDetails collection instead of a column of this view.
	Dim pxDetails As ListPropertyInfo = New ListPropertyInfo
    With pxDetails
	  .Name = "Details"
      .Type = GetType(CALNENIX.API.AccountingInfo.IARTransactionDetails)
	  .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.List
	  .Caption = "Details"
	  .Description = "This list property displays all of the transaction details."
	  .IsValueType = False
	  With .Relationship
		.TargetCollectionInterface = GetType(CALNENIX.API.AccountingInfo.IARTransactionDetails)
		.MinOccurs = 0
		.MaxOccurs = 0
		' Links each child to this row by matching ARTransactionNumber on both sides, with the
		' value passed on when saving (OnSave).
		.Add(New RelationshipPair("ARTransactionNumber", "ARTransactionNumber", True, CALNENIX.Enumerations.ValuePropogationFlags.OnSave))
		.RelationshipType = CALNENIX.Enumerations.RelationshipTypeEnum.PARENT_CHILD
	  End With
	  .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
    End With
    s.Add(pxDetails)


    ' The schema is registered only after every property info has been added to it.
    Schemas.Add(s)
End Sub
#End Region

    ''' <summary>
    ''' Gives data-binding callers the item properties without needing an instance. It uses the item
    ''' type's own static PropertyDescriptors method when one exists, and otherwise falls back to
    ''' standard type description.
    ''' </summary>
    Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection
        Dim t As System.Type =  [Global].App.GetAPITypeForInterface(GetType(CALNENIX.API.AccountingInfo.IARUnappliedDetailView))
        ' FlattenHierarchy lets an inherited public static PropertyDescriptors method be found as
        ' well as one declared on the type itself.
        Dim mi As System.Reflection.MethodInfo = t.GetMethod("PropertyDescriptors", System.Reflection.BindingFlags.Static Or System.Reflection.BindingFlags.Public Or System.Reflection.BindingFlags.FlattenHierarchy)
        If mi Is Nothing Then
            Return ComponentModel.TypeDescriptor.GetProperties(t)
        Else
            ' Invoked with no target and no arguments because the method is Shared and takes no
            ' parameters.
            Return mi.Invoke(Nothing, Nothing)
        End If
    End Function

End Class
#End Region  ' COLLECTION

#Region "LEAF CLASS"
	''' <summary>
	''' Item side of the pair: one view row, with every column read-only except Comments, and a
	''' Details list of related transaction details.
	''' </summary>
	<Serializable()> _
	<ComponentModel.Description("AR Unapplied Detail View")>
	Public Class ARUnappliedDetailView
		Inherits BusinessObject
		Implements CALNENIX.API.AccountingInfo.IARUnappliedDetailView

#Region "CONSTRUCTION / DISPOSAL"
     Public Sub New()
        MyBase.New()
     End Sub
	''' <summary>
	''' Creates an item that belongs to a collection but has no data row yet; Nothing is passed as
	''' the row.
	''' </summary>
	Public Sub New(Container As IBusinessObjectCollection)
       MyBase.New(Container, Nothing)
    End Sub

    ''' <summary>
    ''' Creates an item backed by a row that is already loaded, the form used when a collection is
    ''' filled from the database.
    ''' </summary>
    Public Sub New(Container As IBusinessObjectCollection, Row As DataRow)
        MyBase.New(Container, Row)
    End Sub

	Public Sub New(Schema As ISchema)
		MyBase.New(Schema)
	End Sub

    Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
        MyBase.New(info, context)
    End Sub

#End Region

#Region "IDENTITY"
''' <summary>
''' Tells the framework which collection type holds this item, matching the item type that the list
''' registers in InitializeClass.
''' </summary>
Public Overrides ReadOnly Property ContainerType As System.Type
	Get
		Return GetType(ARUnappliedDetailViewList)
	End Get
End Property
#End Region


#Region "PROPERTIES"
	<Bindable(True)> _
	Public Overridable ReadOnly Property ARTransactionNumber As Long Implements CALNENIX.API.AccountingInfo.IARUnappliedDetailView.ARTransactionNumber
		Get
			' Getter finds the value by its schema property name, so this string must match the
			' Name given in InitializeSchema.
			Return Getter("ARTransactionNumber")
		End Get
	End Property

	<Bindable(True)> _
	Public Overridable ReadOnly Property OrderNumber As String Implements CALNENIX.API.AccountingInfo.IARUnappliedDetailView.OrderNumber
		Get
			Return Getter("OrderNumber")
		End Get
	End Property

	<Bindable(True)> _
	Public Overridable ReadOnly Property TransactionDate As Date Implements CALNENIX.API.AccountingInfo.IARUnappliedDetailView.TransactionDate
		Get
			Return Getter("TransactionDate")
		End Get
	End Property

	<Bindable(True)> _
	Public Overridable ReadOnly Property ReceiptNumber As Long Implements CALNENIX.API.AccountingInfo.IARUnappliedDetailView.ReceiptNumber
		Get
			Return Getter("ReceiptNumber")
		End Get
	End Property

	<Bindable(True)> _
	Public Overridable ReadOnly Property BaseAmount As Decimal Implements CALNENIX.API.AccountingInfo.IARUnappliedDetailView.BaseAmount
		Get
			Return Getter("BaseAmount")
		End Get
	End Property

	<Bindable(True)> _
	Public Overridable ReadOnly Property ActualAmount As Decimal Implements CALNENIX.API.AccountingInfo.IARUnappliedDetailView.ActualAmount
		Get
			Return Getter("ActualAmount")
		End Get
	End Property

	<Bindable(True)> _
	Public Overridable ReadOnly Property TransferOrder As String Implements CALNENIX.API.AccountingInfo.IARUnappliedDetailView.TransferOrder
		Get
			Return Getter("TransferOrder")
		End Get
	End Property

	<Bindable(True)> _
	Public Overridable ReadOnly Property ActualCurrencyCode As String Implements CALNENIX.API.AccountingInfo.IARUnappliedDetailView.ActualCurrencyCode
		Get
			Return Getter("ActualCurrencyCode")
		End Get
	End Property

	<Bindable(True)> _
	Public Overridable ReadOnly Property ExchangeRate As Decimal Implements CALNENIX.API.AccountingInfo.IARUnappliedDetailView.ExchangeRate
		Get
			Return Getter("ExchangeRate")
		End Get
	End Property

	<Bindable(True)> _
	Public Overridable Property Comments As String Implements CALNENIX.API.AccountingInfo.IARUnappliedDetailView.Comments
		Get
			Return Getter("Comments")
		End Get
		Set(Value As String)
			' Comments is the only property with a setter; Setter writes through the same named
			' schema entry that Getter reads.
			Setter("Comments", Value)
		End Set
	End Property

	<Bindable(True)> _
	Public Overridable ReadOnly Property TransactionTypeCode As String Implements CALNENIX.API.AccountingInfo.IARUnappliedDetailView.TransactionTypeCode
		Get
			Return Getter("TransactionTypeCode")
		End Get
	End Property

	''' <summary>
	''' Bindable(False) keeps the Details list out of the bound columns that PropertyDescriptors
	''' returns.
	''' </summary>
	<Bindable(False)> _
	Public Overridable ReadOnly Property Details As CALNENIX.API.AccountingInfo.IARTransactionDetails Implements CALNENIX.API.AccountingInfo.IARUnappliedDetailView.Details
		Get
			Return Getter("Details")
		End Get
	End Property


#End Region

    Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection
        ' Declares 11 slots, indexes 0 to 10, one for each bindable value property; Details is
        ' deliberately left out.
        Dim SortList(10) As String
        Dim Attributes(0) As Attribute

        SortList(0) = "ARTransactionNumber"
        SortList(1) = "OrderNumber"
        SortList(2) = "TransactionDate"
        SortList(3) = "ReceiptNumber"
        SortList(4) = "BaseAmount"
        SortList(5) = "ActualAmount"
        SortList(6) = "TransferOrder"
        SortList(7) = "ActualCurrencyCode"
        SortList(8) = "ExchangeRate"
        SortList(9) = "Comments"
        SortList(10) = "TransactionTypeCode"
        ' Used as a filter so that only properties marked Bindable(True) are returned.
        Attributes(0) = New System.ComponentModel.BindableAttribute(True)

        ' Reads the item type's properties through the type cache, keeps the bindable ones, and
        ' orders them by SortList so bound columns follow the schema order and not reflection
        ' order.
        Return App.TypeCache.GetProperties([Global].App.GetAPITypeForInterface(GetType(CALNENIX.API.AccountingInfo.IARUnappliedDetailView)), Attributes).Sort(SortList)
    End Function

End Class

#End Region  ' LEAF CLASS

End Namespace
