Imports System.ComponentModel
Imports System.Runtime.Serialization
Imports CALNENIX.API.ReportingInfo
Imports CALNENIX.API.Core

Namespace ReportingInfo

''' <summary>
''' Reporting User Parameter
''' </summary>
<Serializable>
<Description("Reporting User Parameter")>
Public Class ReportingUserParameter
    Inherits BusinessObject
    Implements IReportingUserParameter

    Public Sub New()
        MyBase.New()
    End Sub

    Public Sub New(ByVal Container As IBusinessObjectCollection)
        ' Passing Nothing for the row builds an object that belongs to the container without any
        ' existing data row.
        MyBase.New(Container, Nothing)
    End Sub

    Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As DataRow)
        MyBase.New(Container, Row)
    End Sub

    Public Sub New(ByVal Schema As ISchema)
        MyBase.New(Schema)
    End Sub

    ''' <summary>
    ''' Constructs an instance of this business object from a serialization stream
    ''' </summary>
    ''' <param name="info">The SerializationInfo to read the data from.</param>
    ''' <param name="context">The StreamingContext from which the data is read.</param>
    ''' <remarks>Required for .Net remoting to work (serializeable)</remarks>
    Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
        MyBase.New(info, context)
    End Sub

    ''' <summary>
    ''' Returns a type object for the ReportingUserParameters collection.
    ''' </summary>
    Public Overrides ReadOnly Property ContainerType() As Type
        Get
            Return GetType(ReportingUserParameters)
        End Get
    End Property


    ''' <summary>
    ''' <inheritdoc cref="Interfaces.ReportingInfo.IReportingUserParameter.Application" copy="true"/><br/>
    ''' Property type: <see cref="String"/>
    ''' </summary>
    Public Overridable Property Application() As String Implements IReportingUserParameter.Application
        Get
            Return CStr(Getter("Application"))
        End Get
        Set(ByVal Value As String)
            Setter("Application", Value)
        End Set
    End Property

    ''' <summary>
    ''' <inheritdoc cref="Interfaces.ReportingInfo.IReportingUserParameter.OrganizationId" copy="true"/><br/>
    ''' Property type: <see cref="String"/>
    ''' </summary>
    Public Overridable Property OrganizationId() As String Implements IReportingUserParameter.OrganizationId
        Get
            Return CStr(Getter("OrganizationId"))
        End Get
        Set(ByVal Value As String)
            Setter("OrganizationId", Value)
        End Set
    End Property

    ''' <summary>
    ''' <inheritdoc cref="Interfaces.ReportingInfo.IReportingUserParameter.OrganizationUnitId" copy="true"/><br/>
    ''' Property type: <see cref="String"/>
    ''' </summary>
    Public Overridable Property OrganizationUnitId() As String Implements IReportingUserParameter.OrganizationUnitId
        Get
            Return CStr(Getter("OrganizationUnitId"))
        End Get
        Set(ByVal Value As String)
            Setter("OrganizationUnitId", Value)
        End Set
    End Property

    ''' <summary>
    ''' <inheritdoc cref="Interfaces.ReportingInfo.IReportingUserParameter.ParameterName" copy="true"/><br/>
    ''' Property type: <see cref="String"/>
    ''' </summary>
    Public Overridable Property ParameterName() As String Implements IReportingUserParameter.ParameterName
        Get
            Return CStr(Getter("ParameterName"))
        End Get
        Set(ByVal Value As String)
            Setter("ParameterName", Value)
        End Set
    End Property

    ''' <summary>
    ''' <inheritdoc cref="Interfaces.ReportingInfo.IReportingUserParameter.DefaultValue" copy="true"/><br/>
    ''' Property type: <see cref="String"/>
    ''' </summary>
    Public Overridable Property DefaultValue() As String Implements IReportingUserParameter.DefaultValue
        Get
            Return CStr(Getter("DefaultValue"))
        End Get
        Set(ByVal Value As String)
            Setter("DefaultValue", Value)
        End Set
    End Property

    ''' <summary>
    ''' <inheritdoc cref="Interfaces.ReportingInfo.IReportingUserParameter.HelpText" copy="true"/><br/>
    ''' Property type: <see cref="String"/>
    ''' </summary>
    Public Overridable Property HelpText() As String Implements IReportingUserParameter.HelpText
        Get
            Return CStr(Getter("HelpText"))
        End Get
        Set(ByVal Value As String)
            Setter("HelpText", Value)
        End Set
    End Property

    ''' <summary>
    ''' <inheritdoc cref="Interfaces.ReportingInfo.IReportingUserParameter.PromptFlag" copy="true"/><br/>
    ''' Property type: <see cref="Boolean"/>
    ''' </summary>
    Public Overridable Property PromptFlag() As Boolean Implements IReportingUserParameter.PromptFlag
        Get
            ' CBool turns Nothing into False, but a DBNull value throws InvalidCastException.
            Return CBool(Getter("PromptFlag"))
        End Get
        Set(ByVal Value As Boolean)
            Setter("PromptFlag", Value)
        End Set
    End Property

    ''' <summary>
    ''' <inheritdoc cref="Interfaces.Common.IDeletableBusinessObject.AddedBy" copy="true"/><br/>
    ''' Property type: <see cref="String"/>
    ''' </summary>
    Public Overridable ReadOnly Property AddedBy() As String Implements IReportingUserParameter.AddedBy
        Get
            ' The audit fields have no setter, so callers cannot change them through this class.
            Return CStr(Getter("AddedBy"))
        End Get
    End Property

    ''' <summary>
    ''' <inheritdoc cref="Interfaces.Common.IDeletableBusinessObject.AddedOn" copy="true"/><br/>
    ''' Property type: <see cref="Date"/>
    ''' </summary>
    Public Overridable ReadOnly Property AddedOn() As Date Implements IReportingUserParameter.AddedOn
        Get
            ' CDate turns Nothing into the default Date, 1/1/0001, so an unset AddedOn reads as
            ' that date rather than failing.
            Return CDate(Getter("AddedOn"))
        End Get
    End Property

    ''' <summary>
    ''' <inheritdoc cref="Interfaces.Common.IDeletableBusinessObject.ChangedBy" copy="true"/><br/>
    ''' Property type: <see cref="String"/>
    ''' </summary>
    Public Overridable ReadOnly Property ChangedBy() As String Implements IReportingUserParameter.ChangedBy
        Get
            Return CStr(Getter("ChangedBy"))
        End Get
    End Property

    ''' <summary>
    ''' <inheritdoc cref="Interfaces.Common.IDeletableBusinessObject.ChangedOn" copy="true"/><br/>
    ''' Property type: <see cref="Date"/>
    ''' </summary>
    Public Overridable ReadOnly Property ChangedOn() As Date Implements IReportingUserParameter.ChangedOn
        Get
            ' As with AddedOn, an unset value reads as the default Date.
            Return CDate(Getter("ChangedOn"))
        End Get
    End Property

    ''' <summary>
    ''' <inheritdoc cref="Interfaces.Common.IDeletableBusinessObject.ConcurrencyId" copy="true"/><br/>
    ''' Property type: <see cref="Int64"/>
    ''' </summary>
    Public Overridable ReadOnly Property ConcurrencyId() As Int64 Implements IReportingUserParameter.ConcurrencyId
        Get
            ' CLng turns Nothing into 0, so an unset concurrency id cannot be told apart from a
            ' stored 0.
            Return CLng(Getter("ConcurrencyId"))
        End Get
    End Property

    ''' <summary>
    ''' <inheritdoc cref="Interfaces.Common.IDeletableBusinessObject.SetupCode" copy="true"/><br/>
    ''' Property type: <see cref="String"/>
    ''' </summary>
    Public Overridable Property SetupCode() As String Implements IReportingUserParameter.SetupCode
        Get
            Return CStr(Getter("SetupCode"))
        End Get
        Set(ByVal Value As String)
            Setter("SetupCode", Value)
        End Set
    End Property

    ''' <summary>
    ''' <inheritdoc cref="Interfaces.ReportingInfo.IReportingUserParameter.ApplicationParameters" copy="true"/><br/>
    ''' Property type: <see cref="T:CALNENIX.API.ReportingInfo.IReportingApplicationParameters"/>
    ''' </summary>
    Public Overridable ReadOnly Property ApplicationParameters() As IReportingApplicationParameters Implements IReportingUserParameter.ApplicationParameters
        Get
            ' DirectCast passes Nothing through but throws InvalidCastException if the stored
            ' value does not implement IReportingApplicationParameters.
            Return DirectCast(Getter("ApplicationParameters"), IReportingApplicationParameters)
        End Get
    End Property

    ''' <summary>
    ''' This value is held in a field and not read through Getter, so only code in the same assembly
    ''' can set it. It starts as String.Empty, so ListSQL is not Nothing unless that code assigns
    ''' Nothing.
    ''' </summary>
    Friend _ListSQL As String = String.Empty

    ''' <summary>
    ''' <inheritdoc cref="Interfaces.ReportingInfo.IReportingUserParameter.ListSQL" copy="true"/><br/>
    ''' Property type: <see cref="String"/>
    ''' </summary>
    Public Overridable ReadOnly Property ListSQL() As String Implements IReportingUserParameter.ListSQL
        Get
            Return _ListSQL
        End Get
    End Property


    ''' <summary>
    ''' This value is not read through Getter either, and it reads 0 until code in the same assembly
    ''' assigns it.
    ''' </summary>
    Friend _DisplayOrder As Integer

    ''' <summary>
    ''' <inheritdoc cref="Interfaces.ReportingInfo.IReportingUserParameter.DisplayOrder" copy="true"/><br/>
    ''' Property type: <see cref="Int32"/>
    ''' </summary>
    Public Overridable ReadOnly Property DisplayOrder() As Integer Implements IReportingUserParameter.DisplayOrder
        Get
            Return _DisplayOrder
        End Get
    End Property

    ''' <summary>
    ''' Returns an array of property descriptions. For use by an IBusinessObjectView.
    ''' </summary>
    Public Overloads Shared Function PropertyDescriptors() As PropertyDescriptorCollection
        Dim attributes As Attribute()
        Dim descriptors As PropertyDescriptorCollection
        ' New String(12) declares an upper bound, not a length, so this holds 13 names at indexes
        ' 0 to 12. Adding a property name means raising this bound too, or the new assignment
        ' throws IndexOutOfRangeException.
        Dim propertyNames As String() = New String(12) {}
        ' One element, index 0, for the single Bindable filter attribute.
        attributes = New Attribute(0) {}
        propertyNames(0) = "Application"
        propertyNames(1) = "OrganizationId"
        propertyNames(2) = "OrganizationUnitId"
        propertyNames(3) = "ParameterName"
        propertyNames(4) = "DefaultValue"
        propertyNames(5) = "HelpText"
        propertyNames(6) = "PromptFlag"
        propertyNames(7) = "AddedBy"
        propertyNames(8) = "AddedOn"
        propertyNames(9) = "ChangedBy"
        propertyNames(10) = "ChangedOn"
        propertyNames(11) = "ConcurrencyId"
        propertyNames(12) = "SetupCode"
        attributes(0) = New BindableAttribute(True)
        ' Only properties carrying Bindable(True) are returned. The type is resolved from
        ' IReportingUserParameter rather than fixed to this class.
        descriptors = [Global].App.TypeCache.GetProperties([Global].App.GetAPITypeForInterface(GetType(IReportingUserParameter)), attributes)
        ' Sort returns a new collection rather than reordering the one it is called on. Names
        ' listed above come first, in array order, and any other returned descriptors follow in
        ' the default order. ListSQL, DisplayOrder and ApplicationParameters are not listed, so
        ' they follow the named ones if they are returned at all.
        Return descriptors.Sort(propertyNames)
    End Function
End Class

End Namespace
