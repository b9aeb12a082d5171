Option Compare Binary
Option Explicit On
Option Strict On


Imports CALNENIX.Common
Imports CALNENIX.Enumerations
Imports CALNENIX.Interfaces
Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.Validation
Imports CALNENIX.API.ReportingInfo
Imports CALNENIX.SqlObjects
Imports CALNENIX.Client.Implementation
Imports SFBulkAPIConnector
Imports CALNENIX.ThirdPartyInterfaces


Namespace ReportingInfo
    ''' <summary>
    ''' Represents properties and methods for the APPLICATION_LINK table.
    ''' </summary>
    <Serializable> _
    Public Class ReportingApplicationLink
        Inherits CALNENIX.API.Generated.ReportingInfo.ReportingApplicationLink

#Region "  Constructors "

        ''' <summary>
        ''' The constructor for deserialization.
        ''' </summary>
        Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
        End Sub
        ''' <summary>
        ''' Instantiates the object.
        ''' </summary>
        ''' <remarks>For use in Win Forms.</remarks>
        Public Sub New()
            'Nothing required here
        End Sub
        ''' <summary>
        ''' Instantiates the object.
        ''' </summary>
        ''' <param name="Container">Container class reference.</param> 
        ''' <remarks>For use in Win Forms.</remarks>
        Public Sub New(ByVal Container As IBusinessObjectCollection)
            MyBase.New(Container)
            'Nothing required here
        End Sub
        ''' <summary>
        ''' Instantiates the object.
        ''' </summary>
        ''' <param name="Container">Container class reference.</param>
        ''' <param name="Row">Data fields to be loaded into the object.</param> 
        ''' <remarks>For use in Win Forms.</remarks>
        Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As DataRow)
            MyBase.New(Container, Row)
            'Nothing required here
        End Sub
        ''' <summary>
        ''' Instantiates the object.
        ''' </summary>
        ''' <param name="Schema">Container class reference.</param>
        ''' <remarks>For use in Web Forms.</remarks>
        Public Sub New(ByVal Schema As ISchema)
            MyBase.New(Schema)
            'Nothing required here
        End Sub

#End Region

#Region "  Methods "

#End Region

#Region "  Properties "


        ''' <summary>
        ''' Indicated whether or not the current user has VIEW permission for this application.
        ''' </summary>
        ''' <value>True or False</value>
        Public Overrides ReadOnly Property HasViewPermission() As Boolean
            Get
                ' Links check only VIEW permission, on the link's Application, in the persona for
                ' the current org and org unit. Unlike ReportingApplication, there is no RUN
                ' check.
                Return [Global].Personas(BusinessContext.OrgId, BusinessContext.OrgUnitId).HasApplicationPermission(Me.Application, "VIEW")
            End Get
        End Property
#End Region

    End Class
End Namespace
