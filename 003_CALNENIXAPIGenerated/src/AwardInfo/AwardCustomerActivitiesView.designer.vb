Option Strict Off
Option Explicit On

Imports System.Runtime.Serialization
Imports System.ComponentModel
Imports CALNENIX.API
Imports CALNENIX.API.Core
Imports CALNENIX.API.CustomerInfo
Imports CALNENIX.API.Generated.CustomerInfo
Imports CALNENIX.API.Lookup
Imports CALNENIX.API.Generated.Lookup

Namespace AwardInfo


    <Serializable(), Description("Award Customer Activities View")> Public Class AwardCustomerActivitiesView
        Inherits BusinessObject
        Implements CALNENIX.API.AwardInfo.IAwardCustomerActivitiesView

#Region "Constructors"

        Public Sub New()
            MyBase.New()
        End Sub
        Public Sub New(ByVal Container As IBusinessObjectCollection)
            MyBase.New(Container, Nothing)
        End Sub
        Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As DataRow)
            MyBase.New(Container, Row)
        End Sub
        Public Sub New(ByVal Schema As ISchema)
            MyBase.New(Schema)
        End Sub

        Public Sub New(info As SerializationInfo, context As StreamingContext)
            MyBase.New(info, context)
        End Sub
#End Region

#Region "Container"

        Public Overrides ReadOnly Property ContainerType As Type
            Get
                Return GetType(AwardCustomerActivitiesViewList)
            End Get
        End Property

#End Region

#Region "Properties"
        Public Overridable ReadOnly Property MasterCustomerId As String Implements CALNENIX.API.AwardInfo.IAwardCustomerActivitiesView.MasterCustomerId
            Get
                Return Me.Getter(Of String)("MasterCustomerId")
            End Get
        End Property

        Public Overridable ReadOnly Property SubCustomerId As Integer Implements CALNENIX.API.AwardInfo.IAwardCustomerActivitiesView.SubCustomerId
            Get
                Return Me.Getter(Of Integer)("SubCustomerId")
            End Get
        End Property

        Public Overridable ReadOnly Property HasNominations As Boolean Implements CALNENIX.API.AwardInfo.IAwardCustomerActivitiesView.HasNominations
            Get
                Return Me.Getter(Of Boolean)("HasNominations")
            End Get
        End Property

        Public Overridable ReadOnly Property HasAssignedReviews As Boolean Implements CALNENIX.API.AwardInfo.IAwardCustomerActivitiesView.HasAssignedReviews
            Get
                Return Me.Getter(Of Boolean)("HasAssignedReviews")
            End Get
        End Property

#End Region

#Region "PropertyDescriptors"

        Public Shared Shadows Function PropertyDescriptors() As PropertyDescriptorCollection

            Const propertyNames As String = "MasterCustomerId, SubCustomerId, HasNominations, HasAssignedReviews"

            Dim attrs(0) As Attribute
            attrs(0) = New BindableAttribute(True)

            Dim c As PropertyDescriptorCollection
            c = App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(CALNENIX.API.AwardInfo.IAwardCustomerActivitiesView)), attrs)
            Return c.Sort(Split(propertyNames, ", "))
        End Function

#End Region

    End Class



End Namespace
