' Represents one metadata column record as a business object: every property reads and writes the
' base class's field store through Getter and Setter, keyed by the field name as a string. The
' constructors only forward to BusinessObject, so an instance is built from a container (with or
' without a data row), from a schema, or from serialized data. The two code-valued fields are
' exposed twice, as an ICode object and as a String view of the same field. The shared
' PropertyDescriptors call gives data-binding code the bindable properties in a fixed order.
Imports CALNENIX.API.Core
Imports CALNENIX.API.MetaDataInfo

Namespace MetaDataInfo
<Serializable()>
<System.ComponentModel.Description("Metadata Column")>
Public Class MetadataColumn
    Inherits CALNENIX.API.Core.BusinessObject
    Implements CALNENIX.API.MetaDataInfo.IMetadataColumn

	#Region " Constructors "

	Public Sub New()

		MyBase.New()

	End Sub

	Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection)
		' Passes Nothing as the row, so the object is attached to its container without being
		' filled from an existing data row.
		MyBase.New(Container, Nothing)
	End Sub

	Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection, ByVal Row As System.Data.DataRow)

		MyBase.New(Container, Row)

	End Sub

	Public Sub New(ByVal Schema As CALNENIX.API.Core.ISchema)

		MyBase.New(Schema)

	End Sub

	''' <summary>
	''' Called when a serialized instance is rebuilt; the SerializationInfo and context go straight
	''' to BusinessObject, since this class keeps no fields of its own.
	''' </summary>
	Public Sub New(info As System.Runtime.Serialization.SerializationInfo, context As System.Runtime.Serialization.StreamingContext)
		MyBase.New(info, context)
	End Sub
	#End Region 'Constructors

#Region " Properties "

    ''' <summary>
    ''' Names the concrete generated MetadataColumns class, not an interface, as the collection type
    ''' that holds these objects.
    ''' </summary>
    Public Overrides ReadOnly Property ContainerType As Type
        Get
            Return GetType(CALNENIX.API.Generated.MetaDataInfo.MetadataColumns)
        End Get
    End Property

    Public Overridable Property TableName As String Implements CALNENIX.API.MetaDataInfo.IMetadataColumn.TableName
        Get
            ' Getter returns an untyped value that is converted to String on return. The key must
            ' match the field name exactly, because the string is not checked at compile time.
            Return Getter("TableName")
        End Get
        Set(value As String)
            Setter("TableName", value)
        End Set
    End Property

    Public Overridable Property ColumnName As String Implements CALNENIX.API.MetaDataInfo.IMetadataColumn.ColumnName
        Get
            Return Getter("ColumnName")
        End Get
        Set(value As String)
            Setter("ColumnName", value)
        End Set
    End Property

    Public Overridable Property ColumnCaption As String Implements CALNENIX.API.MetaDataInfo.IMetadataColumn.ColumnCaption
        Get
            Return Getter("ColumnCaption")
        End Get
        Set(value As String)
            Setter("ColumnCaption", value)
        End Set
    End Property

    Public Overridable Property SystemFlag As Boolean Implements CALNENIX.API.MetaDataInfo.IMetadataColumn.SystemFlag
        Get
            ' The untyped value from Getter is converted to Boolean here.
            Return Getter("SystemFlag")
        End Get
        Set(value As Boolean)
            Setter("SystemFlag", value)
        End Set
    End Property

    Public Overridable Property DatatypeCode As CALNENIX.API.Core.ICode Implements CALNENIX.API.MetaDataInfo.IMetadataColumn.DatatypeCode
        Get
            ' The stored value is cast explicitly to ICode, so a stored object that does not
            ' implement ICode fails here rather than at the caller.
            Return CType(Getter("DatatypeCode"), CALNENIX.API.Core.ICode)
        End Get
        Set(value As CALNENIX.API.Core.ICode)
            Setter("DatatypeCode", value)
        End Set
    End Property

    Public Property DatatypeCodeString() As String Implements CALNENIX.API.MetaDataInfo.IMetadataColumn.DatatypeCodeString
        Get
            ' Reads the same DatatypeCode field, but through the Getter overload with True, and
            ' returns a String instead of the ICode object. Both properties therefore reflect one
            ' stored value.
            Return Getter("DatatypeCode", True)
        End Get
        Set(value As String)
            ' Looks the string up through List on the code object and turns the match into an
            ' ICode with ToCodeObject. It then assigns through the DatatypeCode setter, so the
            ' field is written by a single path.
            DatatypeCode = DatatypeCode.List(Value).ToCodeObject()
        End Set
    End Property

    Public Overridable Property ColumnSize As Integer Implements CALNENIX.API.MetaDataInfo.IMetadataColumn.ColumnSize
        Get
            Return Getter("ColumnSize")
        End Get
        Set(value As Integer)
            Setter("ColumnSize", value)
        End Set
    End Property

    Public Overridable Property ColumnPrecision As Integer Implements CALNENIX.API.MetaDataInfo.IMetadataColumn.ColumnPrecision
        Get
            Return Getter("ColumnPrecision")
        End Get
        Set(value As Integer)
            Setter("ColumnPrecision", value)
        End Set
    End Property

    Public Overridable Property RequiredFlag As Boolean Implements CALNENIX.API.MetaDataInfo.IMetadataColumn.RequiredFlag
        Get
            Return Getter("RequiredFlag")
        End Get
        Set(value As Boolean)
            Setter("RequiredFlag", value)
        End Set
    End Property

    Public Overridable Property ControltypeCode As CALNENIX.API.Core.ICode Implements CALNENIX.API.MetaDataInfo.IMetadataColumn.ControltypeCode
        Get
            Return CType(Getter("ControltypeCode"), CALNENIX.API.Core.ICode)
        End Get
        Set(value As CALNENIX.API.Core.ICode)
            Setter("ControltypeCode", value)
        End Set
    End Property

    Public Property ControltypeCodeString() As String Implements CALNENIX.API.MetaDataInfo.IMetadataColumn.ControltypeCodeString
        Get
            ' Same pattern as DatatypeCodeString, applied to the ControltypeCode field.
            Return Getter("ControltypeCode", True)
        End Get
        Set(value As String)
            ControltypeCode = ControltypeCode.List(Value).ToCodeObject()
        End Set
    End Property

    Public Overridable Property ListSql As String Implements CALNENIX.API.MetaDataInfo.IMetadataColumn.ListSql
        Get
            Return Getter("ListSql")
        End Get
        Set(value As String)
            Setter("ListSql", value)
        End Set
    End Property

    Public Overridable Property DisplayOrder As Integer Implements CALNENIX.API.MetaDataInfo.IMetadataColumn.DisplayOrder
        Get
            Return Getter("DisplayOrder")
        End Get
        Set(value As Integer)
            Setter("DisplayOrder", value)
        End Set
    End Property

    ''' <summary>
    ''' The audit properties from here through ConcurrencyId have no setter, so their values come
    ''' only from the stored record and not from callers of this class.
    ''' </summary>
    Public Overridable ReadOnly Property AddedBy As String Implements CALNENIX.API.MetaDataInfo.IMetadataColumn.AddedBy
        Get
            Return Getter("AddedBy")
        End Get
    End Property

    Public Overridable ReadOnly Property AddedOn As Date Implements CALNENIX.API.MetaDataInfo.IMetadataColumn.AddedOn
        Get
            Return Getter("AddedOn")
        End Get
    End Property

    Public Overridable ReadOnly Property ChangedBy As String Implements CALNENIX.API.MetaDataInfo.IMetadataColumn.ChangedBy
        Get
            Return Getter("ChangedBy")
        End Get
    End Property

    Public Overridable ReadOnly Property ChangedOn As Date Implements CALNENIX.API.MetaDataInfo.IMetadataColumn.ChangedOn
        Get
            Return Getter("ChangedOn")
        End Get
    End Property

    Public Overridable ReadOnly Property ConcurrencyId As Long Implements CALNENIX.API.MetaDataInfo.IMetadataColumn.ConcurrencyId
        Get
            ' ConcurrencyId is returned as a Long, so the untyped stored value must convert to a
            ' 64-bit integer.
            Return Getter("ConcurrencyId")
        End Get
    End Property

    Public Overridable Property SubmittedFlag As Boolean Implements CALNENIX.API.MetaDataInfo.IMetadataColumn.SubmittedFlag
        Get
            Return Getter("SubmittedFlag")
        End Get
        Set(value As Boolean)
            Setter("SubmittedFlag", value)
        End Set
    End Property

    Public Overridable Property PkFlag As Boolean Implements CALNENIX.API.MetaDataInfo.IMetadataColumn.PkFlag
        Get
            Return Getter("PkFlag")
        End Get
        Set(value As Boolean)
            Setter("PkFlag", value)
        End Set
    End Property

    Public Overridable Property ApiName As String Implements CALNENIX.API.MetaDataInfo.IMetadataColumn.ApiName
        Get
            Return Getter("ApiName")
        End Get
        Set(value As String)
            Setter("ApiName", value)
        End Set
    End Property
#End Region 'Properties

#Region " Property Descriptors "

	''' <summary>
	''' Replaces the base descriptor list with one limited to properties marked Bindable(True) and
	''' ordered by propertyList.
	''' </summary>
	Public Overloads Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection

        Dim Attributes(0) As System.Attribute
        ' A VB array bound of 18 gives 19 slots, one for each stored property in declaration
        ' order. The two String views of the code fields are not listed. Adding a stored property
        ' needs a new slot here and a larger bound.
        Dim propertyList(18) As String

        propertyList(0) = "TableName"
        propertyList(1) = "ColumnName"
        propertyList(2) = "ColumnCaption"
        propertyList(3) = "SystemFlag"
        propertyList(4) = "DatatypeCode"
        propertyList(5) = "ColumnSize"
        propertyList(6) = "ColumnPrecision"
        propertyList(7) = "RequiredFlag"
        propertyList(8) = "ControltypeCode"
        propertyList(9) = "ListSql"
        propertyList(10) = "DisplayOrder"
        propertyList(11) = "AddedBy"
        propertyList(12) = "AddedOn"
        propertyList(13) = "ChangedBy"
        propertyList(14) = "ChangedOn"
        propertyList(15) = "ConcurrencyId"
        propertyList(16) = "SubmittedFlag"
        propertyList(17) = "PkFlag"
        propertyList(18) = "ApiName"

        Attributes(0) = New System.ComponentModel.BindableAttribute(True)
        ' The type is resolved from IMetadataColumn through App rather than taken as
        ' MetadataColumn, so the descriptors describe whichever class App maps that interface to.
        ' GetProperties keeps only the properties carrying the attribute in Attributes.
        Dim coll = App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(CALNENIX.API.MetaDataInfo.IMetadataColumn)), Attributes)
		' Sort orders the descriptors by the names in propertyList, so TableName comes first and
		' ApiName last.
		Return coll.Sort(propertyList)

	End Function

#End Region ' Property Descriptors

End Class
End Namespace
