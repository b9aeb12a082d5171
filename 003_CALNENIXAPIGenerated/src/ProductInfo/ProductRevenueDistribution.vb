' Represents one product revenue distribution record as a business object. Most properties read
' and write named values through the inherited Getter and Setter, and related product,
' order-detail and general-ledger account objects are fetched by name the same way. A few values
' are kept in Friend fields instead: the account-pair flag, the recursion flag and the two account
' descriptions. Code elsewhere in the assembly can set these fields, and the class exposes them
' through plain properties. The audit and concurrency values have getters only, and
' PropertyDescriptors returns the bindable properties in a fixed column order.
Imports System.ComponentModel

Namespace ProductInfo
<Serializable()>
<DescriptionAttribute("Product Revenue Distribution")>
Public Class ProductRevenueDistribution
Inherits CALNENIX.API.Core.BusinessObject
Implements CALNENIX.API.ProductInfo.IProductRevenueDistribution

  ' Declare variable to contain the existing record in ProductRevenueDistributions table
  Friend _IsAccountPairAlreadyExist As Boolean
  ' Declare variable to hold the PreventRecursion property
  Friend _PreventRecursion As Boolean

  ''' <summary>
  ''' Both descriptions start as empty strings, so their read-only properties return empty rather
  ''' than Nothing until assembly code assigns a value.
  ''' </summary>
  Friend _DeferredAccountDescription As String = String.Empty
  Friend _RevenueAccountDescription As String = String.Empty

#Region " Constructors "
  ' You can use these constructors or add your own by creating
  ' partial classes.  You can create new partial constructors as long 
  ' as they have different signatures and chain to each other using
  ' Me.New(...).
  ' 
  Public Sub New()
  End Sub

  ''' <summary>
  ''' Chains to the two-argument base constructor with Nothing for the row, so no existing DataRow
  ''' is supplied.
  ''' </summary>
  Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection)
    MyBase.New(Container, Nothing)
  End Sub

  ''' <summary>
  ''' Supplies an existing DataRow together with its owning collection.
  ''' </summary>
  Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection, ByVal Row As System.Data.DataRow)
    MyBase.New(Container, Row)
  End Sub

  ''' <summary>
  ''' Builds the object from a schema alone, without a container or row.
  ''' </summary>
  Public Sub New(ByVal Schema As CALNENIX.API.Core.ISchema)
    MyBase.New(Schema)
  End Sub

  ''' <summary>
  ''' Deserialization constructor required by the Serializable attribute; the base class restores
  ''' the state from the serialization info.
  ''' </summary>
  Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
    MyBase.New(info, context)
  End Sub

#End Region 'Constructors    

#Region " Object Overrides "
  ''' <summary>
  ''' Names ProductRevenueDistributions as the collection type that holds instances of this object.
  ''' </summary>
  Public Overrides ReadOnly Property ContainerType() As System.Type
    Get
      Return GetType(CALNENIX.API.Generated.ProductInfo.ProductRevenueDistributions)
    End Get
  End Property

#End Region 'Object Overrides    

#Region " Property Getters and Setters "
  ''' <summary>
  ''' Each column property passes its own name to Getter and Setter, so the string must match the
  ''' name the base class expects; the result is converted to the declared property type on return.
  ''' </summary>
  Public Overridable Property ProductId() As Int64 Implements CALNENIX.API.ProductInfo.IProductRevenueDistribution.ProductId
   Get
     Return Me.Getter("ProductId")
   End Get
   Set(ByVal Value As Int64)
     Me.Setter("ProductId", Value)
   End Set
  End Property

  Public Overridable Property EffectiveBeginDate() As Date Implements CALNENIX.API.ProductInfo.IProductRevenueDistribution.EffectiveBeginDate
   Get
     Return Me.Getter("EffectiveBeginDate")
   End Get
   Set(ByVal Value As Date)
     Me.Setter("EffectiveBeginDate", Value)
   End Set
  End Property

  Public Overridable Property RevenueAccount() As String Implements CALNENIX.API.ProductInfo.IProductRevenueDistribution.RevenueAccount
   Get
     Return Me.Getter("RevenueAccount")
   End Get
   Set(ByVal Value As String)
     Me.Setter("RevenueAccount", Value)
   End Set
  End Property

  Public Overridable Property LinkedProductId() As Int64 Implements CALNENIX.API.ProductInfo.IProductRevenueDistribution.LinkedProductId
   Get
     Return Me.Getter("LinkedProductId")
   End Get
   Set(ByVal Value As Int64)
     Me.Setter("LinkedProductId", Value)
   End Set
  End Property

  Public Overridable Property EffectiveEndDate() As Date Implements CALNENIX.API.ProductInfo.IProductRevenueDistribution.EffectiveEndDate
   Get
     Return Me.Getter("EffectiveEndDate")
   End Get
   Set(ByVal Value As Date)
     Me.Setter("EffectiveEndDate", Value)
   End Set
  End Property


  ''' <summary>
  ''' Holds the method as a code object; DistributionMethodCodeString below offers the same value as
  ''' text.
  ''' </summary>
  Public Overridable Property DistributionMethodCode() As CALNENIX.API.Core.ICode Implements CALNENIX.API.ProductInfo.IProductRevenueDistribution.DistributionMethodCode
   Get
     Return Me.Getter("DistributionMethodCode")
   End Get
   Set(ByVal Value As CALNENIX.API.Core.ICode)
     Me.Setter("DistributionMethodCode", Value)
   End Set
  End Property
  Public Property DistributionMethodCodeString As String Implements CALNENIX.API.ProductInfo.IProductRevenueDistribution.DistributionMethodCodeString
   Get
     ' Reads the same DistributionMethodCode value, but passes True as a second argument, and the
     ' result is returned as a String.
     Return Me.Getter("DistributionMethodCode", True)
   End Get
   Set(ByVal value As String)
     ' Looks the text up in the List of the current code object and stores the code object found,
     ' so DistributionMethodCode must already be set; if it is Nothing, this line fails before any
     ' assignment.
     Me.DistributionMethodCode = Me.DistributionMethodCode.List(value).ToCodeObject
   End Set
  End Property

  Public Overridable Property DeferredAccount() As String Implements CALNENIX.API.ProductInfo.IProductRevenueDistribution.DeferredAccount
   Get
     Return Me.Getter("DeferredAccount")
   End Get
   Set(ByVal Value As String)
     Me.Setter("DeferredAccount", Value)
   End Set
  End Property

  Public Overridable Property DistributionPct() As Decimal Implements CALNENIX.API.ProductInfo.IProductRevenueDistribution.DistributionPct
   Get
     Return Me.Getter("DistributionPct")
   End Get
   Set(ByVal Value As Decimal)
     Me.Setter("DistributionPct", Value)
   End Set
  End Property

  Public Overridable Property Priority() As Integer Implements CALNENIX.API.ProductInfo.IProductRevenueDistribution.Priority
   Get
     Return Me.Getter("Priority")
   End Get
   Set(ByVal Value As Integer)
     Me.Setter("Priority", Value)
   End Set
  End Property

  Public Overridable Property MinimumAmount() As Decimal Implements CALNENIX.API.ProductInfo.IProductRevenueDistribution.MinimumAmount
   Get
     Return Me.Getter("MinimumAmount")
   End Get
   Set(ByVal Value As Decimal)
     Me.Setter("MinimumAmount", Value)
   End Set
  End Property

  ''' <summary>
  ''' The audit values AddedBy, AddedOn, ChangedBy and ChangedOn, and ConcurrencyId below, have no
  ''' setters, so callers of this class can only read them.
  ''' </summary>
  Public Overridable ReadOnly Property AddedBy() As String Implements CALNENIX.API.ProductInfo.IProductRevenueDistribution.AddedBy
   Get
     Return Me.Getter("AddedBy")
   End Get
  End Property

  Public Overridable ReadOnly Property AddedOn() As Date Implements CALNENIX.API.ProductInfo.IProductRevenueDistribution.AddedOn
   Get
     Return Me.Getter("AddedOn")
   End Get
  End Property

  Public Overridable ReadOnly Property ChangedBy() As String Implements CALNENIX.API.ProductInfo.IProductRevenueDistribution.ChangedBy
   Get
     Return Me.Getter("ChangedBy")
   End Get
  End Property

  Public Overridable ReadOnly Property ChangedOn() As Date Implements CALNENIX.API.ProductInfo.IProductRevenueDistribution.ChangedOn
   Get
     Return Me.Getter("ChangedOn")
   End Get
  End Property
  Public Overridable ReadOnly Property ConcurrencyId() As Int64 Implements CALNENIX.API.ProductInfo.IProductRevenueDistribution.ConcurrencyId
   Get
     Return Me.Getter("ConcurrencyId")
   End Get
  End Property

  ''' <summary>
  ''' Related objects such as the product, the order details and the account masters below come from
  ''' Getter by name; they have no backing fields in this class.
  ''' </summary>
  Public Overridable ReadOnly Property Product() As CALNENIX.API.ProductInfo.IProduct Implements CALNENIX.API.ProductInfo.IProductRevenueDistribution.Product
   Get
     Return Me.Getter("Product")
   End Get
  End Property


  Public Overridable ReadOnly Property OrdersForAccount() As CALNENIX.API.OrderInfo.IOrderDetails Implements CALNENIX.API.ProductInfo.IProductRevenueDistribution.OrdersForAccount
   Get
     Return Me.Getter("OrdersForAccount")
   End Get
  End Property


  ''' <summary>
  ''' Returns the Friend field, not a stored column, so the value never goes through Getter.
  ''' </summary>
  Public Overridable ReadOnly Property IsAccountPairAlreadyExist() As Boolean Implements CALNENIX.API.ProductInfo.IProductRevenueDistribution.IsAccountPairAlreadyExist
   Get
     Return _IsAccountPairAlreadyExist
   End Get
  End Property

  ''' <summary>
  ''' Kept in a plain field instead of going through Setter, so changing it does not write to the
  ''' underlying record.
  ''' </summary>
  Public Overridable Property PreventRecursion() As Boolean Implements CALNENIX.API.ProductInfo.IProductRevenueDistribution.PreventRecursion
   Get
     Return _PreventRecursion
   End Get
   Set(ByVal value As Boolean)
     _PreventRecursion = value
   End Set
  End Property

  Public Overridable ReadOnly Property DeferredAccountInfo() As CALNENIX.API.GeneralLedgerInfo.IGLAccountMasters Implements CALNENIX.API.ProductInfo.IProductRevenueDistribution.DeferredAccountInfo
   Get
     Return Me.Getter("DeferredAccountInfo")
   End Get
  End Property

  Public Overridable ReadOnly Property RevenueAccountInfo() As CALNENIX.API.GeneralLedgerInfo.IGLAccountMasters Implements CALNENIX.API.ProductInfo.IProductRevenueDistribution.RevenueAccountInfo
   Get
     Return Me.Getter("RevenueAccountInfo")
   End Get
  End Property

  ''' <summary>
  ''' Both description properties return the Friend fields directly, so they hold whatever text
  ''' assembly code last assigned, or empty.
  ''' </summary>
  Public Overridable ReadOnly Property DeferredAccountDescription As String Implements CALNENIX.API.ProductInfo.IProductRevenueDistribution.DeferredAccountDescription
    Get
      Return Me._DeferredAccountDescription
    End Get
  End Property

  Public Overridable ReadOnly Property RevenueAccountDescription As String Implements CALNENIX.API.ProductInfo.IProductRevenueDistribution.RevenueAccountDescription
    Get
      Return Me._RevenueAccountDescription
    End Get
  End Property


  Public Overridable ReadOnly Property LinkedProduct As CALNENIX.API.ProductInfo.IProduct Implements CALNENIX.API.ProductInfo.IProductRevenueDistribution.LinkedProduct
    Get
      Return Me.Getter("LinkedProduct")
    End Get
  End Property

#End Region 'Property Getters and Setters    

#Region "Update Distrib. Percent for all other distrib. records"
  Public Overridable Function UpdateMatchingDistributionRecords(ChangedColumn As String,
                                                OldValue As Object, NewValue As Object) As Boolean Implements CALNENIX.API.ProductInfo.IProductRevenueDistribution.UpdateMatchingDistributionRecords
    Throw New NotImplementedException(" UpdateMatchingDistributionRecords is not implemeted in the generated layer.  Please use the base layer method.")
  End Function

#End Region
#Region "BOM"

  ''' <summary>
  ''' Returns the bindable property descriptors of the API type for IProductRevenueDistribution,
  ''' ordered to match the column list below.
  ''' </summary>
  Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
    ' VB array bounds are inclusive, so an upper bound of 14 gives the 15 slots filled by indexes
    ' 0 to 14.
    Dim properties(14) As String
    Dim attributes(0) As System.Attribute
    properties(0) = "ProductId"
    properties(1) = "EffectiveBeginDate"
    properties(2) = "RevenueAccount"
    properties(3) = "LinkedProductId"
    properties(4) = "EffectiveEndDate"
    properties(5) = "DistributionMethodCode"
    properties(6) = "DeferredAccount"
    properties(7) = "DistributionPct"
    properties(8) = "Priority"
    properties(9) = "MinimumAmount"
    properties(10) = "AddedBy"
    properties(11) = "AddedOn"
    properties(12) = "ChangedBy"
    properties(13) = "ChangedOn"
    properties(14) = "ConcurrencyId"

    ' The single attribute BindableAttribute(True) is passed as the filter for the property
    ' lookup.
    attributes(0) = New System.ComponentModel.BindableAttribute(True)
    ' The interface is first mapped to its API type, and the cached descriptors of that type are
    ' filtered by the bindable attribute.
    Dim pdc as PropertyDescriptorCollection = App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(CALNENIX.API.ProductInfo.IProductRevenueDistribution)), attributes)
    ' Sort places the named properties first in array order, ProductId through ConcurrencyId, then
    ' appends any remaining descriptors in the default order.
    return pdc.Sort(properties)
  End Function
#End Region

End Class 'ProductRevenueDistribution
End Namespace
