' Wraps one product education record as a business object, exposing typed properties over
' BusinessObject's name-keyed Getter and Setter storage: identifiers, sponsor and proctor customer
' numbers, code values, flags, dates and audit stamps. Each code field has an ICode property plus
' a String twin; the twin reads the text form through Getter(name, True) and writes by resolving
' the text into a code object, then assigning it through the ICode property. Related objects such
' as Product, the customers, Program, Course, Exam and EducationCEs are read-only lookups by name
' through Getter. Validation flags and two display strings live in Friend fields instead of the
' Getter store. The shared PropertyDescriptors function supplies bindable property descriptors in
' a fixed order.
Imports System.ComponentModel
Imports CALNENIX.API.Core

Namespace ProductInfo
''' <summary>
''' Business Object Class
''' </summary>
''' <remarks></remarks>
<Serializable()>
<System.ComponentModel.Description("Product Education")>
Public Class ProductEducation
    Inherits BusinessObject
    Implements CALNENIX.API.ProductInfo.IProductEducation

#Region "Business Object Fields - Foreign Key Properties"
#End Region

#Region "Business Object Fields - Scalar Properties"
    ''' <summary>
    ''' Kept in a plain Friend field rather than the Getter store, so only code in this assembly can
    ''' assign it; starting at String.Empty means ProductDescription returns an empty string, not
    ''' Nothing, until it is set.
    ''' </summary>
    Friend _ProductDescription As String = String.Empty
    ''' <summary>
    ''' Like _ProductDescription, this lives outside the Getter store and defaults to String.Empty,
    ''' and only code in this assembly can assign it; MeetingProductLocationCity just returns it.
    ''' </summary>
    Friend _MeetingProductLocationCity As String = String.Empty
#End Region

#Region " Business Object Fields - Object Properties"

#End Region

#Region "   Constructors and Object Initialization   "

    ''' <summary>
    ''' Constructor, used when a new BO is created.
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub New()
    End Sub

    ''' <summary>
    ''' Constructor used when a new BO is created inside of a BO Collection.
    ''' </summary>
    ''' <param name="Container"></param>
    ''' <remarks></remarks>
    Public Sub New(ByVal Container As IBusinessObjectCollection)
        ' Passing Nothing as the row gives the base class a container but no data row, the case
        ' for a fresh object added to a collection rather than one loaded from a DataTable.
        MyBase.New(Container, Nothing)
    End Sub

    ''' <summary>
    ''' Constructor used by derived classes to construct from a row of a DataTable.
    ''' </summary>
    ''' <param name="Container">The BO Collection containing the BO</param>
    ''' <param name="Row">The row of the datatable containing the BO data</param>
    ''' <remarks></remarks>
    Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As DataRow)
        ' All field values reach this object through the base class from Row; this class adds
        ' nothing to the row handling.
        MyBase.New(Container, Row)
    End Sub

    ''' <summary>
    ''' Constructor used by derived classes to construct from the default constructor.
    ''' </summary>
    ''' <param name="Schema">The BO Schema</param>
    ''' <remarks></remarks>
    Public Sub New(ByVal Schema As ISchema)
        ' Hands the schema straight to the base constructor, which therefore decides which field
        ' names Getter and Setter accept.
        MyBase.New(Schema)
    End Sub

    ''' <summary>
    ''' Constructor used by Runtime XML Serialization.
    ''' </summary>
    ''' <param name="info">Runtime Serialization Info</param>
    ''' <param name="context">Runtime Serialization Context</param>
    ''' <remarks></remarks>
    Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo,
       ByVal context As System.Runtime.Serialization.StreamingContext)
        ' Paired with the Serializable attribute, this lets runtime serialization rebuild the
        ' object, with the base class restoring its state from info.
        MyBase.New(info, context)
    End Sub

#End Region

#Region "  BO Collection Accessor "
    ''' <summary>
    ''' Casting of ContainerType for the generic IContainerize functions.
    ''' </summary>
    ''' <value>Type</value>
    ''' <returns>Type</returns>
    ''' <remarks></remarks>
    Public Overrides ReadOnly Property ContainerType() As System.Type
        Get
            ' Tells the generic container code that objects of this type are held in a
            ' ProductEducationList.
            Return GetType(ProductEducationList)
        End Get
    End Property
#End Region

#Region "Scalar Property Accessors"

    ''' <summary>
    ''' 'ProductId' Accessor
    ''' </summary>
    ''' <remarks></remarks>
    Public Overridable Property ProductId() As Int64 Implements CALNENIX.API.ProductInfo.IProductEducation.ProductId
        Get
            ' If Getter returns Nothing, CType gives 0 for Int64, so an unset ProductId reads as
            ' 0.
            Return CType(Getter("ProductId"), Int64)
        End Get
        Set(ByVal Value As Int64)
            ' Each setter forwards the value under the same name its getter reads, so the two
            ' names must stay spelled alike or a written value will never be read back.
            Setter("ProductId", Value)
        End Set
    End Property

    ''' <summary>
    ''' 'OrganizationId' Accessor
    ''' </summary>
    ''' <remarks></remarks>
    Public Overridable Property OrganizationId() As String Implements CALNENIX.API.ProductInfo.IProductEducation.OrganizationId
        Get
            ' A String cast of Nothing stays Nothing, so an unset OrganizationId comes back as
            ' Nothing, not as an empty string.
            Return CType(Getter("OrganizationId"), String)
        End Get
        Set(ByVal Value As String)
            Setter("OrganizationId", Value)
        End Set
    End Property

    ''' <summary>
    ''' 'OrganizationUnitId' Accessor
    ''' </summary>
    ''' <remarks></remarks>
    Public Overridable Property OrganizationUnitId() As String Implements CALNENIX.API.ProductInfo.IProductEducation.OrganizationUnitId
        Get
            Return CType(Getter("OrganizationUnitId"), String)
        End Get
        Set(ByVal Value As String)
            Setter("OrganizationUnitId", Value)
        End Set
    End Property

    ''' <summary>
    ''' 'ActivityTypeCode' Accessor
    ''' </summary>
    ''' <remarks></remarks>
    Public Overridable Property [ActivityTypeCode]() As ICode Implements CALNENIX.API.ProductInfo.IProductEducation.ActivityTypeCode
        Get
            ' Returns the code as an object; ActivityTypeCodeString reads the same field name and
            ' asks Getter for its text form.
            Return CType(Getter("ActivityTypeCode"), ICode)
        End Get
        Set(ByVal Value As ICode)
            Setter("ActivityTypeCode", Value)
        End Set
    End Property


    ''' <summary>
    ''' Not Overridable, unlike the ICode property, and has no XML doc; the interface exposes both
    ''' forms of the same stored code.
    ''' </summary>
    Public Property [ActivityTypeCodeString]() As String Implements CALNENIX.API.ProductInfo.IProductEducation.ActivityTypeCodeString

        Get
            ' The second Getter argument True selects a String result for the same stored field;
            ' the String twins for ContentTypeCode, PassingGradeCode, ExamTypeCode and
            ' TranscriptLinkMethodCode all follow this pattern.
            Return CType(Getter("ActivityTypeCode", True), String)
        End Get
        Set(ByVal Value As String)
            ' ActivityTypeCode here is the current ICode value, so List is reached through it and
            ' that value must not be Nothing; the matching entry is turned into a code object and
            ' stored through the Overridable ICode setter, so a derived override of
            ' ActivityTypeCode still takes part.
            Me.ActivityTypeCode = ActivityTypeCode.List(Value).ToCodeObject()
        End Set
    End Property

    ''' <summary>
    ''' 'ContentTypeCode' Accessor
    ''' </summary>
    ''' <remarks></remarks>
    Public Overridable Property [ContentTypeCode]() As ICode Implements CALNENIX.API.ProductInfo.IProductEducation.ContentTypeCode
        Get
            Return CType(Getter("ContentTypeCode"), ICode)
        End Get
        Set(ByVal Value As ICode)
            Setter("ContentTypeCode", Value)
        End Set
    End Property


    Public Property [ContentTypeCodeString]() As String Implements CALNENIX.API.ProductInfo.IProductEducation.ContentTypeCodeString

        Get
            Return CType(Getter("ContentTypeCode", True), String)
        End Get
        Set(ByVal Value As String)
            ' Same resolution as for ActivityTypeCodeString: the current ContentTypeCode value
            ' provides List, so it must already be set before a string can be assigned.
            Me.ContentTypeCode = ContentTypeCode.List(Value).ToCodeObject()
        End Set
    End Property

    ''' <summary>
    ''' 'PassingGradeCode' Accessor
    ''' </summary>
    ''' <remarks></remarks>
    Public Overridable Property [PassingGradeCode]() As ICode Implements CALNENIX.API.ProductInfo.IProductEducation.PassingGradeCode
        Get
            Return CType(Getter("PassingGradeCode"), ICode)
        End Get
        Set(ByVal Value As ICode)
            Setter("PassingGradeCode", Value)
        End Set
    End Property


    Public Property [PassingGradeCodeString]() As String Implements CALNENIX.API.ProductInfo.IProductEducation.PassingGradeCodeString

        Get
            Return CType(Getter("PassingGradeCode", True), String)
        End Get
        Set(ByVal Value As String)
            ' Resolves the text through the current PassingGradeCode value's List, then stores the
            ' result through the ICode setter, so Setter receives an ICode and never the raw
            ' string.
            Me.PassingGradeCode = PassingGradeCode.List(Value).ToCodeObject()
        End Set
    End Property

    ''' <summary>
    ''' 'ExamTypeCode' Accessor
    ''' </summary>
    ''' <remarks></remarks>
    Public Overridable Property [ExamTypeCode]() As ICode Implements CALNENIX.API.ProductInfo.IProductEducation.ExamTypeCode
        Get
            Return CType(Getter("ExamTypeCode"), ICode)
        End Get
        Set(ByVal Value As ICode)
            Setter("ExamTypeCode", Value)
        End Set
    End Property


    Public Property [ExamTypeCodeString]() As String Implements CALNENIX.API.ProductInfo.IProductEducation.ExamTypeCodeString

        Get
            Return CType(Getter("ExamTypeCode", True), String)
        End Get
        Set(ByVal Value As String)
            ' Needs a non-Nothing ExamTypeCode before assignment, since List is called on the
            ' current value.
            Me.ExamTypeCode = ExamTypeCode.List(Value).ToCodeObject()
        End Set
    End Property

    ''' <summary>
    ''' 'SponsorMasterCustomer' Accessor
    ''' </summary>
    ''' <remarks></remarks>
    Public Overridable Property SponsorMasterCustomer() As String Implements CALNENIX.API.ProductInfo.IProductEducation.SponsorMasterCustomer
        Get
            Return CType(Getter("SponsorMasterCustomer"), String)
        End Get
        Set(ByVal Value As String)
            Setter("SponsorMasterCustomer", Value)
        End Set
    End Property

    ''' <summary>
    ''' 'SponsorSubCustomer' Accessor
    ''' </summary>
    ''' <remarks></remarks>
    Public Overridable Property SponsorSubCustomer() As Int32 Implements CALNENIX.API.ProductInfo.IProductEducation.SponsorSubCustomer
        Get
            ' The sub-customer number is an Int32 while the master customer is a String; an unset
            ' value casts to 0.
            Return CType(Getter("SponsorSubCustomer"), Int32)
        End Get
        Set(ByVal Value As Int32)
            Setter("SponsorSubCustomer", Value)
        End Set
    End Property

    ''' <summary>
    ''' 'JointSponsorMasterCustomer' Accessor
    ''' </summary>
    ''' <remarks></remarks>
    Public Overridable Property JointSponsorMasterCustomer() As String Implements CALNENIX.API.ProductInfo.IProductEducation.JointSponsorMasterCustomer
        Get
            Return CType(Getter("JointSponsorMasterCustomer"), String)
        End Get
        Set(ByVal Value As String)
            Setter("JointSponsorMasterCustomer", Value)
        End Set
    End Property

    ''' <summary>
    ''' 'JointSponsorSubCustomer' Accessor
    ''' </summary>
    ''' <remarks></remarks>
    Public Overridable Property JointSponsorSubCustomer() As Int32 Implements CALNENIX.API.ProductInfo.IProductEducation.JointSponsorSubCustomer
        Get
            Return CType(Getter("JointSponsorSubCustomer"), Int32)
        End Get
        Set(ByVal Value As Int32)
            Setter("JointSponsorSubCustomer", Value)
        End Set
    End Property

    ''' <summary>
    ''' 'ValidUntilDate' Accessor
    ''' </summary>
    ''' <remarks></remarks>
    Public Overridable Property ValidUntilDate() As DateTime Implements CALNENIX.API.ProductInfo.IProductEducation.ValidUntilDate
        Get
            ' A DateTime cast of Nothing gives DateTime.MinValue, so an unset ValidUntilDate reads
            ' as that value, not as an empty date.
            Return CType(Getter("ValidUntilDate"), DateTime)
        End Get
        Set(ByVal Value As DateTime)
            Setter("ValidUntilDate", Value)
        End Set
    End Property

    ''' <summary>
    ''' 'GenerateExamIdFlag' Accessor
    ''' </summary>
    ''' <remarks></remarks>
    Public Overridable Property GenerateExamIdFlag() As Boolean Implements CALNENIX.API.ProductInfo.IProductEducation.GenerateExamIdFlag
        Get
            ' An unset flag casts to False.
            Return CType(Getter("GenerateExamIdFlag"), Boolean)
        End Get
        Set(ByVal Value As Boolean)
            Setter("GenerateExamIdFlag", Value)
        End Set
    End Property

    ''' <summary>
    ''' 'GeneratePasswordFlag' Accessor
    ''' </summary>
    ''' <remarks></remarks>
    Public Overridable Property GeneratePasswordFlag() As Boolean Implements CALNENIX.API.ProductInfo.IProductEducation.GeneratePasswordFlag
        Get
            Return CType(Getter("GeneratePasswordFlag"), Boolean)
        End Get
        Set(ByVal Value As Boolean)
            Setter("GeneratePasswordFlag", Value)
        End Set
    End Property

    ''' <summary>
    ''' 'ProctorMasterCustomer' Accessor
    ''' </summary>
    ''' <remarks></remarks>
    Public Overridable Property ProctorMasterCustomer() As String Implements CALNENIX.API.ProductInfo.IProductEducation.ProctorMasterCustomer
        Get
            Return CType(Getter("ProctorMasterCustomer"), String)
        End Get
        Set(ByVal Value As String)
            Setter("ProctorMasterCustomer", Value)
        End Set
    End Property

    ''' <summary>
    ''' 'ProctorSubCustomer' Accessor
    ''' </summary>
    ''' <remarks></remarks>
    Public Overridable Property ProctorSubCustomer() As Int32 Implements CALNENIX.API.ProductInfo.IProductEducation.ProctorSubCustomer
        Get
            Return CType(Getter("ProctorSubCustomer"), Int32)
        End Get
        Set(ByVal Value As Int32)
            Setter("ProctorSubCustomer", Value)
        End Set
    End Property

    ''' <summary>
    ''' 'AddedBy' Accessor
    ''' </summary>
    ''' <remarks></remarks>
    Public Overridable ReadOnly Property AddedBy() As String Implements CALNENIX.API.ProductInfo.IProductEducation.AddedBy
        Get
            ' The audit properties AddedBy, AddedOn, ChangedBy and ChangedOn expose no setter, so
            ' callers cannot change them through this class.
            Return CType(Getter("AddedBy"), String)
        End Get
    End Property

    ''' <summary>
    ''' 'AddedOn' Accessor
    ''' </summary>
    ''' <remarks></remarks>
    Public Overridable ReadOnly Property AddedOn() As DateTime Implements CALNENIX.API.ProductInfo.IProductEducation.AddedOn
        Get
            Return CType(Getter("AddedOn"), DateTime)
        End Get
    End Property

    ''' <summary>
    ''' 'ChangedBy' Accessor
    ''' </summary>
    ''' <remarks></remarks>
    Public Overridable ReadOnly Property ChangedBy() As String Implements CALNENIX.API.ProductInfo.IProductEducation.ChangedBy
        Get
            Return CType(Getter("ChangedBy"), String)
        End Get
    End Property

    ''' <summary>
    ''' 'ChangedOn' Accessor
    ''' </summary>
    ''' <remarks></remarks>
    Public Overridable ReadOnly Property ChangedOn() As DateTime Implements CALNENIX.API.ProductInfo.IProductEducation.ChangedOn
        Get
            Return CType(Getter("ChangedOn"), DateTime)
        End Get
    End Property

    ''' <summary>
    ''' 'ConcurrencyId' Accessor
    ''' </summary>
    ''' <remarks></remarks>
    Public Overridable ReadOnly Property ConcurrencyId() As Int64 Implements CALNENIX.API.ProductInfo.IProductEducation.ConcurrencyId
        Get
            ' Read-only here, so callers can read the concurrency value but cannot assign it
            ' through this class.
            Return CType(Getter("ConcurrencyId"), Int64)
        End Get
    End Property

#End Region

#Region "Object Property Accessors"

    ''' <summary>
    ''' EducationCEs Parameter Accessor.
    ''' </summary>
    ''' <remarks></remarks>
    ''' <value>ProductInfo.ProductEducationCEs</value>
    ''' <returns>ProductInfo.ProductEducationCEs</returns>
    Public Overridable ReadOnly Property EducationCEs() As CALNENIX.API.ProductInfo.IProductEducationCEs Implements CALNENIX.API.ProductInfo.IProductEducation.EducationCEs
        Get
            ' Returns the child collection object held under EducationCEs; with no setter, callers
            ' can work with the collection but cannot replace it.
            Return CType(Getter("EducationCEs"), CALNENIX.API.ProductInfo.IProductEducationCEs)
        End Get

    End Property

    ''' <summary>
    ''' Product Parameter Accessor.
    ''' </summary>
    ''' <remarks></remarks>
    ''' <value>ProductInfo.Product</value>
    ''' <returns>ProductInfo.Product</returns>
    Public Overridable ReadOnly Property Product() As CALNENIX.API.ProductInfo.IProduct Implements CALNENIX.API.ProductInfo.IProductEducation.Product
        Get
            ' The parent product comes from Getter by name, like the other related objects below,
            ' and cannot be reassigned through this class.
            Return CType(Getter("Product"), CALNENIX.API.ProductInfo.IProduct)
        End Get

    End Property

    ''' <summary>
    ''' Defaults to False. Unlike the other validation flags, it also has a public setter.
    ''' </summary>
    Friend _IsProgramIdValidated As Boolean

    ''' <summary>
    ''' Backed by its own field, not by Getter, so setting it does not go through Setter, and the
    ''' name does not appear in the PropertyDescriptors sort order.
    ''' </summary>
    Public Overridable Property IsProgramIdValidated As Boolean Implements CALNENIX.API.ProductInfo.IProductEducation.IsProgramIdValidated
        Get
            Return Me._IsProgramIdValidated
        End Get
        Set(value As Boolean)
            Me._IsProgramIdValidated = value
        End Set
    End Property

    ''' <summary>
    ''' Defaults to False; only code in this assembly can change it, since the public
    ''' IsProgramIdValid has no setter.
    ''' </summary>
    Friend _IsProgramIdValid As Boolean

    Public Overridable ReadOnly Property IsProgramIdValid As Boolean Implements CALNENIX.API.ProductInfo.IProductEducation.IsProgramIdValid
        Get
            Return Me._IsProgramIdValid
        End Get
    End Property

    ''' <summary>
    ''' Defaults to False, and like _IsProgramIdValid it can only be set from within this assembly.
    ''' </summary>
    Friend _IsExamValid As Boolean

    ''' <summary>
    ''' Exam is a transcript object looked up by name, not built from ExamCode in this class; any
    ''' link between the two happens wherever Getter gets its data.
    ''' </summary>
    Public Overridable ReadOnly Property [Exam]() As CALNENIX.API.TranscriptInfo.ITranscriptExam Implements CALNENIX.API.ProductInfo.IProductEducation.Exam
        Get
            Return CType(Me.Getter("Exam"), CALNENIX.API.TranscriptInfo.ITranscriptExam)
        End Get
    End Property

    ''' <summary>
    ''' Reports _IsExamValid as it stands, without checking Exam or ExamCode itself.
    ''' </summary>
    Public Overridable ReadOnly Property IsExamValid As Boolean Implements CALNENIX.API.ProductInfo.IProductEducation.IsExamValid
        Get
            Return Me._IsExamValid
        End Get
    End Property

    ''' <summary>
    ''' Resolves the customer object by name; JointSponsorMasterCustomer and JointSponsorSubCustomer
    ''' hold the matching number fields but are not read here.
    ''' </summary>
    Public Overridable ReadOnly Property JointSponsorCustomer As CALNENIX.API.CustomerInfo.ICustomer Implements CALNENIX.API.ProductInfo.IProductEducation.JointSponsorCustomer
        Get
            Return CType(Me.Getter("JointSponsorCustomer"), CALNENIX.API.CustomerInfo.ICustomer)
        End Get
    End Property

    ''' <summary>
    ''' The proctor customer object comes from Getter by name; ProctorMasterCustomer and
    ''' ProctorSubCustomer hold the number fields.
    ''' </summary>
    Public Overridable ReadOnly Property ProctorCustomer As CALNENIX.API.CustomerInfo.ICustomer Implements CALNENIX.API.ProductInfo.IProductEducation.ProctorCustomer
        Get
            Return CType(Me.Getter("ProctorCustomer"), CALNENIX.API.CustomerInfo.ICustomer)
        End Get
    End Property

    ''' <summary>
    ''' The sponsor customer object comes from Getter by name; SponsorMasterCustomer and
    ''' SponsorSubCustomer hold the number fields.
    ''' </summary>
    Public Overridable ReadOnly Property SponsorCustomer As CALNENIX.API.CustomerInfo.ICustomer Implements CALNENIX.API.ProductInfo.IProductEducation.SponsorCustomer
        Get
            Return CType(Me.Getter("SponsorCustomer"), CALNENIX.API.CustomerInfo.ICustomer)
        End Get
    End Property

    ''' <summary>
    ''' Read-only transcript program lookup; ProgramId is the writable field beside it.
    ''' </summary>
    Public Overridable ReadOnly Property Program As CALNENIX.API.TranscriptInfo.ITranscriptProgram Implements CALNENIX.API.ProductInfo.IProductEducation.Program
        Get
            Return CType(Me.Getter("Program"), CALNENIX.API.TranscriptInfo.ITranscriptProgram)
        End Get
    End Property

    ''' <summary>
    ''' Defaults to False; as with the other validation flags, only code in this assembly can set
    ''' it.
    ''' </summary>
    Friend _IsCourseValid As Boolean

    ''' <summary>
    ''' Reports _IsCourseValid without checking Course or CourseCode itself.
    ''' </summary>
    Public Overridable ReadOnly Property IsCourseValid As Boolean Implements CALNENIX.API.ProductInfo.IProductEducation.IsCourseValid
        Get
            Return Me._IsCourseValid
        End Get
    End Property

    ''' <summary>
    ''' Read-only transcript course lookup; CourseCode is the writable field beside it.
    ''' </summary>
    Public Overridable ReadOnly Property Course As CALNENIX.API.TranscriptInfo.ITranscriptCourse Implements CALNENIX.API.ProductInfo.IProductEducation.Course
        Get
            Return CType(Me.Getter("Course"), CALNENIX.API.TranscriptInfo.ITranscriptCourse)
        End Get
    End Property

    ''' <summary>
    ''' Stored through Setter, but changing it leaves _IsProgramIdValidated and _IsProgramIdValid as
    ''' they were.
    ''' </summary>
    Public Overridable Property [ProgramId]() As String Implements CALNENIX.API.ProductInfo.IProductEducation.ProgramId
        Get
            Return CType(Getter("ProgramId"), String)
        End Get
        Set(ByVal Value As String)
            Setter("ProgramId", Value)
        End Set
    End Property

    ''' <summary>
    ''' TranscriptLinkMethodCode follows the same ICode-plus-String pattern as the other code
    ''' fields.
    ''' </summary>
    Public Overridable Property [TranscriptLinkMethodCode]() As ICode Implements CALNENIX.API.ProductInfo.IProductEducation.TranscriptLinkMethodCode
        Get
            Return CType(Getter("TranscriptLinkMethodCode"), ICode)
        End Get
        Set(ByVal Value As ICode)
            Setter("TranscriptLinkMethodCode", Value)
        End Set
    End Property


    ''' <summary>
    ''' Not Overridable; reads the text form through Getter(name, True).
    ''' </summary>
    Public Property [TranscriptLinkMethodCodeString]() As String Implements CALNENIX.API.ProductInfo.IProductEducation.TranscriptLinkMethodCodeString

        Get
            Return CType(Getter("TranscriptLinkMethodCode", True), String)
        End Get
        Set(ByVal Value As String)
            ' The current TranscriptLinkMethodCode supplies List, so it must be set before a
            ' string can be assigned.
            Me.TranscriptLinkMethodCode = TranscriptLinkMethodCode.List(Value).ToCodeObject()
        End Set
    End Property

    ''' <summary>
    ''' Plain string field; setting it leaves _IsExamValid as it was.
    ''' </summary>
    Public Overridable Property [ExamCode]() As String Implements CALNENIX.API.ProductInfo.IProductEducation.ExamCode
        Get
            Return CType(Getter("ExamCode"), String)
        End Get
        Set(ByVal Value As String)
            Setter("ExamCode", Value)
        End Set
    End Property

    ''' <summary>
    ''' Plain string field; setting it leaves _IsCourseValid as it was.
    ''' </summary>
    Public Overridable Property [CourseCode]() As String Implements CALNENIX.API.ProductInfo.IProductEducation.CourseCode
        Get
            Return CType(Getter("CourseCode"), String)
        End Get
        Set(ByVal Value As String)
            Setter("CourseCode", Value)
        End Set
    End Property

    ''' <summary>
    ''' Returns the Friend field, not a Getter value, so it reads String.Empty until code in this
    ''' assembly assigns the field.
    ''' </summary>
    Public Overridable ReadOnly Property ProductDescription As String Implements CALNENIX.API.ProductInfo.IProductEducation.ProductDescription
        Get
            Return Me._ProductDescription
        End Get

    End Property

    Public Overridable ReadOnly Property MeetingProductLocationCity As String Implements CALNENIX.API.ProductInfo.IProductEducation.MeetingProductLocationCity
        Get
            ' The CType to String is a no-op on a field that is already a String.
            Return CType(Me._MeetingProductLocationCity, String)
        End Get
    End Property

#End Region

#Region "Metadata"
    ''' <summary>
    ''' This call is to Sort Properties in the desired order. VB.NET does not
    ''' allow sorting of properties on Partial classes.
    ''' The call has to be implemented on the base partial classes and cannot be
    ''' be overridden on the Inherited class.
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection

        ' Holds the filter passed to GetProperties, so only properties that pass the
        ' BindableAttribute(True) filter are returned.
        Dim Attributes As Attribute()
        Dim pdc As PropertyDescriptorCollection
        Dim SortOrder As String()

        ' Only properties that match this attribute filter are returned, so a new property must
        ' pass it to show up in bound views.
        Attributes = New Attribute() {New BindableAttribute(True)}

        ' PropertyDescriptorCollection.Sort puts these names first, in this order, and the
        ' remaining descriptors after them in the collection's default, usually alphabetical,
        ' order; for example EducationCEs is not listed, so it comes after CourseCode.
        SortOrder = New String() {"ProductId",
             "OrganizationId",
             "OrganizationUnitId",
             "ActivityTypeCode",
             "ContentTypeCode",
             "PassingGradeCode",
             "ExamTypeCode",
             "SponsorMasterCustomer",
             "SponsorSubCustomer",
             "JointSponsorMasterCustomer",
             "JointSponsorSubCustomer",
             "ValidUntilDate",
             "GenerateExamIdFlag",
             "GeneratePasswordFlag",
             "ProctorMasterCustomer",
             "ProctorSubCustomer",
             "AddedBy",
             "AddedOn",
             "ChangedBy",
             "ChangedOn",
             "ConcurrencyId",
             "ProgramId",
             "TranscriptLinkMethodCode",
             "ExamCode",
             "CourseCode"}

        ' Descriptors are looked up for the type App returns for the IProductEducation interface,
        ' not through GetType(ProductEducation), and are fetched through App.TypeCache.
        pdc = App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(CALNENIX.API.ProductInfo.IProductEducation)), Attributes)
        ' Sort returns a new sorted collection and leaves pdc as it was, so its result must be the
        ' value returned.
        Return pdc.Sort(SortOrder)

    End Function
#End Region

End Class
End Namespace
