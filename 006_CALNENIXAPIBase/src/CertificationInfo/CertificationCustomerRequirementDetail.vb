' Keeps a customer's record of one certification requirement option in line with three sources:
' the requirement detail it was taken from (CRTRequirementDetailInfo), the customer certification
' two levels up the parent chain, and the linked transcript (TrnCusTranscriptInfo). Most
' overridden setters store the new value first and then compare it with one of these sources,
' passing a flag that is True on mismatch to an issue's Assert. Setting OptionNumber to the
' detail's own number copies the detail's fields in through SetDefaultProperties, and each copied
' value runs its own setter check again. CompletedFlag drives the completion date, the order,
' transcript and acceptance fields, and the CE credit date; GradeCode and AcceptedFlag both set
' it. Read-only locks are applied again after BuildRow and after a fill, because the CompletedFlag
' setter unlocks CompletedDate.
Imports CALNENIX.API.Core
Imports CALNENIX.API.CertificationInfo
Imports CALNENIX.SqlObjects
Imports CALNENIX.Common
Imports CALNENIX.API.ApplicationInfo

Namespace CertificationInfo
    <Serializable()>
    Public Class CertificationCustomerRequirementDetail
        Inherits Generated.CertificationInfo.CertificationCustomerRequirementDetail

        ''' <summary>
        ''' Per-instance cache that maps grade codes to numeric values. GetGradeCodeValue fills it
        ''' on its first call and never refreshes it, so grade codes changed later are not seen by
        ''' this object.
        ''' </summary>
        Private _GradeCodeValueList As ICodeList = Nothing
        Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
        End Sub
        Public Sub New()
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

        ''' <summary>
        ''' Reads through to the linked requirement detail; with no detail loaded it returns an
        ''' empty string rather than Nothing, as do the customer label and transcript title
        ''' properties below.
        ''' </summary>
        Public Overrides ReadOnly Property CertificationRequirementDetailDescription() As String
            Get
                If CRTRequirementDetailInfo IsNot Nothing Then
                    Return CRTRequirementDetailInfo.Description
                End If
                Return String.Empty
            End Get
        End Property

        Public Overrides ReadOnly Property CustomerLabelName As String
            Get
                If CustomerInfo IsNot Nothing Then
                    Return CustomerInfo.LabelName
                End If
                Return ""
            End Get
        End Property
        Public Overrides ReadOnly Property TranscriptProgramTitle As String
            Get
                If TrnCusTranscriptInfo IsNot Nothing Then
                    Return TrnCusTranscriptInfo.ProgramTitle
                End If
                Return ""
            End Get
        End Property


        Public Overrides Property OptionNumber As Integer
            Get
                Return MyBase.OptionNumber
            End Get
            Set(ByVal Value As Integer)
                MyBase.OptionNumber = Value
                ' The check only runs when a requirement detail is linked; without one, any option
                ' number is stored silently.
                If CRTRequirementDetailInfo IsNot Nothing Then
                    ' bFlag is True when the numbers differ. When they match, SetDefaultProperties
                    ' copies the detail's course, exam, product and credit fields onto this
                    ' record. For example, setting 2 against a detail with option 2 fills them,
                    ' while setting 3 leaves the fields as they were and only asserts the issue.
                    Dim bFlag As Boolean = (OptionNumber <> CRTRequirementDetailInfo.OptionNumber)
                    InvalidCustomerRequirementDetailIssue.Assert(bFlag, Me, "Option number must be same with  certification Requirement detail option number.")
                    If bFlag = False Then
                        SetDefaultProperties()
                    End If
                End If
            End Set
        End Property

        Public Overrides Property CertificationCode As ICode
            Get
                Return MyBase.CertificationCode
            End Get
            Set(ByVal Value As ICode)
                MyBase.CertificationCode = Value
                ' The owning customer certification is the grandparent: ParentObject is the
                ' customer requirement, and its parent is the certification. If either link is
                ' missing or the grandparent is of another type, the value is stored with no
                ' check.
                If ParentObject IsNot Nothing AndAlso ParentObject.ParentObject IsNot Nothing Then
                    If TypeOf (ParentObject.ParentObject) Is ICertificationCustomerCertification Then
                        Dim bFlag As Boolean = Not Utilities.StringsEqual(CertificationCodeString, DirectCast(ParentObject.ParentObject, ICertificationCustomerCertification).CertificationCodeString)
                        InvalidCustomerRequirementIssue.Assert(bFlag, Me, "Certification code must be same with  customer certification's certification code.")
                    End If
                End If
            End Set
        End Property
        Public Overrides Property RequirementId As ICode
            Get
                Return MyBase.RequirementId
            End Get
            Set(ByVal Value As ICode)
                MyBase.RequirementId = Value
                If CRTRequirementDetailInfo IsNot Nothing Then
                    ' The code's string form is compared with the detail's RequirementId, which is
                    ' already a string.
                    Dim bFlag As Boolean = Not Utilities.StringsEqual(RequirementIdString, CRTRequirementDetailInfo.RequirementId)
                    InvalidCustomerRequirementIssue.Assert(bFlag, Me, "RequirementId must be same with  certification RequirementId.")
                End If
            End Set
        End Property
        Public Overrides Property MasterCustomerId As String
            Get
                Return MyBase.MasterCustomerId
            End Get
            Set(ByVal Value As String)
                MyBase.MasterCustomerId = Value
                If ParentObject IsNot Nothing AndAlso ParentObject.ParentObject IsNot Nothing Then
                    If TypeOf (ParentObject.ParentObject) Is ICertificationCustomerCertification Then
                        ' Uses the same grandparent comparison as CertificationCode, made against
                        ' the value just stored in the base.
                        Dim bFlag As Boolean = Not Utilities.StringsEqual(MyBase.MasterCustomerId, DirectCast(ParentObject.ParentObject, ICertificationCustomerCertification).MasterCustomerId)
                        InvalidCustomerRequirementIssue.Assert(bFlag, Me, "Mastercustomerid must be same with  customer certification Mastercustomerid.")
                    End If
                End If
            End Set
        End Property

        Public Overrides Property SubCustomerId As Integer
            Get
                Return MyBase.SubCustomerId
            End Get
            Set(ByVal Value As Integer)
                MyBase.SubCustomerId = Value
                If ParentObject IsNot Nothing AndAlso ParentObject.ParentObject IsNot Nothing Then
                    If TypeOf (ParentObject.ParentObject) Is ICertificationCustomerCertification Then
                        ' Uses the same grandparent comparison for the sub-customer number.
                        Dim bFlag As Boolean = Not Utilities.StringsEqual(MyBase.SubCustomerId, DirectCast(ParentObject.ParentObject, ICertificationCustomerCertification).SubCustomerId)
                        InvalidCustomerRequirementIssue.Assert(bFlag, Me, "Subcustomerid must be same with  customer certification Subcustomerid.")
                    End If
                End If
            End Set
        End Property

        Public Overrides Property CourseCode As String
            Get
                Return MyBase.CourseCode
            End Get
            Set(ByVal Value As String)
                MyBase.CourseCode = Value
                ' This setter and the ones that follow share one pattern: the new value is always
                ' kept, and a mismatch with the linked detail is only reported through the issue,
                ' never rejected.
                If CRTRequirementDetailInfo IsNot Nothing Then
                    Dim bFlag As Boolean = Not Utilities.StringsEqual(CourseCode, CRTRequirementDetailInfo.CourseCode)
                    InvalidCustomerRequirementIssue.Assert(bFlag, Me, "Course code must be same with certification Requirement detail's course code.")
                End If
            End Set
        End Property
        Public Overrides Property ExamCode As String
            Get
                Return MyBase.ExamCode
            End Get
            Set(ByVal Value As String)
                MyBase.ExamCode = Value
                If CRTRequirementDetailInfo IsNot Nothing Then
                    Dim bFlag As Boolean = Not Utilities.StringsEqual(ExamCode, CRTRequirementDetailInfo.ExamCode)
                    InvalidCustomerRequirementIssue.Assert(bFlag, Me, "Exam code must be same with certification Requirement detail's Exam code.")
                End If
            End Set
        End Property
        Public Overrides Property ProgramId As String
            Get
                Return MyBase.ProgramId
            End Get
            Set(ByVal Value As String)
                MyBase.ProgramId = Value
                If CRTRequirementDetailInfo IsNot Nothing Then
                    Dim bFlag As Boolean = Not Utilities.StringsEqual(ProgramId, CRTRequirementDetailInfo.ProgramID)
                    InvalidCustomerRequirementIssue.Assert(bFlag, Me, "ProgramId must be same with certification Requirement detail's ProgramId.")
                End If
            End Set
        End Property
        Public Overrides Property ProductId As Long
            Get
                Return MyBase.ProductId
            End Get
            Set(ByVal Value As Long)
                MyBase.ProductId = Value
                If CRTRequirementDetailInfo IsNot Nothing Then
                    ' The ids are compared as numbers. 0 is treated like any other value, so
                    ' clearing the id while a detail is linked reports a mismatch unless the
                    ' detail's id is also 0.
                    Dim bFlag As Boolean = ProductId <> CRTRequirementDetailInfo.ProductId
                    InvalidCustomerRequirementIssue.Assert(bFlag, Me, "ProductId must be same with certification Requirement detail's ProductId.")
                End If
            End Set
        End Property
        Public Overrides Property ParentProduct As String
            Get
                Return MyBase.ParentProduct
            End Get
            Set(ByVal Value As String)
                MyBase.ParentProduct = Value
                If CRTRequirementDetailInfo IsNot Nothing Then
                    Dim bFlag As Boolean = Not Utilities.StringsEqual(ParentProduct, CRTRequirementDetailInfo.ParentProduct)
                    InvalidCustomerRequirementIssue.Assert(bFlag, Me, "ParentProduct must be same with certification Requirement detail's ParentProduct.")
                End If
            End Set
        End Property
        Public Overrides Property ProductCode As String
            Get
                Return MyBase.ProductCode
            End Get
            Set(ByVal Value As String)
                MyBase.ProductCode = Value
                If CRTRequirementDetailInfo IsNot Nothing Then
                    Dim bFlag As Boolean = Not Utilities.StringsEqual(ProductCode, CRTRequirementDetailInfo.ProductCode)
                    InvalidCustomerRequirementIssue.Assert(bFlag, Me, "Product code must be same with certification Requirement detail's Product code.")
                End If
            End Set
        End Property
        Public Overrides Property Subsystem As String
            Get
                Return MyBase.Subsystem
            End Get
            Set(ByVal Value As String)
                MyBase.Subsystem = Value
                If CRTRequirementDetailInfo IsNot Nothing Then
                    Dim bFlag As Boolean = Not Utilities.StringsEqual(Subsystem, CRTRequirementDetailInfo.Subsystem)
                    InvalidCustomerRequirementIssue.Assert(bFlag, Me, "Subsystem must be same with certification Requirement detail's Subsystem.")
                End If
            End Set
        End Property
        Public Overrides Property GradeCode As ICode
            Get
                Return MyBase.GradeCode
            End Get
            Set(ByVal Value As ICode)
                MyBase.GradeCode = Value
                If CRTRequirementDetailInfo IsNot Nothing Then
                    ' Grades are compared by the numeric value from GetGradeCodeValue, not by
                    ' their code text. For example, if the entered grade maps to 2.5 and the
                    ' detail's passing grade maps to 3, then 2.5 < 3, bFlag is True, and a
                    ' completed record is uncompleted. A grade that is not in the list maps to 0,
                    ' so it passes only when the passing grade is also unmapped or valued at 0.
                    Dim bFlag As Boolean = (GetGradeCodeValue(GradeCodeString) < GetGradeCodeValue(CRTRequirementDetailInfo.PassingGradeCodeString))
                    If bFlag = True Then
                        InvalidCustomerRequirementIssue.Assert(True, Me, "Grade code must be greater than or equal to certification requirement detail's passing grade code to completed the requirement option.")
                        InvalidCustomerRequirementIssue.Assert(False, Me, "Grade code must be greater than or equal to certification requirement detail's passing grade code to completed the requirement option.")
                        ' CompletedFlag is only written when it actually changes, because each
                        ' write runs the CompletedFlag setter, which either clears the order and
                        ' transcript fields or stamps CompletedDate again.
                        If CompletedFlag = True Then
                            CompletedFlag = False
                        End If
                    Else
                        If CompletedFlag = False Then
                            CompletedFlag = True
                        End If
                    End If
                End If
            End Set
        End Property
        Public Overrides Property Description As String
            Get
                Return MyBase.Description
            End Get
            Set(ByVal Value As String)
                MyBase.Description = Value
                If CRTRequirementDetailInfo IsNot Nothing Then
                    Dim bFlag As Boolean = Not Utilities.StringsEqual(Description, CRTRequirementDetailInfo.Description)
                    InvalidCustomerRequirementIssue.Assert(bFlag, Me, "Description must be same with certification Requirement detail's Description.")
                End If
            End Set
        End Property

        Public Overrides Property CECreditTypeCode As ICode
            Get
                Return MyBase.CECreditTypeCode
            End Get
            Set(ByVal Value As ICode)
                MyBase.CECreditTypeCode = Value
                If CRTRequirementDetailInfo IsNot Nothing Then
                    Dim bFlag As Boolean = Not Utilities.StringsEqual(CECreditTypeCodeString, CRTRequirementDetailInfo.CECreditTypeCodeString)
                    InvalidCustomerRequirementIssue.Assert(bFlag, Me, "CECredit type code must be same with certification Requirement detail's CECredit type code.")
                End If
            End Set
        End Property
        Public Overrides Property CECredits As Decimal
            Get
                Return MyBase.CECredits
            End Get
            Set(ByVal Value As Decimal)
                MyBase.CECredits = Value
                If CRTRequirementDetailInfo IsNot Nothing Then
                    ' This is a Decimal comparison, so 2.0 and 2 count as equal.
                    Dim bFlag As Boolean = CECredits <> CRTRequirementDetailInfo.CECredits
                    InvalidCustomerRequirementIssue.Assert(bFlag, Me, "CECredits must be same with certification Requirement detail's CECredits.")
                End If
            End Set
        End Property
        Public Overrides Property OrderNumber As String
            Get
                Return MyBase.OrderNumber
            End Get
            Set(ByVal Value As String)
                MyBase.OrderNumber = Value
            End Set
        End Property
        Public Overrides Property OrderLineNumber As Integer
            Get
                Return MyBase.OrderLineNumber
            End Get
            Set(ByVal Value As Integer)
                MyBase.OrderLineNumber = Value
            End Set
        End Property
        ''' <summary>
        ''' No check runs here; the CompletedFlag setter reads OrderDate to choose the completion
        ''' date.
        ''' </summary>
        Public Overrides Property OrderDate As Date
            Get
                Return MyBase.OrderDate
            End Get
            Set(ByVal Value As Date)
                MyBase.OrderDate = Value
            End Set
        End Property

        Public Overrides Property AcceptedFlag As Boolean
            Get
                Return MyBase.AcceptedFlag
            End Get
            Set(value As Boolean)
                MyBase.AcceptedFlag = value
                ' Any assignment, True or False, marks the record completed, which in turn stamps
                ' CompletedDate and CECreditDate.
                CompletedFlag = True
            End Set
        End Property
        Public Overrides Property TranscriptCustomerTranscriptId As Long
            Get
                Return MyBase.TranscriptCustomerTranscriptId
            End Get
            Set(ByVal Value As Long)
                MyBase.TranscriptCustomerTranscriptId = Value
                ' Zero is skipped, so resetting the id to 0 when the record is uncompleted does
                ' not trigger the transcript comparison.
                If TrnCusTranscriptInfo IsNot Nothing AndAlso TranscriptCustomerTranscriptId > 0 Then
                    Dim bFlag As Boolean = Not (TranscriptCustomerTranscriptId = TrnCusTranscriptInfo.TranscriptCustomerTranscriptId)
                    InvalidCustomerRequirementIssue.Assert(bFlag, Me, "TranscriptCustomerTranscriptId must be same with TranscriptCustomer's TranscriptId .")
                End If
            End Set
        End Property
        Public Overrides Property CompletedFlag As Boolean
            Get
                Return MyBase.CompletedFlag
            End Get
            Set(ByVal Value As Boolean)
                MyBase.CompletedFlag = Value
                'ReadOnly property can not set value so properly defined at server side is getting overriden to make EDITABLE
                Me.ReadOnly("CompletedDate") = False
                If CompletedFlag Then
                    ' New Date() is the unset value. A record with an order date takes that date
                    ' as its completion date, and one without takes the server clock.
                    If OrderDate <> New Date() Then
                        CompletedDate = OrderDate
                    Else
                        CompletedDate = [Global].App.ServerDateTime
                    End If
                Else
                    ' Uncompleting clears the date and unlinks the order and the transcript.
                    ' MyBase.AcceptedFlag is written directly because the overridden AcceptedFlag
                    ' setter would set CompletedFlag back to True and undo this branch.
                    CompletedDate = New Date()
                    OrderNumber = ""
                    OrderLineNumber = 0
                    OrderDate = New Date()
                    TranscriptCustomerTranscriptId = 0
                    MyBase.AcceptedFlag = False

                End If
                ' The CE credit date always follows the completion date, including the cleared
                ' value.
                CECreditDate = CompletedDate
            End Set
        End Property
        Public Overrides Property UploadBatchId As String
            Get
                Return MyBase.UploadBatchId
            End Get
            Set(ByVal Value As String)
                MyBase.UploadBatchId = Value
            End Set
        End Property
        Public Overrides Property CEEarned As Decimal
            Get
                Return MyBase.CEEarned
            End Get
            Set(ByVal Value As Decimal)
                MyBase.CEEarned = Value
                If TrnCusTranscriptInfo IsNot Nothing AndAlso CEEarned > 0 Then
                    Dim bFlag As Boolean = CEEarned > TrnCusTranscriptInfo.CECredits
                    InvalidCustomerRequirementIssue.Assert(bFlag, Me, "CECredit can not be greater than CE Credits defined for transcript program.")
                End If
            End Set
        End Property

        Protected Overrides Sub BuildRow()
            MyBase.BuildRow()
            ' The locks are applied here and again after a fill, so a freshly built or loaded
            ' record starts with CompletedDate locked and GradeCode set by the requirement type.
            SetReadOnlyProperty()
        End Sub
        Public Overrides Sub OnFillComplete()
            ' Change notifications are switched off while the base fill completes and the locks
            ' are applied, then switched back on.
            DisableNotifyPropertyChange = True
            MyBase.OnFillComplete()
            SetReadOnlyProperty()
            DisableNotifyPropertyChange = False
        End Sub
        Public Overrides Sub SetDefaults()
            MyBase.SetDefaults()
            Dim customerRequirement As ICertificationCustomerRequirement = Nothing
            Dim customerCertification As ICertificationCustomerCertification = Nothing
            ' The registration date is copied from the parent customer requirement into the base
            ' field. With no parent, the base default is kept.
            If ParentObject IsNot Nothing Then
                customerRequirement = ParentObject
                customerCertification = ParentObject.ParentObject
                MyBase.RegistrationDate = customerRequirement.RegistrationDate
            End If
        End Sub

        Public Overrides Sub Validate()
            MyBase.Validate()

        End Sub

        ''' <summary>
        ''' CompletedDate is always locked. AddToTranscriptFlag is locked once a transcript is
        ''' linked and is never unlocked here. GradeCode is editable only when the detail's
        ''' requirement type and met code are both EXAM; an EXAM type met by another code stays
        ''' locked. With no detail loaded, GradeCode's current lock is left as it is.
        ''' </summary>
        Private Sub SetReadOnlyProperty()
            Me.ReadOnly("CompletedDate") = True
            If TrnCusTranscriptInfo IsNot Nothing Then
                Me.ReadOnly("AddToTranscriptFlag") = True
            End If
            If CRTRequirementDetailInfo IsNot Nothing Then
                If (CRTRequirementDetailInfo.RequirementTypeCodeString = "EXAM") AndAlso (CRTRequirementDetailInfo.RequirementMetCodeString = "EXAM") Then
                    Me.ReadOnly("GradeCode") = False
                Else
                    Me.ReadOnly("GradeCode") = True
                End If
            End If
        End Sub

        Private Sub SetDefaultProperties()
            Dim oRequirementDetail As ICertificationRequirementDetail = Nothing
            If CRTRequirementDetailInfo IsNot Nothing Then
                oRequirementDetail = CRTRequirementDetailInfo
                ' Each code field is looked up by the detail's code string in the base property's
                ' own list to get a code object. The plain values below go through the overridden
                ' setters, so each setter compares against the same detail and finds a match.
                RequirementTypeCode = MyBase.RequirementTypeCode.List(oRequirementDetail.RequirementTypeCodeString).ToCodeObject
                CourseTypeCode = MyBase.CourseTypeCode.List(oRequirementDetail.CourseTypeCodeString).ToCodeObject
                PreviousCertification = MyBase.PreviousCertification.List(oRequirementDetail.PreviousCertificationString).ToCodeObject
                CourseCode = oRequirementDetail.CourseCode
                ExamCode = oRequirementDetail.ExamCode
                ProgramId = oRequirementDetail.ProgramID
                ProductId = oRequirementDetail.ProductId
                ProductCode = oRequirementDetail.ProductCode
                ParentProduct = oRequirementDetail.ParentProduct
                Subsystem = oRequirementDetail.Subsystem
                Description = oRequirementDetail.Description
                CECreditTypeCode = oRequirementDetail.CECreditTypeCode
                CECredits = oRequirementDetail.CECredits
            End If
        End Sub
        ''' <summary>
        ''' Builds and runs the CreateTranscript stored procedure for this record, passing the
        ''' organisation, customer, order, product and certification keys. The date, grade and
        ''' sub-program inputs are passed as empty strings.
        ''' </summary>
        Private Sub CreateTranscript()
            ' create request object and supply stored procedure name
            Dim request As IStoredProcedureRequest = New StoredProcedureRequest("CreateTranscript")

            ' supply parameters discretely
            Dim iIdx As Integer
            With request.InvocationParameters
                .Add(New StoredProcedureParameterItem("ip_called_from", "CRT002", _
                        ParameterDirection.Input))
                .Add(New StoredProcedureParameterItem("ip_process_date", [Global].App.ServerDateTime, _
                        ParameterDirection.Input))
                .Add(New StoredProcedureParameterItem("ip_transcript_source", "CERT_REQ_OPTION", _
                        ParameterDirection.Input))
                .Add(New StoredProcedureParameterItem("ip_org_id", OrganizationId, ParameterDirection.Input))
                .Add(New StoredProcedureParameterItem("ip_org_unit_id", OrganizationUnitId, ParameterDirection.Input))
                .Add(New StoredProcedureParameterItem("ip_master_customer_id", MasterCustomerId, ParameterDirection.Input))
                .Add(New StoredProcedureParameterItem("ip_sub_customer_id", SubCustomerId, ParameterDirection.Input))
                .Add(New StoredProcedureParameterItem("ip_ce_credit_date", "", ParameterDirection.Input))
                .Add(New StoredProcedureParameterItem("ip_start_date", "", ParameterDirection.Input))
                .Add(New StoredProcedureParameterItem("ip_end_date", "", ParameterDirection.Input))
                .Add(New StoredProcedureParameterItem("ip_order_no", OrderNumber, ParameterDirection.Input))
                .Add(New StoredProcedureParameterItem("ip_order_line_no", OrderLineNumber, ParameterDirection.Input))
                .Add(New StoredProcedureParameterItem("ip_product_id", ProductId, ParameterDirection.Input))
                .Add(New StoredProcedureParameterItem("ip_grade_code", "", ParameterDirection.Input))
                .Add(New StoredProcedureParameterItem("ip_sub_program", "", ParameterDirection.Input))

                ' certification stuff
                .Add(New StoredProcedureParameterItem("ip_certification_code", CertificationCodeString, ParameterDirection.Input))
                .Add(New StoredProcedureParameterItem("ip_application_date", ApplicationDate, ParameterDirection.Input))
                .Add(New StoredProcedureParameterItem("ip_requirement_id", RequirementIdString, ParameterDirection.Input))
                .Add(New StoredProcedureParameterItem("ip_option_number", OptionNumber, ParameterDirection.Input))


                ' output parms
                .Add(New StoredProcedureParameterItem("op_ErrorNo", 0, ParameterDirection.Output))
                .Add(New StoredProcedureParameterItem("op_ErrorMessage", "", ParameterDirection.Output))

            End With

            ' execute the query
            Dim request1 As IQueryRequest = New QueryRequest(request, Nothing)
            Dim result As IQueryResult = [Global].App.Execute(request1)

            ' On failure, each validation message is appended on its own line, and the joined text
            ' becomes one StoredProcedureExecutionError in ValidationIssues. Nothing is thrown, so
            ' callers have to inspect ValidationIssues.
            If Not result.Success Then
                Dim sBuilder As New Text.StringBuilder
                For iIdx = 0 To result.ValidationMessages.Count - 1
                    sBuilder.Append(result.ValidationMessages(iIdx))
                    sBuilder.Append(Environment.NewLine)
                Next
                ValidationIssues.Add(New StoredProcedureExecutionError("CreateTranscript", sBuilder.ToString()))
            End If
        End Sub

        ''' <summary>
        ''' Maps a grade code to the number stored in Option1 of the matching active TRN GRADE
        ''' application code, which is held as the entry's description in _GradeCodeValueList. The
        ''' list is loaded once. The first entry whose code matches and whose value is not empty is
        ''' converted with CDec. An unknown code or a blank Option1 returns 0, and Option1 text that
        ''' is not numeric makes CDec throw.
        ''' </summary>
        Private Function GetGradeCodeValue(ByVal strGradeCode As String) As Decimal
            Dim oApplicationCodeList As IApplicationCodes
            Dim oApplicationCode As IApplicationCode

            If _GradeCodeValueList Is Nothing Then
                _GradeCodeValueList = New CodeList
                oApplicationCodeList = GetCollection(Enumerations.NamespaceEnum.ApplicationInfo, "ApplicationCodes")
                With oApplicationCodeList
                    .FillMode = Enumerations.CollectionFillModeEnum.ActiveRecordOnly
                    .Filter.Add("Subsystem", "TRN")
                    .Filter.Add("Type", "GRADE")
                    .Filter.Add("ActiveFlag", "Y")
                    .Fill()
                End With
                For Each oApplicationCode In oApplicationCodeList
                    _GradeCodeValueList.Add(oApplicationCode.Code, oApplicationCode.Option1)
                Next
            End If
            For Each oCodeEntry As ICodeEntry In _GradeCodeValueList
                If oCodeEntry.Code = strGradeCode AndAlso Not String.IsNullOrEmpty(oCodeEntry.Description) Then
                    Return CDec(oCodeEntry.Description)
                End If
            Next
            Return 0
        End Function


    End Class
End Namespace
