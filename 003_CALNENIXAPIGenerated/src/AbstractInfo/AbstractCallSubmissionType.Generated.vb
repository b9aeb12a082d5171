Imports System.Runtime.Serialization
Imports System.ComponentModel
Imports CALNENIX.API.Core
Imports CALNENIX.API.AbstractInfo

Namespace AbstractInfo

<Serializable()> <Description("Abstract Call Submission Type")> Partial Public Class AbstractCallSubmissionType
    Inherits BusinessObject
	Implements IAbstractCallSubmissionType


#Region "State Storage"

    ''' <summary>
    ''' These fields are held outside the Getter/Setter record store. Only read-only properties read
    ''' them, and Friend lets code in this assembly set them.
    ''' </summary>
    Friend _IsSubmissionTypeActive As Boolean
    Friend _IsSubmissionAllowed As Boolean
    Friend _IsWebSubmissionAllowed As Boolean
    Friend _TotalSubmissions As Int64
    Friend _TotalCallStructureFinalistSubmissions As Int64
    Friend _TotalSubmissionTypeAcceptedSubmissions As Int64
    Friend _TotalSubmissionsNeedStaffAction As Int64
    Friend _TotalSubmissionsUnassigned As Int64
    Friend _TotalSubmissionsAwaitingFinalDecision As Int64
    ''' <summary>
    ''' Starts as String.Empty so StaffNamesAndRoles never returns Nothing before it is assigned.
    ''' The fields above start at False and 0.
    ''' </summary>
    Friend _StaffNamesAndRoles As String = String.Empty

#End Region


#Region "Construction"

    Public Sub New()

        'blank constructor

    End Sub

    Public Sub New(Container As IBusinessObjectCollection)

        'this constructor is from the base factory where the object is first created
        MyBase.New(Container)

    End Sub

    Public Sub New(Container As IBusinessObjectCollection, Row As DataRow)

        'this constructor is from the base object proxy when a datarow is being returned
        'from the database
        MyBase.New(Container, Row)

    End Sub

    Public Sub New(Schema As ISchema)

        MyBase.New(Schema)

    End Sub

    ''' <summary>
    ''' Deserialization signature, and restoring state is left to the base constructor.
    ''' </summary>
    Public Sub New(info As SerializationInfo, context As StreamingContext)

        MyBase.New(info, context)

    End Sub

#End Region

#Region "Properties"

    ''' <summary>
    ''' Gets the type of the container.
    ''' </summary>
    ''' <value>
    ''' The type of the container.
    ''' </value>
    Public Overrides ReadOnly Property ContainerType As Type
        Get
            ' Reports AbstractCallSubmissionTypes, the plural collection type, as the container
            ' for this object.
            Return GetType(AbstractCallSubmissionTypes)
        End Get
    End Property

#End Region

#Region "CN Pattern Extensions"
#End Region

End Class
End Namespace
