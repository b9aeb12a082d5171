Imports CALNENIX.API.Core
Imports CALNENIX.API.Interfaces
Imports CALNENIX.API.ExhibitionInfo

Imports System.ComponentModel
Imports System.Runtime.Serialization
Imports System.Reflection
Imports CALNENIX.Enumerations

Namespace ExhibitionInfo
''' ----------------------------------------------------------------------------------------------------------------------------------
''' <summary>
''' The ExhibitionCustomerValue class.
''' </summary>
''' <para>
''' This represents individual Exhibition Customer Value information, such as MasterCustomerId, SubCustomerId, OrganizationId, OrganizationUnitId, PriorityValue, LastShow, TotalShows, 
'''  ConsecutiveShows, AddedBy, AddedOn, ChangedBy, ChangedOn, 
'''  ConcurrencyId, and LastShowSince. 
''' </para>
<Serializable(), Description("Exhibition Customer Value")> _
Public Class ExhibitionCustomerValue
    Inherits BusinessObject
    Implements IExhibitionCustomerValue

#Region "EXTERNAL BUILDER API"

    ''' <summary>
    ''' Constructs a business object.
    ''' </summary>
    Public Sub New()
        MyBase.New()
    End Sub
    ''' <summary>
    ''' Constructs a business object and associates it with a container object.
    ''' </summary>
    ''' <param name="Container">The container object.</param>
    Public Sub New(ByVal Container As IBusinessObjectCollection)
        ' Passing Nothing as the row means the object starts with no previously retrieved data.
        MyBase.New(Container, Nothing)
    End Sub
    ''' <summary>
    ''' Constructs a Exhibition Customer Value object and associates it with a container object
    ''' and a specific data row of previously retrieved data.
    ''' </summary>
    ''' <param name="Container">
    ''' The parent object.
    ''' </param>
    ''' <param name="Row">
    ''' A <b>DataRow</b> containing the initial data.
    ''' </param>
    Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As DataRow)
        MyBase.New(Container, Row)
    End Sub
    ''' <summary>
    ''' Constructs a Exhibition Customer Value object and associates it with a schema object.
    ''' </summary>
    Public Sub New(ByVal Schema As ISchema)
        MyBase.New(Schema)
    End Sub

    Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
        MyBase.New(info, context)
    End Sub
    ''' <summary>
    ''' Overrides BusinessObject.ContainerType.
    ''' </summary>
    ''' <returns>A Type object.</returns>
    Public Overrides ReadOnly Property ContainerType() As System.Type
        Get
            ' Links this item class to ExhibitionCustomerValues as its container type.
            Return GetType(ExhibitionCustomerValues)
        End Get
    End Property


    ''' <summary>
    '''  This value property displays the exhibitor's customer ID.
    ''' </summary>
    ''' <returns>A String value.</returns>
    ''' <remarks>
    ''' Setting its value will only take effect on a new Exhibition Customer Value
    ''' object that has not yet
    ''' been saved into the database.
    ''' </remarks>
    Public Overridable Property MasterCustomerId() As String Implements IExhibitionCustomerValue.MasterCustomerId
        Get
            ' Getter and Setter look up values by these string names, which must match the schema
            ' property Name exactly. Renaming a property means changing both places.
            Return CType(Getter("MasterCustomerId"), String)
        End Get
        Set(ByVal Value As String)
            ' The key setters only take effect while the object is new, as the schema marks these
            ' fields read-only on update.
            Setter("MasterCustomerId", Value)
        End Set
    End Property
    ''' <summary>
    '''  This value property displays the exhibitor's sub customer ID.
    ''' </summary>
    ''' <returns>A Integer value.</returns>
    ''' <remarks>
    ''' Setting its value will only take effect on a new Exhibition Customer Value
    ''' object that has not yet
    ''' been saved into the database.
    ''' </remarks>
    Public Overridable Property SubCustomerId() As Integer Implements IExhibitionCustomerValue.SubCustomerId
        Get
            ' If Getter returns Nothing, CType gives 0 for this Integer, so a missing value and a
            ' real 0 look the same.
            Return CType(Getter("SubCustomerId"), Integer)
        End Get
        Set(ByVal Value As Integer)
            Setter("SubCustomerId", Value)
        End Set
    End Property
    ''' <summary>
    '''  This value property displays the organization ID.
    ''' </summary>
    ''' <returns>A String value.</returns>
    ''' <remarks>
    ''' Setting its value will only take effect on a new Exhibition Customer Value
    ''' object that has not yet
    ''' been saved into the database.
    ''' </remarks>
    Public Overridable Property OrganizationId() As String Implements IExhibitionCustomerValue.OrganizationId
        Get
            Return CType(Getter("OrganizationId"), String)
        End Get
        Set(ByVal Value As String)
            Setter("OrganizationId", Value)
        End Set
    End Property
    ''' <summary>
    '''  This value property displays the Org Unit ID.
    ''' </summary>
    ''' <returns>A String value.</returns>
    ''' <remarks>
    ''' Setting its value will only take effect on a new Exhibition Customer Value
    ''' object that has not yet
    ''' been saved into the database.
    ''' </remarks>
    Public Overridable Property OrganizationUnitId() As String Implements IExhibitionCustomerValue.OrganizationUnitId
        Get
            Return CType(Getter("OrganizationUnitId"), String)
        End Get
        Set(ByVal Value As String)
            Setter("OrganizationUnitId", Value)
        End Set
    End Property
    ''' <summary>
    '''  This value property displays the priority value.
    ''' </summary>
    ''' <returns>A Decimal value.</returns>
    Public Overridable Property PriorityValue() As Decimal Implements IExhibitionCustomerValue.PriorityValue
        Get
            Return CType(Getter("PriorityValue"), Decimal)
        End Get
        Set(ByVal Value As Decimal)
            Setter("PriorityValue", Value)
        End Set
    End Property
    ''' <summary>
    '''  This value property displays the time of the last show.
    ''' </summary>
    ''' <returns>A String value.</returns>
    ''' <remarks>
    ''' Setting its value will only take effect on a new Exhibition Customer Value
    ''' object that has not yet
    ''' been saved into the database.
    ''' </remarks>
    Public Overridable Property LastShow() As String Implements IExhibitionCustomerValue.LastShow
        Get
            Return CType(Getter("LastShow"), String)
        End Get
        Set(ByVal Value As String)
            Setter("LastShow", Value)
        End Set
    End Property
    ''' <summary>
    '''  This value property displays the total number of shows.
    ''' </summary>
    ''' <returns>A Integer value.</returns>
    ''' <remarks>
    ''' Setting its value will only take effect on a new Exhibition Customer Value
    ''' object that has not yet
    ''' been saved into the database.
    ''' </remarks>
    Public Overridable Property TotalShows() As Integer Implements IExhibitionCustomerValue.TotalShows
        Get
            Return CType(Getter("TotalShows"), Integer)
        End Get
        Set(ByVal Value As Integer)
            Setter("TotalShows", Value)
        End Set
    End Property
    ''' <summary>
    '''  This value property displays the consecutive shows.
    ''' </summary>
    ''' <returns>A Integer value.</returns>
    Public Overridable Property ConsecutiveShows() As Integer Implements IExhibitionCustomerValue.ConsecutiveShows
        Get
            Return CType(Getter("ConsecutiveShows"), Integer)
        End Get
        Set(ByVal Value As Integer)
            Setter("ConsecutiveShows", Value)
        End Set
    End Property
    ''' <summary>
    '''  This value property displays the name of the person who added the record.
    ''' </summary>
    ''' <returns>A String value.</returns>
    ''' <remarks>
    ''' This property is read only.
    ''' </remarks>
    Public Overridable ReadOnly Property AddedBy() As String Implements IExhibitionCustomerValue.AddedBy
        Get
            ' There is no setter, so AddedBy cannot be assigned through this class even though the
            ' schema marks it required.
            Return CType(Getter("AddedBy"), String)
        End Get
    End Property
    ''' <summary>
    '''  This value property displays the date the record was added.
    ''' </summary>
    ''' <returns>A Date value.</returns>
    ''' <remarks>
    ''' This property is read only.
    ''' </remarks>
    Public Overridable ReadOnly Property AddedOn() As DateTime Implements IExhibitionCustomerValue.AddedOn
        Get
            ' If Getter returns Nothing, CType gives DateTime.MinValue (1/1/0001) instead of
            ' throwing. The same holds for ChangedOn and LastShowSince.
            Return CType(Getter("AddedOn"), DateTime)
        End Get
    End Property
    ''' <summary>
    '''  This value property displays the name of the person who last modified the record.
    ''' </summary>
    ''' <returns>A String value.</returns>
    ''' <remarks>
    ''' This property is read only.
    ''' </remarks>
    Public Overridable ReadOnly Property ChangedBy() As String Implements IExhibitionCustomerValue.ChangedBy
        Get
            Return CType(Getter("ChangedBy"), String)
        End Get
    End Property
    ''' <summary>
    '''  This value property displays the date the record was last modified.
    ''' </summary>
    ''' <returns>A Date value.</returns>
    ''' <remarks>
    ''' This property is read only.
    ''' </remarks>
    Public Overridable ReadOnly Property ChangedOn() As DateTime Implements IExhibitionCustomerValue.ChangedOn
        Get
            Return CType(Getter("ChangedOn"), DateTime)
        End Get
    End Property
    ''' <summary>
    '''  This value property displays the concurrency ID.
    ''' </summary>
    ''' <returns>A Long value.</returns>
    ''' <remarks>
    ''' This property is read only.
    ''' </remarks>
    Public Overridable ReadOnly Property ConcurrencyId() As Int64 Implements IExhibitionCustomerValue.ConcurrencyId
        Get
            ' If Getter returns Nothing, CType gives 0.
            Return CType(Getter("ConcurrencyId"), Int64)
        End Get
    End Property
    ''' <summary>
    '''  This value property displays the date of the previous show.
    ''' </summary>
    ''' <returns>A Date value.</returns>
    ''' <remarks>
    ''' Setting its value will only take effect on a new Exhibition Customer Value
    ''' object that has not yet
    ''' been saved into the database.
    ''' </remarks>
    Public Overridable Property LastShowSince() As DateTime Implements IExhibitionCustomerValue.LastShowSince
        Get
            Return CType(Getter("LastShowSince"), DateTime)
        End Get
        Set(ByVal Value As DateTime)
            Setter("LastShowSince", Value)
        End Set
    End Property

#End Region


#Region "SCHEMA INFO"

    ''' <summary>
    ''' Returns the bindable property descriptors, sorted in schema order.
    ''' </summary>
    ''' <returns>A collection of <b>PropertyDescriptor</b> objects.</returns>
    Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection

        ' A VB array declared with (13) has 14 elements, indexes 0 to 13, one per schema property.
        ' Adding a property means raising this bound and adding its name below.
        Dim sSortProperties(13) As String
        Dim attributesArray(0) As System.Attribute

        sSortProperties(0) = "MasterCustomerId"
        sSortProperties(1) = "SubCustomerId"
        sSortProperties(2) = "OrganizationId"
        sSortProperties(3) = "OrganizationUnitId"
        sSortProperties(4) = "PriorityValue"
        sSortProperties(5) = "LastShow"
        sSortProperties(6) = "TotalShows"
        sSortProperties(7) = "ConsecutiveShows"
        sSortProperties(8) = "AddedBy"
        sSortProperties(9) = "AddedOn"
        sSortProperties(10) = "ChangedBy"
        sSortProperties(11) = "ChangedOn"
        sSortProperties(12) = "ConcurrencyId"
        sSortProperties(13) = "LastShowSince"

        ' This attribute array is the filter passed to the type cache, so only descriptors that
        ' match Bindable(True) are requested.
        attributesArray(0) = New System.ComponentModel.BindableAttribute(True)
        ' Properties are read from the type registered for the interface, so a registered
        ' subtype's properties are the ones described.
        Dim Descriptors As PropertyDescriptorCollection = App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(IExhibitionCustomerValue)), attributesArray)
        ' Sort places the listed names first, in this schema order, and the remaining descriptors
        ' after them. It returns a new collection and leaves the original unchanged.
        Return Descriptors.Sort(sSortProperties)
    End Function

#End Region

End Class
End Namespace
