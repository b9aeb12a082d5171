Imports CALNENIX
Imports CALNENIX.API
Imports CALNENIX.API.Core
Imports CALNENIX.API.MetaDataInfo

Namespace MetaDataInfo

    ''' <summary>
    ''' A metadata saved query detail object
    ''' </summary>
    <Serializable()> _
    <ComponentModel.Description("Metadata Saved Query Detail")> _
    Public Class MetadataSavedQueryDetail
        Inherits Core.BusinessObject
        Implements IMetadataSavedQueryDetail

#Region " Static Interface "

        ''' <summary>
        ''' Returns the bindable properties of the type registered for IMetadataSavedQueryDetail,
        ''' with the names in props placed first in the given order and any other properties after
        ''' them in the collection's default order.
        ''' </summary>
        Public Shared Function PropertyDescriptors() As ComponentModel.PropertyDescriptorCollection
            Dim atts(0) As Attribute
            ' Each entry must match a property name exactly. A name with no matching property is
            ' skipped, and a property missing from this list sorts after the listed ones.
            Dim props() As String = {"QueryName", "ViewName", "ColumnName", "DisplayOrder", _
                                     "OperatorCode", "FilterData", "QueryOrder", "AddedBy", _
                                     "AddedOn", "ChangedBy", "ChangedOn", "ConcurrencyId"}

            ' Only properties marked Bindable(True) pass this filter, so a property without that
            ' attribute never appears in the result.
            atts(0) = New ComponentModel.BindableAttribute(True)
            ' The type comes from App rather than GetType(MetadataSavedQueryDetail), so any type
            ' registered in its place for the interface supplies the properties.
            PropertyDescriptors = App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(IMetadataSavedQueryDetail)), atts)
            ' Sort returns a new collection; the unsorted one assigned to the function name above
            ' is not what the caller receives.
            Return PropertyDescriptors.Sort(props)

        End Function

#End Region

#Region "Public Constructors"

        ''' <summary>
        ''' Create a new metadata saved query detail object
        ''' </summary>
        Public Sub New()
            MyBase.New()
        End Sub


        ''' <summary>
        ''' Create a new metadata saved query detail object
        ''' </summary>
        ''' <param name="Container">The metadata saved query detail container that will contain this new metadata saved query detail object</param>
        Public Sub New(ByVal Container As IBusinessObjectCollection)
            MyBase.New(Container, Nothing)
        End Sub

        ''' <summary>
        ''' Create a new metadata saved query detail object
        ''' </summary>
        ''' <param name="Container">The metadata saved query detail container that will contain this new metadata saved query detail object</param>
        ''' <param name="Row">A data row used to populate this metadata saved query detail</param>
        Public Sub New(ByVal Container As IBusinessObjectCollection, _
                       ByVal Row As DataRow)
            MyBase.New(Container, Row)
        End Sub


        ''' <summary>
        ''' Creates a new instance of the <see cref="Core.BusinessObject">BusinessObject</see> class
        ''' </summary>
        ''' <param name="Schema">Describes the type of object that is to be instantiated</param>
        Public Sub New(ByVal Schema As ISchema)
            MyBase.New(Schema)
        End Sub


        ''' <summary>
        ''' Deserialize a metadata saved query detail object
        ''' </summary>
        ''' <param name="info">Serialization information describing the serialized object</param>
        ''' <param name="context">Identifies the source and destination of the serialized information</param>
        Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
        End Sub


#End Region

#Region "Public Properties"

        ''' <summary>
        ''' Returns the type of container that contains objects of this type
        ''' </summary>
        Public Overrides ReadOnly Property ContainerType() As Type
            Get
                ' Pairs this item with MetadataSavedQueryDetails, which matches the
                ' IMetadataSavedQueryDetails list that a saved query uses for its Details.
                Return GetType(MetadataSavedQueryDetails)
            End Get
        End Property

        Public Overridable Property QueryName() As String Implements IMetadataSavedQueryDetail.QueryName
            Get
                Return Getter("QueryName")
            End Get
            Set(ByVal Value As String)
                Setter("QueryName", Value)
            End Set
        End Property

        Public Overridable Property ViewName() As String Implements IMetadataSavedQueryDetail.ViewName
            Get
                Return Getter("ViewName")
            End Get
            Set(ByVal Value As String)
                Setter("ViewName", Value)
            End Set
        End Property

        Public Overridable Property ColumnName() As String Implements IMetadataSavedQueryDetail.ColumnName
            Get
                Return Getter("ColumnName")
            End Get
            Set(ByVal Value As String)
                Setter("ColumnName", Value)
            End Set
        End Property

        Public Overridable Property DisplayOrder() As Integer Implements IMetadataSavedQueryDetail.DisplayOrder
            Get
                Return Getter("DisplayOrder")
            End Get
            Set(ByVal Value As Integer)
                Setter("DisplayOrder", Value)
            End Set
        End Property

        Public Overridable Property OperatorCode() As ICode Implements IMetadataSavedQueryDetail.OperatorCode
            Get
                Return Getter("OperatorCode")
            End Get
            Set(ByVal Value As ICode)
                Setter("OperatorCode", Value)
            End Set
        End Property

        ''' <summary>
        ''' This property has no Implements clause, so it is reachable through this class but not
        ''' through IMetadataSavedQueryDetail.
        ''' </summary>
        Public Property OperatorCodeString() As String
            Get
                Return Getter("OperatorCode", True)
            End Get
            Set(Value As String)
                ' The string is resolved through the list of the current OperatorCode, so
                ' OperatorCode must already hold a code object before this setter is used.
                Me.OperatorCode = Me.OperatorCode.List(Value).ToCodeObject()
            End Set
        End Property

        Public Overridable Property FilterData() As String Implements IMetadataSavedQueryDetail.FilterData
            Get
                Return Getter("FilterData")
            End Get
            Set(ByVal Value As String)
                Setter("FilterData", Value)
            End Set
        End Property

        Public Overridable Property QueryOrder() As Integer Implements IMetadataSavedQueryDetail.QueryOrder
            Get
                Return Getter("QueryOrder")
            End Get
            Set(ByVal Value As Integer)
                Setter("QueryOrder", Value)
            End Set
        End Property

        ''' <summary>
        ''' The audit and concurrency properties have no setters here; callers can read these values
        ''' but cannot assign them through this class.
        ''' </summary>
        Public Overridable ReadOnly Property AddedBy() As String Implements IMetadataSavedQueryDetail.AddedBy
            Get
                Return Getter("AddedBy")
            End Get
        End Property

        Public Overridable ReadOnly Property AddedOn() As Date Implements IMetadataSavedQueryDetail.AddedOn
            Get
                Return Getter("AddedOn")
            End Get
        End Property

        Public Overridable ReadOnly Property ChangedBy() As String Implements IMetadataSavedQueryDetail.ChangedBy
            Get
                Return Getter("ChangedBy")
            End Get
        End Property

        Public Overridable ReadOnly Property ChangedOn() As Date Implements IMetadataSavedQueryDetail.ChangedOn
            Get
                Return Getter("ChangedOn")
            End Get
        End Property

        Public Overridable ReadOnly Property ConcurrencyId() As Long Implements IMetadataSavedQueryDetail.ConcurrencyId
            Get
                Return Getter("ConcurrencyId")
            End Get
        End Property

#End Region

    End Class

End Namespace
