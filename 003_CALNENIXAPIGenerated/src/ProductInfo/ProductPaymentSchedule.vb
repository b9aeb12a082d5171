' Represents one row of a product's payment schedule, holding a due date, the percentage payable
' on that date and audit values, with ProductPaymentSchedules as its collection. Every property
' reads or writes a named value through the inherited Getter and Setter. PropertyDescriptors
' supplies the bindable properties in a fixed order for data binding.
Imports CALNENIX.API.Core

Namespace ProductInfo
  <Serializable()>
  <System.ComponentModel.Description("Product Payment Schedule")>
  Public Class ProductPaymentSchedule
    Inherits BusinessObject
    Implements CALNENIX.API.ProductInfo.IProductPaymentSchedule

#Region " Class Scope Declarations "
    ''' <summary>
    ''' Creates the object without a container or a row.
    ''' </summary>
    Public Sub New()
      MyBase.New()
    End Sub

    Public Sub New(ByVal Container As IBusinessObjectCollection)
      MyBase.New(Container, Nothing)
    End Sub

    Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As System.Data.DataRow)
      MyBase.New(Container, Row)
    End Sub

    Public Sub New(ByVal Schema As ISchema)
      MyBase.New(Schema)
    End Sub

    Public Sub New(ByVal info As Runtime.Serialization.SerializationInfo, ByVal context As Runtime.Serialization.StreamingContext)
      MyBase.New(info, context)
    End Sub

#End Region

#Region " Class Behavioral Overrides "
    ''' <summary>
    ''' Tells the base class that items of this type are held in a ProductPaymentSchedules
    ''' collection.
    ''' </summary>
    Public Overrides ReadOnly Property ContainerType() As System.Type
      Get
        Return GetType(ProductPaymentSchedules)
      End Get
    End Property

#End Region

#Region " Class Member Declarations "
    Public Overridable Property ProductId As Long Implements CALNENIX.API.ProductInfo.IProductPaymentSchedule.ProductId
      Get
        Return CType(Getter("ProductId"), Long)
      End Get
      Set(value As Long)
        Setter("ProductId", value)
      End Set
    End Property

    ''' <summary>
    ''' ProductId and DueDate together form the key in the collection's schema, which marks both
    ''' read-only on update.
    ''' </summary>
    Public Overridable Property DueDate As Date Implements CALNENIX.API.ProductInfo.IProductPaymentSchedule.DueDate
      Get
        Return CType(Getter("DueDate"), Date)
      End Get
      Set(value As Date)
        Setter("DueDate", value)
      End Set
    End Property

    ''' <summary>
    ''' The collection's schema limits this value to the range 0 through 999.999.
    ''' </summary>
    Public Overridable Property PercentageDue As Decimal Implements CALNENIX.API.ProductInfo.IProductPaymentSchedule.PercentageDue
      Get
        Return CType(Getter("PercentageDue"), Decimal)
      End Get
      Set(value As Decimal)
        Setter("PercentageDue", value)
      End Set
    End Property

    ''' <summary>
    ''' The audit and concurrency values below have getters only.
    ''' </summary>
    Public Overridable ReadOnly Property AddedBy As String Implements CALNENIX.API.ProductInfo.IProductPaymentSchedule.AddedBy
      Get
        Return CType(Getter("AddedBy"), String)
      End Get
    End Property

    Public Overridable ReadOnly Property AddedOn As Date Implements CALNENIX.API.ProductInfo.IProductPaymentSchedule.AddedOn
      Get
        Return CType(Getter("AddedOn"), Date)
      End Get
    End Property

    Public Overridable ReadOnly Property ChangedBy As String Implements CALNENIX.API.ProductInfo.IProductPaymentSchedule.ChangedBy
      Get
        Return CType(Getter("ChangedBy"), String)
      End Get
    End Property

    Public Overridable ReadOnly Property ChangedOn As Date Implements CALNENIX.API.ProductInfo.IProductPaymentSchedule.ChangedOn
      Get
        Return CType(Getter("ChangedOn"), Date)
      End Get
    End Property

    Public Overridable ReadOnly Property ConcurrencyId As Long Implements CALNENIX.API.ProductInfo.IProductPaymentSchedule.ConcurrencyId
      Get
        Return CType(Getter("ConcurrencyId"), Long)
      End Get
    End Property

#End Region

    ''' <summary>
    ''' Follows the same approach as ProductOption: the eight names in indexes 0 to 7 set the
    ''' display order, only bindable properties of the API type are requested, and Sort puts the
    ''' listed names first, in order, with any others after them alphabetically.
    ''' </summary>
    Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
      Dim fields(7) As String
      Dim delegates(0) As System.Attribute

      Dim props As System.ComponentModel.PropertyDescriptorCollection

      fields(0) = "ProductId"
      fields(1) = "DueDate"
      fields(2) = "PercentageDue"
      fields(3) = "AddedBy"
      fields(4) = "AddedOn"
      fields(5) = "ChangedBy"
      fields(6) = "ChangedOn"
      fields(7) = "ConcurrencyId"

      delegates(0) = New System.ComponentModel.BindableAttribute(True)
      props = CALNENIX.Global.App.TypeCache.GetProperties(CALNENIX.Global.App.GetAPITypeForInterface(GetType(CALNENIX.API.ProductInfo.IProductPaymentSchedule)), delegates)

      Return props.Sort(fields)
    End Function

  End Class

End Namespace
