Imports CALNENIX.API.Core
Imports CALNENIX.API.Interfaces
Imports CALNENIX.API.AccountingInfo

Namespace AccountingInfo

''' <summary> 
'''	A collection of ARReceipt objects.
''' </summary>
<Serializable()>
<System.ComponentModel.Description("A collection of ARReceipt objects.")>
<System.ComponentModel.ListBindable(True)>
<System.ComponentModel.Bindable(True)>
Partial Public Class ARReceipts
	Inherits CALNENIX.API.Core.BusinessObjectCollection
	Implements CALNENIX.API.AccountingInfo.IARReceipts

#Region "Public Constants"

#End Region

#Region "Members"

	''' <summary>
	''' Friend access lets code in this assembly set the flag directly, bypassing the IsFAR002
	''' property.
	''' </summary>
	Friend _IsFAR002 As Boolean  '' CALNENIX.API.AccountingInfo.ARReceipts.IsFAR002

#End Region

#Region "	Constructors"

''' <summary>
''' Constructor
''' </summary>
Public Sub	New() 
	MyBase.New()
End Sub

''' <summary>
''' Alternate Constructor.  Sets local copy of OrgId, OrgUnitId.
''' </summary>
''' <param name="OrgId"></param>
''' <param name="OrgUnitId"></param>
Public Sub	New(ByVal OrgId As String, ByVal OrgUnitId As String) 
	MyBase.New(OrgId, OrgUnitId)
End Sub

''' <summary>
''' Alternate Constructor.  Sets the name of the collection and the parent object.
''' </summary>
''' <param name="Name"></param>
''' <param name="ParentObject"></param>
Public Sub	New(ByVal Name As String, ByVal ParentObject As IBusinessObject) 
	MyBase.New(Name, ParentObject)
End Sub

''' <summary>
''' Serialization Constructor.  Called on the client during de-serialization.
''' </summary>
''' <param name="info"></param>
''' <param name="context"></param>
Public Sub  New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
	' The Serializable attribute needs this constructor to rebuild the collection during
	' de-serialization.
	MyBase.New(info, context) 
End Sub

#End Region

#Region "	Initialize Class "

''' <summary>
''' Initializes the Master class
'''	Called by the New() constructor.
''' </summary>
Protected Overrides Sub InitializeClass() 

    ' A name is only defaulted when empty, so a name passed to the Name/ParentObject constructor
    ' is kept.
    If Name.Length = 0 Then Name = "ARReceipts" ''' CALNENIX.API.AccountingInfo.ARReceipts.Name
    CALNENIXNamespace = Enumerations.NamespaceEnum.AccountingInfo ''' CALNENIX.API.AccountingInfo.ARReceipts.CALNENIXNamespace
    _ListInterface = GetType(CALNENIX.API.AccountingInfo.IARReceipts)			' CALNENIX.API.AccountingInfo.ARReceipts.ListInterface
    ' The list type is looked up from the interface, so _ListInterface must be assigned first.
    _ListType = App.GetAPITypeForInterface(_ListInterface)
    _ItemInterface = GetType(CALNENIX.API.AccountingInfo.IARReceipt)			' CALNENIX.API.AccountingInfo.ARReceipts.ItemInterface
    ' Same order as above: _ItemInterface must be set before its type is resolved.
    _ItemType = App.GetAPITypeForInterface(_ItemInterface)

End Sub

#End Region

#Region "\Properties Get Methods"
		 
#End Region

#Region "\Properties Set Methods"
		 
#End Region

#Region "Methods"

''' <summary>
'''	Returns a reference to an object given an index. 
''' </summary>
''' <param name="nIndex">Integer</param>
''' <page>CALNENIX.API.AccountingInfo.ARReceipts; CALNENIX.API.AccountingInfo.ARReceipt</page>
Public ReadOnly Property Item(ByVal nIndex As Integer) As IARReceipt Implements IARReceipts.Item
	Get
		' An index outside 0 to Count-1 returns Nothing instead of throwing, so callers must check
		' the result for Nothing.
		If nIndex >= 0 And nIndex < Items.Count Then 
			Return CType(MyBase.Item(nIndex), IARReceipt)
        End If
        Return Nothing
    End Get
End Property

''' <summary>
''' Loads information for this collection based on id values.
''' </summary>
''' <param name="ReceiptNumber"></param>
''' <page>CALNENIX.API.AccountingInfo.ARReceipts; CALNENIX.API.AccountingInfo.ARReceipts.Fill; CALNENIX.API.AccountingInfo.ARReceipt; CALNENIX.API.AccountingInfo.ARReceipt.ReceiptNumber</page>									
Public Overridable Overloads Sub Fill(ByVal ReceiptNumber As Long) Implements IARReceipts.Fill 
    ' The filter is cleared first so conditions left from an earlier Fill are not combined with
    ' the receipt number.
    Filter.Reset()

    ' The number is passed to the filter as text, so 1234 becomes "1234".
    Filter.Add("ReceiptNumber", CStr(ReceiptNumber))

    ' The parameterless base Fill loads using the filter built above.
    Fill()
End Sub

''' <summary>
'''	Adds an item to the collection.
''' </summary>
''' <param name="Item">CALNENIX.API.AccountingInfo.ARReceipt The item to be added.</param>
''' <returns>Int32 - the index of the new member. Use this value with this collections Item property to access the new member.</returns>
''' <page>CALNENIX.API.AccountingInfo.ARReceipts; CALNENIX.API.AccountingInfo.ARReceipt; CALNENIX.API.AccountingInfo.ARReceipts.Add</page>
Public Shadows Function	Add(ByVal Item As IARReceipt) As Integer Implements IARReceipts.Add
	MyBase.Add(Item)
	' The returned index assumes the base Add appends at the end. With 3 items, the new one lands
	' at index 3 and Count - 1 = 4 - 1 = 3.
	Return Count - 1
End Function

''' <summary>
'''	Creates a new ARReceipt and adds it to the collection
''' </summary>
''' <returns>CALNENIX.API.AccountingInfo.ARReceipt</returns>
''' <page>CALNENIX.API.AccountingInfo.ARReceipts; CALNENIX.API.AccountingInfo.ARReceipt; CALNENIX.API.AccountingInfo.ARReceipts.AddNew</page>
Public Shadows Function AddNew() As IARReceipt Implements IARReceipts.AddNew
	' The cast relies on _ItemType being resolved from IARReceipt in InitializeClass.
	Return CType(MyBase.AddNew(), IARReceipt)
End Function

''' <summary>
'''	Creates a new ARReceipt object.  Does not add it to the collection.
'''	Flags new object as being new.
''' </summary>
''' <returns>CALNENIX.API.Core.IBusinessObject</returns>
''' <page>CALNENIX.API.AccountingInfo.ARReceipts; CALNENIX.API.AccountingInfo.ARReceipt</page>
Public Shadows Function CreateNew() As IARReceipt Implements IARReceipts.CreateNew
	' The object is only created here and is not added to this collection. Use AddNew for
	' create-and-add.
	Dim obj As IBusinessObject = BaseCreateNew()
	' The flag marks the object as new, as opposed to one loaded by Fill.
	obj.IsNewObjectFlag = True
	Return CType(obj, IARReceipt)
End Function

''' <summary>
'''	Removes an item from the collection.
''' </summary>
''' <param name="Item">CALNENIX.API.AccountingInfo.ARReceipt The item to be removed.</param>
''' <page>CALNENIX.API.AccountingInfo.ARReceipts; CALNENIX.API.AccountingInfo.ARReceipt; CALNENIX.API.AccountingInfo.ARReceipts.Remove</page>
Public Shadows Sub	Remove(ByVal Item As IARReceipt) Implements IARReceipts.Remove
    MyBase.Remove(Item)
End Sub

''' <summary>
'''	is form Far002
''' </summary>
''' <returns>System.Boolean</returns>
Public Overridable Property IsFAR002  As Boolean  Implements IARReceipts.IsFAR002
    Get
		Return _IsFAR002
    End Get
    Set(ByVal Value As Boolean)
		' The value is stored as given, with no validation.
		_IsFAR002 = Value
    End Set
End Property

''' <summary>
''' Returns a collection of ARReceipts
''' </summary>
''' <param name="BillMasterCustomerId"></param>
''' <param name="BillSubCustomerId"></param>
''' <param name="ShipMasterCustomerId"></param>
''' <param name="ShipSubCustomerId"></param>
''' <param name="OrderNumber"></param>
''' <param name="InvoiceNumber"></param>
Public Overridable Overloads Sub Fill(Optional ByVal BillMasterCustomerId As String = Nothing, Optional ByVal BillSubCustomerId As Integer = Nothing, Optional ByVal ShipMasterCustomerId As String = Nothing, Optional ByVal ShipSubCustomerId As Integer = Nothing, Optional ByVal OrderNumber As String = Nothing, Optional ByVal InvoiceNumber As String = Nothing) Implements IARReceipts.Fill
    ' This overload always throws here. Optional Integer parameters defaulting to Nothing arrive
    ' as 0, so a sub customer id of 0 cannot be told apart from an omitted one.
    Throw New NotImplementedException(" Fill is not implemeted in the generated layer.  Please use the base layer method.")
End Sub

''' <summary>
''' Tenders the amount given and adds a receipt object to this collection property of the unsaved order master to be paid
''' </summary>
''' <param name="OrderMasters"></param>
''' <param name="ReceiptTypeCodeString"></param>
''' <param name="AmountToBePaid"></param>
Public Overridable Overloads Sub CreateReceiptForUnsavedOrder(ByVal OrderMasters As CALNENIX.API.OrderInfo.IOrderMasters, ByVal ReceiptTypeCodeString As String, ByVal AmountToBePaid As Decimal) Implements IARReceipts.CreateReceiptForUnsavedOrder
    ' Always throws in this layer. A working version must come from an override in the layer built
    ' on top.
    Throw New NotImplementedException(" CreateReceiptForUnsavedOrder is not implemeted in the generated layer.  Please use the base layer method.")
End Sub

''' <summary>
''' Tenders the order balance and adds a receipt object to this collection property of the unsaved order master to be paid
''' </summary>
''' <param name="OrderMasters"></param>
''' <param name="ReceiptTypeCodeString"></param>
Public Overridable Overloads Sub CreateReceiptForUnsavedOrder(ByVal OrderMasters As CALNENIX.API.OrderInfo.IOrderMasters, ByVal ReceiptTypeCodeString As String) Implements IARReceipts.CreateReceiptForUnsavedOrder
    ' Always throws in this layer, like the other CreateReceiptForUnsavedOrder overloads.
    Throw New NotImplementedException(" CreateReceiptForUnsavedOrder is not implemeted in the generated layer.  Please use the base layer method.")
End Sub

''' <summary>
''' Always throws in this layer, regardless of the credit card arguments.
''' </summary>
Public Overridable Overloads Sub CreateReceiptForUnsavedOrder(ByVal OrderMasters As CALNENIX.API.OrderInfo.IOrderMasters, ByVal ReceiptTypeCodeString As String, ByVal AmountToBePaid As Decimal, ByVal NewOrderLinesOnly As Boolean, ByVal ExcludeBillMeLater As Boolean, ByVal UseCreditCardOfRecord As Boolean, ByVal CustomerCreditCardProfileId As Long) Implements IARReceipts.CreateReceiptForUnsavedOrder
    Throw New NotImplementedException(" CreateReceiptForUnsavedOrder is not implemeted in the generated layer.  Please use the base layer method.")
End Sub

''' <summary>
''' Always throws in this layer and never returns a value.
''' </summary>
Public Overridable Function SetCreditCardOfRecordForWeb(ByVal CustomerCreditCardProfileId As Long) As Boolean Implements IARReceipts.SetCreditCardOfRecordForWeb
    Throw New NotImplementedException(" SetCreditCardOfRecordForWeb is not implemeted in the generated layer.  Please use the base layer method.")
End Function

''' <summary>
''' Always throws in this layer, including for the currency and card number arguments.
''' </summary>
Public Overridable Overloads Sub CreateReceiptForUnsavedOrder(ByVal OrderMasters As CALNENIX.API.OrderInfo.IOrderMasters, ByVal ReceiptTypeCodeString As String, ByVal AmountToBePaid As Decimal, ByVal NewOrderLinesOnly As Boolean, ByVal ExcludeBillMeLater As Boolean, ByVal UseCreditCardOfRecord As Boolean, ByVal CustomerCreditCardProfileId As Long, ByVal CurrencyCode As String, ByVal CCNo As String) Implements IARReceipts.CreateReceiptForUnsavedOrder
    Throw New NotImplementedException(" CreateReceiptForUnsavedOrder is not implemeted in the generated layer.  Please use the base layer method.")
End Sub

#End Region

End Class ' ARReceipts
End Namespace
