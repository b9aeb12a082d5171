' Represents one lock box map record as a business object. Every key, flag, audit and association
' value is read by property name through the base class's Getter, and the writable ones are set
' the same way through Setter. Those names match the property names that
' LockBoxMaps.InitializeSchema registers for the LCK_MAP table, and LockBoxMaps is the collection
' that ContainerType reports. The key fields and ComplexFileFlag can be assigned, while the audit
' fields and the map masters list are exposed read-only. The shared PropertyDescriptors gives
' binding code the bindable properties in a fixed order.
Imports System.ComponentModel
Imports CALNENIX.API.Core
Imports CALNENIX.API.LockBoxInfo
Imports CALNENIX.Enumerations

Namespace LockBoxInfo

    <Serializable()> _
    <Description("Lock Box Map")> _
    Public Class LockBoxMap
        Inherits BusinessObject
        Implements CALNENIX.API.LockBoxInfo.ILockBoxMap

#Region "Constructors"

        Public Sub New()
            MyBase.New()
        End Sub

        ''' <summary>
        ''' Passes Nothing for the row, so this overload starts the object without a DataRow, unlike
        ''' the two-argument form below.
        ''' </summary>
        Public Sub New(ByVal Container As IBusinessObjectCollection)
            MyBase.New(Container, Nothing)
        End Sub

        Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As DataRow)
            MyBase.New(Container, Row)
        End Sub

        Public Sub New(ByVal Schema As ISchema)
            MyBase.New(Schema)
        End Sub

        ''' <summary>
        ''' Deserialization constructor used by the Serializable pattern; it hands the stream data
        ''' straight to the base.
        ''' </summary>
        Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, _
             ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
        End Sub

#End Region

#Region "Properties"

        <Browsable(False)>
        Public Overrides ReadOnly Property ContainerType As Type
            Get
                ' Names LockBoxMaps as the owning collection, the type whose InitializeSchema
                ' defines the properties read below.
                Return GetType(LockBoxMaps)
            End Get
        End Property

        <Description("Organization Id Required."), _
Category("Key Attributes"), _
DisplayName("Organization Id")> _
        Public Overridable Property OrganizationId As String Implements ILockBoxMap.OrganizationId
            Get
                ' The string key must equal the Name registered in LockBoxMaps.InitializeSchema; a
                ' misspelling compiles and only shows up when the value is looked up.
                Return Getter("OrganizationId")
            End Get
            Set(ByVal Value As String)
                Setter("OrganizationId", Value)
            End Set
        End Property

        <Description("Organization Unit Id Required."), _
Category("Key Attributes"), _
DisplayName("Organization Unit Id")> _
        Public Overridable Property OrganizationUnitId As String Implements ILockBoxMap.OrganizationUnitId
            Get
                Return Getter("OrganizationUnitId")
            End Get
            Set(ByVal Value As String)
                Setter("OrganizationUnitId", Value)
            End Set
        End Property

        <Description("Map Id Required."), _
Category("Key Attributes"), _
DisplayName("Map Id")> _
        Public Overridable Property MapId As String Implements ILockBoxMap.MapId
            Get
                Return Getter("MapId")
            End Get
            Set(ByVal Value As String)
                Setter("MapId", Value)
            End Set
        End Property

        <Description("Complex File Flag."), _
Category("Definition"), _
DisplayName("Complex File")> _
        Public Overridable Property ComplexFileFlag As Boolean Implements ILockBoxMap.ComplexFileFlag
            Get
                Return Getter("ComplexFileFlag")
            End Get
            Set(ByVal Value As Boolean)
                Setter("ComplexFileFlag", Value)
            End Set
        End Property

        ''' <summary>
        ''' There is no Set block on the audit properties, so this class lets callers read these
        ''' values but not assign them, even though the schema marks the columns ReadWrite.
        ''' </summary>
        <Description("Added By Required."), _
Category("Audit"), _
DisplayName("Added By")> _
        Public Overridable ReadOnly Property AddedBy As String Implements ILockBoxMap.AddedBy
            Get
                Return Getter("AddedBy")
            End Get
        End Property

        <Description("Added On Required."), _
Category("Audit"), _
DisplayName("Added On")> _
        Public Overridable ReadOnly Property AddedOn As Date Implements ILockBoxMap.AddedOn
            Get
                Return Getter("AddedOn")
            End Get
        End Property

        <Description("Changed By."), _
Category("Audit"), _
DisplayName("Changed By")> _
        Public Overridable ReadOnly Property ChangedBy As String Implements ILockBoxMap.ChangedBy
            Get
                Return Getter("ChangedBy")
            End Get
        End Property

        <Description("Changed On."), _
Category("Audit"), _
DisplayName("Changed On")> _
        Public Overridable ReadOnly Property ChangedOn As Date Implements ILockBoxMap.ChangedOn
            Get
                Return Getter("ChangedOn")
            End Get
        End Property

        <Description("Concurrency Id Required."), _
Category("Audit"), _
DisplayName("Concurrency Id")> _
        Public Overridable ReadOnly Property ConcurrencyId As Long Implements ILockBoxMap.ConcurrencyId
            Get
                Return Getter("ConcurrencyId")
            End Get
        End Property

        ''' <summary>
        ''' Returns the child list that the schema declares as a OneToMany relationship joined on
        ''' OrganizationId, OrganizationUnitId and MapId; Browsable(False) keeps it out of property
        ''' grids.
        ''' </summary>
        <Description("Lockbox Map Masters login required."), _
Browsable(False), _
        Category("Associations")> _
        Public Overridable ReadOnly Property LckMapMasters As CALNENIX.API.LockBoxInfo.ILockBoxMapMasters Implements ILockBoxMap.LckMapMasters
            Get
                Return Getter("LckMapMasters")
            End Get
        End Property

#End Region

        ''' <summary>
        ''' Builds the descriptor list for data binding by asking the type cache for the bindable
        ''' properties of the API type mapped to ILockBoxMap, then ordering them.
        ''' </summary>
        Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection
            Dim attributes() As Attribute
            Dim properties As PropertyDescriptorCollection
            ' VB declares the upper bound, so sortOrder(8) holds nine names at indices 0 through
            ' 8; adding a property to the order means raising this bound.
            Dim sortOrder(8) As String
            attributes = New Attribute(0) {}
            sortOrder(0) = "OrganizationId"
            sortOrder(1) = "OrganizationUnitId"
            sortOrder(2) = "MapId"
            sortOrder(3) = "ComplexFileFlag"
            sortOrder(4) = "AddedBy"
            sortOrder(5) = "AddedOn"
            sortOrder(6) = "ChangedBy"
            sortOrder(7) = "ChangedOn"
            sortOrder(8) = "ConcurrencyId"
            ' Passed as the filter so the lookup asks only for properties marked bindable.
            attributes(0) = New BindableAttribute(True)
            properties = App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(ILockBoxMap)), attributes)
            ' PropertyDescriptorCollection.Sort puts the named properties first in array order and
            ' the rest after them in the default order, so any returned property not listed, such
            ' as LckMapMasters, would follow ConcurrencyId.
            Return properties.Sort(sortOrder)
        End Function

    End Class

End Namespace
