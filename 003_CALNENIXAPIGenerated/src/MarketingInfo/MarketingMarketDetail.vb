Imports CALNENIX.API.Core
Imports CALNENIX.Global
Imports CALNENIX.API.MarketingInfo

Namespace MarketingInfo
''' <summary>
''' One MKT_MARKET_DETAIL record. All column values go through Getter and Setter under the schema
''' property names.
''' </summary>
<Serializable()> _
<System.ComponentModel.Description("Marketing Market Detail")> _
Public Class MarketingMarketDetail
    Inherits BusinessObject
    Implements IMarketingMarketDetail

    ''' <summary>
    ''' Backs ProductDescription, which has no setter. Only code in this assembly can assign it, and
    ''' it stays Nothing until then.
    ''' </summary>
    Friend _ProductDescription As String
#Region " Constructors "

    Public Sub New()
        MyBase.new
    End Sub

    ''' <summary>
    ''' Attaches the record to a collection without a data row.
    ''' </summary>
    Public Sub New(Container As IBusinessObjectCollection)
        MyBase.new(Container, Nothing)
    End Sub

    Public Sub New(Container As IBusinessObjectCollection, Row As DataRow)
        MyBase.new(Container, Row)
    End Sub

    Public Sub New(Schema As ISchema)
        MyBase.new(Schema)
    End Sub

    Public Sub New(info As System.Runtime.Serialization.SerializationInfo, context As System.Runtime.Serialization.StreamingContext)
        MyBase.New(info, context)
    End Sub
#End Region

#Region " Public Type-Safe Property Accessors "
    Public Overrides ReadOnly Property ContainerType() As Type
        Get
            Return GetType(MarketingMarketDetails)
        End Get
    End Property

    ''' <summary>
    ''' CLng turns a Nothing result into 0. In the same way, CStr below gives Nothing and CDate
    ''' gives the default date.
    ''' </summary>
    Public Overridable Property MarketingMarketDetailId() As Long Implements IMarketingMarketDetail.MarketingMarketDetailId
        Get
            Return CLng(Getter("MarketingMarketDetailId"))
        End Get
        Set(ByVal Value As Long)
            Setter("MarketingMarketDetailId", Value)
        End Set
    End Property

    Public Overridable Property OrganizationId() As String Implements IMarketingMarketDetail.OrganizationId
        Get
            Return CStr(Getter("OrganizationId"))
        End Get
        Set(ByVal Value As String)
            Setter("OrganizationId", Value)
        End Set
    End Property

    Public Overridable Property OrganizationUnitId() As String Implements IMarketingMarketDetail.OrganizationUnitId
        Get
            Return CStr(Getter("OrganizationUnitId"))
        End Get
        Set(ByVal Value As String)
            Setter("OrganizationUnitId", Value)
        End Set
    End Property

    Public Overridable Property ParentProduct() As String Implements IMarketingMarketDetail.ParentProduct
        Get
            Return CStr(Getter("ParentProduct"))
        End Get
        Set(ByVal Value As String)
            Setter("ParentProduct", Value)
        End Set
    End Property

    Public Overridable Property ProductCode() As String Implements IMarketingMarketDetail.ProductCode
        Get
            Return CStr(Getter("ProductCode"))
        End Get
        Set(ByVal Value As String)
            Setter("ProductCode", Value)
        End Set
    End Property

    ''' <summary>
    ''' The audit fields, ConcurrencyId and ProductInfo have no setter here, so they cannot be
    ''' assigned through this class.
    ''' </summary>
    Public Overridable ReadOnly Property AddedBy() As String Implements IMarketingMarketDetail.AddedBy
        Get
            Return CStr(Getter("AddedBy"))
        End Get
    End Property

    Public Overridable ReadOnly Property AddedOn() As DateTime Implements IMarketingMarketDetail.AddedOn
        Get
            Return CDate(Getter("AddedOn"))
        End Get
    End Property

    Public Overridable ReadOnly Property ChangedBy() As String Implements IMarketingMarketDetail.ChangedBy
        Get
            Return CStr(Getter("ChangedBy"))
        End Get
    End Property

    Public Overridable ReadOnly Property ChangedOn() As DateTime Implements IMarketingMarketDetail.ChangedOn
        Get
            Return CDate(Getter("ChangedOn"))
        End Get
    End Property

    Public Overridable ReadOnly Property ConcurrencyId() As Long Implements IMarketingMarketDetail.ConcurrencyId
        Get
            Return CLng(Getter("ConcurrencyId"))
        End Get
    End Property

    Public Overridable Property MarketCode() As String Implements IMarketingMarketDetail.MarketCode
        Get
            Return CStr(Getter("MarketCode"))
        End Get
        Set(ByVal Value As String)
            Setter("MarketCode", Value)
        End Set
    End Property

    Public Overridable ReadOnly Property ProductInfo() As CALNENIX.API.ProductInfo.IProduct Implements IMarketingMarketDetail.ProductInfo
        Get
            Return DirectCast(Getter("ProductInfo"), CALNENIX.API.ProductInfo.IProduct)
        End Get
    End Property

    Public Overridable Property Subsystem() As CALNENIX.API.Core.ICode Implements IMarketingMarketDetail.Subsystem
        Get
            Return DirectCast(Getter("Subsystem"), CALNENIX.API.Core.ICode)
        End Get
        Set(ByVal Value As CALNENIX.API.Core.ICode)
            Setter("Subsystem", Value)
        End Set
    End Property

    ''' <summary>
    ''' This property is not part of IMarketingMarketDetail. The setter needs Subsystem to be
    ''' non-Nothing, because it resolves the text through the current code's List.
    ''' </summary>
    Public Property SubsystemString() As String Implements CALNENIX.API.MarketingInfo.IMarketingMarketDetail.SubsystemString
        Get
            Return CStr(Getter("Subsystem", True))
        End Get
        Set(ByVal Value As String)
            Subsystem = Subsystem.List(Value).ToCodeObject()
        End Set
    End Property

    Public Overridable ReadOnly Property ProductDescription() As String Implements IMarketingMarketDetail.ProductDescription
        Get
            Return _ProductDescription
        End Get
    End Property

#End Region

    ''' <summary>
    ''' Only properties marked Bindable(True) are returned. The listed names come first in this
    ''' order and any others follow.
    ''' </summary>
    Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
        ' Upper bound 11 gives 12 slots, indices 0 to 11. Adding a name means raising the bound.
        Dim properties() As String = New String(11) {}
        Dim attributes(0) As Attribute

        properties(0) = "MarketingMarketDetailId"
        properties(1) = "OrganizationId"
        properties(2) = "OrganizationUnitId"
        properties(3) = "ParentProduct"
        properties(4) = "ProductCode"
        properties(5) = "AddedBy"
        properties(6) = "AddedOn"
        properties(7) = "ChangedBy"
        properties(8) = "ChangedOn"
        properties(9) = "ConcurrencyId"
        properties(10) = "MarketCode"
        properties(11) = "Subsystem"

        attributes(0) = New System.ComponentModel.BindableAttribute(True)

        Dim props As System.ComponentModel.PropertyDescriptorCollection
        props = App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(IMarketingMarketDetail)), attributes)
        Return props.Sort(properties)
    End Function


End Class
End Namespace
