' A typed collection of order master objects, built on a generic business-object collection base.
' InitializeClass gives the collection a default name and namespace, then resolves the list and
' item interfaces to concrete types through Global.App. The indexer, Add, AddNew, CreateNew and
' Remove cast between IOrderMaster and the base item type. Fill(OrderNumber) rebuilds the filter
' before loading. The flag and string properties read Friend fields that other code in the
' assembly can also set directly.
Imports System.ComponentModel
Namespace OrderInfo
#Region "CALNENIXGenerator"
<Serializable(), ListBindable(True), Description("A collection of OrderMaster objects."), Bindable(True)> _
Partial Public Class OrderMasters
Inherits CALNENIX.API.Core.BusinessObjectCollection
Implements CALNENIX.API.OrderInfo.IOrderMasters

    ''' <summary>
    ''' These Friend fields back the interface properties. Because they are Friend, any code in this
    ''' assembly can read or assign them without going through the property setters. The strings
    ''' start as String.Empty rather than Nothing, so their getters return an empty string before
    ''' any value is stored.
    ''' </summary>
    Friend _ReportFileName As String = String.Empty
    ''' <summary>
    ''' The five Boolean flags share one declaration, and each defaults to False.
    ''' </summary>
    Friend _SkipPastMeetingValidation, _SkipBadAddressValidation, _SkipAlreadyRegisteredValidation, _SkipMeetingCountValidation, _CreateOrderInPreviewMode As Boolean
    Friend _WorkflowId As String = String.Empty
    Friend _WorkflowName As String = String.Empty
    Friend _NotReadyToSaveFlag As Boolean
    Friend _SegmentQualifier1 As String = String.Empty
    Friend _SegmentQualifier2 As String = String.Empty
    Friend _UpdateableMemberBenefitsString As String = String.Empty
    Friend _IsDomesticAddress As Boolean


#Region " Constructors "

    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Each constructor hands its arguments straight to the matching base constructor and adds no
    ''' state of its own.
    ''' </summary>
    Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
        MyBase.New(OrgId, OrgUnitId)
    End Sub

    Public Sub New(ByVal Name As String, ByVal ParentObject As CALNENIX.API.Core.IBusinessObject)
        MyBase.New(Name, ParentObject)
    End Sub

    ''' <summary>
    ''' This is the (SerializationInfo, StreamingContext) signature that .NET serialization calls on
    ''' deserialization, paired with the Serializable attribute. All restoring of state is left to
    ''' the base.
    ''' </summary>
    Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
        MyBase.New(info, context)
    End Sub

#End Region

    Protected Overrides Sub InitializeClass()
        ' Name is set only when it is empty, so a name passed to the (Name, ParentObject)
        ' constructor is kept.
        If Name.Length = 0 Then Name = "OrderMasters"
        MyBase.CALNENIXNamespace = CALNENIX.Enumerations.NamespaceEnum.OrderInfo
        ' The interface is stored before it is resolved, because the next line passes
        ' _ListInterface to the lookup. The item type is resolved the same way, so the concrete
        ' class comes from Global.App rather than being fixed here.
        _ListInterface = GetType(CALNENIX.API.OrderInfo.IOrderMasters)
        _ListType = [Global].App.GetAPITypeForInterface(_ListInterface)
        _ItemInterface = GetType(CALNENIX.API.OrderInfo.IOrderMaster)
        _ItemType = [Global].App.GetAPITypeForInterface(_ItemInterface)
    End Sub

    Default Public ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.OrderInfo.IOrderMaster Implements CALNENIX.API.OrderInfo.IOrderMasters.Item
        Get
            ' An out-of-range index returns Nothing instead of throwing. With Count = 3, indexes 0
            ' to 2 return items, while 3 and -1 both return Nothing. CType raises
            ' InvalidCastException if a stored item does not implement IOrderMaster.
            If nIndex >= 0 And nIndex < Items.Count Then Return CType(Items(nIndex), CALNENIX.API.OrderInfo.IOrderMaster)
            Return Nothing
        End Get
    End Property

#Region "CALNENIX API properties"

    Public Overridable Overloads Sub Fill(ByVal OrderNumber As String) Implements CALNENIX.API.OrderInfo.IOrderMasters.Fill
        ' Reset comes first so that criteria left from an earlier Fill do not combine with the
        ' order number. The parameterless Fill then loads using only this filter.
        Filter.Reset()
        Filter.Add("OrderNumber", OrderNumber)
        Fill()
    End Sub

    Public Overloads Function Add(ByVal Item As CALNENIX.API.OrderInfo.IOrderMaster) As Integer Implements CALNENIX.API.OrderInfo.IOrderMasters.Add
        MyBase.Add(Item)
        ' Count - 1 is the new item's index when the base Add appends to the end. With 4 items
        ' before the call, it returns 4.
        Return Count - 1
    End Function

    Public Overloads Function AddNew() As CALNENIX.API.OrderInfo.IOrderMaster Implements CALNENIX.API.OrderInfo.IOrderMasters.AddNew
       ' Casting to BindingList(Of IBusinessObject) reaches BindingList.AddNew, which creates an
       ' item, adds it to the list and raises AddingNew. The result is cast back to IOrderMaster.
       Return CType(CType(Me, BindingList(Of CALNENIX.API.Core.IBusinessObject)).AddNew, CALNENIX.API.OrderInfo.IOrderMaster)
    End Function

    Public Overloads Function CreateNew() As CALNENIX.API.OrderInfo.IOrderMaster Implements CALNENIX.API.OrderInfo.IOrderMasters.CreateNew
        ' Unlike AddNew, this takes the item from BaseCreateNew and marks it with IsNewObjectFlag
        ' = True before returning it.
        Dim itm As CALNENIX.API.Core.IBusinessObject = MyBase.BaseCreateNew
        itm.IsNewObjectFlag = True
        Return CType(itm, CALNENIX.API.OrderInfo.IOrderMaster)
    End Function

    Public Overloads Sub Remove(ByVal Item As CALNENIX.API.OrderInfo.IOrderMaster) Implements CALNENIX.API.OrderInfo.IOrderMasters.Remove
        MyBase.Remove(Item)
    End Sub

        <Description("ReportFileName property.")> _
    Public Overridable Property ReportFileName() As String Implements CALNENIX.API.OrderInfo.IOrderMasters.ReportFileName
        Get
            ' The getter returns whatever _ReportFileName holds, which code in this assembly can
            ' set through the Friend field.
            Return _ReportFileName
        End Get
        Set(ByVal Value As String)
        End Set
    End Property
        ''' <summary>
        ''' The validation-skip properties from here onward each store and return their matching
        ''' field as given, with no checks and no change notification.
        ''' </summary>
        <Description("SkipPastMeetingValidation property.")> _
    Public Overridable Property SkipPastMeetingValidation() As Boolean Implements CALNENIX.API.OrderInfo.IOrderMasters.SkipPastMeetingValidation
        Get
            Return _SkipPastMeetingValidation
        End Get
        Set(ByVal Value As Boolean)
          _SkipPastMeetingValidation = Value
        End Set
    End Property
        <Description("SkipBadAddressValidation property.")> _
    Public Overridable Property SkipBadAddressValidation() As Boolean Implements CALNENIX.API.OrderInfo.IOrderMasters.SkipBadAddressValidation
        Get
            Return _SkipBadAddressValidation
        End Get
        Set(ByVal Value As Boolean)
          _SkipBadAddressValidation = Value
        End Set
    End Property
        <Description("SkipAlreadyRegisteredValidation property.")> _
    Public Overridable Property SkipAlreadyRegisteredValidation() As Boolean Implements CALNENIX.API.OrderInfo.IOrderMasters.SkipAlreadyRegisteredValidation
        Get
            Return _SkipAlreadyRegisteredValidation
        End Get
        Set(ByVal Value As Boolean)
          _SkipAlreadyRegisteredValidation = Value
        End Set
    End Property
        <Description("SkipMeetingCountValidation property.")> _
    Public Overridable Property SkipMeetingCountValidation() As Boolean Implements CALNENIX.API.OrderInfo.IOrderMasters.SkipMeetingCountValidation
        Get
            Return _SkipMeetingCountValidation
        End Get
        Set(ByVal Value As Boolean)
          _SkipMeetingCountValidation = Value
        End Set
    End Property
        <Description("CreateOrderInPreviewMode property.")> _
    Public Overridable Property CreateOrderInPreviewMode() As Boolean Implements CALNENIX.API.OrderInfo.IOrderMasters.CreateOrderInPreviewMode
        Get
            Return _CreateOrderInPreviewMode
        End Get
        Set(ByVal Value As Boolean)
          _CreateOrderInPreviewMode = Value
        End Set
    End Property
                ''' <summary>
                ''' WorkflowId takes any value, including Nothing, which replaces the String.Empty
                ''' default.
                ''' </summary>
                <Description("WorkflowId property.")> _
    Public Overridable Property WorkflowId() As String Implements CALNENIX.API.OrderInfo.IOrderMasters.WorkflowId
        Get
            Return _WorkflowId
        End Get
        Set(ByVal Value As String)
            _WorkflowId = Value
        End Set
    End Property
        <Description("WorkflowName property.")> _
    Public Overridable Property WorkflowName() As String Implements CALNENIX.API.OrderInfo.IOrderMasters.WorkflowName
        Get
            Return _WorkflowName
        End Get
        Set(ByVal Value As String)
          _WorkflowName = Value
        End Set
    End Property
        <Description("NotReadyToSaveFlag property.")> _
    Public Overridable Property NotReadyToSaveFlag() As Boolean Implements CALNENIX.API.OrderInfo.IOrderMasters.NotReadyToSaveFlag
        Get
            Return _NotReadyToSaveFlag
        End Get
        Set(ByVal Value As Boolean)
          _NotReadyToSaveFlag = Value
        End Set
    End Property
        ''' <summary>
        ''' The two segment qualifiers are independent strings, each read and written through its
        ''' own field.
        ''' </summary>
        <Description("SegmentQualifier1 property.")> _
    Public Overridable Property SegmentQualifier1() As String Implements CALNENIX.API.OrderInfo.IOrderMasters.SegmentQualifier1
        Get
            Return _SegmentQualifier1
        End Get
        Set(ByVal Value As String)
          _SegmentQualifier1 = Value
        End Set
    End Property
        <Description("SegmentQualifier2 property.")> _
    Public Overridable Property SegmentQualifier2() As String Implements CALNENIX.API.OrderInfo.IOrderMasters.SegmentQualifier2
        Get
            Return _SegmentQualifier2
        End Get
        Set(ByVal Value As String)
          _SegmentQualifier2 = Value
        End Set
    End Property
        <Description("UpdateableMemberBenefitsString property.")> _
    Public Overridable Property UpdateableMemberBenefitsString() As String Implements CALNENIX.API.OrderInfo.IOrderMasters.UpdateableMemberBenefitsString
        Get
            ' The getter returns _UpdateableMemberBenefitsString, which code in this assembly can
            ' set through the Friend field.
            Return _UpdateableMemberBenefitsString
        End Get
        Set(ByVal Value As String)
        End Set
    End Property
        <Description("IsDomesticAddress property.")> _
    Public Overridable Property IsDomesticAddress() As Boolean Implements CALNENIX.API.OrderInfo.IOrderMasters.IsDomesticAddress
        Get
            ' The getter returns _IsDomesticAddress, which defaults to False until code in this
            ' assembly sets the Friend field.
            Return _IsDomesticAddress
        End Get
        Set(ByVal Value As Boolean)
        End Set
    End Property

    ''' <summary>
    ''' Both CreateNewOrder overloads are Overridable, and here they raise NotImplementedException
    ''' with a message that points to the base layer. A working call therefore depends on an
    ''' overriding type. This overload takes (Long, String, Integer[, Long]), while the other one
    ''' starts with a String.
    ''' </summary>
    Public Overridable Function CreateNewOrder(ByVal ProductID As Long, ByVal CustomerID As String, ByVal SubCustomerId As Integer, Optional ByVal ContractId As Long = 0) As CALNENIX.API.OrderInfo.IOrderMaster Implements CALNENIX.API.OrderInfo.IOrderMasters.CreateNewOrder
        Throw New NotImplementedException(" CreateNewOrder is not implemeted in the generated layer.  Please use the base layer method.")
    End Function

    ''' <summary>
    ''' With a String first argument, overload resolution picks this form. Every parameter after
    ''' ShipCustomerId is optional, and Quantity defaults to 1.
    ''' </summary>
    Public Overridable Function CreateNewOrder(ByVal ShipCustomerId As String, Optional ByVal ShipSubCustomerId As Integer = 0, Optional ByVal ProductID As Integer = 0, Optional ByVal RateStructure As String = Nothing, Optional ByVal RateCode As String = Nothing, Optional ByVal ShipVia As String = Nothing, Optional ByVal Quantity As Integer = 1, Optional ByVal BillCustomerId As String = Nothing, Optional ByVal BillSubCustomerId As Integer = 0) As CALNENIX.API.OrderInfo.IOrderMaster Implements CALNENIX.API.OrderInfo.IOrderMasters.CreateNewOrder
        Throw New NotImplementedException(" CreateNewOrder is not implemeted in the generated layer.  Please use the base layer method.")
    End Function

    ''' <summary>
    ''' The ConfirmationDate default #12:00:00 AM# is a time-only Date literal, so it equals Date's
    ''' default value: midnight on 1/1/0001. Like the other operations below, it raises
    ''' NotImplementedException in this class.
    ''' </summary>
    Public Overridable Function PrintACKorINV(ByVal ReportTitle As String, ByVal Format As String, ByVal CalledFrom As String, Optional ByVal OrderNumber As String = "", Optional ByVal WhereClause As String = "", Optional ByVal poDSCollOrderLineNo As System.Data.DataSet = Nothing, Optional ByVal TRSJobID As Long = 0, Optional ByVal ConfirmationDate As Date = #12:00:00 AM#, Optional ByVal LineStatus As String = "", Optional ByVal InvoiceNo As String = "", Optional ByVal GroupBy As String = "") As String Implements CALNENIX.API.OrderInfo.IOrderMasters.PrintACKorINV
        Throw New NotImplementedException(" PrintACKorINV is not implemeted in the generated layer.  Please use the base layer method.")
    End Function


    ''' <summary>
    ''' GetDeSerializedData follows the same Overridable pattern and raises NotImplementedException
    ''' unless overridden.
    ''' </summary>
    Public Overridable Function GetDeSerializedData(ByVal OrderNumber As String, ByVal OrderLineNumber As Int32, ByVal PropertyName As String) As String Implements CALNENIX.API.OrderInfo.IOrderMasters.GetDeSerializedData
        Throw New NotImplementedException(" GetDeSerializedData is not implemeted in the generated layer.  Please use the base layer method.")
    End Function

    ''' <summary>
    ''' GetOrder also raises NotImplementedException here. Loading by order number on this class is
    ''' available through Fill(OrderNumber).
    ''' </summary>
    Public Overridable Function GetOrder(ByVal OrderNumber As String) As CALNENIX.API.OrderInfo.IOrderMaster Implements CALNENIX.API.OrderInfo.IOrderMasters.GetOrder
        Throw New NotImplementedException(" GetOrder is not implemeted in the generated layer.  Please use the base layer method.")
    End Function

#End Region

End Class 'OrderMasters
#End Region
End Namespace
