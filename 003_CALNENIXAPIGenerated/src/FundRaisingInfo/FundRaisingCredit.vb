' A fund-raising credit record exposed as typed properties over the BusinessObject base. Nearly
' every property reads through the base Getter and writes through Setter, using its own name as
' the string key and casting the result with CType. Each coded value appears twice: an ICode
' property, and a String companion that reads the same key with an extra True argument and, when
' set, rebuilds the ICode from the current code object's List lookup. Related customer, product,
' order, letter, appeal, campaign and fund objects are read-only lookups under their own keys. Two
' display strings sit in Friend fields that only code in the same assembly can assign. The shared
' PropertyDescriptors function returns the bindable properties in a fixed order.
Imports CALNENIX.API.Core
Imports CALNENIX.API.OrderInfo
Imports CALNENIX.API.ProductInfo
Imports CALNENIX.API.CustomerInfo
Imports CALNENIX.API.ApplicationInfo
Imports CALNENIX.API.FundRaisingInfo

Namespace FundRaisingInfo

    ''' <summary>
    ''' The Description attribute gives the type a display name for component-model tools, and
    ''' Serializable goes with the serialization constructor below.
    ''' </summary>
    <System.Serializable(), System.ComponentModel.Description("FundRaising Credit")> Public Class FundRaisingCredit
        Inherits BusinessObject
        Implements IFundRaisingCredit

#Region "Constructors"
        ''' <summary>
        ''' Builds a detached instance with no container, row or schema, relying on the implicit
        ''' call to the base parameterless constructor.
        ''' </summary>
        Public Sub New()
        End Sub

        ''' <summary>
        ''' Attaches the object to a container without a data row by passing Nothing as the row
        ''' argument to the same base constructor the row overload uses.
        ''' </summary>
        Public Sub New(ByVal Container As IBusinessObjectCollection)
            MyBase.New(Container, Nothing)
        End Sub

        ''' <summary>
        ''' Binds the object to an existing DataRow held by the given container; both arguments go
        ''' to the base unchanged.
        ''' </summary>
        Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As System.Data.DataRow)
            MyBase.New(Container, Row)
        End Sub

        ''' <summary>
        ''' Creates the object from a schema alone, with no container or row.
        ''' </summary>
        Public Sub New(ByVal Schema As ISchema)
            MyBase.New(Schema)
        End Sub

        ''' <summary>
        ''' This constructor shape is the one the .NET ISerializable pattern calls when rebuilding a
        ''' serialized instance; all state restoration is left to the base.
        ''' </summary>
        Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
        End Sub
#End Region

        ''' <summary>
        ''' Reports FundRaisingCredits as the container type for this class; subclasses inherit this
        ''' answer unless they override it again.
        ''' </summary>
        Public Overrides ReadOnly Property ContainerType() As System.Type
            Get
                Return GetType(FundRaisingCredits)
            End Get
        End Property

        ''' <summary>
        ''' The string key must match the property name exactly, because the getter and setter find
        ''' the stored value by that literal and nothing else ties the two together.
        ''' </summary>
        Public Overridable Property FundRaisingCreditId() As Long Implements IFundRaisingCredit.FundRaisingCreditId
            Get
                ' CType turns a Nothing result into 0 for this Long, while a stored value of an
                ' unconvertible type throws InvalidCastException; every value-typed getter below
                ' follows the same rule.
                Return CType(Getter("FundRaisingCreditId"), Long)
            End Get
            Set(ByVal Value As Long)
                Setter("FundRaisingCreditId", Value)
            End Set
        End Property

        Public Overridable Property OrganizationId() As String Implements IFundRaisingCredit.OrganizationId
            Get
                ' CType leaves Nothing as Nothing for String, so string properties like this one
                ' can return a null reference.
                Return CType(Getter("OrganizationId"), String)
            End Get
            Set(ByVal Value As String)
                Setter("OrganizationId", Value)
            End Set
        End Property

        Public Overridable Property OrganizationUnitId() As String Implements IFundRaisingCredit.OrganizationUnitId
            Get
                Return CType(Getter("OrganizationUnitId"), String)
            End Get
            Set(ByVal Value As String)
                Setter("OrganizationUnitId", Value)
            End Set
        End Property

        Public Overridable Property MasterCustomerId() As String Implements IFundRaisingCredit.MasterCustomerId
            Get
                Return CType(Getter("MasterCustomerId"), String)
            End Get
            Set(ByVal Value As String)
                Setter("MasterCustomerId", Value)
            End Set
        End Property

        ''' <summary>
        ''' SubCustomerId is paired with MasterCustomerId to identify the customer;
        ''' SolicitorMasterCustomer and SolicitorSubCustomer repeat the same master/sub split.
        ''' </summary>
        Public Overridable Property SubCustomerId() As Integer Implements IFundRaisingCredit.SubCustomerId
            Get
                Return CType(Getter("SubCustomerId"), Integer)
            End Get
            Set(ByVal Value As Integer)
                Setter("SubCustomerId", Value)
            End Set
        End Property

        Public Overridable Property TransactionDate() As Date Implements IFundRaisingCredit.TransactionDate
            Get
                ' A Nothing result becomes the Date default of January 1 of year 1 rather than a
                ' null.
                Return CType(Getter("TransactionDate"), Date)
            End Get
            Set(ByVal Value As Date)
                Setter("TransactionDate", Value)
            End Set
        End Property

        Public Overridable Property PaymentBasedFlag() As Boolean Implements IFundRaisingCredit.PaymentBasedFlag
            Get
                ' A Nothing result reads as False, so an unset flag and a stored False look the
                ' same to callers.
                Return CType(Getter("PaymentBasedFlag"), Boolean)
            End Get
            Set(ByVal Value As Boolean)
                Setter("PaymentBasedFlag", Value)
            End Set
        End Property

        Public Overridable Property SoftCreditFlag() As Boolean Implements IFundRaisingCredit.SoftCreditFlag
            Get
                Return CType(Getter("SoftCreditFlag"), Boolean)
            End Get
            Set(ByVal Value As Boolean)
                Setter("SoftCreditFlag", Value)
            End Set
        End Property

        Public Overridable Property ProductId() As Long Implements IFundRaisingCredit.ProductId
            Get
                Return CType(Getter("ProductId"), Long)
            End Get
            Set(ByVal Value As Long)
                Setter("ProductId", Value)
            End Set
        End Property

        ''' <summary>
        ''' OrderNumber and OrderLineNumber are stored as separate keys, a String and an Integer;
        ''' neither setter checks the other.
        ''' </summary>
        Public Overridable Property OrderNumber() As String Implements IFundRaisingCredit.OrderNumber
            Get
                Return CType(Getter("OrderNumber"), String)
            End Get
            Set(ByVal Value As String)
                Setter("OrderNumber", Value)
            End Set
        End Property

        Public Overridable Property OrderLineNumber() As Integer Implements IFundRaisingCredit.OrderLineNumber
            Get
                Return CType(Getter("OrderLineNumber"), Integer)
            End Get
            Set(ByVal Value As Integer)
                Setter("OrderLineNumber", Value)
            End Set
        End Property

        Public Overridable Property Campaign() As String Implements IFundRaisingCredit.Campaign
            Get
                Return CType(Getter("Campaign"), String)
            End Get
            Set(ByVal Value As String)
                Setter("Campaign", Value)
            End Set
        End Property

        Public Overridable Property Fund() As String Implements IFundRaisingCredit.Fund
            Get
                Return CType(Getter("Fund"), String)
            End Get
            Set(ByVal Value As String)
                Setter("Fund", Value)
            End Set
        End Property

        Public Overridable Property Appeal() As String Implements IFundRaisingCredit.Appeal
            Get
                Return CType(Getter("Appeal"), String)
            End Get
            Set(ByVal Value As String)
                Setter("Appeal", Value)
            End Set
        End Property

        ''' <summary>
        ''' The cast to ICode means a stored value that does not implement ICode throws when read.
        ''' </summary>
        Public Overridable Property AppealActivityCode() As ICode Implements IFundRaisingCredit.AppealActivityCode
            Get
                Return CType(Getter("AppealActivityCode"), ICode)
            End Get
            Set(ByVal Value As ICode)
                Setter("AppealActivityCode", Value)
            End Set
        End Property

        ''' <summary>
        ''' This String companion is neither Overridable nor part of IFundRaisingCredit, so it can
        ''' be reached only through the class type.
        ''' </summary>
        Public Property AppealActivityCodeString() As String
            Get
                ' Reads the same AppealActivityCode key as the ICode property but passes True as a
                ' second Getter argument and casts the result to String; what the flag changes
                ' rests with the base Getter.
                Return CType(Getter("AppealActivityCode", True), String)
            End Get
            Set(ByVal value As String)
                ' Calls List(value) on the current AppealActivityCode, so that property must
                ' already return an object. It then assigns the ToCodeObject result through the
                ' Overridable ICode setter, so any override runs too. For example, setting "X"
                ' stores AppealActivityCode.List("X").ToCodeObject() under "AppealActivityCode".
                AppealActivityCode = AppealActivityCode.List(value).ToCodeObject()
            End Set
        End Property

        Public Overridable Property SolicitorMasterCustomer() As String Implements IFundRaisingCredit.SolicitorMasterCustomer
            Get
                Return CType(Getter("SolicitorMasterCustomer"), String)
            End Get
            Set(ByVal Value As String)
                Setter("SolicitorMasterCustomer", Value)
            End Set
        End Property

        ''' <summary>
        ''' Integer sub-identifier for the solicitor, read as 0 when the stored value is Nothing.
        ''' </summary>
        Public Overridable Property SolicitorSubCustomer() As Integer Implements IFundRaisingCredit.SolicitorSubCustomer
            Get
                Return CType(Getter("SolicitorSubCustomer"), Integer)
            End Get
            Set(ByVal Value As Integer)
                Setter("SolicitorSubCustomer", Value)
            End Set
        End Property

        Public Overridable Property Description() As String Implements IFundRaisingCredit.Description
            Get
                Return CType(Getter("Description"), String)
            End Get
            Set(ByVal Value As String)
                Setter("Description", Value)
            End Set
        End Property

        ''' <summary>
        ''' Decimal keeps currency digits exact; a Nothing result reads as 0D.
        ''' </summary>
        Public Overridable Property CreditAmount() As Decimal Implements IFundRaisingCredit.CreditAmount
            Get
                Return CType(Getter("CreditAmount"), Decimal)
            End Get
            Set(ByVal Value As Decimal)
                Setter("CreditAmount", Value)
            End Set
        End Property

        Public Overridable Property CreditTypeCode() As ICode Implements IFundRaisingCredit.CreditTypeCode
            Get
                Return CType(Getter("CreditTypeCode"), ICode)
            End Get
            Set(ByVal Value As ICode)
                Setter("CreditTypeCode", Value)
            End Set
        End Property

        Public Property CreditTypeCodeString() As String
            Get
                ' Reads the CreditTypeCode key with the True flag, as the other String companions
                ' do for their keys.
                Return CType(Getter("CreditTypeCode", True), String)
            End Get
            Set(ByVal value As String)
                ' CreditTypeCode must already be non-null, because List is called on the current
                ' code object before the new one is assigned.
                CreditTypeCode = CreditTypeCode.List(value).ToCodeObject()
            End Set
        End Property

        ''' <summary>
        ''' An unset print date reads back as the Date default and not as Nothing, per the CType
        ''' rule above.
        ''' </summary>
        Public Overridable Property AckLetterPrintDate() As Date Implements IFundRaisingCredit.AckLetterPrintDate
            Get
                Return CType(Getter("AckLetterPrintDate"), Date)
            End Get
            Set(ByVal Value As Date)
                Setter("AckLetterPrintDate", Value)
            End Set
        End Property

        Public Overridable Property AckLetterCode() As ICode Implements IFundRaisingCredit.AckLetterCode
            Get
                Return CType(Getter("AckLetterCode"), ICode)
            End Get
            Set(ByVal Value As ICode)
                Setter("AckLetterCode", Value)
            End Set
        End Property

        Public Property AckLetterCodeString() As String
            Get
                Return CType(Getter("AckLetterCode", True), String)
            End Get
            Set(ByVal value As String)
                ' The same List lookup on the current code object, so AckLetterCode must already
                ' be set before this setter is used.
                AckLetterCode = AckLetterCode.List(value).ToCodeObject()
            End Set
        End Property

        Public Overridable Property DonorName() As String Implements IFundRaisingCredit.DonorName
            Get
                Return CType(Getter("DonorName"), String)
            End Get
            Set(ByVal Value As String)
                Setter("DonorName", Value)
            End Set
        End Property

        Public Overridable Property Comments() As String Implements IFundRaisingCredit.Comments
            Get
                Return CType(Getter("Comments"), String)
            End Get
            Set(ByVal Value As String)
                Setter("Comments", Value)
            End Set
        End Property

        ''' <summary>
        ''' The audit properties AddedBy, AddedOn, ChangedBy and ChangedOn have no setters here, so
        ''' only the base layer or the underlying data can supply their values.
        ''' </summary>
        Public Overridable ReadOnly Property [AddedBy]() As String Implements IFundRaisingCredit.AddedBy
            Get
                Return CType(Getter("AddedBy"), String)
            End Get
        End Property

        Public Overridable ReadOnly Property AddedOn() As Date Implements IFundRaisingCredit.AddedOn
            Get
                Return CType(Getter("AddedOn"), Date)
            End Get
        End Property

        Public Overridable ReadOnly Property [ChangedBy]() As String Implements IFundRaisingCredit.ChangedBy
            Get
                Return CType(Getter("ChangedBy"), String)
            End Get
        End Property

        Public Overridable ReadOnly Property ChangedOn() As Date Implements IFundRaisingCredit.ChangedOn
            Get
                Return CType(Getter("ChangedOn"), Date)
            End Get
        End Property

        ''' <summary>
        ''' ConcurrencyId is read-only like the audit fields, and nothing in this class changes it.
        ''' </summary>
        Public Overridable ReadOnly Property ConcurrencyId() As Long Implements IFundRaisingCredit.ConcurrencyId
            Get
                Return CType(Getter("ConcurrencyId"), Long)
            End Get
        End Property

        Public Overridable Property CreditRoleCode() As ICode Implements IFundRaisingCredit.CreditRoleCode
            Get
                Return CType(Getter("CreditRoleCode"), ICode)
            End Get
            Set(ByVal Value As ICode)
                Setter("CreditRoleCode", Value)
            End Set
        End Property

        ''' <summary>
        ''' Unlike the other String companions, this one implements an interface member, so it is
        ''' reachable through IFundRaisingCredit, though it is still not Overridable.
        ''' </summary>
        Public Property CreditRoleCodeString() As String Implements CALNENIX.API.FundRaisingInfo.IFundRaisingCredit.CreditRoleCodeString
            Get
                Return CType(Getter("CreditRoleCode", True), String)
            End Get
            Set(ByVal value As String)
                ' CreditRoleCode must already hold a code object, since List is invoked on it
                ' before the new value replaces it.
                CreditRoleCode = CreditRoleCode.List(value).ToCodeObject()
            End Set
        End Property

        Public Overridable Property RecordTypeCode() As ICode Implements IFundRaisingCredit.RecordTypeCode
            Get
                Return CType(Getter("RecordTypeCode"), ICode)
            End Get
            Set(ByVal Value As ICode)
                Setter("RecordTypeCode", Value)
            End Set
        End Property

        Public Property RecordTypeCodeString() As String
            Get
                Return CType(Getter("RecordTypeCode", True), String)
            End Get
            Set(ByVal value As String)
                ' The same pattern as the other companions: look up value in the current
                ' RecordTypeCode's List and store the converted code object through the ICode
                ' property.
                RecordTypeCode = RecordTypeCode.List(value).ToCodeObject()
            End Set
        End Property

        ''' <summary>
        ''' The related customer comes from the base Getter under the "CustomerInfo" key and is cast
        ''' to ICustomer; there is no setter, so callers cannot replace it through this class.
        ''' </summary>
        Public Overridable ReadOnly Property CustomerInfo() As ICustomer Implements IFundRaisingCredit.CustomerInfo
            Get
                Return CType(Getter("CustomerInfo"), ICustomer)
            End Get
        End Property

        Public Overridable Property ParentProduct() As String Implements IFundRaisingCredit.ParentProduct
            Get
                Return CType(Getter("ParentProduct"), String)
            End Get
            Set(ByVal Value As String)
                Setter("ParentProduct", Value)
            End Set
        End Property

        Public Overridable Property ProductCode() As String Implements IFundRaisingCredit.ProductCode
            Get
                Return CType(Getter("ProductCode"), String)
            End Get
            Set(ByVal Value As String)
                Setter("ProductCode", Value)
            End Set
        End Property

        Public Overridable Property SolicitorTeam() As String Implements IFundRaisingCredit.SolicitorTeam
            Get
                Return CType(Getter("SolicitorTeam"), String)
            End Get
            Set(ByVal Value As String)
                Setter("SolicitorTeam", Value)
            End Set
        End Property

        ''' <summary>
        ''' Starts as String.Empty and can only be assigned by code in the same assembly, so the
        ''' property returns a non-null string unless such code assigns Nothing.
        ''' </summary>
        Friend _CreditRecipientName As String = String.Empty
        ''' <summary>
        ''' Returns the Friend field directly instead of going through Getter, so this value is not
        ''' held under a key and is absent from PropertyOrder.
        ''' </summary>
        Public Overridable ReadOnly Property CreditRecipientName() As String Implements IFundRaisingCredit.CreditRecipientName
            Get
                Return _CreditRecipientName
            End Get
        End Property

        Public Overridable Property ProductTypeCode() As String Implements IFundRaisingCredit.ProductTypeCode
            Get
                Return CType(Getter("ProductTypeCode"), String)
            End Get
            Set(ByVal Value As String)
                Setter("ProductTypeCode", Value)
            End Set
        End Property

        ''' <summary>
        ''' Like _CreditRecipientName, it defaults to String.Empty and only same-assembly code can
        ''' change it.
        ''' </summary>
        Friend _ProductTypeDescription As String = String.Empty
        Public Overridable ReadOnly Property ProductTypeDescription() As String Implements IFundRaisingCredit.ProductTypeDescription
            Get
                ' Returned straight from the field; setting ProductTypeCode does not update it
                ' anywhere in this class.
                Return _ProductTypeDescription
            End Get
        End Property

        Public Overridable ReadOnly Property ProductInfo() As IProduct Implements IFundRaisingCredit.ProductInfo
            Get
                ' Lookup of the related product under "ProductInfo", cast to IProduct; it is
                ' independent of the ProductId and ProductCode setters in this class.
                Return CType(Getter("ProductInfo"), IProduct)
            End Get

        End Property

        Public Overridable ReadOnly Property OrderDetailInfo() As IOrderDetail Implements IFundRaisingCredit.OrderDetailInfo
            Get
                ' The related order line comes from the "OrderDetailInfo" key; nothing here links
                ' it to OrderNumber or OrderLineNumber.
                Return CType(Getter("OrderDetailInfo"), IOrderDetail)
            End Get
        End Property

        ''' <summary>
        ''' Despite its name, this is an ICode property with a String companion, handled like the
        ''' other coded values.
        ''' </summary>
        Public Overridable Property AckStandardLetterId() As ICode Implements IFundRaisingCredit.AckStandardLetterId
            Get
                Return CType(Getter("AckStandardLetterId"), ICode)
            End Get
            Set(ByVal Value As ICode)
                Setter("AckStandardLetterId", Value)
            End Set
        End Property

        Public Property AckStandardLetterIdString() As String
            Get
                Return CType(Getter("AckStandardLetterId", True), String)
            End Get
            Set(ByVal value As String)
                ' AckStandardLetterId must already be non-null, because List is called on it
                ' first.
                AckStandardLetterId = AckStandardLetterId.List(value).ToCodeObject()
            End Set
        End Property

        Public Overridable Property SalutationTypeCode() As ICode Implements IFundRaisingCredit.SalutationTypeCode
            Get
                Return CType(Getter("SalutationTypeCode"), ICode)
            End Get
            Set(ByVal Value As ICode)
                Setter("SalutationTypeCode", Value)
            End Set
        End Property

        Public Property SalutationTypeCodeString() As String
            Get
                Return CType(Getter("SalutationTypeCode", True), String)
            End Get
            Set(ByVal value As String)
                ' The same List lookup on the current SalutationTypeCode, so it must already be
                ' set.
                SalutationTypeCode = SalutationTypeCode.List(value).ToCodeObject()
            End Set
        End Property

        Public Overridable Property AckLetterSignorCode() As ICode Implements IFundRaisingCredit.AckLetterSignorCode
            Get
                Return CType(Getter("AckLetterSignorCode"), ICode)
            End Get
            Set(ByVal Value As ICode)
                Setter("AckLetterSignorCode", Value)
            End Set
        End Property

        Public Property AckLetterSignorCodeString() As String
            Get
                Return CType(Getter("AckLetterSignorCode", True), String)
            End Get
            Set(ByVal value As String)
                ' The same List lookup on the current AckLetterSignorCode, so it must already be
                ' set.
                AckLetterSignorCode = AckLetterSignorCode.List(value).ToCodeObject()
            End Set
        End Property

        Public Overridable ReadOnly Property LetterInfo() As IApplicationStandardLetter Implements IFundRaisingCredit.LetterInfo
            Get
                ' Read-only lookup under "LetterInfo", cast to IApplicationStandardLetter;
                ' AppealInfo, CampaignInfo, FundInfo and FndProductInfo below follow the same
                ' pattern with their own keys and interfaces.
                Return CType(Getter("LetterInfo"), IApplicationStandardLetter)
            End Get
        End Property

        Public Overridable ReadOnly Property AppealInfo() As IFundRaisingAppeal Implements IFundRaisingCredit.AppealInfo
            Get
                Return CType(Getter("AppealInfo"), IFundRaisingAppeal)
            End Get
        End Property

        Public Overridable ReadOnly Property CampaignInfo() As IFundRaisingCampaign Implements IFundRaisingCredit.CampaignInfo
            Get
                Return CType(Getter("CampaignInfo"), IFundRaisingCampaign)
            End Get
        End Property

        Public Overridable ReadOnly Property FundInfo() As IFundRaisingFund Implements IFundRaisingCredit.FundInfo
            Get
                Return CType(Getter("FundInfo"), IFundRaisingFund)
            End Get
        End Property

        Public Overridable ReadOnly Property FndProductInfo() As IFundRaisingProduct Implements IFundRaisingCredit.FndProductInfo
            Get
                Return CType(Getter("FndProductInfo"), IFundRaisingProduct)
            End Get
        End Property


        ''' <summary>
        ''' Shared, so it is called on the type rather than an instance, and Overloads keeps it
        ''' separate from a base member of the same name.
        ''' </summary>
        Public Overloads Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
            ' An upper bound of 37 gives 38 slots, indexes 0 through 37, one per name below;
            ' adding a name means raising the bound as well.
            Dim PropertyOrder(37) As String
            ' One slot, holding the single attribute used as the filter in the GetProperties call.
            Dim ChildAttributes(0) As System.Attribute
            Dim Result As System.ComponentModel.PropertyDescriptorCollection
            ' Only stored keyed properties are listed. The String companions, the object lookups,
            ' CreditRecipientName and ProductTypeDescription are left to fall after them.
            PropertyOrder(0) = "FundRaisingCreditId"
            PropertyOrder(1) = "OrganizationId"
            PropertyOrder(2) = "OrganizationUnitId"
            PropertyOrder(3) = "MasterCustomerId"
            PropertyOrder(4) = "SubCustomerId"
            PropertyOrder(5) = "TransactionDate"
            PropertyOrder(6) = "PaymentBasedFlag"
            PropertyOrder(7) = "SoftCreditFlag"
            PropertyOrder(8) = "ProductId"
            PropertyOrder(9) = "OrderNumber"
            PropertyOrder(10) = "OrderLineNumber"
            PropertyOrder(11) = "Campaign"
            PropertyOrder(12) = "Fund"
            PropertyOrder(13) = "Appeal"
            PropertyOrder(14) = "AppealActivityCode"
            PropertyOrder(15) = "SolicitorMasterCustomer"
            PropertyOrder(16) = "SolicitorSubCustomer"
            PropertyOrder(17) = "Description"
            PropertyOrder(18) = "CreditAmount"
            PropertyOrder(19) = "CreditTypeCode"
            PropertyOrder(20) = "AckLetterPrintDate"
            PropertyOrder(21) = "AckLetterCode"
            PropertyOrder(22) = "DonorName"
            PropertyOrder(23) = "Comments"
            PropertyOrder(24) = "AddedBy"
            PropertyOrder(25) = "AddedOn"
            PropertyOrder(26) = "ChangedBy"
            PropertyOrder(27) = "ChangedOn"
            PropertyOrder(28) = "ConcurrencyId"
            PropertyOrder(29) = "CreditRoleCode"
            PropertyOrder(30) = "RecordTypeCode"
            PropertyOrder(31) = "ParentProduct"
            PropertyOrder(32) = "ProductCode"
            PropertyOrder(33) = "SolicitorTeam"
            PropertyOrder(34) = "ProductTypeCode"
            PropertyOrder(35) = "AckStandardLetterId"
            PropertyOrder(36) = "SalutationTypeCode"
            PropertyOrder(37) = "AckLetterSignorCode"
            ' BindableAttribute(True) is the only attribute passed to GetProperties.
            ChildAttributes(0) = New System.ComponentModel.BindableAttribute(True)
            ' Descriptors come from the type App returns for the IFundRaisingCredit interface, not
            ' from GetType(FundRaisingCredit).
            Result = Global.App.TypeCache.GetProperties(Global.App.GetAPITypeForInterface(GetType(IFundRaisingCredit)), ChildAttributes)
            ' PropertyDescriptorCollection.Sort with a name array returns a new collection. The
            ' listed names come first in array order, and any remaining descriptors follow
            ' alphabetically, so a name missing from PropertyOrder loses its fixed position.
            Return Result.Sort(PropertyOrder)
        End Function


    End Class

End Namespace
