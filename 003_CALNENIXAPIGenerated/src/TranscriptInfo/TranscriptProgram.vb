' Wraps one transcript program record as a bindable business object. Almost every property reads
' and writes its value through BusinessObject's Getter and Setter, keyed by a name string, and
' casts the result to the declared type. The code properties have string twins that resolve text
' through the current code's list. A few values live only in Friend fields rather than behind
' Getter. The service methods throw at this level, and the shared PropertyDescriptors method
' returns the bindable properties in the fixed order that the base class relies on.
Imports System.ComponentModel
Imports CALNENIX.API.Core
Imports CALNENIX.API.CustomerInfo
Imports CALNENIX.API.Interfaces
Imports CALNENIX.API.ProductInfo
Imports CALNENIX.API.TranscriptInfo

Namespace TranscriptInfo

  ''' <summary>
  ''' Serializable works together with the SerializationInfo constructor below. Description supplies
  ''' the display text that component-model tools read for this type.
  ''' </summary>
  <Serializable()>
  <Description("Transcript Program")>
  Public Class TranscriptProgram
    Inherits BusinessObject
    Implements ITranscriptProgram

    ''' <summary>
    ''' Kept in a field rather than behind Getter, so it never passes through Setter and is not one
    ''' of the names PropertyDescriptors orders. It starts as String.Empty, not Nothing.
    ''' </summary>
    Friend _UploadBatchId As String = String.Empty
  
    ''' <summary>
    ''' Only read through CECreditTypeCodeList. Nothing in this class assigns it, so it stays
    ''' Nothing unless code elsewhere in the assembly sets it through Friend access.
    ''' </summary>
    Friend _CECreditTypeCodeList As ICodeList
    ''' <summary>
    ''' Backs HasRequiredExams and defaults to False. Like the list field above, it can only be
    ''' changed from outside this class through Friend access.
    ''' </summary>
    Friend _HasRequiredExams As Boolean

#Region " Constructors "

    Public Sub New()
      ' Parameterless construction leaves all setup to BusinessObject.
      MyBase.New()
    End Sub

    Public Sub New(ByVal Container As IBusinessObjectCollection)
      ' Same as the two-argument overload with the row passed as Nothing, so the object belongs to
      ' a collection but has no source row.
      MyBase.New(Container, Nothing)
    End Sub

    Public Sub New(ByVal Container As IBusinessObjectCollection, Row As System.Data.DataRow)
      ' Hands both the owning collection and an existing DataRow to BusinessObject unchanged.
      MyBase.New(Container, Row)
    End Sub

    Public Sub New(ByVal Schema As ISchema)
      MyBase.New(Schema)
    End Sub

    Public Sub New(info As System.Runtime.Serialization.SerializationInfo, context As System.Runtime.Serialization.StreamingContext)
      ' Deserialization constructor that the Serializable attribute needs. Restoring state is left
      ' entirely to BusinessObject.
      MyBase.New(info, context)
    End Sub

#End Region

    Public Overrides ReadOnly Property ContainerType As Type
      Get
        ' Overrides the base member, so code holding only a BusinessObject learns that
        ' TranscriptPrograms is the matching collection type.
        Return GetType(TranscriptPrograms)
      End Get
    End Property

    Public Overridable Property OrganizationId As String Implements ITranscriptProgram.OrganizationId
      Get
        ' Each simple property follows this pattern: Getter fetches the value by name and CType
        ' converts it. For a String, a Nothing from Getter comes back as Nothing.
        Return CType(Getter("OrganizationId"), String)
      End Get
      Set(value As String)
        ' The name passed to Setter equals the property name and its entry in PropertyDescriptors.
        ' Renaming one of these three without the others breaks that match.
        Setter("OrganizationId", value)
      End Set
    End Property

    Public Overridable Property OrganizationUnitId As String Implements ITranscriptProgram.OrganizationUnitId
      Get
        Return CType(Getter("OrganizationUnitId"), String)
      End Get
      Set(value As String)
        Setter("OrganizationUnitId", value)
      End Set
    End Property

    Public Overridable Property ProgramTitle As String Implements ITranscriptProgram.ProgramTitle
      Get
        Return CType(Getter("ProgramTitle"), String)
      End Get
      Set(value As String)
        Setter("ProgramTitle", value)
      End Set
    End Property

    Public Overridable Property ActivityTypeCode As ICode Implements ITranscriptProgram.ActivityTypeCode
      Get
        ' Returns the ICode object itself. ActivityTypeCodeString gives its text form.
        Return CType(Getter("ActivityTypeCode"), ICode)
      End Get
      Set(value As ICode)
        Setter("ActivityTypeCode", value)
      End Set
    End Property

    Public Property ActivityTypeCodeString As String Implements ITranscriptProgram.ActivityTypeCodeString
      Get
        ' The extra True argument asks Getter for the code's string form, and the cast to String
        ' relies on that.
        Return CType(Getter("ActivityTypeCode", True), String)
      End Get
      Set(value As String)
        ' Looks up value in the list the current ActivityTypeCode belongs to, turns the matched
        ' item into a code object, and assigns it through the ICode property so that Setter
        ' records it. The current code must not be Nothing, because its List is read first.
        ActivityTypeCode = ActivityTypeCode.List.Item(value).ToCodeObject
      End Set
    End Property

    Public Overridable Property ContentTypeCode As ICode Implements ITranscriptProgram.ContentTypeCode
      Get
        Return CType(Getter("ContentTypeCode"), ICode)
      End Get
      Set(value As ICode)
        Setter("ContentTypeCode", value)
      End Set
    End Property

    Public Property ContentTypeCodeString As String Implements ITranscriptProgram.ContentTypeCodeString
      Get
        Return CType(Getter("ContentTypeCode", True), String)
      End Get
      Set(value As String)
        ' Same lookup as ActivityTypeCodeString. The existing ContentTypeCode must be set, because
        ' its List supplies the match for value.
        ContentTypeCode = ContentTypeCode.List.Item(value).ToCodeObject
      End Set
    End Property

    Public Overridable Property StartDate As Date Implements ITranscriptProgram.StartDate
      Get
        ' If Getter yields Nothing, CType gives Date.MinValue instead of failing, so an unset date
        ' reads as the minimum date. EndDate, ValidUntilDate, SubIssueDate and AddedOn behave the
        ' same way.
        Return CType(Getter("StartDate"), Date)
      End Get
      Set(value As Date)
        Setter("StartDate", value)
      End Set
    End Property

    Public Overridable Property EndDate As Date Implements ITranscriptProgram.EndDate
      Get
        Return CType(Getter("EndDate"), Date)
      End Get
      Set(value As Date)
        Setter("EndDate", value)
      End Set
    End Property

    Public Overridable Property ValidUntilDate As Date Implements ITranscriptProgram.ValidUntilDate
      Get
        Return CType(Getter("ValidUntilDate"), Date)
      End Get
      Set(value As Date)
        Setter("ValidUntilDate", value)
      End Set
    End Property

    Public Overridable Property PassingGradeCode As ICode Implements ITranscriptProgram.PassingGradeCode
      Get
        Return CType(Getter("PassingGradeCode"), ICode)
      End Get
      Set(value As ICode)
        Setter("PassingGradeCode", value)
      End Set
    End Property

    Public Property PassingGradeCodeString As String Implements ITranscriptProgram.PassingGradeCodeString
      Get
        Return CType(Getter("PassingGradeCode", True), String)
      End Get
      Set(value As String)
        ' Same list lookup as the other string setters, so PassingGradeCode must already hold a
        ' code before text can be assigned here.
        PassingGradeCode = PassingGradeCode.List.Item(value).ToCodeObject
      End Set
    End Property

    Public Overridable Property RelatedProductTypeCode As ICode Implements ITranscriptProgram.RelatedProductTypeCode
      Get
        Return CType(Getter("RelatedProductTypeCode"), ICode)
      End Get
      Set(value As ICode)
        Setter("RelatedProductTypeCode", value)
      End Set
    End Property

    Public Property RelatedProductTypeCodeString As String Implements ITranscriptProgram.RelatedProductTypeCodeString
      Get
        Return CType(Getter("RelatedProductTypeCode", True), String)
      End Get
      Set(value As String)
        ' Resolves value through RelatedProductTypeCode's own list, so it fails if that code is
        ' still Nothing.
        RelatedProductTypeCode = RelatedProductTypeCode.List.Item(value).ToCodeObject
      End Set
    End Property

    Public Overridable Property ProductId As Int64 Implements ITranscriptProgram.ProductId
      Get
        ' A Nothing from Getter converts to 0 for this Int64. SubIssueSeq and ConcurrencyId read
        ' the same way.
        Return CType(Getter("ProductId"), Int64)
      End Get
      Set(value As Int64)
        Setter("ProductId", value)
      End Set
    End Property

    Public Overridable Property Subsystem As String Implements ITranscriptProgram.Subsystem
      Get
        Return CType(Getter("Subsystem"), String)
      End Get
      Set(value As String)
        Setter("Subsystem", value)
      End Set
    End Property

    Public Overridable Property ParentProduct As String Implements ITranscriptProgram.ParentProduct
      Get
        Return CType(Getter("ParentProduct"), String)
      End Get
      Set(value As String)
        Setter("ParentProduct", value)
      End Set
    End Property

    Public Overridable Property ProductCode As String Implements ITranscriptProgram.ProductCode
      Get
        Return CType(Getter("ProductCode"), String)
      End Get
      Set(value As String)
        Setter("ProductCode", value)
      End Set
    End Property

    Public Overridable Property ApprovedProgramFlag As Boolean Implements ITranscriptProgram.ApprovedProgramFlag
      Get
        ' A Nothing from Getter converts to False, so an unset flag reads as off.
        ' RecordCEOnPurchaseFlag and IncludeSubProductFlag behave alike.
        Return CType(Getter("ApprovedProgramFlag"), Boolean)
      End Get
      Set(value As Boolean)
        Setter("ApprovedProgramFlag", value)
      End Set
    End Property

    Public Overridable Property RelatedProductDescription As String Implements ITranscriptProgram.RelatedProductDescription
      Get
        Return CType(Getter("RelatedProductDescription"), String)
      End Get
      Set(value As String)
        Setter("RelatedProductDescription", value)
      End Set
    End Property

    Public Overridable Property SponsorMasterCustomer As String Implements ITranscriptProgram.SponsorMasterCustomer
      Get
        Return CType(Getter("SponsorMasterCustomer"), String)
      End Get
      Set(value As String)
        Setter("SponsorMasterCustomer", value)
      End Set
    End Property

    Public Overridable Property SponsorSubCustomer As Integer Implements ITranscriptProgram.SponsorSubCustomer
      Get
        ' Integer cast, so a Nothing from Getter reads as 0. The joint sponsor and location
        ' counterparts follow the same rule.
        Return CType(Getter("SponsorSubCustomer"), Integer)
      End Get
      Set(value As Integer)
        Setter("SponsorSubCustomer", value)
      End Set
    End Property

    Public Overridable Property SponsorName As String Implements ITranscriptProgram.SponsorName
      Get
        Return CType(Getter("SponsorName"), String)
      End Get
      Set(value As String)
        Setter("SponsorName", value)
      End Set
    End Property

    Public Overridable Property JointSponsorMasterCustomer As String Implements ITranscriptProgram.JointSponsorMasterCustomer
      Get
        Return CType(Getter("JointSponsorMasterCustomer"), String)
      End Get
      Set(value As String)
        Setter("JointSponsorMasterCustomer", value)
      End Set
    End Property

    Public Overridable Property JointSponsorSubCustomer As Integer Implements ITranscriptProgram.JointSponsorSubCustomer
      Get
        Return CType(Getter("JointSponsorSubCustomer"), Integer)
      End Get
      Set(value As Integer)
        Setter("JointSponsorSubCustomer", value)
      End Set
    End Property

    Public Overridable Property JointSponsorName As String Implements ITranscriptProgram.JointSponsorName
      Get
        Return CType(Getter("JointSponsorName"), String)
      End Get
      Set(value As String)
        Setter("JointSponsorName", value)
      End Set
    End Property

    Public Overridable Property LocationMasterCustomer As String Implements ITranscriptProgram.LocationMasterCustomer
      Get
        Return CType(Getter("LocationMasterCustomer"), String)
      End Get
      Set(value As String)
        Setter("LocationMasterCustomer", value)
      End Set
    End Property

    Public Overridable Property LocationSubCustomer As Integer Implements ITranscriptProgram.LocationSubCustomer
      Get
        Return CType(Getter("LocationSubCustomer"), Integer)
      End Get
      Set(value As Integer)
        Setter("LocationSubCustomer", value)
      End Set
    End Property

    Public Overridable Property LocationName As String Implements ITranscriptProgram.LocationName
      Get
        Return CType(Getter("LocationName"), String)
      End Get
      Set(value As String)
        Setter("LocationName", value)
      End Set
    End Property

    Public Overridable Property SubIssueDate As Date Implements ITranscriptProgram.SubIssueDate
      Get
        Return CType(Getter("SubIssueDate"), Date)
      End Get
      Set(value As Date)
        Setter("SubIssueDate", value)
      End Set
    End Property

    Public Overridable Property SubIssueSeq As Int64 Implements ITranscriptProgram.SubIssueSeq
      Get
        Return CType(Getter("SubIssueSeq"), Int64)
      End Get
      Set(value As Int64)
        Setter("SubIssueSeq", value)
      End Set
    End Property

    Public Overridable Property RecordCEOnPurchaseFlag As Boolean Implements ITranscriptProgram.RecordCEOnPurchaseFlag
      Get
        Return CType(Getter("RecordCEOnPurchaseFlag"), Boolean)
      End Get
      Set(value As Boolean)
        Setter("RecordCEOnPurchaseFlag", value)
      End Set
    End Property

    Public Overridable ReadOnly Property AddedBy As String Implements ITranscriptProgram.AddedBy
      Get
        ' No setter exists, so the audit values AddedBy through ChangedOn can change only through
        ' what Getter reads, never through this object's API.
        Return CType(Getter("AddedBy"), String)
      End Get
    End Property

    Public Overridable ReadOnly Property AddedOn As Date Implements ITranscriptProgram.AddedOn
      Get
        Return CType(Getter("AddedOn"), Date)
      End Get
    End Property

    Public Overridable ReadOnly Property ChangedBy As String Implements ITranscriptProgram.ChangedBy
      Get
        Return CType(Getter("ChangedBy"), String)
      End Get
    End Property

    Public Overridable ReadOnly Property ChangedOn As Date Implements ITranscriptProgram.ChangedOn
      Get
        Return CType(Getter("ChangedOn"), Date)
      End Get
    End Property

    Public Overridable ReadOnly Property ConcurrencyId As Int64 Implements ITranscriptProgram.ConcurrencyId
      Get
        ' Read-only like the audit values. It is listed in PropertyDescriptors but has no Setter
        ' call here.
        Return CType(Getter("ConcurrencyId"), Int64)
      End Get
    End Property

    Public Overridable ReadOnly Property CustomerTranscriptInfo As ITranscriptCustomerTranscripts Implements ITranscriptProgram.CustomerTranscriptInfo
      Get
        ' Related collections and objects also come through Getter. Their names are not in the
        ' PropertyDescriptors array, so they fall outside its fixed leading order.
        Return CType(Getter("CustomerTranscriptInfo"), ITranscriptCustomerTranscripts)
      End Get
    End Property

    Public Overridable ReadOnly Property ProgramCEInfo As ITranscriptProgramCEs Implements ITranscriptProgram.ProgramCEInfo
      Get
        Return CType(Getter("ProgramCEInfo"), ITranscriptProgramCEs)
      End Get
    End Property

    Public Overridable ReadOnly Property ProgramExamInfo As ITranscriptProgramExams Implements ITranscriptProgram.ProgramExamInfo
      Get
        Return CType(Getter("ProgramExamInfo"), ITranscriptProgramExams)
      End Get
    End Property

    Public Overridable Property IncludeSubProductFlag As Boolean Implements ITranscriptProgram.IncludeSubProductFlag
      Get
        Return CType(Getter("IncludeSubProductFlag"), Boolean)
      End Get
      Set(value As Boolean)
        Setter("IncludeSubProductFlag", value)
      End Set
    End Property

    Public Overridable Property ProgramId As String Implements ITranscriptProgram.ProgramId
      Get
        Return CType(Getter("ProgramId"), String)
      End Get
      Set(value As String)
        Setter("ProgramId", value)
      End Set
    End Property

    Public Overridable Property TestCode As ICode Implements ITranscriptProgram.TestCode
      Get
        Return CType(Getter("TestCode"), ICode)
      End Get
      Set(value As ICode)
        Setter("TestCode", value)
      End Set
    End Property

    Public Property TestCodeString As String Implements ITranscriptProgram.TestCodeString
      Get
        Return CType(Getter("TestCode", True), String)
      End Get
      Set(value As String)
        ' Same pattern as the other string setters: TestCode must already be set, because its List
        ' resolves value before the ICode property is assigned.
        TestCode = TestCode.List.Item(value).ToCodeObject
      End Set
    End Property

    Public Overridable ReadOnly Property ProductInfo As IProduct Implements ITranscriptProgram.ProductInfo
      Get
        Return CType(Getter("ProductInfo"), IProduct)
      End Get
    End Property

    Public Overridable ReadOnly Property CourseInfo As ITranscriptCourse Implements ITranscriptProgram.CourseInfo
      Get
        Return CType(Getter("CourseInfo"), ITranscriptCourse)
      End Get
    End Property

    Public Overridable ReadOnly Property SponsorInfo As ICustomer Implements ITranscriptProgram.SponsorInfo
      Get
        Return CType(Getter("SponsorInfo"), ICustomer)
      End Get
    End Property

    Public Overridable ReadOnly Property JointSponsorInfo As ICustomer Implements ITranscriptProgram.JointSponsorInfo
      Get
        Return CType(Getter("JointSponsorInfo"), ICustomer)
      End Get
    End Property

    Public Overridable ReadOnly Property LocationInfo As ICustomer Implements ITranscriptProgram.LocationInfo
      Get
        Return CType(Getter("LocationInfo"), ICustomer)
      End Get
    End Property

    Public Overridable ReadOnly Property ExamInfo As ITranscriptExam Implements ITranscriptProgram.ExamInfo
      Get
        Return CType(Getter("ExamInfo"), ITranscriptExam)
      End Get
    End Property

    Public Overridable Property UploadBatchId As String Implements ITranscriptProgram.UploadBatchId
      Get
        ' Returns the field, not a Getter value, so the batch id lives only in this instance.
        Return _UploadBatchId
      End Get
      Set(value As String)
        ' Assigns without any check. Setting Nothing replaces the String.Empty default.
        _UploadBatchId = value
      End Set
    End Property

    Public Overridable ReadOnly Property NewCustomerTranscriptInfo As ITranscriptCustomerTranscripts Implements ITranscriptProgram.NewCustomerTranscriptInfo
      Get
        ' Read under its own name, separate from CustomerTranscriptInfo. NewTranscriptUpload is
        ' likewise separate from TranscriptUploads.
        Return CType(Getter("NewCustomerTranscriptInfo"), ITranscriptCustomerTranscripts)
      End Get
    End Property

    Public Overridable ReadOnly Property NewTranscriptUpload As ITranscriptUploads Implements ITranscriptProgram.NewTranscriptUpload
      Get
        Return CType(Getter("NewTranscriptUpload"), ITranscriptUploads)
      End Get
    End Property

    Public Overridable ReadOnly Property CECreditTypeCodeList As ICodeList Implements ITranscriptProgram.CECreditTypeCodeList
      Get
        ' Nothing unless the Friend field has been assigned from elsewhere in the assembly.
        Return _CECreditTypeCodeList
      End Get
    End Property

    Public Overridable ReadOnly Property HasRequiredExams As Boolean Implements ITranscriptProgram.HasRequiredExams
      Get
        ' False until the Friend field is set elsewhere.
        Return _HasRequiredExams
      End Get
    End Property

    Public Overridable ReadOnly Property TranscriptUploads As ITranscriptUploads Implements ITranscriptProgram.TranscriptUploads
      Get
        ' Read under the name TranscriptUploads, which is distinct from NewTranscriptUpload.
        Return CType(Getter("TranscriptUploads"), ITranscriptUploads)
      End Get
    End Property

    Public Overridable Property CourseCode As String Implements ITranscriptProgram.CourseCode
      Get
        Return CType(Getter("CourseCode"), String)
      End Get
      Set(value As String)
        Setter("CourseCode", value)
      End Set
    End Property

    Public Overridable Property ExamCode As String Implements ITranscriptProgram.ExamCode
      Get
        Return CType(Getter("ExamCode"), String)
      End Get
      Set(value As String)
        Setter("ExamCode", value)
      End Set
    End Property


    ''' <summary>
    ''' Overridable, so a derived type can supply the work. In this class it and every service
    ''' method below throw NotImplementedException, so a caller needs an instance whose type
    ''' overrides the method.
    ''' </summary>
    Public Overridable Function PopulateFromOrders(StartDate As String, EndDate As String, CreditType As String, Credits As Decimal, TestVersion As String) As Boolean Implements ITranscriptProgram.PopulateFromOrders
      Throw New NotImplementedException(" PopulateFromOrders is not implemeted in the generated layer.  Please use the base layer method.")
    End Function

    ''' <summary>
    ''' Throws unconditionally here, whatever batch id, credit type, credit amount or date is
    ''' passed.
    ''' </summary>
    Public Overridable Function ValidateUploadData(pintUploadBatchId As Integer, pstrCECreditType As String, pdecCECredits As Decimal, pdtCECreditDate As Date) As Boolean Implements ITranscriptProgram.ValidateUploadData
      Throw New NotImplementedException(" ValidateUploadData is not implemeted in the generated layer.  Please use the base layer method.")
    End Function

    ''' <summary>
    ''' Throws before any argument, including IncludeRepeatTranscript, is examined.
    ''' </summary>
    Public Overridable Function CreateTranscriptFromUploadData(pintUploadBatchId As Integer, pstrCECreditType As String, pdecCECredits As Decimal, pdtCECreditDate As Date, IncludeRepeatTranscript As String) As Boolean Implements ITranscriptProgram.CreateTranscriptFromUploadData
      Throw New NotImplementedException(" CreateTranscriptFromUploadData is not implemeted in the generated layer.  Please use the base layer method.")
    End Function

    ''' <summary>
    ''' The first of two UploadASCIIFile overloads, which differ only by pstrSubProgram. Each throws
    ''' here, so an override must cover both overloads.
    ''' </summary>
    Public Overridable Function UploadASCIIFile(pstrFileName As String, pintUploadBatchId As Integer, pstrCECreditType As String, pdecCECredits As Decimal, pdtCECreditDate As Date) As Boolean Implements ITranscriptProgram.UploadASCIIFile
      Throw New NotImplementedException(" UploadASCIIFile is not implemeted in the generated layer.  Please use the base layer method.")
    End Function

    ''' <summary>
    ''' Takes no arguments and throws at this level.
    ''' </summary>
    Public Overridable Function RefreshTranscriptUpload() As Boolean Implements ITranscriptProgram.RefreshTranscriptUpload
      Throw New NotImplementedException(" RefreshTranscriptUpload is not implemeted in the generated layer.  Please use the base layer method.")
    End Function

    ''' <summary>
    ''' Takes no arguments and throws at this level.
    ''' </summary>
    Public Overridable Function UploadOrders() As Boolean Implements ITranscriptProgram.UploadOrders
      Throw New NotImplementedException(" UploadOrders is not implemeted in the generated layer.  Please use the base layer method.")
    End Function

    ''' <summary>
    ''' Declared As Long, but no value is ever produced here because the call always throws.
    ''' </summary>
    Public Overridable Function GetJobID() As Long Implements ITranscriptProgram.GetJobID
      Throw New NotImplementedException(" GetJobID is not implemeted in the generated layer.  Please use the base layer method.")
    End Function

    ''' <summary>
    ''' The overload with pstrSubProgram. It throws just like the five-argument form.
    ''' </summary>
    Public Overridable Function UploadASCIIFile(pstrFileName As String, pintUploadBatchId As Integer, pstrCECreditType As String, pdecCECredits As Decimal, pdtCECreditDate As Date, pstrSubProgram As String) As Boolean Implements ITranscriptProgram.UploadASCIIFile
      Throw New NotImplementedException(" UploadASCIIFile is not implemeted in the generated layer.  Please use the base layer method.")
    End Function

    ''' <summary>
    ''' Shared, so callers can get the ordered descriptors without creating an instance.
    ''' </summary>
    Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection

      'Do NOT Alter the sort of the properties.  It effects both the DB update method and property geting. 
      '  If a property is added, add it at the end corrosponding to the comma-delimited names in the 
      '  Database Table procresdure(s)
      Dim props() As String = {"OrganizationId", "OrganizationUnitId", "ProgramTitle", "ActivityTypeCode", "ContentTypeCode", "StartDate", "EndDate", "ValidUntilDate", "PassingGradeCode", "RelatedProductTypeCode", "ProductId", "Subsystem", "ParentProduct", "ProductCode", "ApprovedProgramFlag", "RelatedProductDescription", "SponsorMasterCustomer", "SponsorSubCustomer", "SponsorName", "JointSponsorMasterCustomer", "JointSponsorSubCustomer", "JointSponsorName", "LocationMasterCustomer", "LocationSubCustomer", "LocationName", "SubIssueDate", "SubIssueSeq", "RecordCEOnPurchaseFlag", "AddedBy", "AddedOn", "ChangedBy", "ChangedOn", "ConcurrencyId", "IncludeSubProductFlag", "ProgramId", "TestCode", "CourseCode", "ExamCode"}
      ' Acts as a filter: only properties marked BindableAttribute(True) come back from the lookup
      ' below.
      Dim attr() As Attribute = {New BindableAttribute(True)}

      ' Reads the properties of the type that GetAPITypeForInterface returns for
      ' ITranscriptProgram, rather than calling GetType on this class directly.
      Dim objProperties As PropertyDescriptorCollection = App.TypeCache.GetProperties(GetAPITypeForInterface(GetType(ITranscriptProgram)), attr)

      ' Sort puts the 38 named properties first, in array order, and then any remaining
      ' descriptors in the collection's default order. For example, OrganizationId lands at index
      ' 0 and ExamCode at index 37. A bindable property missing from the array would follow
      ' ExamCode.
      Return objProperties.Sort(props)

    End Function

  End Class

End Namespace
