Imports System.ComponentModel
Imports System.Runtime.Serialization

Namespace CustomerInfo
  ''' <summary>
  ''' Customer Coupon View
  ''' </summary>
  <Description("Customer Coupon View")>
  <Serializable>
  Public Class CustomerCouponView
    Inherits Core.BusinessObject
    Implements API.CustomerInfo.ICustomerCouponView

    ''' <summary>Creates an instance of the CustomerCouponView class</summary>
    Public Sub New()
      MyBase.New()
    End Sub

    ''' <summary>Creates an instance of the CustomerCouponView class</summary>
    ''' <param name="Container">A reference to the collection containing this new business object</param>
    Public Sub New(container As Core.IBusinessObjectCollection)
      ' No data row is given, so the object starts without values loaded from the view.
      MyBase.New(container, Nothing)
    End Sub

    ''' <summary>
    ''' Creates an instance of the CustomerCouponView class. 
    ''' Note that this constructor expects a DataRow object
    ''' containing specific columns.
    ''' </summary>
    ''' <param name="Container">A reference to the collection containing this new business object</param>
    ''' <param name="row">A DataRow object containing the column information needed to initialize the object</param>
    Public Sub New(container As Core.IBusinessObjectCollection, row As System.Data.DataRow)
      MyBase.New(container, row)
    End Sub

    ''' <summary>
    ''' Creates an instance of a CustomerCouponView business object and initializes
    ''' the object using the schema and values that exist in the specified
    ''' ISchema object.
    ''' </summary>
    ''' <param name="Schema">A reference to the herited ISchema object that maintains the schema/data for this new object</param>
    Public Sub New(Schema As Core.ISchema)
      MyBase.New(Schema)
    End Sub

    ''' <summary>
    ''' For internal use only. This constructor is used by the .NET serialization
    ''' framework during deserialization, which occurs during remote web service 
    ''' calls that include this object as a parameter or return value.
    ''' </summary>
    Public Sub New(info As SerializationInfo, context As StreamingContext)
      MyBase.New(info, context)
    End Sub

    ''' <summary>
    ''' This method must be overridden in each class to specify the type of the 
    ''' collection that contains this object.
    ''' </summary>
    Public Overrides ReadOnly Property ContainerType As Type
      Get
        ' This is a fixed concrete type, unlike the list, which looks its item type up through
        ' App.
        Return GetType(API.Generated.CustomerInfo.CustomerCouponViewList)
      End Get
    End Property

    ''' <summary>
    ''' The coupon code.
    ''' </summary>
    Public Overridable ReadOnly Property CouponCode As String Implements API.CustomerInfo.ICustomerCouponView.CouponCode
      Get
        Return DirectCast(Getter("CouponCode"), String)
      End Get
    End Property

    ''' <summary>
    ''' The coupon's description.
    ''' </summary>
    Public Overridable ReadOnly Property Description As String Implements API.CustomerInfo.ICustomerCouponView.Description
      Get
        Return DirectCast(Getter("Description"), String)
      End Get
    End Property

    ''' <summary>
    ''' The coupon's status.
    ''' </summary>
    Public Overridable ReadOnly Property Status As String Implements API.CustomerInfo.ICustomerCouponView.Status
      Get
        Return DirectCast(Getter("Status"), String)
      End Get
    End Property

    ''' <summary>
    ''' The coupon's amount.
    ''' </summary>
    Public Overridable ReadOnly Property Amount As String Implements API.CustomerInfo.ICustomerCouponView.Amount
      Get
        Return DirectCast(Getter("Amount"), String)
      End Get
    End Property

    ''' <summary>
    ''' The coupon's percent.
    ''' </summary>
    Public Overridable ReadOnly Property Percentage As String Implements API.CustomerInfo.ICustomerCouponView.Percentage
      Get
        Return DirectCast(Getter("Percentage"), String)
      End Get
    End Property

    ''' <summary>
    ''' The instructions.
    ''' </summary>
    Public Overridable ReadOnly Property Instructions As String Implements API.CustomerInfo.ICustomerCouponView.Instructions
      Get
        Return DirectCast(Getter("Instructions"), String)
      End Get
    End Property

    ''' <summary>
    ''' The Coupon Scope Rule code.
    ''' </summary>
    Public Overridable ReadOnly Property CouponScopeRuleCode As API.Core.ICode Implements API.CustomerInfo.ICustomerCouponView.CouponScopeRuleCode
      Get
        Return DirectCast(Getter("CouponScopeRuleCode"), API.Core.ICode)
      End Get
    End Property

    ''' <summary>
    ''' The Coupon Scope Rule code.
    ''' </summary>
    ReadOnly Property CouponScopeRuleCodeString As String
      Get
        ' Passing True returns the raw code string instead of the ICode object. This property and
        ' ProductTypeString are not in the interface, are not Overridable and are missing from the
        ' sort list below.
        Return DirectCast(Getter("CouponScopeRuleCode", True), String)
      End Get
    End Property

    ''' <summary>
    ''' The Subsystem.
    ''' </summary>
    Public Overridable ReadOnly Property Subsystem As String Implements API.CustomerInfo.ICustomerCouponView.Subsystem
      Get
        Return DirectCast(Getter("Subsystem"), String)
      End Get
    End Property

    ''' <summary>
    ''' The parent Product.
    ''' </summary>
    Public Overridable ReadOnly Property ParentProduct As String Implements API.CustomerInfo.ICustomerCouponView.ParentProduct
      Get
        Return DirectCast(Getter("ParentProduct"), String)
      End Get
    End Property

    ''' <summary>
    ''' The Product Code.
    ''' </summary>
    Public Overridable ReadOnly Property ProductCode As String Implements API.CustomerInfo.ICustomerCouponView.ProductCode
      Get
        Return DirectCast(Getter("ProductCode"), String)
      End Get
    End Property

    ''' <summary>
    ''' The Product Type code.
    ''' </summary>
    Public Overridable ReadOnly Property ProductType As API.Core.ICode Implements API.CustomerInfo.ICustomerCouponView.ProductType
      Get
        Return DirectCast(Getter("ProductType"), API.Core.ICode)
      End Get
    End Property

    ''' <summary>
    ''' The Product Type code.
    ''' </summary>
    ReadOnly Property ProductTypeString As String
      Get
        Return DirectCast(Getter("ProductType", True), String)
      End Get
    End Property

    ''' <summary>
    ''' The master customer ID.
    ''' </summary>
    Public Overridable ReadOnly Property MasterCustomerId As String Implements API.CustomerInfo.ICustomerCouponView.MasterCustomerId
      Get
        Return DirectCast(Getter("MasterCustomerId"), String)
      End Get
    End Property

    ''' <summary>
    ''' The sub customer ID.
    ''' </summary>
    Public Overridable ReadOnly Property SubCustomerId As Integer Implements API.CustomerInfo.ICustomerCouponView.SubCustomerId
      Get
        ' DirectCast needs a boxed Integer here. A value boxed as Short, Long or Decimal throws an
        ' InvalidCastException instead of converting.
        Return DirectCast(Getter("SubCustomerId"), Integer)
      End Get
    End Property

    ''' <summary>
    ''' The target Order Number.
    ''' </summary>
    Public Overridable ReadOnly Property TargetOrderNumber As String Implements API.CustomerInfo.ICustomerCouponView.TargetOrderNumber
      Get
        Return DirectCast(Getter("TargetOrderNumber"), String)
      End Get
    End Property

    ''' <summary>
    ''' The target Line Number.
    ''' </summary>
    Public Overridable ReadOnly Property TargetLineNumber As String Implements API.CustomerInfo.ICustomerCouponView.TargetLineNumber
      Get
        Return DirectCast(Getter("TargetLineNumber"), String)
      End Get
    End Property

    ''' <summary>
    ''' The coupon's expiration date.
    ''' </summary>
    Public Overridable ReadOnly Property ExpirationDate As Date Implements API.CustomerInfo.ICustomerCouponView.ExpirationDate
      Get
        ' As with SubCustomerId, the stored value must be boxed as Date for the cast to succeed.
        Return DirectCast(Getter("ExpirationDate"), Date)
      End Get
    End Property

    ''' <summary>
    ''' This method (which is always shared and always called PropertyDescriptors) returns
    ''' the PropertyDescriptorCollection for the class.  This is normally called by the
    ''' class that utilizes the PropertyDescriptors.  Classes do NOT ordinarily implement
    ''' an interface that declares this method (as the method is shared).  If the class
    ''' utilizes PropertyDescriptors, it must declare this method with NO parameters.
    ''' </summary>
    Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection
      Dim list As String()
      ' ReDim list(15) gives sixteen slots, 0 through 15, one for each schema property. Adding a
      ' property means raising this bound and adding an entry.
      ReDim list(15)

      ' This order sets the column order on bound screens. It differs from the schema order, for
      ' example placing the scope rule after Instructions.
      list(0) = "CouponCode"
      list(1) = "Description"
      list(2) = "Status"
      list(3) = "Amount"
      list(4) = "Percentage"
      list(5) = "Instructions"
      list(6) = "CouponScopeRuleCode"
      list(7) = "Subsystem"
      list(8) = "ParentProduct"
      list(9) = "ProductCode"
      list(10) = "ProductType"
      list(11) = "MasterCustomerId"
      list(12) = "SubCustomerId"
      list(13) = "TargetOrderNumber"
      list(14) = "TargetLineNumber"
      list(15) = "ExpirationDate"


      ' Only properties that carry BindableAttribute(True) are returned.
      Dim att(0) As Attribute
      att(0) = New BindableAttribute(True)

      Dim coll As PropertyDescriptorCollection

      coll = APP.TypeCache.GetProperties(APP.GetAPITypeForInterface(GetType(API.CustomerInfo.ICustomerCouponView)), att)

      ' Sort returns a new collection. The names listed come first, in this order, and any
      ' remaining properties follow in the collection's default order, usually alphabetical.
      Return coll.Sort(list)

    End Function

  End Class ' CustomerCouponView 
End Namespace
