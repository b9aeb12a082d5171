' Holds one row-backed record that links a map object id to a location code, an action code and a
' field name/value pair, with read-only audit and concurrency columns. Each property reads and
' writes through the inherited Getter and Setter, keyed by a column name string. Each code
' property has a String companion. The companion reads the same column with an extra flag and
' writes by looking the text up in the current code's list. ContainerType ties the record to its
' collection class, and PropertyDescriptors returns the bindable properties in a fixed column
' order.
Imports System.ComponentModel
Imports System.Runtime.Serialization
Imports CALNENIX.API.Core
Imports CALNENIX.API.ApplicationInfo
Imports CALNENIX.Shared

Namespace ApplicationInfo

<Serializable()>
<Description("Application Sf Map Object Delete")> _
Public Class ApplicationSfMapObjectDelete
    Inherits BusinessObject
    Implements IApplicationSfMapObjectDelete
    Public Sub New()
        MyBase.New
    End Sub
    ''' <summary>
    ''' Passes Nothing as the row, so the record joins the collection without existing row data.
    ''' </summary>
    Public Sub New(ByVal Container As IBusinessObjectCollection)
        MyBase.New(Container,Nothing)
    End Sub
    Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As DataRow)
        MyBase.New(Container, Row)
    End Sub
    Public Sub New(ByVal Schema As ISchema)
        MyBase.new(Schema)
    End Sub
    ''' <summary>
    ''' Deserialization path: the SerializationInfo and context are handed straight to the base
    ''' class to rebuild the record's state.
    ''' </summary>
    Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
        MyBase.new(info, context)
    End Sub
    ''' <summary>
    ''' Reports ApplicationSfMapObjectDeletes as the collection type for this record.
    ''' </summary>
    Public Overrides ReadOnly Property ContainerType() As System.Type
        Get
            Return GetType(ApplicationSfMapObjectDeletes)
        End Get
    End Property
    <Bindable(true)>
    Public Overridable Property ApplicationSfMapObjectDeleteId As Long _
        Implements IApplicationSfMapObjectDelete.ApplicationSfMapObjectDeleteId
        Get
            ' The key string, not the property name, selects the column, so renaming one without
            ' the other breaks the mapping.
            Return Getter(Of Long)("ApplicationSfMapObjectDeleteId")
        End Get
        Set(value As Long)
            Setter("ApplicationSfMapObjectDeleteId", Value)
        End Set
    End Property
    <Bindable(true)>
    Public Overridable Property ApplicationSfMapObjectId As Long _
        Implements IApplicationSfMapObjectDelete.ApplicationSfMapObjectId
        Get
            Return Getter(Of Long)("ApplicationSfMapObjectId")
        End Get
        Set(value As Long)
            Setter("ApplicationSfMapObjectId", Value)
        End Set
    End Property
    <Bindable(true)>
    Public Overridable Property ObjectLocationTypeCode As ICode _
        Implements IApplicationSfMapObjectDelete.ObjectLocationTypeCode
        Get
            Return Getter(Of ICode)("ObjectLocationTypeCode")
        End Get
        Set(value As ICode)
            Setter("ObjectLocationTypeCode", Value)
        End Set
    End Property
    Public Property ObjectLocationTypeCodeString As String _
        Implements IApplicationSfMapObjectDelete.ObjectLocationTypeCodeString
        Get
            ' Reads the same column as ObjectLocationTypeCode, but asks Getter for a String and
            ' passes True as its second argument.
            Return Getter(Of String)("ObjectLocationTypeCode", True)
        End Get
        Set(value As String)
            ' The text is resolved against the list of the code currently held, so
            ' ObjectLocationTypeCode must already hold a code before this setter runs. The
            ' resulting code object is assigned through the ICode property, so it is stored by
            ' Setter just like a direct assignment.
            ObjectLocationTypeCode = ObjectLocationTypeCode.List.Item(value).ToCodeObject
        End Set
    End Property
    <Bindable(true)>
    Public Overridable Property ObjectActionTypeCode As ICode _
        Implements IApplicationSfMapObjectDelete.ObjectActionTypeCode
        Get
            Return Getter(Of ICode)("ObjectActionTypeCode")
        End Get
        Set(value As ICode)
            Setter("ObjectActionTypeCode", Value)
        End Set
    End Property
    Public Property ObjectActionTypeCodeString As String _
        Implements IApplicationSfMapObjectDelete.ObjectActionTypeCodeString
        Get
            Return Getter(Of String)("ObjectActionTypeCode", True)
        End Get
        Set(value As String)
            ' Same pattern as ObjectLocationTypeCodeString: the action code already held supplies
            ' the list used to resolve the text.
            ObjectActionTypeCode = ObjectActionTypeCode.List.Item(value).ToCodeObject
        End Set
    End Property
    <Bindable(true)>
    Public Overridable Property ObjectFieldName As String _
        Implements IApplicationSfMapObjectDelete.ObjectFieldName
        Get
            Return Getter(Of String)("ObjectFieldName")
        End Get
        Set(value As String)
            Setter("ObjectFieldName", Value)
        End Set
    End Property
    <Bindable(true)>
    Public Overridable Property ObjectFieldValue As String _
        Implements IApplicationSfMapObjectDelete.ObjectFieldValue
        Get
            Return Getter(Of String)("ObjectFieldValue")
        End Get
        Set(value As String)
            Setter("ObjectFieldValue", Value)
        End Set
    End Property
    ''' <summary>
    ''' Audit and concurrency columns expose only a getter, so this class offers callers no way to
    ''' set them.
    ''' </summary>
    <Bindable(true)>
    Public Overridable ReadOnly Property AddedBy As String _
        Implements IApplicationSfMapObjectDelete.AddedBy
        Get
            Return Getter(Of String)("AddedBy")
        End Get
    End Property
    <Bindable(true)>
    Public Overridable ReadOnly Property AddedOn As DateTime _
        Implements IApplicationSfMapObjectDelete.AddedOn
        Get
            Return Getter(Of DateTime)("AddedOn")
        End Get
    End Property
    <Bindable(true)>
    Public Overridable ReadOnly Property ChangedBy As String _
        Implements IApplicationSfMapObjectDelete.ChangedBy
        Get
            Return Getter(Of String)("ChangedBy")
        End Get
    End Property
    <Bindable(true)>
    Public Overridable ReadOnly Property ChangedOn As DateTime _
        Implements IApplicationSfMapObjectDelete.ChangedOn
        Get
            Return Getter(Of DateTime)("ChangedOn")
        End Get
    End Property
    <Bindable(true)>
    Public Overridable ReadOnly Property ConcurrencyId As Long _
        Implements IApplicationSfMapObjectDelete.ConcurrencyId
        Get
            Return Getter(Of Long)("ConcurrencyId")
        End Get
    End Property
    ''' <summary>
    ''' Shadows hides the base class's shared member of the same name, so calls made through this
    ''' type use this column order.
    ''' </summary>
    Public Shared Shadows Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
        ' Filter attribute for the lookup; the two String companion properties carry no Bindable
        ' attribute.
        Dim Atts() As System.Attribute = {
            New BindableAttribute(True)
        }
        ' Order of the returned descriptors: identifiers first, then the two codes and the field
        ' pair, then the audit and concurrency columns.
        Dim Cols As String() = {
            "ApplicationSfMapObjectDeleteId", "ApplicationSfMapObjectId", "ObjectLocationTypeCode", 
            "ObjectActionTypeCode", "ObjectFieldName", "ObjectFieldValue", "AddedBy", 
            "AddedOn", "ChangedBy", "ChangedOn", "ConcurrencyId"
        }
        ' Descriptors are fetched from the shared type cache for the API type mapped to the
        ' interface, rather than from this class, and are then sorted by Cols.
        Return App.TypeCache.GetProperties(GetAPITypeForInterface(GetType(IApplicationSfMapObjectDelete)),Atts).Sort(Cols)
    End Function
End Class
End Namespace
