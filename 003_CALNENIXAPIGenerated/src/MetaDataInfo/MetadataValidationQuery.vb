#Region "Imports statements"

Imports System
Imports System.ComponentModel
Imports CALNENIX.API.Core
Imports CALNENIX.Enumerations
Imports System.Collections.Generic
Imports CALNENIX.API.MetaDataInfo
Imports System.Reflection

#End Region

Namespace MetaDataInfo

    ''' <summary>
    ''' Typed business object for one metadata validation query row. Each accessor reads or writes a
    ''' field by its property name string, so those strings must match the property names used for
    ''' this record.
    ''' </summary>
    <Serializable()> _
    <System.ComponentModel.Description("Metadata Validation Query")> _
    Public Class MetadataValidationQuery
        Inherits BusinessObject
        Implements IMetadataValidationQuery


        Public Sub New()
        End Sub


        Public Sub New(Container As IBusinessObjectCollection)
            MyBase.New(Container)
        End Sub

        Public Sub New(Container As IBusinessObjectCollection, Row As DataRow)
            MyBase.New(Container, Row)
        End Sub

        Public Sub New(Schema As ISchema)
            MyBase.New(Schema)

        End Sub

#Region "Class constructors (Serialize)"

        Public Sub New(Info As Runtime.Serialization.SerializationInfo, Context As Runtime.Serialization.StreamingContext)
            MyBase.New(Info, Context)

        End Sub

#End Region


        Public Overrides ReadOnly Property ContainerType() As Type
            Get
                ' Names the collection type that holds these objects.
                Return GetType(MetadataValidationQuerys)
            End Get
        End Property


        ''' <summary>Key property for the underlying database table, holds both primary (starting) and secondary (corresponding) key values</summary>
        <System.ComponentModel.Category("Key")> _
        Public Overridable Property MetadataValidationQueryId() As Long Implements IMetadataValidationQuery.MetadataValidationQueryId
            Get
                ' CType of a missing value to Long gives 0 rather than failing. The Integer, Date
                ' and Boolean accessors below likewise fall back to 0, the default Date and False.
                Return CType(Getter("MetadataValidationQueryId"), Long)
            End Get
            Set(Value As Long)
                Setter("MetadataValidationQueryId", Value)
            End Set
        End Property


        ''' <summary>This property will hold the validation error code or reference. When the query fails, this code will be returned as an error. It must reference cd_validation_error.val_id. Required.</summary>
        <System.ComponentModel.Category("Value")> _
        Public Overridable Property ValidationCode() As ICode Implements IMetadataValidationQuery.ValidationCode
            Get
                Return CType(Getter("ValidationCode"), ICode)
            End Get
            Set(Value As ICode)
                Setter("ValidationCode", Value)
            End Set
        End Property


        ''' <summary>This property will hold the validation error code or reference. When the query fails, this code will be returned as an error. It must reference cd_validation_error.val_id. Required.</summary>
        <System.ComponentModel.Category("Value")> _
        Public Property ValidationCodeString() As String
            Get
                ' Passing True to Getter yields the code as text, so this property carries the
                ' string form of the same ValidationCode field.
                Return CType(Getter("ValidationCode", True), String)
            End Get
            Set(Value As String)
                ' The text is looked up in the list of the current ValidationCode object, so a
                ' code object must already be present before this setter is used.
                ValidationCode = ValidationCode.List(Value).ToCodeObject
            End Set
        End Property


        ''' <summary>This is where we specify the field that we are validating.</summary>
        <System.ComponentModel.Category("Value")> _
        Public Overridable Property ColumnName() As String Implements IMetadataValidationQuery.ColumnName
            Get
                Return CType(Getter("ColumnName"), String)
            End Get
            Set(Value As String)
                Setter("ColumnName", Value)
            End Set
        End Property


        ''' <summary>When all other fields are specified--relationship operator: (=, &lt;&gt;, &gt;=, etc).</summary>
        <System.ComponentModel.Category("Value")> _
        Public Overridable Property OperatorCode() As ICode Implements IMetadataValidationQuery.OperatorCode
            Get
                Return CType(Getter("OperatorCode"), ICode)
            End Get
            Set(Value As ICode)
                Setter("OperatorCode", Value)
            End Set
        End Property


        ''' <summary>When all other fields are specified--relationship operator: (=, &lt;&gt;, &gt;=, etc).</summary>
        <System.ComponentModel.Category("Value")> _
        Public Property OperatorCodeString() As String
            Get
                ' String view of the same OperatorCode field.
                Return CType(Getter("OperatorCode", True), String)
            End Get
            Set(Value As String)
                ' The text is resolved through the current OperatorCode object's list, so that
                ' object must be set first.
                OperatorCode = OperatorCode.List(Value).ToCodeObject
            End Set
        End Property


        ''' <summary>This is where we specify the field that we are filtering on.</summary>
        <System.ComponentModel.Category("Value")> _
        Public Overridable Property FilterData() As String Implements IMetadataValidationQuery.FilterData
            Get
                Return CType(Getter("FilterData"), String)
            End Get
            Set(Value As String)
                Setter("FilterData", Value)
            End Set
        End Property


        ''' <summary>Queries will be executed in a specific order, based on the query order. Queries should be organized according to ascending values of query order.</summary>
        <System.ComponentModel.Category("Value")> _
        Public Overridable Property QueryOrder() As Integer Implements IMetadataValidationQuery.QueryOrder
            Get
                ' Queries are meant to run in ascending QueryOrder. Equal values leave their
                ' relative order undefined here.
                Return CType(Getter("QueryOrder"), Integer)
            End Get
            Set(Value As Integer)
                Setter("QueryOrder", Value)
            End Set
        End Property


        ''' <summary>If a validation query requires multiple query filters.</summary>
        <System.ComponentModel.Category("Value")> _
        Public Overridable Property ConnectorCode() As ICode Implements IMetadataValidationQuery.ConnectorCode
            Get
                Return CType(Getter("ConnectorCode"), ICode)
            End Get
            Set(Value As ICode)
                Setter("ConnectorCode", Value)
            End Set
        End Property


        ''' <summary>If a validation query requires multiple query filters.</summary>
        <System.ComponentModel.Category("Value")> _
        Public Property ConnectorCodeString() As String
            Get
                ' String view of the same ConnectorCode field.
                Return CType(Getter("ConnectorCode", True), String)
            End Get
            Set(Value As String)
                ' The text is resolved through the current ConnectorCode object's list, so that
                ' object must be set first.
                ConnectorCode = ConnectorCode.List(Value).ToCodeObject
            End Set
        End Property


        ''' <summary>This property displays the name of the person who added the record.</summary>
        <System.ComponentModel.Category("Audit")> _
        Public Overridable ReadOnly Property AddedBy() As String Implements IMetadataValidationQuery.AddedBy
            Get
                ' The audit fields and ConcurrencyId have no setter on this class, so callers can
                ' only read them.
                Return CType(Getter("AddedBy"), String)
            End Get
        End Property


        ''' <summary>This property displays the date the record was added.</summary>
        <System.ComponentModel.Category("Audit")> _
        Public Overridable ReadOnly Property AddedOn() As Date Implements IMetadataValidationQuery.AddedOn
            Get
                Return CType(Getter("AddedOn"), Date)
            End Get
        End Property


        ''' <summary>This property displays the name of the person who last modified the record.</summary>
        <System.ComponentModel.Category("Audit")> _
        Public Overridable ReadOnly Property ChangedBy() As String Implements IMetadataValidationQuery.ChangedBy
            Get
                Return CType(Getter("ChangedBy"), String)
            End Get
        End Property


        ''' <summary>This property displays the date the record was last modified.</summary>
        <System.ComponentModel.Category("Audit")> _
        Public Overridable ReadOnly Property ChangedOn() As Date Implements IMetadataValidationQuery.ChangedOn
            Get
                Return CType(Getter("ChangedOn"), Date)
            End Get
        End Property


        ''' <summary>This field is used for concurrency checking.</summary>
        <System.ComponentModel.Category("System")> _
        Public Overridable ReadOnly Property ConcurrencyId() As Long Implements IMetadataValidationQuery.ConcurrencyId
            Get
                Return CType(Getter("ConcurrencyId"), Long)
            End Get
        End Property


        ''' <summary>This flag indicates that the current user has already submitted and it tells the system whether the current user can edit or update fields on the screen.</summary>
        <System.ComponentModel.Category("Value")> _
        Public Overridable Property SubmittedFlag() As Boolean Implements IMetadataValidationQuery.SubmittedFlag
            Get
                Return CType(Getter("SubmittedFlag"), Boolean)
            End Get
            Set(Value As Boolean)
                Setter("SubmittedFlag", Value)
            End Set
        End Property

        ''' <summary>
        ''' Returns the bindable properties in a fixed display order. The *String helper properties
        ''' are not in the list.
        ''' </summary>
        Public Shared Shadows Function PropertyDescriptors() As PropertyDescriptorCollection

            Dim propertyList As String()

            ' This array sets the display order. Sort places the listed names first in this order
            ' and any other names after them alphabetically, so a new property needs adding here
            ' to keep its place.
            propertyList = New String() {"MetadataValidationQueryId", "ValidationCode", "ColumnName", "OperatorCode", "FilterData", "QueryOrder", "ConnectorCode", "AddedBy", "AddedOn", "ChangedBy", "ChangedOn", "ConcurrencyId", "SubmittedFlag"}
            ' Only properties marked Bindable(True) are included.
            Dim descriptorCollection As PropertyDescriptorCollection = App.TypeCache.GetProperties(GetAPITypeForInterface(GetType(IMetadataValidationQuery)), New Attribute() {New BindableAttribute(True)})
            Return descriptorCollection.Sort(propertyList)

        End Function


    End Class


End Namespace
