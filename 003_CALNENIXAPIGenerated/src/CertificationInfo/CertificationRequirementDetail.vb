Imports System.ComponentModel
Imports CALNENIX.API.CertificationInfo
Imports CALNENIX.API.Core
Imports CALNENIX.API.ProductInfo
Imports CALNENIX.API.TranscriptInfo

Namespace CertificationInfo

''' <summary>
''' Serializable together with the SerializationInfo constructor lets instances be serialized;
''' Description supplies the display name that TypeDescriptor-based tools show for this type.
''' </summary>
<Global.System.Serializable(), Description("Certification Requirement Detail")> _
Public Class CertificationRequirementDetail
    Inherits BusinessObject
    Implements ICertificationRequirementDetail

    Public Sub New()
        MyBase.New()
    End Sub
    ''' <summary>
    ''' Creates an object owned by a collection but with no backing row yet; the row argument passed
    ''' to the base is Nothing.
    ''' </summary>
    Public Sub New(ByVal Container As IBusinessObjectCollection)
        MyBase.New(Container, Nothing)
    End Sub

    ''' <summary>
    ''' Binds the object to an existing DataRow, so the property getters read that row's values.
    ''' </summary>
    Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As DataRow)
        MyBase.New(Container, Row)
    End Sub

    Public Sub New(ByVal Schema As ISchema)
        MyBase.New(Schema)
    End Sub

    ''' <summary>
    ''' Keep this exact signature: ISerializable deserialization looks for a constructor taking
    ''' SerializationInfo and StreamingContext, and it fails without one.
    ''' </summary>
    Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
        MyBase.New(info, context)
    End Sub

    Public Overrides ReadOnly Property ContainerType As Global.System.Type
        Get
            ' Tells the framework which collection type holds objects of this class; it must stay
            ' paired with CertificationRequirementDetails.
            Return GetType(CertificationRequirementDetails)
        End Get
    End Property


    '''<summary>
    '''Code of the associated Organization.
    '''<para>Database Mapping: Maps to Column CERTIFICATION_REQUIREMENTS.ORGN_CODE</para>
    '''</summary>
    '''<value>String value representing the Value in domain OrganizationId</value>
    Public Overridable Property OrganizationId As String Implements ICertificationRequirementDetail.OrganizationId
        Get
            ' Getter and Setter are keyed by the property name as a string, so renaming a property
            ' without changing its key string breaks the link to the stored value.
            Return CType(Getter("OrganizationId"), String)
        End Get

        Set
            Setter("OrganizationId", Value)
        End Set
    End Property


    '''<summary>
    '''Code of the associated Organization Unit under the associated Test Center.
    '''<para>Database Mapping: Maps to Column CERTIFICATION_REQUIREMENTS.OU_CODE</para>
    '''</summary>
    '''<value>String value representing the Value in domain OrganizationUnitIdDomain</value>
    Public Overridable Property OrganizationUnitId As String Implements ICertificationRequirementDetail.OrganizationUnitId
        Get
            Return CType(Getter("OrganizationUnitId"), String)
        End Get

        Set
            Setter("OrganizationUnitId", Value)
        End Set
    End Property


    '''<summary>
    '''Option number.
    '''<para>Database Mapping: Maps to Column CERTIFICATION_REQUIREMENTS.OPT_NO</para>
    '''</summary>
    '''<value>String value representing the Value in domain IdDomain</value>
    Public Overridable Property OptionNumber As Integer Implements ICertificationRequirementDetail.OptionNumber
        Get
            ' If Getter returns Nothing, CType to Integer gives 0, so an unset option number reads
            ' as 0 rather than raising an error.
            Return CType(Getter("OptionNumber"), Integer)
        End Get

        Set
            Setter("OptionNumber", Value)
        End Set
    End Property


    '''<summary>
    '''Code of type of the requirement. Possible values: (AN=Another Certification, CR= Customer Requirement, CE=Continuing Education, EC=Exam or Course)
    '''<para>Database Mapping: Maps to Column CERTIFICATION_REQUIREMENTS.REQ_TYPE</para>
    '''</summary>
    Public Overridable Property RequirementTypeCode As ICode Implements ICertificationRequirementDetail.RequirementTypeCode
        Get
            Return CType(Getter("RequirementTypeCode"), ICode)
        End Get

        Set
            Setter("RequirementTypeCode", Value)
        End Set
    End Property

    ''' <summary>
    ''' String form of RequirementTypeCode for callers that bind or assign raw code values; it is
    ''' not part of ICertificationRequirementDetail and is not Overridable.
    ''' </summary>
    Public Property RequirementTypeCodeString As String Implements CALNENIX.API.CertificationInfo.ICertificationRequirementDetail.RequirementTypeCodeString
        Get
            ' The second argument True makes Getter return the stored code string, which is cast
            ' to String here, while the one-argument call is cast to ICode.
            Return CType(Getter("RequirementTypeCode", True), String)
        End Get
        Set
            ' Inside this setter RequirementTypeCode is the property of this instance, so the code
            ' string is looked up in the List of the current code object and the matching code
            ' object replaces it.
            Me.RequirementTypeCode = RequirementTypeCode.List(Value).ToCodeObject
        End Set
    End Property


    '''<summary>
    '''Determines the type of course. (This is an enumerated field, for example: I=In house, T=Testphase)
    '''<para>Database Mapping: Maps to Column CERTIFICATION_REQUIREMENTS.COURSE_TYPE</para>
    '''</summary>
    '''<value>String value representing the Code in domain CourseTypeDomain</value>
    Public Overridable Property CourseTypeCode As ICode Implements ICertificationRequirementDetail.CourseTypeCode
        Get
            Return CType(Getter("CourseTypeCode"), ICode)
        End Get

        Set
            Setter("CourseTypeCode", Value)
        End Set
    End Property

    ''' <summary>
    ''' Same string pattern as RequirementTypeCodeString, applied to CourseTypeCode.
    ''' </summary>
    Public Property CourseTypeCodeString As String
        Get
            Return CType(Getter("CourseTypeCode", True), String)
        End Get
        Set
            Me.CourseTypeCode = CourseTypeCode.List(Value).ToCodeObject
        End Set
    End Property


    '''<summary>
    '''Auto generated for Product.ProductId
    '''</summary>
    '''<value>Long value representing the Value in domain IdDomain</value>
    Public Overridable Property ProductId As Long Implements ICertificationRequirementDetail.ProductId
        Get
            ' An unset product id reads as 0, because CType of Nothing to Long yields 0.
            Return CType(Getter("ProductId"), Long)
        End Get

        Set
            Setter("ProductId", Value)
        End Set
    End Property


    <Description("Auto generated for Product.ParentProduct")>
    Public Overridable Property ParentProduct As String Implements ICertificationRequirementDetail.ParentProduct
        Get
            Return CType(Getter("ParentProduct"), String)
        End Get

        Set
            Setter("ParentProduct", Value)
        End Set
    End Property


    <Description("Auto generated for Product.ProductCode")>
    Public Overridable Property ProductCode As String Implements ICertificationRequirementDetail.ProductCode
        Get
            Return CType(Getter("ProductCode"), String)
        End Get

        Set
            Setter("ProductCode", Value)
        End Set
    End Property


    <Description("Auto generated for Product.Subsystem")>
    Public Overridable Property Subsystem As String Implements ICertificationRequirementDetail.Subsystem
        Get
            Return CType(Getter("Subsystem"), String)
        End Get

        Set
            Setter("Subsystem", Value)
        End Set
    End Property


    '''<summary>
    '''Determines the type of continuing education credit.
    '''<para>Database Mapping: Maps to Column CERTIFICATION_REQUIREMENTS.CE_CREDIT_TYPE</para>
    '''</summary>
    '''<value>String value representing the Code in domain CECreditTypeDomain</value>
    Public Overridable Property CECreditTypeCode As ICode Implements ICertificationRequirementDetail.CECreditTypeCode
        Get
            Return CType(Getter("CECreditTypeCode"), ICode)
        End Get

        Set
            Setter("CECreditTypeCode", Value)
        End Set
    End Property

    Public Property CECreditTypeCodeString As String
        Get
            Return CType(Getter("CECreditTypeCode", True), String)
        End Get
        Set
            Me.CECreditTypeCode = CECreditTypeCode.List(Value).ToCodeObject
        End Set
    End Property


    '''<summary>
    '''Continuing education credits.
    '''<para>Database Mapping: Maps to Column CERTIFICATION_REQUIREMENTS.CE_CREDITS</para>
    '''</summary>
    '''<value>String value representing the Value in domain MoneyDomain</value>
    Public Overridable Property CECredits As Decimal Implements ICertificationRequirementDetail.CECredits
        Get
            ' An unset credit amount reads as 0D, so zero credits and no credits look the same
            ' here.
            Return CType(Getter("CECredits"), Decimal)
        End Get

        Set
            Setter("CECredits", Value)
        End Set
    End Property


    '''<summary>
    '''Description.
    '''<para>Database Mapping: Maps to Column CERTIFICATION_REQUIREMENTS.DESCRIPTION</para>
    '''</summary>
    '''<value>String value representing the Value in domain DescriptionDomain</value>
    Public Overridable Property Description As String Implements ICertificationRequirementDetail.Description
        Get
            Return CType(Getter("Description"), String)
        End Get

        Set
            Setter("Description", Value)
        End Set
    End Property


    '''<summary>
    '''Requirement met Code. (This is an enumerated field, for example: Y=Yes, N=No)
    '''<para>Database Mapping: Maps to Column CERTIFICATION_REQUIREMENTS.REQ_MET_CODE</para>
    '''</summary>
    '''<value>String value representing the Code in domain YesNoDomain</value>
    Public Overridable Property RequirementMetCode As ICode Implements ICertificationRequirementDetail.RequirementMetCode
        Get
            Return CType(Getter("RequirementMetCode"), ICode)
        End Get

        Set
            Setter("RequirementMetCode", Value)
        End Set
    End Property

    Public Property RequirementMetCodeString As String Implements CALNENIX.API.CertificationInfo.ICertificationRequirementDetail.RequirementMetCodeString
        Get
            Return CType(Getter("RequirementMetCode", True), String)
        End Get
        Set
            Me.RequirementMetCode = RequirementMetCode.List(Value).ToCodeObject
        End Set
    End Property


    '''<summary>
    '''User code that records the new record into the data base.
    '''<para>Database Mapping: Maps to Column CERTIFICATION_REQUIREMENTS.ADDED_BY</para>
    '''</summary>
    '''<value>String value representing the Code in domain AddedByDomain</value>
    Public Overridable ReadOnly Property AddedBy As String Implements ICertificationRequirementDetail.AddedBy
        Get
            ' The audit fields have no setter; their values come only through Getter, from the
            ' loaded row or the base class.
            Return CType(Getter("AddedBy"), String)
        End Get

    End Property


    '''<summary>
    '''Date when the new record was added.
    '''<para>Database Mapping: Maps to Column CERTIFICATION_REQUIREMENTS.ADDED_ON</para>
    '''</summary>
    '''<value>String value representing the Code in domain AddedOnDomain</value>
    Public Overridable ReadOnly Property AddedOn As Date Implements ICertificationRequirementDetail.AddedOn
        Get
            ' If Getter returns Nothing, CType to Date gives Date.MinValue (#1/1/0001#) rather
            ' than Nothing.
            Return CType(Getter("AddedOn"), Date)
        End Get

    End Property


    '''<summary>
    '''User code that last changed the record.
    '''<para>Database Mapping: Maps to Column CERTIFICATION_REQUIREMENTS.CHANGED_BY</para>
    '''</summary>
    '''<value>String value representing the Code in domain ChangedByDomain</value>
    Public Overridable ReadOnly Property ChangedBy As String Implements ICertificationRequirementDetail.ChangedBy
        Get
            Return CType(Getter("ChangedBy"), String)
        End Get

    End Property


    '''<summary>
    '''Date when the system records when a change is made to the record.
    '''<para>Database Mapping: Maps to Column CERTIFICATION_REQUIREMENTS.CHANGED_ON</para>
    '''</summary>
    '''<value>String value representing the Code in domain ChangedOnDomain</value>
    Public Overridable ReadOnly Property ChangedOn As Date Implements ICertificationRequirementDetail.ChangedOn
        Get
            Return CType(Getter("ChangedOn"), Date)
        End Get

    End Property


    '''<summary>
    '''System generated number that uniquely identifies the instance of a table row for locking purposes.
    '''<para>Database Mapping: Maps to Column CERTIFICATION_REQUIREMENTS.CONCURRENCY_CONTROL_NUMBER</para>
    '''</summary>
    '''<value>String value representing the Value in domain IdDomain</value>
    Public Overridable ReadOnly Property ConcurrencyId As Long Implements ICertificationRequirementDetail.ConcurrencyId
        Get
            ' Read-only because the value is used for row locking; callers cannot assign it
            ' through this object.
            Return CType(Getter("ConcurrencyId"), Long)
        End Get

    End Property


    '''<summary>
    '''Reference: CertificationCustomerRequirementDetail - (1:0..M)
    '''<para>Database Mapping: Maps to Column CERTIFICATION_CUST_REQ.ORGN_CODE, CERTIFICATION_CUST_REQ.OU_CODE, CERTIFICATION_CUST_REQ.OPT_NO, CERTIFICATION_CUST_REQ.CR_LINK_TYPE, CERTIFICATION_CUST_REQ.CR_VALUE and 2 others</para>
    '''</summary>
    Public Overridable ReadOnly Property CustomerRequirementDetails As ICertificationCustomerRequirementDetails Implements ICertificationRequirementDetail.CustomerRequirementDetails
        Get
            ' Read-only reference to the child collection; callers work on the returned collection
            ' and cannot swap it for another.
            Return CType(Getter("CustomerRequirementDetails"), ICertificationCustomerRequirementDetails)
        End Get

    End Property


    '''<summary>
    '''Code that indicates the Previous Certification. Possible values:(L=Live, S=Successive, I=Internet, O=Other)
    '''<para>Database Mapping: Maps to Column CERTIFICATION_REQUIREMENTS.PREV_CERT_CODE</para>
    '''</summary>
    '''<value>String value representing the Code in domain PreviousCertificationDomain</value>
    Public Overridable Property PreviousCertification As ICode Implements ICertificationRequirementDetail.PreviousCertification
        Get
            Return CType(Getter("PreviousCertification"), ICode)
        End Get

        Set
            Setter("PreviousCertification", Value)
        End Set
    End Property

    Public Property PreviousCertificationString As String
        Get
            Return CType(Getter("PreviousCertification", True), String)
        End Get
        Set
            Me.PreviousCertification = PreviousCertification.List(Value).ToCodeObject
        End Set
    End Property


    '''<summary>
    '''Test Program is the first dimension that identifies the test for which a customer is requesting a certification.
    '''<para>Database Mapping: Maps to Column CERTIFICATION_REQUIREMENTS.PROG_ID</para>
    '''</summary>
    '''<value>String value representing the Value in domain ProgramId</value>
    Public Overridable Property ProgramID As String Implements ICertificationRequirementDetail.ProgramID
        Get
            Return CType(Getter("ProgramID"), String)
        End Get

        Set
            Setter("ProgramID", Value)
        End Set
    End Property


    ' NOTE: No ValueObject relationship field ICertificationRequirement.Course for Column CERTIFICATION_REQUIREMENTS.CRSE_CODE

    <Description("The code that uniquely identifies the course associated with the course based certification requirement.")>
    Public Overridable Property CourseCode As String Implements ICertificationRequirementDetail.CourseCode
        Get
            Return CType(Getter("CourseCode"), String)
        End Get

        Set
            Setter("CourseCode", Value)
        End Set
    End Property


    '''<summary>
    '''The code that is the particular exam that is associated with the requirements.
    '''<para>Database Mapping: Maps to Column CERTIFICATION_REQUIREMENTS.EXAM_CODE</para>
    '''</summary>
    '''<value>String value representing the Value in domain ExamCodeDomain</value>
    Public Overridable Property ExamCode As String Implements ICertificationRequirementDetail.ExamCode
        Get
            Return CType(Getter("ExamCode"), String)
        End Get

        Set
            Setter("ExamCode", Value)
        End Set
    End Property


    '''<summary>
    '''Passing Grade - Code (This is an enumerated field, for example: F=Fail, P=Pass)
    '''<para>Database Mapping: Maps to Column CERTIFICATION_REQUIREMENTS.PASSING_GRADE_CODE</para>
    '''</summary>
    '''<value>String value representing the Code in domain ResultDomain</value>
    Public Overridable Property PassingGradeCode As ICode Implements ICertificationRequirementDetail.PassingGradeCode
        Get
            Return CType(Getter("PassingGradeCode"), ICode)
        End Get

        Set
            Setter("PassingGradeCode", Value)
        End Set
    End Property

    Public Property PassingGradeCodeString As String
        Get
            Return CType(Getter("PassingGradeCode", True), String)
        End Get
        Set
            Me.PassingGradeCode = PassingGradeCode.List(Value).ToCodeObject
        End Set
    End Property


    <Description("The certification code to which this requirement applies.")>
    Public Overridable Property CertificationCode As String Implements ICertificationRequirementDetail.CertificationCode
        Get
            Return CType(Getter("CertificationCode"), String)
        End Get

        Set
            Setter("CertificationCode", Value)
        End Set
    End Property


    <Description("Requirement Id")>
    Public Overridable Property RequirementId As String Implements ICertificationRequirementDetail.RequirementId
        Get
            Return CType(Getter("RequirementId"), String)
        End Get

        Set
            Setter("RequirementId", Value)
        End Set
    End Property


    '''<summary>
    '''Reference: TranscriptExamDetail - (1:0..1)
    '''<para>Database Mapping: Maps to Column CERTIFICATION_REQUIREMENTS.ORGN_CODE, CERTIFICATION_REQUIREMENTS.LANGUAGE_CODE, CERTIFICATION_REQUIREMENTS.PROG_ID and 2 others</para>
    '''</summary>
    Public Overridable ReadOnly Property ExamInfo As ITranscriptExam Implements ICertificationRequirementDetail.ExamInfo
        Get
            ' Read-only navigation to related transcript and product records; none of these
            ' references appears in the PropertyDescriptors order list.
            Return CType(Getter("ExamInfo"), ITranscriptExam)
        End Get

    End Property


    '''<summary>
    '''Reference: TranscriptCourseDetail - (1:0..M)
    '''<para>Database Mapping: Maps to Column CERTIFICATION_REQUIREMENTS.ORGN_CODE, CERTIFICATION_REQUIREMENTS.LANGUAGE_CODE, CERTIFICATION_REQUIREMENTS.PROG_ID and 1 others</para>
    '''</summary>
    Public Overridable ReadOnly Property CourseInfo As ITranscriptCourse Implements ICertificationRequirementDetail.CourseInfo
        Get
            Return CType(Getter("CourseInfo"), ITranscriptCourse)
        End Get

    End Property


    '''<summary>
    '''Reference: TranscriptProgramDetail - (0..M:0..M)
    '''<para>Database Mapping: Maps to Column CERTIFICATION_REQUIREMENTS.ORGN_CODE, CERTIFICATION_REQUIREMENTS.LANGUAGE_CODE, CERTIFICATION_REQUIREMENTS.PROG_ID</para>
    '''</summary>
    Public Overridable ReadOnly Property ProgramInfo As ITranscriptProgram Implements ICertificationRequirementDetail.ProgramInfo
        Get
            Return CType(Getter("ProgramInfo"), ITranscriptProgram)
        End Get

    End Property


    '''<summary>
    '''Reference: ProductDetail - (1:0..1)
    '''<para>Database Mapping: Maps to Column CERTIFICATION_REQUIREMENTS.PROD_ID</para>
    '''</summary>
    Public Overridable ReadOnly Property ProductInfo As IProduct Implements ICertificationRequirementDetail.ProductInfo
        Get
            Return CType(Getter("ProductInfo"), IProduct)
        End Get

    End Property


    <Description("Free form text field used to record comments about the certification requirement.")>
    Public Overridable Property Comments As String Implements ICertificationRequirementDetail.Comments
        Get
            Return CType(Getter("Comments"), String)
        End Get

        Set
            Setter("Comments", Value)
        End Set
    End Property


    ''' <summary>
    ''' Shared Shadows hides the base class's shared PropertyDescriptors, so the type name used in
    ''' the call decides which ordering applies.
    ''' </summary>
    Public Shared Shadows Function PropertyDescriptors() As PropertyDescriptorCollection
        ' Fixes the order in which bindable properties are reported, for example when columns are
        ' generated. The ICode properties are listed instead of their String forms, and the
        ' navigation properties are left out.
        Dim props As String() = New String() {
            "OrganizationId",
            "OrganizationUnitId",
            "OptionNumber",
            "RequirementTypeCode",
            "CourseTypeCode",
            "ProductId",
            "ParentProduct",
            "ProductCode",
            "Subsystem",
            "CECreditTypeCode",
            "CECredits",
            "Description",
            "RequirementMetCode",
            "AddedBy",
            "AddedOn",
            "ChangedBy",
            "ChangedOn",
            "ConcurrencyId",
            "PreviousCertification",
            "ProgramID",
            "CourseCode",
            "ExamCode",
            "PassingGradeCode",
            "CertificationCode",
            "RequirementId",
            "Comments"
             }
        Dim attrs() As Attribute
        ' ReDim attrs(0) gives a one-element array, so the single BindableAttribute is the only
        ' filter.
        ReDim attrs(0)
        attrs(0) = New BindableAttribute(True)
        ' Only properties marked Bindable(True) are returned, taken from the type resolved for
        ' ICertificationRequirementDetail rather than from GetType(Me).
        Dim pdc As PropertyDescriptorCollection = App.TypeCache.GetProperties(GetAPITypeForInterface(GetType(ICertificationRequirementDetail)), attrs)
        ' Sort places the named properties first, in the order of props. Any other returned
        ' properties follow in the collection's default, usually alphabetical, order, and names
        ' that match no returned property are ignored.
        Return pdc.Sort(props)
    End Function
End Class

End Namespace
