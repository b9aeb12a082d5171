' Exposes one read-only record of rejected EFT payment data for an order line as a business object
' whose typed properties each read a named field through the inherited Getter and convert it with
' CType. The constructors forward straight to BusinessObject, so row binding, schema handling and
' serialization all take place in the base class. ContainerType ties each instance to
' OrderDetailEftRejectedPaymentViewList. The shared PropertyDescriptors function gives
' data-binding callers the interface's properties in a fixed column order. No property has a
' setter, so this class itself never writes a value.
Imports System.ComponentModel
Imports System.Runtime.ConstrainedExecution
Imports CALNENIX.API.Interfaces
Imports CALNENIX.API.Generated.OrderInfo.GeneratedHelpers
Imports System.Runtime.Serialization
Imports CALNENIX.Shared
Imports CALNENIX.API.Core



Namespace OrderInfo
''' <summary>
'''   Order Detail Eft Rejected Pymt View
''' </summary>
<Serializable>
<DescriptionAttribute("Order Detail Eft Rejected Pymt View")>
Public Class OrderDetailEftRejectedPaymentView
  Inherits BusinessObject
  Implements API.OrderInfo.IOrderDetailEftRejectedPaymentView
#Region "Constructors"
  Public Sub New()
    MyBase.New()
  End Sub

  ''' <summary>
  ''' Passes Nothing as the row, so the instance belongs to Container but starts with no backing
  ''' DataRow.
  ''' </summary>
  Public Sub New(ByVal Container As IBusinessObjectCollection)
    MyBase.New(Container, Nothing)
  End Sub

  ''' <summary>
  ''' Binds the instance to an existing DataRow inside Container; the properties below read their
  ''' values by field name through this base-class state.
  ''' </summary>
  Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As DataRow)
    MyBase.new(Container, Row)
  End Sub

  Public Sub New(ByVal Schema As ISchema)
    MyBase.New(Schema)
  End Sub

  ''' <summary>
  ''' Deserialization constructor; the formatter calls this signature to rebuild instances of the
  ''' Serializable class.
  ''' </summary>
  Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
    MyBase.new(info, context)
  End Sub

#End Region

#Region "Properties"
   ''' <summary>
   ''' Reports OrderDetailEftRejectedPaymentViewList as the collection type that holds objects of
   ''' this class.
   ''' </summary>
   Public overrides ReadOnly Property ContainerType() As Type
    Get
      ContainerType = GetType(OrderDetailEftRejectedPaymentViewList)
    End Get
  End Property
#End Region

#Region "Methods"
    ''' <summary>
    ''' Each property below reads its field by name through Getter and converts it with CType; if
    ''' Getter yields Nothing, the Long, Integer and DateTime properties return 0 or
    ''' DateTime.MinValue, while the String ones return Nothing.
    ''' </summary>
    Public Overridable ReadOnly Property OrderDetailEftRejectedPymtId() As Long Implements API.OrderInfo.IOrderDetailEftRejectedPaymentView.OrderDetailEftRejectedPymtId
        Get
            OrderDetailEftRejectedPymtId = _
              CType(Getter("OrderDetailEftRejectedPymtId"), Long)
        End Get
    End Property


    Public Overridable ReadOnly Property OrderNumber() As String Implements API.OrderInfo.IOrderDetailEftRejectedPaymentView.OrderNumber
        Get
            OrderNumber = _
              CType(Getter("OrderNumber"), String)
        End Get
    End Property


    Public Overridable ReadOnly Property OrderLineNumber() As Integer Implements API.OrderInfo.IOrderDetailEftRejectedPaymentView.OrderLineNumber
        Get
            OrderLineNumber = _
              CType(Getter("OrderLineNumber"), Integer)
        End Get
    End Property


    Public Overridable ReadOnly Property Description() As String Implements API.OrderInfo.IOrderDetailEftRejectedPaymentView.Description
        Get
            Description = _
              CType(Getter("Description"), String)
        End Get
    End Property


    Public Overridable ReadOnly Property DueDate() As DateTime Implements API.OrderInfo.IOrderDetailEftRejectedPaymentView.DueDate
        Get
            DueDate = _
              CType(Getter("DueDate"), DateTime)
        End Get
    End Property


    ''' <summary>
    ''' DueAmount is returned as a String, so callers that need arithmetic on it must parse it
    ''' themselves.
    ''' </summary>
    Public Overridable ReadOnly Property DueAmount() As String Implements API.OrderInfo.IOrderDetailEftRejectedPaymentView.DueAmount
        Get
            DueAmount = _
              CType(Getter("DueAmount"), String)
        End Get
    End Property


    Public Overridable ReadOnly Property AccountDescription() As String Implements API.OrderInfo.IOrderDetailEftRejectedPaymentView.AccountDescription
        Get
            AccountDescription = _
              CType(Getter("AccountDescription"), String)
        End Get
    End Property


    Public Overridable ReadOnly Property RejectedPymtCollectionAttempts() As Integer Implements API.OrderInfo.IOrderDetailEftRejectedPaymentView.RejectedPymtCollectionAttempts
        Get
            RejectedPymtCollectionAttempts = _
              CType(Getter("RejectedPymtCollectionAttempts"), Integer)
        End Get
    End Property


    Public Overridable ReadOnly Property Collected() As String Implements API.OrderInfo.IOrderDetailEftRejectedPaymentView.Collected
        Get
            Collected = _
              CType(Getter("Collected"), String)
        End Get
    End Property


    Public Overridable ReadOnly Property BillMasterCustomerId() As String Implements API.OrderInfo.IOrderDetailEftRejectedPaymentView.BillMasterCustomerId
        Get
            BillMasterCustomerId = _
              CType(Getter("BillMasterCustomerId"), String)
        End Get
    End Property


    Public Overridable ReadOnly Property BillSubCustomerId() As Integer Implements API.OrderInfo.IOrderDetailEftRejectedPaymentView.BillSubCustomerId
        Get
            BillSubCustomerId = _
              CType(Getter("BillSubCustomerId"), Integer)
        End Get
    End Property


    Public Overridable ReadOnly Property Subsystem() As String Implements API.OrderInfo.IOrderDetailEftRejectedPaymentView.Subsystem
        Get
            Subsystem = _
              CType(Getter("Subsystem"), String)
        End Get
    End Property


    ''' <summary>
    ''' Unlike the other properties, this one returns a related details object cast to the
    ''' interface, and it is the one interface property left out of the ordered path list in
    ''' PropertyDescriptors.
    ''' </summary>
    Public Overridable ReadOnly Property OrderDetailRejectedPaymentDetails() As API.OrderInfo.IOrderDetailEftRejectedPaymentDetails Implements API.OrderInfo.IOrderDetailEftRejectedPaymentView.OrderDetailRejectedPaymentDetails
        Get
            OrderDetailRejectedPaymentDetails = CType(Getter("OrderDetailRejectedPaymentDetails"), API.OrderInfo.IOrderDetailEftRejectedPaymentDetails)


        End Get
    End Property

    ''' <summary>
    ''' Shadows hides any PropertyDescriptors member inherited from BusinessObject for calls made
    ''' through this class.
    ''' </summary>
    Public Shared Shadows Function PropertyDescriptors() As PropertyDescriptorCollection
    Dim attributes() As Attribute
    Dim paths() As String
        ReDim attributes(0)
        ' ReDim with upper bound 11 creates 12 slots, one for each of the scalar properties
        ' assigned to paths(0) through paths(11).
        ReDim paths(11)
        paths(0) = "OrderDetailEftRejectedPymtId"
        paths(1) = "OrderNumber"
        paths(2) = "OrderLineNumber"
        paths(3) = "Description"
        paths(4) = "DueDate"
        paths(5) = "DueAmount"
        paths(6) = "AccountDescription"
        paths(7) = "RejectedPymtCollectionAttempts"
        paths(8) = "Collected"
        paths(9) = "BillMasterCustomerId"
        paths(10) = "BillSubCustomerId"
        paths(11) = "Subsystem"
        ' The single attribute passed to TypeCache.GetProperties is Bindable(True).
        attributes(0) = New BindableAttribute(True)
        Dim col As PropertyDescriptorCollection
        ' Properties are looked up on the API type mapped from the interface, not on this class
        ' directly.
        col = App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(API.OrderInfo.IOrderDetailEftRejectedPaymentView)), attributes)
        ' Sort places the twelve named descriptors first, in the order of paths, so bound views
        ' show columns in that order; any property not named, such as the details property,
        ' follows after them.
        Return col.Sort(paths)
    End Function
#End Region

End Class
End Namespace
