' Represents a single product directory record as typed properties. Each property reads and writes
' through the base Getter and Setter by a name that matches the name given to that property in
' ProductDirectories.InitializeSchema. The audit, concurrency and product listing values have no
' setter. ContainerType ties the item back to its collection class. The shared PropertyDescriptors
' method supplies bindable descriptors in a fixed order for data binding.
Imports CALNENIX.API.Core
Imports CALNENIX.API
Imports RO = CALNENIX.API.ProductInfo

Namespace ProductInfo
<Serializable()>
<System.ComponentModel.Description("Product Directory")>
Public Class ProductDirectory : Inherits BusinessObject
    Implements RO.IProductDirectory

#Region "Constructors"     
    Public Sub New()   
        MyBase.New()
    End Sub
    Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection)   
        ' Same as the two-argument overload with Nothing passed for the DataRow.
        MyBase.New(Container, Nothing)
    End Sub
    Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection, ByVal Row As DataRow)   
        MyBase.New(Container, Row)
    End Sub
    Public Sub New(ByVal Schema As CALNENIX.API.Core.ISchema)   
        MyBase.New(Schema)
    End Sub

    Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)   
        MyBase.New(info, context)
    End Sub

#End Region

#Region "Properties"
    ''' <summary>
    ''' Names ProductDirectories as the collection class that this item belongs to.
    ''' </summary>
    Public Overrides ReadOnly Property ContainerType() As System.Type
        Get
            Return GetType(ProductDirectories)
        End Get
    End Property

    '-----------------------
    'ProductDirectoryId
    '-----------------------
    Public Overridable Property ProductDirectoryId() As Long Implements RO.IProductDirectory.ProductDirectoryId
        Get
            ' The string key must match the schema property name exactly; a mismatch is not caught
            ' by the compiler. CType from Nothing gives 0 for Long.
            Return CType(Getter("ProductDirectoryId"), Long)
        End Get
        Set(ByVal Value As Long)
            Setter("ProductDirectoryId", Value)
        End Set
    End Property

    '---------------------
    ' SearchTerm1typeCode
    '---------------------
    Public Overridable Property SearchTerm1typeCode() As ICode Implements RO.IProductDirectory.SearchTerm1typeCode
        Get
            Return CType(Getter("SearchTerm1typeCode"), ICode)
        End Get
        Set(ByVal Value As ICode)
            Setter("SearchTerm1typeCode", Value)
        End Set
    End Property
    Public Property SearchTerm1typeCodeString() As String Implements RO.IProductDirectory.SearchTerm1typeCodeString
        Get
            ' Passing True asks Getter for the code's string form rather than the ICode object.
            Return CType(Getter("SearchTerm1typeCode", True), String)
        End Get
        Set(ByVal Value As String)
            ' The setter needs a current code object: it calls List on the existing
            ' SearchTerm1typeCode to look up Value, converts the match with ToCodeObject, and
            ' assigns it through the ICode property. If the current value is Nothing, this throws.
            SearchTerm1typeCode = SearchTerm1typeCode.List(Value).ToCodeObject()
        End Set
    End Property

    '-----------------------
    'SearchTerm1
    '-----------------------
    Public Overridable Property SearchTerm1() As String Implements RO.IProductDirectory.SearchTerm1
        Get
            Return CType(Getter("SearchTerm1"), String)
        End Get
        Set(ByVal Value As String)
            Setter("SearchTerm1", Value)
        End Set
    End Property

    '---------------------
    ' SearchTerm2typeCode
    '---------------------
    Public Overridable Property SearchTerm2typeCode() As ICode Implements RO.IProductDirectory.SearchTerm2typeCode
        Get
            Return CType(Getter("SearchTerm2typeCode"), ICode)
        End Get
        Set(ByVal Value As ICode)
            Setter("SearchTerm2typeCode", Value)
        End Set
    End Property
    Public Property SearchTerm2typeCodeString() As String Implements RO.IProductDirectory.SearchTerm2typeCodeString
        Get
            Return CType(Getter("SearchTerm2typeCode", True), String)
        End Get
        Set(ByVal Value As String)
            ' Same lookup as SearchTerm1typeCodeString, and it likewise needs SearchTerm2typeCode
            ' to be set already.
            SearchTerm2typeCode = SearchTerm2typeCode.List(Value).ToCodeObject()
        End Set
    End Property

    '-----------------------
    'SearchTerm2
    '-----------------------
    Public Overridable Property SearchTerm2() As String Implements RO.IProductDirectory.SearchTerm2
        Get
            Return CType(Getter("SearchTerm2"), String)
        End Get
        Set(ByVal Value As String)
            Setter("SearchTerm2", Value)
        End Set
    End Property

    '-----------------------
    'Description
    '-----------------------
    Public Overridable Property Description() As String Implements RO.IProductDirectory.Description
        Get
            Return CType(Getter("Description"), String)
        End Get
        Set(ByVal Value As String)
            Setter("Description", Value)
        End Set
    End Property

    '-----------------------
    'AddedBy
    '-----------------------
    Public Overridable ReadOnly Property AddedBy() As String Implements RO.IProductDirectory.AddedBy
        Get
            ' AddedBy, AddedOn, ChangedBy, ChangedOn and ConcurrencyId have only getters, so
            ' callers cannot change them through this class.
            Return CType(Getter("AddedBy"), String)
        End Get
    End Property

    '-----------------------
    'AddedOn
    '-----------------------
    Public Overridable ReadOnly Property AddedOn() As Date Implements RO.IProductDirectory.AddedOn
        Get
            Return CType(Getter("AddedOn"), Date)
        End Get
    End Property

    '-----------------------
    'ChangedBy
    '-----------------------
    Public Overridable ReadOnly Property ChangedBy() As String Implements RO.IProductDirectory.ChangedBy
        Get
            Return CType(Getter("ChangedBy"), String)
        End Get
    End Property

    '-----------------------
    'ChangedOn
    '-----------------------
    Public Overridable ReadOnly Property ChangedOn() As Date Implements RO.IProductDirectory.ChangedOn
        Get
            Return CType(Getter("ChangedOn"), Date)
        End Get
    End Property

    '-----------------------
    'ConcurrencyId
    '-----------------------
    Public Overridable ReadOnly Property ConcurrencyId() As Decimal Implements RO.IProductDirectory.ConcurrencyId
        Get
            Return CType(Getter("ConcurrencyId"), Decimal)
        End Get
    End Property

    '-----------------------
    'ProductListing
    '-----------------------
    Public Overridable ReadOnly Property ProductListing() As CALNENIX.API.WebInfo.ICalmedorWebProductViewList Implements RO.IProductDirectory.ProductListing
        Get
            ' Returns the related listing described by the list property in the schema; it is
            ' read-only and is not included in the ordered names in PropertyDescriptors.
            Return CType(Getter("ProductListing"), CALNENIX.API.WebInfo.ICalmedorWebProductViewList)
        End Get
    End Property


    ''' <summary>
    ''' Builds a descriptor list for binding: it takes the bindable properties of the resolved item
    ''' type and orders them by the fixed name list below.
    ''' </summary>
    Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection

        ' A VB array bound of 10 gives 11 slots, one per name, so adding a property needs both a
        ' larger bound and a new assignment.
        Dim mProperties(10) As String
        Dim mAttributes(0) As Attribute
        Dim mPropertyDescriptors As System.ComponentModel.PropertyDescriptorCollection
        mProperties(0) = "ProductDirectoryId"
        mProperties(1) = "SearchTerm1typeCode"
        mProperties(2) = "SearchTerm1"
        mProperties(3) = "SearchTerm2typeCode"
        mProperties(4) = "SearchTerm2"
        mProperties(5) = "Description"
        mProperties(6) = "AddedBy"
        mProperties(7) = "AddedOn"
        mProperties(8) = "ChangedBy"
        mProperties(9) = "ChangedOn"
        mProperties(10) = "ConcurrencyId"

        mAttributes(0) = New System.ComponentModel.BindableAttribute(True)
        ' The single BindableAttribute(True) is passed as the attribute filter, together with the
        ' concrete type resolved from the item interface.
        mPropertyDescriptors = [Global].App.TypeCache.GetProperties([Global].App.GetAPITypeForInterface(GetType(CALNENIX.API.ProductInfo.IProductDirectory)), mAttributes)

        ' Sort returns a new collection with the named descriptors first, in array order; any
        ' other descriptors follow in alphabetical order.
        Return (mPropertyDescriptors.Sort(mProperties))

    End Function

#End Region

End Class
End Namespace
