Imports CALNENIX.API.Core
Imports System.Runtime.Serialization
Imports System.ComponentModel

Namespace OrderInfo
        <Serializable()> _
        <Description("Order Receipt Info View")> _
        Public Class OrderReceiptInfoView
            Inherits BusinessObject
            Implements CALNENIX.API.OrderInfo.IOrderReceiptInfoView
            Public Sub New()
                MyBase.New()
            End Sub

            Public Sub New(ByVal Container As IBusinessObjectCollection)
                MyBase.New(Container, Nothing)
            End Sub

            Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As System.Data.DataRow)
                MyBase.New(Container, Row)
            End Sub

            Public Sub New(ByVal Schema As ISchema)
                MyBase.New(Schema)
            End Sub

            Public Sub New(info As SerializationInfo, context As StreamingContext)
                MyBase.New(info, context)
            End Sub

            Public Overrides ReadOnly Property ContainerType() As System.Type
                Get
                    Return GetType(OrderReceiptInfoViewList)
                End Get
            End Property

            Public Overridable ReadOnly Property ReceiptNumber() As String Implements CALNENIX.API.OrderInfo.IOrderReceiptInfoView.ReceiptNumber
                Get
                    Return Me.Getter("ReceiptNumber")
                End Get
            End Property

            Public Overridable ReadOnly Property OrderNumber() As String Implements CALNENIX.API.OrderInfo.IOrderReceiptInfoView.OrderNumber
                Get
                    Return Me.Getter("OrderNumber")
                End Get
            End Property

            Public Overridable ReadOnly Property OrderLineNumber() As String Implements CALNENIX.API.OrderInfo.IOrderReceiptInfoView.OrderLineNumber
                Get
                    Return Me.Getter("OrderLineNumber")
                End Get
            End Property

            Public Overridable ReadOnly Property TransactionTypeCode() As String Implements CALNENIX.API.OrderInfo.IOrderReceiptInfoView.TransactionTypeCode
                Get
                    Return Me.Getter("TransactionTypeCode")
                End Get
            End Property

            Public Overridable ReadOnly Property Batch() As String Implements CALNENIX.API.OrderInfo.IOrderReceiptInfoView.Batch
                Get
                    Return Me.Getter("Batch")
                End Get
            End Property

            Public Overridable ReadOnly Property OrganizationId() As String Implements CALNENIX.API.OrderInfo.IOrderReceiptInfoView.OrganizationId
                Get
                    Return Me.Getter("OrganizationId")
                End Get
            End Property

            Public Overridable ReadOnly Property OrganizationUnitId() As String Implements CALNENIX.API.OrderInfo.IOrderReceiptInfoView.OrganizationUnitId
                Get
                    Return Me.Getter("OrganizationUnitId")
                End Get
            End Property

            Public Overridable ReadOnly Property ReceiptTypeCode() As String Implements CALNENIX.API.OrderInfo.IOrderReceiptInfoView.ReceiptTypeCode
                Get
                    Return Me.Getter("ReceiptTypeCode")
                End Get
            End Property

            Public Overridable ReadOnly Property CurrencyCode() As String Implements CALNENIX.API.OrderInfo.IOrderReceiptInfoView.CurrencyCode
                Get
                    Return Me.Getter("CurrencyCode")
                End Get
            End Property

            Public Overridable ReadOnly Property Application() As String Implements CALNENIX.API.OrderInfo.IOrderReceiptInfoView.Application
                Get
                    Return Me.Getter("Application")
                End Get
            End Property

            Public Overridable ReadOnly Property ShipMasterCustomer() As String Implements CALNENIX.API.OrderInfo.IOrderReceiptInfoView.ShipMasterCustomer
                Get
                    Return Me.Getter("ShipMasterCustomer")
                End Get
            End Property

            Public Overridable ReadOnly Property ShipSubCustomer() As String Implements CALNENIX.API.OrderInfo.IOrderReceiptInfoView.ShipSubCustomer
                Get
                    Return Me.Getter("ShipSubCustomer")
                End Get
            End Property

            Public Overridable ReadOnly Property BillMasterCustomer() As String Implements CALNENIX.API.OrderInfo.IOrderReceiptInfoView.BillMasterCustomer
                Get
                    Return Me.Getter("BillMasterCustomer")
                End Get
            End Property

            Public Overridable ReadOnly Property BillSubCustomer() As String Implements CALNENIX.API.OrderInfo.IOrderReceiptInfoView.BillSubCustomer
                Get
                    Return Me.Getter("BillSubCustomer")
                End Get
            End Property

            Public Overridable ReadOnly Property ReceiptDate() As Date Implements CALNENIX.API.OrderInfo.IOrderReceiptInfoView.ReceiptDate
                Get
                    Return Me.Getter("ReceiptDate")
                End Get
            End Property

            Public Overridable ReadOnly Property ReceiptStatusCode() As String Implements CALNENIX.API.OrderInfo.IOrderReceiptInfoView.ReceiptStatusCode
                Get
                    Return Me.Getter("ReceiptStatusCode")
                End Get
            End Property

            Public Overridable ReadOnly Property PostedFlag() As String Implements CALNENIX.API.OrderInfo.IOrderReceiptInfoView.PostedFlag
                Get
                    Return Me.Getter("PostedFlag")
                End Get
            End Property

            Public Overridable ReadOnly Property BaseAmount() As String Implements CALNENIX.API.OrderInfo.IOrderReceiptInfoView.BaseAmount
                Get
                    Return Me.Getter("BaseAmount")
                End Get
            End Property

            Public Overridable ReadOnly Property ExchangeRate() As String Implements CALNENIX.API.OrderInfo.IOrderReceiptInfoView.ExchangeRate
                Get
                    Return Me.Getter("ExchangeRate")
                End Get
            End Property

            Public Overridable ReadOnly Property ExchangeRateDate() As Date Implements CALNENIX.API.OrderInfo.IOrderReceiptInfoView.ExchangeRateDate
                Get
                    Return Me.Getter("ExchangeRateDate")
                End Get
            End Property

            Public Overridable ReadOnly Property ReceiptReference() As String Implements CALNENIX.API.OrderInfo.IOrderReceiptInfoView.ReceiptReference
                Get
                    Return Me.Getter("ReceiptReference")
                End Get
            End Property

            Public Overridable ReadOnly Property PurchaseOrderReference() As String Implements CALNENIX.API.OrderInfo.IOrderReceiptInfoView.PurchaseOrderReference
                Get
                    Return Me.Getter("PurchaseOrderReference")
                End Get
            End Property

            Public Overridable ReadOnly Property CheckReference() As String Implements CALNENIX.API.OrderInfo.IOrderReceiptInfoView.CheckReference
                Get
                    Return Me.Getter("CheckReference")
                End Get
            End Property

            Public Overridable ReadOnly Property CreditCardReference() As String Implements CALNENIX.API.OrderInfo.IOrderReceiptInfoView.CreditCardReference
                Get
                    Return Me.Getter("CreditCardReference")
                End Get
            End Property

            Public Overridable ReadOnly Property CreditCardExpirationDate() As Date Implements CALNENIX.API.OrderInfo.IOrderReceiptInfoView.CreditCardExpirationDate
                Get
                    Return Me.Getter("CreditCardExpirationDate")
                End Get
            End Property

            Public Overridable ReadOnly Property CreditCardName() As String Implements CALNENIX.API.OrderInfo.IOrderReceiptInfoView.CreditCardName
                Get
                    Return Me.Getter("CreditCardName")
                End Get
            End Property

            Public Overridable ReadOnly Property CreditCardAddress1() As String Implements CALNENIX.API.OrderInfo.IOrderReceiptInfoView.CreditCardAddress1
                Get
                    Return Me.Getter("CreditCardAddress1")
                End Get
            End Property

            Public Overridable ReadOnly Property CreditCardCity() As String Implements CALNENIX.API.OrderInfo.IOrderReceiptInfoView.CreditCardCity
                Get
                    Return Me.Getter("CreditCardCity")
                End Get
            End Property

            Public Overridable ReadOnly Property CreditCardState() As String Implements CALNENIX.API.OrderInfo.IOrderReceiptInfoView.CreditCardState
                Get
                    Return Me.Getter("CreditCardState")
                End Get
            End Property

            Public Overridable ReadOnly Property CreditCardPostalCode() As String Implements CALNENIX.API.OrderInfo.IOrderReceiptInfoView.CreditCardPostalCode
                Get
                    Return Me.Getter("CreditCardPostalCode")
                End Get
            End Property

            Public Overridable ReadOnly Property CreditCardCountryCode() As String Implements CALNENIX.API.OrderInfo.IOrderReceiptInfoView.CreditCardCountryCode
                Get
                    Return Me.Getter("CreditCardCountryCode")
                End Get
            End Property

            Public Overridable ReadOnly Property CreditCardAuthorization() As String Implements CALNENIX.API.OrderInfo.IOrderReceiptInfoView.CreditCardAuthorization
                Get
                    Return Me.Getter("CreditCardAuthorization")
                End Get
            End Property

            Public Overridable ReadOnly Property CreditCardManualAuthorizationFlag() As String Implements CALNENIX.API.OrderInfo.IOrderReceiptInfoView.CreditCardManualAuthorizationFlag
                Get
                    Return Me.Getter("CreditCardManualAuthorizationFlag")
                End Get
            End Property

            Public Overridable ReadOnly Property CreditCardRejectReason() As String Implements CALNENIX.API.OrderInfo.IOrderReceiptInfoView.CreditCardRejectReason
                Get
                    Return Me.Getter("CreditCardRejectReason")
                End Get
            End Property

            Public Overridable ReadOnly Property CreditCardBatch() As String Implements CALNENIX.API.OrderInfo.IOrderReceiptInfoView.CreditCardBatch
                Get
                    Return Me.Getter("CreditCardBatch")
                End Get
            End Property

            Public Overridable ReadOnly Property CreditCardIssuerNumber() As String Implements CALNENIX.API.OrderInfo.IOrderReceiptInfoView.CreditCardIssuerNumber
                Get
                    Return Me.Getter("CreditCardIssuerNumber")
                End Get
            End Property

            Public Overridable ReadOnly Property CreditCardStartDate() As Date Implements CALNENIX.API.OrderInfo.IOrderReceiptInfoView.CreditCardStartDate
                Get
                    Return Me.Getter("CreditCardStartDate")
                End Get
            End Property

            Public Overridable ReadOnly Property CreditCardSettlementNumber() As String Implements CALNENIX.API.OrderInfo.IOrderReceiptInfoView.CreditCardSettlementNumber
                Get
                    Return Me.Getter("CreditCardSettlementNumber")
                End Get
            End Property

            Public Overridable ReadOnly Property CreditCardTransactionId() As String Implements CALNENIX.API.OrderInfo.IOrderReceiptInfoView.CreditCardTransactionId
                Get
                    Return Me.Getter("CreditCardTransactionId")
                End Get
            End Property

            Public Overridable ReadOnly Property DeferredCCAuthorizationExpiryDate() As Date Implements CALNENIX.API.OrderInfo.IOrderReceiptInfoView.DeferredCCAuthorizationExpiryDate
                Get
                    Return Me.Getter("DeferredCCAuthorizationExpiryDate")
                End Get
            End Property

            Public Overridable ReadOnly Property CreditCardFlag() As String Implements CALNENIX.API.OrderInfo.IOrderReceiptInfoView.CreditCardFlag
                Get
                    Return Me.Getter("CreditCardFlag")
                End Get
            End Property

            Public Overridable ReadOnly Property BaseDeferredAmount() As String Implements CALNENIX.API.OrderInfo.IOrderReceiptInfoView.BaseDeferredAmount
                Get
                    Return Me.Getter("BaseDeferredAmount")
                End Get
            End Property

            Public Overridable ReadOnly Property BaseDepositAmount() As String Implements CALNENIX.API.OrderInfo.IOrderReceiptInfoView.BaseDepositAmount
                Get
                    Return Me.Getter("BaseDepositAmount")
                End Get
            End Property

            Public Overridable ReadOnly Property ActualDepositAmount() As String Implements CALNENIX.API.OrderInfo.IOrderReceiptInfoView.ActualDepositAmount
                Get
                    Return Me.Getter("ActualDepositAmount")
                End Get
            End Property

            Public Overridable ReadOnly Property Comments() As String Implements CALNENIX.API.OrderInfo.IOrderReceiptInfoView.Comments
                Get
                    Return Me.Getter("Comments")
                End Get
            End Property

            Public Overridable ReadOnly Property ActualDeferredAmount() As String Implements CALNENIX.API.OrderInfo.IOrderReceiptInfoView.ActualDeferredAmount
                Get
                    Return Me.Getter("ActualDeferredAmount")
                End Get
            End Property

            Public Overridable ReadOnly Property ShipCustomerLabelName() As String Implements CALNENIX.API.OrderInfo.IOrderReceiptInfoView.ShipCustomerLabelName
                Get
                    Return Me.Getter("ShipCustomerLabelName")
                End Get
            End Property

            Public Overridable ReadOnly Property ActualCurrencyCode() As String Implements CALNENIX.API.OrderInfo.IOrderReceiptInfoView.ActualCurrencyCode
                Get
                    Return Me.Getter("ActualCurrencyCode")
                End Get
            End Property

            Public Overridable ReadOnly Property PaymentAmount() As Decimal Implements CALNENIX.API.OrderInfo.IOrderReceiptInfoView.PaymentAmount
                Get
                    Return Me.Getter("PaymentAmount")
                End Get
            End Property

            Public Shared Shadows Function PropertyDescriptors() As PropertyDescriptorCollection
                Dim order() As String = New String(48) {"ReceiptNumber", "OrderNumber", "OrderLineNumber", "TransactionTypeCode", "Batch", "OrganizationId", "OrganizationUnitId", "ReceiptTypeCode", "CurrencyCode", "Application", "ShipMasterCustomer", "ShipSubCustomer", "BillMasterCustomer", "BillSubCustomer", "ReceiptDate", "ReceiptStatusCode", "PostedFlag", "BaseAmount", "ExchangeRate", "ExchangeRateDate", "ReceiptReference", "PurchaseOrderReference", "CheckReference", "CreditCardReference", "CreditCardExpirationDate", "CreditCardName", "CreditCardAddress1", "CreditCardCity", "CreditCardState", "CreditCardPostalCode", "CreditCardCountryCode", "CreditCardAuthorization", "CreditCardManualAuthorizationFlag", "CreditCardRejectReason", "CreditCardBatch", "CreditCardIssuerNumber", "CreditCardStartDate", "CreditCardSettlementNumber", "CreditCardTransactionId", "DeferredCCAuthorizationExpiryDate", "CreditCardFlag", "BaseDeferredAmount", "BaseDepositAmount", "ActualDepositAmount", "Comments", "ActualDeferredAmount", "ShipCustomerLabelName", "ActualCurrencyCode", "PaymentAmount"}
                Dim attrs(0) As Attribute
                attrs(0) = New BindableAttribute(True)
                Dim props As PropertyDescriptorCollection = App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(CALNENIX.API.OrderInfo.IOrderReceiptInfoView)), attrs)
                Return props.Sort(order)
            End Function

        End Class

End Namespace
