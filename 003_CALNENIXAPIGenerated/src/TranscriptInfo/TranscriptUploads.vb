' Gives typed access to a list of transcript upload records and describes how each record maps to
' the TRN_UPLOAD table. InitializeClass sets the list's name and namespace and resolves the
' concrete list and item types from their interfaces through App, so the rest of the class never
' names those types directly. InitializeSchema builds one schema whose property entries pair each
' record property with its column, data type, limits, defaults and code lookups, then appends it
' to Schemas. Fill clears the filter, adds a sequence-number condition and hands off to the base
' class's Fill, while Item, Add, AddNew, CreateNew and Remove wrap base members and cast to or
' from ITranscriptUpload. The shared PropertyDescriptors resolves the same item type and prefers
' its own static descriptor method when it has one.
Option Strict On

Imports CALNENIX.API.Core
Imports System.Runtime.Serialization
Imports System.ComponentModel
Imports System.Reflection
Imports CALNENIX.Shared
Imports CALNENIX.Enumerations
Imports CALNENIX.API.LanguageSupport
Imports CALNENIX.API.TranscriptInfo

Namespace TranscriptInfo

  ''' <summary>
  ''' Serializable allows instances to go through .NET serialization, and Bindable with ListBindable
  ''' mark the collection as usable as a data-binding list source in designers and bound controls.
  ''' </summary>
  <Serializable(), _
    Bindable(True), _
    ListBindable(True), _
    Description("A collection of Transcript Upload objects")>
  Public Class TranscriptUploads
    Inherits BusinessObjectCollection
    Implements ITranscriptUploads

#Region "Constructors"

    ''' <summary>
    ''' Does no setup of its own; whatever initialization happens comes from the base class's
    ''' parameterless constructor.
    ''' </summary>
    Public Sub New()

    End Sub

    ''' <summary>
    ''' Passes the organization and organization unit identifiers straight to the base class, which
    ''' owns them.
    ''' </summary>
    Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
      MyBase.New(OrgId, OrgUnitId)
    End Sub

    ''' <summary>
    ''' Passes the collection name and owning parent object to the base class; any name set here is
    ''' kept by InitializeClass, which only fills in a name when it is empty.
    ''' </summary>
    Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
      MyBase.New(Name, ParentObject)
    End Sub

    ''' <summary>
    ''' This signature is the one .NET serialization calls to rebuild an object that uses custom
    ''' serialization; the stored data is forwarded unchanged to the base class.
    ''' </summary>
    Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo,
     ByVal context As System.Runtime.Serialization.StreamingContext)
      MyBase.New(info, context)
    End Sub

#End Region

#Region "Model Implementation"

    ''' <summary>
    ''' Sets the identity and type information the base collection works from, including the item
    ''' type later used to create and cast records.
    ''' </summary>
    Protected Overrides Sub InitializeClass()

      ' Only an empty name is replaced, so a name already supplied, for example through the Name
      ' and ParentObject constructor, survives initialization.
      If Me.Name.Length = 0 Then Me.Name = "TranscriptUploads"
      CALNENIXNamespace = CALNENIX.Enumerations.NamespaceEnum.TranscriptInfo

      ' Specify Object Interfaces
      _ListInterface = GetType(ITranscriptUploads)
      ' Concrete types are looked up from the interfaces at runtime, and the item interface
      ' resolved here is the same one PropertyDescriptors resolves, so both always agree on the
      ' record type.
      _ListType = App.GetAPITypeForInterface(_ListInterface)
      _ItemInterface = GetType(ITranscriptUpload)
      _ItemType = App.GetAPITypeForInterface(_ItemInterface)

    End Sub

    ''' <summary>
    ''' Returns Nothing instead of throwing for an index outside the list; with three items, indexes
    ''' 0 to 2 return records while -1 or 3 return Nothing, so callers must check the result.
    ''' </summary>
    Default Public ReadOnly Property Item(ByVal nIndex As Integer) As ITranscriptUpload _
                             Implements ITranscriptUploads.Item
      Get
        If nIndex >= 0 And nIndex < Me.Items.Count Then
          Return CType(Me.Items(nIndex), ITranscriptUpload)
        End If
        ' Return nothing if not found in bounds
        Return Nothing
      End Get
    End Property

    ''' <summary>
    ''' Loads the records for one sequence number; the filter key matches the schema property name
    ''' SequenceNumber, which the schema maps to the SEQUENCE_NO column.
    ''' </summary>
    Public Overridable Overloads Sub Fill(ByVal SequenceNumber As Long) Implements ITranscriptUploads.Fill

      ' Clearing first makes the sequence number the only condition; without it, conditions left
      ' over from an earlier Fill would still narrow the result.
      Filter.Reset()

      ' The number is passed as text; for example Fill(42) adds the condition SequenceNumber =
      ' "42".
      Filter.Add("SequenceNumber", CStr(SequenceNumber))
      MyBase.Fill()

    End Sub

    ''' <summary>
    ''' The returned index assumes the base Add appends at the end: in a list of two records, the
    ''' new one is reported at index 2, since Count becomes 3 after the add.
    ''' </summary>
    Public Function Add(ByVal Item As ITranscriptUpload) As Integer Implements ITranscriptUploads.Add

      MyBase.Add(Item)
      Return Me.Count - 1

    End Function

    ''' <summary>
    ''' Shadows the untyped base AddNew so callers get an ITranscriptUpload; the cast throws if the
    ''' base returns an object of another type.
    ''' </summary>
    Public Shadows Function AddNew() As ITranscriptUpload Implements ITranscriptUploads.AddNew
      Return CType(MyBase.AddNew, ITranscriptUpload)
    End Function

    ''' <summary>
    ''' Obtains an object from BaseCreateNew and marks it as new before returning it cast to the
    ''' record interface, so callers always receive an object already flagged as new.
    ''' </summary>
    Public Overloads Function CreateNew() As ITranscriptUpload Implements ITranscriptUploads.CreateNew
      Dim obj As IBusinessObject = MyBase.BaseCreateNew
      obj.IsNewObjectFlag = True
      Dim item As ITranscriptUpload = CType(obj, ITranscriptUpload)
      Return item
    End Function

    ''' <summary>
    ''' Shadows the base Remove only to give the parameter the record interface type; the removal
    ''' itself is done entirely by the base class.
    ''' </summary>
    Public Shadows Sub Remove(ByVal Item As ITranscriptUpload) Implements ITranscriptUploads.Remove
      MyBase.Remove(Item)
    End Sub

    ''' <summary>
    ''' Describes one record: each property entry names the property, its column in TRN_UPLOAD, its
    ''' .NET type and its validation rules, and the finished schema is appended to Schemas at the
    ''' end.
    ''' </summary>
    Protected Overrides Sub InitializeSchema()

      ' Define the collection row object and then the base object for the collection
      Dim mySchema As ISchema

      ' Set schema for list object
      mySchema = New Schema

      ' The schema is named after the list interface's full name, which ties it to the interface
      ' assigned in InitializeClass, so that must run first.
      mySchema.Name = Me._ListInterface.FullName
      mySchema.ItemCaption = "Transcript Upload"
      mySchema.TableName = "TRN_UPLOAD"
      mySchema.DatabaseObjectType = DatabaseObjectTypeEnum.Table

      ' SequenceNumber is the sole key (position 1), is numbered automatically and cannot be
      ' changed on update; its range is 0 to 999999999999, twelve nines, so negative values fall
      ' outside it.
      Dim SequenceNumber As LongValuePropertyInfo = New LongValuePropertyInfo
      With SequenceNumber
        .Name = "SequenceNumber"
        .ColumnName = "SEQUENCE_NO"
        .Type = GetType(Long)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Sequence Number"
        .Description = "This value property displays the sequence number."
        .IsValueType = True
        .IsAutoNumbered = True
        .IsReadOnly.OnUpdate = True
        .KeyPosition = 1
        .MinValue = 0L
        .MaxValue = 999999999999L
        .AccessModifier = AccessModifiers.Public
        .TypeRef = "int"
      End With
      mySchema.Add(SequenceNumber)

      ' JobId is required and spans -999999999999 to 999999999999, the same twelve-digit range
      ' used by ProductId and ConcurrencyId.
      Dim JobId As LongValuePropertyInfo = New LongValuePropertyInfo()
      With JobId
        .Name = "JobId"
        .ColumnName = "JOB_ID"
        .Type = GetType(Long)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Job Id"
        .Description = "This value property displays the job ID."
        .IsValueType = True
        .IsRequired = True
        .MinValue = -999999999999L
        .MaxValue = 999999999999L
        .AccessModifier = AccessModifiers.Public
        .TypeRef = "NUMERIC_ID"
      End With
      mySchema.Add(JobId)

      ' The batch identifier is required, at most 10 characters long and set to all capitals.
      Dim UploadBatchId As StringValuePropertyInfo = New StringValuePropertyInfo()
      With UploadBatchId
        .Name = "UploadBatchId"
        .ColumnName = "UPLOAD_BATCH_ID"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Upload Batch Id"
        .Description = "This value property displays the upload batch ID."
        .IsValueType = True
        .IsRequired = True
        .MaxLength = 10
        .Capitalization = CapitalizationRuleEnum.All_Capitals
        .AccessModifier = AccessModifiers.Public
        .TypeRef = "BATCH_ID"
      End With
      mySchema.Add(UploadBatchId)

      ' Both organization fields are required, limited to 8 characters, capitalized, and share the
      ' ORG type reference.
      Dim OrganizationId As StringValuePropertyInfo = New StringValuePropertyInfo()
      With OrganizationId
        .Name = "OrganizationId"
        .ColumnName = "ORG_ID"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Organization Id"
        .Description = "This value property displays the organization ID."
        .IsValueType = True
        .IsRequired = True
        .MaxLength = 8
        .Capitalization = CapitalizationRuleEnum.All_Capitals
        .AccessModifier = AccessModifiers.Public
        .TypeRef = "ORG"
      End With
      mySchema.Add(OrganizationId)

      Dim OrganizationUnitId As StringValuePropertyInfo = New StringValuePropertyInfo()
      With OrganizationUnitId
        .Name = "OrganizationUnitId"
        .ColumnName = "ORG_UNIT_ID"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Organization Unit Id"
        .Description = "This value property displays the Org Unit ID."
        .IsValueType = True
        .IsRequired = True
        .MaxLength = 8
        .Capitalization = CapitalizationRuleEnum.All_Capitals
        .AccessModifier = AccessModifiers.Public
        .TypeRef = "ORG"
      End With
      mySchema.Add(OrganizationUnitId)

      ' ProgramTitle, SubProgram and AdHocActivityDescription are optional text fields; only their
      ' maximum lengths differ (500, 8000 and 50).
      Dim ProgramTitle As StringValuePropertyInfo = New StringValuePropertyInfo()
      With ProgramTitle
        .Name = "ProgramTitle"
        .ColumnName = "PROGRAM_TITLE"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Program Title"
        .Description = "This value property displays the title of the program."
        .IsValueType = True
        .MaxLength = 500
        .AccessModifier = AccessModifiers.Public
        .TypeRef = "varchar"
      End With
      mySchema.Add(ProgramTitle)

      Dim SubProgram As StringValuePropertyInfo = New StringValuePropertyInfo()
      With SubProgram
        .Name = "SubProgram"
        .ColumnName = "SUB_PROGRAM"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Sub Program"
        .Description = "This value property displays the sub-program."
        .IsValueType = True
        .MaxLength = 8000
        .AccessModifier = AccessModifiers.Public
        .TypeRef = "varchar"
      End With
      mySchema.Add(SubProgram)

      Dim AdHocActivityDescription As StringValuePropertyInfo = New StringValuePropertyInfo()
      With AdHocActivityDescription
        .Name = "AdHocActivityDescription"
        .ColumnName = "AD_HOC_ACTIVITY_DESCR"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Ad Hoc Activity Description"
        .Description = "This value property displays the Ad Hoc activity's description."
        .IsValueType = True
        .MaxLength = 50
        .AccessModifier = AccessModifiers.Public
        .TypeRef = "MEDIUM_DESCRIPTION"
      End With
      mySchema.Add(AdHocActivityDescription)

      ' Required with a default of 0.0; the limits of plus or minus 99999999.99 allow eight whole
      ' digits and two decimals.
      Dim CECredits As DecimalValuePropertyInfo = New DecimalValuePropertyInfo()
      With CECredits
        .Name = "CECredits"
        .ColumnName = "CE_CREDITS"
        .Type = GetType(Decimal)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "CE Credits"
        .Description = "This value property displays the CE credits."
        .IsValueType = True
        .IsRequired = True
        .DefaultValue = 0.0
        .MinValue = -99999999.99D
        .MaxValue = 99999999.99D
        .AccessModifier = AccessModifiers.Public
        .TypeRef = "CE_CREDIT"
      End With
      mySchema.Add(CECredits)

      ' The credit date is required and has no default, so a new record is not complete until a
      ' date is supplied.
      Dim CECreditDate As DateValuePropertyInfo = New DateValuePropertyInfo()
      With CECreditDate
        .Name = "CECreditDate"
        .ColumnName = "CE_CREDIT_DATE"
        .Type = GetType(Date)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "CE Credit Date"
        .Description = "This value property displays the CE credit date."
        .IsValueType = True
        .IsRequired = True
        .AccessModifier = AccessModifiers.Public
        .TypeRef = "datetime"
      End With
      mySchema.Add(CECreditDate)

      ' The maximum length is read from the runtime parameters when the schema is built, so it
      ' follows that setting; the value is capitalized and padded on the left with zeros, with no
      ' prefix.
      Dim MasterCustomerId As StringValuePropertyInfo = New StringValuePropertyInfo()
      With MasterCustomerId
        .Name = "MasterCustomerId"
        .ColumnName = "MASTER_CUSTOMER_ID"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Master Customer Id"
        .Description = "This value property displays the master customer ID."
        .IsValueType = True
        .MaxLength = CInt(App.ApplicationRuntimeParameters.CustomerIDLength)
        .Capitalization = CapitalizationRuleEnum.All_Capitals
        .PaddingDirection = StringPaddingDirectionEnum.Left
        .PaddingCharacter = "0"c
        .PaddingPrefix = ""
        .AccessModifier = AccessModifiers.Public
        .TypeRef = "CUSTOMER_ID"
      End With
      mySchema.Add(MasterCustomerId)

      ' SubCustomerId is an optional integer limited to -999 through 999.
      Dim SubCustomerId As IntegerValuePropertyInfo = New IntegerValuePropertyInfo()
      With SubCustomerId
        .Name = "SubCustomerId"
        .ColumnName = "SUB_CUSTOMER_ID"
        .Type = GetType(Integer)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Sub Customer Id"
        .Description = "This value property displays the subcustomer ID."
        .IsValueType = True
        .MinValue = -999
        .MaxValue = 999
        .AccessModifier = AccessModifiers.Public
        .TypeRef = "SUB_SEQUENCE"
      End With
      mySchema.Add(SubCustomerId)

      ' Uses name-style capitalization rather than all capitals, unlike the identifier fields.
      Dim LastName As StringValuePropertyInfo = New StringValuePropertyInfo()
      With LastName
        .Name = "LastName"
        .ColumnName = "LAST_NAME"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Last Name"
        .Description = "This value property displays the last name associated with the transcript being uploaded.."
        .IsValueType = True
        .MaxLength = 60
        .Capitalization = CapitalizationRuleEnum.Capitalize_Names
        .AccessModifier = AccessModifiers.Public
        .TypeRef = "LAST_NAME"
      End With
      mySchema.Add(LastName)

      ' Padded on the left with zeros like MasterCustomerId, but with the prefix "1" where the
      ' customer identifier uses an empty prefix, within a 10-character limit.
      Dim OrderNumber As StringValuePropertyInfo = New StringValuePropertyInfo()
      With OrderNumber
        .Name = "OrderNumber"
        .ColumnName = "ORDER_NO"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Order Number"
        .Description = "This value property displays the order number."
        .IsValueType = True
        .MaxLength = 10
        .PaddingDirection = StringPaddingDirectionEnum.Left
        .PaddingCharacter = "0"c
        .PaddingPrefix = "1"
        .AccessModifier = AccessModifiers.Public
        .TypeRef = "ORDER_NO"
      End With
      mySchema.Add(OrderNumber)

      ' Same -999 to 999 range as SubCustomerId, but with the generic numeric type reference.
      Dim OrderLineNumber As IntegerValuePropertyInfo = New IntegerValuePropertyInfo()
      With OrderLineNumber
        .Name = "OrderLineNumber"
        .ColumnName = "ORDER_LINE_NO"
        .Type = GetType(Integer)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Order Line Number"
        .Description = "This value property displays the order line number."
        .IsValueType = True
        .MinValue = -999
        .MaxValue = 999
        .AccessModifier = AccessModifiers.Public
        .TypeRef = "numeric"
      End With
      mySchema.Add(OrderLineNumber)

      ' ProductId is optional, unlike JobId, which shares its range and type reference.
      Dim ProductId As LongValuePropertyInfo = New LongValuePropertyInfo()
      With ProductId
        .Name = "ProductId"
        .ColumnName = "PRODUCT_ID"
        .Type = GetType(Long)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Product Id"
        .Description = "This value property displays the product ID."
        .IsValueType = True
        .MinValue = -999999999999L
        .MaxValue = 999999999999L
        .AccessModifier = AccessModifiers.Public
        .TypeRef = "NUMERIC_ID"
      End With
      mySchema.Add(ProductId)

      ' AttendanceFlag has no default, unlike UploadedFlag, which defaults to False.
      Dim AttendanceFlag As BooleanValuePropertyInfo = New BooleanValuePropertyInfo()
      With AttendanceFlag
        .Name = "AttendanceFlag"
        .ColumnName = "ATTENDANCE_FLAG"
        .Type = GetType(Boolean)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Attendance Flag"
        .Description = "This value property displays whether attendance is required."
        .IsValueType = True
        .AccessModifier = AccessModifiers.Public
        .TypeRef = "YES_NO"
      End With
      mySchema.Add(AttendanceFlag)

      ' TestVersion, Comments and UploadStatusDescription are optional free text; Comments is
      ' limited to 100 characters and the other two to 8000.
      Dim TestVersion As StringValuePropertyInfo = New StringValuePropertyInfo()
      With TestVersion
        .Name = "TestVersion"
        .ColumnName = "TEST_VERSION"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Test Version"
        .Description = "This value property displays the test version."
        .IsValueType = True
        .MaxLength = 8000
        .AccessModifier = AccessModifiers.Public
        .TypeRef = "varchar"
      End With
      mySchema.Add(TestVersion)

      Dim Comments As StringValuePropertyInfo = New StringValuePropertyInfo()
      With Comments
        .Name = "Comments"
        .ColumnName = "COMMENTS"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Comments"
        .Description = "This value property displays any comments."
        .IsValueType = True
        .MaxLength = 100
        .AccessModifier = AccessModifiers.Public
        .TypeRef = "COMMENTS_SHORT"
      End With
      mySchema.Add(Comments)

      Dim UploadStatusDescription As StringValuePropertyInfo = New StringValuePropertyInfo()
      With UploadStatusDescription
        .Name = "UploadStatusDescription"
        .ColumnName = "UPLOAD_STATUS_DESCRIPTION"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Upload Status Description"
        .Description = "This value property displays a description of the upload status."
        .IsValueType = True
        .MaxLength = 8000
        .AccessModifier = AccessModifiers.Public
        .TypeRef = "varchar"
      End With
      mySchema.Add(UploadStatusDescription)

      Dim UploadedFlag As BooleanValuePropertyInfo = New BooleanValuePropertyInfo()
      With UploadedFlag
        .Name = "UploadedFlag"
        .ColumnName = "UPLOADED_FLAG"
        .Type = GetType(Boolean)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Uploaded Flag"
        .Description = "This value property displays whether the transcript has been uploaded."
        .IsValueType = True
        .DefaultValue = False
        .AccessModifier = AccessModifiers.Public
        .TypeRef = "YES_NO"
      End With
      mySchema.Add(UploadedFlag)

      ' Required, capitalized, at most 20 characters, and defaulted to the literal text
      ' "user_name".
      Dim AddedBy As StringValuePropertyInfo = New StringValuePropertyInfo()
      With AddedBy
        .Name = "AddedBy"
        .ColumnName = "ADDOPER"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Added By"
        .Description = "This value property displays the name of the person who created the record."
        .IsValueType = True
        .IsRequired = True
        .DefaultValue = "user_name"
        .MaxLength = 20
        .Capitalization = CapitalizationRuleEnum.All_Capitals
        .AccessModifier = AccessModifiers.Public
        .TypeRef = "USER_ID"
      End With
      mySchema.Add(AddedBy)

      ' Date.Today is read once, when this schema is built, so the default is the date of that
      ' build and not necessarily the date a later record is created.
      Dim AddedOn As DateValuePropertyInfo = New DateValuePropertyInfo()
      With AddedOn
        .Name = "AddedOn"
        .ColumnName = "ADDDATE"
        .Type = GetType(Date)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Added On"
        .Description = "This value property displays the date the record was created."
        .IsValueType = True
        .DefaultValue = Date.Today.Date
        .AccessModifier = AccessModifiers.Public
        .TypeRef = "datetime"
      End With
      mySchema.Add(AddedOn)

      ' ChangedBy and ChangedOn are optional and carry no defaults.
      Dim ChangedBy As StringValuePropertyInfo = New StringValuePropertyInfo()
      With ChangedBy
        .Name = "ChangedBy"
        .ColumnName = "MODOPER"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Changed By"
        .Description = "This value property displays the name of the person who last modified the record."
        .IsValueType = True
        .MaxLength = 20
        .Capitalization = CapitalizationRuleEnum.All_Capitals
        .AccessModifier = AccessModifiers.Public
        .TypeRef = "USER_ID"
      End With
      mySchema.Add(ChangedBy)

      Dim ChangedOn As DateValuePropertyInfo = New DateValuePropertyInfo()
      With ChangedOn
        .Name = "ChangedOn"
        .ColumnName = "MODDATE"
        .Type = GetType(Date)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Changed On"
        .Description = "This value property displays the date the record was last modified."
        .IsValueType = True
        .AccessModifier = AccessModifiers.Public
        .TypeRef = "datetime"
      End With
      mySchema.Add(ChangedOn)

      ' Required with a default of 0; it shares the twelve-digit range used by the other long
      ' identifiers.
      Dim ConcurrencyId As LongValuePropertyInfo = New LongValuePropertyInfo()
      With ConcurrencyId
        .Name = "ConcurrencyId"
        .ColumnName = "CONCURRENCY_ID"
        .Type = GetType(Long)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Concurrency Id"
        .Description = "This value property displays the concurrency ID."
        .IsValueType = True
        .IsRequired = True
        .DefaultValue = 0
        .MinValue = -999999999999L
        .MaxValue = 999999999999L
        .AccessModifier = AccessModifiers.Public
        .TypeRef = "CONCURRENCY_ID"
      End With
      mySchema.Add(ConcurrencyId)

      ' ExamFormId, ProgramID, CECreditTypeCode, ExamCode and CourseCode share the CODE_CODE type
      ' reference and capitalization but set no maximum length, unlike the other string fields.
      Dim ExamFormId As StringValuePropertyInfo = New StringValuePropertyInfo()
      With ExamFormId
        .Name = "ExamFormId"
        .ColumnName = "EXAM_FORM_ID"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Exam Form Id"
        .Description = "This value property displays the exam form ID."
        .IsValueType = True
        .Capitalization = CapitalizationRuleEnum.All_Capitals
        .AccessModifier = AccessModifiers.Public
        .TypeRef = "CODE_CODE"
      End With
      mySchema.Add(ExamFormId)

      Dim ProgramID As StringValuePropertyInfo = New StringValuePropertyInfo()
      With ProgramID
        .Name = "ProgramID"
        .ColumnName = "PROGRAM_ID"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Program ID"
        .Description = "This value property displays the program ID."
        .IsValueType = True
        .Capitalization = CapitalizationRuleEnum.All_Capitals
        .AccessModifier = AccessModifiers.Public
        .TypeRef = "CODE_CODE"
      End With
      mySchema.Add(ProgramID)

      Dim CECreditTypeCode As StringValuePropertyInfo = New StringValuePropertyInfo()
      With CECreditTypeCode
        .Name = "CECreditTypeCode"
        .ColumnName = "CE_CREDIT_TYPE_CODE"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "CE Credit Type Code"
        .Description = "This value property displays the CE credit type code."
        .IsValueType = True
        .Capitalization = CapitalizationRuleEnum.All_Capitals
        .AccessModifier = AccessModifiers.Public
        .TypeRef = "CODE_CODE"
      End With
      mySchema.Add(CECreditTypeCode)

      Dim ExamCode As StringValuePropertyInfo = New StringValuePropertyInfo()
      With ExamCode
        .Name = "ExamCode"
        .ColumnName = "EXAM_CODE"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Exam Code"
        .Description = "This value property displays the exam code."
        .IsValueType = True
        .Capitalization = CapitalizationRuleEnum.All_Capitals
        .AccessModifier = AccessModifiers.Public
        .TypeRef = "CODE_CODE"
      End With
      mySchema.Add(ExamCode)

      Dim CourseCode As StringValuePropertyInfo = New StringValuePropertyInfo()
      With CourseCode
        .Name = "CourseCode"
        .ColumnName = "COURSE_CODE"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Course Code"
        .Description = "This value property displays the course code."
        .IsValueType = True
        .Capitalization = CapitalizationRuleEnum.All_Capitals
        .AccessModifier = AccessModifiers.Public
        .TypeRef = "CODE_CODE"
      End With
      mySchema.Add(CourseCode)

      ' StartDate and EndDate are independent optional dates; nothing in this schema relates one
      ' to the other.
      Dim StartDate As DateValuePropertyInfo = New DateValuePropertyInfo()
      With StartDate
        .Name = "StartDate"
        .ColumnName = "START_DATE"
        .Type = GetType(Date)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Start Date"
        .Description = "This value property displays the start date."
        .IsValueType = True
        .AccessModifier = AccessModifiers.Public
        .TypeRef = "datetime"
      End With
      mySchema.Add(StartDate)

      Dim EndDate As DateValuePropertyInfo = New DateValuePropertyInfo()
      With EndDate
        .Name = "EndDate"
        .ColumnName = "END_DATE"
        .Type = GetType(Date)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "End Date"
        .Description = "This value property displays the end date."
        .IsValueType = True
        .AccessModifier = AccessModifiers.Public
        .TypeRef = "datetime"
      End With
      mySchema.Add(EndDate)

      ' LocationName is optional and, like the code-valued strings, sets no maximum length or
      ' capitalization.
      Dim LocationName As StringValuePropertyInfo = New StringValuePropertyInfo()
      With LocationName
        .Name = "LocationName"
        .ColumnName = "LOCATION_NAME"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Location Name"
        .Description = "This value property displays the name of the location."
        .IsValueType = True
        .AccessModifier = AccessModifiers.Public
        .TypeRef = "FULL_NAME"
      End With
      mySchema.Add(LocationName)

      ' Code properties hold an AppCode, and their Type and Subsystem parameters select which code
      ' list the value is drawn from, here PASS_FAIL in TRN.
      Dim PassFailCode As CodePropertyInfo = New CodePropertyInfo()
      With PassFailCode
        .Name = "PassFailCode"
        .ColumnName = "PASS_FAIL_CODE"
        .IsValueType = True
        .PropertyType = PropertyTypeEnum.CodeProperty
        .Type = GetType(AppCode)
        .Caption = "Pass Fail Code"
        .Description = "This code property displays the Pass Fail code."
        .AccessModifier = AccessModifiers.Public
        .Parameters.Add(New CodeParameter("Type", "PASS_FAIL", False))
        .Parameters.Add(New CodeParameter("Subsystem", "TRN", False))
      End With
      mySchema.Add(PassFailCode)

      ' The only required code property here; it uses the TRANSCRIPT_STATUS list in TRN and
      ' defaults to "ACTIVE".
      Dim TranscriptStatusCode As CodePropertyInfo = New CodePropertyInfo()
      With TranscriptStatusCode
        .Name = "TranscriptStatusCode"
        .ColumnName = "TRANSCRIPT_STATUS_CODE"
        .IsValueType = True
        .PropertyType = PropertyTypeEnum.CodeProperty
        .Type = GetType(AppCode)
        .Caption = "Transcript Status Code"
        .Description = "This code property displays the Transcript Status code."
        .IsRequired = True
        .AccessModifier = AccessModifiers.Public
        .Parameters.Add(New CodeParameter("Type", "TRANSCRIPT_STATUS", False))
        .Parameters.Add(New CodeParameter("Subsystem", "TRN", False))
        .DefaultValue = "ACTIVE"
      End With
      mySchema.Add(TranscriptStatusCode)

      ' Adds the Subsystem parameter before Type, the reverse of the other two code properties;
      ' the values select the GRADE list in TRN.
      Dim GradeCode As CodePropertyInfo = New CodePropertyInfo()
      With GradeCode
        .Name = "GradeCode"
        .ColumnName = "GRADE_CODE"
        .IsValueType = True
        .PropertyType = PropertyTypeEnum.CodeProperty
        .Type = GetType(AppCode)
        .Caption = "Grade Code"
        .Description = "This value code displays the Grade code."
        .AccessModifier = AccessModifiers.Public
        .Parameters.Add(New CodeParameter("Subsystem", "TRN", False))
        .Parameters.Add(New CodeParameter("Type", "GRADE", False))
      End With
      ' This is the last property entry; after it the completed schema is appended to Schemas.
      mySchema.Add(GradeCode)

      ' Add schema to the array
      Schemas.Add(mySchema)

    End Sub


    ''' <summary>
    ''' Shared, so it needs no instance: it resolves the same concrete item type as InitializeClass
    ''' and returns that type's property descriptors.
    ''' </summary>
    Public Shared Overloads Function PropertyDescriptors() As PropertyDescriptorCollection
      Dim mi As MethodInfo
      Dim myType As Type
      myType = App.GetAPITypeForInterface(GetType(ITranscriptUpload))

      ' See if type has PropertyDescriptors method and call it
      mi = myType.GetMethod("PropertyDescriptors", BindingFlags.Static Or BindingFlags.Public Or BindingFlags.FlattenHierarchy)
      ' FlattenHierarchy lets an inherited public static PropertyDescriptors count; when none
      ' exists, TypeDescriptor.GetProperties supplies the descriptors it reports for the type.
      If mi Is Nothing Then
        Return System.ComponentModel.TypeDescriptor.GetProperties(myType)
      Else
        ' The target is Nothing because the method is static, and no arguments are passed; the
        ' result is cast to PropertyDescriptorCollection.
        Return CType(mi.Invoke(Nothing, Nothing), PropertyDescriptorCollection)
      End If

    End Function

#End Region

  End Class

End Namespace
