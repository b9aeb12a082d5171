' Exposes one record of order advertising AR detail data as a read-only, data-bindable business
' object, with each interface property fetching its value by column name through the inherited
' Getter and casting it to its declared type. None of these properties writes, so all state lives
' in and is managed by CALNENIX.API.Core.BusinessObject. Instances are created empty, from a
' container with or without a DataRow, from a schema, or during deserialization, and every
' constructor simply forwards to the base. ContainerType links the object to its generated list
' class. The shared PropertyDescriptors function hands binding consumers the Bindable properties
' in a fixed order.
Imports System.ComponentModel
Imports System.Runtime.Serialization
Imports CALNENIX.API.CustomerInfo
Imports CALNENIX.API.ProductInfo
Imports CALNENIX.Shared
Imports CALNENIX.API.Core
Imports CALNENIX.API.Interfaces

Namespace OrderInfo
    ''' <summary>
    ''' Serializable pairs with the SerializationInfo constructor below, and the Description text is
    ''' what component-model tools show for this type.
    ''' </summary>
    <Serializable()> _
    <Description("Order Advertising AR Detail View")> _
    Public Class OrderAdvertisingARDetailView
      Inherits CALNENIX.API.Core.BusinessObject
      Implements CALNENIX.API.OrderInfo.IOrderAdvertisingARDetailView

      ''' <summary>
      ''' Nothing is set up here, so any defaults come entirely from the base constructor.
      ''' </summary>
      Public Sub New()
        MyBase.New()
      End Sub

      ''' <summary>
      ''' Passes Nothing as the row, so this overload behaves exactly like calling the two-argument
      ''' overload with a Nothing row.
      ''' </summary>
      Public Sub New(ByVal Container As IBusinessObjectCollection)
        MyBase.New(Container, Nothing)
      End Sub

      ''' <summary>
      ''' Both arguments go straight to the base without any checks, so any container or row
      ''' validation is left to BusinessObject.
      ''' </summary>
      Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As DataRow)
        MyBase.New(Container, Row)
      End Sub

      ''' <summary>
      ''' Builds the object from a schema alone, with no container or row supplied by this class.
      ''' </summary>
      Public Sub New(ByVal Schema As ISchema)
        MyBase.New(Schema)
      End Sub

      ''' <summary>
      ''' Deserialization constructor; restoring state from the serialized data is delegated wholly
      ''' to the base class.
      ''' </summary>
      Public Sub New(info As SerializationInfo, context As StreamingContext)
        MyBase.New(info, context)
      End Sub

      Public Overrides ReadOnly Property ContainerType() As System.Type
        Get
          ' Names the concrete generated list type rather than an interface, so it must be updated
          ' if that list class is renamed or moved.
          Return GetType(CALNENIX.API.Generated.OrderInfo.OrderAdvertisingARDetailViewList)
        End Get
      End Property

         ''' <summary>
         ''' Every property below follows the same pattern: Getter is called with the exact column
         ''' name and the result goes through CType. For value types such as Long, a Nothing result
         ''' becomes the type's default (0 here). A value that cannot convert to the type raises
         ''' InvalidCastException at read time.
         ''' </summary>
         <Bindable(True)> _
      Public Overridable ReadOnly Property AdvertisingContractId() As Long Implements CALNENIX.API.OrderInfo.IOrderAdvertisingARDetailView.AdvertisingContractId
        Get
          Return CType(Getter("AdvertisingContractId"), Long)
        End Get
      End Property

         <Bindable(True)> _
      Public Overridable ReadOnly Property OrderNumber() As String Implements CALNENIX.API.OrderInfo.IOrderAdvertisingARDetailView.OrderNumber
        Get
          Return CType(Getter("OrderNumber"), String)
        End Get
      End Property

         ''' <summary>
         ''' Declared as Decimal rather than an integer type, so a fractional line number from the
         ''' source is returned unchanged.
         ''' </summary>
         <Bindable(True)> _
      Public Overridable ReadOnly Property OrderLineNumber() As Decimal Implements CALNENIX.API.OrderInfo.IOrderAdvertisingARDetailView.OrderLineNumber
        Get
          Return CType(Getter("OrderLineNumber"), Decimal)
        End Get
      End Property

         <Bindable(True)> _
      Public Overridable ReadOnly Property ProductId() As Long Implements CALNENIX.API.OrderInfo.IOrderAdvertisingARDetailView.ProductId
        Get
          Return CType(Getter("ProductId"), Long)
        End Get
      End Property

         ''' <summary>
         ''' OrganizationId and OrganizationUnitId are read as strings, and a Nothing result stays
         ''' Nothing instead of becoming an empty string.
         ''' </summary>
         <Bindable(True)> _
      Public Overridable ReadOnly Property OrganizationId() As String Implements CALNENIX.API.OrderInfo.IOrderAdvertisingARDetailView.OrganizationId
        Get
          Return CType(Getter("OrganizationId"), String)
        End Get
      End Property

         <Bindable(True)> _
      Public Overridable ReadOnly Property OrganizationUnitId() As String Implements CALNENIX.API.OrderInfo.IOrderAdvertisingARDetailView.OrganizationUnitId
        Get
          Return CType(Getter("OrganizationUnitId"), String)
        End Get
      End Property

         <Bindable(True)> _
      Public Overridable ReadOnly Property ParentProduct() As String Implements CALNENIX.API.OrderInfo.IOrderAdvertisingARDetailView.ParentProduct
        Get
          Return CType(Getter("ParentProduct"), String)
        End Get
      End Property

         <Bindable(True)> _
      Public Overridable ReadOnly Property ProductCode() As String Implements CALNENIX.API.OrderInfo.IOrderAdvertisingARDetailView.ProductCode
        Get
          Return CType(Getter("ProductCode"), String)
        End Get
      End Property

         <Bindable(True)> _
      Public Overridable ReadOnly Property InvoiceNumber() As String Implements CALNENIX.API.OrderInfo.IOrderAdvertisingARDetailView.InvoiceNumber
        Get
          Return CType(Getter("InvoiceNumber"), String)
        End Get
      End Property

         ''' <summary>
         ''' For Date properties, a Nothing result from Getter becomes the default Date of 1/1/0001
         ''' midnight rather than raising an error. Callers cannot tell that default apart from a
         ''' stored value without further checks.
         ''' </summary>
         <Bindable(True)> _
      Public Overridable ReadOnly Property InvoiceDate() As Date Implements CALNENIX.API.OrderInfo.IOrderAdvertisingARDetailView.InvoiceDate
        Get
          Return CType(Getter("InvoiceDate"), Date)
        End Get
      End Property

         <Bindable(True)> _
      Public Overridable ReadOnly Property DueDate() As Date Implements CALNENIX.API.OrderInfo.IOrderAdvertisingARDetailView.DueDate
        Get
          Return CType(Getter("DueDate"), Date)
        End Get
      End Property

         <Bindable(True)> _
      Public Overridable ReadOnly Property PayPriority() As Decimal Implements CALNENIX.API.OrderInfo.IOrderAdvertisingARDetailView.PayPriority
        Get
          Return CType(Getter("PayPriority"), Decimal)
        End Get
      End Property

         ''' <summary>
         ''' The cast to ICode succeeds only if the stored object implements that interface.
         ''' Otherwise reading the property throws InvalidCastException.
         ''' </summary>
         <Bindable(True)> _
      Public Overridable ReadOnly Property LineStatusCode() As CALNENIX.API.Core.ICode Implements CALNENIX.API.OrderInfo.IOrderAdvertisingARDetailView.LineStatusCode
        Get
          Return CType(Getter("LineStatusCode"), CALNENIX.API.Core.ICode)
        End Get
      End Property

         ''' <summary>
         ''' Reads the same LineStatusCode column through the two-argument Getter overload with True
         ''' and casts the result to String. It is neither Overridable nor part of the interface, so
         ''' it is reachable only through the concrete class. It is also not named in the
         ''' PropertyDescriptors sort list.
         ''' </summary>
         <Bindable(True)> _
      Public ReadOnly Property LineStatusCodeString() As String
        Get
          Return CType(Getter("LineStatusCode", True), String)
        End Get
      End Property

         <Bindable(True)> _
      Public Overridable ReadOnly Property FulfillStatusCode() As CALNENIX.API.Core.ICode Implements CALNENIX.API.OrderInfo.IOrderAdvertisingARDetailView.FulfillStatusCode
        Get
          Return CType(Getter("FulfillStatusCode"), CALNENIX.API.Core.ICode)
        End Get
      End Property

         ''' <summary>
         ''' Mirrors LineStatusCodeString for the fulfill status column, with the same restrictions:
         ''' not Overridable, not on the interface and not in the sort list.
         ''' </summary>
         <Bindable(True)> _
      Public ReadOnly Property FulfillStatusCodeString() As String
        Get
          Return CType(Getter("FulfillStatusCode", True), String)
        End Get
      End Property

         <Bindable(True)> _
      Public Overridable ReadOnly Property OrderQuantity() As Long Implements CALNENIX.API.OrderInfo.IOrderAdvertisingARDetailView.OrderQuantity
        Get
          Return CType(Getter("OrderQuantity"), Long)
        End Get
      End Property

         <Bindable(True)> _
      Public Overridable ReadOnly Property Description() As String Implements CALNENIX.API.OrderInfo.IOrderAdvertisingARDetailView.Description
        Get
          Return CType(Getter("Description"), String)
        End Get
      End Property

         <Bindable(True)> _
      Public Overridable ReadOnly Property CycleBeginDate() As Date Implements CALNENIX.API.OrderInfo.IOrderAdvertisingARDetailView.CycleBeginDate
        Get
          Return CType(Getter("CycleBeginDate"), Date)
        End Get
      End Property

         <Bindable(True)> _
      Public Overridable ReadOnly Property CycleEndDate() As Date Implements CALNENIX.API.OrderInfo.IOrderAdvertisingARDetailView.CycleEndDate
        Get
          Return CType(Getter("CycleEndDate"), Date)
        End Get
      End Property

         ''' <summary>
         ''' The pricing properties from BaseUnitPrice through BaseTotalAmount are each read
         ''' independently from their own columns. No total is recomputed here, so BaseTotalAmount
         ''' is whatever the source row holds.
         ''' </summary>
         <Bindable(True)> _
      Public Overridable ReadOnly Property BaseUnitPrice() As Decimal Implements CALNENIX.API.OrderInfo.IOrderAdvertisingARDetailView.BaseUnitPrice
        Get
          Return CType(Getter("BaseUnitPrice"), Decimal)
        End Get
      End Property

         <Bindable(True)> _
      Public Overridable ReadOnly Property AgencyUnitDiscount() As Decimal Implements CALNENIX.API.OrderInfo.IOrderAdvertisingARDetailView.AgencyUnitDiscount
        Get
          Return CType(Getter("AgencyUnitDiscount"), Decimal)
        End Get
      End Property

         <Bindable(True)> _
      Public Overridable ReadOnly Property BaseUnitDiscount() As Decimal Implements CALNENIX.API.OrderInfo.IOrderAdvertisingARDetailView.BaseUnitDiscount
        Get
          Return CType(Getter("BaseUnitDiscount"), Decimal)
        End Get
      End Property

         <Bindable(True)> _
      Public Overridable ReadOnly Property BaseCouponAmount() As Decimal Implements CALNENIX.API.OrderInfo.IOrderAdvertisingARDetailView.BaseCouponAmount
        Get
          Return CType(Getter("BaseCouponAmount"), Decimal)
        End Get
      End Property

         <Bindable(True)> _
      Public Overridable ReadOnly Property BaseAdjustment() As Decimal Implements CALNENIX.API.OrderInfo.IOrderAdvertisingARDetailView.BaseAdjustment
        Get
          Return CType(Getter("BaseAdjustment"), Decimal)
        End Get
      End Property

         <Bindable(True)> _
      Public Overridable ReadOnly Property BaseTotalAmount() As Decimal Implements CALNENIX.API.OrderInfo.IOrderAdvertisingARDetailView.BaseTotalAmount
        Get
          Return CType(Getter("BaseTotalAmount"), Decimal)
        End Get
      End Property

         ''' <summary>
         ''' The agency customer is identified by a String master id paired with an Integer sub id,
         ''' and a Nothing sub id reads as 0.
         ''' </summary>
         <Bindable(True)> _
      Public Overridable ReadOnly Property AdvertisingAgencyMasterCustomerId() As String Implements CALNENIX.API.OrderInfo.IOrderAdvertisingARDetailView.AdvertisingAgencyMasterCustomerId
        Get
          Return CType(Getter("AdvertisingAgencyMasterCustomerId"), String)
        End Get
      End Property

         <Bindable(True)> _
      Public Overridable ReadOnly Property AdvertisingAgencySubCustomerId() As Integer Implements CALNENIX.API.OrderInfo.IOrderAdvertisingARDetailView.AdvertisingAgencySubCustomerId
        Get
          Return CType(Getter("AdvertisingAgencySubCustomerId"), Integer)
        End Get
      End Property

         <Bindable(True)> _
      Public Overridable ReadOnly Property IssueDate() As Date Implements CALNENIX.API.OrderInfo.IOrderAdvertisingARDetailView.IssueDate
        Get
          Return CType(Getter("IssueDate"), Date)
        End Get
      End Property

         <Bindable(True)> _
      Public Overridable ReadOnly Property IssueDescription() As String Implements CALNENIX.API.OrderInfo.IOrderAdvertisingARDetailView.IssueDescription
        Get
          Return CType(Getter("IssueDescription"), String)
        End Get
      End Property

         <Bindable(True)> _
      Public Overridable ReadOnly Property AdDate() As Date Implements CALNENIX.API.OrderInfo.IOrderAdvertisingARDetailView.AdDate
        Get
          Return CType(Getter("AdDate"), Date)
        End Get
      End Property

         ''' <summary>
         ''' Exposed as a String, so any numeric fee value reaches callers as text and needs parsing
         ''' before arithmetic.
         ''' </summary>
         <Bindable(True)> _
      Public Overridable ReadOnly Property TaxShipCancelFee() As String Implements CALNENIX.API.OrderInfo.IOrderAdvertisingARDetailView.TaxShipCancelFee
        Get
          Return CType(Getter("TaxShipCancelFee"), String)
        End Get
      End Property

         <Bindable(True)> _
      Public Overridable ReadOnly Property BasePaidAmount() As Decimal Implements CALNENIX.API.OrderInfo.IOrderAdvertisingARDetailView.BasePaidAmount
        Get
          Return CType(Getter("BasePaidAmount"), Decimal)
        End Get
      End Property

         ''' <summary>
         ''' A Nothing result becomes False, so a missing flag cannot be told apart from an explicit
         ''' False.
         ''' </summary>
         <Bindable(True)> _
      Public Overridable ReadOnly Property MasterProductFlag() As Boolean Implements CALNENIX.API.OrderInfo.IOrderAdvertisingARDetailView.MasterProductFlag
        Get
          Return CType(Getter("MasterProductFlag"), Boolean)
        End Get
      End Property

         ''' <summary>
         ''' Both balance properties are declared as String, unlike the Decimal amounts above.
         ''' Sorting or summing them requires conversion by the caller.
         ''' </summary>
         <Bindable(True)> _
      Public Overridable ReadOnly Property UninvoicedBaseBalance() As String Implements CALNENIX.API.OrderInfo.IOrderAdvertisingARDetailView.UninvoicedBaseBalance
        Get
          Return CType(Getter("UninvoicedBaseBalance"), String)
        End Get
      End Property

         <Bindable(True)> _
      Public Overridable ReadOnly Property InvoicedBaseBalance() As String Implements CALNENIX.API.OrderInfo.IOrderAdvertisingARDetailView.InvoicedBaseBalance
        Get
          Return CType(Getter("InvoicedBaseBalance"), String)
        End Get
      End Property

         ''' <summary>
         ''' Returns the related product as an IProduct interface. The related object is obtained
         ''' through the same Getter path as the scalar columns.
         ''' </summary>
         <Bindable(True)> _
      Public Overridable ReadOnly Property ProductInfo() As CALNENIX.API.ProductInfo.IProduct Implements CALNENIX.API.OrderInfo.IOrderAdvertisingARDetailView.ProductInfo
        Get
          Return CType(Getter("ProductInfo"), CALNENIX.API.ProductInfo.IProduct)
        End Get
      End Property

         ''' <summary>
         ''' Returns the agency as an ICustomer, cast the same way as ProductInfo, and fails with
         ''' InvalidCastException if the stored object does not implement ICustomer.
         ''' </summary>
         <Bindable(True)> _
      Public Overridable ReadOnly Property AdvertisingAgencyCustomerInfo() As CALNENIX.API.CustomerInfo.ICustomer Implements CALNENIX.API.OrderInfo.IOrderAdvertisingARDetailView.AdvertisingAgencyCustomerInfo
        Get
          Return CType(Getter("AdvertisingAgencyCustomerInfo"), CALNENIX.API.CustomerInfo.ICustomer)
        End Get
      End Property

         ''' <summary>
         ''' Shared, so it can be called without an instance. It returns the descriptors of the API
         ''' type registered for the interface, not necessarily of this class, filtered to
         ''' Bindable(True) properties and put into display order.
         ''' </summary>
         Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
        ' This one-element array acts as a filter. Only properties carrying
        ' BindableAttribute(True) are returned, so a new property must carry that attribute to
        ' appear.
        Dim attributes(0) As Attribute
        attributes(0) = New ComponentModel.BindableAttribute(True)
        ' The type is resolved at run time from the interface through the application's type map,
        ' and its properties are read through TypeCache.
        Dim pdc As System.ComponentModel.PropertyDescriptorCollection = [Global].App.TypeCache.GetProperties([Global].App.GetAPITypeForInterface(GetType(CALNENIX.API.OrderInfo.IOrderAdvertisingARDetailView)), attributes)
        ' VB arrays are declared by upper bound, so sort(33) holds 34 names, indices 0 through 33.
        ' Adding a property to the ordering means raising this bound and appending an assignment.
        Dim sort(33) As String
        sort(0) = "AdvertisingContractId"
        sort(1) = "OrderNumber"
        sort(2) = "OrderLineNumber"
        sort(3) = "ProductId"
        sort(4) = "OrganizationId"
        sort(5) = "OrganizationUnitId"
        sort(6) = "ParentProduct"
        sort(7) = "ProductCode"
        sort(8) = "InvoiceNumber"
        sort(9) = "InvoiceDate"
        sort(10) = "DueDate"
        sort(11) = "PayPriority"
        sort(12) = "LineStatusCode"
        sort(13) = "FulfillStatusCode"
        sort(14) = "OrderQuantity"
        sort(15) = "Description"
        sort(16) = "CycleBeginDate"
        sort(17) = "CycleEndDate"
        sort(18) = "BaseUnitPrice"
        sort(19) = "AgencyUnitDiscount"
        sort(20) = "BaseUnitDiscount"
        sort(21) = "BaseCouponAmount"
        sort(22) = "BaseAdjustment"
        sort(23) = "BaseTotalAmount"
        sort(24) = "AdvertisingAgencyMasterCustomerId"
        sort(25) = "AdvertisingAgencySubCustomerId"
        sort(26) = "IssueDate"
        sort(27) = "IssueDescription"
        sort(28) = "AdDate"
        sort(29) = "TaxShipCancelFee"
        sort(30) = "BasePaidAmount"
        sort(31) = "MasterProductFlag"
        sort(32) = "UninvoicedBaseBalance"
        sort(33) = "InvoicedBaseBalance"
        ' PropertyDescriptorCollection.Sort returns a new collection with the named properties
        ' first, in array order, followed by the rest in the default order. Any Bindable property
        ' left out of the list, such as the two status-code string properties if the resolved type
        ' exposes them, therefore comes after InvoicedBaseBalance.
        Return pdc.Sort(sort)
      End Function

    End Class

End Namespace
