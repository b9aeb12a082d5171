' An advertising ad type is held as a business object that stores no fields of its own: every
' property reads and writes through the base class's Getter and Setter by column name. The
' constructors pass their arguments to the base to build a standalone object, a collection-owned
' object with or without a data row, a schema-based object, or a deserialized object.
' ContainerType links the object to the AdvertisingAdTypes collection. PropertyDescriptors returns
' the bindable properties in a fixed column order for data-bound views.
Imports CALNENIX.API.AdvertisingInfo

Namespace AdvertisingInfo
<System.Serializable()>
<System.ComponentModel.Description("Advertising Ad Type")>
Public Class AdvertisingAdType
Inherits CALNENIX.API.Core.BusinessObject
Implements CALNENIX.API.AdvertisingInfo.IAdvertisingAdType

Public Sub New()
    MyBase.New()
End Sub
Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection)
    ' Nothing is passed as the row, so the object belongs to the container but has no data row
    ' behind it yet.
    MyBase.New(Container, Nothing)
End Sub
Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection, ByVal Row As System.Data.DataRow)
    MyBase.New(Container, Row)
End Sub

Public Sub New(ByVal Schema As CALNENIX.API.Core.ISchema)
    MyBase.New(Schema)
End Sub
''' <summary>
''' Deserialization constructor, which hands the serialized info and context to the base to rebuild
''' the object.
''' </summary>
Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
    MyBase.New(info, context)
End Sub

Public Overrides ReadOnly Property ContainerType() As System.Type
    Get
        ' Tells the base which collection type holds objects of this class.
        Return GetType(AdvertisingAdTypes)
    End Get
End Property

Public Overridable Property AdTypeCode As String Implements CALNENIX.API.AdvertisingInfo.IAdvertisingAdType.AdTypeCode
    Get
        ' The column name string is the only link between a property and its stored value, so each
        ' getter and setter must use the same name.
        Return Getter(Of String)("AdTypeCode")
    End Get
    Set
        Setter("AdTypeCode", Value)
    End Set
End Property

Public Overridable Property Description As String Implements CALNENIX.API.AdvertisingInfo.IAdvertisingAdType.Description
    Get
        Return Getter(Of String)("Description")
    End Get
    Set
        Setter("Description", Value)
    End Set
End Property

Public Overridable Property EnableForPrintProductFlag As Boolean Implements CALNENIX.API.AdvertisingInfo.IAdvertisingAdType.EnableForPrintProductFlag
    Get
        Return Getter(Of Boolean)("EnableForPrintProductFlag")
    End Get
    Set
        Setter("EnableForPrintProductFlag", Value)
    End Set
End Property

Public Overridable Property EnableForWebProductFlag As Boolean Implements CALNENIX.API.AdvertisingInfo.IAdvertisingAdType.EnableForWebProductFlag
    Get
        Return Getter(Of Boolean)("EnableForWebProductFlag")
    End Get
    Set
        Setter("EnableForWebProductFlag", Value)
    End Set
End Property

Public Overridable Property EnableForAllProductsFlag As Boolean Implements CALNENIX.API.AdvertisingInfo.IAdvertisingAdType.EnableForAllProductsFlag
    Get
        Return Getter(Of Boolean)("EnableForAllProductsFlag")
    End Get
    Set
        Setter("EnableForAllProductsFlag", Value)
    End Set
End Property

Public Overridable Property ActiveFlag As Boolean Implements CALNENIX.API.AdvertisingInfo.IAdvertisingAdType.ActiveFlag
    Get
        Return Getter(Of Boolean)("ActiveFlag")
    End Get
    Set
        Setter("ActiveFlag", Value)
    End Set
End Property

''' <summary>
''' The audit fields AddedBy, AddedOn, ChangedBy and ChangedOn, and ConcurrencyId, have no Set
''' block, so callers can read them but cannot change them through this class.
''' </summary>
Public Overridable ReadOnly Property AddedBy As String Implements CALNENIX.API.AdvertisingInfo.IAdvertisingAdType.AddedBy
    Get
        Return Getter(Of String)("AddedBy")
    End Get
End Property

Public Overridable ReadOnly Property AddedOn As Date Implements CALNENIX.API.AdvertisingInfo.IAdvertisingAdType.AddedOn
    Get
        Return Getter(Of Date)("AddedOn")
    End Get
End Property

Public Overridable ReadOnly Property ChangedBy As String Implements CALNENIX.API.AdvertisingInfo.IAdvertisingAdType.ChangedBy
    Get
        Return Getter(Of String)("ChangedBy")
    End Get
End Property

Public Overridable ReadOnly Property ChangedOn As Date Implements CALNENIX.API.AdvertisingInfo.IAdvertisingAdType.ChangedOn
    Get
        Return Getter(Of Date)("ChangedOn")
    End Get
End Property

Public Overridable ReadOnly Property ConcurrencyId As Long Implements CALNENIX.API.AdvertisingInfo.IAdvertisingAdType.ConcurrencyId
    Get
        Return Getter(Of Long)("ConcurrencyId")
    End Get
End Property

Public Overridable ReadOnly Property Products As CALNENIX.API.AdvertisingInfo.IAdvertisingProducts Implements CALNENIX.API.AdvertisingInfo.IAdvertisingAdType.Products
    Get
        ' The related products collection is read through the same by-name Getter as the scalar
        ' columns.
        Return Getter(Of CALNENIX.API.AdvertisingInfo.IAdvertisingProducts)("Products")
    End Get
End Property

Public Overridable Property IncludeInDisplayAdPageCountFlag As Boolean Implements CALNENIX.API.AdvertisingInfo.IAdvertisingAdType.IncludeInDisplayAdPageCountFlag
    Get
        Return Getter(Of Boolean)("IncludeInDisplayAdPageCountFlag")
    End Get
    Set
        Setter("IncludeInDisplayAdPageCountFlag", Value)
    End Set
End Property

''' <summary>
''' Builds the descriptor list that data binding uses to show this type's columns.
''' </summary>
Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
    Dim attr(0) As System.Attribute
    ' An upper bound of 11 gives 12 slots, one for each named property below, so adding a column
    ' means raising the bound and filling the new slot; Products is not in the list.
    Dim sortNames(11) As String
    Dim props As System.ComponentModel.PropertyDescriptorCollection

    sortNames(0) = "AdTypeCode"
    sortNames(1) = "Description"
    sortNames(2) = "EnableForPrintProductFlag"
    sortNames(3) = "EnableForWebProductFlag"
    sortNames(4) = "EnableForAllProductsFlag"
    sortNames(5) = "ActiveFlag"
    sortNames(6) = "AddedBy"
    sortNames(7) = "AddedOn"
    sortNames(8) = "ChangedBy"
    sortNames(9) = "ChangedOn"
    sortNames(10) = "ConcurrencyId"
    sortNames(11) = "IncludeInDisplayAdPageCountFlag"

    ' This filter keeps only properties marked Bindable(True).
    attr(0) = New System.ComponentModel.BindableAttribute(True)
    ' Finds the API type that implements the interface and reads its filtered properties through
    ' the shared type cache.
    props = App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(CALNENIX.API.AdvertisingInfo.IAdvertisingAdType)), attr)
    ' Sort puts the named properties first in array order, from AdTypeCode to
    ' IncludeInDisplayAdPageCountFlag, and places any others after them in the collection's
    ' default order.
    Return props.Sort(sortNames)
End Function

End Class
End Namespace
