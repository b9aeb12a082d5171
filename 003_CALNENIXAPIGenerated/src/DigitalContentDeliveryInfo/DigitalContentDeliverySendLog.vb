' Holds one digital content delivery send log record as a serializable business object, and every
' field lives in storage owned by the inherited BusinessObject. Each property reads through the
' base Getter and writes through the base Setter, keyed by a string that matches the property
' name, so renaming a property also means changing its key. The constructors only forward to
' matching base constructors, and ContainerType ties the record to its collection class.
' StatusString converts between a string and the ICode stored under Status. The shared
' PropertyDescriptors returns the bindable properties in a fixed display order.
Imports CALNENIX.API.Core
Imports CALNENIX.API.OrderInfo
Imports CALNENIX.API.ProductInfo

Namespace DigitalContentDeliveryInfo

  ''' <summary>
  ''' Serializable works together with the SerializationInfo/StreamingContext constructor below,
  ''' which runtime serialization calls when it rebuilds an instance.
  ''' </summary>
  <Serializable()> _
  <System.ComponentModel.Description("Digital Content Delivery Send Log")> _
  Public Class DigitalContentDeliverySendLog
      Inherits CALNENIX.API.Core.BusinessObject
      Implements CALNENIX.API.DigitalContentDeliveryInfo.IDigitalContentDeliverySendLog


    ' Default constructor.
    Public Sub New()
      MyBase.New()
    End Sub

    ' Constructor to be called by parent container class.
    Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection)
      ' The Nothing is cast to DataRow so that the call matches the base overload taking a
      ' container and a row, rather than being ambiguous among other overloads.
      MyBase.New(Container, CType(Nothing, DataRow))
    End Sub

    ' Constructor to be called by parent container class.
    Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection, ByVal Row As DataRow)
      ' Passes the row unchanged; the container-only overload above is this call with no row.
      MyBase.New(Container, Row)
    End Sub

    ' Constructor to be called for XML serialization.
    Public Sub New(ByVal Schema As ISchema)
      ' Used when the object is built from a schema rather than from a data row.
      MyBase.New(Schema)
    End Sub

    ' Constructor used by runtime serialization.
    Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
      ' Both arguments go straight to the base class, which restores the field state.
      MyBase.New(info, context)
    End Sub

    ''' <summary>
    ''' Returns the type of the collection class for this object
    ''' </summary>
    Public Overrides ReadOnly Property ContainerType() As System.Type
      Get
        ' If the collection class is renamed or replaced, this must change with it, because the
        ' base class learns the owning collection type only from this property.
        Return GetType(DigitalContentDeliverySendLogs)
      End Get
    End Property

    ' Object properties.
    Public Overridable Property SendLogId() As Decimal Implements CALNENIX.API.DigitalContentDeliveryInfo.IDigitalContentDeliverySendLog.SendLogId
      Get
        ' Getter returns an Object; CType of Nothing gives 0 here, and value types such as
        ' Integer, Long and DateTime likewise get their defaults.
        Return CType(Getter("SendLogId"), Decimal)
      End Get
      Set(ByVal Value As Decimal)
        Setter("SendLogId", Value)
      End Set
    End Property

    Public Overridable Property MasterCustomerId() As String Implements CALNENIX.API.DigitalContentDeliveryInfo.IDigitalContentDeliverySendLog.MasterCustomerId
      Get
        ' String properties return Nothing unchanged when nothing is stored under the key.
        Return CType(Getter("MasterCustomerId"), String)
      End Get
      Set(ByVal Value As String)
        Setter("MasterCustomerId", Value)
      End Set
    End Property

    Public Overridable Property SubCustomerId() As Integer Implements CALNENIX.API.DigitalContentDeliveryInfo.IDigitalContentDeliverySendLog.SubCustomerId
      Get
        ' The Integer and Long conversions below throw an OverflowException if the stored number
        ' does not fit the target type.
        Return CType(Getter("SubCustomerId"), Integer)
      End Get
      Set(ByVal Value As Integer)
        Setter("SubCustomerId", Value)
      End Set
    End Property

    Public Overridable Property ProductId() As Long Implements CALNENIX.API.DigitalContentDeliveryInfo.IDigitalContentDeliverySendLog.ProductId
      Get
        Return CType(Getter("ProductId"), Long)
      End Get
      Set(ByVal Value As Long)
        Setter("ProductId", Value)
      End Set
    End Property

    Public Overridable Property FileId() As Decimal Implements CALNENIX.API.DigitalContentDeliveryInfo.IDigitalContentDeliverySendLog.FileId
      Get
        Return CType(Getter("FileId"), Decimal)
      End Get
      Set(ByVal Value As Decimal)
        Setter("FileId", Value)
      End Set
    End Property

    Public Overridable Property FileToSend() As String Implements CALNENIX.API.DigitalContentDeliveryInfo.IDigitalContentDeliverySendLog.FileToSend
      Get
        Return CType(Getter("FileToSend"), String)
      End Get
      Set(ByVal Value As String)
        Setter("FileToSend", Value)
      End Set
    End Property

    Public Overridable Property DocumentTitle() As String Implements CALNENIX.API.DigitalContentDeliveryInfo.IDigitalContentDeliverySendLog.DocumentTitle
      Get
        Return CType(Getter("DocumentTitle"), String)
      End Get
      Set(ByVal Value As String)
        Setter("DocumentTitle", Value)
      End Set
    End Property

    Public Overridable Property FileSize() As Decimal Implements CALNENIX.API.DigitalContentDeliveryInfo.IDigitalContentDeliverySendLog.FileSize
      Get
        ' FileSize and BytesSent are separate Decimal fields, and no relation between them is
        ' checked in this class.
        Return CType(Getter("FileSize"), Decimal)
      End Get
      Set(ByVal Value As Decimal)
        Setter("FileSize", Value)
      End Set
    End Property

    Public Overridable Property BytesSent() As Decimal Implements CALNENIX.API.DigitalContentDeliveryInfo.IDigitalContentDeliverySendLog.BytesSent
      Get
        Return CType(Getter("BytesSent"), Decimal)
      End Get
      Set(ByVal Value As Decimal)
        Setter("BytesSent", Value)
      End Set
    End Property

    Public Overridable Property StatusDate() As DateTime Implements CALNENIX.API.DigitalContentDeliveryInfo.IDigitalContentDeliverySendLog.StatusDate
      Get
        ' An empty value converts to the default DateTime (DateTime.MinValue), not to Nothing.
        Return CType(Getter("StatusDate"), DateTime)
      End Get
      Set(ByVal Value As DateTime)
        Setter("StatusDate", Value)
      End Set
    End Property

    Public Overridable Property RemoteIp() As String Implements CALNENIX.API.DigitalContentDeliveryInfo.IDigitalContentDeliverySendLog.RemoteIp
      Get
        Return CType(Getter("RemoteIp"), String)
      End Get
      Set(ByVal Value As String)
        Setter("RemoteIp", Value)
      End Set
    End Property

    ''' <summary>
    ''' StartTime and EndTime are stored independently, and nothing here requires EndTime to be
    ''' later than StartTime.
    ''' </summary>
    Public Overridable Property StartTime() As DateTime Implements CALNENIX.API.DigitalContentDeliveryInfo.IDigitalContentDeliverySendLog.StartTime
      Get
        Return CType(Getter("StartTime"), DateTime)
      End Get
      Set(ByVal Value As DateTime)
        Setter("StartTime", Value)
      End Set
    End Property

    Public Overridable Property EndTime() As DateTime Implements CALNENIX.API.DigitalContentDeliveryInfo.IDigitalContentDeliverySendLog.EndTime
      Get
        Return CType(Getter("EndTime"), DateTime)
      End Get
      Set(ByVal Value As DateTime)
        Setter("EndTime", Value)
      End Set
    End Property

    Public Overridable Property OrderNumber() As String Implements CALNENIX.API.DigitalContentDeliveryInfo.IDigitalContentDeliverySendLog.OrderNumber
      Get
        Return CType(Getter("OrderNumber"), String)
      End Get
      Set(ByVal Value As String)
        Setter("OrderNumber", Value)
      End Set
    End Property

    Public Overridable Property ConfirmationNumber() As Decimal Implements CALNENIX.API.DigitalContentDeliveryInfo.IDigitalContentDeliverySendLog.ConfirmationNumber
      Get
        Return CType(Getter("ConfirmationNumber"), Decimal)
      End Get
      Set(ByVal Value As Decimal)
        Setter("ConfirmationNumber", Value)
      End Set
    End Property

    ''' <summary>
    ''' The audit fields from here through ConcurrencyId have no setter, so this class exposes them
    ''' only for reading.
    ''' </summary>
    Public Overridable ReadOnly Property AddedBy() As String Implements CALNENIX.API.DigitalContentDeliveryInfo.IDigitalContentDeliverySendLog.AddedBy
      Get
        Return CType(Getter("AddedBy"), String)
      End Get
    End Property

    Public Overridable ReadOnly Property AddedOn() As DateTime Implements CALNENIX.API.DigitalContentDeliveryInfo.IDigitalContentDeliverySendLog.AddedOn
      Get
        Return CType(Getter("AddedOn"), DateTime)
      End Get
    End Property

    Public Overridable ReadOnly Property ChangedBy() As String Implements CALNENIX.API.DigitalContentDeliveryInfo.IDigitalContentDeliverySendLog.ChangedBy
      Get
        Return CType(Getter("ChangedBy"), String)
      End Get
    End Property

    Public Overridable ReadOnly Property ChangedOn() As DateTime Implements CALNENIX.API.DigitalContentDeliveryInfo.IDigitalContentDeliverySendLog.ChangedOn
      Get
        Return CType(Getter("ChangedOn"), DateTime)
      End Get
    End Property

    ''' <summary>
    ''' Read-only Long, converted by CType like the other numeric fields.
    ''' </summary>
    Public Overridable ReadOnly Property ConcurrencyId() As Long Implements CALNENIX.API.DigitalContentDeliveryInfo.IDigitalContentDeliverySendLog.ConcurrencyId
      Get
        Return CType(Getter("ConcurrencyId"), Long)
      End Get
    End Property

    Public Overridable ReadOnly Property FileInfo() As CALNENIX.API.DigitalContentDeliveryInfo.IDigitalContentDeliverySetup Implements CALNENIX.API.DigitalContentDeliveryInfo.IDigitalContentDeliverySendLog.FileInfo
      Get
        ' The related objects from here to ProductInfo are fetched by key and cast to an
        ' interface. The cast throws InvalidCastException if the stored value does not implement
        ' it.
        Return CType(Getter("FileInfo"), CALNENIX.API.DigitalContentDeliveryInfo.IDigitalContentDeliverySetup)
      End Get
    End Property

    Public Overridable ReadOnly Property OrderInfo() As IOrderMaster Implements CALNENIX.API.DigitalContentDeliveryInfo.IDigitalContentDeliverySendLog.OrderInfo
      Get
        Return CType(Getter("OrderInfo"), IOrderMaster)
      End Get
    End Property

    Public Overridable ReadOnly Property ProductInfo() As IProduct Implements CALNENIX.API.DigitalContentDeliveryInfo.IDigitalContentDeliverySendLog.ProductInfo
      Get
        Return CType(Getter("ProductInfo"), IProduct)
      End Get
    End Property

    Public Overridable Property OrderLineNumber() As Integer Implements CALNENIX.API.DigitalContentDeliveryInfo.IDigitalContentDeliverySendLog.OrderLineNumber
      Get
        Return CType(Getter("OrderLineNumber"), Integer)
      End Get
      Set(ByVal Value As Integer)
        Setter("OrderLineNumber", Value)
      End Set
    End Property

    Public Overridable Property Status() As ICode Implements CALNENIX.API.DigitalContentDeliveryInfo.IDigitalContentDeliverySendLog.Status
      Get
        ' Status stores the full ICode object, and the StatusString setter also writes through
        ' this property.
        Return CType(Getter("Status"), ICode)
      End Get
      Set(ByVal Value As ICode)
        Setter("Status", Value)
      End Set
    End Property
    ''' <summary>
    ''' Neither Overridable nor part of the interface, so only code holding this concrete type sees
    ''' it.
    ''' </summary>
    Public Property StatusString As String
        Get
            ' The two-argument Getter with True is cast to String, so for the Status key it must
            ' return a string form instead of the ICode that the Status property reads.
            Return CType(Getter("Status", True), String)
        End Get
        Set(value As String)
            ' The current Status code must already be set: its List is indexed by the new string,
            ' the entry is converted with ToCodeObject, and the result is assigned through the
            ' Status property.
            Status = Status.List(value).ToCodeObject
        End Set
    End Property

    ''' <summary>
    ''' Shared, so callers can get descriptors without an instance. The type comes from
    ''' App.GetAPITypeForInterface, not from GetType(Me).
    ''' </summary>
    Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
        ' New Attribute(0) is a one-element array (upper bound 0) holding BindableAttribute(True).
        ' The 22 names fix the order. PropertyDescriptorCollection.Sort places named properties
        ' first in that order and then the rest by its default order. FileInfo, OrderInfo,
        ' ProductInfo and StatusString are not in the list.
        Return App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(CALNENIX.API.DigitalContentDeliveryInfo.IDigitalContentDeliverySendLog)), New Attribute(0) {New System.ComponentModel.BindableAttribute(True)}).Sort(New String() {
            "SendLogId",
            "MasterCustomerId",
            "SubCustomerId",
            "ProductId",
            "FileId",
            "FileToSend",
            "DocumentTitle",
            "FileSize",
            "BytesSent",
            "StatusDate",
            "RemoteIp",
            "StartTime",
            "EndTime",
            "OrderNumber",
            "ConfirmationNumber",
            "AddedBy",
            "AddedOn",
            "ChangedBy",
            "ChangedOn",
            "ConcurrencyId",
            "OrderLineNumber",
            "Status"})
    End Function

  End Class

End Namespace
