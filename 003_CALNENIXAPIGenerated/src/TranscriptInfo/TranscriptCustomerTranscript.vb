' Represents one customer transcript record as a business object, where most typed properties read
' and write through the inherited Getter and Setter using the property's name as the key, so the
' base class holds the values. Each code-valued field appears twice: as an ICode property, and as
' a String companion that reads with a second Getter argument and writes by looking the string up
' in the current code's List. Related customer, order, product, program, course, exam, sponsor and
' control objects come back as read-only properties from the same Getter. CustomerLabelName,
' OrderNumberLineNumber and CertificationCodeList are instead read from Friend fields. The shared
' PropertyDescriptors returns bindable property descriptors ordered by a fixed list of names.
Imports System.ComponentModel
Imports CALNENIX.API.Core

Namespace TranscriptInfo
''' <summary>
''' The Serializable attribute works together with the (SerializationInfo, StreamingContext)
''' constructor below, so standard .NET serialization can rebuild an instance through the base
''' class. The Description text is only attribute metadata for designers and tools.
''' </summary>
<Global.System.Serializable(), Description("Transcript Customer Transcript")>
Public Class TranscriptCustomerTranscript
    Inherits Core.BusinessObject
    Implements CALNENIX.API.TranscriptInfo.ITranscriptCustomerTranscript

    ''' <summary>
    ''' Backs the read-only CustomerLabelName property, which bypasses Getter. This class only reads
    ''' the field, and its initial value is String.Empty. Because it is Friend, other code in the
    ''' same assembly can fill it.
    ''' </summary>
    Friend _CustomerLabelName As String = String.Empty
    ''' <summary>
    ''' Backs OrderNumberLineNumber and starts as String.Empty. Nothing in this class builds it from
    ''' OrderNumber and OrderLineNumber, so the two stored values can differ from it until some code
    ''' in the assembly assigns it.
    ''' </summary>
    Friend _OrderNumberLineNumber As String = String.Empty
    ''' <summary>
    ''' Has no initializer, so CertificationCodeList returns Nothing until code in the same assembly
    ''' assigns a list here.
    ''' </summary>
    Friend _CertificationCodeList As Core.ICodeList

#Region " Constructors "

    ''' <summary>
    ''' Supplies no container, row or schema, so the base parameterless constructor runs and the
    ''' object starts detached.
    ''' </summary>
    Public Sub New()
    End Sub

    ''' <summary>
    ''' Passes Nothing as the row, so the object joins the given collection without any existing
    ''' data behind it.
    ''' </summary>
    Public Sub New(ByVal Container As Core.IBusinessObjectCollection)
        MyBase.New(Container, Nothing)
    End Sub

    ''' <summary>
    ''' Binds the object to an existing DataRow inside its collection, so the property getters read
    ''' the values that row carries through the base class.
    ''' </summary>
    Public Sub New(ByVal Container As Core.IBusinessObjectCollection, ByVal Row As DataRow)
        MyBase.New(Container, Row)
    End Sub

    ''' <summary>
    ''' Builds the object from a schema alone, with no container or row, and leaves all setup to the
    ''' base class.
    ''' </summary>
    Public Sub New(ByVal Schema As Core.ISchema)
        MyBase.New(Schema)
    End Sub

    ''' <summary>
    ''' Required by the Serializable attribute: the runtime calls it during deserialization and the
    ''' base class restores the state from info.
    ''' </summary>
    Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
        MyBase.New(info, context)
    End Sub

#End Region

#Region " Public Properties "
    ''' <summary>
    ''' Reports the collection class that holds objects of this type, so base or framework code can
    ''' create or check the matching container type.
    ''' </summary>
    Public Overrides ReadOnly Property ContainerType() As System.Type
        Get
            Return GetType(TranscriptInfo.TranscriptCustomerTranscripts)
        End Get
    End Property

    ''' <summary>
    ''' Every read/write property below follows this shape: the getter returns Getter(name) and the
    ''' setter calls Setter(name, value), with the property's own name as the key. The same names
    ''' appear in PropertyDescriptors, so a rename must change the property, its key string and that
    ''' list together.
    ''' </summary>
    Public Overridable Property TranscriptCustomerTranscriptId As Long Implements CALNENIX.API.TranscriptInfo.ITranscriptCustomerTranscript.TranscriptCustomerTranscriptId
        Get
            Return Getter("TranscriptCustomerTranscriptId")
        End Get
        Set(Value As Long)
            Setter("TranscriptCustomerTranscriptId", Value)
        End Set
    End Property

    Public Overridable Property OrganizationUnitId As String Implements CALNENIX.API.TranscriptInfo.ITranscriptCustomerTranscript.OrganizationUnitId
        Get
            Return Getter("OrganizationUnitId")
        End Get
        Set(Value As String)
            Setter("OrganizationUnitId", Value)
        End Set
    End Property

    Public Overridable Property OrganizationId As String Implements CALNENIX.API.TranscriptInfo.ITranscriptCustomerTranscript.OrganizationId
        Get
            Return Getter("OrganizationId")
        End Get
        Set(Value As String)
            Setter("OrganizationId", Value)
        End Set
    End Property

    Public Overridable Property MasterCustomerId As String Implements CALNENIX.API.TranscriptInfo.ITranscriptCustomerTranscript.MasterCustomerId
        Get
            Return Getter("MasterCustomerId")
        End Get
        Set(Value As String)
            Setter("MasterCustomerId", Value)
        End Set
    End Property

    Public Overridable Property SubCustomerId As Integer Implements CALNENIX.API.TranscriptInfo.ITranscriptCustomerTranscript.SubCustomerId
        Get
            Return Getter("SubCustomerId")
        End Get
        Set(Value As Integer)
            Setter("SubCustomerId", Value)
        End Set
    End Property

    Public Overridable Property ProgramTitle As String Implements CALNENIX.API.TranscriptInfo.ITranscriptCustomerTranscript.ProgramTitle
        Get
            Return Getter("ProgramTitle")
        End Get
        Set(Value As String)
            Setter("ProgramTitle", Value)
        End Set
    End Property

    Public Overridable Property ProductId As Long Implements CALNENIX.API.TranscriptInfo.ITranscriptCustomerTranscript.ProductId
        Get
            Return Getter("ProductId")
        End Get
        Set(Value As Long)
            Setter("ProductId", Value)
        End Set
    End Property

    ''' <summary>
    ''' Holds the code as an ICode object. The CourseTypeCodeString companion below writes through
    ''' this setter, so both forms share the "CourseTypeCode" key.
    ''' </summary>
    Public Overridable Property CourseTypeCode As CALNENIX.API.Core.ICode Implements CALNENIX.API.TranscriptInfo.ITranscriptCustomerTranscript.CourseTypeCode
        Get
            Return Getter("CourseTypeCode")
        End Get
        Set(value As CALNENIX.API.Core.ICode)
            Setter("CourseTypeCode", value)
        End Set
    End Property
    ''' <summary>
    ''' Reads by passing True as a second Getter argument with the same key as the ICode property.
    ''' Writes by calling List(value) on the current CourseTypeCode object, converting the result
    ''' with ToCodeObject and assigning it through the CourseTypeCode setter. The current code
    ''' object must therefore be present before the string is set. This companion is not part of the
    ''' interface.
    ''' </summary>
    Public Property CourseTypeCodeString As String
        Get
            Return Getter("CourseTypeCode", True)
        End Get
        Set(value As String)
            CourseTypeCode = CourseTypeCode.List(value).ToCodeObject
        End Set
    End Property

    Public Overridable Property UploadBatchId As String Implements CALNENIX.API.TranscriptInfo.ITranscriptCustomerTranscript.UploadBatchId
        Get
            Return Getter("UploadBatchId")
        End Get
        Set(Value As String)
            Setter("UploadBatchId", Value)
        End Set
    End Property

    Public Overridable Property SponsorMasterCustomer As String Implements CALNENIX.API.TranscriptInfo.ITranscriptCustomerTranscript.SponsorMasterCustomer
        Get
            Return Getter("SponsorMasterCustomer")
        End Get
        Set(Value As String)
            Setter("SponsorMasterCustomer", Value)
        End Set
    End Property

    Public Overridable Property SponsorSubCustomer As Integer Implements CALNENIX.API.TranscriptInfo.ITranscriptCustomerTranscript.SponsorSubCustomer
        Get
            Return Getter("SponsorSubCustomer")
        End Get
        Set(Value As Integer)
            Setter("SponsorSubCustomer", Value)
        End Set
    End Property

    Public Overridable Property SponsorName As String Implements CALNENIX.API.TranscriptInfo.ITranscriptCustomerTranscript.SponsorName
        Get
            Return Getter("SponsorName")
        End Get
        Set(Value As String)
            Setter("SponsorName", Value)
        End Set
    End Property

    Public Overridable Property JointSponsorMasterCustomer As String Implements CALNENIX.API.TranscriptInfo.ITranscriptCustomerTranscript.JointSponsorMasterCustomer
        Get
            Return Getter("JointSponsorMasterCustomer")
        End Get
        Set(Value As String)
            Setter("JointSponsorMasterCustomer", Value)
        End Set
    End Property

    Public Overridable Property JointSponsorSubCustomer As Integer Implements CALNENIX.API.TranscriptInfo.ITranscriptCustomerTranscript.JointSponsorSubCustomer
        Get
            Return Getter("JointSponsorSubCustomer")
        End Get
        Set(Value As Integer)
            Setter("JointSponsorSubCustomer", Value)
        End Set
    End Property

    Public Overridable Property JointSponsorName As String Implements CALNENIX.API.TranscriptInfo.ITranscriptCustomerTranscript.JointSponsorName
        Get
            Return Getter("JointSponsorName")
        End Get
        Set(Value As String)
            Setter("JointSponsorName", Value)
        End Set
    End Property

    Public Overridable Property LocationName As String Implements CALNENIX.API.TranscriptInfo.ITranscriptCustomerTranscript.LocationName
        Get
            Return Getter("LocationName")
        End Get
        Set(Value As String)
            Setter("LocationName", Value)
        End Set
    End Property

    Public Overridable Property CECreditTypeCode As CALNENIX.API.Core.ICode Implements CALNENIX.API.TranscriptInfo.ITranscriptCustomerTranscript.CECreditTypeCode
        Get
            Return Getter("CECreditTypeCode")
        End Get
        Set(value As CALNENIX.API.Core.ICode)
            Setter("CECreditTypeCode", value)
        End Set
    End Property
    ''' <summary>
    ''' Same string form as CourseTypeCodeString, applied to the "CECreditTypeCode" key; it also
    ''' relies on the current CECreditTypeCode object for the List lookup.
    ''' </summary>
    Public Property CECreditTypeCodeString As String
        Get
            Return Getter("CECreditTypeCode", True)
        End Get
        Set(value As String)
            CECreditTypeCode = CECreditTypeCode.List(value).ToCodeObject
        End Set
    End Property

    ''' <summary>
    ''' CECredits is a plain Decimal stored under its own key. GetCECredits further down does not
    ''' read or write it in this class.
    ''' </summary>
    Public Overridable Property CECredits As Decimal Implements CALNENIX.API.TranscriptInfo.ITranscriptCustomerTranscript.CECredits
        Get
            Return Getter("CECredits")
        End Get
        Set(Value As Decimal)
            Setter("CECredits", Value)
        End Set
    End Property

    Public Overridable Property RelatedProductDescription As String Implements CALNENIX.API.TranscriptInfo.ITranscriptCustomerTranscript.RelatedProductDescription
        Get
            Return Getter("RelatedProductDescription")
        End Get
        Set(Value As String)
            Setter("RelatedProductDescription", Value)
        End Set
    End Property

    Public Overridable Property ActivityTypeCode As CALNENIX.API.Core.ICode Implements CALNENIX.API.TranscriptInfo.ITranscriptCustomerTranscript.ActivityTypeCode
        Get
            Return Getter("ActivityTypeCode")
        End Get
        Set(value As CALNENIX.API.Core.ICode)
            Setter("ActivityTypeCode", value)
        End Set
    End Property
    ''' <summary>
    ''' String form of ActivityTypeCode; the setter resolves the text through ActivityTypeCode.List,
    ''' so ActivityTypeCode must already hold a code object.
    ''' </summary>
    Public Property ActivityTypeCodeString As String
        Get
            Return Getter("ActivityTypeCode", True)
        End Get
        Set(value As String)
            ActivityTypeCode = ActivityTypeCode.List(value).ToCodeObject
        End Set
    End Property

    Public Overridable Property ContentTypeCode As CALNENIX.API.Core.ICode Implements CALNENIX.API.TranscriptInfo.ITranscriptCustomerTranscript.ContentTypeCode
        Get
            Return Getter("ContentTypeCode")
        End Get
        Set(value As CALNENIX.API.Core.ICode)
            Setter("ContentTypeCode", value)
        End Set
    End Property
    ''' <summary>
    ''' String form of ContentTypeCode, with the same read-with-True and write-via-List behaviour as
    ''' the other code companions.
    ''' </summary>
    Public Property ContentTypeCodeString As String
        Get
            Return Getter("ContentTypeCode", True)
        End Get
        Set(value As String)
            ContentTypeCode = ContentTypeCode.List(value).ToCodeObject
        End Set
    End Property

    Public Overridable Property StartDate As DateTime Implements CALNENIX.API.TranscriptInfo.ITranscriptCustomerTranscript.StartDate
        Get
            Return Getter("StartDate")
        End Get
        Set(Value As DateTime)
            Setter("StartDate", Value)
        End Set
    End Property

    Public Overridable Property EndDate As DateTime Implements CALNENIX.API.TranscriptInfo.ITranscriptCustomerTranscript.EndDate
        Get
            Return Getter("EndDate")
        End Get
        Set(Value As DateTime)
            Setter("EndDate", Value)
        End Set
    End Property

    ''' <summary>
    ''' OrderNumber and OrderLineNumber are stored under separate keys. The combined
    ''' OrderNumberLineNumber further down comes from a field and is not derived from them here.
    ''' </summary>
    Public Overridable Property OrderNumber As String Implements CALNENIX.API.TranscriptInfo.ITranscriptCustomerTranscript.OrderNumber
        Get
            Return Getter("OrderNumber")
        End Get
        Set(Value As String)
            Setter("OrderNumber", Value)
        End Set
    End Property

    Public Overridable Property OrderLineNumber As Long Implements CALNENIX.API.TranscriptInfo.ITranscriptCustomerTranscript.OrderLineNumber
        Get
            Return Getter("OrderLineNumber")
        End Get
        Set(Value As Long)
            Setter("OrderLineNumber", Value)
        End Set
    End Property

    Public Overridable Property TranscriptVerifyFlag As Boolean Implements CALNENIX.API.TranscriptInfo.ITranscriptCustomerTranscript.TranscriptVerifyFlag
        Get
            Return Getter("TranscriptVerifyFlag")
        End Get
        Set(Value As Boolean)
            Setter("TranscriptVerifyFlag", Value)
        End Set
    End Property

    Public Overridable Property CertificateDate As DateTime Implements CALNENIX.API.TranscriptInfo.ITranscriptCustomerTranscript.CertificateDate
        Get
            Return Getter("CertificateDate")
        End Get
        Set(Value As DateTime)
            Setter("CertificateDate", Value)
        End Set
    End Property

    ''' <summary>
    ''' CertificationCode is a single stored code. The CertificationCodeList property near the end
    ''' is a separate Friend-backed list and is not consulted by this getter or setter.
    ''' </summary>
    Public Overridable Property CertificationCode As CALNENIX.API.Core.ICode Implements CALNENIX.API.TranscriptInfo.ITranscriptCustomerTranscript.CertificationCode
        Get
            Return Getter("CertificationCode")
        End Get
        Set(value As CALNENIX.API.Core.ICode)
            Setter("CertificationCode", value)
        End Set
    End Property
    ''' <summary>
    ''' String form of CertificationCode. The lookup uses CertificationCode.List from the current
    ''' code object, not the CertificationCodeList property.
    ''' </summary>
    Public Property CertificationCodeString As String
        Get
            Return Getter("CertificationCode", True)
        End Get
        Set(value As String)
            CertificationCode = CertificationCode.List(value).ToCodeObject
        End Set
    End Property

    Public Overridable Property CertificatePrintedByUser As String Implements CALNENIX.API.TranscriptInfo.ITranscriptCustomerTranscript.CertificatePrintedByUser
        Get
            Return Getter("CertificatePrintedByUser")
        End Get
        Set(Value As String)
            Setter("CertificatePrintedByUser", Value)
        End Set
    End Property

    Public Overridable Property Comments As String Implements CALNENIX.API.TranscriptInfo.ITranscriptCustomerTranscript.Comments
        Get
            Return Getter("Comments")
        End Get
        Set(Value As String)
            Setter("Comments", Value)
        End Set
    End Property

    ''' <summary>
    ''' AddedBy, AddedOn, ChangedBy, ChangedOn and ConcurrencyId have no setter, so callers can only
    ''' read them through this type, and their values are whatever the base Getter returns for those
    ''' keys.
    ''' </summary>
    Public Overridable ReadOnly Property AddedBy As String Implements CALNENIX.API.TranscriptInfo.ITranscriptCustomerTranscript.AddedBy
        Get
            Return Getter("AddedBy")
        End Get
    End Property

    Public Overridable ReadOnly Property AddedOn As DateTime Implements CALNENIX.API.TranscriptInfo.ITranscriptCustomerTranscript.AddedOn
        Get
            Return Getter("AddedOn")
        End Get
    End Property

    Public Overridable ReadOnly Property ChangedBy As String Implements CALNENIX.API.TranscriptInfo.ITranscriptCustomerTranscript.ChangedBy
        Get
            Return Getter("ChangedBy")
        End Get
    End Property

    Public Overridable ReadOnly Property ChangedOn As DateTime Implements CALNENIX.API.TranscriptInfo.ITranscriptCustomerTranscript.ChangedOn
        Get
            Return Getter("ChangedOn")
        End Get
    End Property

    ''' <summary>
    ''' ConcurrencyId is read-only here, like the audit fields above, and is still included in the
    ''' PropertyDescriptors name list.
    ''' </summary>
    Public Overridable ReadOnly Property ConcurrencyId As Long Implements CALNENIX.API.TranscriptInfo.ITranscriptCustomerTranscript.ConcurrencyId
        Get
            Return Getter("ConcurrencyId")
        End Get
    End Property

    Public Overridable Property CECreditDate As DateTime Implements CALNENIX.API.TranscriptInfo.ITranscriptCustomerTranscript.CECreditDate
        Get
            Return Getter("CECreditDate")
        End Get
        Set(Value As DateTime)
            Setter("CECreditDate", Value)
        End Set
    End Property

    Public Overridable Property SubProgram As String Implements CALNENIX.API.TranscriptInfo.ITranscriptCustomerTranscript.SubProgram
        Get
            Return Getter("SubProgram")
        End Get
        Set(Value As String)
            Setter("SubProgram", Value)
        End Set
    End Property

    Public Overridable Property TestVersion As String Implements CALNENIX.API.TranscriptInfo.ITranscriptCustomerTranscript.TestVersion
        Get
            Return Getter("TestVersion")
        End Get
        Set(Value As String)
            Setter("TestVersion", Value)
        End Set
    End Property

    Public Overridable Property AttendanceFlag As Boolean Implements CALNENIX.API.TranscriptInfo.ITranscriptCustomerTranscript.AttendanceFlag
        Get
            Return Getter("AttendanceFlag")
        End Get
        Set(Value As Boolean)
            Setter("AttendanceFlag", Value)
        End Set
    End Property

    ''' <summary>
    ''' CustomerInfo and the other *Info properties that follow return related objects from Getter
    ''' under their own keys. They have no setter and are not in the PropertyDescriptors name list.
    ''' </summary>
    Public Overridable ReadOnly Property CustomerInfo As CALNENIX.API.CustomerInfo.ICustomer Implements CALNENIX.API.TranscriptInfo.ITranscriptCustomerTranscript.CustomerInfo
        Get
            Return Getter("CustomerInfo")
        End Get
    End Property

    Public Overridable ReadOnly Property OrderInfo As CALNENIX.API.OrderInfo.IOrderDetail Implements CALNENIX.API.TranscriptInfo.ITranscriptCustomerTranscript.OrderInfo
        Get
            Return Getter("OrderInfo")
        End Get
    End Property

    Public Overridable ReadOnly Property ProductInfo As CALNENIX.API.ProductInfo.IProduct Implements CALNENIX.API.TranscriptInfo.ITranscriptCustomerTranscript.ProductInfo
        Get
            Return Getter("ProductInfo")
        End Get
    End Property

    Public Overridable ReadOnly Property ProgramInfo As CALNENIX.API.TranscriptInfo.ITranscriptProgram Implements CALNENIX.API.TranscriptInfo.ITranscriptCustomerTranscript.ProgramInfo
        Get
            Return Getter("ProgramInfo")
        End Get
    End Property

    Public Overridable Property ExamCode As String Implements CALNENIX.API.TranscriptInfo.ITranscriptCustomerTranscript.ExamCode
        Get
            Return Getter("ExamCode")
        End Get
        Set(Value As String)
            Setter("ExamCode", Value)
        End Set
    End Property

    Public Overridable Property CourseCode As String Implements CALNENIX.API.TranscriptInfo.ITranscriptCustomerTranscript.CourseCode
        Get
            Return Getter("CourseCode")
        End Get
        Set(Value As String)
            Setter("CourseCode", Value)
        End Set
    End Property

    Public Overridable Property ProgramID As String Implements CALNENIX.API.TranscriptInfo.ITranscriptCustomerTranscript.ProgramID
        Get
            Return Getter("ProgramID")
        End Get
        Set(Value As String)
            Setter("ProgramID", Value)
        End Set
    End Property

    Public Overridable Property ExamFormId As String Implements CALNENIX.API.TranscriptInfo.ITranscriptCustomerTranscript.ExamFormId
        Get
            Return Getter("ExamFormId")
        End Get
        Set(Value As String)
            Setter("ExamFormId", Value)
        End Set
    End Property

    Public Overridable ReadOnly Property CourseInfo As CALNENIX.API.TranscriptInfo.ITranscriptCourse Implements CALNENIX.API.TranscriptInfo.ITranscriptCustomerTranscript.CourseInfo
        Get
            Return Getter("CourseInfo")
        End Get
    End Property

    Public Overridable ReadOnly Property ExamInfo As CALNENIX.API.TranscriptInfo.ITranscriptExam Implements CALNENIX.API.TranscriptInfo.ITranscriptCustomerTranscript.ExamInfo
        Get
            Return Getter("ExamInfo")
        End Get
    End Property

    ''' <summary>
    ''' SponsorInfo and JointSponsorInfo are customer objects returned by Getter. They sit alongside
    ''' the sponsor ID and name strings stored under separate keys above, and nothing in this class
    ''' keeps the two forms in step.
    ''' </summary>
    Public Overridable ReadOnly Property SponsorInfo As CALNENIX.API.CustomerInfo.ICustomer Implements CALNENIX.API.TranscriptInfo.ITranscriptCustomerTranscript.SponsorInfo
        Get
            Return Getter("SponsorInfo")
        End Get
    End Property

    Public Overridable ReadOnly Property JointSponsorInfo As CALNENIX.API.CustomerInfo.ICustomer Implements CALNENIX.API.TranscriptInfo.ITranscriptCustomerTranscript.JointSponsorInfo
        Get
            Return Getter("JointSponsorInfo")
        End Get
    End Property

    ''' <summary>
    ''' Returns the Friend field directly, not Getter, so it is String.Empty unless code in the
    ''' assembly has assigned _CustomerLabelName.
    ''' </summary>
    Public Overridable ReadOnly Property CustomerLabelName As String Implements CALNENIX.API.TranscriptInfo.ITranscriptCustomerTranscript.CustomerLabelName
        Get
            Return _CustomerLabelName
        End Get
    End Property

    Public Overridable Property AdHocActivityDescription As String Implements CALNENIX.API.TranscriptInfo.ITranscriptCustomerTranscript.AdHocActivityDescription
        Get
            Return Getter("AdHocActivityDescription")
        End Get
        Set(Value As String)
            Setter("AdHocActivityDescription", Value)
        End Set
    End Property

    Public Overridable Property RequirementId As String Implements CALNENIX.API.TranscriptInfo.ITranscriptCustomerTranscript.RequirementId
        Get
            Return Getter("RequirementId")
        End Get
        Set(Value As String)
            Setter("RequirementId", Value)
        End Set
    End Property

    ''' <summary>
    ''' Another read-only related object from Getter, typed as ITranscriptCustomerControl. It is not
    ''' in the PropertyDescriptors name list.
    ''' </summary>
    Public Overridable ReadOnly Property TranscriptCustomerControlInfo As CALNENIX.API.TranscriptInfo.ITranscriptCustomerControl Implements CALNENIX.API.TranscriptInfo.ITranscriptCustomerTranscript.TranscriptCustomerControlInfo
        Get
            Return Getter("TranscriptCustomerControlInfo")
        End Get
    End Property

    ''' <summary>
    ''' Returns _OrderNumberLineNumber unchanged, so it only reflects OrderNumber and
    ''' OrderLineNumber if other code in the assembly has combined them into the field.
    ''' </summary>
    Public Overridable ReadOnly Property OrderNumberLineNumber As String Implements CALNENIX.API.TranscriptInfo.ITranscriptCustomerTranscript.OrderNumberLineNumber
        Get
            Return _OrderNumberLineNumber
        End Get
    End Property

    Public Overridable Property PassFailCode As CALNENIX.API.Core.ICode Implements CALNENIX.API.TranscriptInfo.ITranscriptCustomerTranscript.PassFailCode
        Get
            Return Getter("PassFailCode")
        End Get
        Set(value As CALNENIX.API.Core.ICode)
            Setter("PassFailCode", value)
        End Set
    End Property
    ''' <summary>
    ''' Unlike the earlier string companions, this one implements an interface member, so code that
    ''' only holds ITranscriptCustomerTranscript can set the pass/fail code by string. It still
    ''' needs a non-Nothing PassFailCode for the List lookup.
    ''' </summary>
    Public Property PassFailCodeString As String Implements CALNENIX.API.TranscriptInfo.ITranscriptCustomerTranscript.PassFailCodeString
        Get
            Return Getter("PassFailCode", True)
        End Get
        Set(value As String)
            PassFailCode = PassFailCode.List(value).ToCodeObject
        End Set
    End Property

    Public Overridable Property TranscriptStatusCode As CALNENIX.API.Core.ICode Implements CALNENIX.API.TranscriptInfo.ITranscriptCustomerTranscript.TranscriptStatusCode
        Get
            Return Getter("TranscriptStatusCode")
        End Get
        Set(value As CALNENIX.API.Core.ICode)
            Setter("TranscriptStatusCode", value)
        End Set
    End Property
    ''' <summary>
    ''' Also exposed through the interface. Setting it replaces TranscriptStatusCode with the list
    ''' entry found for the given string.
    ''' </summary>
    Public Property TranscriptStatusCodeString As String Implements CALNENIX.API.TranscriptInfo.ITranscriptCustomerTranscript.TranscriptStatusCodeString
        Get
            Return Getter("TranscriptStatusCode", True)
        End Get
        Set(value As String)
            TranscriptStatusCode = TranscriptStatusCode.List(value).ToCodeObject
        End Set
    End Property

    Public Overridable Property GradeCode As CALNENIX.API.Core.ICode Implements CALNENIX.API.TranscriptInfo.ITranscriptCustomerTranscript.GradeCode
        Get
            Return Getter("GradeCode")
        End Get
        Set(value As CALNENIX.API.Core.ICode)
            Setter("GradeCode", value)
        End Set
    End Property
    ''' <summary>
    ''' String form of GradeCode. Like most companions it is not on the interface, so it can only be
    ''' reached through the class type.
    ''' </summary>
    Public Property GradeCodeString As String
        Get
            Return Getter("GradeCode", True)
        End Get
        Set(value As String)
            GradeCode = GradeCode.List(value).ToCodeObject
        End Set
    End Property

    ''' <summary>
    ''' Returns the Friend field, which stays Nothing unless code in the assembly assigns it.
    ''' </summary>
    Public Overridable ReadOnly Property CertificationCodeList As CALNENIX.API.Core.ICodeList Implements CALNENIX.API.TranscriptInfo.ITranscriptCustomerTranscript.CertificationCodeList
        Get
            Return _CertificationCodeList
        End Get
    End Property

#End Region

    ''' <summary>
    ''' Overridable, so a derived class can supply the behaviour. Called on this class itself, it
    ''' always throws NotImplementedException.
    ''' </summary>
    Public Overridable Sub GetCECredits() Implements CALNENIX.API.TranscriptInfo.ITranscriptCustomerTranscript.GetCECredits
        Throw New NotImplementedException(" GetCECredits is not implemeted in the generated layer.  Please use the base layer method.")
    End Sub

    ''' <summary>
    ''' Overridable in the same way as GetCECredits. On this class it never returns a Boolean,
    ''' because the body only throws.
    ''' </summary>
    Public Overridable Function IsTranscriptUnique() As Boolean Implements CALNENIX.API.TranscriptInfo.ITranscriptCustomerTranscript.IsTranscriptUnique
        Throw New NotImplementedException(" IsTranscriptUnique is not implemeted in the generated layer.  Please use the base layer method.")
    End Function

    ''' <summary>
    ''' Builds the property descriptors used for data binding: it fetches the bindable properties of
    ''' the concrete API type and returns them ordered by the fixed name list below.
    ''' </summary>
    Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
        ' A bound of 47 gives 48 slots, indexes 0 through 47, one for each name assigned below.
        ' Adding a name means raising this bound, or the new index throws
        ' IndexOutOfRangeException.
        Dim PropertyNames(47) As String
        ' A single-slot array for the one attribute used as the property filter.
        Dim Attributes(0) As Global.System.Attribute
        Dim oDescriptors As Global.System.ComponentModel.PropertyDescriptorCollection

        ' The order of these assignments sets the display order. The list holds only the stored
        ' properties: it leaves out the string companions, the *Info objects, CustomerLabelName,
        ' OrderNumberLineNumber and CertificationCodeList.
        PropertyNames(0) = "TranscriptCustomerTranscriptId"
        PropertyNames(1) = "OrganizationUnitId"
        PropertyNames(2) = "OrganizationId"
        PropertyNames(3) = "MasterCustomerId"
        PropertyNames(4) = "SubCustomerId"
        PropertyNames(5) = "ProgramTitle"
        PropertyNames(6) = "ProductId"
        PropertyNames(7) = "CourseTypeCode"
        PropertyNames(8) = "UploadBatchId"
        PropertyNames(9) = "SponsorMasterCustomer"
        PropertyNames(10) = "SponsorSubCustomer"
        PropertyNames(11) = "SponsorName"
        PropertyNames(12) = "JointSponsorMasterCustomer"
        PropertyNames(13) = "JointSponsorSubCustomer"
        PropertyNames(14) = "JointSponsorName"
        PropertyNames(15) = "LocationName"
        PropertyNames(16) = "CECreditTypeCode"
        PropertyNames(17) = "CECredits"
        PropertyNames(18) = "RelatedProductDescription"
        PropertyNames(19) = "ActivityTypeCode"
        PropertyNames(20) = "ContentTypeCode"
        PropertyNames(21) = "StartDate"
        PropertyNames(22) = "EndDate"
        PropertyNames(23) = "OrderNumber"
        PropertyNames(24) = "OrderLineNumber"
        PropertyNames(25) = "TranscriptVerifyFlag"
        PropertyNames(26) = "CertificateDate"
        PropertyNames(27) = "CertificationCode"
        PropertyNames(28) = "CertificatePrintedByUser"
        PropertyNames(29) = "Comments"
        PropertyNames(30) = "AddedBy"
        PropertyNames(31) = "AddedOn"
        PropertyNames(32) = "ChangedBy"
        PropertyNames(33) = "ChangedOn"
        PropertyNames(34) = "ConcurrencyId"
        PropertyNames(35) = "CECreditDate"
        PropertyNames(36) = "SubProgram"
        PropertyNames(37) = "TestVersion"
        PropertyNames(38) = "AttendanceFlag"
        PropertyNames(39) = "ExamCode"
        PropertyNames(40) = "CourseCode"
        PropertyNames(41) = "ProgramID"
        PropertyNames(42) = "ExamFormId"
        PropertyNames(43) = "AdHocActivityDescription"
        PropertyNames(44) = "RequirementId"
        PropertyNames(45) = "PassFailCode"
        PropertyNames(46) = "TranscriptStatusCode"
        PropertyNames(47) = "GradeCode"

        ' BindableAttribute(True) is the only filter attribute passed to the property lookup
        ' below.
        Attributes(0) = New Global.System.ComponentModel.BindableAttribute(True)
        ' Resolves the interface to its concrete API type through App.GetAPITypeForInterface, then
        ' asks App.TypeCache for that type's properties, passing the Bindable(True) attribute
        ' array.
        oDescriptors = Global.App.TypeCache.GetProperties(Global.App.GetAPITypeForInterface(GetType(CALNENIX.API.TranscriptInfo.ITranscriptCustomerTranscript)), Attributes)

        ' PropertyDescriptorCollection.Sort with a name array returns a new collection: the named
        ' properties come first in this order, and any other returned descriptors follow in the
        ' collection's default alphabetical sort.
        Return oDescriptors.Sort(PropertyNames)

    End Function

End Class
End Namespace
