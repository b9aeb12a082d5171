Imports System.ComponentModel
Imports CALNENIX.API.Core
Imports System.Runtime.Serialization
Imports CALNENIX.Enumerations

Namespace ReportingInfo
''' <summary>
''' Every property is read-only because the data comes from a database view. Values are read through
''' Getter by the names set in the list's schema.
''' </summary>
<Serializable()> _
<System.ComponentModel.Description("Reporting Application Bo Security View")> _
Public Class ReportingApplicationBoSecurityView
    Inherits BusinessObject
    Implements CALNENIX.API.ReportingInfo.IReportingApplicationBoSecurityView

#Region "Constructors"

    Public Sub New()
        MyBase.New()
    End Sub

    Public Sub New(ByVal Container As IBusinessObjectCollection)
        MyBase.New(Container)
    End Sub

    Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As System.Data.DataRow)
        MyBase.New(Container, Row)
    End Sub

    Public Sub New(ByVal Schema As ISchema)
        MyBase.New(Schema)
    End Sub

#End Region

#Region "Serialization"

    Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
        MyBase.New(info, context)
    End Sub

#End Region

#Region "ContainerType"

    Public Overrides ReadOnly Property ContainerType() As Type
        Get
            ' Must name the list class whose InitializeSchema defines this item's properties.
            Return GetType(ReportingApplicationBoSecurityViewList)
        End Get
    End Property

#End Region

#Region "Property Getters"

    ''' <summary>
    ''' The value property that returns the readonly Application.
    ''' </summary>
    ''' <remarks>This value property displays the application.</remarks>
    Public Overridable ReadOnly Property Application() As String Implements CALNENIX.API.ReportingInfo.IReportingApplicationBoSecurityView.Application
        Get
            Return CType(Getter("Application"), String)
        End Get
    End Property

    ''' <summary>
    ''' The value property that returns the readonly ProgramName.
    ''' </summary>
    ''' <remarks>This value property displays the program name.</remarks>
    Public Overridable ReadOnly Property ProgramName() As String Implements CALNENIX.API.ReportingInfo.IReportingApplicationBoSecurityView.ProgramName
        Get
            Return CType(Getter("ProgramName"), String)
        End Get
    End Property

    ''' <remarks>Submit Type Code</remarks>
    Public Overridable ReadOnly Property SubmitTypeCode() As API.Core.ICode Implements CALNENIX.API.ReportingInfo.IReportingApplicationBoSecurityView.SubmitTypeCode
        Get
            Return CType(Me.Getter("SubmitTypeCode"), API.Core.ICode)
        End Get
    End Property

    ''' <summary>
    ''' Returns the text for the  object or an empty string.
    ''' </summary>
    Public ReadOnly Property SubmitTypeCodeString() As String Implements CALNENIX.API.ReportingInfo.IReportingApplicationBoSecurityView.SubmitTypeCodeString
        Get
            ' Uses the same key as SubmitTypeCode. The True argument asks Getter for a string
            ' rather than the code object.
            Return CType(Me.Getter("SubmitTypeCode", True), String)
        End Get
    End Property

#End Region

#Region "PropertyDescriptors() Method"

    Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection

        Dim Type As System.Type = Global.App.GetAPITypeForInterface(GetType(CALNENIX.API.ReportingInfo.IReportingApplicationBoSecurityView))
        ' Just incase we are on the core layer, set up a list of the properties in our preferred order
        Dim SortOrder As String() = {"Application", "ProgramName", "SubmitTypeCode"}
        ' Get the prop collection with only bindable properties
        Dim PropertyFilterAttributes As Attribute() = New Attribute() {New BindableAttribute(True)}
        Dim Props As PropertyDescriptorCollection = Global.App.TypeCache.GetProperties(Type, PropertyFilterAttributes)

        ' Sort them in our preferred order
        Return Props.Sort(SortOrder)

    End Function

#End Region

End Class
End Namespace
