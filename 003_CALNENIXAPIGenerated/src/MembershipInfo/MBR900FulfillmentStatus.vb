Imports System.ComponentModel
Namespace MembershipInfo
''' -----------------------------------------------------------------------------
''' <exclude/>
''' <summary>
''' This object represents the properties and methods of a MBR900FulfillmentStatus.
''' </summary>
''' <remarks>
''' </remarks>
''' -----------------------------------------------------------------------------
<Serializable(), _
Description("MBR900 Fulfillment Status")> _
Public Class MBR900FulfillmentStatus
  Inherits CALNENIX.API.Core.BusinessObject
  Implements CALNENIX.API.MembershipInfo.IMBR900FulfillmentStatus

#Region "New"
  ''' -----------------------------------------------------------------------------
  ''' <summary>
  ''' Creates a new instance of the MBR900FulfillmentStatus class.
  ''' </summary>
  ''' <remarks>
  ''' </remarks>
  ''' -----------------------------------------------------------------------------
  Public Sub New()
    MyBase.New()
  End Sub
#End Region

#Region "New"
  ''' -----------------------------------------------------------------------------
  ''' <summary>
  ''' Creates a new instance of the MBR900FulfillmentStatus class
  ''' </summary>
  ''' <param name="Container">A reference to the collection object containing this business object.</param>
  ''' <remarks>
  ''' </remarks>
  ''' -----------------------------------------------------------------------------
  Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection)
    ' The object starts with no data row, unlike the overload that takes a DataRow.
    MyBase.New(Container, Nothing)
  End Sub
#End Region

#Region "New"
  ''' -----------------------------------------------------------------------------
  ''' <summary>
  ''' Creates a new instance of the MBR900FulfillmentStatus class
  ''' </summary>
  ''' <param name="Container">A reference to the collection object containing this business object.</param>
  ''' <param name="Row"></param>
  ''' <remarks>
  ''' </remarks>
  ''' -----------------------------------------------------------------------------
  Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection, ByVal Row As System.Data.DataRow)
    MyBase.New(Container, Row)
  End Sub
#End Region

#Region "New"
  ''' -----------------------------------------------------------------------------
  ''' <summary>
  ''' Creates a new instance of the MBR900FulfillmentStatus class.
  ''' </summary>
  ''' <param name="Schema">A reference to the collection object containing this business object.</param>
  ''' <remarks>
  ''' </remarks>
  ''' -----------------------------------------------------------------------------
  Public Sub New(ByVal Schema As CALNENIX.API.Core.ISchema)
    MyBase.New(Schema)
  End Sub
#End Region

#Region "New"
  ''' -----------------------------------------------------------------------------
  ''' <summary>
  ''' Creates a new BusinessObject
  ''' </summary>
  ''' <param name="info"></param>
  ''' <param name="context"></param>
  ''' <remarks>
  ''' </remarks>
  ''' -----------------------------------------------------------------------------
  Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
    MyBase.New(info, context)
  End Sub
#End Region

#Region "ContainerType"
  ''' -----------------------------------------------------------------------------
  ''' <summary>
  ''' Returns the type of the business object collection for this object.
  ''' </summary>
  ''' <remarks>
  ''' </remarks>
  ''' -----------------------------------------------------------------------------
  Public Overrides ReadOnly Property ContainerType() As System.Type
    Get
      ' This links the item back to its collection class, the counterpart of _ItemType in
      ' MBR900FulfillmentStatuses.
      ContainerType = GetType(MBR900FulfillmentStatuses)
    End Get
  End Property
#End Region

#Region "ReportingJobId"
  ''' -----------------------------------------------------------------------------
  ''' <summary>
  ''' This value property displays the reporting job ID.
  ''' </summary>
  ''' <remarks>
  ''' </remarks>
  ''' -----------------------------------------------------------------------------
  Public Overridable Property ReportingJobId() As Long Implements CALNENIX.API.MembershipInfo.IMBR900FulfillmentStatus.ReportingJobId
    Get
      ' Option Strict is off here, so the Object from Getter is converted implicitly. A Nothing
      ' reads as 0.
      ReportingJobId = Getter("ReportingJobId")
    End Get
    Set(ByVal Value As Long)
      ' The string passed to Setter must equal the schema property name "ReportingJobId". A
      ' mismatch disconnects this property from its column.
      Setter("ReportingJobId", Value)
    End Set
  End Property
#End Region

#Region "OrderNumber"
  ''' -----------------------------------------------------------------------------
  ''' <summary>
  ''' This value property displays the order number.
  ''' </summary>
  ''' <remarks>
  ''' </remarks>
  ''' -----------------------------------------------------------------------------
  Public Overridable Property OrderNumber() As String Implements CALNENIX.API.MembershipInfo.IMBR900FulfillmentStatus.OrderNumber
    Get
      OrderNumber = Getter("OrderNumber")
    End Get
    Set(ByVal Value As String)
      Setter("OrderNumber", Value)
    End Set
  End Property
#End Region

#Region "OrderLineNumber"
  ''' -----------------------------------------------------------------------------
  ''' <summary>
  ''' This value property displays the order line number.
  ''' </summary>
  ''' <remarks>
  ''' </remarks>
  ''' -----------------------------------------------------------------------------
  Public Overridable Property OrderLineNumber() As Decimal Implements CALNENIX.API.MembershipInfo.IMBR900FulfillmentStatus.OrderLineNumber
    Get
      OrderLineNumber = Getter("OrderLineNumber")
    End Get
    Set(ByVal Value As Decimal)
      Setter("OrderLineNumber", Value)
    End Set
  End Property
#End Region

#Region "ShipMasterCustomerId"
  ''' -----------------------------------------------------------------------------
  ''' <summary>
  ''' This value property displays the ship-to customer's ID.
  ''' </summary>
  ''' <remarks>
  ''' </remarks>
  ''' -----------------------------------------------------------------------------
  Public Overridable Property ShipMasterCustomerId() As String Implements CALNENIX.API.MembershipInfo.IMBR900FulfillmentStatus.ShipMasterCustomerId
    Get
      ShipMasterCustomerId = Getter("ShipMasterCustomerId")
    End Get
    Set(ByVal Value As String)
      Setter("ShipMasterCustomerId", Value)
    End Set
  End Property
#End Region

#Region "ShipSubCustomerId"
  ''' -----------------------------------------------------------------------------
  ''' <summary>
  ''' This value property displays the ship-to customer's subcustomer ID.
  ''' </summary>
  ''' <remarks>
  ''' </remarks>
  ''' -----------------------------------------------------------------------------
  Public Overridable Property ShipSubCustomerId() As Integer Implements CALNENIX.API.MembershipInfo.IMBR900FulfillmentStatus.ShipSubCustomerId
    Get
      ShipSubCustomerId = Getter("ShipSubCustomerId")
    End Get
    Set(ByVal Value As Integer)
      Setter("ShipSubCustomerId", Value)
    End Set
  End Property
#End Region

#Region "FulfillStatusCodeOld"
  ''' -----------------------------------------------------------------------------
  ''' <summary>
  ''' This code property displays the old Fulfill Status code.
  ''' </summary>
  ''' <remarks>
  ''' </remarks>
  ''' -----------------------------------------------------------------------------
  Public Overridable Property FulfillStatusCodeOld() As CALNENIX.API.Core.ICode Implements CALNENIX.API.MembershipInfo.IMBR900FulfillmentStatus.FulfillStatusCodeOld
    Get
      FulfillStatusCodeOld = Getter("FulfillStatusCodeOld")
    End Get
    Set(ByVal Value As CALNENIX.API.Core.ICode)
      Setter("FulfillStatusCodeOld", Value)
    End Set
  End Property

  ''' <summary>
  ''' This property is hidden from bound grids. The ICode property above is the one listed in
  ''' PropertyDescriptors.
  ''' </summary>
  <Browsable(False)> _
  Public Property FulfillStatusCodeOldString() As String
    Get
      Return Getter("FulfillStatusCodeOld", True)
    End Get
    Set(ByVal Value As String)
      ' The string is resolved through the current code's List and then assigned via
      ' FulfillStatusCodeOld. It therefore goes through the same Setter as a direct ICode
      ' assignment.
      FulfillStatusCodeOld = FulfillStatusCodeOld.List(Value).ToCodeObject
    End Set
  End Property
#End Region

#Region "FulfillStatusCodeNew"
  ''' -----------------------------------------------------------------------------
  ''' <summary>
  ''' This code property displays the new Fulfill Status code.
  ''' </summary>
  ''' <remarks>
  ''' </remarks>
  ''' -----------------------------------------------------------------------------
  Public Overridable Property FulfillStatusCodeNew() As CALNENIX.API.Core.ICode Implements CALNENIX.API.MembershipInfo.IMBR900FulfillmentStatus.FulfillStatusCodeNew
    Get
      FulfillStatusCodeNew = Getter("FulfillStatusCodeNew")
    End Get
    Set(ByVal Value As CALNENIX.API.Core.ICode)
      Setter("FulfillStatusCodeNew", Value)
    End Set
  End Property
  <Browsable(False)> _
  Public Property FulfillStatusCodeNewString() As String
    Get
      Return Getter("FulfillStatusCodeNew", True)
    End Get
    Set(ByVal Value As String)
      ' The string goes through FulfillStatusCodeNew's own list, so it is matched against
      ' FULFILL_STATUS_NEW and not the old-status list.
      FulfillStatusCodeNew = FulfillStatusCodeNew.List(Value).ToCodeObject
    End Set
  End Property
#End Region

#Region "AddedBy"
  ''' -----------------------------------------------------------------------------
  ''' <summary>
  ''' This value property displays the name of the person who added the record.
  ''' </summary>
  ''' <remarks>
  ''' </remarks>
  ''' -----------------------------------------------------------------------------
  Public Overridable ReadOnly Property AddedBy() As String Implements CALNENIX.API.MembershipInfo.IMBR900FulfillmentStatus.AddedBy
    Get
      ' AddedBy, AddedOn and ConcurrencyId have no setters on this class. Their values come only
      ' through the base class.
      AddedBy = Getter("AddedBy")
    End Get
  End Property
#End Region

#Region "AddedOn"
  ''' -----------------------------------------------------------------------------
  ''' <summary>
  ''' This value property displays the date the record was added.
  ''' </summary>
  ''' <remarks>
  ''' </remarks>
  ''' -----------------------------------------------------------------------------
  Public Overridable ReadOnly Property AddedOn() As Date Implements CALNENIX.API.MembershipInfo.IMBR900FulfillmentStatus.AddedOn
    Get
      ' Date is a value type, so a Nothing from Getter reads as Date.MinValue.
      AddedOn = Getter("AddedOn")
    End Get
  End Property
#End Region

#Region "ConcurrencyId"
  ''' -----------------------------------------------------------------------------
  ''' <summary>
  ''' This value property displays the concurrency ID.
  ''' </summary>
  ''' <remarks>
  ''' </remarks>
  ''' -----------------------------------------------------------------------------
  Public Overridable ReadOnly Property ConcurrencyId() As Long Implements CALNENIX.API.MembershipInfo.IMBR900FulfillmentStatus.ConcurrencyId
    Get
      ConcurrencyId = Getter("ConcurrencyId")
    End Get
  End Property
#End Region


#Region "PropertyDescriptors"
  Public Overloads Shared Function PropertyDescriptors() As PropertyDescriptorCollection
    'Calls GetProperties with the properties you want to show up in the bound grid, in the order you want them to appear.
    Dim arrProperties(9) As String

    Dim addAttributes(0) As Attribute
    addAttributes(0) = New System.ComponentModel.BindableAttribute(True)
    arrProperties(0) = "ReportingJobId"
    arrProperties(1) = "OrderNumber"
    arrProperties(2) = "OrderLineNumber"
    arrProperties(3) = "ShipMasterCustomerId"
    arrProperties(4) = "ShipSubCustomerId"
    arrProperties(5) = "FulfillStatusCodeOld"
    arrProperties(6) = "FulfillStatusCodeNew"
    arrProperties(7) = "AddedBy"
    arrProperties(8) = "AddedOn"
    arrProperties(9) = "ConcurrencyId"
    ' The descriptors come from the type App maps the interface to, filtered with the Bindable
    ' attribute above. A subclass registered for the interface therefore supplies the columns.
    Dim coll As PropertyDescriptorCollection = Global.App.TypeCache.GetProperties(Global.App.GetAPITypeForInterface(GetType(CALNENIX.API.MembershipInfo.IMBR900FulfillmentStatus)), addAttributes)

    ' Sort applies the listed order first; any remaining properties follow in the collection's
    ' default order. Each name must match a property exactly or it has no effect.
    Return coll.Sort(arrProperties)
  End Function
#End Region


End Class
End Namespace
