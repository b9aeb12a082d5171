' A serializable business object for one electronic-content-delivery record of an order line,
' holding its keys, status, download count and dates. Most properties read and write through the
' base class's Getter and Setter by column name, so their values are held by the base object and
' not by fields here. A few display properties instead return Friend fields that this class never
' assigns. ContainerType names the list type that holds these objects, and the shared
' PropertyDescriptors builds an ordered, bindable descriptor set for grids.
Namespace OrderInfo
<Serializable(),  _
  System.ComponentModel.Description("Order Detail Ecd Info")>  _
Public Class OrderDetailECDInfo
  Inherits CALNENIX.API.Core.BusinessObject
  Implements  Global.CALNENIX.API.OrderInfo.IOrderDetailECDInfo

#Region " State "

''' <summary>
''' Backing values for read-only properties that bypass Getter; nothing in this class writes them,
''' so they stay 0 or empty unless other code in the assembly sets them, being Friend.
''' </summary>
Friend _NumberOfDownloadsPurchased As Long
  Friend _StatusDateString As String = String.Empty
  Friend _DownloadUntilDateString As String = String.Empty
  Friend _FileName As String = String.Empty
#End Region


#Region " Constructors "

  Public Sub New()

  End Sub

  ''' <summary>
  ''' Each constructor only forwards its arguments to the matching base constructor; any row,
  ''' container or schema handling happens there.
  ''' </summary>
  Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection)
    MyBase.New(Container)
  End Sub

  Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection, ByVal Row As System.Data.DataRow)
    MyBase.New(Container, Row)
  End Sub

  Public Sub New(ByVal Schema As CALNENIX.API.Core.ISchema)
    MyBase.New(Schema)
  End Sub

#End Region

#Region " Serialization "

  ''' <summary>
  ''' Deserialization constructor; restoring state is left wholly to the base class, and the Friend
  ''' fields above are not read back here.
  ''' </summary>
  Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
    MyBase.New(info, context)
  End Sub
  
#End Region

#Region " ContainerType "

  ''' <summary>
  ''' Tells base-class code which collection type holds these objects, so it must stay in step with
  ''' OrderDetailECDInfoList.
  ''' </summary>
  Public Overrides ReadOnly Property ContainerType() As System.Type
    Get
      Return GetType(OrderDetailECDInfoList)
    End Get
  End Property

#End Region

#Region " Properties "


  ''' <summary>
  ''' Every property in this region carries DataObjectField(True, False), which marks it as a
  ''' primary-key, non-identity field for data-bound tools, whatever its real role.
  ''' </summary>
  <System.ComponentModel.Browsable(False)>
  <System.ComponentModel.DataObjectField(True, False)>
  Public Overridable Property OrderNumber() As String Implements  Global.CALNENIX.API.OrderInfo.IOrderDetailECDInfo.OrderNumber
    Get
      Return Me.Getter(Of String)("OrderNumber")
    End Get
    Set
      Me.Setter("OrderNumber", Value)
    End Set
  End Property


  <System.ComponentModel.Browsable(False)>
  <System.ComponentModel.DataObjectField(True, False)>
  Public Overridable Property OrderLineNumber() As Decimal Implements  Global.CALNENIX.API.OrderInfo.IOrderDetailECDInfo.OrderLineNumber
    Get
      Return Me.Getter(Of Decimal)("OrderLineNumber")
    End Get
    Set
      Me.Setter("OrderLineNumber", Value)
    End Set
  End Property


  <System.ComponentModel.Browsable(False)>
  <System.ComponentModel.DataObjectField(True, False)>
  Public Overridable Property FileId() As Long Implements  Global.CALNENIX.API.OrderInfo.IOrderDetailECDInfo.FileId
    Get
      Return Me.Getter(Of Long)("FileId")
    End Get
    Set
      Me.Setter("FileId", Value)
    End Set
  End Property


  <System.ComponentModel.Browsable(False)>
  <System.ComponentModel.DataObjectField(True, False)>
  Public Overridable Property StatusDate() As Date Implements  Global.CALNENIX.API.OrderInfo.IOrderDetailECDInfo.StatusDate
    Get
      Return Me.Getter(Of Date)("StatusDate")
    End Get
    Set
      Me.Setter("StatusDate", Value)
    End Set
  End Property


  <System.ComponentModel.Browsable(False)>
  <System.ComponentModel.DataObjectField(True, False)>
  Public Overridable Property DownloadCount() As Long Implements  Global.CALNENIX.API.OrderInfo.IOrderDetailECDInfo.DownloadCount
    Get
      Return Me.Getter(Of Long)("DownloadCount")
    End Get
    Set
      Me.Setter("DownloadCount", Value)
    End Set
  End Property


  ''' <summary>
  ''' The audit and concurrency properties have no setter, so callers can only read them; their
  ''' values come solely from what the base object holds.
  ''' </summary>
  <System.ComponentModel.Browsable(False)>
  <System.ComponentModel.DataObjectField(True, False)>
  Public Overridable ReadOnly Property AddedBy() As String Implements  Global.CALNENIX.API.OrderInfo.IOrderDetailECDInfo.AddedBy
    Get
      Return Me.Getter(Of String)("AddedBy")
    End Get
  End Property


  <System.ComponentModel.Browsable(False)>
  <System.ComponentModel.DataObjectField(True, False)>
  Public Overridable ReadOnly Property AddedOn() As Date Implements  Global.CALNENIX.API.OrderInfo.IOrderDetailECDInfo.AddedOn
    Get
      Return Me.Getter(Of Date)("AddedOn")
    End Get
  End Property


  <System.ComponentModel.Browsable(False)>
  <System.ComponentModel.DataObjectField(True, False)>
  Public Overridable ReadOnly Property ChangedBy() As String Implements  Global.CALNENIX.API.OrderInfo.IOrderDetailECDInfo.ChangedBy
    Get
      Return Me.Getter(Of String)("ChangedBy")
    End Get
  End Property


  <System.ComponentModel.Browsable(False)>
  <System.ComponentModel.DataObjectField(True, False)>
  Public Overridable ReadOnly Property ChangedOn() As Date Implements  Global.CALNENIX.API.OrderInfo.IOrderDetailECDInfo.ChangedOn
    Get
      Return Me.Getter(Of Date)("ChangedOn")
    End Get
  End Property


  <System.ComponentModel.Browsable(False)>
  <System.ComponentModel.DataObjectField(True, False)>
  Public Overridable ReadOnly Property ConcurrencyId() As Long Implements  Global.CALNENIX.API.OrderInfo.IOrderDetailECDInfo.ConcurrencyId
    Get
      Return Me.Getter(Of Long)("ConcurrencyId")
    End Get
  End Property


  <System.ComponentModel.Browsable(False)>
  <System.ComponentModel.DataObjectField(True, False)>
  Public Overridable ReadOnly Property OrderDetail() As Global.CALNENIX.API.OrderInfo.IOrderDetail Implements  Global.CALNENIX.API.OrderInfo.IOrderDetailECDInfo.OrderDetail
    Get
      ' Returns the related order line through its interface type, fetched by the same name-based
      ' Getter as plain columns.
      Return Me.Getter(Of CALNENIX.API.OrderInfo.IOrderDetail)("OrderDetail")
    End Get
  End Property


  <System.ComponentModel.Browsable(False)>
  <System.ComponentModel.DataObjectField(True, False)>
  Public Overridable ReadOnly Property DCDFileDetails() As Global.CALNENIX.API.DigitalContentDeliveryInfo.IDigitalContentDeliverySetupList Implements  Global.CALNENIX.API.OrderInfo.IOrderDetailECDInfo.DCDFileDetails
    Get
      Return Me.Getter(Of CALNENIX.API.DigitalContentDeliveryInfo.IDigitalContentDeliverySetupList)("DCDFileDetails")
    End Get
  End Property


  <System.ComponentModel.Browsable(False)>
  <System.ComponentModel.DataObjectField(True, False)>
  Public Overridable ReadOnly Property NumberOfDownloadsPurchased() As Long Implements  Global.CALNENIX.API.OrderInfo.IOrderDetailECDInfo.NumberOfDownloadsPurchased
    Get
            ' Read from the Friend field, not through Getter, so changes made via Setter or to the
            ' underlying data do not show up here.
            Return _NumberOfDownloadsPurchased
    End Get
  End Property


  <System.ComponentModel.Browsable(False)>
  <System.ComponentModel.DataObjectField(True, False)>
  Public Overridable Property Status() As Global.CALNENIX.API.Core.ICode Implements  Global.CALNENIX.API.OrderInfo.IOrderDetailECDInfo.Status
    Get
      Return Me.Getter(Of Global.CALNENIX.API.Core.ICode)("Status")
    End Get
    Set
      Me.Setter("Status", Value)
    End Set
  End Property


  ''' <summary>
  ''' The only property marked Browsable(True) and Bindable(True), so grids and designers see this
  ''' text form of Status while the code object itself stays hidden.
  ''' </summary>
  <System.ComponentModel.Browsable(True)>  _
  <System.ComponentModel.DataObjectField(True, False),  _
  System.ComponentModel.Bindable(True),  _
  System.ComponentModel.DisplayName("Status"),  _
  System.ComponentModel.Description("Status")>  _
  Public Property StatusString() As String Implements CALNENIX.API.OrderInfo.IOrderDetailECDInfo.StatusString
    Get
      ' Reads the same "Status" column as the Status property, but as a String, with the extra
      ' True argument to Getter.
      Return Me.Getter(Of String)("Status", True)
    End Get
    Set(Value As String)
            ' Turns the text back into a code object by looking Value up in the list reached
            ' through the current Status, then assigning via the Status setter; this needs
            ' Me.Status to be non-null before the call.
            Me.Status = Me.Status.List(Value).ToCodeObject
    End Set
  End Property


  <System.ComponentModel.DisplayName("StatusDate"),  _
  System.ComponentModel.Description("StatusDate")>  _
  Public Overridable ReadOnly Property StatusDateString() As String
    Get
      ' Returns the Friend field as stored; it is not built from StatusDate, so the two can
      ' disagree.
      Return _StatusDateString
    End Get
  End Property


  <System.ComponentModel.DisplayName("DownloadUntilDate"),  _
  System.ComponentModel.Description("DownloadUntilDate")>  _
  Public Overridable ReadOnly Property DownloadUntilDateString() As String
    Get
            ' Likewise read from its field, independent of the DownloadUntilDate property below.
            Return _DownloadUntilDateString
    End Get
  End Property

  ''' <summary>
  ''' Carries no component-model attributes, so it keeps the default browsable and display settings.
  ''' </summary>
  Public Overridable ReadOnly Property FileName() As String
    Get
        Return _FileName
    End Get
  End Property
    
  <System.ComponentModel.Browsable(False)>
  <System.ComponentModel.DataObjectField(True, False)>
  Public Overridable Property DownloadUntilDate() As Date Implements  Global.CALNENIX.API.OrderInfo.IOrderDetailECDInfo.DownloadUntilDate
    Get
      Return Me.Getter(Of Date)("DownloadUntilDate")
    End Get
    Set
      Me.Setter("DownloadUntilDate", Value)
    End Set
  End Property



#End Region

#Region "Shared Property Descriptors"

  ''' <summary>
  ''' Helper function for attaching Custom Property Descriptors.
  ''' </summary>
  ''' <returns></returns>
  ''' <remarks>'Custom Property Descriptors' are useful for creating Bindable columns (from non-visible properties) in Grids.</remarks>
  Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
    ' The order of these names sets the order of the returned descriptors; properties not named
    ' here, such as OrderDetail or StatusString, come after them in the collection's default
    ' order.
    Dim propertyList() As String = { _
        "OrderNumber", _
        "OrderLineNumber", _
        "FileId", _
        "StatusDate", _
        "DownloadCount", _
        "AddedBy", _
        "AddedOn", _
        "ChangedBy", _
        "ChangedOn", _
        "ConcurrencyId", _
        "Status", _
        "DownloadUntilDate" _
      }
    ' A one-element array holding BindableAttribute(True), passed to GetProperties as the
    ' attribute filter for which descriptors to return.
    Dim attributeList(0) As System.Attribute
    attributeList(0) = New System.ComponentModel.BindableAttribute(True)

    Dim d As System.ComponentModel.PropertyDescriptorCollection
    ' The type to describe comes from App.GetAPITypeForInterface on the interface, not from
    ' GetType(OrderDetailECDInfo), so the descriptors follow whatever type that lookup maps the
    ' interface to.
    d = Global.App.TypeCache.GetProperties(Global.App.GetAPITypeForInterface(GetType(CALNENIX.API.OrderInfo.IOrderDetailECDInfo)), attributeList)
    ' Sort puts named properties first in list order, e.g. OrderNumber, OrderLineNumber, FileId
    ' and so on down to DownloadUntilDate, and a name absent from the collection is skipped.
    Return d.Sort(propertyList)
  End Function

#End Region

End Class
End Namespace
