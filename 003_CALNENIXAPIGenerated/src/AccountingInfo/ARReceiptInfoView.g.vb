Imports System
Imports System.Reflection
Imports System.Data
Imports System.Runtime.Serialization
Imports System.ComponentModel

Imports CALNENIX.API
Imports CALNENIX.API.Core

Namespace AccountingInfo

    <Serializable()> _
    <Description("AR Receipt Info View")> _
    Public Class ARReceiptInfoView
        Inherits CALNENIX.API.Core.BusinessObject

        Implements CALNENIX.API.AccountingInfo.IARReceiptInfoView

#Region "Constructors"
        ' Default Constructor
        Public Sub New()
            MyBase.New()
        End Sub

        Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection)
            MyBase.New(Container)
        End Sub

        Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection, ByVal Row As DataRow)
            MyBase.New(Container, Row)
        End Sub

        Public Sub New(ByVal Schema As CALNENIX.API.Core.ISchema)
            MyBase.New(Schema)
        End Sub

        Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
            MyBase.New(info, context)
        End Sub

#End Region

#Region "Properties"
        Public Overrides ReadOnly Property ContainerType() As Type
            Get
                Return GetType(ARReceiptInfoViewList)
            End Get
        End Property

        Public Overridable ReadOnly Property ReceiptNumber() As Long Implements CALNENIX.API.AccountingInfo.IARReceiptInfoView.ReceiptNumber
            Get
                Return Getter("ReceiptNumber")
            End Get
        End Property

        Public Overridable ReadOnly Property OrganizationId() As String Implements CALNENIX.API.AccountingInfo.IARReceiptInfoView.OrganizationId
            Get
                Return Getter("OrganizationId")
            End Get
        End Property

        Public Overridable ReadOnly Property OrganizationUnitId() As String Implements CALNENIX.API.AccountingInfo.IARReceiptInfoView.OrganizationUnitId
            Get
                Return Getter("OrganizationUnitId")
            End Get
        End Property

        Public Overridable ReadOnly Property Batch() As String Implements CALNENIX.API.AccountingInfo.IARReceiptInfoView.Batch
            Get
                Return Getter("Batch")
            End Get
        End Property

        Public Overridable ReadOnly Property ReceiptTypeCode() As CALNENIX.API.Core.ICode Implements CALNENIX.API.AccountingInfo.IARReceiptInfoView.ReceiptTypeCode
            Get
                Return Getter("ReceiptTypeCode")
            End Get
        End Property

        Public ReadOnly Property ReceiptTypeCodeString() As String
            Get
                Return Getter("ReceiptTypeCode", True)
            End Get
        End Property

        Public Overridable ReadOnly Property BaseAmount() As Decimal Implements CALNENIX.API.AccountingInfo.IARReceiptInfoView.BaseAmount
            Get
                Return Getter("BaseAmount")
            End Get
        End Property

        Public Overridable ReadOnly Property CurrencyCode() As String Implements CALNENIX.API.AccountingInfo.IARReceiptInfoView.CurrencyCode
            Get
                Return Getter("CurrencyCode")
            End Get
        End Property

        Public Overridable ReadOnly Property ActualAmount() As Decimal Implements CALNENIX.API.AccountingInfo.IARReceiptInfoView.ActualAmount
            Get
                Return Getter("ActualAmount")
            End Get
        End Property

        Public Overridable ReadOnly Property MasterCustomerId() As String Implements CALNENIX.API.AccountingInfo.IARReceiptInfoView.MasterCustomerId
            Get
                Return Getter("MasterCustomerId")
            End Get
        End Property

        Public Overridable ReadOnly Property SubCustomerId() As Integer Implements CALNENIX.API.AccountingInfo.IARReceiptInfoView.SubCustomerId
            Get
                Return Getter("SubCustomerId")
            End Get
        End Property

        Public Overridable ReadOnly Property PayorLabelName() As String Implements CALNENIX.API.AccountingInfo.IARReceiptInfoView.PayorLabelName
            Get
                Return Getter("PayorLabelName")
            End Get
        End Property

        Public Overridable ReadOnly Property PayorSearchName() As String Implements CALNENIX.API.AccountingInfo.IARReceiptInfoView.PayorSearchName
            Get
                Return Getter("PayorSearchName")
            End Get
        End Property

        Public Overridable ReadOnly Property BillMasterCustomerId() As String Implements CALNENIX.API.AccountingInfo.IARReceiptInfoView.BillMasterCustomerId
            Get
                Return Getter("BillMasterCustomerId")
            End Get
        End Property

        Public Overridable ReadOnly Property BillSubCustomerId() As Integer Implements CALNENIX.API.AccountingInfo.IARReceiptInfoView.BillSubCustomerId
            Get
                Return Getter("BillSubCustomerId")
            End Get
        End Property

        Public Overridable ReadOnly Property OrderNumber() As String Implements CALNENIX.API.AccountingInfo.IARReceiptInfoView.OrderNumber
            Get
                Return Getter("OrderNumber")
            End Get
        End Property

        Public Overridable ReadOnly Property OrderLineNumber() As Decimal Implements CALNENIX.API.AccountingInfo.IARReceiptInfoView.OrderLineNumber
            Get
                Return Getter("OrderLineNumber")
            End Get
        End Property

        Public Overridable ReadOnly Property OrderBaseAmount() As String Implements CALNENIX.API.AccountingInfo.IARReceiptInfoView.OrderBaseAmount
            Get
                Return Getter("OrderBaseAmount")
            End Get
        End Property

        Public Overridable ReadOnly Property OrderBillMasterCustomer() As String Implements CALNENIX.API.AccountingInfo.IARReceiptInfoView.OrderBillMasterCustomer
            Get
                Return Getter("OrderBillMasterCustomer")
            End Get
        End Property

        Public Overridable ReadOnly Property OrderBillSubCustomer() As String Implements CALNENIX.API.AccountingInfo.IARReceiptInfoView.OrderBillSubCustomer
            Get
                Return Getter("OrderBillSubCustomer")
            End Get
        End Property

        Public Overridable ReadOnly Property OrderBillLabelName() As String Implements CALNENIX.API.AccountingInfo.IARReceiptInfoView.OrderBillLabelName
            Get
                Return Getter("OrderBillLabelName")
            End Get
        End Property

        Public Overridable ReadOnly Property OrderBillSearchName() As String Implements CALNENIX.API.AccountingInfo.IARReceiptInfoView.OrderBillSearchName
            Get
                Return Getter("OrderBillSearchName")
            End Get
        End Property

        Public Overridable ReadOnly Property OrderShipMasterCustomer() As String Implements CALNENIX.API.AccountingInfo.IARReceiptInfoView.OrderShipMasterCustomer
            Get
                Return Getter("OrderShipMasterCustomer")
            End Get
        End Property

        Public Overridable ReadOnly Property OrderShipSubCustomer() As String Implements CALNENIX.API.AccountingInfo.IARReceiptInfoView.OrderShipSubCustomer
            Get
                Return Getter("OrderShipSubCustomer")
            End Get
        End Property

        Public Overridable ReadOnly Property ReceiptStatusCode() As CALNENIX.API.Core.ICode Implements CALNENIX.API.AccountingInfo.IARReceiptInfoView.ReceiptStatusCode
            Get
                Return Getter("ReceiptStatusCode")
            End Get
        End Property

        Public ReadOnly Property ReceiptStatusCodeString() As String
            Get
                Return Getter("ReceiptStatusCode", True)
            End Get
        End Property

        Public Overridable ReadOnly Property ReceiptStatusDate() As Date Implements CALNENIX.API.AccountingInfo.IARReceiptInfoView.ReceiptStatusDate
            Get
                Return Getter("ReceiptStatusDate")
            End Get
        End Property

        Public Overridable ReadOnly Property Application() As String Implements CALNENIX.API.AccountingInfo.IARReceiptInfoView.Application
            Get
                Return Getter("Application")
            End Get
        End Property

        Public Overridable ReadOnly Property PostedFlag() As Boolean Implements CALNENIX.API.AccountingInfo.IARReceiptInfoView.PostedFlag
            Get
                Return Getter("PostedFlag")
            End Get
        End Property

        Public Overridable ReadOnly Property ReceiptReference() As String Implements CALNENIX.API.AccountingInfo.IARReceiptInfoView.ReceiptReference
            Get
                Return Getter("ReceiptReference")
            End Get
        End Property

        Public Overridable ReadOnly Property POReference() As String Implements CALNENIX.API.AccountingInfo.IARReceiptInfoView.POReference
            Get
                Return Getter("POReference")
            End Get
        End Property

        Public Overridable ReadOnly Property CheckReference() As String Implements CALNENIX.API.AccountingInfo.IARReceiptInfoView.CheckReference
            Get
                Return Getter("CheckReference")
            End Get
        End Property

        Public Overridable ReadOnly Property CCReference() As String Implements CALNENIX.API.AccountingInfo.IARReceiptInfoView.CCReference
            Get
                Return Getter("CCReference")
            End Get
        End Property

        Public Overridable ReadOnly Property CCExpirationDate() As Date Implements CALNENIX.API.AccountingInfo.IARReceiptInfoView.CCExpirationDate
            Get
                Return Getter("CCExpirationDate")
            End Get
        End Property

        Public Overridable ReadOnly Property CCName() As String Implements CALNENIX.API.AccountingInfo.IARReceiptInfoView.CCName
            Get
                Return Getter("CCName")
            End Get
        End Property

        Public Overridable ReadOnly Property CCCity() As String Implements CALNENIX.API.AccountingInfo.IARReceiptInfoView.CCCity
            Get
                Return Getter("CCCity")
            End Get
        End Property

        Public Overridable ReadOnly Property CCState() As String Implements CALNENIX.API.AccountingInfo.IARReceiptInfoView.CCState
            Get
                Return Getter("CCState")
            End Get
        End Property

        Public Overridable ReadOnly Property CCPostalCode() As String Implements CALNENIX.API.AccountingInfo.IARReceiptInfoView.CCPostalCode
            Get
                Return Getter("CCPostalCode")
            End Get
        End Property

        Public Overridable ReadOnly Property CCCountryCode() As String Implements CALNENIX.API.AccountingInfo.IARReceiptInfoView.CCCountryCode
            Get
                Return Getter("CCCountryCode")
            End Get
        End Property

        Public Overridable ReadOnly Property CCAuthorization() As String Implements CALNENIX.API.AccountingInfo.IARReceiptInfoView.CCAuthorization
            Get
                Return Getter("CCAuthorization")
            End Get
        End Property

        Public Overridable ReadOnly Property CCManualAuthFlag() As Boolean Implements CALNENIX.API.AccountingInfo.IARReceiptInfoView.CCManualAuthFlag
            Get
                Return Getter("CCManualAuthFlag")
            End Get
        End Property

        Public Overridable ReadOnly Property CCIssuerNumber() As Decimal Implements CALNENIX.API.AccountingInfo.IARReceiptInfoView.CCIssuerNumber
            Get
                Return Getter("CCIssuerNumber")
            End Get
        End Property

        Public Overridable ReadOnly Property CCStartDate() As Date Implements CALNENIX.API.AccountingInfo.IARReceiptInfoView.CCStartDate
            Get
                Return Getter("CCStartDate")
            End Get
        End Property

        Public Overridable ReadOnly Property CCSettlementNumber() As String Implements CALNENIX.API.AccountingInfo.IARReceiptInfoView.CCSettlementNumber
            Get
                Return Getter("CCSettlementNumber")
            End Get
        End Property

        Public Overridable ReadOnly Property OrderShipLabelName() As String Implements CALNENIX.API.AccountingInfo.IARReceiptInfoView.OrderShipLabelName
            Get
                Return Getter("OrderShipLabelName")
            End Get
        End Property

        Public Overridable ReadOnly Property ReceiptDate() As Date Implements CALNENIX.API.AccountingInfo.IARReceiptInfoView.ReceiptDate
            Get
                Return Getter("ReceiptDate")
            End Get
        End Property

        Public Overridable ReadOnly Property ExchangeRate() As Decimal Implements CALNENIX.API.AccountingInfo.IARReceiptInfoView.ExchangeRate
            Get
                Return Getter("ExchangeRate")
            End Get
        End Property

        Public Overridable ReadOnly Property ExchangeRateDate() As Date Implements CALNENIX.API.AccountingInfo.IARReceiptInfoView.ExchangeRateDate
            Get
                Return Getter("ExchangeRateDate")
            End Get
        End Property

        Public Overridable ReadOnly Property PaymentAmount() As Decimal Implements CALNENIX.API.AccountingInfo.IARReceiptInfoView.PaymentAmount
            Get
                Return Getter("PaymentAmount")
            End Get
        End Property

        Public Overridable ReadOnly Property PayorCustomer() As CALNENIX.API.CustomerInfo.ICustomer Implements CALNENIX.API.AccountingInfo.IARReceiptInfoView.PayorCustomer
            Get
                Return Getter("PayorCustomer")
            End Get
        End Property

        Public Overridable ReadOnly Property CCAddress1() As String Implements CALNENIX.API.AccountingInfo.IARReceiptInfoView.CCAddress1
            Get
                Return Getter("CCAddress1")
            End Get
        End Property

#End Region

#Region "Methods"
        Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
            ' We're going to manually specify the ordering of the columns for the property
            ' grid. The orderedList variable will contain an array of names in the order that 
            ' we wish to show them
            Dim orderedList() As String = {"ReceiptNumber", "OrganizationId", "OrganizationUnitId", "Batch", "ReceiptTypeCode", "BaseAmount", "CurrencyCode", "ActualAmount", "MasterCustomerId", "SubCustomerId", "PayorLabelName", "PayorSearchName", "BillMasterCustomerId", "BillSubCustomerId", "OrderNumber", "OrderLineNumber", "OrderBaseAmount", "OrderBillMasterCustomer", "OrderBillSubCustomer", "OrderBillLabelName", "OrderBillSearchName", "OrderShipMasterCustomer", "OrderShipSubCustomer", "ReceiptStatusCode", "ReceiptStatusDate", "Application", "PostedFlag", "ReceiptReference", "POReference", "CheckReference", "CCReference", "CCExpirationDate", "CCName", "CCCity", "CCState", "CCPostalCode", "CCCountryCode", "CCAuthorization", "CCManualAuthFlag", "CCIssuerNumber", "CCStartDate", "CCSettlementNumber", "OrderShipLabelName", "ReceiptDate", "ExchangeRate", "ExchangeRateDate", "PaymentAmount", "CCAddress1"}
            Dim attributes() As Attribute = {New System.ComponentModel.BindableAttribute(True)}
            Dim props As System.ComponentModel.PropertyDescriptorCollection = App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(CALNENIX.API.AccountingInfo.IARReceiptInfoView)), attributes)

            Return props.Sort(orderedList)
        End Function
#End Region

    End Class

End Namespace
