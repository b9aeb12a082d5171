' Wraps one query-view security record as a bindable business object. The four editable properties
' and the five read-only audit and concurrency properties all read and write through the base
' class Getter and Setter, keyed by the same names listed in PropertyDescriptors. Every
' constructor only forwards to BusinessObject, so row binding and serialization handling live
' there. PropertyDescriptors gives grids and designers the bindable properties of the API type
' mapped to the interface, in a fixed column order.
Imports System.Runtime.Serialization
Imports System.ComponentModel
Imports CALNENIX.Enumerations
Imports CALNENIX.API.Core
Imports CALNENIX.API.Interfaces

Namespace MetaDataInfo
''' <summary>A business object representing a Meta Data Query View Security record</summary>
<Serializable(), Description("Meta Data Query View Security")>
Public Class MetaDataQueryViewSecurity
    Inherits BusinessObject
    Implements CALNENIX.API.MetaDataInfo.IMetaDataQueryViewSecurity

    Public Sub New()
        MyBase.new()
    End Sub

    Public Sub New(Container As IBusinessObjectCollection)
        ' Passes Nothing as the row, so the object is attached to its collection with no DataRow
        ' supplied.
        MyBase.new(Container, Nothing)
    End Sub

    Public Sub New(Container As IBusinessObjectCollection, Row As DataRow)
        MyBase.new(Container, Row)
    End Sub

    Public Sub New(Schema As ISchema)
        MyBase.New(Schema)
    End Sub

    ''' <summary>
    ''' Used when the object is deserialized; all handling of info and context is left to
    ''' BusinessObject.
    ''' </summary>
    Public Sub New(info As SerializationInfo, context As StreamingContext)
        MyBase.new(info, context)
    End Sub

    Public Overrides ReadOnly Property ContainerType() As Type
        Get
            ' Names the collection type that holds these records; the getter returns the type
            ' itself, never an instance.
            Return GetType(MetaDataQueryViewSecurities)
        End Get
    End Property

    Public Overridable Property OrganizationId() As String Implements CALNENIX.API.MetaDataInfo.IMetaDataQueryViewSecurity.OrganizationId
        Get
            ' The key string passed to Getter and Setter must match the name used in the columns
            ' list of PropertyDescriptors, or binding order and data access would refer to
            ' different names.
            Return CStr(Getter("OrganizationId"))
        End Get
        Set(Value As String)
            Setter("OrganizationId", Value)
        End Set
    End Property

    Public Overridable Property OrganizationUnitId() As String Implements CALNENIX.API.MetaDataInfo.IMetaDataQueryViewSecurity.OrganizationUnitId
        Get
            Return CStr(Getter("OrganizationUnitId"))
        End Get
        Set(Value As String)
            Setter("OrganizationUnitId", Value)
        End Set
    End Property

    Public Overridable Property UserGroup() As String Implements CALNENIX.API.MetaDataInfo.IMetaDataQueryViewSecurity.UserGroup
        Get
            Return CStr(Getter("UserGroup"))
        End Get
        Set(Value As String)
            Setter("UserGroup", Value)
        End Set
    End Property

    Public Overridable Property ViewName() As String Implements CALNENIX.API.MetaDataInfo.IMetaDataQueryViewSecurity.ViewName
        Get
            Return CStr(Getter("ViewName"))
        End Get
        Set(Value As String)
            Setter("ViewName", Value)
        End Set
    End Property

    ''' <summary>
    ''' The audit and concurrency properties have no setter here, so callers can only read them;
    ''' their values come only through Getter.
    ''' </summary>
    Public Overridable ReadOnly Property AddedBy() As String Implements CALNENIX.API.MetaDataInfo.IMetaDataQueryViewSecurity.AddedBy
        Get
            Return CStr(Getter("AddedBy"))
        End Get
    End Property

    Public Overridable ReadOnly Property AddedOn() As Date Implements CALNENIX.API.MetaDataInfo.IMetaDataQueryViewSecurity.AddedOn
        Get
            Return CDate(Getter("AddedOn"))
        End Get
    End Property

    Public Overridable ReadOnly Property ChangedBy() As String Implements CALNENIX.API.MetaDataInfo.IMetaDataQueryViewSecurity.ChangedBy
        Get
            Return CStr(Getter("ChangedBy"))
        End Get
    End Property

    Public Overridable ReadOnly Property ChangedOn() As Date Implements CALNENIX.API.MetaDataInfo.IMetaDataQueryViewSecurity.ChangedOn
        Get
            Return CDate(Getter("ChangedOn"))
        End Get
    End Property

    ''' <summary>
    ''' CLng converts the stored value to a 64-bit Long, matching the Long range a concurrency
    ''' counter needs.
    ''' </summary>
    Public Overridable ReadOnly Property ConcurrencyId() As Long Implements CALNENIX.API.MetaDataInfo.IMetaDataQueryViewSecurity.ConcurrencyId
        Get
            Return CLng(Getter("ConcurrencyId"))
        End Get
    End Property

    ''' <summary>
    ''' Builds the descriptor list for data binding: only properties marked BindableAttribute(True)
    ''' on the API type resolved for the interface are kept, then Sort(columns) orders them as in
    ''' the columns array, for example OrganizationId first and ConcurrencyId last, instead of the
    ''' default order.
    ''' </summary>
    Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection
        Dim columns = {
                "OrganizationId",
                "OrganizationUnitId",
                "UserGroup",
                "ViewName",
                "AddedBy",
                "AddedOn",
                "ChangedBy",
                "ChangedOn",
                "ConcurrencyId"}
        Dim attributes = New Attribute() {New BindableAttribute(True)}
        Dim props = App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(CALNENIX.API.MetaDataInfo.IMetaDataQueryViewSecurity)), attributes)
        Return props.Sort(columns)
    End Function

End Class

End Namespace
