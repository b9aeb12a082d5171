' Exposes a set of typed values, including customer, order, product and transcript identifiers,
' certification codes, credit amounts, dates and flags, on top of the keyed value store that the
' BusinessObject base provides. Most properties cast whatever Getter returns for a key string
' equal to the property name, and pass new values to Setter under the same key. Seven ICode
' properties each have a String companion that reads the same key with an extra True argument and
' writes by resolving text through the current code's List. Four read-only values come from Friend
' fields rather than the keyed store, so they change only when code in the same assembly assigns
' those fields. The shared PropertyDescriptors function supplies an ordered list of bindable
' properties for the API type mapped to the interface.
#Region " Imports "

Option Strict On
Option Explicit On

Imports CALNENIX.API.Core

#End Region

Namespace CertificationInfo

    ''' <summary>
    ''' Serializable lets instances pass through .NET serialization, and the Description attribute
    ''' supplies the display text that component-model tools read for this type. Instances belong in
    ''' a CertificationCustomerRequirementDetails container, as ContainerType reports.
    ''' </summary>
    <Serializable(), ComponentModel.Description("Certification Customer Requirement Detail")> _
    Public Class CertificationCustomerRequirementDetail
        Inherits BusinessObject
        Implements CALNENIX.API.CertificationInfo.ICertificationCustomerRequirementDetail
        ' Code Objects
        Friend _OptionType As ICode

        ''' <summary>
        ''' Starts as String.Empty, so TranscriptProgramTitle returns an empty string rather than
        ''' Nothing until code in the same assembly assigns it. It sits outside the Getter/Setter
        ''' store.
        ''' </summary>
        Friend _TranscriptProgramTitle As String = String.Empty

        ''' <summary>
        ''' Backs CustomerLabelName and follows the same rule: it is empty until assembly code sets
        ''' it, and it is not touched by any keyed setter in this class.
        ''' </summary>
        Friend _CustomerLabelName As String = String.Empty

        ''' <summary>
        ''' Backs CertificationRequirementDetailDescription. It is independent of the keyed
        ''' Description value, so changing one never changes the other.
        ''' </summary>
        Friend _CertificationRequirementDetailDescription As String = String.Empty

#Region " Constructors "

        ''' <summary>
        ''' Leaves all setup to the parameterless base constructor, so no container, row or schema
        ''' is attached at this point.
        ''' </summary>
        Public Sub New()
            MyBase.new()
            'Do Nothing - Use Create methods for instantiation
        End Sub

        ''' <summary>
        ''' Attaches the object to a container but passes Nothing where the row would go. How a
        ''' missing row is handled is decided by the base.
        ''' </summary>
        Public Sub New(ByVal Container As IBusinessObjectCollection)
            MyBase.new(Container, Nothing)
        End Sub

        ''' <summary>
        ''' Hands both the owning container and an existing DataRow to the base, which makes this
        ''' the form to use when an object must wrap a row that is already loaded.
        ''' </summary>
        Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As DataRow)
            MyBase.new(Container, Row)
        End Sub

        ''' <summary>
        ''' Builds the object from a schema alone, with no container or row.
        ''' </summary>
        Public Sub New(ByVal Schema As ISchema)
            MyBase.new(Schema)
        End Sub

        ''' <summary>
        ''' .NET serialization calls a constructor with exactly this signature when it restores a
        ''' type through ISerializable. This one forwards the stored info and context to the base
        ''' unchanged, so the base must restore all keyed state.
        ''' </summary>
        Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.new(info, context)
        End Sub

#End Region

        ''' <summary>
        ''' Overrides the base to name the collection type that owns items of this class. It must
        ''' stay paired with CertificationCustomerRequirementDetails.
        ''' </summary>
        Public Overrides ReadOnly Property ContainerType() As Type
            Get
                Return GetType(CertificationCustomerRequirementDetails)
            End Get
        End Property

#Region " Code Object Properties "

#End Region

#Region " Properties "

        ''' <summary>
        ''' Like the other keyed properties here, the getter casts the value that Getter returns for
        ''' the key, and the setter passes the new value to Setter under the same key. The key
        ''' string must therefore match the store exactly. Overridable lets a subclass intercept
        ''' either side.
        ''' </summary>
        Public Overridable Property OrganizationId() As String Implements CALNENIX.API.CertificationInfo.ICertificationCustomerRequirementDetail.OrganizationId
            Get
                Return CType(Getter("OrganizationId"), String)
            End Get
            Set(ByVal Value As String)
                Setter("OrganizationId", Value)
            End Set
        End Property

        Public Overridable Property OrganizationUnitId() As String Implements CALNENIX.API.CertificationInfo.ICertificationCustomerRequirementDetail.OrganizationUnitId
            Get
                Return CType(Getter("OrganizationUnitId"), String)
            End Get
            Set(ByVal Value As String)
                Setter("OrganizationUnitId", Value)
            End Set
        End Property

        ''' <summary>
        ''' Returns the ICode stored under CertificationCode. CertificationCodeString reads and
        ''' writes through this same key.
        ''' </summary>
        Public Overridable Property CertificationCode() As ICode Implements CALNENIX.API.CertificationInfo.ICertificationCustomerRequirementDetail.CertificationCode
            Get
                Return CType(Getter("CertificationCode"), ICode)
            End Get
            Set(ByVal Value As ICode)
                Setter("CertificationCode", Value)
            End Set
        End Property

        ''' <summary>
        ''' The getter calls Getter for the same key with an extra True argument and converts the
        ''' result with CStr. The setter reads the current CertificationCode, passes the text to its
        ''' List, turns the result into a code with ToCodeObject, and assigns it through the ICode
        ''' property, so a subclass override of that setter also runs. The current code must not be
        ''' Nothing, or the List access throws NullReferenceException.
        ''' </summary>
        Public Property CertificationCodeString() As String Implements CALNENIX.API.CertificationInfo.ICertificationCustomerRequirementDetail.CertificationCodeString
            Get
                Return CStr(Getter("CertificationCode", True))
            End Get
            Set(ByVal Value As String)
                CertificationCode = CertificationCode.List(Value).ToCodeObject
            End Set
        End Property

        ''' <summary>
        ''' Typed as ICode rather than as a number or string, so it follows the code pattern and has
        ''' a String companion.
        ''' </summary>
        Public Overridable Property RequirementId() As ICode Implements CALNENIX.API.CertificationInfo.ICertificationCustomerRequirementDetail.RequirementId
            Get
                Return CType(Getter("RequirementId"), ICode)
            End Get
            Set(ByVal Value As ICode)
                Setter("RequirementId", Value)
            End Set
        End Property

        ''' <summary>
        ''' Uses the same text round trip as CertificationCodeString, keyed on RequirementId. The
        ''' setter needs an existing RequirementId code to call List on.
        ''' </summary>
        Public Property RequirementIdString() As String Implements CALNENIX.API.CertificationInfo.ICertificationCustomerRequirementDetail.RequirementIdString
            Get
                Return CStr(Getter("RequirementId", True))
            End Get
            Set(ByVal Value As String)
                RequirementId = RequirementId.List(Value).ToCodeObject
            End Set
        End Property

        ''' <summary>
        ''' Converting Nothing to Integer with CType gives 0, so if Getter returns Nothing for an
        ''' unset key, callers see 0. A DBNull value would raise InvalidCastException instead.
        ''' </summary>
        Public Overridable Property OptionNumber() As Integer Implements CALNENIX.API.CertificationInfo.ICertificationCustomerRequirementDetail.OptionNumber
            Get
                Return CType(Getter("OptionNumber"), Integer)
            End Get
            Set(ByVal Value As Integer)
                Setter("OptionNumber", Value)
            End Set
        End Property

        ''' <summary>
        ''' Read and written as a String, unlike SubCustomerId below.
        ''' </summary>
        Public Overridable Property MasterCustomerId() As String Implements CALNENIX.API.CertificationInfo.ICertificationCustomerRequirementDetail.MasterCustomerId
            Get
                Return CType(Getter("MasterCustomerId"), String)
            End Get
            Set(ByVal Value As String)
                Setter("MasterCustomerId", Value)
            End Set
        End Property

        ''' <summary>
        ''' SubCustomerId is an Integer while MasterCustomerId is a String, so code that builds a
        ''' customer key from the pair must convert each value separately.
        ''' </summary>
        Public Overridable Property SubCustomerId() As Integer Implements CALNENIX.API.CertificationInfo.ICertificationCustomerRequirementDetail.SubCustomerId
            Get
                Return CType(Getter("SubCustomerId"), Integer)
            End Get
            Set(ByVal Value As Integer)
                Setter("SubCustomerId", Value)
            End Set
        End Property

        ''' <summary>
        ''' Converting Nothing to Date gives the minimum DateTime (1/1/0001 00:00). If Getter
        ''' returns Nothing, an unset RegistrationDate reads as that value, not as Nothing, so
        ''' callers testing for a missing date must compare against it.
        ''' </summary>
        Public Overridable Property RegistrationDate() As Date Implements CALNENIX.API.CertificationInfo.ICertificationCustomerRequirementDetail.RegistrationDate
            Get
                Return CType(Getter("RegistrationDate"), Date)
            End Get
            Set(ByVal Value As Date)
                Setter("RegistrationDate", Value)
            End Set
        End Property

        ''' <summary>
        ''' Stored as an ICode under its own key and paired with RequirementTypeCodeString.
        ''' </summary>
        Public Overridable Property RequirementTypeCode() As ICode Implements CALNENIX.API.CertificationInfo.ICertificationCustomerRequirementDetail.RequirementTypeCode
            Get
                Return CType(Getter("RequirementTypeCode"), ICode)
            End Get
            Set(ByVal Value As ICode)
                Setter("RequirementTypeCode", Value)
            End Set
        End Property

        ''' <summary>
        ''' The setter resolves text through the RequirementTypeCode currently held, so that code
        ''' must already be set.
        ''' </summary>
        Public Property RequirementTypeCodeString() As String Implements CALNENIX.API.CertificationInfo.ICertificationCustomerRequirementDetail.RequirementTypeCodeString
            Get
                Return CStr(Getter("RequirementTypeCode", True))
            End Get
            Set(ByVal Value As String)
                RequirementTypeCode = RequirementTypeCode.List(Value).ToCodeObject
            End Set
        End Property

        ''' <summary>
        ''' Held as a Long, while the related ParentProduct and ProductCode are Strings. A
        ''' conversion between them is never done here.
        ''' </summary>
        Public Overridable Property ProductId() As Long Implements CALNENIX.API.CertificationInfo.ICertificationCustomerRequirementDetail.ProductId
            Get
                Return CType(Getter("ProductId"), Long)
            End Get
            Set(ByVal Value As Long)
                Setter("ProductId", Value)
            End Set
        End Property

        Public Overridable Property ParentProduct() As String Implements CALNENIX.API.CertificationInfo.ICertificationCustomerRequirementDetail.ParentProduct
            Get
                Return CType(Getter("ParentProduct"), String)
            End Get
            Set(ByVal Value As String)
                Setter("ParentProduct", Value)
            End Set
        End Property

        Public Overridable Property ProductCode() As String Implements CALNENIX.API.CertificationInfo.ICertificationCustomerRequirementDetail.ProductCode
            Get
                Return CType(Getter("ProductCode"), String)
            End Get
            Set(ByVal Value As String)
                Setter("ProductCode", Value)
            End Set
        End Property

        ''' <summary>
        ''' A plain string under the Subsystem key. Nothing in this class checks it against
        ''' ProductCode or ParentProduct.
        ''' </summary>
        Public Overridable Property Subsystem() As String Implements CALNENIX.API.CertificationInfo.ICertificationCustomerRequirementDetail.Subsystem
            Get
                Return CType(Getter("Subsystem"), String)
            End Get
            Set(ByVal Value As String)
                Setter("Subsystem", Value)
            End Set
        End Property

        ''' <summary>
        ''' A graded code under the GradeCode key, paired with GradeCodeString for text access.
        ''' </summary>
        Public Overridable Property GradeCode() As ICode Implements CALNENIX.API.CertificationInfo.ICertificationCustomerRequirementDetail.GradeCode
            Get
                Return CType(Getter("GradeCode"), ICode)
            End Get
            Set(ByVal Value As ICode)
                Setter("GradeCode", Value)
            End Set
        End Property

        ''' <summary>
        ''' The setter looks the text up through the current GradeCode's List, so assigning text
        ''' while GradeCode is Nothing fails.
        ''' </summary>
        Public Property GradeCodeString() As String Implements CALNENIX.API.CertificationInfo.ICertificationCustomerRequirementDetail.GradeCodeString
            Get
                Return CStr(Getter("GradeCode", True))
            End Get
            Set(ByVal Value As String)
                GradeCode = GradeCode.List(Value).ToCodeObject
            End Set
        End Property

        ''' <summary>
        ''' Stored under the key "Description". This is unrelated to the ComponentModel.Description
        ''' attribute on the class, which is read from metadata and not from this value.
        ''' </summary>
        Public Overridable Property Description() As String Implements CALNENIX.API.CertificationInfo.ICertificationCustomerRequirementDetail.Description
            Get
                Return CType(Getter("Description"), String)
            End Get
            Set(ByVal Value As String)
                Setter("Description", Value)
            End Set
        End Property

        ''' <summary>
        ''' The code that classifies CECredits. It is stored separately, and the amount is not
        ''' checked against it.
        ''' </summary>
        Public Overridable Property CECreditTypeCode() As ICode Implements CALNENIX.API.CertificationInfo.ICertificationCustomerRequirementDetail.CECreditTypeCode
            Get
                Return CType(Getter("CECreditTypeCode"), ICode)
            End Get
            Set(ByVal Value As ICode)
                Setter("CECreditTypeCode", Value)
            End Set
        End Property

        ''' <summary>
        ''' The same text round trip as the other code companions, keyed on CECreditTypeCode.
        ''' </summary>
        Public Property CECreditTypeCodeString() As String Implements CALNENIX.API.CertificationInfo.ICertificationCustomerRequirementDetail.CECreditTypeCodeString
            Get
                Return CStr(Getter("CECreditTypeCode", True))
            End Get
            Set(ByVal Value As String)
                CECreditTypeCode = CECreditTypeCode.List(Value).ToCodeObject
            End Set
        End Property

        ''' <summary>
        ''' Decimal keeps fractional credit amounts exact; for example, 1.5 plus 0.25 gives exactly
        ''' 1.75, with no binary rounding.
        ''' </summary>
        Public Overridable Property CECredits() As Decimal Implements CALNENIX.API.CertificationInfo.ICertificationCustomerRequirementDetail.CECredits
            Get
                Return CType(Getter("CECredits"), Decimal)
            End Get
            Set(ByVal Value As Decimal)
                Setter("CECredits", Value)
            End Set
        End Property

        ''' <summary>
        ''' Independent of RegistrationDate and CompletedDate. If Getter returns Nothing, an unset
        ''' value reads as the minimum DateTime.
        ''' </summary>
        Public Overridable Property CECreditDate() As Date Implements CALNENIX.API.CertificationInfo.ICertificationCustomerRequirementDetail.CECreditDate
            Get
                Return CType(Getter("CECreditDate"), Date)
            End Get
            Set(ByVal Value As Date)
                Setter("CECreditDate", Value)
            End Set
        End Property

        ''' <summary>
        ''' A String, while OrderLineNumber is an Integer. Together they locate an order line, which
        ''' OrderDetailInfo exposes as an object.
        ''' </summary>
        Public Overridable Property OrderNumber() As String Implements CALNENIX.API.CertificationInfo.ICertificationCustomerRequirementDetail.OrderNumber
            Get
                Return CType(Getter("OrderNumber"), String)
            End Get
            Set(ByVal Value As String)
                Setter("OrderNumber", Value)
            End Set
        End Property

        Public Overridable Property OrderLineNumber() As Integer Implements CALNENIX.API.CertificationInfo.ICertificationCustomerRequirementDetail.OrderLineNumber
            Get
                Return CType(Getter("OrderLineNumber"), Integer)
            End Get
            Set(ByVal Value As Integer)
                Setter("OrderLineNumber", Value)
            End Set
        End Property

        Public Overridable Property OrderDate() As Date Implements CALNENIX.API.CertificationInfo.ICertificationCustomerRequirementDetail.OrderDate
            Get
                Return CType(Getter("OrderDate"), Date)
            End Get
            Set(ByVal Value As Date)
                Setter("OrderDate", Value)
            End Set
        End Property

        ''' <summary>
        ''' Converting Nothing to Boolean with CType gives False, so if Getter returns Nothing, an
        ''' unset flag reads as False.
        ''' </summary>
        Public Overridable Property CompletedFlag() As Boolean Implements CALNENIX.API.CertificationInfo.ICertificationCustomerRequirementDetail.CompletedFlag
            Get
                Return CType(Getter("CompletedFlag"), Boolean)
            End Get
            Set(ByVal Value As Boolean)
                Setter("CompletedFlag", Value)
            End Set
        End Property

        ''' <summary>
        ''' No setter here ties this date to CompletedFlag. Setting one leaves the other unchanged,
        ''' so callers must keep the two consistent.
        ''' </summary>
        Public Overridable Property CompletedDate() As Date Implements CALNENIX.API.CertificationInfo.ICertificationCustomerRequirementDetail.CompletedDate
            Get
                Return CType(Getter("CompletedDate"), Date)
            End Get
            Set(ByVal Value As Date)
                Setter("CompletedDate", Value)
            End Set
        End Property

        ''' <summary>
        ''' Stored apart from CompletedFlag. A record can carry either flag without the other,
        ''' because this class enforces no order between them.
        ''' </summary>
        Public Overridable Property AcceptedFlag() As Boolean Implements CALNENIX.API.CertificationInfo.ICertificationCustomerRequirementDetail.AcceptedFlag
            Get
                Return CType(Getter("AcceptedFlag"), Boolean)
            End Get
            Set(ByVal Value As Boolean)
                Setter("AcceptedFlag", Value)
            End Set
        End Property

        ''' <summary>
        ''' A Long identifier kept under its own key. TrnCusTranscriptInfo is read from a different
        ''' key and is not derived from this value.
        ''' </summary>
        Public Overridable Property TranscriptCustomerTranscriptId() As Long Implements CALNENIX.API.CertificationInfo.ICertificationCustomerRequirementDetail.TranscriptCustomerTranscriptId
            Get
                Return CType(Getter("TranscriptCustomerTranscriptId"), Long)
            End Get
            Set(ByVal Value As Long)
                Setter("TranscriptCustomerTranscriptId", Value)
            End Set
        End Property

        ''' <summary>
        ''' A plain string key. It is never generated or validated in this class.
        ''' </summary>
        Public Overridable Property UploadBatchId() As String Implements CALNENIX.API.CertificationInfo.ICertificationCustomerRequirementDetail.UploadBatchId
            Get
                Return CType(Getter("UploadBatchId"), String)
            End Get
            Set(ByVal Value As String)
                Setter("UploadBatchId", Value)
            End Set
        End Property

        ''' <summary>
        ''' AddedBy, AddedOn, ChangedBy, ChangedOn and ConcurrencyId expose only getters, so this
        ''' class never writes those keys and their values are whatever the base store holds.
        ''' </summary>
        Public Overridable ReadOnly Property AddedBy() As String Implements CALNENIX.API.CertificationInfo.ICertificationCustomerRequirementDetail.AddedBy
            Get
                Return CType(Getter("AddedBy"), String)
            End Get
        End Property

        Public Overridable ReadOnly Property AddedOn() As Date Implements CALNENIX.API.CertificationInfo.ICertificationCustomerRequirementDetail.AddedOn
            Get
                Return CType(Getter("AddedOn"), Date)
            End Get
        End Property

        Public Overridable ReadOnly Property ChangedBy() As String Implements CALNENIX.API.CertificationInfo.ICertificationCustomerRequirementDetail.ChangedBy
            Get
                Return CType(Getter("ChangedBy"), String)
            End Get
        End Property

        Public Overridable ReadOnly Property ChangedOn() As Date Implements CALNENIX.API.CertificationInfo.ICertificationCustomerRequirementDetail.ChangedOn
            Get
                Return CType(Getter("ChangedOn"), Date)
            End Get
        End Property

        ''' <summary>
        ''' A Long read from the store and never set here. It is exposed for callers that compare it
        ''' across reads.
        ''' </summary>
        Public Overridable ReadOnly Property ConcurrencyId() As Long Implements CALNENIX.API.CertificationInfo.ICertificationCustomerRequirementDetail.ConcurrencyId
            Get
                Return CType(Getter("ConcurrencyId"), Long)
            End Get
        End Property

        ''' <summary>
        ''' Kept under its own key, apart from CECredits. Neither value is computed from the other
        ''' in this class.
        ''' </summary>
        Public Overridable Property CEEarned() As Decimal Implements CALNENIX.API.CertificationInfo.ICertificationCustomerRequirementDetail.CEEarned
            Get
                Return CType(Getter("CEEarned"), Decimal)
            End Get
            Set(ByVal Value As Decimal)
                Setter("CEEarned", Value)
            End Set
        End Property

        ''' <summary>
        ''' Unlike the keyed properties, this returns the Friend field _OptionType directly. That
        ''' field has no initializer, so it is Nothing until assembly code sets it. OptionType has
        ''' no String companion and is absent from the PropertyDescriptors ordering list.
        ''' </summary>
        Public Overridable ReadOnly Property OptionType() As ICode Implements CALNENIX.API.CertificationInfo.ICertificationCustomerRequirementDetail.OptionType
            Get
                Return _OptionType
            End Get
        End Property

        ''' <summary>
        ''' Casts the object stored under this key to the interface. CType passes Nothing through as
        ''' Nothing but throws InvalidCastException if the object does not implement
        ''' ICertificationRequirementDetail. This class never assigns the key.
        ''' </summary>
        Public Overridable ReadOnly Property CRTRequirementDetailInfo() As CALNENIX.API.CertificationInfo.ICertificationRequirementDetail Implements CALNENIX.API.CertificationInfo.ICertificationCustomerRequirementDetail.CRTRequirementDetailInfo
            Get
                Return CType(Getter("CRTRequirementDetailInfo"), CALNENIX.API.CertificationInfo.ICertificationRequirementDetail)
            End Get
        End Property

        ''' <summary>
        ''' The same cast pattern for the order line object. It is read-only, so changing
        ''' OrderNumber or OrderLineNumber here does not update it within this class.
        ''' </summary>
        Public Overridable ReadOnly Property OrderDetailInfo() As CALNENIX.API.OrderInfo.IOrderDetail Implements CALNENIX.API.CertificationInfo.ICertificationCustomerRequirementDetail.OrderDetailInfo
            Get
                Return CType(Getter("OrderDetailInfo"), CALNENIX.API.OrderInfo.IOrderDetail)
            End Get
        End Property

        ''' <summary>
        ''' Read from the TrnCusTranscriptInfo key, not from TranscriptCustomerTranscriptId, so the
        ''' two can differ if the store holds different values.
        ''' </summary>
        Public Overridable ReadOnly Property TrnCusTranscriptInfo() As CALNENIX.API.TranscriptInfo.ITranscriptCustomerTranscript Implements CALNENIX.API.CertificationInfo.ICertificationCustomerRequirementDetail.TrnCusTranscriptInfo
            Get
                Return CType(Getter("TrnCusTranscriptInfo"), CALNENIX.API.TranscriptInfo.ITranscriptCustomerTranscript)
            End Get
        End Property

        ''' <summary>
        ''' Uses the same interface type as ProgramInfo but a separate key, so the two can hold
        ''' different objects.
        ''' </summary>
        Public Overridable ReadOnly Property TRNProgramInfo() As CALNENIX.API.TranscriptInfo.ITranscriptProgram Implements CALNENIX.API.CertificationInfo.ICertificationCustomerRequirementDetail.TRNProgramInfo
            Get
                Return CType(Getter("TRNProgramInfo"), CALNENIX.API.TranscriptInfo.ITranscriptProgram)
            End Get
        End Property

        ''' <summary>
        ''' A plain course string. CourseInfo is a separate read-only key that is never derived from
        ''' it here.
        ''' </summary>
        Public Overridable Property CourseCode() As String Implements CALNENIX.API.CertificationInfo.ICertificationCustomerRequirementDetail.CourseCode
            Get
                Return CType(Getter("CourseCode"), String)
            End Get
            Set(ByVal Value As String)
                Setter("CourseCode", Value)
            End Set
        End Property

        ''' <summary>
        ''' A plain exam string, paired with the read-only ExamInfo key.
        ''' </summary>
        Public Overridable Property ExamCode() As String Implements CALNENIX.API.CertificationInfo.ICertificationCustomerRequirementDetail.ExamCode
            Get
                Return CType(Getter("ExamCode"), String)
            End Get
            Set(ByVal Value As String)
                Setter("ExamCode", Value)
            End Set
        End Property

        ''' <summary>
        ''' Returns the field, not the store, so it is not tied to ProgramId or TRNProgramInfo, and
        ''' changing either leaves this text as it was.
        ''' </summary>
        Public Overridable ReadOnly Property TranscriptProgramTitle() As String Implements CALNENIX.API.CertificationInfo.ICertificationCustomerRequirementDetail.TranscriptProgramTitle
            Get
                Return _TranscriptProgramTitle
            End Get
        End Property

        ''' <summary>
        ''' A string key. ProgramInfo and TRNProgramInfo are separate keys that are never refreshed
        ''' from this value.
        ''' </summary>
        Public Overridable Property ProgramId() As String Implements CALNENIX.API.CertificationInfo.ICertificationCustomerRequirementDetail.ProgramId
            Get
                Return CType(Getter("ProgramId"), String)
            End Get
            Set(ByVal Value As String)
                Setter("ProgramId", Value)
            End Set
        End Property

        ''' <summary>
        ''' Casts the stored course object. It yields Nothing when the store holds Nothing.
        ''' </summary>
        Public Overridable ReadOnly Property CourseInfo() As CALNENIX.API.TranscriptInfo.ITranscriptCourse Implements CALNENIX.API.CertificationInfo.ICertificationCustomerRequirementDetail.CourseInfo
            Get
                Return CType(Getter("CourseInfo"), CALNENIX.API.TranscriptInfo.ITranscriptCourse)
            End Get
        End Property

        ''' <summary>
        ''' Casts the stored exam object. It throws InvalidCastException if the stored object is of
        ''' another type.
        ''' </summary>
        Public Overridable ReadOnly Property ExamInfo() As CALNENIX.API.TranscriptInfo.ITranscriptExam Implements CALNENIX.API.CertificationInfo.ICertificationCustomerRequirementDetail.ExamInfo
            Get
                Return CType(Getter("ExamInfo"), CALNENIX.API.TranscriptInfo.ITranscriptExam)
            End Get
        End Property
        ''' <summary>
        ''' Read-only and read from the ProgramInfo key, not from TRNProgramInfo.
        ''' </summary>
        Public Overridable ReadOnly Property ProgramInfo() As CALNENIX.API.TranscriptInfo.ITranscriptProgram Implements CALNENIX.API.CertificationInfo.ICertificationCustomerRequirementDetail.ProgramInfo
            Get
                Return CType(Getter("ProgramInfo"), CALNENIX.API.TranscriptInfo.ITranscriptProgram)
            End Get
        End Property

        ''' <summary>
        ''' The product object is read from its own key. ProductId and ProductCode are not used to
        ''' look it up here.
        ''' </summary>
        Public Overridable ReadOnly Property ProductInfo() As CALNENIX.API.ProductInfo.IProduct Implements CALNENIX.API.CertificationInfo.ICertificationCustomerRequirementDetail.ProductInfo
            Get
                Return CType(Getter("ProductInfo"), CALNENIX.API.ProductInfo.IProduct)
            End Get
        End Property

        ''' <summary>
        ''' The customer object is read from its own key, not looked up from MasterCustomerId and
        ''' SubCustomerId.
        ''' </summary>
        Public Overridable ReadOnly Property CustomerInfo() As CALNENIX.API.CustomerInfo.ICustomer Implements CALNENIX.API.CertificationInfo.ICertificationCustomerRequirementDetail.CustomerInfo
            Get
                Return CType(Getter("CustomerInfo"), CALNENIX.API.CustomerInfo.ICustomer)
            End Get
        End Property

        ''' <summary>
        ''' Returns the Friend field, so the label is not recomputed when CustomerInfo or the
        ''' customer IDs change.
        ''' </summary>
        Public Overridable ReadOnly Property CustomerLabelName() As String Implements CALNENIX.API.CertificationInfo.ICertificationCustomerRequirementDetail.CustomerLabelName
            Get
                Return _CustomerLabelName
            End Get
        End Property

        ''' <summary>
        ''' DateTime is the same type as Date in Visual Basic, so this behaves like the other date
        ''' properties.
        ''' </summary>
        Public Overridable Property ApplicationDate() As DateTime Implements CALNENIX.API.CertificationInfo.ICertificationCustomerRequirementDetail.ApplicationDate
            Get
                Return CType(Getter("ApplicationDate"), DateTime)
            End Get
            Set(ByVal value As DateTime)
                Setter("ApplicationDate", value)
            End Set
        End Property

        ''' <summary>
        ''' Another ICode under its own key, paired with CourseTypeCodeString.
        ''' </summary>
        Public Overridable Property CourseTypeCode() As ICode Implements CALNENIX.API.CertificationInfo.ICertificationCustomerRequirementDetail.CourseTypeCode
            Get
                Return CType(Getter("CourseTypeCode"), ICode)
            End Get
            Set(ByVal Value As ICode)
                Setter("CourseTypeCode", Value)
            End Set
        End Property

        ''' <summary>
        ''' The setter resolves text through the current CourseTypeCode, so a code must already be
        ''' present.
        ''' </summary>
        Public Property CourseTypeCodeString() As String Implements CALNENIX.API.CertificationInfo.ICertificationCustomerRequirementDetail.CourseTypeCodeString
            Get
                Return CStr(Getter("CourseTypeCode", True))
            End Get
            Set(ByVal Value As String)
                CourseTypeCode = CourseTypeCode.List(Value).ToCodeObject
            End Set
        End Property

        ''' <summary>
        ''' Holds a code even though the name suggests an entity, and it follows the same ICode
        ''' pattern as the others.
        ''' </summary>
        Public Overridable Property PreviousCertification() As ICode Implements CALNENIX.API.CertificationInfo.ICertificationCustomerRequirementDetail.PreviousCertification
            Get
                Return CType(Getter("PreviousCertification"), ICode)
            End Get
            Set(ByVal Value As ICode)
                Setter("PreviousCertification", Value)
            End Set
        End Property

        ''' <summary>
        ''' The text setter goes through the PreviousCertification property, so any override of that
        ''' setter also applies.
        ''' </summary>
        Public Property PreviousCertificationString() As String Implements CALNENIX.API.CertificationInfo.ICertificationCustomerRequirementDetail.PreviousCertificationString
            Get
                Return CStr(Getter("PreviousCertification", True))
            End Get
            Set(ByVal Value As String)
                PreviousCertification = PreviousCertification.List(Value).ToCodeObject
            End Set
        End Property

        ''' <summary>
        ''' Converting Nothing to Boolean gives False, so if Getter returns Nothing, an unset flag
        ''' reads as False. This class never acts on the flag itself.
        ''' </summary>
        Public Overridable Property AddToTranscriptFlag() As Boolean Implements CALNENIX.API.CertificationInfo.ICertificationCustomerRequirementDetail.AddToTranscriptFlag
            Get
                Return CType(Getter("AddToTranscriptFlag"), Boolean)
            End Get
            Set(ByVal Value As Boolean)
                Setter("AddToTranscriptFlag", Value)
            End Set
        End Property

        ''' <summary>
        ''' Returns the Friend field, which starts empty and is separate from both the Description
        ''' key and CRTRequirementDetailInfo.
        ''' </summary>
        Public Overridable ReadOnly Property CertificationRequirementDetailDescription() As String Implements CALNENIX.API.CertificationInfo.ICertificationCustomerRequirementDetail.CertificationRequirementDetailDescription
            Get
                Return _CertificationRequirementDetailDescription
            End Get
        End Property
#End Region


#Region " PropertyDescriptors "

        ''' <summary>
        ''' Shared, so it needs no instance. It asks Global.App for the concrete API type mapped to
        ''' the interface, then gets that type's properties from TypeCache, filtered by the
        ''' attribute array.
        ''' </summary>
        Public Shared Function PropertyDescriptors() As ComponentModel.PropertyDescriptorCollection

            ' The array holds a single BindableAttribute(True) and is passed as the filter for the
            ' property lookup.
            Dim attributes() As Attribute = {New ComponentModel.BindableAttribute(True)}

            ' Sort with a name array returns a new collection whose listed names come first in
            ' this order, for example OrganizationId and then OrganizationUnitId. Any returned
            ' property not named here, such as the String companions, OptionType or the Info
            ' references, follows after them. Renaming a property without updating this list moves
            ' it out of its slot.
            Return [Global].App.TypeCache.GetProperties([Global].App.GetAPITypeForInterface(GetType(CALNENIX.API.CertificationInfo.ICertificationCustomerRequirementDetail)), attributes).Sort(New String() { _
                "OrganizationId", _
                "OrganizationUnitId", _
                "CertificationCode", _
                "RequirementId", _
                "OptionNumber", _
                "MasterCustomerId", _
                "SubCustomerId", _
                "RegistrationDate", _
                "RequirementTypeCode", _
                "ProductId", _
                "ParentProduct", _
                "ProductCode", _
                "Subsystem", _
                "GradeCode", _
                "Description", _
                "CECreditTypeCode", _
                "CECredits", _
                "CECreditDate", _
                "OrderNumber", _
                "OrderLineNumber", _
                "OrderDate", _
                "CompletedFlag", _
                "CompletedDate", _
                "AcceptedFlag", _
                "TranscriptCustomerTranscriptId", _
                "UploadBatchId", _
                "AddedBy", _
                "AddedOn", _
                "ChangedBy", _
                "ChangedOn", _
                "ConcurrencyId", _
                "CEEarned", _
                "CourseCode", _
                "ExamCode", _
                "ProgramId", _
                "ApplicationDate", _
                "CourseTypeCode", _
                "PreviousCertification", _
                "AddToTranscriptFlag"})

        End Function

#End Region

    End Class

End Namespace
