' Represents one product option row, linking a product to an option product and to up to two code
' and subcode pairs, with ProductOptions as its collection type. Most properties read and write
' named values through the inherited Getter and Setter, while the four OptionProduct values are
' kept in local fields instead. Each code or subcode is exposed twice: as an ICode object and as a
' string whose setter resolves text through the code object already held. PropertyDescriptors
' gives data binding the bindable properties of the API type in a fixed column order.
Imports CALNENIX.API.Core

Namespace ProductInfo
  <Serializable()>
  <System.ComponentModel.Description("Product Option")>
  Public Class ProductOption
    Inherits BusinessObject
    Implements CALNENIX.API.ProductInfo.IProductOption

    ''' <summary>
    ''' These four values are kept in plain Friend fields rather than through Getter and Setter, so
    ''' they start as empty strings and False. None of their names is in the PropertyDescriptors
    ''' ordering list, and other code in the assembly can assign the fields directly.
    ''' </summary>
    Friend _OptionParentProduct As String = String.Empty
    Friend _OptionProductCode As String = String.Empty
    Friend _OptionProductDescription As String = String.Empty
    Friend _OptionProductValidFlag As Boolean

#Region " Class Scope Declarations "
    ''' <summary>
    ''' The empty body still runs the implicit base parameterless constructor.
    ''' </summary>
    Public Sub New()

    End Sub

    ''' <summary>
    ''' Same as the two-argument form below, with the row passed as Nothing.
    ''' </summary>
    Public Sub New(ByVal Container As IBusinessObjectCollection)
      MyBase.New(Container, Nothing)
    End Sub

    ''' <summary>
    ''' Ties the object to its owning collection and to the DataRow it was built from.
    ''' </summary>
    Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As System.Data.DataRow)
      MyBase.New(Container, Row)
    End Sub

    Public Sub New(ByVal Schema As ISchema)
      MyBase.New(Schema)
    End Sub

    ''' <summary>
    ''' Deserialization constructor used by the Serializable pattern; it passes the stored state on
    ''' to the base class.
    ''' </summary>
    Public Sub New(ByVal info As Runtime.Serialization.SerializationInfo, ByVal context As Runtime.Serialization.StreamingContext)
      MyBase.New(info, context)
    End Sub
#End Region

#Region " Class Behavioral Overrides "
    ''' <summary>
    ''' Tells the base class that items of this type are held in a ProductOptions collection.
    ''' </summary>
    Public Overrides ReadOnly Property ContainerType() As System.Type
      Get
        Return GetType(ProductOptions)
      End Get
    End Property
#End Region

#Region " Class Member Declarations "
    Public Overridable Property ProductOptionId As Decimal Implements CALNENIX.API.ProductInfo.IProductOption.ProductOptionId
      Get
        ' If Getter yields Nothing, the VB conversion to Decimal gives 0 instead of throwing; the
        ' Long and Date getters below behave the same way.
        Return CType(Getter("ProductOptionId"), Decimal)
      End Get
      Set(value As Decimal)
        Setter("ProductOptionId", value)
      End Set
    End Property

    Public Overridable Property ProductId As Long Implements CALNENIX.API.ProductInfo.IProductOption.ProductId
      Get
        Return CType(Getter("ProductId"), Long)
      End Get
      Set(value As Long)
        Setter("ProductId", value)
      End Set
    End Property

    Public Overridable Property OptionProductId As Long Implements CALNENIX.API.ProductInfo.IProductOption.OptionProductId
      Get
        Return CType(Getter("OptionProductId"), Long)
      End Get
      Set(value As Long)
        Setter("OptionProductId", value)
      End Set
    End Property

    Public Overridable Property ProductOption1Code As ICode Implements CALNENIX.API.ProductInfo.IProductOption.ProductOption1Code
      Get
        Return CType(Getter("ProductOption1Code"), ICode)
      End Get
      Set(value As ICode)
        Setter("ProductOption1Code", value)
      End Set
    End Property

    Public Property ProductOption1CodeString() As String Implements CALNENIX.API.ProductInfo.IProductOption.ProductOption1CodeString
      Get
        ' Reads the same named value as ProductOption1Code, but through the Getter overload that
        ' takes True, and casts that result to String.
        Return CType(Getter("ProductOption1Code", True), String)
      End Get
      Set(value As String)
        ' Resolves the text by calling List on the code object currently stored and converting the
        ' matching entry with ToCodeObject. ProductOption1Code must therefore already be
        ' non-Nothing, or this line raises NullReferenceException.
        Me.ProductOption1Code = CType(Me.ProductOption1Code.List(value).ToCodeObject, ICode)
      End Set
    End Property

    Public Overridable Property ProductOption1Subcode As ICode Implements CALNENIX.API.ProductInfo.IProductOption.ProductOption1Subcode
      Get
        Return CType(Getter("ProductOption1Subcode"), ICode)
      End Get
      Set(value As ICode)
        Setter("ProductOption1Subcode", value)
      End Set
    End Property

    Public Property ProductOption1SubcodeString() As String Implements CALNENIX.API.ProductInfo.IProductOption.ProductOption1SubcodeString
      Get
        Return CType(Getter("ProductOption1Subcode", True), String)
      End Get
      Set(value As String)
        ' Uses the same lookup as the option 1 code: the subcode already in place supplies the
        ' list that the new text is resolved against.
        Me.ProductOption1Subcode = CType(Me.ProductOption1Subcode.List(value).ToCodeObject, ICode)
      End Set
    End Property

    Public Overridable Property ProductOption2Code As ICode Implements CALNENIX.API.ProductInfo.IProductOption.ProductOption2Code
      Get
        Return CType(Getter("ProductOption2Code"), ICode)
      End Get
      Set(value As ICode)
        Setter("ProductOption2Code", value)
      End Set
    End Property

    ''' <summary>
    ''' The option 2 code and subcode follow the option 1 pattern, so each string setter needs its
    ''' code object to be set first.
    ''' </summary>
    Public Property ProductOption2CodeString() As String Implements CALNENIX.API.ProductInfo.IProductOption.ProductOption2CodeString
      Get
        Return CType(Getter("ProductOption2Code", True), String)
      End Get
      Set(value As String)
        Me.ProductOption2Code = CType(Me.ProductOption2Code.List(value).ToCodeObject, ICode)
      End Set
    End Property

    Public Overridable Property ProductOption2Subcode As ICode Implements CALNENIX.API.ProductInfo.IProductOption.ProductOption2Subcode
      Get
        Return CType(Getter("ProductOption2Subcode"), ICode)
      End Get
      Set(value As ICode)
        Setter("ProductOption2Subcode", value)
      End Set
    End Property

    Public Property ProductOption2SubcodeString() As String Implements CALNENIX.API.ProductInfo.IProductOption.ProductOption2SubcodeString
      Get
        Return CType(Getter("ProductOption2Subcode", True), String)
      End Get
      Set(value As String)
        Me.ProductOption2Subcode = CType(Me.ProductOption2Subcode.List(value).ToCodeObject, ICode)
      End Set
    End Property

    ''' <summary>
    ''' AddedBy through ConcurrencyId have getters only, so nothing can assign them through this
    ''' class's properties.
    ''' </summary>
    Public Overridable ReadOnly Property AddedBy As String Implements CALNENIX.API.ProductInfo.IProductOption.AddedBy
      Get
        Return CType(Getter("AddedBy"), String)
      End Get
    End Property

    Public Overridable ReadOnly Property AddedOn As Date Implements CALNENIX.API.ProductInfo.IProductOption.AddedOn
      Get
        Return CType(Getter("AddedOn"), Date)
      End Get
    End Property

    Public Overridable ReadOnly Property ChangedBy As String Implements CALNENIX.API.ProductInfo.IProductOption.ChangedBy
      Get
        Return CType(Getter("ChangedBy"), String)
      End Get
    End Property

    Public Overridable ReadOnly Property ChangedOn As Date Implements CALNENIX.API.ProductInfo.IProductOption.ChangedOn
      Get
        Return CType(Getter("ChangedOn"), Date)
      End Get
    End Property

    Public Overridable ReadOnly Property ConcurrencyId As Long Implements CALNENIX.API.ProductInfo.IProductOption.ConcurrencyId
      Get
        Return CType(Getter("ConcurrencyId"), Long)
      End Get
    End Property

    ''' <summary>
    ''' The two related products are exposed read-only, and whatever Getter returns under each name
    ''' is cast to IProduct.
    ''' </summary>
    Public Overridable ReadOnly Property ProductInfo As CALNENIX.API.ProductInfo.IProduct Implements CALNENIX.API.ProductInfo.IProductOption.ProductInfo
      Get
        Return CType(Getter("ProductInfo"), CALNENIX.API.ProductInfo.IProduct)
      End Get
    End Property

    Public Overridable ReadOnly Property OptionProductInfo As CALNENIX.API.ProductInfo.IProduct Implements CALNENIX.API.ProductInfo.IProductOption.OptionProductInfo
      Get
        Return CType(Getter("OptionProductInfo"), CALNENIX.API.ProductInfo.IProduct)
      End Get
    End Property

    Public Overridable Property OptionParentProduct As String Implements CALNENIX.API.ProductInfo.IProductOption.OptionParentProduct
      Get
        Return _OptionParentProduct
      End Get
      Set(value As String)
        _OptionParentProduct = value
      End Set
    End Property

    Public Overridable Property OptionProductCode As String Implements CALNENIX.API.ProductInfo.IProductOption.OptionProductCode
      Get
        Return _OptionProductCode
      End Get
      Set(value As String)
        _OptionProductCode = value
      End Set
    End Property

    Public Overridable Property OptionProductDescription As String Implements CALNENIX.API.ProductInfo.IProductOption.OptionProductDescription
      Get
        Return _OptionProductDescription
      End Get
      Set(value As String)
        _OptionProductDescription = value
      End Set
    End Property

    Public Overridable Property OptionProductValidFlag As Boolean Implements CALNENIX.API.ProductInfo.IProductOption.OptionProductValidFlag
      Get
        Return _OptionProductValidFlag
      End Get
      Set(value As Boolean)
        _OptionProductValidFlag = value
      End Set
    End Property

    Public Overridable Function SetOptionValues(ByVal Option1 As String, ByVal Option2 As String) As Boolean Implements CALNENIX.API.ProductInfo.IProductOption.SetOptionValues
      Throw New NotImplementedException(" SetOptionValues is not implemeted in the generated layer.  Please use the base layer method.")
    End Function
#End Region

    ''' <summary>
    ''' Builds the data-binding view of the API type in three steps: list the twelve property names
    ''' in display order, ask for the bindable properties, then sort them by that list.
    ''' </summary>
    Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
      ' In VB, fields(11) declares twelve slots, indexes 0 through 11, one for each name assigned
      ' below.
      Dim fields(11) As String
      Dim delegates(0) As System.Attribute

      Dim props As System.ComponentModel.PropertyDescriptorCollection

      fields(0) = "ProductOptionId"
      fields(1) = "ProductId"
      fields(2) = "OptionProductId"
      fields(3) = "ProductOption1Code"
      fields(4) = "ProductOption1Subcode"
      fields(5) = "ProductOption2Code"
      fields(6) = "ProductOption2Subcode"
      fields(7) = "AddedBy"
      fields(8) = "AddedOn"
      fields(9) = "ChangedBy"
      fields(10) = "ChangedOn"
      fields(11) = "ConcurrencyId"

      ' This one-element attribute array is passed with the type to TypeCache.GetProperties to
      ' request bindable properties.
      delegates(0) = New System.ComponentModel.BindableAttribute(True)
      ' The type inspected is the one GetAPITypeForInterface returns for IProductOption, rather
      ' than GetType(ProductOption).
      props = CALNENIX.Global.App.TypeCache.GetProperties(CALNENIX.Global.App.GetAPITypeForInterface(GetType(CALNENIX.API.ProductInfo.IProductOption)), delegates)
      ' PropertyDescriptorCollection.Sort with a name array returns a new collection in which the
      ' listed names come first, in array order, and any other properties follow alphabetically.
      ' For example, ProductOptionId is first, ConcurrencyId is twelfth, and OptionProductCode, if
      ' returned, comes after them.
      Return props.Sort(fields)
    End Function

  End Class

End Namespace
