' Wraps one web metadata table record as a business object: each property reads or writes a named
' column through the inherited Getter and Setter, keyed by the same string as the property name.
' The audit columns and ConcurrencyId have only getters here. Fields exposes the child field
' collection as IWebMetadataFields. PropertyDescriptors gives data binding this type's bindable
' properties in a fixed column order.
Imports System.ComponentModel
Imports CALNENIX.API.Core
Imports CALNENIX.API.WebInfo

Namespace WebInfo

''' <summary>
''' Because the class is marked Serializable, it also needs the SerializationInfo constructor below
''' so the base class can rebuild its state when deserialized.
''' </summary>
<Serializable(), Description("Web Metadata Table")> _
Public Class WebMetadataTable
    Inherits BusinessObject
    Implements IWebMetadataTable

#Region " Object Code "

#Region " Constructors "

    ' Empty constructor is required for serialization.
    Public Sub New()

        MyBase.New()

    End Sub

    Public Sub New(ByVal Container As IBusinessObjectCollection)
        ' Passing Nothing for the row leaves it to the base class to decide how a record is
        ' created when it is not backed by an existing DataRow.
        MyBase.New(Container, Nothing)
    End Sub

    Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As System.Data.DataRow)
        ' Binds this object to an existing DataRow inside its owning collection, so property reads
        ' and writes go through that row's column values.
        MyBase.New(Container, Row)
    End Sub

    Public Sub New(ByVal Schema As ISchema)
        MyBase.New(Schema)
    End Sub

    ' This is used in serialization (remoting)
    Public Sub New(ByVal Info As System.Runtime.Serialization.SerializationInfo, ByVal Context As System.Runtime.Serialization.StreamingContext)

        MyBase.New(Info, Context)

    End Sub

#End Region

#Region " Container Properties "

    ''' <summary>
    ''' Tells the base class which collection type holds instances of this object.
    ''' </summary>
    Public Overrides ReadOnly Property ContainerType() As Type
        Get
            Return GetType(WebMetadataTables)
        End Get
    End Property

#End Region

#End Region

    Public Overridable Overloads Property WebMetadataTableId() As Int64 Implements IWebMetadataTable.WebMetadataTableId
        Get
            ' CLng, CStr, CInt, CBool and CDate convert the untyped Getter result to each
            ' property's declared type, so a stored value that cannot convert raises
            ' InvalidCastException at read time.
            Return CLng(Getter("WebMetadataTableId"))
        End Get
        Set(ByVal Value As Int64)
            Setter("WebMetadataTableId", Value)
        End Set
    End Property
    Public Overridable Overloads Property WebPageName() As String Implements IWebMetadataTable.WebPageName
        Get
            Return CStr(Getter("WebPageName"))
        End Get
        Set(ByVal Value As String)
            Setter("WebPageName", Value)
        End Set
    End Property
    Public Overridable Overloads Property TableName() As String Implements IWebMetadataTable.TableName
        Get
            Return CStr(Getter("TableName"))
        End Get
        Set(ByVal Value As String)
            Setter("TableName", Value)
        End Set
    End Property
    Public Overridable Overloads Property TableAlias() As String Implements IWebMetadataTable.TableAlias
        Get
            Return CStr(Getter("TableAlias"))
        End Get
        Set(ByVal Value As String)
            Setter("TableAlias", Value)
        End Set
    End Property
    Public Overridable Overloads Property PrioritySequence() As Integer Implements IWebMetadataTable.PrioritySequence
        Get
            Return CInt(Getter("PrioritySequence"))
        End Get
        Set(ByVal Value As Integer)
            Setter("PrioritySequence", Value)
        End Set
    End Property
    Public Overridable Overloads Property SqlQuery() As String Implements IWebMetadataTable.SqlQuery
        Get
            Return CStr(Getter("SqlQuery"))
        End Get
        Set(ByVal Value As String)
            Setter("SqlQuery", Value)
        End Set
    End Property
    Public Overridable Overloads Property ActiveFlag() As Boolean Implements IWebMetadataTable.ActiveFlag
        Get
            Return CBool(Getter("ActiveFlag"))
        End Get
        Set(ByVal Value As Boolean)
            Setter("ActiveFlag", Value)
        End Set
    End Property
    ''' <summary>
    ''' AddedBy, AddedOn, ChangedBy and ChangedOn have no setter in this class, so callers of the
    ''' interface can only read them.
    ''' </summary>
    Public Overridable Overloads ReadOnly Property AddedBy() As String Implements IWebMetadataTable.AddedBy
        Get
            Return CStr(Getter("AddedBy"))
        End Get
    End Property
    Public Overridable Overloads ReadOnly Property AddedOn() As Date Implements IWebMetadataTable.AddedOn
        Get
            Return CDate(Getter("AddedOn"))
        End Get
    End Property
    Public Overridable Overloads ReadOnly Property ChangedBy() As String Implements IWebMetadataTable.ChangedBy
        Get
            Return CStr(Getter("ChangedBy"))
        End Get
    End Property
    Public Overridable Overloads ReadOnly Property ChangedOn() As Date Implements IWebMetadataTable.ChangedOn
        Get
            Return CDate(Getter("ChangedOn"))
        End Get
    End Property
    ''' <summary>
    ''' ConcurrencyId is exposed read-only, so callers cannot set it through this property.
    ''' </summary>
    Public Overridable Overloads ReadOnly Property ConcurrencyId() As Int64 Implements IWebMetadataTable.ConcurrencyId
        Get
            Return CLng(Getter("ConcurrencyId"))
        End Get
    End Property

    Public Overridable ReadOnly Property Fields() As IWebMetadataFields Implements IWebMetadataTable.Fields
        Get
            ' CType casts whatever Getter returns for "Fields"; a Nothing result passes through as
            ' Nothing rather than an empty collection.
            Return CType(Getter("Fields"), IWebMetadataFields)
        End Get
    End Property

#Region "Discovery"

    ''' <summary>
    ''' Shadows hides any base-class member of the same name, so calls through this type get the
    ''' list built for IWebMetadataTable.
    ''' </summary>
    Public Shared Shadows Function PropertyDescriptors() As PropertyDescriptorCollection

        Dim _att(0) As Attribute
        _att(0) = New BindableAttribute(True)

        Dim _pdc As PropertyDescriptorCollection
        ' Only properties marked Bindable(True) on the API type mapped from IWebMetadataTable are
        ' returned.
        _pdc = App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(IWebMetadataTable)), _att)

        Dim _names As String() = {"WebMetadataTableId", "WebPageName", "TableName", "TableAlias", "PrioritySequence", "SqlQuery", "ActiveFlag", "AddedBy", "AddedOn", "ChangedBy", "ChangedOn", "ConcurrencyId"}

        ' Sort puts the listed names first in this exact order; any other descriptor, such as one
        ' for Fields if present, comes after them.
        Return _pdc.Sort(_names)

    End Function

#End Region


End Class

End Namespace
