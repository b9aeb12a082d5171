' Extends the generated transcript program business object with cascading field logic, required
' and read-only rules, validations and batch upload of transcript records. Setters for the related
' product type, exam, course, product, sponsor, joint sponsor, location and sub-issue clear or
' refill dependent fields, mostly through the UpdateProperty overloads, which lift a field's
' read-only flag for the write and then restore it. Uploads share state: UploadASCIIFile or
' PopulateFromOrders draws a new _JobId and adds upload rows for it. ValidateUploadData,
' CreateTranscriptFromUploadData and UploadOrders pass that job id to the UploadTranscripts stored
' procedure. RefreshTranscriptUpload then reloads the job's rows. _IsFilterAdded decides whether a
' reload happens, and each upload entry point resets it first.
Imports CALNENIX.API.Core
Imports CALNENIX.API.Generated
Imports CALNENIX.API.TranscriptInfo
Imports CALNENIX.Common
Imports CALNENIX.Enumerations
Imports CALNENIX.SqlObjects
Imports System.Collections.Specialized
Imports CALNENIX.API.OrderInfo
Imports System.Text

Namespace TranscriptInfo
<Serializable()>
Public Class TranscriptProgram
    Inherits Generated.TranscriptInfo.TranscriptProgram

    ''' <summary>
    ''' Backing store for the overridden UploadBatchId, kept here rather than in the row.
    ''' PopulateFromOrders sets it from a fresh number and UploadASCIIFile from the caller's batch
    ''' id; it is then stamped on every upload row created.
    ''' </summary>
    Private _UploadBatchId As String
    ''' <summary>
    ''' Job number for the current upload run, zero until UploadASCIIFile or PopulateFromOrders
    ''' draws one. RefreshTranscriptUpload filters on it and UploadTranscripts passes it to the
    ''' stored procedure, so those calls must come after a run in the same instance.
    ''' </summary>
    Private _JobId As Long
    ''' <summary>
    ''' True once a filtered fill has run. NewCustomerTranscriptInfo and RefreshTranscriptUpload
    ''' both test and set this same flag, so once either has run the other skips its filter-and-fill
    ''' until an upload method sets it back to False.
    ''' </summary>
    Private _IsFilterAdded As Boolean = False
    Private _TranscriptUploads As ITranscriptUploads = Nothing
    ''' <summary>
    ''' ProgramId for which _ListToReturnList was cached; a mismatch with the current ProgramId
    ''' forces CECreditTypeCodeList to query again.
    ''' </summary>
    Private _ProgramId As String
    Private _ListToReturnList As ICodeList = Nothing

#Region "Constructors"

    ''' <summary>
    ''' Deserialization constructor required by the Serializable attribute; the base restores the
    ''' row state.
    ''' </summary>
    Public Sub New(ByVal info As Runtime.Serialization.SerializationInfo, ByVal context As Runtime.Serialization.StreamingContext)
      MyBase.New(info, context)
    End Sub

    Public Sub New()
      MyBase.New()
    End Sub

    Public Sub New(ByVal Container As IBusinessObjectCollection)
      MyBase.New(Container)
    End Sub

    Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As DataRow)
      MyBase.New(Container, Row)
    End Sub

    Public Sub New(ByVal Schema As ISchema)
      MyBase.New(Schema)
    End Sub
#End Region

#Region "Defaulting and Cascading Logic"

    ''' <summary>
    ''' Local integrity checks run first so their issues are recorded before the generated base
    ''' validation runs.
    ''' </summary>
    Public Overrides Sub Validate()
      ValidateDataIntegrity()
      MyBase.Validate()
    End Sub

#End Region

#Region "Business Algorithms, Rules, and Constraints"

    ''' <summary>
    ''' Defaults for a brand-new row: ProgramId is "TRN" plus the next TRN_PROGRAM number padded to
    ''' five digits (42 gives "TRN00042"; PadLeft never truncates, so 123456 gives "TRN123456"), and
    ''' StartDate is the server date with the time dropped.
    ''' </summary>
    Protected Overrides Sub BuildRow()
      MyBase.BuildRow()

      ProgramId = "TRN" & App.NextNumber("TRN_PROGRAM", "PROGRAM_ID").ToString.PadLeft(5, "0"c)
      StartDate = App.ServerDateTime.Date

      ' Field flags depend on the product type and subsystem, so they are applied here and again
      ' in OnFillComplete, giving new and loaded rows the same rules.
      SetRequiredAndReadOnlyOnRelatedProductTypeChange()
      SetReadOnlyOnSubsystemChange()

      ' SubIssueDate is only demanded once a positive issue sequence has been chosen.
      Me.Required("SubIssueDate") = (SubIssueSeq > 0)
    End Sub

    ''' <summary>
    ''' Loaded rows get the same required and read-only flags that BuildRow gives new rows, computed
    ''' from the values just filled.
    ''' </summary>
    Public Overrides Sub OnFillComplete()
      MyBase.OnFillComplete()

      SetRequiredAndReadOnlyOnRelatedProductTypeChange()
      SetReadOnlyOnSubsystemChange()

      Me.Required("SubIssueDate") = (SubIssueSeq > 0)
    End Sub

    ''' <summary>
    ''' Changing the type clears the description and every field that belonged to the old type, so
    ''' no stale product, course or exam data stays behind. For example, switching from PRODUCT to
    ''' EXAM nulls ProductId, Subsystem, issue fields and flags, but leaves ExamCode untouched.
    ''' </summary>
    Public Overrides Property RelatedProductTypeCode As ICode
      Get
        Return MyBase.RelatedProductTypeCode
      End Get
      Set(value As ICode)
        ' Captured before the base set, because the Select below works on the old type, not the
        ' new one.
        Dim strCurrentRelatedProductTypeCodeString As String = MyBase.RelatedProductTypeCodeString
        MyBase.RelatedProductTypeCode = value

        If Not StringsEqual(strCurrentRelatedProductTypeCodeString, RelatedProductTypeCodeString) Then
          UpdateProperty(TranscriptProgramFieldNames.RelatedProductDescription, "")

          Select Case strCurrentRelatedProductTypeCodeString
            Case "PRODUCT"
              ' CLng picks the Long overload, which stores null for zero instead of the number 0.
              UpdateProperty(TranscriptProgramFieldNames.ProductId, CLng(0))
              UpdateProperty(TranscriptProgramFieldNames.Subsystem, "")
              UpdateProperty(TranscriptProgramFieldNames.ParentProduct, "")
              UpdateProperty(TranscriptProgramFieldNames.ProductCode, "")
              UpdateProperty(TranscriptProgramFieldNames.SubIssueDate, Date.MinValue)
              UpdateProperty(TranscriptProgramFieldNames.SubIssueSeq, CLng(0))
              UpdateProperty(TranscriptProgramFieldNames.IncludeSubProductFlag, False)
              UpdateProperty(TranscriptProgramFieldNames.RecordCEOnPurchaseFlag, False)

            Case "COURSE"
              UpdateProperty(TranscriptProgramFieldNames.CourseCode, "")

            Case "EXAM"
              UpdateProperty(TranscriptProgramFieldNames.ExamCode, "")
              UpdateProperty(TranscriptProgramFieldNames.TestCode, TestCode.List("").ToCodeObject)

          End Select
        End If

        ' Runs on every set, even an unchanged one, so the required and read-only flags always
        ' match the current type.
        SetRequiredAndReadOnlyOnRelatedProductTypeChange()
      End Set
    End Property

    ''' <summary>
    ''' A new exam code resets TestCode, because a test belongs to one exam. The description is
    ''' copied from the exam when ExamInfo resolves; if it does not resolve, the old description is
    ''' kept, unlike CourseCode, which blanks it.
    ''' </summary>
    Public Overrides Property ExamCode As String
      Get
        Return MyBase.ExamCode
      End Get
      Set(value As String)
        Dim strCurrentExamCode As String = MyBase.ExamCode
        MyBase.ExamCode = value

        If (Not StringsEqual(strCurrentExamCode, MyBase.ExamCode)) Then
          UpdateProperty(TranscriptProgramFieldNames.TestCode, TestCode.List("").ToCodeObject)

          If (ExamInfo IsNot Nothing) Then
            UpdateProperty(TranscriptProgramFieldNames.RelatedProductDescription, ExamInfo.Description)
          End If
        End If
      End Set
    End Property

    ''' <summary>
    ''' On a change, the description follows the course: its Description when CourseInfo resolves,
    ''' otherwise an empty string.
    ''' </summary>
    Public Overrides Property CourseCode As String
      Get
        Return MyBase.CourseCode
      End Get
      Set(value As String)
        Dim strCurrentCourseCode As String = MyBase.CourseCode
        MyBase.CourseCode = value

        If (Not StringsEqual(strCurrentCourseCode, MyBase.CourseCode)) Then

          If (CourseInfo IsNot Nothing) Then
            UpdateProperty(TranscriptProgramFieldNames.RelatedProductDescription, CourseInfo.Description)
          Else
            UpdateProperty(TranscriptProgramFieldNames.RelatedProductDescription, "")
          End If
        End If
      End Set
    End Property

    ''' <summary>
    ''' On a change, the product-derived fields are refilled from ProductInfo, or cleared when no
    ''' product resolves. Any selected subscription issue is reset in both cases, since issues
    ''' belong to one product.
    ''' </summary>
    Public Overrides Property ProductId As Long
      Get
        Return MyBase.ProductId
      End Get
      Set(value As Long)
        Dim OldProdId As Long = MyBase.ProductId

        MyBase.ProductId = value

        If OldProdId <> MyBase.ProductId Then
          If ProductInfo Is Nothing Then
            ' Writing 0 through the Long overload stores null, so a cleared product reads as no
            ' product rather than id 0.
            If MyBase.ProductId = 0 Then UpdateProperty(TranscriptProgramFieldNames.ProductId, 0)
            UpdateProperty(TranscriptProgramFieldNames.Subsystem, "")
            UpdateProperty(TranscriptProgramFieldNames.ParentProduct, "")
            UpdateProperty(TranscriptProgramFieldNames.ProductCode, "")
            UpdateProperty(TranscriptProgramFieldNames.RelatedProductDescription, "")
            ' The Integer literal widens to the Long overload, so this also stores null.
            UpdateProperty(TranscriptProgramFieldNames.SubIssueSeq, 0)
            UpdateProperty(TranscriptProgramFieldNames.SubIssueDate, Date.MinValue)
          Else
            UpdateProperty(TranscriptProgramFieldNames.Subsystem, ProductInfo.SubsystemString)
            UpdateProperty(TranscriptProgramFieldNames.ParentProduct, ProductInfo.ParentProduct)
            UpdateProperty(TranscriptProgramFieldNames.ProductCode, ProductInfo.ProductCode)
            UpdateProperty(TranscriptProgramFieldNames.RelatedProductDescription, ProductInfo.ShortName)
            UpdateProperty(TranscriptProgramFieldNames.SubIssueSeq, CLng(0))
            UpdateProperty(TranscriptProgramFieldNames.SubIssueDate, Date.MinValue)

          End If

          ' Subsystem may have changed, so the issue fields' read-only state is recomputed.
          SetReadOnlyOnSubsystemChange()
        End If
      End Set
    End Property

    ''' <summary>
    ''' True only when ProgramExamInfo exists and holds at least one entry; a null collection counts
    ''' as none.
    ''' </summary>
    Public Overrides ReadOnly Property HasRequiredExams() As Boolean
      Get
        If ProgramExamInfo IsNot Nothing AndAlso ProgramExamInfo.Count > 0 Then
          Return True
        End If
        Return False
      End Get
    End Property


    ''' <summary>
    ''' Reads and writes only the local field, so the value is not persisted with the row.
    ''' </summary>
    Public Overrides Property UploadBatchId As String
      Get
        Return _UploadBatchId
      End Get
      Set(value As String)
        _UploadBatchId = value
      End Set
    End Property

    ''' <summary>
    ''' Setting the same value exits at once. Otherwise the name is copied from the resolved
    ''' sponsor's LabelName with read-only lifted for the write. Clearing the id to "" also nulls
    ''' the SPONSOR_SUB_CUST column and blanks the name.
    ''' </summary>
    Public Overrides Property SponsorMasterCustomer As String
      Get
        Return MyBase.SponsorMasterCustomer
      End Get
      Set(value As String)
        If SponsorMasterCustomer = value Then Exit Property

        MyBase.SponsorMasterCustomer = value

        If SponsorInfo IsNot Nothing Then
          Me.ReadOnly(TranscriptProgramFieldNames.SponsorName) = False
          SponsorName = SponsorInfo.LabelName
          ' Name stays locked while a sponsor id is set, so it can only be typed by hand when no
          ' sponsor is linked.
          Me.ReadOnly(TranscriptProgramFieldNames.SponsorName) = SponsorMasterCustomer <> ""

        End If

        If SponsorMasterCustomer = "" Then
          SourceRow("SPONSOR_SUB_CUST") = DBNull.Value
          SponsorName = ""

        End If
      End Set
    End Property

    ''' <summary>
    ''' No equality short-circuit here: every set re-reads SponsorInfo and refreshes the name when
    ''' the master and sub pair resolves.
    ''' </summary>
    Public Overrides Property SponsorSubCustomer As Integer
      Get
        Return MyBase.SponsorSubCustomer
      End Get
      Set(value As Integer)

        MyBase.SponsorSubCustomer = value

        If SponsorInfo IsNot Nothing Then
          Me.ReadOnly(TranscriptProgramFieldNames.SponsorName) = False
          SponsorName = SponsorInfo.LabelName
          Me.ReadOnly(TranscriptProgramFieldNames.SponsorName) = SponsorMasterCustomer <> ""
        End If
      End Set
    End Property

    ''' <summary>
    ''' The read-only flag is lifted around the base write so this setter works even while the name
    ''' is locked. It is then re-locked whenever a sponsor id is present.
    ''' </summary>
    Public Overrides Property SponsorName As String
      Get
        Return MyBase.SponsorName
      End Get
      Set(value As String)
        If SponsorName = value Then Exit Property
        Me.ReadOnly(TranscriptProgramFieldNames.SponsorName) = False

        MyBase.SponsorName = value

        Me.ReadOnly(TranscriptProgramFieldNames.SponsorName) = SponsorMasterCustomer <> ""
      End Set
    End Property

    ''' <summary>
    ''' Same write as the SponsorName setter but without the equality check, so the base setter is
    ''' reached even when the value is unchanged.
    ''' </summary>
    Private WriteOnly Property SetSponsorName As String
      Set(value As String)
        Me.ReadOnly(TranscriptProgramFieldNames.SponsorName) = False

        MyBase.SponsorName = value

        Me.ReadOnly(TranscriptProgramFieldNames.SponsorName) = SponsorMasterCustomer <> ""
      End Set
    End Property

    ''' <summary>
    ''' Mirrors SponsorMasterCustomer for the joint sponsor: no-op when unchanged, name filled from
    ''' JointSponsorInfo, and the sub id and name cleared when the id becomes "".
    ''' </summary>
    Public Overrides Property JointSponsorMasterCustomer As String
      Get
        Return MyBase.JointSponsorMasterCustomer
      End Get
      Set(value As String)
        If JointSponsorMasterCustomer = value Then Exit Property

        MyBase.JointSponsorMasterCustomer = value

        If JointSponsorInfo IsNot Nothing Then
          Me.ReadOnly(TranscriptProgramFieldNames.JointSponsorName) = False
          JointSponsorName = JointSponsorInfo.LabelName
          Me.ReadOnly(TranscriptProgramFieldNames.JointSponsorName) = JointSponsorMasterCustomer <> ""

        End If

        If JointSponsorMasterCustomer = "" Then

          SourceRow("JOINT_SPONSOR_SUB_CUST") = DBNull.Value
          JointSponsorName = ""

        End If
      End Set
    End Property

    ''' <summary>
    ''' Like SponsorSubCustomer, refreshes the joint sponsor name on every set whenever
    ''' JointSponsorInfo resolves.
    ''' </summary>
    Public Overrides Property JointSponsorSubCustomer As Integer
      Get
        Return MyBase.JointSponsorSubCustomer
      End Get
      Set(value As Integer)

        MyBase.JointSponsorSubCustomer = value

        If JointSponsorInfo IsNot Nothing Then
          Me.ReadOnly(TranscriptProgramFieldNames.JointSponsorName) = False
          JointSponsorName = JointSponsorInfo.LabelName
          Me.ReadOnly(TranscriptProgramFieldNames.JointSponsorName) = JointSponsorMasterCustomer <> ""
        End If
      End Set
    End Property

    ''' <summary>
    ''' Unlocks around the base write, then locks the joint sponsor name again whenever a joint
    ''' sponsor id is set.
    ''' </summary>
    Public Overrides Property JointSponsorName As String
      Get
        Return MyBase.JointSponsorName
      End Get
      Set(value As String)
        If JointSponsorName = value Then Exit Property

        Me.ReadOnly(TranscriptProgramFieldNames.JointSponsorName) = False
        MyBase.JointSponsorName = value
        Me.ReadOnly(TranscriptProgramFieldNames.JointSponsorName) = JointSponsorMasterCustomer <> ""
      End Set
    End Property

    ''' <summary>
    ''' Joint sponsor counterpart of SetSponsorName, with no equality check.
    ''' </summary>
    Private WriteOnly Property SetJointSponsorName As String
      Set(value As String)
        Me.ReadOnly(TranscriptProgramFieldNames.JointSponsorName) = False

        MyBase.JointSponsorName = value

        Me.ReadOnly(TranscriptProgramFieldNames.JointSponsorName) = JointSponsorMasterCustomer <> ""
      End Set
    End Property

    ''' <summary>
    ''' Location counterpart of the sponsor logic: name from LocationInfo.LabelName, and
    ''' LOCATION_SUB_CUST nulled and the name blanked when the id is cleared.
    ''' </summary>
    Public Overrides Property LocationMasterCustomer As String
      Get
        Return MyBase.LocationMasterCustomer
      End Get
      Set(value As String)
        If LocationMasterCustomer = value Then Exit Property
        MyBase.LocationMasterCustomer = value

        If LocationInfo IsNot Nothing Then
          Me.ReadOnly(TranscriptProgramFieldNames.LocationName) = False
          LocationName = LocationInfo.LabelName
          Me.ReadOnly(TranscriptProgramFieldNames.LocationName) = LocationMasterCustomer <> ""
        End If

        If LocationMasterCustomer = "" Then
          SourceRow("LOCATION_SUB_CUST") = DBNull.Value
          LocationName = ""

        End If
      End Set
    End Property

    ''' <summary>
    ''' Refreshes LocationName on every set when LocationInfo resolves for the current pair.
    ''' </summary>
    Public Overrides Property LocationSubCustomer As Integer
      Get
        Return MyBase.LocationSubCustomer
      End Get
      Set(value As Integer)
        MyBase.LocationSubCustomer = value

        If LocationInfo IsNot Nothing Then
          Me.ReadOnly(TranscriptProgramFieldNames.LocationName) = False
          LocationName = LocationInfo.LabelName
          Me.ReadOnly(TranscriptProgramFieldNames.LocationName) = LocationMasterCustomer <> ""
        End If
      End Set
    End Property

    ''' <summary>
    ''' LocationName is editable by hand only when no location id is set.
    ''' </summary>
    Public Overrides Property LocationName As String
      Get
        Return MyBase.LocationName
      End Get
      Set(value As String)
        If LocationName = value Then Exit Property
        Me.ReadOnly(TranscriptProgramFieldNames.LocationName) = False

        MyBase.LocationName = value

        Me.ReadOnly(TranscriptProgramFieldNames.LocationName) = LocationMasterCustomer <> ""
      End Set
    End Property

    ''' <summary>
    ''' Location counterpart of SetSponsorName, with no equality check.
    ''' </summary>
    Private WriteOnly Property SetLocationName As String
      Set(value As String)
        Me.ReadOnly(TranscriptProgramFieldNames.LocationName) = False
        MyBase.LocationName = value
        Me.ReadOnly(TranscriptProgramFieldNames.LocationName) = LocationMasterCustomer <> ""
      End Set
    End Property

    ''' <summary>
    ''' Long.MinValue is treated as a request for null, but only when it differs from the current
    ''' value. Every set, even an unchanged one, clears SubIssueDate and recomputes whether it is
    ''' required.
    ''' </summary>
    Public Overrides Property SubIssueSeq As Long
      Get
        Return MyBase.SubIssueSeq
      End Get
      Set(value As Long)
        Dim IsChanged As Boolean = Not (SubIssueSeq = value)

        If IsChanged AndAlso value = Long.MinValue Then
          SetNull(TranscriptProgramFieldNames.SubIssueSeq)
        Else
          MyBase.SubIssueSeq = value

        End If

        SubIssueDate = Date.MinValue
        Required(TranscriptProgramFieldNames.SubIssueDate) = (SubIssueSeq > 0)
      End Set
    End Property

    ''' <summary>
    ''' Returns False without adding rows when the type is not COURSE, EXAM or PRODUCT, or when no
    ''' matching order lines exist. Otherwise it draws a new batch id and job id and adds one upload
    ''' row per ship-to customer. Rows are added to NewTranscriptUpload but not saved here.
    ''' </summary>
    Public Overrides Function PopulateFromOrders(ByVal StartDate As String, ByVal EndDate As String, ByVal CreditType As String, ByVal Credits As Decimal, ByVal TestVersion As String) As Boolean
      Dim UploadStatusDescExist As Boolean
      TranscriptUploads.Fill()
      Dim nCustTrans As ITranscriptUpload
      Dim CloneOrderDesc As IOrderDetail

      Dim OrderDesc As IOrderDetails = GetCollection(NamespaceEnum.OrderInfo, "OrderDetails")

      If Not StringInArr(RelatedProductTypeCodeString, New String() {"COURSE", "EXAM", "PRODUCT"}) Then
        Return False
      End If

      ' The date parameters shadow the StartDate property, so the order date bounds come from the
      ' caller, not from the program's own dates.
      OrderDesc = GetOrderDetails(CreditType, StartDate, EndDate)

      If OrderDesc.Count = 0 Then
        Return False
      End If

      UploadBatchId = CStr(GetUploadBatchID())
      _JobId = App.NextNumber("TRS_JOB", "TRS_JOB_ID")

      For Each CloneOrderDesc In OrderDesc
        UploadStatusDescExist = False
        ' NewTranscriptUpload includes rows added earlier in this loop. A customer appearing on
        ' several order lines therefore gets one new row, built from the first matching line.
        For Each nCustTrans In NewTranscriptUpload 'checks if order is already created 
          If nCustTrans.MasterCustomerId = CloneOrderDesc.ShipMasterCustomerId AndAlso nCustTrans.SubCustomerId = CloneOrderDesc.ShipSubCustomerId Then
            UploadStatusDescExist = True
            Exit For
          End If
        Next

        If Not UploadStatusDescExist Then
          nCustTrans = NewTranscriptUpload.AddNew
          With nCustTrans
            .JobId = _JobId
            .UploadBatchId = _UploadBatchId
            .OrganizationId = CloneOrderDesc.OrganizationId
            .OrganizationUnitId = CloneOrderDesc.OrganizationUnitId
            .ProgramTitle = ProgramTitle
            .ProgramID = ProgramId

            If ProductInfo IsNot Nothing Then
              .SubProgram = ProductInfo.ProductCode
            End If

            .CECreditTypeCode = CreditType
            .CECredits = Credits
            ' Meeting lines take the credit date from the meeting product's EndDate; every other
            ' line uses the order line's status date.
            If StringsEqual(CloneOrderDesc.Subsystem, "MTG") Then
              'Meeting logic
              .CECreditDate = CloneOrderDesc.Product.MeetingProduct.EndDate
            Else
              .CECreditDate = CloneOrderDesc.LineStatusDate
            End If

            .GradeCode = .GradeCode.List(CloneOrderDesc.GradeCodeString).ToCodeObject

            .MasterCustomerId = CloneOrderDesc.ShipMasterCustomerId
            .SubCustomerId = CloneOrderDesc.ShipSubCustomerId

            .OrderNumber = CloneOrderDesc.OrderNumber
            .OrderLineNumber = CloneOrderDesc.OrderLineNumber

            .ProductId = CloneOrderDesc.ProductId
            .AttendanceFlag = CloneOrderDesc.AttendanceFlag

            ' Exam and course codes come from this program's own product education record, not
            ' from the ordered product, so every row in the run gets the same codes.
            If ProductInfo IsNot Nothing Then
              If ProductInfo.Education IsNot Nothing Then
                .ExamCode = ProductInfo.Education.ExamCode
              End If
            End If
            .ExamFormId = CStr(CloneOrderDesc.ExamId)

            .TestVersion = TestVersion

            If ProductInfo IsNot Nothing Then
              If ProductInfo.Education IsNot Nothing Then
                .CourseCode = ProductInfo.Education.CourseCode
              End If
            End If
          End With
        End If
      Next

      ' Reloads the job's rows only if _IsFilterAdded is still False; the result is True whenever
      ' rows were added.
      RefreshTranscriptUpload()
      Return True

    End Function

    ''' <summary>
    ''' Cached by ProgramId. A non-empty result replaces the cache. An empty result is not cached,
    ''' so the getter returns whatever was cached before (Nothing on first use) and queries again on
    ''' the next read.
    ''' </summary>
    Public Overrides ReadOnly Property CECreditTypeCodeList() As ICodeList
      Get
        ' Built on every read, even when the cached list is returned.
        Dim nCECreditTypeCode As New CECreditTypeCode(SourceRow, "Program_id", Me)

        If _ProgramId <> ProgramId OrElse _ListToReturnList Is Nothing Then
          Dim nParameter As ICodeParameter = New CodeParameter(TranscriptCreditTypeFieldNames.ProgramId, "PROGRAM_ID", True)
          nCECreditTypeCode.Parameters.Add(nParameter)

          If nCECreditTypeCode.List.Count > 0 Then
            _ListToReturnList = nCECreditTypeCode.List
            _ProgramId = ProgramId
          End If
        End If

        Return _ListToReturnList
      End Get
    End Property

    ''' <summary>
    ''' Filtered once by ProgramId and filled. With no ProgramId, the always-false condition "1=2"
    ''' yields an empty collection instead of every customer transcript.
    ''' </summary>
    Public Overrides ReadOnly Property NewCustomerTranscriptInfo() As ITranscriptCustomerTranscripts
      Get
        If Not _IsFilterAdded Then
          If ProgramId IsNot Nothing AndAlso Not StringsEqual(ProgramId, "") Then
            MyBase.NewCustomerTranscriptInfo.Filter.Add(TranscriptProgramFieldNames.ProgramId, ProgramId)
          Else
            MyBase.NewCustomerTranscriptInfo.Filter.Add(New FilterItem("1=2"))
          End If

          MyBase.NewCustomerTranscriptInfo.Fill()
          _IsFilterAdded = True
        End If
        Return MyBase.NewCustomerTranscriptInfo
      End Get
    End Property


    ''' <summary>
    ''' Saved programs trigger RefreshTranscriptUpload before returning the collection. New
    ''' programs, with or without edits, get the base collection untouched, since they have no job
    ''' rows yet.
    ''' </summary>
    Public Overrides ReadOnly Property NewTranscriptUpload() As ITranscriptUploads
      Get
        If (ObjectState <> BusinessObjectState.NewNotDirty) AndAlso (ObjectState <> BusinessObjectState.NewDirty) Then
          RefreshTranscriptUpload()
        End If

        Return MyBase.NewTranscriptUpload
      End Get
    End Property

#End Region

#Region "In-house developed Method"

    ''' <summary>
    ''' Passes String.Empty as the sub program, so a blank column 9 leaves SubProgram empty.
    ''' </summary>
    Public Overrides Function UploadASCIIFile(ByVal pstrFileName As String, ByVal pintUploadBatchId As Integer, ByVal pstrCECreditType As String, ByVal pdecCECredits As Decimal, ByVal pdtCECreditDate As Date) As Boolean
      Return UploadASCIIFile(pstrFileName, pintUploadBatchId, pstrCECreditType, pdecCECredits, pdtCECreditDate, String.Empty)
    End Function

    ''' <summary>
    ''' Reads a tab-separated file and adds one upload row per line, using fixed columns 0 to 17:
    ''' customer id, sub id, last name, program, exam, form, test version, course, product, sub
    ''' program, grade, pass/fail, credit type, credits, attendance, order, order line and comments.
    ''' Columns beyond the line's length are skipped, so the parameter defaults only fill columns
    ''' that are present but empty. For example, "ABC&lt;tab&gt;5" sets only MasterCustomerId "ABC",
    ''' SubCustomerId 5 and an empty PassFailCodeString, besides the job, batch, org and date
    ''' fields.
    ''' </summary>
    Public Overrides Function UploadASCIIFile(ByVal pstrFileName As String, ByVal pintUploadBatchId As Integer, ByVal pstrCECreditType As String, ByVal pdecCECredits As Decimal, ByVal pdtCECreditDate As Date, ByVal pstrSubProgram As String) As Boolean

      Dim strTemp() As String
      Dim nTranscriptUpload As ITranscriptUpload
      Dim nTranscriptUploads As ITranscriptUploads
      Dim intLineNo As Integer = 0
      Dim nFileStream As IO.StreamReader
      Dim strLine As String
      Dim strSkippedLineNo As String = ""
      Dim boolAllowToUpload As Boolean = True

      ' Opened outside the Try, so a missing or unreadable file throws straight to the caller;
      ' once open, Finally always closes it.
      nFileStream = IO.File.OpenText(pstrFileName)

      Try
        nTranscriptUploads = GetCollection(NamespaceEnum.TranscriptInfo, "TranscriptUploads")
        _UploadBatchId = CStr(pintUploadBatchId)
        _JobId = App.NextNumber("TRS_JOB", "TRS_JOB_ID")
        ' Reset so the refresh after saving reloads rows for this new job.
        _IsFilterAdded = False

        strLine = nFileStream.ReadLine
        While strLine IsNot Nothing
          Try
            Dim intMaxIndex As Integer
            intLineNo = intLineNo + 1
            strTemp = strLine.Split(ControlChars.Tab)
            intMaxIndex = strTemp.GetUpperBound(0)

            nTranscriptUpload = nTranscriptUploads.AddNew

            With nTranscriptUpload

              .JobId = _JobId
              .UploadBatchId = UploadBatchId
              .OrganizationId = BusinessContext.OrgId
              .OrganizationUnitId = BusinessContext.OrgUnitId
              ' Date.MinValue means no date was given, and the row keeps its own default.
              If pdtCECreditDate <> Date.MinValue Then
                .CECreditDate = pdtCECreditDate
              End If

              If intMaxIndex >= 0 Then .MasterCustomerId = strTemp(0)

              Try
                ' TryParse leaves 0 on a non-numeric value instead of failing the line; the
                ' product id, order line and credits columns behave the same way.
                If intMaxIndex >= 1 Then Integer.TryParse(strTemp(1), .SubCustomerId)

                If intMaxIndex >= 2 Then .LastName = strTemp(2)

                If intMaxIndex >= 3 Then
                  ' An empty program column falls back to this program's id and title; a filled
                  ' one sets only the id.
                  If String.IsNullOrEmpty(strTemp(3)) Then
                    .ProgramID = ProgramId
                    .ProgramTitle = ProgramTitle
                  Else
                    .ProgramID = strTemp(3)
                  End If
                End If

                If intMaxIndex >= 4 Then .ExamCode = strTemp(4)

                If intMaxIndex >= 5 Then .ExamFormId = strTemp(5)

                If intMaxIndex >= 6 Then .TestVersion = strTemp(6)

                If intMaxIndex >= 7 Then .CourseCode = strTemp(7)

                If intMaxIndex >= 8 Then Long.TryParse(strTemp(8), .ProductId)

                If intMaxIndex >= 9 Then
                  ' Whitespace-only counts as blank here, unlike the other columns, which test
                  ' only for empty.
                  If String.IsNullOrEmpty(strTemp(9).Trim) Then
                    .SubProgram = pstrSubProgram
                  Else
                    .SubProgram = strTemp(9)
                  End If
                End If

                If intMaxIndex >= 10 Then
                  .GradeCode = .GradeCode.List(strTemp(10)).ToCodeObject
                End If


                ' Only a value found in the pass/fail code list is kept; a missing, empty or
                ' unknown value becomes "".
                If intMaxIndex >= 11 AndAlso Not String.IsNullOrEmpty(strTemp(11)) AndAlso .PassFailCode.List.Contains(strTemp(11)) Then
                  .PassFailCodeString = strTemp(11)
                Else
                  .PassFailCodeString = ""
                End If

                If intMaxIndex >= 12 Then
                  If String.IsNullOrEmpty(strTemp(12)) Then
                    .CECreditTypeCode = pstrCECreditType
                  Else
                    .CECreditTypeCode = strTemp(12)
                  End If
                End If

                If intMaxIndex >= 13 Then
                  If String.IsNullOrEmpty(strTemp(13)) Then
                    .CECredits = pdecCECredits
                  Else
                    Decimal.TryParse(strTemp(13), .CECredits)
                  End If
                End If

                If intMaxIndex >= 14 Then
                  If String.IsNullOrEmpty(strTemp(14)) Then
                    .AttendanceFlag = True
                  Else
                    ' A blank column means attended; otherwise only an exact "Y" is true, so "y"
                    ' or "N" give False.
                    .AttendanceFlag = (strTemp(14) = "Y")
                  End If
                End If

                If intMaxIndex >= 15 Then .OrderNumber = strTemp(15)

                If intMaxIndex >= 16 Then Integer.TryParse(strTemp(16), .OrderLineNumber)

                If intMaxIndex >= 17 Then .Comments = strTemp(17)

              Catch exSS As Exception
                ' A field-level failure is written on the row's status description with the line
                ' number, and the row stays in the collection.
                .UploadStatusDescription = "Error: Failed to upload from file. Check the file format. Line No. <" & CStr(intLineNo) & ">" & exSS.Message
              End Try
            End With
          Catch ex As Exception
            If strSkippedLineNo = "" Then
              ' Exceptions outside the field block, such as from AddNew, are gathered into one
              ' message listing the line numbers, e.g. "... Skipped Line No(s). 3, 7".
              strSkippedLineNo = "Error: Failed to upload from file. Check the file format. Skipped Line No(s). " & CStr(intLineNo)
            Else
              strSkippedLineNo = strSkippedLineNo & ", " & intLineNo.ToString
            End If
          End Try

          strLine = nFileStream.ReadLine
        End While

        If Not String.IsNullOrEmpty(strSkippedLineNo) Then
          ' When lines were skipped, the caller is asked through a validation issue on the last
          ' row added, and nothing is saved unless it answers OK.
          If Not ContinueUploadingWithErrors(nTranscriptUpload, strSkippedLineNo) Then
            boolAllowToUpload = False
          End If
        End If
        If boolAllowToUpload Then nTranscriptUploads.Save()
        ' Runs whether or not the save happened, so the view reflects what is stored for the job.
        RefreshTranscriptUpload()

        ' True whenever no exception escapes, including when the save was withheld.
        UploadASCIIFile = True

      Finally

        If nFileStream IsNot Nothing Then nFileStream.Close()

      End Try

    End Function

    ''' <summary>
    ''' Runs the upload procedure in EDIT mode for the current _JobId with repeat transcripts "N".
    ''' The reset flag makes the closing refresh reload the job's rows.
    ''' </summary>
    Public Overrides Function ValidateUploadData(ByVal pintUploadBatchId As Integer, ByVal pstrCECreditType As String, ByVal pdecCECredits As Decimal, ByVal pdtCECreditDate As Date) As Boolean

      _IsFilterAdded = False
      Return UploadTranscripts("TRN005A", "EDIT", "APPROVED PROGRAM", "N")

    End Function

    ''' <summary>
    ''' Same procedure in PROD mode; the caller's flag decides whether repeat transcripts are
    ''' included.
    ''' </summary>
    Public Overrides Function CreateTranscriptFromUploadData(ByVal pintUploadBatchId As Integer, ByVal pstrCECreditType As String, ByVal pdecCECredits As Decimal, ByVal pdtCECreditDate As Date, ByVal pstrIncludeRepeatTranscript As String) As Boolean
      _IsFilterAdded = False
      Return UploadTranscripts("TRN005A", "PROD", "APPROVED PROGRAM", pstrIncludeRepeatTranscript)
    End Function

    ''' <summary>
    ''' PROD run under the "TRN005C" caller with the "UPLOAD ORDERS" control, always including
    ''' repeats, for rows built by PopulateFromOrders.
    ''' </summary>
    Public Overrides Function UploadOrders() As Boolean
      _IsFilterAdded = False
      Return UploadTranscripts("TRN005C", "PROD", "UPLOAD ORDERS", "Y")
    End Function

    ''' <summary>
    ''' Does nothing once _IsFilterAdded is True. Otherwise it replaces every filter on the upload
    ''' collection with one for the current job and fills it. With no job yet, "1=2" gives an empty
    ''' collection.
    ''' </summary>
    Public Overrides Function RefreshTranscriptUpload() As Boolean
      If Not _IsFilterAdded Then
        Dim nTranscriptUploads As ITranscriptUploads = MyBase.NewTranscriptUpload
        Dim intCount As Integer

        ' Removal runs from the last index down, so removing an item never shifts the indexes
        ' still to be visited.
        For intCount = nTranscriptUploads.Filter.Count - 1 To 0 Step -1
          nTranscriptUploads.Filter.Remove(nTranscriptUploads.Filter.Item(intCount))
        Next intCount

        If _JobId > 0 Then
          nTranscriptUploads.Filter.Add(New FilterItem("job_id = " & _JobId))
        Else
          nTranscriptUploads.Filter.Add(New FilterItem("1=2"))
        End If
        nTranscriptUploads.Fill()
        _IsFilterAdded = True
        nTranscriptUploads = Nothing

      End If
    End Function

    ''' <summary>
    ''' Zero until an upload run in this instance has drawn a job number.
    ''' </summary>
    Public Overrides Function GetJobID() As Long
      Return _JobId
    End Function
#End Region

#Region "Validations, Private methods and Logic"

    ''' <summary>
    ''' Dates first, then related product, then customers; each step only records issues and none
    ''' stops the others.
    ''' </summary>
    Private Sub ValidateDataIntegrity()
      DateValidations()
      RelatedProductValidations()
      AssociatedCustomerValidations()
    End Sub

    ''' <summary>
    ''' Exactly one group, product, exam or course, becomes required and editable, matching the
    ''' type; any other type, including empty, locks and un-requires all of them.
    ''' </summary>
    Private Sub SetRequiredAndReadOnlyOnRelatedProductTypeChange()
      Dim strCurrentRelatedProductType As String = RelatedProductTypeCodeString

      Dim boolIsRelatedProductTypeProduct As Boolean = StringsEqual(RelatedProductTypeCodeString, "PRODUCT")
      Dim boolIsRelatedProductTypeExam As Boolean = StringsEqual(RelatedProductTypeCodeString, "EXAM")
      Dim boolIsRelatedProductTypeCourse As Boolean = StringsEqual(RelatedProductTypeCodeString, "COURSE")

      Required(TranscriptProgramFieldNames.ProductId) = boolIsRelatedProductTypeProduct
      Me.ReadOnly(TranscriptProgramFieldNames.ProductId) = Not boolIsRelatedProductTypeProduct

      Required(TranscriptProgramFieldNames.ParentProduct) = boolIsRelatedProductTypeProduct
      Required(TranscriptProgramFieldNames.ProductCode) = boolIsRelatedProductTypeProduct
      Required(TranscriptProgramFieldNames.Subsystem) = boolIsRelatedProductTypeProduct
      Required(TranscriptProgramFieldNames.RelatedProductDescription) = boolIsRelatedProductTypeProduct

      Me.ReadOnly(TranscriptProgramFieldNames.ParentProduct) = Not boolIsRelatedProductTypeProduct
      Me.ReadOnly(TranscriptProgramFieldNames.ProductCode) = Not boolIsRelatedProductTypeProduct
      Me.ReadOnly(TranscriptProgramFieldNames.Subsystem) = Not boolIsRelatedProductTypeProduct
      Me.ReadOnly(TranscriptProgramFieldNames.RelatedProductDescription) = Not boolIsRelatedProductTypeProduct

      Required(TranscriptProgramFieldNames.ExamCode) = boolIsRelatedProductTypeExam
      Me.ReadOnly(TranscriptProgramFieldNames.ExamCode) = Not boolIsRelatedProductTypeExam

      Required(TranscriptProgramFieldNames.CourseCode) = boolIsRelatedProductTypeCourse
      Me.ReadOnly(TranscriptProgramFieldNames.CourseCode) = Not boolIsRelatedProductTypeCourse
    End Sub

    ''' <summary>
    ''' Issue sequence and date are editable only for the "SUB" subsystem; any other subsystem locks
    ''' them.
    ''' </summary>
    Private Sub SetReadOnlyOnSubsystemChange()
      Dim boolIsSubsystemSubscription As Boolean = StringsEqual(Subsystem, "SUB")

      Me.ReadOnly(TranscriptProgramFieldNames.SubIssueSeq) = Not boolIsSubsystemSubscription
      Me.ReadOnly(TranscriptProgramFieldNames.SubIssueDate) = Not boolIsSubsystemSubscription
    End Sub

    ''' <summary>
    ''' Cascades must write fields the user cannot edit. Each overload saves the read-only flag,
    ''' clears it, writes with ImplicitSet and restores the saved flag.
    ''' </summary>
    Private Sub UpdateProperty(ByVal strPropertyName As String, ByVal strValue As String)
      Dim boolReadOnly As Boolean = Me.ReadOnly(strPropertyName)

      Me.ReadOnly(strPropertyName) = False
      SetPropertyValue(Schema.Item(strPropertyName), strValue, ValuePropogationFlags.ImplicitSet)
      Me.ReadOnly(strPropertyName) = boolReadOnly
    End Sub

    Private Sub UpdateProperty(ByVal strPropertyName As String, ByVal cValue As ICode)
      Dim boolReadOnly As Boolean = Me.ReadOnly(strPropertyName)

      Me.ReadOnly(strPropertyName) = False
      SetPropertyValue(Schema.Item(strPropertyName), cValue, ValuePropogationFlags.ImplicitSet)
      Me.ReadOnly(strPropertyName) = boolReadOnly
    End Sub

    Private Sub UpdateProperty(ByVal strPropertyName As String, ByVal dtValue As Date)
      Dim boolReadOnly As Boolean = Me.ReadOnly(strPropertyName)

      Me.ReadOnly(strPropertyName) = False
      SetPropertyValue(Schema.Item(strPropertyName), dtValue, ValuePropogationFlags.ImplicitSet)
      Me.ReadOnly(strPropertyName) = boolReadOnly
    End Sub

    ''' <summary>
    ''' Zero is stored as null rather than 0, which is why the cascades pass CLng(0) or a widened 0
    ''' to clear id fields.
    ''' </summary>
    Private Sub UpdateProperty(ByVal strPropertyName As String, ByVal lngValue As Long)
      Dim boolReadOnly As Boolean = Me.ReadOnly(strPropertyName)

      Me.ReadOnly(strPropertyName) = False

      If lngValue = 0 Then
        SetNull(strPropertyName)
      Else
        SetPropertyValue(Schema.Item(strPropertyName), lngValue, ValuePropogationFlags.ImplicitSet)
      End If

      Me.ReadOnly(strPropertyName) = boolReadOnly
    End Sub

    ''' <summary>
    ''' Booleans are written through Setter rather than SetPropertyValue.
    ''' </summary>
    Private Sub UpdateProperty(ByVal strPropertyName As String, ByVal boolValue As Boolean)
      Dim boolReadOnly As Boolean = Me.ReadOnly(strPropertyName)

      Me.ReadOnly(strPropertyName) = False
      Setter(strPropertyName, boolValue)
      Me.ReadOnly(strPropertyName) = boolReadOnly
    End Sub

    ''' <summary>
    ''' An unresolved sponsor counts as active, because that case is reported by the INVALID_SPONSOR
    ''' check instead. A resolved one must be active and have record type "C" or "I", or "S"/"T" in
    ''' the current org and unit.
    ''' </summary>
    Private Function IsSponsorActive() As Boolean
      If SponsorInfo IsNot Nothing Then
        With SponsorInfo
          If .IsCustomerActive Then
            If IsCompany(.RecordType) Then Return True
            If IsIndividual(.RecordType) Then Return True
            If IsCommitteeOrSubGroup(.RecordType, .OrganizationId, .OrganizationUnitId) Then Return True
          End If
          Return False
        End With
      Else
        Return True
      End If
    End Function

    ''' <summary>
    ''' Same rule as IsSponsorActive, applied to the joint sponsor.
    ''' </summary>
    Private Function IsJointSponsorActive() As Boolean
      If JointSponsorInfo IsNot Nothing Then
        With JointSponsorInfo
          If .IsCustomerActive Then
            If IsCompany(.RecordType) Then Return True
            If IsIndividual(.RecordType) Then Return True
            If IsCommitteeOrSubGroup(.RecordType, .OrganizationId, .OrganizationUnitId) Then Return True
          End If
          Return False
        End With
      Else
        Return True
      End If
    End Function

    ''' <summary>
    ''' Stricter than the sponsor checks: record type "I" is not accepted, so an active "I" location
    ''' reports as inactive.
    ''' </summary>
    Private Function IsLocationActive() As Boolean
      If LocationInfo IsNot Nothing Then
        With LocationInfo
          If Not (.IsCustomerActive AndAlso (IsCompany(.RecordType) OrElse IsCommitteeOrSubGroup(.RecordType, .OrganizationId, .OrganizationUnitId))) Then Return False
        End With
      End If
      Return True
    End Function


    ''' <summary>
    ''' Record type "S" or "T" qualifies only when the customer's org and unit match the current
    ''' business context.
    ''' </summary>
    Private Function IsCommitteeOrSubGroup(ByVal RecordType As String, ByVal OrganizationID As String, ByVal OrganizationUnitId As String) As Boolean
      Return (StringsEqual(RecordType, "S") OrElse StringsEqual(RecordType, "T")) AndAlso OrganizationID = BusinessContext.OrgId AndAlso OrganizationUnitId = BusinessContext.OrgUnitId
    End Function

    Private Function IsCompany(ByVal RecordType As String) As Boolean
      Return StringsEqual(RecordType, "C")
    End Function

    Private Function IsIndividual(ByVal RecordType As String) As Boolean
      Return StringsEqual(RecordType, "I")
    End Function

    ''' <summary>
    ''' Assert raises when its condition is true, so each issue fires only when both dates are set
    ''' and StartDate is later. Start on the 10th with end on the 9th raises "ED_&lt;_SD"; equal
    ''' dates pass.
    ''' </summary>
    Private Sub DateValidations()
      '-Start Date must be before End Date
      InvalidDateIssue.Assert(Not IsNullDate(StartDate) AndAlso
        Not IsNullDate(EndDate) AndAlso
        StartDate > EndDate, Me, "ED_<_SD")

      '-Start Date must be before Valid Until Date
      InvalidDateIssue.Assert(Not IsNullDate(StartDate) AndAlso
        Not IsNullDate(ValidUntilDate) AndAlso
        StartDate > ValidUntilDate, Me, "VUD_<_SD")
    End Sub

    ''' <summary>
    ''' Each check only raises issues when its own code or id is filled, so running all three is
    ''' harmless whatever the type.
    ''' </summary>
    Private Sub RelatedProductValidations()
      ProductValidations()
      CourseValidations()
      ExamValidations()
    End Sub

    ''' <summary>
    ''' Needs a positive id that also resolves to product data.
    ''' </summary>
    Private Function IsProductValid() As Boolean
      Return ProductId > 0 AndAlso
             ProductInfo IsNot Nothing
    End Function

    ''' <summary>
    ''' The chosen issue must match both sequence and date in the product's issue list; anything but
    ''' a valid "SUB" product gives False.
    ''' </summary>
    Private Function IsSubscriptionIssueValid() As Boolean
      If IsProductValid() AndAlso StringsEqual(Subsystem, "SUB") Then
        Dim nConditions As New ListDictionary

        With nConditions
          .Add(SubscriptionIssueFieldNames.IssueSeq, SubIssueSeq)
          .Add(SubscriptionIssueFieldNames.IssueDate, SubIssueDate)
        End With

        Return ProductInfo.SubscriptionProduct.Issues.FindObject(nConditions) IsNot Nothing
      End If

      Return False
    End Function

    ''' <summary>
    ''' ProductId 0 means no product, so each product issue requires a positive id. The issue checks
    ''' after the first also require a valid product, which keeps ProductInfo from being read when
    ''' it is Nothing.
    ''' </summary>
    Private Sub ProductValidations()
      Dim boolIsInvalidProduct As Boolean = Not IsProductValid()

      '-Invalid Product 
      InvalidProductIssue.Assert(ProductId > 0 AndAlso
        boolIsInvalidProduct, Me)

      '-Expired Product 
      Dim boolIsProductExpired As Boolean = Not boolIsInvalidProduct AndAlso
                                 Not IsNullDate(ProductInfo.ExpirationDate) AndAlso
                                 App.ServerDateTime > ProductInfo.ExpirationDate

      ' Expired means ExpirationDate is set and the current server date and time is past it, so a
      ' product expiring today fails once that moment passes.
      ExpiredProductIssue.Assert(ProductId > 0 AndAlso
        boolIsProductExpired, Me)

      '- No Subscription Issues 
      NoSubscriptionIssue.Assert(Not boolIsInvalidProduct AndAlso
                                 Subsystem = "SUB" AndAlso
                                 ProductInfo.SubscriptionProduct.Issues.Count = 0, Me)

      '-Invalid Subscription Issue 
      InvalidSubscriptionIssue.Assert(Not boolIsInvalidProduct AndAlso
                                      Subsystem = "SUB" AndAlso
                                      SubIssueSeq > 0 AndAlso
                                      Not IsSubscriptionIssueValid(), Me)
    End Sub

    ''' <summary>
    ''' A code must be present and resolve to course data; an empty code is valid here only in the
    ''' sense that CourseValidations skips it.
    ''' </summary>
    Private Function IsCourseValid() As Boolean
      Return CourseCode.Length > 0 AndAlso
             CourseInfo IsNot Nothing
    End Function

    ''' <summary>
    ''' Raises INVALID_COURSE only for a non-empty code that does not resolve.
    ''' </summary>
    Private Sub CourseValidations()
      Dim boolIsInvalidCourse As Boolean = Not IsCourseValid()

      '-Invalid Course
      InvalidCourseIssue.Assert(CourseCode.Length > 0 AndAlso
        boolIsInvalidCourse, Me, "INVALID_COURSE")
    End Sub

    ''' <summary>
    ''' Needs a non-empty exam code that resolves to ExamInfo.
    ''' </summary>
    Private Function IsExamValid() As Boolean
      Return ExamCode.Length > 0 AndAlso
             ExamInfo IsNot Nothing
    End Function

    ''' <summary>
    ''' Reads ExamInfo.Details, so ExamInfo must already be non-null; ExamValidations ensures this
    ''' by checking IsExamValid first.
    ''' </summary>
    Private Function IsExamDetailValid() As Boolean
      If TestCodeString.Length > 0 AndAlso
         ExamInfo.Details IsNot Nothing Then
        Dim nConditions As New ListDictionary

        With nConditions
          .Add(ExamDetailFieldNames.ExamCode, ExamCode)
          .Add(ExamDetailFieldNames.TestCode, TestCodeString)
        End With

        Return ExamInfo.Details.FindObject(nConditions) IsNot Nothing
      End If

      Return False
    End Function

    ''' <summary>
    ''' Detail is checked only for a valid exam with a test code, against the exam-and-test pair in
    ''' the exam's details.
    ''' </summary>
    Private Sub ExamValidations()
      Dim boolIsInvalidExam As Boolean = Not IsExamValid()

      '-Invalid Exam
      InvalidExamIssue.Assert(ExamCode.Length > 0 AndAlso
        boolIsInvalidExam, Me, "INVALID_EXAM")

      '-Invalid Exam Detail
      InvalidExamIssue.Assert(Not boolIsInvalidExam AndAlso
        TestCodeString <> "" AndAlso
        Not IsExamDetailValid(), Me, "INVALID_EXAM_DTL")
    End Sub

    ''' <summary>
    ''' Each of the three customers with an id set is checked for existence and activity. Since the
    ''' Is*Active helpers return True when nothing resolves, an unknown id raises only the invalid
    ''' issue, not both.
    ''' </summary>
    Private Sub AssociatedCustomerValidations()
      '-Invalid Sponsor
      InvalidCustomerIssue.Assert(SponsorMasterCustomer <> "" AndAlso
        SponsorInfo Is Nothing, Me, "INVALID_SPONSOR")
      '-Inactive Sponsor
      InactiveCustomerIssue.Assert(SponsorMasterCustomer <> "" AndAlso
        Not IsSponsorActive(), Me, "INACTIVE_SPONSOR")

      '-Invalid Joint Sponsor
      InvalidCustomerIssue.Assert(JointSponsorMasterCustomer <> "" AndAlso
        JointSponsorInfo Is Nothing, Me, "INVALID_JOINT_SPONSOR")
      '-Inactive Joint Sponsor
      InactiveCustomerIssue.Assert(JointSponsorMasterCustomer <> "" AndAlso
        Not IsJointSponsorActive(), Me, "INACTIVE_JOINT_SPONSOR")

      '-Invalid Location
      InvalidCustomerIssue.Assert(LocationMasterCustomer <> "" AndAlso
        LocationInfo Is Nothing, Me, "INVALID_LOCATION")
      '-Inactive Location
      InactiveCustomerIssue.Assert(LocationMasterCustomer <> "" AndAlso
        Not IsLocationActive(), Me, "INACTIVE_LOCATION")
    End Sub

    ''' <summary>
    ''' Builds one WHERE fragment. It selects active lines in this org and unit, optionally bounded
    ''' by order date (an empty string skips that bound), on products linked to this program by the
    ''' 'UPLOAD' method and still valid at the line status date, or at the cycle end date for
    ''' meetings. The order must be active and the line must still have no transcript.
    ''' </summary>
    Private Function GetOrderDetails(ByVal CECreditTypeCode As String, ByVal Startdate As String, ByVal Enddate As String) As IOrderDetails
      Dim cOrderDetails As IOrderDetails = GetCollection(NamespaceEnum.OrderInfo, "OrderDetails")
      Dim nSQL As New StringBuilder

      With nSQL
        .Append(" ORDER_DETAIL.ORG_ID = " & QuoteString(OrganizationId))
        .Append(" AND ORDER_DETAIL.ORG_UNIT_ID = " & QuoteString(OrganizationUnitId))
        .Append(" AND ORDER_DETAIL.LINE_STATUS_CODE = 'A' ")

        If Startdate.Length > 0 Then
          .Append("  AND ORDER_DETAIL.ORDER_DATE >= ")
          .Append(QuoteString(Functions.InvariantDateFormat(Startdate)))
        End If

        If Enddate.Length > 0 Then
          .Append("  AND ORDER_DETAIL.ORDER_DATE <= ")
          .Append(QuoteString(Functions.InvariantDateFormat(Enddate)))
        End If

        .Append(" AND EXISTS(SELECT PRODUCT_ID FROM PRODUCT_EDUCATION PE ")
        .Append("             WHERE PE.PROGRAM_ID = " & QuoteString(ProgramId))
        .Append("               AND PE.PRODUCT_ID = ORDER_DETAIL.PRODUCT_ID ")
        .Append("               AND PE.TRN_LINK_METHOD_CODE = 'UPLOAD' ")
        .Append("               AND (PE.VALID_UNTIL_DATE IS NULL OR (PE.VALID_UNTIL_DATE >= ORDER_DETAIL.LINE_STATUS_DATE AND ORDER_DETAIL.SUBSYSTEM <> 'MTG') OR (PE.VALID_UNTIL_DATE >= ORDER_DETAIL.CYCLE_END_DATE AND ORDER_DETAIL.SUBSYSTEM = 'MTG'))) ")
        .Append(" AND EXISTS ( SELECT 1 FROM ORDER_MASTER WHERE ORDER_MASTER.ORDER_NO = ORDER_DETAIL.ORDER_NO AND ORDER_MASTER.ORDER_STATUS_CODE = 'A')  ")
        .Append(" AND ORDER_DETAIL.TRANSCRIPT_CREATED_FLAG = 'N'  ")
      End With

      With cOrderDetails
        .Filter.Add(New FilterItem(nSQL.ToString))
        ' The whole fragment is passed as a single raw filter item, with each value quoted through
        ' QuoteString.
        .Fill(True)
      End With

      Return cOrderDetails
    End Function

    ''' <summary>
    ''' The next number is converted to Integer, so CInt throws OverflowException once the sequence
    ''' passes Integer.MaxValue.
    ''' </summary>
    Private Function GetUploadBatchID() As Integer
      Return CInt(CStr(App.NextNumber("TRN_CUS_TRANSCRIPT", "UPLOAD_BATCH_ID")))
    End Function

    ''' <summary>
    ''' Upload rows for this program and the current batch id, filled immediately.
    ''' </summary>
    Private Function GetTranscriptUploadASCIIs() As ITranscriptUploadASCIIs
      Dim cTranscriptUploadASCIIs As ITranscriptUploadASCIIs = GetCollection(NamespaceEnum.TranscriptInfo, "TranscriptUploadASCIIs")

      With cTranscriptUploadASCIIs
        .Filter.Add(TranscriptProgramFieldNames.ProgramId, ProgramId)
        .Filter.Add(TranscriptProgramFieldNames.UploadBatchId, UploadBatchId)
        .Fill()
      End With

      Return cTranscriptUploadASCIIs
    End Function

    ''' <summary>
    ''' Outcomes are reported only through ValidationIssues, and the function returns True whether
    ''' or not the procedure succeeded. The job rows are refreshed afterwards in both cases.
    ''' </summary>
    Private Function UploadTranscripts(ByVal strCalledFrom As String, ByVal strRunMode As String, ByVal strTranscriptControl As String, ByVal strIncludeRepeatTranscript As String) As Boolean
      'Calling Procedure
      Dim nStoredProcedureRequest As IStoredProcedureRequest = New StoredProcedureRequest("UploadTranscripts")
      Dim strErrorMessage As StringBuilder

      With nStoredProcedureRequest.InvocationParameters
        .Add(New StoredProcedureParameterItem("ip_called_from", strCalledFrom, ParameterDirection.Input))
        .Add(New StoredProcedureParameterItem("ip_process_date", App.ServerDateTime, ParameterDirection.Input))
        .Add(New StoredProcedureParameterItem("ip_org_id", BusinessContext.OrgId, ParameterDirection.Input))
        .Add(New StoredProcedureParameterItem("ip_org_unit_id", BusinessContext.OrgUnitId, ParameterDirection.Input))
        .Add(New StoredProcedureParameterItem("ip_job_id", _JobId, ParameterDirection.Input))
        .Add(New StoredProcedureParameterItem("ip_run_mode", strRunMode, ParameterDirection.Input))
        .Add(New StoredProcedureParameterItem("ip_transcript_control", strTranscriptControl, ParameterDirection.Input))
        .Add(New StoredProcedureParameterItem("ip_program_id", ProgramId, ParameterDirection.Input))
        .Add(New StoredProcedureParameterItem("ip_include_repeat_transcript", strIncludeRepeatTranscript, ParameterDirection.Input))
        .Add(New StoredProcedureParameterItem("op_ErrorNo", 0, ParameterDirection.Output))
        .Add(New StoredProcedureParameterItem("op_ErrorMessage", "", ParameterDirection.Output))
      End With

      Dim nQueryRequest As IQueryRequest = New QueryRequest(nStoredProcedureRequest)
      Dim nQueryResult As IQueryResult = App.Execute(nQueryRequest)

      ' On failure, all validation messages are joined with newlines into one execution error.
      If Not nQueryResult.Success Then
        strErrorMessage = New System.Text.StringBuilder
        For intPosition As Integer = 0 To nQueryResult.ValidationMessages.Count - 1
          strErrorMessage.Append(nQueryResult.ValidationMessages.Item(intPosition))
          strErrorMessage.Append(Environment.NewLine)
        Next
        ValidationIssues.Add(New StoredProcedureExecutionError("UploadTranscripts", strErrorMessage.ToString))
      Else
        ' On success, the procedure's message is read from the second row, second column of the
        ' first table; a non-empty message becomes an issue.
        If Not String.IsNullOrEmpty(CStr(nQueryResult.DataSet.Tables(0).Rows(1)(1))) Then
          ' The duplicate message is replaced by a fixed text; any other message is passed on as
          ' returned.
          If nQueryResult.DataSet.Tables(0).Rows(1)(1).Contains("Duplicate transcript record cannot be created") Then
            ValidationIssues.Add(New StoredProcedureExecutionError("UploadTranscripts", "Duplicate transcript record cannot be created."))
          Else
            ValidationIssues.Add(New StoredProcedureExecutionError("UploadTranscripts", CStr(nQueryResult.DataSet.Tables(0).Rows(1)(1))))
          End If
        End If
      End If

      RefreshTranscriptUpload()
      Return True

    End Function

    ''' <summary>
    ''' Raises UploadFileIssue on the given row and continues only if the issue was answered with
    ''' OK. An unanswered or missing issue gives False. The issue is removed either way so it cannot
    ''' block a later save.
    ''' </summary>
    Private Function ContinueUploadingWithErrors(ByVal transcriptUpload As ITranscriptUpload, ByVal Message As String) As Boolean
      UploadFileIssue.Assert(True, transcriptUpload, Message)

      Dim nIssue As CALNENIX.API.Core.Validation.IIssue = ValidationIssues.Item(UploadFileIssue.GetKey(transcriptUpload))
      Dim boolContinue As Boolean

      If nIssue IsNot Nothing Then
        If nIssue.Responded AndAlso nIssue.Response.StandardResponseValue = CALNENIX.API.Core.Validation.StandardResponseEnum.OK Then
          boolContinue = True
        End If
        ValidationIssues.Remove(nIssue)
      End If

      Return boolContinue
    End Function


#End Region

  End Class
End Namespace
