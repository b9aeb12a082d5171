Option Strict On
Option Explicit On

Imports CALNENIX
Imports CALNENIX.API.Core

Namespace ProductInfo

    ''' <summary>
    ''' Business object for one product image, held in a ProductImages collection. Most values are
    ''' read and written by field name through Getter and Setter, while FileName and ToolTip live in
    ''' plain fields on the object.
    ''' </summary>
    <Serializable()> _
    <System.ComponentModel.Description("Product Image")> _
    Public Class ProductImage : Inherits BusinessObject
        Implements CALNENIX.API.ProductInfo.IProductImage

        ''' <summary>
        ''' This is not a record field. FileName only returns this value and has no setter, so it
        ''' stays empty unless code in this assembly assigns it. It starts as an empty string, never
        ''' Nothing.
        ''' </summary>
        Friend _FileName As String = String.Empty
        Friend _ToolTip As String = String.Empty

      Public Sub New()

         MyBase.New()

      End Sub

        Public Sub New(ByVal Container As IBusinessObjectCollection)
            MyBase.New(Container)
        End Sub

        Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As System.Data.DataRow)
            MyBase.New(Container, Row)
        End Sub

        Public Sub New(ByVal Schema As ISchema)
            MyBase.New(Schema)
        End Sub

        Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
        End Sub

        Public Overrides ReadOnly Property ContainerType() As System.Type
            Get
                ' Tells the base class which collection type holds this object, so it must stay in
                ' step with ProductImages.
                Return GetType(ProductImages)
            End Get
        End Property


#Region " Properties and Methods "

    ''' <summary>
    ''' <para>This numeric field property displays the product id.</para>
    ''' </summary>
    ''' <value>
    ''' <para></para>
    ''' </value>
    ''' <remarks>
    ''' </remarks>
    ''' <exceptionType name="BusinessException"></exceptionType>
    <System.ComponentModel.Description("This numeric field property displays the product id.")> _
    Public Overridable Property ProductId() As System.Int64 Implements CALNENIX.API.ProductInfo.IProductImage.ProductId
      Get
        ' CType of Nothing to Long yields 0, so a Nothing from Getter reads as 0 here rather than
        ' failing.
        Return CType(Getter("ProductId"), Long)
      End Get

      Set(ByVal Value As System.Int64)
        Setter("ProductId", Value)
      End Set
    End Property

    ''' <summary>
    ''' <para>This numeric field property displays the resource id.</para>
    ''' </summary>
    ''' <value>
    ''' <para></para>
    ''' </value>
    ''' <remarks>
    ''' </remarks>
    ''' <exceptionType name="BusinessException"></exceptionType>
    <System.ComponentModel.Description("This numeric field property displays the resource id.")> _
    Public Overridable Property ResourceId() As System.Int64 Implements CALNENIX.API.ProductInfo.IProductImage.ResourceId
      Get
        Return CType(Getter("ResourceId"), Long)
      End Get

      Set(ByVal Value As System.Int64)
        Setter("ResourceId", Value)
      End Set
    End Property

    ''' <summary>
    ''' <para>This field property displays the name of the person added the resource.</para>
    ''' </summary>
    ''' <value>
    ''' <para></para>
    ''' </value>
    ''' <remarks>
    ''' </remarks>
    ''' <exceptionType name="BusinessException"></exceptionType>
    <System.ComponentModel.Description("This field property displays the name of the person added the resource.")> _
    Public Overridable ReadOnly Property AddedBy() As System.String Implements CALNENIX.API.ProductInfo.IProductImage.AddedBy
      Get
        ' Audit fields such as this one have no setter here and can only be read.
        Return CType(Getter("AddedBy"), String)
      End Get
    End Property

    ''' <summary>
    ''' <para>This date field property holds the date that the resource was added.</para>
    ''' </summary>
    ''' <value>
    ''' <para></para>
    ''' </value>
    ''' <remarks>
    ''' </remarks>
    ''' <exceptionType name="BusinessException"></exceptionType>
    <System.ComponentModel.Description("This date field property holds the date that the resource was added.")> _
    Public Overridable ReadOnly Property AddedOn() As System.DateTime Implements CALNENIX.API.ProductInfo.IProductImage.AddedOn
      Get
        Return CType(Getter("AddedOn"), Date)
      End Get
    End Property

    ''' <summary>
    ''' <para>This field property displays the name of the person changed the resource.</para>
    ''' </summary>
    ''' <value>
    ''' <para></para>
    ''' </value>
    ''' <remarks>
    ''' </remarks>
    ''' <exceptionType name="BusinessException"></exceptionType>
    <System.ComponentModel.Description("This field property displays the name of the person changed the resource.")> _
    Public Overridable ReadOnly Property ChangedBy() As System.String Implements CALNENIX.API.ProductInfo.IProductImage.ChangedBy
      Get
        Return CType(Getter("ChangedBy"), String)
      End Get
    End Property

    ''' <summary>
    ''' <para>This date field property holds the date that the resource was changed.</para>
    ''' </summary>
    ''' <value>
    ''' <para></para>
    ''' </value>
    ''' <remarks>
    ''' </remarks>
    ''' <exceptionType name="BusinessException"></exceptionType>
    <System.ComponentModel.Description("This date field property holds the date that the resource was changed.")> _
    Public Overridable ReadOnly Property ChangedOn() As System.DateTime Implements CALNENIX.API.ProductInfo.IProductImage.ChangedOn
      Get
        Return CType(Getter("ChangedOn"), Date)
      End Get
    End Property

    ''' <summary>
    ''' <para>The concurrency ID for the resource.  It will be incremented with each edit of the resource.</para>
    ''' </summary>
    ''' <value>
    ''' <para></para>
    ''' </value>
    ''' <remarks>
    ''' </remarks>
    ''' <exceptionType name="BusinessException"></exceptionType>
    <System.ComponentModel.Description("The concurrency ID for the resource.  It will be incremented with each edit of the resource.")> _
    Public Overridable ReadOnly Property ConcurrencyId() As System.Int64 Implements CALNENIX.API.ProductInfo.IProductImage.ConcurrencyId
      Get
        Return CType(Getter("ConcurrencyId"), Long)
      End Get
    End Property

    ''' <summary>
    ''' The resource info.
    ''' </summary>
    ''' <value>
    ''' An instance of an <see cref="CALNENIX.API.ApplicationInfo.IApplicationResource">IApplicationResource</see> object.
    ''' </value>
    ''' <remarks>
    ''' <para>This property provides access to standard information about the resource.</para>
    ''' </remarks>
    ''' <exceptionType name="BusinessException"></exceptionType>
    <System.ComponentModel.Description("The resource info.")> _
    Public Overridable ReadOnly Property ResourceInfo() As CALNENIX.API.ApplicationInfo.IApplicationResource Implements CALNENIX.API.ProductInfo.IProductImage.ResourceInfo
      Get
        Return CType(Getter("ResourceInfo"), CALNENIX.API.ApplicationInfo.IApplicationResource)
      End Get
    End Property

    ''' <summary>
    ''' <para>This property displays the name of the image file.</para>
    ''' </summary>
    ''' <value>
    ''' <para></para>
    ''' </value>
    ''' <remarks>
    ''' </remarks>
    ''' <exceptionType name="BusinessException"></exceptionType>
    <System.ComponentModel.Description("This property displays the name of the image file.")> _
    Public Overridable ReadOnly Property FileName() As System.String Implements CALNENIX.API.ProductInfo.IProductImage.FileName
      Get
        Return _FileName
      End Get
    End Property

    ''' <summary>
    ''' <para>This property displays the product image file tooltip.</para>
    ''' </summary>
    ''' <value>
    ''' <para></para>
    ''' </value>
    ''' <remarks>
    ''' </remarks>
    ''' <exceptionType name="BusinessException"></exceptionType>
    <System.ComponentModel.Description("This property displays the product image file tooltip.")> _
    Public Overridable ReadOnly Property ToolTip() As System.String Implements CALNENIX.API.ProductInfo.IProductImage.ToolTip
      Get
        Return _ToolTip
      End Get
    End Property

    Public Overridable Property ProductImageTypeCode() As CALNENIX.API.Core.ICode Implements CALNENIX.API.ProductInfo.IProductImage.ProductImageTypeCode
      Get
        Return CType(Getter("ProductImageTypeCode"), ICode)
      End Get

      Set(ByVal Value As CALNENIX.API.Core.ICode)
        Setter("ProductImageTypeCode", Value)
      End Set
    End Property

    ''' <summary>
    ''' <para>This property retrieves or sets the value of the ProductImageTypeCode field given a string.</para>
    ''' </summary>
    Public Property ProductImageTypeCodeString() As String Implements CALNENIX.API.ProductInfo.IProductImage.ProductImageTypeCodeString
        Get
            ' The getter asks Getter for the field as a string, while the setter turns the string
            ' back into a code object through the code's list, so the two sides take different
            ' paths.
            Return CType(Getter("ProductImageTypeCode", True), System.String)
        End Get
        Set(ByVal Value As String)
            ' The lookup goes through the current ProductImageTypeCode object, so that property
            ' must not be Nothing when this setter runs, or a NullReferenceException follows.
            ProductImageTypeCode = ProductImageTypeCode.List(Value).ToCodeObject()
        End Set
    End Property

    ''' <summary>
    ''' <para>This property displays the sort order for displaying the images binary.</para>
    ''' </summary>
    ''' <value>
    ''' <para></para>
    ''' </value>
    ''' <remarks>
    ''' </remarks>
    ''' <exceptionType name="BusinessException"></exceptionType>
    <System.ComponentModel.Description("This property displays the sort order for displaying the images binary.")> _
    Public Overridable Property DisplayOrder() As System.Int32 Implements CALNENIX.API.ProductInfo.IProductImage.DisplayOrder
      Get
        Return CType(Getter("DisplayOrder"), Integer)
      End Get

      Set(ByVal Value As System.Int32)
        Setter("DisplayOrder", Value)
      End Set
    End Property

#End Region

    ''' <summary>
    ''' Returns only properties marked Bindable(True), in a fixed order. The names listed here come
    ''' first, in the given order, and any other bindable property follows alphabetically. FileName,
    ''' ToolTip and ResourceInfo are not in the list.
    ''' </summary>
    Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
      Dim Filter() As System.Attribute = {New System.ComponentModel.BindableAttribute(True)}
      ' VB array bounds are inclusive, so (8) gives nine slots, 0 through 8. Grow the bound when
      ' adding a name.
      Dim Attributes(8) As String
      Attributes(0) = "ProductId"
      Attributes(1) = "ResourceId"
      Attributes(2) = "AddedBy"
      Attributes(3) = "AddedOn"
      Attributes(4) = "ChangedBy"
      Attributes(5) = "ChangedOn"
      Attributes(6) = "ConcurrencyId"
      Attributes(7) = "ProductImageTypeCode"
      Attributes(8) = "DisplayOrder"
      ' Properties are read from the API type registered for IProductImage, which may be a type
      ' other than this class.
      Dim Properties As System.ComponentModel.PropertyDescriptorCollection = _
          App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(CALNENIX.API.ProductInfo.IProductImage)), Filter)
      Return Properties.Sort(Attributes)
    End Function

  End Class
End Namespace
