' Represents one customer's certification record as a business object whose values are kept by the
' BusinessObject base class and reached by name through Getter and Setter. Each typed property
' converts what Getter returns with CStr, CInt, CLng, CDate, CBool or CType, and each settable one
' hands its value back to Setter under the same name. The three code fields have two forms, an
' ICode object and a String view of the same entry, and the String setters work through the ICode
' object already stored. A few properties read Friend fields instead of base storage. The
' operation methods all throw, and the shared PropertyDescriptors function builds the ordered,
' bindable property list for data binding.
Imports CALNENIX.API.Core
Imports CALNENIX.API.CertificationInfo
Imports CALNENIX.API.OrderInfo
Imports CALNENIX.API.CustomerInfo
Imports CALNENIX.API.CommitteeInfo
Imports System.Runtime.Serialization
Imports System.ComponentModel
Namespace CertificationInfo
''' <summary>CertificationCustomerCertification Business Object </summary>
<Serializable(), Description("Certification Customer Certification")> _
Public Class CertificationCustomerCertification
    Inherits CALNENIX.API.Core.BusinessObject
    Implements CALNENIX.API.CertificationInfo.ICertificationCustomerCertification

    ''' <summary>
    ''' These Friend fields sit outside the Getter/Setter storage. Only CommitteeType's setter
    ''' assigns one of them here, so the three description properties return String.Empty and the
    ''' two list properties return Nothing until code in the same assembly assigns them.
    ''' </summary>
    Friend _CommitteeLabelNameInfo As String = String.Empty
    Friend _CertificationStatusDescription As String = String.Empty
    Friend _CertificationTypeDescription As String = String.Empty
    Friend _CommitteeType As String = String.Empty
    Friend _CommitteeTypeList As CALNENIX.API.Core.ICodeList
    Friend _CertificationCodeList As CALNENIX.API.Core.ICodeList

    ''' <summary>
    ''' None of the five constructors adds setup of its own; each forwards its arguments unchanged
    ''' to the matching BusinessObject constructor, and the Friend fields keep their declared
    ''' initial values.
    ''' </summary>
    Sub New()
        MyBase.New()
    End Sub

    Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection)
        MyBase.New(Container)
    End Sub

    ''' <summary>
    ''' The owning collection and an existing DataRow both go straight to the base, which decides
    ''' how the row backs the values that Getter returns.
    ''' </summary>
    Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection, ByVal Row As System.Data.DataRow)
        MyBase.New(Container, Row)
    End Sub

    Sub New(ByVal Schema As CALNENIX.API.Core.ISchema)
        MyBase.New(Schema)
    End Sub

    ''' <summary>
    ''' The serialization constructor signature is the one the runtime calls when it deserializes an
    ''' ISerializable object, so removing it would stop instances from being rebuilt from a stream.
    ''' </summary>
    Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
        MyBase.New(info, context)
    End Sub

#Region "   Properties  "
    ''' <summary>
    ''' This names the collection type that groups records of this class. It returns a Type object
    ''' only, so no collection is created here.
    ''' </summary>
    Public Overrides ReadOnly Property ContainerType() As System.Type
        Get
            Return GetType(CertificationCustomerCertifications)
        End Get
    End Property

    ''' <summary>
    ''' Each scalar property wraps one storage entry: the getter asks Getter for the entry named
    ''' like the property and converts it, and the setter passes the value to Setter under that same
    ''' string, so renaming the string breaks the link to the stored value.
    ''' </summary>
    Public Overridable Property OrganizationId() As String Implements ICertificationCustomerCertification.OrganizationId
        Get
            ' CStr of Nothing yields Nothing, so an unset string field reads back as Nothing
            ' rather than String.Empty.
            Return CStr(Getter("OrganizationId"))
        End Get
        Set(ByVal Value As String)
            Setter("OrganizationId", Value)
        End Set
    End Property

    Public Overridable Property OrganizationUnitId() As String Implements ICertificationCustomerCertification.OrganizationUnitId
        Get
            Return CStr(Getter("OrganizationUnitId"))
        End Get
        Set(ByVal Value As String)
            Setter("OrganizationUnitId", Value)
        End Set
    End Property

    ''' <summary>
    ''' CType returns Nothing if Getter returns Nothing, and throws InvalidCastException if the
    ''' stored object does not implement ICode.
    ''' </summary>
    Public Overridable Property CertificationCode() As CALNENIX.API.Core.ICode Implements ICertificationCustomerCertification.CertificationCode
        Get
            Return CType(Getter("CertificationCode"), CALNENIX.API.Core.ICode)
        End Get
        Set(ByVal Value As CALNENIX.API.Core.ICode)
            Setter("CertificationCode", Value)
        End Set
    End Property

    Public Property CertificationCodeString() As String Implements ICertificationCustomerCertification.CertificationCodeString
        Get
            ' This reads the same "CertificationCode" entry as the typed property, passing True as
            ' an extra argument to Getter and converting the result with CStr.
            Return CStr(Getter("CertificationCode", True))
        End Get
        Set(ByVal Value As String)
            ' The setter takes the current CertificationCode object, indexes its List by Value,
            ' turns the found entry into a code with ToCodeObject and assigns it through the typed
            ' property, so the write ends in Setter("CertificationCode", ...). If no code object
            ' is stored yet, CertificationCode is Nothing and this line throws
            ' NullReferenceException.
            CertificationCode = CertificationCode.List(Value).ToCodeObject()
        End Set
    End Property

    Public Overridable Property MasterCustomerId() As String Implements ICertificationCustomerCertification.MasterCustomerId
        Get
            Return CStr(Getter("MasterCustomerId"))
        End Get
        Set(ByVal Value As String)
            Setter("MasterCustomerId", Value)
        End Set
    End Property

    Public Overridable Property SubCustomerId() As Integer Implements ICertificationCustomerCertification.SubCustomerId
        Get
            ' CInt turns Nothing into 0, so an unset SubCustomerId reads as 0. A DBNull value
            ' would make CInt throw InvalidCastException instead.
            Return CInt(Getter("SubCustomerId"))
        End Get
        Set(ByVal Value As Integer)
            Setter("SubCustomerId", Value)
        End Set
    End Property

    Public Overridable Property RegistrationDate() As Date Implements ICertificationCustomerCertification.RegistrationDate
        Get
            ' CDate of Nothing gives #1/1/0001#, so an unset date reads as that minimum value.
            ' Callers cannot tell the two apart through this property.
            Return CDate(Getter("RegistrationDate"))
        End Get
        Set(ByVal Value As Date)
            Setter("RegistrationDate", Value)
        End Set
    End Property

    Public Overridable Property ProductId() As Long Implements ICertificationCustomerCertification.ProductId
        Get
            ' CLng maps Nothing to 0, so a ProductId of 0 can also mean that no value is stored.
            Return CLng(Getter("ProductId"))
        End Get
        Set(ByVal Value As Long)
            Setter("ProductId", Value)
        End Set
    End Property

    Public Overridable Property ParentProduct() As String Implements ICertificationCustomerCertification.ParentProduct
        Get
            Return CStr(Getter("ParentProduct"))
        End Get
        Set(ByVal Value As String)
            Setter("ParentProduct", Value)
        End Set
    End Property

    Public Overridable Property ProductCode() As String Implements ICertificationCustomerCertification.ProductCode
        Get
            Return CStr(Getter("ProductCode"))
        End Get
        Set(ByVal Value As String)
            Setter("ProductCode", Value)
        End Set
    End Property

    Public Overridable Property Subsystem() As String Implements ICertificationCustomerCertification.Subsystem
        Get
            Return CStr(Getter("Subsystem"))
        End Get
        Set(ByVal Value As String)
            Setter("Subsystem", Value)
        End Set
    End Property

    Public Overridable Property CertificationTypeCode() As CALNENIX.API.Core.ICode Implements ICertificationCustomerCertification.CertificationTypeCode
        Get
            Return CType(Getter("CertificationTypeCode"), CALNENIX.API.Core.ICode)
        End Get
        Set(ByVal Value As CALNENIX.API.Core.ICode)
            Setter("CertificationTypeCode", Value)
        End Set
    End Property

    Public Property CertificationTypeCodeString() As String Implements ICertificationCustomerCertification.CertificationTypeCodeString
        Get
            Return CStr(Getter("CertificationTypeCode", True))
        End Get
        Set(ByVal Value As String)
            ' This works like CertificationCodeString: it needs an existing CertificationTypeCode
            ' object whose List is searched for Value.
            CertificationTypeCode = CertificationTypeCode.List(Value).ToCodeObject()
        End Set
    End Property

    Public Overridable Property CertificationStatusCode() As CALNENIX.API.Core.ICode Implements ICertificationCustomerCertification.CertificationStatusCode
        Get
            Return CType(Getter("CertificationStatusCode"), CALNENIX.API.Core.ICode)
        End Get
        Set(ByVal Value As CALNENIX.API.Core.ICode)
            Setter("CertificationStatusCode", Value)
        End Set
    End Property

    Public Property CertificationStatusCodeString() As String Implements ICertificationCustomerCertification.CertificationStatusCodeString
        Get
            Return CStr(Getter("CertificationStatusCode", True))
        End Get
        Set(ByVal Value As String)
            ' The same lookup applies here, so a status can be set by string only after a status
            ' code object is present.
            CertificationStatusCode = CertificationStatusCode.List(Value).ToCodeObject()
        End Set
    End Property

    Public Overridable Property CertificationStatusDate() As Date Implements ICertificationCustomerCertification.CertificationStatusDate
        Get
            Return CDate(Getter("CertificationStatusDate"))
        End Get
        Set(ByVal Value As Date)
            Setter("CertificationStatusDate", Value)
        End Set
    End Property

    Public Overridable Property CertificationCompletionDate() As Date Implements ICertificationCustomerCertification.CertificationCompletionDate
        Get
            Return CDate(Getter("CertificationCompletionDate"))
        End Get
        Set(ByVal Value As Date)
            Setter("CertificationCompletionDate", Value)
        End Set
    End Property

    Public Overridable Property CertificationExpirationDate() As Date Implements ICertificationCustomerCertification.CertificationExpirationDate
        Get
            Return CDate(Getter("CertificationExpirationDate"))
        End Get
        Set(ByVal Value As Date)
            Setter("CertificationExpirationDate", Value)
        End Set
    End Property

    ''' <summary>
    ''' The audit fields have no setter. Their values come only from what the base storage already
    ''' holds, and code using this class cannot change them.
    ''' </summary>
    Public Overridable ReadOnly Property AddedBy() As String Implements ICertificationCustomerCertification.AddedBy
        Get
            Return CStr(Getter("AddedBy"))
        End Get
    End Property

    Public Overridable ReadOnly Property AddedOn() As Date Implements ICertificationCustomerCertification.AddedOn
        Get
            Return CDate(Getter("AddedOn"))
        End Get
    End Property

    Public Overridable ReadOnly Property ChangedBy() As String Implements ICertificationCustomerCertification.ChangedBy
        Get
            Return CStr(Getter("ChangedBy"))
        End Get
    End Property

    Public Overridable ReadOnly Property ChangedOn() As Date Implements ICertificationCustomerCertification.ChangedOn
        Get
            Return CDate(Getter("ChangedOn"))
        End Get
    End Property

    Public Overridable ReadOnly Property ConcurrencyId() As Long Implements ICertificationCustomerCertification.ConcurrencyId
        Get
            ' ConcurrencyId is read-only and converted with CLng, so it reads as 0 when Getter
            ' returns Nothing.
            Return CLng(Getter("ConcurrencyId"))
        End Get
    End Property

    Public Overridable Property AdhocCommitteeFlag() As Boolean Implements ICertificationCustomerCertification.AdhocCommitteeFlag
        Get
            ' CBool turns Nothing into False, so an unset flag reads as False.
            Return CBool(Getter("AdhocCommitteeFlag"))
        End Get
        Set(ByVal Value As Boolean)
            Setter("AdhocCommitteeFlag", Value)
        End Set
    End Property

    Public Overridable Property CommitteeMasterCustomer() As String Implements ICertificationCustomerCertification.CommitteeMasterCustomer
        Get
            Return CStr(Getter("CommitteeMasterCustomer"))
        End Get
        Set(ByVal Value As String)
            Setter("CommitteeMasterCustomer", Value)
        End Set
    End Property

    Public Overridable Property CommitteeSubCustomer() As Integer Implements ICertificationCustomerCertification.CommitteeSubCustomer
        Get
            Return CInt(Getter("CommitteeSubCustomer"))
        End Get
        Set(ByVal Value As Integer)
            Setter("CommitteeSubCustomer", Value)
        End Set
    End Property

    Public Overridable Property OrderNumber() As String Implements ICertificationCustomerCertification.OrderNumber
        Get
            Return CStr(Getter("OrderNumber"))
        End Get
        Set(ByVal Value As String)
            Setter("OrderNumber", Value)
        End Set
    End Property

    Public Overridable Property OrderLineNumber() As Integer Implements ICertificationCustomerCertification.OrderLineNumber
        Get
            Return CInt(Getter("OrderLineNumber"))
        End Get
        Set(ByVal Value As Integer)
            Setter("OrderLineNumber", Value)
        End Set
    End Property

    Public Overridable Property ApprovedBy() As String Implements ICertificationCustomerCertification.ApprovedBy
        Get
            Return CStr(Getter("ApprovedBy"))
        End Get
        Set(ByVal Value As String)
            Setter("ApprovedBy", Value)
        End Set
    End Property

    ''' <summary>
    ''' Related objects and collections such as this one are fetched from Getter under their own
    ''' name and cast with CType. None of them has a setter, and none is named in
    ''' PropertyDescriptors' ordering list.
    ''' </summary>
    Public Overridable ReadOnly Property Activities() As CALNENIX.API.CertificationInfo.ICertificationCustomerActivities Implements ICertificationCustomerCertification.Activities
        Get
            Return CType(Getter("Activities"), CALNENIX.API.CertificationInfo.ICertificationCustomerActivities)
        End Get
    End Property

    Public Overridable ReadOnly Property Committees() As CALNENIX.API.CertificationInfo.ICertificationCustomerCommittees Implements ICertificationCustomerCertification.Committees
        Get
            Return CType(Getter("Committees"), CALNENIX.API.CertificationInfo.ICertificationCustomerCommittees)
        End Get
    End Property

    Public Overridable ReadOnly Property Requirements() As CALNENIX.API.CertificationInfo.ICertificationCustomerRequirements Implements ICertificationCustomerCertification.Requirements
        Get
            Return CType(Getter("Requirements"), CALNENIX.API.CertificationInfo.ICertificationCustomerRequirements)
        End Get
    End Property

    Public Overridable ReadOnly Property Product() As CALNENIX.API.ProductInfo.IProduct Implements ICertificationCustomerCertification.Product
        Get
            Return CType(Getter("Product"), CALNENIX.API.ProductInfo.IProduct)
        End Get
    End Property

    Public Overridable Property ApplicationDate() As Date Implements ICertificationCustomerCertification.ApplicationDate
        Get
            Return CDate(Getter("ApplicationDate"))
        End Get
        Set(ByVal Value As Date)
            Setter("ApplicationDate", Value)
        End Set
    End Property

    Public Overridable Property CertificationId() As Integer Implements ICertificationCustomerCertification.CertificationId
        Get
            Return CInt(Getter("CertificationId"))
        End Get
        Set(ByVal Value As Integer)
            Setter("CertificationId", Value)
        End Set
    End Property

    Public Overridable Property OrigCertificationId() As Integer Implements ICertificationCustomerCertification.OrigCertificationId
        Get
            Return CInt(Getter("OrigCertificationId"))
        End Get
        Set(ByVal Value As Integer)
            Setter("OrigCertificationId", Value)
        End Set
    End Property

    Public Overridable Property CertificationNumber() As String Implements ICertificationCustomerCertification.CertificationNumber
        Get
            Return CStr(Getter("CertificationNumber"))
        End Get
        Set(ByVal Value As String)
            Setter("CertificationNumber", Value)
        End Set
    End Property

    Public Overridable Property ProcessExpirationDate() As Date Implements ICertificationCustomerCertification.ProcessExpirationDate
        Get
            Return CDate(Getter("ProcessExpirationDate"))
        End Get
        Set(ByVal Value As Date)
            Setter("ProcessExpirationDate", Value)
        End Set
    End Property

    Public Overridable Property TrnCusTranscriptId() As Long Implements ICertificationCustomerCertification.TrnCusTranscriptId
        Get
            Return CLng(Getter("TrnCusTranscriptId"))
        End Get
        Set(ByVal Value As Long)
            Setter("TrnCusTranscriptId", Value)
        End Set
    End Property

    ''' <summary>
    ''' CertificationInfo returns ICertification, the certification definition, while
    ''' CertificationCustomerCertificationInfo and RenewalInfo below return this class's own
    ''' interface. A record can therefore reach other records of its kind through Getter.
    ''' </summary>
    Public Overridable ReadOnly Property CertificationInfo() As CALNENIX.API.CertificationInfo.ICertification Implements ICertificationCustomerCertification.CertificationInfo
        Get
            Return CType(Getter("CertificationInfo"), CALNENIX.API.CertificationInfo.ICertification)
        End Get
    End Property

    Public Overridable ReadOnly Property CustomerInfo() As CALNENIX.API.CustomerInfo.ICustomer Implements ICertificationCustomerCertification.CustomerInfo
        Get
            Return CType(Getter("CustomerInfo"), CALNENIX.API.CustomerInfo.ICustomer)
        End Get
    End Property

    Public Overridable ReadOnly Property CommitteeMembersList() As CALNENIX.API.CommitteeInfo.ICommitteeMemberListViewList Implements ICertificationCustomerCertification.CommitteeMembersList
        Get
            Return CType(Getter("CommitteeMembersList"), CALNENIX.API.CommitteeInfo.ICommitteeMemberListViewList)
        End Get
    End Property

    Public Overridable ReadOnly Property CommitteeLabelNameInfo() As String Implements ICertificationCustomerCertification.CommitteeLabelNameInfo
        Get
            ' This returns the Friend field directly rather than going through Getter, so it
            ' reflects only what was last assigned to the field.
            Return _CommitteeLabelNameInfo
        End Get
    End Property

    Public Overridable ReadOnly Property OrderDetail() As CALNENIX.API.OrderInfo.IOrderDetail Implements ICertificationCustomerCertification.OrderDetail
        Get
            Return CType(Getter("OrderDetail"), CALNENIX.API.OrderInfo.IOrderDetail)
        End Get
    End Property

    Public Overridable ReadOnly Property CertificationStatusDescription() As String Implements ICertificationCustomerCertification.CertificationStatusDescription
        Get
            Return _CertificationStatusDescription
        End Get
    End Property

    Public Overridable ReadOnly Property CertificationTypeDescription() As String Implements ICertificationCustomerCertification.CertificationTypeDescription
        Get
            Return _CertificationTypeDescription
        End Get
    End Property

    ''' <summary>
    ''' The value is typed as ICustomer, not as a committee type, and is read from Getter under
    ''' "CommitteeInfo".
    ''' </summary>
    Public Overridable ReadOnly Property CommitteeInfo() As CALNENIX.API.CustomerInfo.ICustomer Implements ICertificationCustomerCertification.CommitteeInfo
        Get
            Return CType(Getter("CommitteeInfo"), CALNENIX.API.CustomerInfo.ICustomer)
        End Get
    End Property

    Public Overridable ReadOnly Property Orders() As CALNENIX.API.OrderInfo.IOrderMasters Implements ICertificationCustomerCertification.Orders
        Get
            Return CType(Getter("Orders"), CALNENIX.API.OrderInfo.IOrderMasters)
        End Get
    End Property

    Public Overridable ReadOnly Property CertificationCustomerCertificationInfo() As CALNENIX.API.CertificationInfo.ICertificationCustomerCertification Implements ICertificationCustomerCertification.CertificationCustomerCertificationInfo
        Get
            Return CType(Getter("CertificationCustomerCertificationInfo"), CALNENIX.API.CertificationInfo.ICertificationCustomerCertification)
        End Get
    End Property

    Public Overridable Property CommitteeType() As String Implements ICertificationCustomerCertification.CommitteeType
        Get
            ' CommitteeType is the only property here whose setter writes a field instead of
            ' calling Setter. Changes to it never reach the base storage or anything Setter does.
            Return _CommitteeType
        End Get
        Set(ByVal Value As String)
            _CommitteeType = Value
        End Set
    End Property

    Public Overridable ReadOnly Property CommitteeTypeList() As CALNENIX.API.Core.ICodeList Implements ICertificationCustomerCertification.CommitteeTypeList
        Get
            ' Both code lists are returned exactly as held and stay Nothing unless assigned
            ' elsewhere in the assembly.
            Return _CommitteeTypeList
        End Get
    End Property

    Public Overridable ReadOnly Property CertificationCodeList() As CALNENIX.API.Core.ICodeList Implements ICertificationCustomerCertification.CertificationCodeList
        Get
            Return _CertificationCodeList
        End Get
    End Property

    Public Overridable Property ProcessGraceDate() As Date Implements ICertificationCustomerCertification.ProcessGraceDate
        Get
            ' ProcessGraceDate follows the same CDate rule, reading as #1/1/0001# when nothing is
            ' stored.
            Return CDate(Getter("ProcessGraceDate"))
        End Get
        Set(ByVal Value As Date)
            Setter("ProcessGraceDate", Value)
        End Set
    End Property

    Public Overridable ReadOnly Property RelatedDocuments() As CALNENIX.API.CertificationInfo.ICertificationCustomerCertificationRelatedDocuments Implements ICertificationCustomerCertification.RelatedDocuments
        Get
            Return CType(Getter("RelatedDocuments"), CALNENIX.API.CertificationInfo.ICertificationCustomerCertificationRelatedDocuments)
        End Get
    End Property

    Public Overridable ReadOnly Property RenewalInfo() As CALNENIX.API.CertificationInfo.ICertificationCustomerCertification Implements ICertificationCustomerCertification.RenewalInfo
        Get
            Return CType(Getter("RenewalInfo"), CALNENIX.API.CertificationInfo.ICertificationCustomerCertification)
        End Get
    End Property

    Public Overridable ReadOnly Property EmployerMasterCustomerId() As String Implements ICertificationCustomerCertification.EmployerMasterCustomerId
        Get
            ' The employer ids are read-only here but still appear at the end of the
            ' PropertyDescriptors order, at positions 33 and 34.
            Return CStr(Getter("EmployerMasterCustomerId"))
        End Get
    End Property

    Public Overridable ReadOnly Property EmployerSubCustomerId() As Integer Implements ICertificationCustomerCertification.EmployerSubCustomerId
        Get
            Return CInt(Getter("EmployerSubCustomerId"))
        End Get
    End Property

#End Region

    ''' <summary>
    ''' Each operation method throws NotImplementedException at once and never returns True or
    ''' False. Because the methods are Overridable, a derived class must override them to give them
    ''' behavior, and calling them on this class alone always raises the exception.
    ''' </summary>
    Public Overridable Function CreateAnOrder() As Boolean Implements ICertificationCustomerCertification.CreateAnOrder
        Throw New NotImplementedException(" CreateAnOrder is not implemeted in the generated layer.  Please use the base layer method.") 
    End Function

    Public Overridable Function Certify() As Boolean Implements ICertificationCustomerCertification.Certify
        Throw New NotImplementedException(" Certify is not implemeted in the generated layer.  Please use the base layer method.") 
    End Function

    Public Overridable Function DeCertify() As Boolean Implements ICertificationCustomerCertification.DeCertify
        Throw New NotImplementedException(" DeCertify is not implemeted in the generated layer.  Please use the base layer method.") 
    End Function

    Public Overridable Function UpdateCertificationToCurrentRequirement() As Boolean Implements ICertificationCustomerCertification.UpdateCertificationToCurrentRequirement
        Throw New NotImplementedException(" UpdateCertificationToCurrentRequirement is not implemeted in the generated layer.  Please use the base layer method.") 
    End Function

    Public Overridable Function ReAnalyzeCertification() As Boolean Implements ICertificationCustomerCertification.ReAnalyzeCertification
        Throw New NotImplementedException(" ReAnalyzeCertification is not implemeted in the generated layer.  Please use the base layer method.") 
    End Function

    Public Overridable Function CreateRenewal() As Boolean Implements ICertificationCustomerCertification.CreateRenewal
        Throw New NotImplementedException(" CreateRenewal is not implemeted in the generated layer.  Please use the base layer method.") 
    End Function

    ''' <summary>
    ''' The two status checks throw as well, so they cannot be used as guards before saving unless a
    ''' derived class overrides them.
    ''' </summary>
    Public Overridable Function IsCertificationStatusValidForNewRecord() As Boolean Implements ICertificationCustomerCertification.IsCertificationStatusValidForNewRecord
        Throw New NotImplementedException(" IsCertificationStatusValidForNewRecord is not implemeted in the generated layer.  Please use the base layer method.") 
    End Function

    Public Overridable Function IsCertificationStatusValidForExistingRecord() As Boolean Implements ICertificationCustomerCertification.IsCertificationStatusValidForExistingRecord
        Throw New NotImplementedException(" IsCertificationStatusValidForExistingRecord is not implemeted in the generated layer.  Please use the base layer method.") 
    End Function

    Public Overridable Function ModifyCertificationDate() As Boolean Implements ICertificationCustomerCertification.ModifyCertificationDate
        Throw New NotImplementedException(" ModifyCertificationDate is not implemeted in the generated layer.  Please use the base layer method.") 
    End Function

    Public Overridable Function CancelRegistration() As Boolean Implements ICertificationCustomerCertification.CancelRegistration
        Throw New NotImplementedException(" CancelRegistration is not implemeted in the generated layer.  Please use the base layer method.") 
    End Function

    Public Overridable Function CalculateCertificationStatus() As Boolean Implements ICertificationCustomerCertification.CalculateCertificationStatus
        Throw New NotImplementedException(" CalculateCertificationStatus is not implemeted in the generated layer.  Please use the base layer method.") 
    End Function

    ''' <summary>
    ''' This returns a new PropertyDescriptorCollection holding the bindable properties of the API
    ''' type for ICertificationCustomerCertification, ordered by the names below.
    ''' </summary>
    Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
        ' VB declares sa(34) with an upper bound of 34, which gives 35 slots for the 35 names
        ' assigned below. Adding a name without raising the bound makes the next assignment throw
        ' IndexOutOfRangeException.
        Dim sa(34) As String
        ' The filter array has exactly one element, set to BindableAttribute(True) below.
        Dim ca(0) As Attribute
        ' The names follow the order in which the stored scalar properties are declared. The
        ' String code views, the Friend-field properties and the related object properties are
        ' left out.
        sa(0) = "OrganizationId" 
        sa(1) = "OrganizationUnitId" 
        sa(2) = "CertificationCode" 
        sa(3) = "MasterCustomerId" 
        sa(4) = "SubCustomerId" 
        sa(5) = "RegistrationDate" 
        sa(6) = "ProductId" 
        sa(7) = "ParentProduct" 
        sa(8) = "ProductCode" 
        sa(9) = "Subsystem" 
        sa(10) = "CertificationTypeCode" 
        sa(11) = "CertificationStatusCode" 
        sa(12) = "CertificationStatusDate" 
        sa(13) = "CertificationCompletionDate" 
        sa(14) = "CertificationExpirationDate" 
        sa(15) = "AddedBy" 
        sa(16) = "AddedOn" 
        sa(17) = "ChangedBy" 
        sa(18) = "ChangedOn" 
        sa(19) = "ConcurrencyId" 
        sa(20) = "AdhocCommitteeFlag" 
        sa(21) = "CommitteeMasterCustomer" 
        sa(22) = "CommitteeSubCustomer" 
        sa(23) = "OrderNumber" 
        sa(24) = "OrderLineNumber" 
        sa(25) = "ApprovedBy" 
        sa(26) = "ApplicationDate" 
        sa(27) = "CertificationId" 
        sa(28) = "OrigCertificationId" 
        sa(29) = "CertificationNumber" 
        sa(30) = "ProcessExpirationDate" 
        sa(31) = "TrnCusTranscriptId" 
        sa(32) = "ProcessGraceDate" 
        sa(33) = "EmployerMasterCustomerId" 
        sa(34) = "EmployerSubCustomerId" 
        ca(0) = New ComponentModel.BindableAttribute(True)
        ' The interface is first mapped to a concrete type by GetAPITypeForInterface, so the
        ' descriptors describe whatever type that call returns, not necessarily this class.
        ' TypeCache.GetProperties then gets that type's properties using the attribute filter in
        ' ca.
        Dim pdc As ComponentModel.PropertyDescriptorCollection = [Global].App.TypeCache.GetProperties([Global].App.GetAPITypeForInterface(GetType(CALNENIX.API.CertificationInfo.ICertificationCustomerCertification)), ca)
        ' Sort(sa) places properties named in sa first, in array order, and the rest follow in the
        ' collection's default order, usually alphabetical. For example, CommitteeType is not in
        ' sa, so if it passes the filter it comes after EmployerSubCustomerId.
        Return pdc.Sort(sa)
    End Function
End Class
End Namespace
