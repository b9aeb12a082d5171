' Holds a bindable list of rejected-EFT-payment view items read from the database view
' ORDER_DETAIL_EFT_REJECTED_PYMT_VW. InitializeClass records the list and item interfaces and
' resolves their concrete types through App. InitializeSchema reads _ListInterface to build the
' column mapping, so it depends on InitializeClass having run first. Fill(id) narrows the base
' filter to one key before loading, the typed members wrap base collection calls with casts, and
' the shared PropertyDescriptors defers to the item type.
Imports CALNENIX.API.Core
Imports CALNENIX.API.OrderInfo
Imports CALNENIX.Enumerations
Imports System.Runtime.Serialization
Imports System.ComponentModel
Imports System.Reflection

Namespace OrderInfo
<Serializable, DescriptionAttribute("A collection of Order Detail Eft Rejected Pymt View objects"), ListBindable(True), Bindable(True)>
Public Class OrderDetailEftRejectedPaymentViewList
	Inherits BusinessObjectCollection
	Implements IOrderDetailEftRejectedPaymentViewList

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
	''' Has the signature the serialization runtime calls when restoring an ISerializable object;
	''' all state goes to the base class.
	''' </summary>
	Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
		MyBase.new(info, context)
	End Sub
	
	''' <summary>
	''' The default name applies only when none was passed in, so a name given to the (Name,
	''' ParentObject) constructor is kept.
	''' </summary>
	Protected Overrides Sub InitializeClass()
		If Name.Length = 0 Then Name = "OrderDetailEftRejectedPaymentViewList"
		CALNENIXNamespace = NamespaceEnum.OrderInfo
		_ListInterface = GetType(IOrderDetailEftRejectedPaymentViewList)
		_ListType = App.GetAPITypeForInterface(_ListInterface)
		_ItemInterface = GetType(IOrderDetailEftRejectedPaymentView)
		_ItemType = App.GetAPITypeForInterface(_ItemInterface)
	End Sub

	''' <summary>
	''' Indexes below 0 or at least Items.Count return Nothing instead of throwing; with 3 items,
	''' index 2 gives the last item and index 3 gives Nothing.
	''' </summary>
	Public Default ReadOnly Property Item(ByVal nIndex As Integer) As IOrderDetailEftRejectedPaymentView
		Get
			If nIndex >= 0 And nIndex < Items.Count Then
				Return CType(MyBase.Item(nIndex), IOrderDetailEftRejectedPaymentView)
			Else
				Return Nothing
			End If
		End Get
	End Property

	''' <summary>
	''' Reset must come first so that conditions set earlier on Filter are dropped, and the load
	''' then returns only rows whose OrderDetailEftRejectedPymtId equals the argument.
	''' </summary>
	Public Overridable Overloads Sub Fill(ByVal OrderDetailEftRejectedPymtId as System.Int64)
	    Filter.Reset()
	    Filter.Add("OrderDetailEftRejectedPymtId", OrderDetailEftRejectedPymtId)
		Fill()
	End Sub

	Public Function Add(ByVal Item As IOrderDetailEftRejectedPaymentView) As Integer
		MyBase.Add(Item)
		' Count - 1 is the new item's index when the base Add appends at the end; adding to a list
		' of 4 returns 4.
		Return Count -1
	End Function

	Public Overloads Function AddNew() As IOrderDetailEftRejectedPaymentView
		Return DirectCast(MyBase.AddNew(),IOrderDetailEftRejectedPaymentView)
	End Function

	''' <summary>
	''' Unlike AddNew, which leaves everything to the base AddNew, this builds the object through
	''' BaseCreateNew and sets IsNewObjectFlag itself before casting.
	''' </summary>
	Public Overloads Function CreateNew() As IOrderDetailEftRejectedPaymentView
		Dim o As IBusinessObject = BaseCreateNew()
		o.IsNewObjectFlag = True
		Return CType(o, IOrderDetailEftRejectedPaymentView)
	End Function
	
	Public Overloads Sub Remove(ByVal Item As IOrderDetailEftRejectedPaymentView)
		MyBase.Remove(Item)
	End Sub 

	''' <summary>
	''' Each info object pairs a property Name with a view ColumnName plus its type, required flag
	''' and limits, and goes into the schema in order. The finished schema is registered in Schemas.
	''' A Nothing _ListInterface would raise NullReferenceException at FullName.
	''' </summary>
	Protected Overrides Sub InitializeSchema()
		Dim mySchema As ISchema = New Schema()
		mySchema.Name = _ListInterface.FullName
		mySchema.ItemCaption = "Order Detail Eft Rejected Pymt View"
		mySchema.TableName = "ORDER_DETAIL_EFT_REJECTED_PYMT_VW"
		mySchema.UsePrimarySearchGroup = "False"
		mySchema.DatabaseObjectType = DatabaseObjectTypeEnum.View
		Dim orderDetailEftRejectedPymtIdInfo As New LongValuePropertyInfo
		With orderDetailEftRejectedPymtIdInfo
			.Name = "OrderDetailEftRejectedPymtId"
			.ColumnName = "ORDER_DETAIL_EFT_REJECTED_PYMT_ID"
			.Type = GetType(System.Int64)
			.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.DataMember
			.Caption = "Order Detail Eft Rejected Pymt Id"
			.Description = "Order Detail Eft Rejected Pymt Id"
			.IsValueType = True
			.IsRequired = True
			' This is the only property given a KeyPosition, and both Fill(id) and the Details
			' relationship match on it.
			.KeyPosition = 1
			.MinValue = 0
			' 999999999999 is beyond Int32's range, so the literal is a Long, which the Int64
			' column holds.
			.MaxValue = 999999999999
			.AccessModifier = AccessModifiers.Public
			.TypeRef = "NUMERIC_ID"
		End With
		mySchema.Add(orderDetailEftRejectedPymtIdInfo)
		Dim orderNumberInfo As New StringValuePropertyInfo
		With orderNumberInfo
			.Name = "OrderNumber"
			.ColumnName = "ORDER_NO"
			.Type = GetType(System.String)
			.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.DataMember
			.Caption = "Order Number"
			.Description = "Order Number"
			.IsValueType = True
			.IsRequired = True
			.MaxLength = 10
			.PaddingDirection = StringPaddingDirectionEnum.Left
			.PaddingCharacter = "0"c
			.PaddingPrefix = "1"
			.AccessModifier = AccessModifiers.Public
			.TypeRef = "ORDER_NO"
		End With
		mySchema.Add(orderNumberInfo)
		Dim orderLineNumberInfo As New IntegerValuePropertyInfo
		With orderLineNumberInfo
			.Name = "OrderLineNumber"
			.ColumnName = "ORDER_LINE_NO"
			.Type = GetType(System.Int32)
			.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.DataMember
			.Caption = "Order Line Number"
			.Description = "Order Line Number"
			.IsValueType = True
			.IsRequired = True
			.MinValue = 0
			.MaxValue = 999
			.AccessModifier = AccessModifiers.Public
			.TypeRef = "SUB_SEQUENCE"
		End With
		mySchema.Add(orderLineNumberInfo)
		Dim descriptionInfo As New StringValuePropertyInfo
		With descriptionInfo
			.Name = "Description"
			.ColumnName = "DESCRIPTION"
			.Type = GetType(System.String)
			.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.DataMember
			.Caption = "Description"
			.Description = "Description"
			.IsValueType = True
			.IsRequired = True
			.MaxLength = 500
			.AccessModifier = AccessModifiers.Public
			.TypeRef = "PRODUCT_MEDIUM_DESCRIPTION"
		End With
		mySchema.Add(descriptionInfo)
		Dim dueDateInfo As New DateValuePropertyInfo
		With dueDateInfo
			.Name = "DueDate"
			.ColumnName = "DUE_DATE"
			.Type = GetType(System.DateTime)
			.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.DataMember
			.Caption = "Due Date"
			.Description = "Due Date"
			.IsValueType = True
			.IsRequired = True
			.AccessModifier = AccessModifiers.Public
			.TypeRef = "datetime"
		End With
		mySchema.Add(dueDateInfo)
		' DUE_AMOUNT is a string of up to 9 characters, matching the String type of DueAmount on
		' OrderDetailEftRejectedPayment.
		Dim dueAmountInfo As New StringValuePropertyInfo
		With dueAmountInfo
			.Name = "DueAmount"
			.ColumnName = "DUE_AMOUNT"
			.Type = GetType(System.String)
			.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.DataMember
			.Caption = "Due Amount"
			.Description = "Due Amount"
			.IsValueType = True
			.IsRequired = True
			.MaxLength = 9
			.AccessModifier = AccessModifiers.Public
			.TypeRef = "AMOUNT"
		End With
		mySchema.Add(dueAmountInfo)
		Dim accountDescriptionInfo As New StringValuePropertyInfo
		With accountDescriptionInfo
			.Name = "AccountDescription"
			.ColumnName = "ACCOUNT_DESCR"
			.Type = GetType(System.String)
			.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.DataMember
			.Caption = "Account Description"
			.Description = "Account Description"
			.IsValueType = True
			.IsRequired = True
			.MaxLength = 50
			.AccessModifier = AccessModifiers.Public
			.TypeRef = "MEDIUM_DESCRIPTION"
		End With
		mySchema.Add(accountDescriptionInfo)
		Dim rejectedPymtCollectionAttemptsInfo As New IntegerValuePropertyInfo
		With rejectedPymtCollectionAttemptsInfo
			.Name = "RejectedPymtCollectionAttempts"
			.ColumnName = "REJECTED_PYMT_COLLECTION_ATTEMPTS"
			.Type = GetType(System.Int32)
			.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.DataMember
			.Caption = "Rejected Pymt Collection Attempts"
			.Description = "Rejected Pymt Collection Attempts"
			.IsValueType = True
			.IsRequired = True
			.MinValue = 0
			.MaxValue = 99999
			.AccessModifier = AccessModifiers.Public
			.TypeRef = "SORT_ORDER"
		End With
		mySchema.Add(rejectedPymtCollectionAttemptsInfo)
		' Collected is the only scalar column here that leaves IsRequired unset.
		Dim collectedInfo As New StringValuePropertyInfo
		With collectedInfo
			.Name = "Collected"
			.ColumnName = "COLLECTED"
			.Type = GetType(System.String)
			.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.DataMember
			.Caption = "Collected"
			.Description = "Collected"
			.IsValueType = True
			.MaxLength = 10
			.AccessModifier = AccessModifiers.Public
			.TypeRef = "varchar"
		End With
		mySchema.Add(collectedInfo)
		Dim billMasterCustomerIdInfo As New StringValuePropertyInfo
		With billMasterCustomerIdInfo
			.Name = "BillMasterCustomerId"
			.ColumnName = "BILL_MASTER_CUSTOMER_ID"
			.Type = GetType(System.String)
			.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.DataMember
			.Caption = "Bill Master Customer Id"
			.Description = "Bill Master Customer Id"
			.IsValueType = True
			.IsRequired = True
			' The maximum length is read from App.ApplicationRuntimeParameters.CustomerIDLength
			' each time the schema is built rather than fixed here.
			.MaxLength = App.ApplicationRuntimeParameters.CustomerIDLength
			.Capitalization = CapitalizationRuleEnum.Uppercase
			.PaddingDirection = StringPaddingDirectionEnum.Left
			.PaddingCharacter = "0"c
			.PaddingPrefix = ""
			.AccessModifier = AccessModifiers.Public
			.TypeRef = "CUSTOMER_ID"
		End With
		mySchema.Add(billMasterCustomerIdInfo)
		Dim billSubCustomerIdInfo As New IntegerValuePropertyInfo
		With billSubCustomerIdInfo
			.Name = "BillSubCustomerId"
			.ColumnName = "BILL_SUB_CUSTOMER_ID"
			.Type = GetType(System.Int32)
			.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.DataMember
			.Caption = "Bill Sub Customer Id"
			.Description = "Bill Sub Customer Id"
			.IsValueType = True
			.IsRequired = True
			.MinValue = 0
			.MaxValue = 999
			.AccessModifier = AccessModifiers.Public
			.TypeRef = "SUB_SEQUENCE"
		End With
		mySchema.Add(billSubCustomerIdInfo)
		Dim subsystemInfo As New StringValuePropertyInfo
		With subsystemInfo
			.Name = "Subsystem"
			.ColumnName = "SUBSYSTEM"
			.Type = GetType(System.String)
			.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.DataMember
			.Caption = "Subsystem"
			.Description = "Subsystem"
			.IsValueType = True
			.IsRequired = True
			.MaxLength = 4
			.Capitalization = CapitalizationRuleEnum.Uppercase
			.AccessModifier = AccessModifiers.Public
			.TypeRef = "SUBSYSTEM_CODE"
		End With
		mySchema.Add(subsystemInfo)
		' Child rows are linked by matching OrderDetailEftRejectedPymtId on both sides, with this
		' list on the Parent side and MinOccurs and MaxOccurs both 0.
		Dim detailsInfo As New ListPropertyInfo
		With detailsInfo
			.Name = "OrderDetailRejectedPaymentDetails"
			.Type = GetType(IOrderDetailEftRejectedPaymentDetails)
			.PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.List
			.Caption = "Order Detail Rejected Payment Details"
			.Description = "This List Property."
			.IsValueType = False
			.Relationship.TargetCollectionInterface = GetType(IOrderDetailEftRejectedPaymentDetails)
			.Relationship.MinOccurs = 0
			.Relationship.MaxOccurs = 0
			.Relationship.Add(New RelationshipPair("OrderDetailEftRejectedPymtId", "OrderDetailEftRejectedPymtId", True, ValuePropogationFlags.Always))
			.Relationship.RelationshipType = CALNENIX.Enumerations.RelationshipTypeEnum.Parent
			.AccessModifier = AccessModifiers.Public
		End With
		mySchema.Add(detailsInfo)
		Schemas.Add(mySchema)
	End Sub

	''' <summary>
	''' FlattenHierarchy lets the lookup also find a public shared PropertyDescriptors inherited
	''' from a base type. When one is found, it is invoked with no instance and no arguments, giving
	''' the item's own ordering. Otherwise TypeDescriptor.GetProperties returns the item type's
	''' properties unfiltered and in default order.
	''' </summary>
	Public Overloads Shared Function PropertyDescriptors() As PropertyDescriptorCollection
		Dim ItemType as Type = App.GetAPITypeForInterface(GetType(IOrderDetailEftRejectedPaymentView))
		Dim m As MethodInfo = ItemType.GetMethod("PropertyDescriptors", BindingFlags.Public Or BindingFlags.Static Or BindingFlags.FlattenHierarchy)
		If m is Nothing Then
			Return TypeDescriptor.GetProperties(ItemType)
		Else
			Return CType(m.Invoke(nothing, nothing), PropertyDescriptorCollection)
		End If
	End Function
End Class
End Namespace
