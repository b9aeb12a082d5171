Option Explicit On
Option Strict On

Imports CALNENIX.API.Core
Imports CALNENIX.Enumerations
Imports System.Data
Imports System.Reflection
Imports CALNENIX.API
Imports CALNENIX
Imports System.ComponentModel.TypeConverter
Imports System.ComponentModel
Imports System.Runtime.Serialization

Namespace BusinessIntelligenceSystemInfo
    ''' <summary>
    ''' One dashboard report entry. Values are stored and read by property name through Getter and
    ''' Setter, so each string key here must match the name the schema uses for that field.
    ''' </summary>
    <Serializable(), Description("Business Intelligence System Dashboard Report")>
    Public Class BusinessIntelligenceDashboardReport
        Inherits CALNENIX.API.Core.BusinessObject
        Implements CALNENIX.API.BusinessIntelligenceSystemInfo.IBusinessIntelligenceDashboardReport

#Region " Constructors "
        ''' <summary>
        ''' Creates a new instance.
        ''' </summary>
        Public Sub New()
            MyBase.New()
        End Sub

        ''' <summary>
        ''' Creates a new instance in the specified container.
        ''' </summary>
        ''' <param name="container">The Container object where this item will be stored</param>
        Public Sub New(ByVal container As IBusinessObjectCollection)
            ' Passes Nothing as the row, so the new item is placed in the container without values
            ' filled from a DataRow.
            MyBase.New(container, Nothing)
        End Sub

        ''' <summary>
        ''' Creates a new instance in the specified container
        ''' </summary>
        ''' <param name="container">The Container object where this item will be stored</param>
        ''' <param name="row">The DataRow object from which to fill values into this item</param>
        Public Sub New(ByVal container As IBusinessObjectCollection, _
            ByVal row As DataRow)
            MyBase.New(container, row)
        End Sub

        ''' <summary>
        ''' Creates a new instance of the specified structural schema.
        ''' </summary>
        ''' <param name="schema">The schema defining the structure of this instance of BusinessIntelligenceDashboardReport</param>
        Public Sub New(ByVal schema As CALNENIX.API.Core.ISchema)
            MyBase.New(schema)
        End Sub

        ''' <summary>
        ''' Creates a new instance  from serialized data 
        ''' </summary>
        ''' <param name="info">The serialization data</param>
        ''' <param name="context">The serialization context</param>
        ''' <remarks>This constructor is called during deserialization to return the specified object 
        ''' </remarks>
        Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
            MyBase.New(info, context)
        End Sub

#End Region

#Region " Public Properties "

        ''' <summary>
        ''' The type of the collection that holds this object
        ''' </summary>
        Public Overrides ReadOnly Property ContainerType() As Type
            Get
                ' Names the collection class that holds this item; keep it in step if the
                ' collection type is renamed or replaced.
                Return GetType(BusinessIntelligenceDashboardReports)
            End Get
        End Property

        ''' <summary>
        ''' PersonaCode
        ''' </summary>
        <DescriptionAttribute("PersonaCode")> _
        Public Overridable Shadows Property PersonaCode() As CALNENIX.API.Core.ICode Implements CALNENIX.API.BusinessIntelligenceSystemInfo.IBusinessIntelligenceDashboardReport.PersonaCode
            Get
                ' DirectCast requires the stored value to be an ICode or Nothing; any other stored
                ' type raises InvalidCastException here.
                Return DirectCast(Getter("PersonaCode"), CALNENIX.API.Core.ICode)
            End Get
            Set(ByVal value As CALNENIX.API.Core.ICode)
                Setter("PersonaCode", value)
            End Set
        End Property

        ''' <summary>
        ''' A convenience property that returns a String representation of the value of the  PersonaCode property of this instance.
        ''' </summary>
        ''' <remarks>Setting this value looks up the given code in the list of the PersonaCode property 
        ''' and assigns the matching code object to PersonaCode.</remarks>
        Public Shadows Property PersonaCodeString() As String
            Get
                ' The extra True argument asks Getter for the string form of the code, not the
                ' ICode object that PersonaCode returns.
                Return CStr(Getter("PersonaCode", True))
            End Get
            Set(ByVal value As String)
                ' The string is looked up in the code list reached from the current PersonaCode
                ' value, and the match is assigned through the PersonaCode setter. This getter and
                ' setter therefore work with different representations of the same field.
                PersonaCode = PersonaCode.List(value).ToCodeObject
            End Set
        End Property


        ''' <summary>
        ''' OrganizationId
        ''' </summary>
        <DescriptionAttribute("OrganizationId")> _
        Public Overridable Shadows Property OrganizationId() As String Implements CALNENIX.API.BusinessIntelligenceSystemInfo.IBusinessIntelligenceDashboardReport.OrganizationId
            Get
                Return CStr(Getter("OrganizationId"))
            End Get
            Set(ByVal value As String)
                Setter("OrganizationId", value)
            End Set
        End Property

        ''' <summary>
        ''' OrganizationUnitId
        ''' </summary>
        <DescriptionAttribute("OrganizationUnitId")> _
        Public Overridable Shadows Property OrganizationUnitId() As String Implements CALNENIX.API.BusinessIntelligenceSystemInfo.IBusinessIntelligenceDashboardReport.OrganizationUnitId
            Get
                Return CStr(Getter("OrganizationUnitId"))
            End Get
            Set(ByVal value As String)
                Setter("OrganizationUnitId", value)
            End Set
        End Property

        ''' <summary>
        ''' ReportName
        ''' </summary>
        <DescriptionAttribute("ReportName")> _
        Public Overridable Shadows Property ReportName() As String Implements CALNENIX.API.BusinessIntelligenceSystemInfo.IBusinessIntelligenceDashboardReport.ReportName
            Get
                Return CStr(Getter("ReportName"))
            End Get
            Set(ByVal value As String)
                Setter("ReportName", value)
            End Set
        End Property

        ''' <summary>
        ''' ReportPath
        ''' </summary>
        <DescriptionAttribute("ReportPath")> _
        Public Overridable Shadows Property ReportPath() As String Implements CALNENIX.API.BusinessIntelligenceSystemInfo.IBusinessIntelligenceDashboardReport.ReportPath
            Get
                Return CStr(Getter("ReportPath"))
            End Get
            Set(ByVal value As String)
                Setter("ReportPath", value)
            End Set
        End Property

        ''' <summary>
        ''' ReportDisplayName
        ''' </summary>
        <DescriptionAttribute("ReportDisplayName")> _
        Public Overridable Shadows Property ReportDisplayName() As String Implements CALNENIX.API.BusinessIntelligenceSystemInfo.IBusinessIntelligenceDashboardReport.ReportDisplayName
            Get
                Return CStr(Getter("ReportDisplayName"))
            End Get
            Set(ByVal value As String)
                Setter("ReportDisplayName", value)
            End Set
        End Property

        ''' <summary>
        ''' Added By
        ''' </summary>
        <DescriptionAttribute("Added By")> _
        Public Overridable Shadows ReadOnly Property AddedBy() As String Implements CALNENIX.API.BusinessIntelligenceSystemInfo.IBusinessIntelligenceDashboardReport.AddedBy
            Get
                ' The audit fields and ConcurrencyId have no setter, so callers cannot assign them
                ' through this class or its interface.
                Return CStr(Getter("AddedBy"))
            End Get
        End Property

        ''' <summary>
        ''' Added On
        ''' </summary>
        <DescriptionAttribute("Added On")> _
        Public Overridable Shadows ReadOnly Property AddedOn() As Date Implements CALNENIX.API.BusinessIntelligenceSystemInfo.IBusinessIntelligenceDashboardReport.AddedOn
            Get
                Return CDate(Getter("AddedOn"))
            End Get
        End Property

        ''' <summary>
        ''' Changed By
        ''' </summary>
        <DescriptionAttribute("Changed By")> _
        Public Overridable Shadows ReadOnly Property ChangedBy() As String Implements CALNENIX.API.BusinessIntelligenceSystemInfo.IBusinessIntelligenceDashboardReport.ChangedBy
            Get
                Return CStr(Getter("ChangedBy"))
            End Get
        End Property

        ''' <summary>
        ''' Changed On
        ''' </summary>
        <DescriptionAttribute("Changed On")> _
        Public Overridable Shadows ReadOnly Property ChangedOn() As Date Implements CALNENIX.API.BusinessIntelligenceSystemInfo.IBusinessIntelligenceDashboardReport.ChangedOn
            Get
                Return CDate(Getter("ChangedOn"))
            End Get
        End Property

        ''' <summary>
        ''' Concurrency Id
        ''' </summary>
        <DescriptionAttribute("Concurrency Id")> _
        Public Overridable Shadows ReadOnly Property ConcurrencyId() As Long Implements CALNENIX.API.BusinessIntelligenceSystemInfo.IBusinessIntelligenceDashboardReport.ConcurrencyId
            Get
                Return CLng(Getter("ConcurrencyId"))
            End Get
        End Property


#End Region

#Region " Shared Property Descriptors "
        ''' <summary>
        ''' Shadows hides the base class's shared PropertyDescriptors. Descriptors come back in the
        ''' order of propertyArray, so edit that array to change the order bound controls show. The
        ''' names must match property names on the type resolved below.
        ''' </summary>
        Public Shared Shadows Function PropertyDescriptors() As PropertyDescriptorCollection
            Dim propertyArray As String() = { _
                "PersonaCode", _
                "OrganizationId", _
                "OrganizationUnitId", _
                "ReportName", _
                "ReportPath", _
                "ReportDisplayName", _
                "AddedBy", _
                "AddedOn", _
                "ChangedBy", _
                "ChangedOn", _
                "ConcurrencyId"}
            ' Passed as the attribute filter, so only properties marked Bindable(True) are kept.
            Dim attributeArray As Attribute() = New Attribute() {New BindableAttribute(True)}
            ' The type registered for the interface is used, not GetType of this class, so the
            ' descriptors describe whichever concrete type the application maps to the interface.
            Dim intfType As Type = CALNENIX.Global.App.GetAPITypeForInterface(GetType(CALNENIX.API.BusinessIntelligenceSystemInfo.IBusinessIntelligenceDashboardReport))
            Return CALNENIX.Global.App.TypeCache.GetProperties(intfType, attributeArray).Sort(propertyArray)
        End Function
#End Region

    End Class

End Namespace
