' Exposes one business record through typed properties and supplies the ordered property list a
' rich client binds to. Each property reads or writes its value through the inherited Getter and
' Setter, keyed by the schema property name, so the class declares no fields of its own. The nine
' editable values have getters and setters, while the five trailing audit and concurrency values
' are read-only. ContainerType ties each record to its collection class, and the shared
' PropertyDescriptors function fetches the bindable properties and sorts them into a fixed order
' for grids and property editors.
Namespace MiscellaneousInfo

    ''' <summary>
    ''' BPA Paragraph 6
    ''' </summary>
    <Serializable(), ComponentModel.Description("BPA Paragraph 6")>
    Public Class BPAParagraph6
        Inherits Core.BusinessObject
        Implements CALNENIX.API.MiscellaneousInfo.IBPAParagraph6

#Region "Constructors"

        ''' <summary>
        ''' Every constructor only forwards its arguments to the matching Core.BusinessObject
        ''' constructor, so all initialisation and storage come from the base class.
        ''' </summary>
        Public Sub New()
            MyBase.New()
        End Sub

        ''' <summary>
        ''' Creates a record attached to the collection passed in, which the base class receives
        ''' unchanged.
        ''' </summary>
        Public Sub New(Container As Core.IBusinessObjectCollection)
            MyBase.New(Container)
        End Sub

        ''' <summary>
        ''' Passes an existing DataRow, together with the owning collection, to the base
        ''' constructor.
        ''' </summary>
        Public Sub New(Container As Core.IBusinessObjectCollection, Row As DataRow)
            MyBase.New(Container, Row)
        End Sub
        ''' <summary>
        ''' Builds the record from a schema object instead of from a collection.
        ''' </summary>
        Public Sub New(Schema As Core.ISchema)
            MyBase.New(Schema)
        End Sub
        ''' <summary>
        ''' This is the signature .NET serialization looks up by exact parameter types when it
        ''' rebuilds a Serializable object, so its parameters must stay as they are.
        ''' </summary>
        Public Sub New(info As Runtime.Serialization.SerializationInfo, context As Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
        End Sub

#End Region

        Public Overrides ReadOnly Property ContainerType() As Type
            Get
                ' The collection type that holds these records.
                Return GetType(BPAParagraph6S)
            End Get
        End Property


#Region "Properties"
        ''' <summary>
        ''' Every property below is marked Bindable(True), which PropertyDescriptors filters on; a
        ''' property without the attribute would not appear in bound grids.
        ''' </summary>
        <ComponentModel.Bindable(True)>
        Public Overridable Property OrganizationId() As String Implements CALNENIX.API.MiscellaneousInfo.IBPAParagraph6.OrganizationId
            Get
                ' Each Getter and Setter takes the schema property name as a string, so a rename
                ' here must match the Name set in BPAParagraph6S.InitializeSchema.
                Return Getter("OrganizationId")
            End Get
            Set(ByVal Value As String)
                Setter("OrganizationId", Value)
            End Set
        End Property

        <ComponentModel.Bindable(True)>
        Public Overridable Property OrganizationUnitId() As String Implements CALNENIX.API.MiscellaneousInfo.IBPAParagraph6.OrganizationUnitId
            Get
                Return Getter("OrganizationUnitId")
            End Get
            Set(ByVal Value As String)
                Setter("OrganizationUnitId", Value)
            End Set
        End Property

        <ComponentModel.Bindable(True)>
        Public Overridable Property Publication() As String Implements CALNENIX.API.MiscellaneousInfo.IBPAParagraph6.Publication
            Get
                Return Getter("Publication")
            End Get
            Set(ByVal Value As String)
                Setter("Publication", Value)
            End Set
        End Property

        ''' <summary>
        ''' Declared as Date, a value type, so a caller reading it never gets Nothing from this
        ''' property.
        ''' </summary>
        <ComponentModel.Bindable(True)>
        Public Overridable Property StatementDate() As Date Implements CALNENIX.API.MiscellaneousInfo.IBPAParagraph6.StatementDate
            Get
                Return Getter("StatementDate")
            End Get
            Set(ByVal Value As Date)
                Setter("StatementDate", Value)
            End Set
        End Property

        ''' <summary>
        ''' Declared as Decimal rather than Integer, so fractional values pass through the Setter
        ''' unchanged.
        ''' </summary>
        <ComponentModel.Bindable(True)>
        Public Overridable Property RowNumber() As Decimal Implements CALNENIX.API.MiscellaneousInfo.IBPAParagraph6.RowNumber
            Get
                Return Getter("RowNumber")
            End Get
            Set(ByVal Value As Decimal)
                Setter("RowNumber", Value)
            End Set
        End Property

        <ComponentModel.Bindable(True)>
        Public Overridable Property LengthDescription() As String Implements CALNENIX.API.MiscellaneousInfo.IBPAParagraph6.LengthDescription
            Get
                Return Getter("LengthDescription")
            End Get
            Set(ByVal Value As String)
                Setter("LengthDescription", Value)
            End Set
        End Property

        ''' <summary>
        ''' Total and Percentage are stored independently; nothing in this class derives one from
        ''' the other.
        ''' </summary>
        <ComponentModel.Bindable(True)>
        Public Overridable Property Total() As Decimal Implements CALNENIX.API.MiscellaneousInfo.IBPAParagraph6.Total
            Get
                Return Getter("Total")
            End Get
            Set(ByVal Value As Decimal)
                Setter("Total", Value)
            End Set
        End Property

        <ComponentModel.Bindable(True)>
        Public Overridable Property Percentage() As Decimal Implements CALNENIX.API.MiscellaneousInfo.IBPAParagraph6.Percentage
            Get
                Return Getter("Percentage")
            End Get
            Set(ByVal Value As Decimal)
                Setter("Percentage", Value)
            End Set
        End Property

        ''' <summary>
        ''' Declared as Long, so values beyond the Integer range are accepted.
        ''' </summary>
        <ComponentModel.Bindable(True)>
        Public Overridable Property JobId() As Long Implements CALNENIX.API.MiscellaneousInfo.IBPAParagraph6.JobId
            Get
                Return Getter("JobId")
            End Get
            Set(ByVal Value As Long)
                Setter("JobId", Value)
            End Set
        End Property

        ''' <summary>
        ''' The audit properties have no setter, so code using this class or its interface can read
        ''' these values but cannot assign them; any writes happen outside this class.
        ''' </summary>
        <ComponentModel.Bindable(True)>
        Public Overridable ReadOnly Property AddedBy() As String Implements CALNENIX.API.MiscellaneousInfo.IBPAParagraph6.AddedBy
            Get
                Return Getter("AddedBy")
            End Get
        End Property

        <ComponentModel.Bindable(True)>
        Public Overridable ReadOnly Property AddedOn() As Date Implements CALNENIX.API.MiscellaneousInfo.IBPAParagraph6.AddedOn
            Get
                Return Getter("AddedOn")
            End Get
        End Property

        <ComponentModel.Bindable(True)>
        Public Overridable ReadOnly Property ChangedBy() As String Implements CALNENIX.API.MiscellaneousInfo.IBPAParagraph6.ChangedBy
            Get
                Return Getter("ChangedBy")
            End Get
        End Property

        <ComponentModel.Bindable(True)>
        Public Overridable ReadOnly Property ChangedOn() As Date Implements CALNENIX.API.MiscellaneousInfo.IBPAParagraph6.ChangedOn
            Get
                Return Getter("ChangedOn")
            End Get
        End Property

        ''' <summary>
        ''' Read-only like the audit fields, and typed Long.
        ''' </summary>
        <ComponentModel.Bindable(True)>
        Public Overridable ReadOnly Property ConcurrencyId() As Long Implements CALNENIX.API.MiscellaneousInfo.IBPAParagraph6.ConcurrencyId
            Get
                Return Getter("ConcurrencyId")
            End Get
        End Property


#End Region

#Region "Property Descriptors"

        ''' <summary>
        ''' The property descriptor information is primarily for the rich client to bind their UI to (forms, grids, etc)
        ''' Collects the fields from the schema to allow the rich client to generically databind the values in a property grid or other control.
        ''' </summary>
        Public Overloads Shared Function PropertyDescriptors() As ComponentModel.PropertyDescriptorCollection
            ' A VB upper bound of 13 gives fourteen slots, one for each schema property; adding a
            ' property means raising this bound.
            Dim orderedNames(13) As String
            ' An upper bound of 0 gives an array of one attribute, and that single attribute is
            ' the filter passed to GetProperties.
            Dim attributes(0) As Attribute

            ' The array index is the sort position. For example, OrganizationId at index 0 is
            ' listed first and ConcurrencyId at index 13 is listed last, whatever order
            ' GetProperties returns them in.
            orderedNames(0) = "OrganizationId"
            orderedNames(1) = "OrganizationUnitId"
            orderedNames(2) = "Publication"
            orderedNames(3) = "StatementDate"
            orderedNames(4) = "RowNumber"
            orderedNames(5) = "LengthDescription"
            orderedNames(6) = "Total"
            orderedNames(7) = "Percentage"
            orderedNames(8) = "JobId"
            orderedNames(9) = "AddedBy"
            orderedNames(10) = "AddedOn"
            orderedNames(11) = "ChangedBy"
            orderedNames(12) = "ChangedOn"
            orderedNames(13) = "ConcurrencyId"

            ' Only properties marked Bindable(True) are returned, which all fourteen here are.
            attributes(0) = New ComponentModel.BindableAttribute(True)

            ' The lookup starts from the interface, so the descriptors come from whatever type
            ' App.GetAPITypeForInterface returns for it, filtered to properties carrying the
            ' Bindable(True) attribute.
            Dim oPropertyDescriptors = App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(CALNENIX.API.MiscellaneousInfo.IBPAParagraph6)), attributes)
            ' Sorting by the ordered names puts the key columns first and the audit columns last,
            ' the same order as the schema.
            Return oPropertyDescriptors.Sort(orderedNames)
        End Function

#End Region

    End Class

End Namespace
