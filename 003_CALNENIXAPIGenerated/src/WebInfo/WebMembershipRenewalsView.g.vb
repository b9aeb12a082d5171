Imports CALNENIX.API
Imports CALNENIX.API.Core
Imports CALNENIX.API.Interfaces
Imports System.Data
Imports System.Reflection
Imports System.Collections
Imports CALNENIX.Shared.MiscFunctions

Namespace WebInfo
    <Serializable(), System.ComponentModel.Description("Web Membership Renewals View")> _
    Public Class WebMembershipRenewalsView
        Inherits CALNENIX.API.Core.BusinessObject
        Implements CALNENIX.API.WebInfo.IWebMembershipRenewalsView


#Region "QualifiedRateStructures"
        Friend _QualifiedRateStructures As Collections.ArrayList
        Public Overridable ReadOnly Property QualifiedRateStructures() As Collections.ArrayList Implements CALNENIX.API.WebInfo.IWebMembershipRenewalsView.QualifiedRateStructures
            Get
                Return _QualifiedRateStructures
            End Get
        End Property
#End Region


#Region " Constructors "

        Sub New()
        End Sub

        Sub New(ByVal Container As IBusinessObjectCollection)
            MyBase.New(Container)
        End Sub

        Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As System.Data.DataRow)
            MyBase.New(Container, Row)
        End Sub

        Sub New(ByVal Schema As ISchema)
            MyBase.New(Schema)
        End Sub

        Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
        End Sub
#End Region

        Public Overrides ReadOnly Property ContainerType() As System.Type
            Get
                Return GetType(WebMembershipRenewalsViewList)
            End Get
        End Property

        Public Overridable ReadOnly Property OrganizationId() As String Implements CALNENIX.API.WebInfo.IWebMembershipRenewalsView.OrganizationId
            Get
                Return MyBase.Getter("OrganizationId")
            End Get
        End Property

        Public Overridable ReadOnly Property OrganizationUnitId() As String Implements CALNENIX.API.WebInfo.IWebMembershipRenewalsView.OrganizationUnitId
            Get
                Return MyBase.Getter("OrganizationUnitId")
            End Get
        End Property

        Public Overridable ReadOnly Property OrderNumber() As String Implements CALNENIX.API.WebInfo.IWebMembershipRenewalsView.OrderNumber
            Get
                Return MyBase.Getter("OrderNumber")
            End Get
        End Property

        Public Overridable ReadOnly Property OrderLineNumber() As Decimal Implements CALNENIX.API.WebInfo.IWebMembershipRenewalsView.OrderLineNumber
            Get
                Return MyBase.Getter("OrderLineNumber")
            End Get
        End Property

        Public Overridable ReadOnly Property OrderDate() As Date Implements CALNENIX.API.WebInfo.IWebMembershipRenewalsView.OrderDate
            Get
                Return MyBase.Getter("OrderDate")
            End Get
        End Property

        Public Overridable ReadOnly Property Description() As String Implements CALNENIX.API.WebInfo.IWebMembershipRenewalsView.Description
            Get
                Return MyBase.Getter("Description")
            End Get
        End Property

        Public Overridable ReadOnly Property OrderQuantity() As Long Implements CALNENIX.API.WebInfo.IWebMembershipRenewalsView.OrderQuantity
            Get
                Return MyBase.Getter("OrderQuantity")
            End Get
        End Property

        Public Overridable ReadOnly Property BaseBalanceAmount() As Decimal Implements CALNENIX.API.WebInfo.IWebMembershipRenewalsView.BaseBalanceAmount
            Get
                Return MyBase.Getter("BaseBalanceAmount")
            End Get
        End Property

        Public Overridable ReadOnly Property Orderkey() As String Implements CALNENIX.API.WebInfo.IWebMembershipRenewalsView.Orderkey
            Get
                Return MyBase.Getter("Orderkey")
            End Get
        End Property

        Public Overridable ReadOnly Property Billcustomer() As String Implements CALNENIX.API.WebInfo.IWebMembershipRenewalsView.Billcustomer
            Get
                Return MyBase.Getter("Billcustomer")
            End Get
        End Property

        Public Overridable ReadOnly Property Shipcustomer() As String Implements CALNENIX.API.WebInfo.IWebMembershipRenewalsView.Shipcustomer
            Get
                Return MyBase.Getter("Shipcustomer")
            End Get
        End Property

        Public Overridable ReadOnly Property PricingCurrencyCode() As String Implements CALNENIX.API.WebInfo.IWebMembershipRenewalsView.PricingCurrencyCode
            Get
                Return MyBase.Getter("PricingCurrencyCode")
            End Get
        End Property

        Public Shared Function PropertyDescriptors() As ComponentModel.PropertyDescriptorCollection
            Dim sort() As String = {"OrganizationId", "OrganizationUnitId", "OrderNumber", "OrderLineNumber", "OrderDate", "Description", "OrderQuantity", "BaseBalanceAmount", "Orderkey", "Billcustomer", "Shipcustomer", "PricingCurrencyCode"}
            Dim atts(0) As Attribute
            atts(0) = New ComponentModel.BindableAttribute(True)
            Return Global.App.TypeCache.GetProperties(Global.App.GetAPITypeForInterface(GetType(CALNENIX.API.WebInfo.IWebMembershipRenewalsView)), atts).Sort(sort)
        End Function

    End Class

End Namespace
