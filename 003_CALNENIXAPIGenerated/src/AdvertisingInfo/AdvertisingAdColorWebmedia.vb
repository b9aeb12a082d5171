' Wraps one ad-color web media record as a typed business object. Each property reads or writes a
' named field through the inherited Getter and Setter, then converts the value with CStr, CBool,
' CDate, CLng or CType. The constructors pass their arguments to BusinessObject, so a container
' collection, a DataRow, a schema or serialized state supplies the starting values. ContainerType
' links the object to its list class. The shared PropertyDescriptors gives data binding a fixed
' order of columns.
Imports CALNENIX.Enumerations
Imports CALNENIX.API.Core
Imports CALNENIX.API.AdvertisingInfo

Namespace AdvertisingInfo
'''<Summary>
'''Advertising Ad Color Webmedia class
'''</Summary>
<Serializable(), System.ComponentModel.DescriptionAttribute("Advertising Ad Color Webmedia")> _
Public Class AdvertisingAdColorWebmedia
    Inherits Global.CALNENIX.API.Core.BusinessObject
    Implements Global.CALNENIX.API.AdvertisingInfo.IAdvertisingAdColorWebmedia


#Region "Public Constructors"
    Public Sub New()
        Call MyBase.New()
    End Sub

    Public Sub New(ByVal Container As IBusinessObjectCollection)
        ' Passes Nothing as the row, so the object joins its container without any DataRow behind
        ' it.
        Call MyBase.New(Container, Nothing)
    End Sub

    Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As System.Data.DataRow)
        Call MyBase.New(Container, Row)
    End Sub


#End Region

#Region "Protected"

    Public Sub New(ByVal Schema As Global.CALNENIX.API.Core.ISchema)
        MyBase.New(Schema)
    End Sub

    ''' <summary>
    ''' Deserialization calls a constructor with exactly this signature, and the base rebuilds the
    ''' object's state from info.
    ''' </summary>
    Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
        MyBase.New(info, context)
    End Sub

#End Region

#Region "Overrides"
    Public Overrides ReadOnly Property ContainerType() As System.Type
        Get
            ' Reports the concrete collection class that holds these objects, not an interface.
            Return GetType(AdvertisingAdColorWebmediaList)
        End Get
    End Property

#End Region

#Region "Public Properties"

    Public Overridable Property AdColorWebmediaCode() As String _
      Implements IAdvertisingAdColorWebmedia.AdColorWebmediaCode
        Get
            ' The key string, not the property name, selects the field, so renaming one without
            ' the other breaks the mapping.
            Return CStr(Getter("AdColorWebmediaCode"))
        End Get
        Set(ByVal Value As String)
            Setter("AdColorWebmediaCode", Value)
        End Set
    End Property

    Public Overridable Property Description() As String _
      Implements IAdvertisingAdColorWebmedia.Description
        Get
            Return CStr(Getter("Description"))
        End Get
        Set(ByVal Value As String)
            Setter("Description", Value)
        End Set
    End Property

    Public Overridable Property EnableForPrintProductFlag() As Boolean _
      Implements IAdvertisingAdColorWebmedia.EnableForPrintProductFlag
        Get
            ' CBool gives False when the field holds Nothing, but it does not accept DBNull.
            Return CBool(Getter("EnableForPrintProductFlag"))
        End Get
        Set(ByVal Value As Boolean)
            Setter("EnableForPrintProductFlag", Value)
        End Set
    End Property

    Public Overridable Property EnableForWebProductFlag() As Boolean _
      Implements IAdvertisingAdColorWebmedia.EnableForWebProductFlag
        Get
            Return CBool(Getter("EnableForWebProductFlag"))
        End Get
        Set(ByVal Value As Boolean)
            Setter("EnableForWebProductFlag", Value)
        End Set
    End Property

    Public Overridable Property EnableForAllProductsFlag() As Boolean _
      Implements IAdvertisingAdColorWebmedia.EnableForAllProductsFlag
        Get
            Return CBool(Getter("EnableForAllProductsFlag"))
        End Get
        Set(ByVal Value As Boolean)
            Setter("EnableForAllProductsFlag", Value)
        End Set
    End Property

    Public Overridable Property ActiveFlag() As Boolean _
      Implements IAdvertisingAdColorWebmedia.ActiveFlag
        Get
            Return CBool(Getter("ActiveFlag"))
        End Get
        Set(ByVal Value As Boolean)
            Setter("ActiveFlag", Value)
        End Set
    End Property

    ''' <summary>
    ''' The audit and concurrency fields have no setter, so callers can only read them.
    ''' </summary>
    Public Overridable ReadOnly Property AddedBy() As String _
      Implements IAdvertisingAdColorWebmedia.AddedBy
        Get
            Return CStr(Getter("AddedBy"))
        End Get
    End Property

    Public Overridable ReadOnly Property AddedOn() As Date _
      Implements IAdvertisingAdColorWebmedia.AddedOn
        Get
            ' CDate gives Date's default value when the field holds Nothing.
            Return CDate(Getter("AddedOn"))
        End Get
    End Property

    Public Overridable ReadOnly Property ChangedBy() As String _
      Implements IAdvertisingAdColorWebmedia.ChangedBy
        Get
            Return CStr(Getter("ChangedBy"))
        End Get
    End Property

    Public Overridable ReadOnly Property ChangedOn() As Date _
      Implements IAdvertisingAdColorWebmedia.ChangedOn
        Get
            Return CDate(Getter("ChangedOn"))
        End Get
    End Property

    Public Overridable ReadOnly Property ConcurrencyId() As Long _
      Implements IAdvertisingAdColorWebmedia.ConcurrencyId
        Get
            ' CLng gives 0 when the field holds Nothing.
            Return CLng(Getter("ConcurrencyId"))
        End Get
    End Property


    ''' <summary>
    ''' This list property displays the different Advertising Products.
    ''' </summary>
    Public Overridable ReadOnly Property Products() As Global.CALNENIX.API.AdvertisingInfo.IAdvertisingProducts _
      Implements IAdvertisingAdColorWebmedia.Products
        Get
            ' The product list comes through the same Getter as the scalar fields, and the cast
            ' fails if anything other than IAdvertisingProducts is stored under this key.
            Return CType(Getter("Products"), Global.CALNENIX.API.AdvertisingInfo.IAdvertisingProducts)
        End Get
    End Property

#End Region

    ''' <Summary>
    ''' Property Descriptors object used for databinding
    ''' </Summary>
    Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
        ' This Bindable(True) filter drops every property that is not marked bindable from the
        ' result.
        Dim attributes(0) As Attribute
        attributes(0) = New System.ComponentModel.BindableAttribute(True)
        ' Descriptors are read from the concrete type that App resolves for the interface, through
        ' App.TypeCache, so that type need not be this class.
        Dim properties As System.ComponentModel.PropertyDescriptorCollection = App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(Global.CALNENIX.API.AdvertisingInfo.IAdvertisingAdColorWebmedia)), attributes)
        ' PropertyOrder(10) declares eleven slots, indexes 0 to 10, one for each name below.
        Dim PropertyOrder(10) As String
        PropertyOrder(0) = "AdColorWebmediaCode"
        PropertyOrder(1) = "Description"
        PropertyOrder(2) = "EnableForPrintProductFlag"
        PropertyOrder(3) = "EnableForWebProductFlag"
        PropertyOrder(4) = "EnableForAllProductsFlag"
        PropertyOrder(5) = "ActiveFlag"
        PropertyOrder(6) = "AddedBy"
        PropertyOrder(7) = "AddedOn"
        PropertyOrder(8) = "ChangedBy"
        PropertyOrder(9) = "ChangedOn"
        PropertyOrder(10) = "ConcurrencyId"
        ' Sort places the named descriptors first in this order, and any other bindable
        ' descriptor, such as Products, follows in the collection's default order.
        Return properties.Sort(PropertyOrder)
    End Function

End Class
' End of AdvertisingAdColorWebmedia class
End Namespace
