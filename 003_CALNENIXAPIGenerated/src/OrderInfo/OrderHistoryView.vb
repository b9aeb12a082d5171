' Presents one order-history record as a typed business object, mostly read-only, on top of
' BusinessObject. Each property reads a named field through the base Getter and converts it with a
' Visual Basic conversion function, and five of them also write back through Setter under the same
' name. The constructors only forward their arguments to the base class, so storage and row
' handling stay there. The shared PropertyDescriptors function gives data-binding consumers the
' bindable properties in a fixed column order.
Option Strict On
Option Explicit On
Imports CALNENIX.API.Core
Imports CALNENIX.API.Interfaces
Imports CALNENIX.API.OrderInfo
Imports System.ComponentModel


Namespace OrderInfo
  ''' <summary>
  ''' The Serializable mark works together with the SerializationInfo constructor below, so runtime
  ''' serialization can rebuild the object through the base class.
  ''' </summary>
  <Serializable(), System.ComponentModel.Description("Order History View")>
  Public Class OrderHistoryView
    Inherits BusinessObject
    Implements CALNENIX.API.OrderInfo.IOrderHistoryView


#Region " Constructors "

    ''' <summary>
    ''' Builds an instance with the base class's default state, with no container or row supplied.
    ''' </summary>
    Public Sub New()

      MyBase.New()

    End Sub

    ''' <summary>
    ''' Passing Nothing as the row gives the same result as calling the two-argument constructor
    ''' with Row set to Nothing.
    ''' </summary>
    Public Sub New(ByVal Container As IBusinessObjectCollection)
      MyBase.New(Container, Nothing)
    End Sub

    ''' <summary>
    ''' Container and Row reach the base class unchanged, and this class keeps no copy of either.
    ''' </summary>
    Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As DataRow)

      MyBase.New(Container, Row)

    End Sub

    ''' <summary>
    ''' Lets the base class set the object up from a schema instead of from a container.
    ''' </summary>
    Public Sub New(ByVal Schema As ISchema)

      MyBase.New(Schema)

    End Sub

    ''' <summary>
    ''' Serialization looks for this exact signature when it rebuilds an instance, so renaming or
    ''' removing it stops deserialization. Both arguments go straight to the base class.
    ''' </summary>
    Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
      MyBase.New(info, context)
    End Sub

    ''' <summary>
    ''' Overrides the base member so anything that asks for the container type gets
    ''' OrderHistoryViewList.
    ''' </summary>
    Public Overrides ReadOnly Property ContainerType() As System.Type
      Get
        Return GetType(OrderHistoryViewList)
      End Get
    End Property

#End Region

#Region " Properties "


    ''' <summary>
    ''' If Getter yields Nothing, CDate returns Date.MinValue instead of failing. If it yields
    ''' DBNull.Value, the cast throws InvalidCastException, and the same holds for every property
    ''' that follows.
    ''' </summary>
    Public Overridable ReadOnly Property OrderDate As Date Implements IOrderHistoryView.OrderDate
      Get
        Return CDate(Me.Getter("OrderDate"))
      End Get
    End Property
    ''' <summary>
    ''' CStr turns a Nothing from Getter into a Nothing string, not an empty one, so callers must
    ''' check for Nothing before using string members.
    ''' </summary>
    Public Overridable ReadOnly Property ParentProduct As String Implements IOrderHistoryView.ParentProduct
      Get
        Return CStr(Me.Getter("ParentProduct"))
      End Get
    End Property
    Public Overridable ReadOnly Property ProductCode As String Implements IOrderHistoryView.ProductCode
      Get
        Return CStr(Me.Getter("ProductCode"))
      End Get
    End Property
    Public Overridable ReadOnly Property Subsystem As String Implements IOrderHistoryView.Subsystem
      Get
        Return CStr(Me.Getter("Subsystem"))
      End Get
    End Property
    Public Overridable ReadOnly Property ShortName As String Implements IOrderHistoryView.ShortName
      Get
        Return CStr(Me.Getter("ShortName"))
      End Get
    End Property
    Public Overridable ReadOnly Property OrderNumber As String Implements IOrderHistoryView.OrderNumber
      Get
        Return CStr(Me.Getter("OrderNumber"))
      End Get
    End Property
    ''' <summary>
    ''' CDec maps Nothing to 0, so a missing line number and a real zero look the same to callers.
    ''' </summary>
    Public Overridable ReadOnly Property OrderLineNumber As Decimal Implements IOrderHistoryView.OrderLineNumber
      Get
        Return CDec(Me.Getter("OrderLineNumber"))
      End Get
    End Property
    Public Overridable ReadOnly Property ActualTotalAmount As Decimal Implements IOrderHistoryView.ActualTotalAmount
      Get
        Return CDec(Me.Getter("ActualTotalAmount"))
      End Get
    End Property
    Public Overridable ReadOnly Property OpenBalance As Decimal Implements IOrderHistoryView.OpenBalance
      Get
        Return CDec(Me.Getter("OpenBalance"))
      End Get
    End Property
    Public Overridable ReadOnly Property BalLessDefinitionReceipt As Decimal Implements IOrderHistoryView.BalLessDefinitionReceipt
      Get
        Return CDec(Me.Getter("BalLessDefinitionReceipt"))
      End Get
    End Property
    Public Overridable ReadOnly Property BillMasterCustomerId As String Implements IOrderHistoryView.BillMasterCustomerId
      Get
        Return CStr(Me.Getter("BillMasterCustomerId"))
      End Get
    End Property
    ''' <summary>
    ''' If the stored value is fractional, CInt rounds half to even: 2.5 becomes 2 and 3.5 becomes
    ''' 4. It throws OverflowException if the value falls outside the Integer range.
    ''' </summary>
    Public Overridable ReadOnly Property BillSubCustomerId As Integer Implements IOrderHistoryView.BillSubCustomerId
      Get
        Return CInt(Me.Getter("BillSubCustomerId"))
      End Get
    End Property
    Public Overridable ReadOnly Property ShipMasterCustomerId As String Implements IOrderHistoryView.ShipMasterCustomerId
      Get
        Return CStr(Me.Getter("ShipMasterCustomerId"))
      End Get
    End Property
    Public Overridable ReadOnly Property ShipSubCustomerId As Integer Implements IOrderHistoryView.ShipSubCustomerId
      Get
        Return CInt(Me.Getter("ShipSubCustomerId"))
      End Get
    End Property
    Public Overridable ReadOnly Property LineStatusDescription As String Implements IOrderHistoryView.LineStatusDescription
      Get
        Return CStr(Me.Getter("LineStatusDescription"))
      End Get
    End Property
    Public Overridable ReadOnly Property FulfillStatusDescription As String Implements IOrderHistoryView.FulfillStatusDescription
      Get
        Return CStr(Me.Getter("FulfillStatusDescription"))
      End Get
    End Property
    Public Overridable ReadOnly Property InvoiceNumber As String Implements IOrderHistoryView.InvoiceNumber
      Get
        Return CStr(Me.Getter("InvoiceNumber"))
      End Get
    End Property
    Public Overridable ReadOnly Property OrganizationId As String Implements IOrderHistoryView.OrganizationId
      Get
        Return CStr(Me.Getter("OrganizationId"))
      End Get
    End Property
    Public Overridable ReadOnly Property OrganizationUnitId As String Implements IOrderHistoryView.OrganizationUnitId
      Get
        Return CStr(Me.Getter("OrganizationUnitId"))
      End Get
    End Property
    Public Overridable ReadOnly Property FulfillStatusCode As String Implements IOrderHistoryView.FulfillStatusCode
      Get
        Return CStr(Me.Getter("FulfillStatusCode"))
      End Get
    End Property
    Public Overridable ReadOnly Property LineStatusCode As String Implements IOrderHistoryView.LineStatusCode
      Get
        Return CStr(Me.Getter("LineStatusCode"))
      End Get
    End Property
    Public Overridable ReadOnly Property OrderStatusCode As String Implements IOrderHistoryView.OrderStatusCode
      Get
        Return CStr(Me.Getter("OrderStatusCode"))
      End Get
    End Property
    ''' <summary>
    ''' Setter stores under the same key that Getter reads, so a value set here comes back from the
    ''' getter in the same form.
    ''' </summary>
    Public Overridable Property ProductId As Long Implements IOrderHistoryView.ProductId
      Get
        Return CLng(Me.Getter("ProductId"))
      End Get
      Set(ByVal Value As Long)
        Me.Setter("ProductId", Value)
      End Set
    End Property
    Public Overridable Property CycleBeginDate As Date Implements IOrderHistoryView.CycleBeginDate
      Get
        Return CDate(Me.Getter("CycleBeginDate"))
      End Get
      Set(ByVal Value As Date)
        Me.Setter("CycleBeginDate", Value)
      End Set
    End Property
    Public Overridable Property CustomerName As String Implements IOrderHistoryView.CustomerName
      Get
        Return CStr(Me.Getter("CustomerName"))
      End Get
      Set(ByVal Value As String)
        Me.Setter("CustomerName", Value)
      End Set
    End Property
    Public Overridable ReadOnly Property AdvContractID As Long Implements IOrderHistoryView.AdvContractID
      Get
        ' CLng uses the same half-to-even rounding as CInt, for example 7.5 becomes 8, and it
        ' turns Nothing into 0.
        Return CLng(Me.Getter("AdvContractID"))
      End Get
    End Property
    Public Overridable ReadOnly Property BillLabelName As String Implements IOrderHistoryView.BillLabelName
      Get
        Return CStr(Me.Getter("BillLabelName"))
      End Get
    End Property
    Public Overridable ReadOnly Property RateStructure As String Implements IOrderHistoryView.RateStructure
      Get
        Return CStr(Me.Getter("RateStructure"))
      End Get
    End Property
    Public Overridable ReadOnly Property RateCode As String Implements IOrderHistoryView.RateCode
      Get
        Return CStr(Me.Getter("RateCode"))
      End Get
    End Property
    ''' <summary>
    ''' CBool treats any nonzero number as True and parses the strings "True" and "False". Another
    ''' text value, such as "Y", throws InvalidCastException.
    ''' </summary>
    Public Overridable ReadOnly Property IsDonationFlag As Boolean Implements IOrderHistoryView.IsDonationFlag
      Get
        Return CBool(Me.Getter("IsDonationFlag"))
      End Get
    End Property
    Public Overridable ReadOnly Property IssuesArchivedFlag As Boolean Implements IOrderHistoryView.IssuesArchivedFlag
      Get
        Return CBool(Me.Getter("IssuesArchivedFlag"))
      End Get
    End Property
    ''' <summary>
    ''' ProductTypeCode can be set, but ProductTypeDescription below is read-only, so setting the
    ''' code does not change the description through this class.
    ''' </summary>
    Public Overridable Property ProductTypeCode As String Implements IOrderHistoryView.ProductTypeCode
      Get
        Return CStr(Me.Getter("ProductTypeCode"))
      End Get
      Set(ByVal Value As String)
        Me.Setter("ProductTypeCode", Value)
      End Set
    End Property
    Public Overridable ReadOnly Property ProductTypeDescription As String Implements IOrderHistoryView.ProductTypeDescription
      Get
        Return CStr(Me.Getter("ProductTypeDescription"))
      End Get
    End Property
    Public Overridable Property RecordType As String Implements IOrderHistoryView.RecordType
      Get
        Return CStr(Me.Getter("RecordType"))
      End Get
      Set(ByVal Value As String)
        Me.Setter("RecordType", Value)
      End Set
    End Property
    Public Overridable ReadOnly Property EmployerName As String Implements IOrderHistoryView.EmployerName
      Get
        Return CStr(Me.Getter("EmployerName"))
      End Get
    End Property
    Public Overridable ReadOnly Property OrderQuantity As Long Implements IOrderHistoryView.OrderQuantity
      Get
        Return CLng(Me.Getter("OrderQuantity"))
      End Get
    End Property
    Public Overridable ReadOnly Property InvoiceDate As Date Implements IOrderHistoryView.InvoiceDate
      Get
        Return CDate(Me.Getter("InvoiceDate"))
      End Get
    End Property
    Public Overridable ReadOnly Property LineBalance As Decimal Implements IOrderHistoryView.LineBalance
      Get
        Return CDec(Me.Getter("LineBalance"))
      End Get
    End Property

#End Region

#Region " Shared Methods "

    ''' <summary>
    ''' Collects the bindable property descriptors and orders them by the Names list, so bound grids
    ''' show the columns in this sequence.
    ''' </summary>
    Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection

      Dim Attributes() As System.Attribute
      Dim Props As PropertyDescriptorCollection
      ' PropertyCount has to equal the number of Names entries. If a new name is added without
      ' raising it, the assignment throws IndexOutOfRangeException, and if the count is raised
      ' without a name, the unused slot holds Nothing.
      Const PropertyCount As Integer = 38
      Dim Names(PropertyCount - 1) As String
      ' One slot is enough, because the only filter is the Bindable attribute set below.
      ReDim Attributes(0)

      Names(0) = "OrderDate"
      Names(1) = "ParentProduct"
      Names(2) = "ProductCode"
      Names(3) = "Subsystem"
      Names(4) = "ShortName"
      Names(5) = "OrderNumber"
      Names(6) = "OrderLineNumber"
      Names(7) = "ActualTotalAmount"
      Names(8) = "OpenBalance"
      Names(9) = "BalLessDefinitionReceipt"
      Names(10) = "BillMasterCustomerId"
      Names(11) = "BillSubCustomerId"
      Names(12) = "ShipMasterCustomerId"
      Names(13) = "ShipSubCustomerId"
      Names(14) = "LineStatusDescription"
      Names(15) = "FulfillStatusDescription"
      Names(16) = "InvoiceNumber"
      Names(17) = "OrganizationId"
      Names(18) = "OrganizationUnitId"
      Names(19) = "FulfillStatusCode"
      Names(20) = "LineStatusCode"
      Names(21) = "OrderStatusCode"
      Names(22) = "ProductId"
      Names(23) = "CycleBeginDate"
      Names(24) = "CustomerName"
      Names(25) = "AdvContractID"
      Names(26) = "BillLabelName"
      Names(27) = "RateStructure"
      Names(28) = "RateCode"
      Names(29) = "IsDonationFlag"
      Names(30) = "IssuesArchivedFlag"
      Names(31) = "ProductTypeCode"
      Names(32) = "ProductTypeDescription"
      Names(33) = "RecordType"
      Names(34) = "EmployerName"
      Names(35) = "OrderQuantity"
      Names(36) = "InvoiceDate"
      Names(37) = "LineBalance"
      ' Only members marked Bindable(True) pass this filter, so a property without that attribute
      ' is left out even if its name is in Names.
      Attributes(0) = New System.ComponentModel.BindableAttribute(True)


      ' The descriptors come from the concrete API type registered for IOrderHistoryView, not from
      ' this class directly, so a registered subclass that overrides these Overridable properties
      ' supplies its own descriptors.
      Props = Global.App.TypeCache.GetProperties(Global.App.GetAPITypeForInterface(GetType(IOrderHistoryView)), Attributes)

      ' PropertyDescriptorCollection.Sort puts the listed names first, in array order, then adds
      ' any other descriptors sorted by name, and returns a new collection.
      Return Props.Sort(Names)

    End Function

#End Region

  End Class
End Namespace
