' Exposes one row of a customer order batch detail credit card view as a read-only business
' object. Each interface property reads a named column through the inherited Getter, so the object
' holds no column values itself. The two exceptions are Friend string fields, which other code in
' the assembly can set. Code-valued columns are offered twice, once cast to ICode and once as a
' string. The shared PropertyDescriptors function builds the descriptor set used for binding, in a
' fixed column order.
Imports CALNENIX.API.Core

Namespace CustomerInfo
<Global.System.Serializable(), Global.System.ComponentModel.Description("Customer Order Batch Detail Credit Card View")>
Public Class CustomerOrderBatchDetailCreditCardView
    Inherits BusinessObject
    Implements Global.CALNENIX.API.CustomerInfo.ICustomerOrderBatchDetailCreditCardView

    ''' <summary>
    ''' Not backed by a column; starts as String.Empty and is exposed read-only, so only assembly
    ''' code can change it.
    ''' </summary>
    Friend _AllowEditProperties As String = String.Empty
    ''' <summary>
    ''' Also not backed by a column; it keeps its String.Empty default unless assembly code assigns
    ''' it.
    ''' </summary>
    Friend _ReceiptTypeDescription As String = String.Empty

#Region "Constructors"
    ''' <summary>
    ''' Creates the object with no container, row or schema, through the base's parameterless
    ''' constructor.
    ''' </summary>
    Public Sub New()
    End Sub

    Public Sub New(ByVal Container As IBusinessObjectCollection)
        ' Nothing is typed as DataRow so the compiler picks the base's (container, DataRow)
        ' overload; an untyped Nothing could match more than one overload.
        MyBase.New(Container, CType(Nothing, Global.System.Data.DataRow))
    End Sub

    Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As Global.System.Data.DataRow)
        MyBase.New(Container, Row)
    End Sub

    ''' <summary>
    ''' Builds the object from a schema instead of a data row, leaving all setup to the base.
    ''' </summary>
    Public Sub New(ByVal Schema As ISchema)
        MyBase.New(Schema)
    End Sub

    ''' <summary>
    ''' The (SerializationInfo, StreamingContext) signature is what the runtime looks for when
    ''' deserializing an ISerializable type; it defers entirely to the base.
    ''' </summary>
    Public Sub New(ByVal info As Global.System.Runtime.Serialization.SerializationInfo, ByVal context As Global.System.Runtime.Serialization.StreamingContext)
        MyBase.New(info, context)
    End Sub

#End Region

#Region "Object Storage"

    ''' <summary>
    ''' Overrides the base class's ContainerType and names
    ''' CustomerOrderBatchDetailCreditCardViewList as the collection type for this class.
    ''' </summary>
    Public Overrides ReadOnly Property ContainerType As Global.System.Type
        Get
            Return GetType(CustomerOrderBatchDetailCreditCardViewList)
        End Get
    End Property

#End Region

    Public Overridable ReadOnly Property OrganizationId As String Implements Global.CALNENIX.API.CustomerInfo.ICustomerOrderBatchDetailCreditCardView.OrganizationId
        Get
            Return Getter("OrganizationId")
        End Get
    End Property
    Public Overridable ReadOnly Property OrganizationUnitId As String Implements Global.CALNENIX.API.CustomerInfo.ICustomerOrderBatchDetailCreditCardView.OrganizationUnitId
        Get
            Return Getter("OrganizationUnitId")
        End Get
    End Property
    Public Overridable ReadOnly Property MasterCustomerId As String Implements Global.CALNENIX.API.CustomerInfo.ICustomerOrderBatchDetailCreditCardView.MasterCustomerId
        Get
            Return Getter("MasterCustomerId")
        End Get
    End Property
    Public Overridable ReadOnly Property SubCustomerId As System.Int32 Implements Global.CALNENIX.API.CustomerInfo.ICustomerOrderBatchDetailCreditCardView.SubCustomerId
        Get
            Return Getter("SubCustomerId")
        End Get
    End Property
    Public Overridable ReadOnly Property Batch As String Implements Global.CALNENIX.API.CustomerInfo.ICustomerOrderBatchDetailCreditCardView.Batch
        Get
            Return Getter("Batch")
        End Get
    End Property
    Public Overridable ReadOnly Property CustomerCreditCardProfileId As System.Int64 Implements Global.CALNENIX.API.CustomerInfo.ICustomerOrderBatchDetailCreditCardView.CustomerCreditCardProfileId
        Get
            Return Getter("CustomerCreditCardProfileId")
        End Get
    End Property
    Public Overridable ReadOnly Property ProfileDate As System.DateTime Implements Global.CALNENIX.API.CustomerInfo.ICustomerOrderBatchDetailCreditCardView.ProfileDate
        Get
            Return Getter("ProfileDate")
        End Get
    End Property
    Public Overridable ReadOnly Property PaymentHandler As Global.CALNENIX.API.Core.ICode Implements Global.CALNENIX.API.CustomerInfo.ICustomerOrderBatchDetailCreditCardView.PaymentHandler
        Get
            ' CType passes Nothing through as Nothing, but any non-null value that does not
            ' implement ICode throws InvalidCastException at read time.
            Return CType(Getter("PaymentHandler"), Global.CALNENIX.API.Core.ICode)
        End Get
    End Property
    ''' <summary>
    ''' Reads the same column as PaymentHandler, with True as the extra Getter argument. It is
    ''' neither Overridable nor part of the interface, so callers reached only through the interface
    ''' cannot see it.
    ''' </summary>
    Public ReadOnly Property PaymentHandlerString As String
        Get
            Return Getter("PaymentHandler", True)
        End Get
    End Property
    Public Overridable ReadOnly Property MerchantId As String Implements Global.CALNENIX.API.CustomerInfo.ICustomerOrderBatchDetailCreditCardView.MerchantId
        Get
            Return Getter("MerchantId")
        End Get
    End Property
    Public Overridable ReadOnly Property CCReference As String Implements Global.CALNENIX.API.CustomerInfo.ICustomerOrderBatchDetailCreditCardView.CCReference
        Get
            Return Getter("CCReference")
        End Get
    End Property
    Public Overridable ReadOnly Property CCExpirationDate As Global.System.DateTime Implements Global.CALNENIX.API.CustomerInfo.ICustomerOrderBatchDetailCreditCardView.CCExpirationDate
        Get
            Return Getter("CCExpirationDate")
        End Get
    End Property
    Public Overridable ReadOnly Property PartialCCAccountNumber As String Implements Global.CALNENIX.API.CustomerInfo.ICustomerOrderBatchDetailCreditCardView.PartialCCAccountNumber
        Get
            Return Getter("PartialCCAccountNumber")
        End Get
    End Property
    Public Overridable ReadOnly Property CCName As String Implements Global.CALNENIX.API.CustomerInfo.ICustomerOrderBatchDetailCreditCardView.CCName
        Get
            Return Getter("CCName")
        End Get
    End Property
    Public Overridable ReadOnly Property CCAddress1 As String Implements Global.CALNENIX.API.CustomerInfo.ICustomerOrderBatchDetailCreditCardView.CCAddress1
        Get
            Return Getter("CCAddress1")
        End Get
    End Property
    Public Overridable ReadOnly Property CCCity As String Implements Global.CALNENIX.API.CustomerInfo.ICustomerOrderBatchDetailCreditCardView.CCCity
        Get
            Return Getter("CCCity")
        End Get
    End Property
    Public Overridable ReadOnly Property CCState As String Implements Global.CALNENIX.API.CustomerInfo.ICustomerOrderBatchDetailCreditCardView.CCState
        Get
            Return Getter("CCState")
        End Get
    End Property
    Public Overridable ReadOnly Property CCPostalCode As String Implements Global.CALNENIX.API.CustomerInfo.ICustomerOrderBatchDetailCreditCardView.CCPostalCode
        Get
            Return Getter("CCPostalCode")
        End Get
    End Property
    Public Overridable ReadOnly Property CCCountryCode As String Implements Global.CALNENIX.API.CustomerInfo.ICustomerOrderBatchDetailCreditCardView.CCCountryCode
        Get
            Return Getter("CCCountryCode")
        End Get
    End Property
    Public Overridable ReadOnly Property CCStartDate As Global.System.DateTime Implements Global.CALNENIX.API.CustomerInfo.ICustomerOrderBatchDetailCreditCardView.CCStartDate
        Get
            Return Getter("CCStartDate")
        End Get
    End Property
    Public Overridable ReadOnly Property CCIssuerNumber As Integer Implements Global.CALNENIX.API.CustomerInfo.ICustomerOrderBatchDetailCreditCardView.CCIssuerNumber
        Get
            Return Getter("CCIssuerNumber")
        End Get
    End Property
    Public Overridable ReadOnly Property ReceiptTypeCode As Global.CALNENIX.API.Core.ICode Implements Global.CALNENIX.API.CustomerInfo.ICustomerOrderBatchDetailCreditCardView.ReceiptTypeCode
        Get
            Return CType(Getter("ReceiptTypeCode"), Global.CALNENIX.API.Core.ICode)
        End Get
    End Property
    ''' <summary>
    ''' Reads ReceiptTypeCode with the extra Getter argument, like PaymentHandlerString; it is not
    ''' on the interface and cannot be overridden.
    ''' </summary>
    Public ReadOnly Property ReceiptTypeCodeString As String
        Get
            Return Getter("ReceiptTypeCode", True)
        End Get
    End Property
    ''' <summary>
    ''' ExpDateString is a column name of its own, read independently of CCExpirationDate; it is not
    ''' computed from that date here.
    ''' </summary>
    Public Overridable ReadOnly Property ExpDateString As String Implements Global.CALNENIX.API.CustomerInfo.ICustomerOrderBatchDetailCreditCardView.ExpDateString
        Get
            Return Getter("ExpDateString")
        End Get
    End Property

    ''' <summary>
    ''' Returns the Friend field instead of calling Getter, so its value depends on what assembly
    ''' code assigned, not on the row.
    ''' </summary>
    Public Overridable ReadOnly Property AllowEditProperties As String Implements Global.CALNENIX.API.CustomerInfo.ICustomerOrderBatchDetailCreditCardView.AllowEditProperties
        Get
            Return _AllowEditProperties
        End Get
    End Property

    ''' <summary>
    ''' Like AllowEditProperties, this reads the Friend field and never the underlying row.
    ''' </summary>
    Public Overridable ReadOnly Property ReceiptTypeDescription As String Implements Global.CALNENIX.API.CustomerInfo.ICustomerOrderBatchDetailCreditCardView.ReceiptTypeDescription
        Get
            Return _ReceiptTypeDescription
        End Get
    End Property

#Region "Initialize PropertyDescriptors"

    Public Shared Function PropertyDescriptors() As Global.System.ComponentModel.PropertyDescriptorCollection
        Dim attributes() As Global.System.Attribute
        ' Lists the column-backed properties in display order. AllowEditProperties and
        ' ReceiptTypeDescription are absent, so if the cache returns them they sort after all
        ' listed names.
        Dim propertyList() As String = {"OrganizationId", "OrganizationUnitId", "MasterCustomerId", "SubCustomerId", "Batch", "CustomerCreditCardProfileId", "ProfileDate", "PaymentHandler", "MerchantId", "CCReference", "CCExpirationDate", "PartialCCAccountNumber", "CCName", "CCAddress1", "CCCity", "CCState", "CCPostalCode", "CCCountryCode", "CCStartDate", "CCIssuerNumber", "ReceiptTypeCode", "ExpDateString"}
        ' ReDim sizes the array to a single element, index 0, which holds the only attribute
        ' passed on.
        ReDim attributes(0)
        attributes(0) = New Global.System.ComponentModel.BindableAttribute(True)
        ' Resolves the API type for the interface and fetches its properties from the cache
        ' together with the BindableAttribute(True) array. Sort with a name array puts the listed
        ' names first, in array order, and sorts any remaining descriptors after them.
        Return Global.App.TypeCache.GetProperties(Global.App.GetAPITypeForInterface(GetType(Global.CALNENIX.API.CustomerInfo.ICustomerOrderBatchDetailCreditCardView)), attributes).Sort(propertyList)
    End Function

#End Region

End Class
End Namespace
