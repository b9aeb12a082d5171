' Exposes one product file record as a business object. Most properties read and write named
' fields through the inherited Getter and Setter, so their values live in the base object's
' storage. IsFileUploadRequired and FilePath are instead kept in plain fields of this instance.
' The audit fields, ConcurrencyId and Product have only getters here. ContainerType ties each item
' to the ProductFiles collection, and the shared PropertyDescriptors supplies the bindable
' properties in a fixed order for data binding.
Imports CALNENIX.API.Core
Imports CALNENIX.API.ProductInfo

Namespace ProductInfo
#Region "Product File Object"
<Serializable()> _
<System.ComponentModel.Description("Product File")> _
Public Class ProductFile
    Inherits BusinessObject
    Implements CALNENIX.API.ProductInfo.IProductFile

#Region " Constructors "
    Public Sub New()
        MyBase.New()
    End Sub

    Public Sub New(ByVal Container As IBusinessObjectCollection)
        ' Passes Nothing as the row, so an object built this way starts without a backing DataRow
        ' from this constructor.
        MyBase.New(Container, Nothing)
    End Sub

    Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As DataRow)
        MyBase.New(Container, Row)
    End Sub

    Public Sub New(ByVal Schema As ISchema)
        MyBase.New(Schema)
    End Sub

    ''' <summary>
    ''' Deserialization constructor that goes with the Serializable attribute; it hands the stored
    ''' state straight to the base class.
    ''' </summary>
    Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
        MyBase.New(info, context)
    End Sub
#End Region

#Region " Public Properties "

    Public Overrides ReadOnly Property ContainerType() As System.Type
        Get
            ' Names the concrete collection type that holds these items, ProductFiles, rather than
            ' a collection interface.
            Return GetType(ProductFiles)
        End Get
    End Property

    Public Overridable Property ProductId() As Long Implements IProductFile.ProductId
        Get
            Return CType(Getter("ProductId"), Long)
        End Get
        Set(ByVal Value As Long)
            Setter("ProductId", Value)
        End Set
    End Property

    Public Overridable Property FileTypeCode() As ICode Implements IProductFile.FileTypeCode
        Get
            Return CType(Getter("FileTypeCode"), ICode)
        End Get
        Set(ByVal value As ICode)
            Setter("FileTypeCode", value)
        End Set
    End Property

    Public Property FileTypeCodeString() As String Implements IProductFile.FileTypeCodeString
        Get
            ' Reads the same FileTypeCode field as the typed property, but through the
            ' two-argument Getter, and casts the result to String instead of ICode.
            Return CType(Getter("FileTypeCode", True), String)
        End Get
        Set(ByVal value As String)
            ' Looks the string up in the list reached from the current FileTypeCode and stores the
            ' resulting code object. FileTypeCode must therefore already hold a code before this
            ' setter runs; if it is Nothing, the member access throws NullReferenceException.
            Me.FileTypeCode = Me.FileTypeCode.List(value).ToCodeObject
        End Set
    End Property


    Public Overridable Property Description() As String Implements IProductFile.Description
        Get
            Return CType(Getter("Description"), String)
        End Get
        Set(ByVal Value As String)
            Setter("Description", Value)
        End Set
    End Property

    Public Overridable Property ActiveFlag() As Boolean Implements IProductFile.ActiveFlag
        Get
            Return CType(Getter("ActiveFlag"), Boolean)
        End Get
        Set(ByVal Value As Boolean)
            Setter("ActiveFlag", Value)
        End Set
    End Property

    ''' <summary>
    ''' AddedBy, AddedOn, ChangedBy, ChangedOn and ConcurrencyId expose only getters, so callers of
    ''' this class cannot assign them; their values come from whatever fills the underlying fields.
    ''' </summary>
    Public Overridable ReadOnly Property AddedBy() As String
        Get
            Return CType(Getter("AddedBy"), String)
        End Get
    End Property

    Public Overridable ReadOnly Property AddedOn() As Date
        Get
            Return CType(Getter("AddedOn"), Date)
        End Get
    End Property

    Public Overridable ReadOnly Property ChangedBy() As String
        Get
            Return CType(Getter("ChangedBy"), String)
        End Get
    End Property

    Public Overridable ReadOnly Property ChangedOn() As Date
        Get
            Return CType(Getter("ChangedOn"), Date)
        End Get
    End Property

    Public Overridable ReadOnly Property ConcurrencyId() As Long
        Get
            Return CType(Getter("ConcurrencyId"), Long)
        End Get
    End Property

    Public Overridable Property FileSpec() As String Implements IProductFile.FileSpec
        Get
            Return CType(Getter("FileSpec"), String)
        End Get
        Set(ByVal Value As String)
            Setter("FileSpec", Value)
        End Set
    End Property

    Public Overridable ReadOnly Property Product() As CALNENIX.API.ProductInfo.IProduct Implements IProductFile.Product
        Get
            Return CType(Getter("Product"), CALNENIX.API.ProductInfo.IProduct)
        End Get
    End Property

    ''' <summary>
    ''' Kept in a field rather than through Getter/Setter, so it is not part of the field-backed
    ''' state and is absent from the PropertyDescriptors order list. Friend access lets code in the
    ''' same assembly set it directly.
    ''' </summary>
    Friend _IsFileUploadRequired As Boolean
    Public Overridable Property IsFileUploadRequired() As Boolean Implements IProductFile.IsFileUploadRequired
        Get
            Return _IsFileUploadRequired
        End Get
        Set(ByVal Value As Boolean)
            _IsFileUploadRequired = Value
        End Set
    End Property

    Public Overridable Property UNCPath() As String Implements IProductFile.UNCPath
        Get
            Return CType(Getter("UNCPath"), String)
        End Get
        Set(ByVal Value As String)
            Setter("UNCPath", Value)
        End Set
    End Property

    ''' <summary>
    ''' Starts as String.Empty rather than Nothing, so reading FilePath on a fresh object yields an
    ''' empty string. Like _IsFileUploadRequired, it bypasses Getter/Setter.
    ''' </summary>
    Friend _FilePath As String = String.Empty
    Public Overridable Property FilePath() As String Implements IProductFile.FilePath
        Get
            Return _FilePath
        End Get
        Set(ByVal Value As String)
            _FilePath = Value
        End Set
    End Property

    Public Overridable Property AbstractSubmissionFileId() As Long Implements IProductFile.AbstractSubmissionFileId
        Get
            Return CType(Getter("AbstractSubmissionFileId"), Long)
        End Get
        Set(ByVal Value As Long)
            Setter("AbstractSubmissionFileId", Value)
        End Set
    End Property

    Public Overridable Property SortOrder() As Integer Implements IProductFile.SortOrder
        Get
            Return CType(Getter("SortOrder"), Integer)
        End Get
        Set(ByVal Value As Integer)
            Setter("SortOrder", Value)
        End Set
    End Property

    Public Overridable Property DisplayName() As String Implements IProductFile.DisplayName
        Get
            Return CType(Getter("DisplayName"), String)
        End Get
        Set(ByVal Value As String)
            Setter("DisplayName", Value)
        End Set
    End Property

    Public Overridable Property WebEnabledFlag() As Boolean Implements IProductFile.WebEnabledFlag
        Get
            Return CType(Getter("WebEnabledFlag"), Boolean)
        End Get
        Set(ByVal Value As Boolean)
            Setter("WebEnabledFlag", Value)
        End Set
    End Property


#End Region

#Region " Public Methods "
    Public Overridable Sub MoveSortOrderUp() Implements IProductFile.MoveSortOrderUp
        ' Throws NotImplementedException on every call. Because the method is Overridable, a
        ' derived class must supply the reordering.
        Throw New NotImplementedException(" MoveSortOrderUp is not implemeted in the generated layer.  Please use the base layer method.")

    End Sub

    Public Overridable Sub MoveSortOrderDown() Implements IProductFile.MoveSortOrderDown
        Throw New NotImplementedException(" MoveSortOrderDown is not implemeted in the generated layer.  Please use the base layer method.")

    End Sub
#End Region

#Region " Shared "
    ''' <summary>
    ''' Builds the binding property list for whatever API type the application maps to IProductFile,
    ''' which need not be this class.
    ''' </summary>
    Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
        Dim tPDC As System.ComponentModel.PropertyDescriptorCollection
        ' Dim sArray(14) creates 15 slots, indices 0 to 14, matching the 15 names assigned below.
        Dim sArray(14) As String
        Dim aArray(0) As System.Attribute

        sArray(0) = "ProductId"
        sArray(1) = "FileTypeCode"
        sArray(2) = "Description"
        sArray(3) = "ActiveFlag"
        sArray(4) = "AddedBy"
        sArray(5) = "AddedOn"
        sArray(6) = "ChangedBy"
        sArray(7) = "ChangedOn"
        sArray(8) = "ConcurrencyId"
        sArray(9) = "FileSpec"
        sArray(10) = "UNCPath"
        sArray(11) = "AbstractSubmissionFileId"
        sArray(12) = "SortOrder"
        sArray(13) = "DisplayName"
        sArray(14) = "WebEnabledFlag"

        ' Passes Bindable(True) as the attribute filter for the property lookup.
        aArray(0) = New System.ComponentModel.BindableAttribute(True)
        tPDC = [Global].App.TypeCache.GetProperties([Global].App.GetAPITypeForInterface(GetType(CALNENIX.API.ProductInfo.IProductFile)), aArray)

        ' PropertyDescriptorCollection.Sort(String()) returns a copy with the named properties
        ' first, in this array's order, and any remaining properties after them alphabetically.
        ' Names with no matching property are ignored.
        Return tPDC.Sort(sArray)
    End Function
#End Region
End Class
#End Region

End Namespace
