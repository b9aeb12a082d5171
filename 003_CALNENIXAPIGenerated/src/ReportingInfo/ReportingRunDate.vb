' Represents one reporting run-date record as a business object whose typed properties read and
' write named values through the base class Getter and Setter. The string names used there match
' the property names declared in the schema that ReportingRunDates builds, which maps them to
' table columns. ContainerType ties each item to that collection type. PropertyDescriptors gives
' data-binding code a fixed, ordered list of the bindable properties.
Imports System.Runtime.Serialization

Namespace ReportingInfo
    <Serializable(), _
    System.ComponentModel.Description("Reporting Run Date")> _
    Public Class ReportingRunDate
        Inherits API.Core.BusinessObject
        Implements API.ReportingInfo.IReportingRunDate

#Region " Constructors "

        Public Sub New()
            MyBase.New()
        End Sub

        ''' <summary>
        ''' Passes Nothing as the row, so the object is attached to a container with no backing data
        ''' row.
        ''' </summary>
        Public Sub New(ByVal Container As API.Core.IBusinessObjectCollection)
            MyBase.New(Container, Nothing)
        End Sub

        ''' <summary>
        ''' The supplied DataRow is handed to the base class, which then supplies the values the
        ''' properties read.
        ''' </summary>
        Public Sub New(ByVal Container As API.Core.IBusinessObjectCollection, ByVal Row As DataRow)
            MyBase.New(Container, Row)
        End Sub

        Public Sub New(ByVal Schema As API.Core.ISchema)
            MyBase.New(Schema)
        End Sub

        ''' <summary>
        ''' Has the signature the runtime's ISerializable pattern calls during deserialization,
        ''' which the Serializable attribute on this class relies on.
        ''' </summary>
        Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
            MyBase.New(info, context)
        End Sub

#End Region

#Region " Class Level Methods "

        Public Overrides ReadOnly Property ContainerType() As Type
            Get
                ' Names ReportingRunDates as the collection type that holds this item.
                Return GetType(ReportingRunDates)
            End Get
        End Property

#End Region

#Region " Properties "

        Public Overridable Property Application() As String _
        Implements API.ReportingInfo.IReportingRunDate.Application

            Get
                ' The key string must equal the Name given to this property in
                ' ReportingRunDates.InitializeSchema; renaming one side alone breaks the lookup.
                Return CType(Getter("Application"), String)
            End Get

            Set(ByVal Value As String)
                Setter("Application", Value)
            End Set

        End Property

        Public Overridable Property OrganizationId() As String _
        Implements API.ReportingInfo.IReportingRunDate.OrganizationId

            Get
                Return CType(Getter("OrganizationId"), String)
            End Get

            Set(ByVal Value As String)
                Setter("OrganizationId", Value)
            End Set

        End Property

        Public Overridable Property OrganizationUnitId() As String _
        Implements API.ReportingInfo.IReportingRunDate.OrganizationUnitId

            Get
                Return CType(Getter("OrganizationUnitId"), String)
            End Get

            Set(ByVal Value As String)
                Setter("OrganizationUnitId", Value)
            End Set

        End Property

        Public Overridable Property LastRunDate() As DateTime _
        Implements API.ReportingInfo.IReportingRunDate.LastRunDate

            Get
                Return CType(Getter("LastRunDate"), DateTime)
            End Get

            Set(ByVal Value As DateTime)
                Setter("LastRunDate", Value)
            End Set

        End Property

        ''' <summary>
        ''' The audit properties have no Set block here, so callers can only read them.
        ''' </summary>
        Public Overridable ReadOnly Property AddedBy() As String _
        Implements API.ReportingInfo.IReportingRunDate.AddedBy

            Get
                Return CType(Getter("AddedBy"), String)
            End Get

        End Property

        Public Overridable ReadOnly Property AddedOn() As DateTime _
        Implements API.ReportingInfo.IReportingRunDate.AddedOn

            Get
                Return CType(Getter("AddedOn"), DateTime)
            End Get

        End Property

        Public Overridable ReadOnly Property ChangedBy() As String _
        Implements API.ReportingInfo.IReportingRunDate.ChangedBy

            Get
                Return CType(Getter("ChangedBy"), String)
            End Get

        End Property

        Public Overridable ReadOnly Property ChangedOn() As DateTime _
        Implements API.ReportingInfo.IReportingRunDate.ChangedOn

            Get
                Return CType(Getter("ChangedOn"), DateTime)
            End Get

        End Property

        Public Overridable ReadOnly Property ConcurrencyId() As Long _
        Implements API.ReportingInfo.IReportingRunDate.ConcurrencyId

            Get
                ' The schema bounds this value to the range 0 through 999999999999, which fits in
                ' a Long.
                Return CType(Getter("ConcurrencyId"), Long)
            End Get

        End Property

#End Region

        Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
            ' Fixes the order of the returned descriptors, which otherwise follows whatever order
            ' the type cache yields.
            Dim sort As String() = {"Application", "OrganizationId", "OrganizationUnitId", "LastRunDate", "AddedBy", "AddedOn", "ChangedBy", "ChangedOn", "ConcurrencyId"}
            ' Only properties carrying BindableAttribute(True) are returned.
            Dim attr() As System.Attribute = {New System.ComponentModel.BindableAttribute(True)}
            ' The type is resolved from the interface through App, so the properties come from
            ' whatever concrete type App maps to IReportingRunDate.
            Return App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(API.ReportingInfo.IReportingRunDate)), attr).Sort(sort)
        End Function

    End Class 'ReportingRunDate

End Namespace
