' Represents one CE credit record for a product as a business object whose values live in the base
' class and are read and written by name through Getter and Setter. Those names, such as ProductId
' and CECreditTypeCode, must match the property names declared in the collection's
' InitializeSchema, which maps them to columns of PRODUCT_EDUCATION_CE. ContainerType ties each
' item to the ProductEducationCEs collection. The shared PropertyDescriptors fixes which bindable
' properties are exposed and in what order.
Imports System.ComponentModel
Imports System.Runtime.Serialization

Namespace ProductInfo
''' <summary>
''' Product Education CE
''' </summary>
<System.Serializable(),
    System.ComponentModel.Description("Product Education CE")>
Public Class ProductEducationCE
    Inherits CALNENIX.API.Core.BusinessObject
    Implements CALNENIX.API.ProductInfo.IProductEducationCE

#Region " Fields "

    ''' <summary>
    ''' Backs IsCreditTypeValid directly rather than through Getter. This class only reads it, and
    ''' as a Friend field it can be set by other code in the same assembly. Until it is set, it
    ''' holds the Boolean default, False.
    ''' </summary>
    Friend _IsCreditTypeValid As Boolean

#End Region

#Region " Constructors "

    Public Sub New()
        MyBase.New()
    End Sub

    Public Sub New(Container As CALNENIX.API.Core.IBusinessObjectCollection)
        MyBase.New(Container, Nothing)
    End Sub

    Public Sub New(Container As CALNENIX.API.Core.IBusinessObjectCollection, Row As DataRow)
        MyBase.New(Container, Row)
    End Sub

    Public Sub New(Schema As API.Core.ISchema)
        MyBase.New(Schema)
    End Sub

    ''' <summary>
    ''' Used when deserializing; the stored info and context are passed straight to the base class,
    ''' which rebuilds the state.
    ''' </summary>
    Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
        MyBase.New(info, context)
    End Sub

#End Region

#Region " Properties "

    Overrides ReadOnly Property ContainerType As Type
        Get
            ' Tells the base class which collection type owns items of this kind, so it must stay
            ' in step with the ProductEducationCEs class that declares the schema.
            Return GetType(ProductEducationCEs)
        End Get
    End Property

#Region "ProductIdProperty "

    ''' <summary>
    ''' Product ID.
    ''' </summary>
    Public Overridable Property ProductId() As Long Implements CALNENIX.API.ProductInfo.IProductEducationCE.ProductId
        Get
            ' CType converts the stored Object to Long; if Getter returns Nothing, VB's CType
            ' yields 0 rather than throwing.
            Return CType(Getter("ProductId"), Long)
        End Get
        Set(Value As Long)
            Setter("ProductId", Value)
        End Set
    End Property

#End Region

#Region "CodeCE CreditTypeCodeProperty "

    ''' <summary>
    ''' CE Credit Type.
    ''' </summary>
    ''' <value>An AppCode value</value>
    Public Overridable Property CECreditTypeCode() As API.Core.ICode Implements CALNENIX.API.ProductInfo.IProductEducationCE.CECreditTypeCode
        Get
            Return CType(Getter("CECreditTypeCode"), API.Core.ICode)
        End Get
        Set(Value As API.Core.ICode)
            Setter("CECreditTypeCode", Value)
        End Set
    End Property

    ''' <summary>
    ''' CE Credit Type String
    ''' </summary>
    Public Property CECreditTypeCodeString() As String Implements CALNENIX.API.ProductInfo.IProductEducationCE.CECreditTypeCodeString
        Get
            ' Reads the same stored entry as CECreditTypeCode, but calls Getter with a second
            ' argument of True and casts the result to String.
            Return CType(Getter("CECreditTypeCode", True), String)
        End Get
        Set(ByVal Value As String)
            ' Resolves the text against the code list of the current CECreditTypeCode value and
            ' stores the resulting code object through the typed property. A current code is
            ' therefore required: if CECreditTypeCode is Nothing, the .List access throws
            ' NullReferenceException.
            Me.CECreditTypeCode = Me.CECreditTypeCode.List.Item(Value).ToCodeObject
        End Set
    End Property

#End Region

#Region "CECreditsProperty "

    ''' <summary>
    ''' CE Credits.
    ''' </summary>
    Public Overridable Property CECredits() As Decimal Implements CALNENIX.API.ProductInfo.IProductEducationCE.CECredits
        Get
            Return CType(Getter("CECredits"), Decimal)
        End Get
        Set(Value As Decimal)
            Setter("CECredits", Value)
        End Set
    End Property

#End Region

#Region "AddedByProperty "

    ''' <summary>
    ''' Added by.
    ''' </summary>
    Public Overridable ReadOnly Property AddedBy() As String Implements CALNENIX.API.ProductInfo.IProductEducationCE.AddedBy
        Get
            ' AddedBy, AddedOn, ChangedBy, ChangedOn and ConcurrencyId have only getters, so
            ' callers can read them but cannot assign them through this class.
            Return CType(Getter("AddedBy"), String)
        End Get
    End Property

#End Region

#Region "AddedOnProperty "

    ''' <summary>
    ''' Added on.
    ''' </summary>
    Public Overridable ReadOnly Property AddedOn() As System.DateTime Implements CALNENIX.API.ProductInfo.IProductEducationCE.AddedOn
        Get
            Return CType(Getter("AddedOn"), System.DateTime)
        End Get
    End Property

#End Region

#Region "ChangedByProperty "

    ''' <summary>
    ''' Modified by.
    ''' </summary>
    Public Overridable ReadOnly Property ChangedBy() As String Implements CALNENIX.API.ProductInfo.IProductEducationCE.ChangedBy
        Get
            Return CType(Getter("ChangedBy"), String)
        End Get
    End Property

#End Region

#Region "ChangedOnProperty "

    ''' <summary>
    ''' Modified on.
    ''' </summary>
    Public Overridable ReadOnly Property ChangedOn() As System.DateTime Implements CALNENIX.API.ProductInfo.IProductEducationCE.ChangedOn
        Get
            Return CType(Getter("ChangedOn"), System.DateTime)
        End Get
    End Property

#End Region

#Region "ConcurrencyIdProperty "

    ''' <summary>
    ''' Concurrency ID.
    ''' </summary>
    Public Overridable ReadOnly Property ConcurrencyId() As Long Implements CALNENIX.API.ProductInfo.IProductEducationCE.ConcurrencyId
        Get
            Return CType(Getter("ConcurrencyId"), Long)
        End Get
    End Property

#End Region

#Region "IsCreditTypeValidProperty "

    ''' <summary>
    ''' Is Credit Type Valid.
    ''' </summary>
    Public Overridable ReadOnly Property IsCreditTypeValid() As Boolean Implements CALNENIX.API.ProductInfo.IProductEducationCE.IsCreditTypeValid
        Get
            Return _IsCreditTypeValid
        End Get
    End Property

#End Region

#Region "ProductProperty "

    ''' <summary>
    ''' Product.
    ''' </summary>
    Public Overridable ReadOnly Property Product() As CALNENIX.API.ProductInfo.IProduct Implements CALNENIX.API.ProductInfo.IProductEducationCE.Product
        Get
            ' The schema declares Product as a parent-child list property joined on ProductId.
            ' Getter returns it by name, and the result is cast to IProduct.
            Return CType(Getter("Product"), CALNENIX.API.ProductInfo.IProduct)
        End Get
    End Property

#End Region


#End Region

#Region " PropertyDescriptors Method "

    ''' <summary>
    ''' Returns a PropertyDescriptorCollection populated and sorted
    ''' with the default properties of this object.
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Overloads Shared Function PropertyDescriptors() As PropertyDescriptorCollection

        ' Holds eight names at indexes 0 to 7, and their order here becomes the order of the
        ' returned descriptors. IsCreditTypeValid and Product are not listed.
        Dim psd(7) As String
        Dim atts(0) As Attribute

        psd(0) = "ProductId"
        psd(1) = "CECreditTypeCode"
        psd(2) = "CECredits"
        psd(3) = "AddedBy"
        psd(4) = "AddedOn"
        psd(5) = "ChangedBy"
        psd(6) = "ChangedOn"
        psd(7) = "ConcurrencyId"
        ' Only properties carrying Bindable(True) are fetched. They come from the concrete type
        ' the application maps to IProductEducationCE, not necessarily from this class.
        atts(0) = New BindableAttribute(True)
        Dim pdc = CALNENIX.Global.App.TypeCache.GetProperties(CALNENIX.Global.App.GetAPITypeForInterface(GetType(CALNENIX.API.ProductInfo.IProductEducationCE)), atts)
        ' Sorting with a name array puts the listed descriptors first, in that order, and any
        ' others follow.
        Return pdc.Sort(psd)
    End Function

#End Region

End Class
End Namespace
