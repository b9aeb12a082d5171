' Extends the generated product education record with cached lookups, and with setters that
' cascade program, exam, course and transcript-link choices into other fields, read-only flags and
' validation issues. Setting ProgramId checks the program with IsValidProgramId, then copies its
' activity type, content type, sponsors, course, passing grade and exam onto the record and locks
' those fields. Removing the program blanks them all instead. Setting ExamCode or CourseCode while
' no program is set copies CE credits from the exam's or course's transcript CE rows into
' EducationCEs; when rows already exist, a validation issue asks first. BuildRow sets the starting
' read-only flags for a new row, OnFillComplete sets them for a loaded one, and the setters toggle
' them afterwards.
Option Explicit On
Option Strict On

Imports System.Runtime.Serialization
Imports System.Text
Imports CALNENIX.API.Core
Imports CALNENIX.Common
Imports CALNENIX.Enumerations

Namespace ProductInfo

    <Serializable()> _
    Public Class ProductEducation
        Inherits CALNENIX.API.Generated.ProductInfo.ProductEducation

#Region "Constructors"

        Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)

            MyBase.New(info, context)

        End Sub

        Public Sub New()

            MyBase.New()

        End Sub

        Public Sub New(ByVal Container As IBusinessObjectCollection)

            MyBase.New(Container)

        End Sub

        Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As System.Data.DataRow)

            MyBase.New(Container, Row)

        End Sub

        Public Sub New(ByVal Schema As ISchema)

            MyBase.New(Schema)

        End Sub

#End Region

#Region "Public Properties"

        ''' <summary>
        ''' This is the cached description. The flag is set only once a Product is found, so reads
        ''' before that keep retrying and return the empty string.
        ''' </summary>
        Private _ProductDescription As String = ""
        Private _IsProductDescriptionFilled As Boolean = False
        Public Overrides ReadOnly Property ProductDescription() As String
            Get
                If Not _IsProductDescriptionFilled Then
                    If Product IsNot Nothing Then
                        _ProductDescription = Product.ShortName
                        _IsProductDescriptionFilled = True
                    End If
                End If
                Return _ProductDescription
            End Get
        End Property

        ''' <summary>
        ''' This is the cached city of the meeting's primary location. It stays empty and unflagged
        ''' until the whole chain of objects resolves.
        ''' </summary>
        Private _MeetingProductLocationCity As String = ""
        Private _IsMeetingProductLocationCityFilled As Boolean = False
        Public Overrides ReadOnly Property MeetingProductLocationCity() As String
            Get
                If Not _IsMeetingProductLocationCityFilled Then
                    If Product IsNot Nothing Then
                        ' Only products whose subsystem is MTG get a city; for any other product
                        ' this returns the empty string.
                        If Product.SubsystemString = "MTG" Then
                            Dim prod As CALNENIX.API.ProductInfo.IProduct = Product

                            ' Each link in the chain is tested for Nothing. A missing link leaves
                            ' the cache unfilled, so the next read tries again.
                            If prod.MeetingProduct IsNot Nothing AndAlso _
                                    prod.MeetingProduct.PrimaryLocation IsNot Nothing AndAlso _
                                    prod.MeetingProduct.PrimaryLocation.Customer IsNot Nothing AndAlso _
                                    prod.MeetingProduct.PrimaryLocation.Customer.PrimaryAddress IsNot Nothing AndAlso _
                                    prod.MeetingProduct.PrimaryLocation.Customer.PrimaryAddress.Address IsNot Nothing Then

                                _MeetingProductLocationCity = prod.MeetingProduct.PrimaryLocation.Customer.PrimaryAddress.Address.City
                                _IsMeetingProductLocationCityFilled = True

                            End If

                            prod = Nothing

                        End If
                    End If
                End If

                Return _MeetingProductLocationCity
            End Get

        End Property

        Public Overrides Property ProductId() As Long
            Get
                Return MyBase.ProductId
            End Get
            Set(ByVal value As Long)

                ' The product can be changed only while the record is in the Added state; in any
                ' other state the assignment is ignored without an issue.
                If ObjectState = BusinessObjectState.Added Then
                    MyBase.ProductId = value
                    ' Product is read after the new id is stored, so the issue reflects whether a
                    ' product exists for that id.
                    InvalidProductIssue.Assert(Product Is Nothing, Me, CStr(ProductId))
                End If

            End Set
        End Property

        Public Overrides Property ProgramId() As String
            Get
                Return MyBase.ProgramId
            End Get
            Set(ByVal value As String)
                Dim strOldValue As String = MyBase.ProgramId

                ' The field is unlocked because BuildRow and OnFillComplete leave ProgramId
                ' read-only; nothing in this setter locks it again.
                [ReadOnly]("ProgramId") = False
                MyBase.ProgramId = value

                ' Clearing the program resets every field that a program drives.
                If MyBase.ProgramId = "" Then
                    ResetProgramRelatedValues()
                Else
                    ' Resetting before setting keeps values from a previous program out of fields
                    ' the new one leaves alone. Examples are ExamCode when the program has
                    ' required exams, and PassingGradeCode when it records CE on purchase.
                    If IsValidProgramId() Then
                        ResetProgramRelatedValues()
                        SetProgramRelatedValues()

                    Else
                        ' For a program that fails the checks, the previous id is restored and the
                        ' dependent fields keep their current values.
                        MyBase.ProgramId = strOldValue
                    End If
                End If
            End Set
        End Property

        Public Overrides Property SponsorMasterCustomer() As String
            Get
                Return MyBase.SponsorMasterCustomer
            End Get
            Set(ByVal value As String)
                MyBase.SponsorMasterCustomer = value
            End Set
        End Property

        Public Overrides Property SponsorSubCustomer() As Integer
            Get
                Return MyBase.SponsorSubCustomer
            End Get
            Set(ByVal value As Integer)
                MyBase.SponsorSubCustomer = value

                ' The customer checks run in the sub setter only, so the master id must be
                ' assigned before the sub id. An empty master id never raises the invalid-customer
                ' issue.
                InvalidEducationCustomerIssue.Assert(SponsorMasterCustomer.Length > 0 AndAlso SponsorCustomer Is Nothing, _
                        Me, "SPONSOR")

                ' This is a separate issue for a sponsor customer who exists but is inactive.
                InactiveEducationCustomerIssue.Assert(SponsorCustomer IsNot Nothing AndAlso Not SponsorCustomer.IsCustomerActive, Me, "SPONSOR")

            End Set
        End Property

        Public Overrides Property ProctorMasterCustomer() As String
            Get
                Return MyBase.ProctorMasterCustomer
            End Get
            Set(ByVal value As String)
                MyBase.ProctorMasterCustomer = value
            End Set
        End Property

        Public Overrides Property ProctorSubCustomer() As Integer
            Get
                Return MyBase.ProctorSubCustomer
            End Get
            Set(ByVal value As Integer)
                MyBase.ProctorSubCustomer = value

                ' The proctor gets only the existence check, not the inactive check used for
                ' sponsors.
                InvalidEducationCustomerIssue.Assert(ProctorMasterCustomer.Length > 0 AndAlso ProctorCustomer Is Nothing, _
                        Me, "PROCTOR")
            End Set
        End Property

        Public Overrides Property JointSponsorMasterCustomer() As String
            Get
                Return MyBase.JointSponsorMasterCustomer
            End Get
            Set(ByVal value As String)
                MyBase.JointSponsorMasterCustomer = value
            End Set
        End Property

        Public Overrides Property JointSponsorSubCustomer() As Integer
            Get
                Return MyBase.JointSponsorSubCustomer
            End Get
            Set(ByVal value As Integer)
                MyBase.JointSponsorSubCustomer = value

                ' The joint sponsor gets the same two checks as the sponsor, under the
                ' JOINT_SPONSOR key.
                InvalidEducationCustomerIssue.Assert(JointSponsorMasterCustomer.Length > 0 AndAlso JointSponsorCustomer Is Nothing, _
                        Me, "JOINT_SPONSOR")

                InactiveEducationCustomerIssue.Assert(JointSponsorCustomer IsNot Nothing AndAlso Not JointSponsorCustomer.IsCustomerActive, Me, "JOINT_SPONSOR")

            End Set
        End Property

        Public Overrides Property ExamCode() As String
            Get
                Return MyBase.ExamCode
            End Get
            Set(ByVal value As String)
                MyBase.ExamCode = value

                ' An empty code never raises the issue; a non-empty code raises it when no Exam
                ' resolves.
                InvalidExamCodeIssue.Assert(ExamCode.Length <> 0 AndAlso Exam Is Nothing, _
                        Me, ExamCode)

                ' ExamTypeCode is derived from the exam, so it is unlocked just long enough to
                ' write it and then locked again. Assigning through the property runs its setter,
                ' which clears the proctor and generation flags when the type is empty.
                [ReadOnly]("ExamTypeCode") = False

                If Exam IsNot Nothing Then
                    ExamTypeCode = ExamTypeCode.List(Exam.ExamTypeCodeString).ToCodeObject
                Else
                    ExamTypeCode = ExamTypeCode.List("").ToCodeObject
                End If

                [ReadOnly]("ExamTypeCode") = True

                ' CE rows are copied from the exam only when no program is set;
                ' SetProgramRelatedValues deletes the CE rows of a program record.
                If Exam IsNot Nothing AndAlso ProgramId.Length = 0 Then

                    ' The issue is raised only when both sides already have rows, that is, when
                    ' copying would add to existing CEs.
                    ProductEducationCEAlreadyExistsIssue.Assert(EducationCEs.Count > 0 AndAlso Exam.TranscriptExamCEs.Count > 0, Me)

                    Dim principlec As CALNENIX.API.Core.Validation.IIssue
                    principlec = ValidationIssues.Item(ProductEducationCEAlreadyExistsIssue.GetKey(Me))

                    ' If the issue exists and was answered No, the existing rows are replaced with
                    ' the exam's rows, and any answer removes the issue. An unanswered issue
                    ' changes nothing yet. With no issue at all, the rows are copied directly.
                    If principlec IsNot Nothing Then
                        If principlec.Responded Then
                            If principlec.Response.StandardResponseValue = CALNENIX.API.Core.Validation.StandardResponseEnum.No Then
                                DeleteProductEducationCEs()
                                PopulateFromTranscriptExamCEs()
                            End If
                            ValidationIssues.Remove(principlec)
                        End If
                    Else
                        PopulateFromTranscriptExamCEs()
                    End If
                End If
            End Set
        End Property

        Public Overrides Property ExamTypeCode() As ICode
            Get
                Return MyBase.ExamTypeCode
            End Get
            Set(ByVal value As ICode)
                MyBase.ExamTypeCode = value

                ' An empty exam type clears the proctor and generation fields. The proctor ids are
                ' written through MyBase, so the proctor customer check does not run.
                If ExamTypeCodeString.Length = 0 Then
                    GenerateExamIdFlag = False
                    GeneratePasswordFlag = False
                    MyBase.ProctorMasterCustomer = ""
                    MyBase.ProctorSubCustomer = 0
                End If

                ' The proctor and generation fields are editable only while an exam type is set.
                SetExamTypeCodeRelatedReadOnly(ExamTypeCodeString.Length = 0)
            End Set
        End Property

        Public Overrides Property CourseCode() As String
            Get
                Return MyBase.CourseCode
            End Get
            Set(ByVal value As String)
                MyBase.CourseCode = value

                InvalidCourseCodeIssue.Assert(CourseCode.Length <> 0 AndAlso Course Is Nothing, _
                         Me, CourseCode)

                ' This follows the same flow as ExamCode, using the course's transcript CE rows.
                If Course IsNot Nothing AndAlso ProgramId.Length = 0 Then

                    ProductEducationCEAlreadyExistsIssue.Assert(EducationCEs.Count > 0 AndAlso Course.TranscriptCourseCEs.Count > 0, Me)

                    Dim principlec As CALNENIX.API.Core.Validation.IIssue
                    principlec = ValidationIssues.Item(ProductEducationCEAlreadyExistsIssue.GetKey(Me))

                    If principlec IsNot Nothing Then
                        If principlec.Responded Then
                            If principlec.Response.StandardResponseValue = CALNENIX.API.Core.Validation.StandardResponseEnum.No Then
                                DeleteProductEducationCEs()
                                PopulateFromTranscriptCourseCEs()
                            End If
                            ValidationIssues.Remove(principlec)
                        End If
                    Else
                        PopulateFromTranscriptCourseCEs()
                    End If
                End If
            End Set
        End Property

        Public Overrides Property TranscriptLinkMethodCode() As ICode
            Get
                Return MyBase.TranscriptLinkMethodCode
            End Get
            Set(ByVal value As ICode)

                ' Errors are collected into one message so that a single issue can report both
                ' rules.
                Dim objErrorDesc As New System.Text.StringBuilder
                Dim strOldValue As String = MyBase.TranscriptLinkMethodCodeString
                MyBase.TranscriptLinkMethodCode = value

                ' For example, a record that already has a passing grade and is switched to
                ' PURCHASE gets the first error.
                If PassingGradeCodeString.Length > 0 AndAlso _
                        Utilities.StringsEqual(TranscriptLinkMethodCodeString, "PURCHASE") Then
                    objErrorDesc = objErrorDesc.Append("Cannot be set to 'PURCHASE', if PassingGradeCode is not null.")
                    objErrorDesc = objErrorDesc.Append(Environment.NewLine)
                End If

                ' When the program records CE on purchase, PURCHASE is the only method accepted.
                If ProgramId.Length > 0 AndAlso Program.RecordCEOnPurchaseFlag AndAlso _
                        Not Utilities.StringsEqual(TranscriptLinkMethodCodeString, "PURCHASE") Then
                    objErrorDesc = objErrorDesc.Append("If Program ID is not null and RecordCECreditOnPurchaseFlag = 'Y' then Transcript Link Method must be 'PURCHASE'.")
                End If

                InvalidTranscriptLinkMethodCodeIssue.Assert(objErrorDesc.ToString.Length > 0, Me, objErrorDesc.ToString)

                ' When the value is valid, a passing grade becomes required only for
                ' PASSING_GRADE, and the field is locked when a program is set or the method is
                ' PURCHASE. When it is invalid, the old code is written back into the code object
                ' without going through this setter again.
                If objErrorDesc.ToString.Length = 0 Then
                    Required("PassingGradeCode") = Utilities.StringsEqual(TranscriptLinkMethodCodeString, "PASSING_GRADE")
                    [ReadOnly]("PassingGradeCode") = (ProgramId.Length > 0 OrElse _
                            Utilities.StringsEqual(TranscriptLinkMethodCodeString, "PURCHASE"))
                Else
                    MyBase.TranscriptLinkMethodCode.Code = strOldValue
                End If
            End Set
        End Property

#End Region

#Region "Protected methods"

        ''' <summary>
        ''' A new row starts with the program, exam type and proctor-related fields locked; the
        ''' passing grade is locked only for a PURCHASE row that has no passing grade.
        ''' </summary>
        Protected Overrides Sub BuildRow()

            MyBase.BuildRow()

            [ReadOnly]("ProgramId") = True
            [ReadOnly]("ExamTypeCode") = True
            SetExamTypeCodeRelatedReadOnly(True)

            [ReadOnly]("PassingGradeCode") = PassingGradeCodeString.Length = 0 AndAlso Utilities.StringsEqual(TranscriptLinkMethodCodeString, "PURCHASE")


        End Sub

#End Region

#Region "Public Methods"

        Public Overrides Sub OnFillComplete()

            ' Property-change notifications are turned off while the flags are set, and turned
            ' back on at the end.
            DisableNotifyPropertyChange = True

            MyBase.OnFillComplete()

            [ReadOnly]("ProgramId") = True

            Required("PassingGradeCode") = Utilities.StringsEqual(TranscriptLinkMethodCodeString, "PASSING_GRADE")

            ' A record with a program has all of its program-driven fields locked.
            SetProgramRelatedReadOnly(ProgramId.Length > 0)

            [ReadOnly]("ExamTypeCode") = True

            SetExamTypeCodeRelatedReadOnly(ExamTypeCodeString.Length = 0)

            ' The link method is editable only when there is no program, and required only when
            ' there is one.
            [ReadOnly]("TranscriptLinkMethodCode") = ProgramId.Length = 0
            Required("TranscriptLinkMethodCode") = ProgramId.Length > 0

            DisableNotifyPropertyChange = False

        End Sub

        ''' <summary>
        ''' Validates the current object.
        ''' </summary>
        Public Overrides Sub Validate()

            MyBase.Validate()

            ' The setters check sponsor activity only on assignment, so records that are only
            ' loaded are checked here as well.
            InactiveEducationCustomerIssue.Assert(SponsorCustomer IsNot Nothing AndAlso Not SponsorCustomer.IsCustomerActive, Me, "SPONSOR")
            InactiveEducationCustomerIssue.Assert(JointSponsorCustomer IsNot Nothing AndAlso Not JointSponsorCustomer.IsCustomerActive, Me, "JOINT_SPONSOR")

            ' Duplicate credit types are rechecked only when CE rows exist.
            If EducationCEs.Count > 0 Then ValidateProductEducationCE()

        End Sub


#End Region

#Region "Private methods"

        ''' <summary>
        ''' Collects every rule the program fails into one message and returns False when there is
        ''' any. Beyond the existence check and the NONE-with-MBR rule, the remaining rules apply
        ''' only when the related product type is PRODUCT.
        ''' </summary>
        Private Function IsValidProgramId() As Boolean

            Dim flag As Boolean = True
            Dim objErrorDesc As New StringBuilder

            If Program Is Nothing Then

                objErrorDesc.Append("Selected program does not exist.")

            ElseIf Utilities.StringsEqual(Program.RelatedProductTypeCodeString, "NONE") AndAlso _
                Utilities.StringsEqual(Product.SubsystemString, "MBR") Then

                objErrorDesc.Append("Related product type should not be none for selected Program.")

            ElseIf Utilities.StringsEqual(Program.RelatedProductTypeCodeString, "PRODUCT") Then

                If Not Program.ApprovedProgramFlag Then
                    objErrorDesc.Append("Approved program flag must be 'Y' for selected program.")
                    objErrorDesc.AppendLine()
                End If

                ' Nothing is the unset date; an end date equal to today's server date already
                ' fails.
                If Program.EndDate <> Nothing AndAlso Program.EndDate <= App.ServerDateTime.Date Then
                    objErrorDesc.Append("End date should be null or greater than current date for selected program.")
                    objErrorDesc.AppendLine()
                End If

                ' Example: program product 10 with IncludeSubProductFlag off and current ProductId
                ' 12 fails. With the flag on, the program's product is compared with this
                ' product's parent id instead, and a product with no parent info passes this rule.
                If Program.ProductId > 0 AndAlso _
                        ((Not Program.IncludeSubProductFlag AndAlso Program.ProductId <> ProductId) OrElse _
                        (Program.IncludeSubProductFlag AndAlso Product.ParentProductInfo IsNot Nothing AndAlso _
                        Product.ParentProductInfo.ProductId <> Program.ProductId)) Then

                    objErrorDesc.Append("Selected program must have the associated product as the current product.")
                    objErrorDesc.AppendLine()

                End If

                If Program.IncludeSubProductFlag AndAlso Program.ParentProduct <> Product.ParentProduct Then

                    objErrorDesc.Append("Parent Product of current product must be same as Parent Product of selected program if Include Sub Product Flag is True on program.")

                End If

            End If

            If objErrorDesc.Length > 0 Then flag = False

            InvalidProgramIdIssue.Assert(Not flag, Me, objErrorDesc.ToString())
            InvalidProgramIdIssue.Assert(False, Me, "")

            Return flag
        End Function

        ''' <summary>
        ''' Returns False only for the combination of no program, a passing grade that is set, and
        ''' the PURCHASE link method.
        ''' </summary>
        Private Function IsPassingGradeCodeValid() As Boolean
            If ProgramId.Length = 0 AndAlso PassingGradeCodeString.Length > 0 _
                    AndAlso Utilities.StringsEqual(TranscriptLinkMethodCodeString, "PURCHASE") Then

                Return False

            End If
            Return True
        End Function

        ''' <summary>
        ''' Locks or unlocks all program-driven fields together. When a program resolves, ExamCode
        ''' follows the program's HasRequiredExams rather than IsReadOnly, and ExamTypeCode is
        ''' locked in every case.
        ''' </summary>
        Private Sub SetProgramRelatedReadOnly(ByVal IsReadOnly As Boolean)

            [ReadOnly]("ContentTypeCode") = IsReadOnly

            [ReadOnly]("SponsorMasterCustomer") = IsReadOnly
            [ReadOnly]("SponsorSubCustomer") = IsReadOnly

            [ReadOnly]("JointSponsorMasterCustomer") = IsReadOnly
            [ReadOnly]("JointSponsorSubCustomer") = IsReadOnly

            [ReadOnly]("ActivityTypeCode") = IsReadOnly

            [ReadOnly]("CourseCode") = IsReadOnly

            ' Under PURCHASE the passing grade stays locked even when IsReadOnly is False.
            [ReadOnly]("PassingGradeCode") = IsReadOnly OrElse Utilities.StringsEqual(TranscriptLinkMethodCodeString, "PURCHASE")
            If Program IsNot Nothing Then
                [ReadOnly]("ExamCode") = Not Program.HasRequiredExams
            Else
                [ReadOnly]("ExamCode") = IsReadOnly
            End If
            [ReadOnly]("ExamTypeCode") = True

            Required("TranscriptLinkMethodCode") = ProgramId.Length > 0

        End Sub

        ''' <summary>
        ''' These four fields are editable only while an exam type is set.
        ''' </summary>
        Private Sub SetExamTypeCodeRelatedReadOnly(ByVal IsReadOnly As Boolean)
            [ReadOnly]("ProctorMasterCustomer") = IsReadOnly
            [ReadOnly]("ProctorSubCustomer") = IsReadOnly
            [ReadOnly]("GenerateExamIdFlag") = IsReadOnly
            [ReadOnly]("GeneratePasswordFlag") = IsReadOnly
        End Sub

        ''' <summary>
        ''' Nothing happens when no child of that name exists.
        ''' </summary>
        Private Sub RefreshChildObject(ByVal ChildObjectName As String)
            If Children.Item(ChildObjectName) IsNot Nothing Then

                Children.Item(ChildObjectName).IsFilled = False

                If ChildObjectName = "Product" Then
                    ' reset the key of the parent object of the product child object
                    Children.Item(ChildObjectName).ParentObject.NewKey(False)
                End If

            End If

        End Sub


        ''' <summary>
        ''' Program must resolve here; the only caller runs this after IsValidProgramId has returned
        ''' True.
        ''' </summary>
        Private Sub SetProgramRelatedValues()

            ' The fields are unlocked first because the assignments below target fields that are
            ' locked again at the end.
            SetProgramRelatedReadOnly(False)

            If Program.RecordCEOnPurchaseFlag Then
                ' The value is written through MyBase, so the TranscriptLinkMethodCode setter and
                ' its checks do not run.
                MyBase.TranscriptLinkMethodCode = MyBase.TranscriptLinkMethodCode.List("PURCHASE").ToCodeObject
            End If
            [ReadOnly]("TranscriptLinkMethodCode") = Program.RecordCEOnPurchaseFlag

            ActivityTypeCode = ActivityTypeCode.List(Program.ActivityTypeCodeString).ToCodeObject

            ContentTypeCode = ContentTypeCode.List(Program.ContentTypeCodeString).ToCodeObject

            SponsorMasterCustomer = Program.SponsorMasterCustomer
            ' Assigning the sub id after the master id runs the sponsor existence and activity
            ' checks for the copied pair.
            SponsorSubCustomer = Program.SponsorSubCustomer

            JointSponsorMasterCustomer = Program.JointSponsorMasterCustomer
            JointSponsorSubCustomer = Program.JointSponsorSubCustomer

            ' The value is written through MyBase, so the CourseCode setter's checks and CE
            ' copying do not run.
            MyBase.CourseCode = Program.CourseCode

            If Not Program.RecordCEOnPurchaseFlag Then
                UpdatePassingGradeCode(Program.PassingGradeCodeString)
            End If

            If Not Program.HasRequiredExams AndAlso Program.ExamInfo IsNot Nothing Then
                ' Assigning through the property derives ExamTypeCode. Because ProgramId is
                ' already set, no CE rows are copied.
                ExamCode = Program.ExamCode
            End If

            SetProgramRelatedReadOnly(True)

            [ReadOnly]("ExamCode") = Not Program.HasRequiredExams

            ' Any CE rows are removed once a program drives the record.
            DeleteProductEducationCEs()

        End Sub

        ''' <summary>
        ''' Blanks every program-driven field and leaves those fields unlocked.
        ''' </summary>
        Private Sub ResetProgramRelatedValues()

            SetProgramRelatedReadOnly(False)

            [ReadOnly]("TranscriptLinkMethodCode") = False

            ActivityTypeCode = ActivityTypeCode.List("").ToCodeObject

            ContentTypeCode = ContentTypeCode.List("").ToCodeObject

            SponsorMasterCustomer = ""
            SponsorSubCustomer = 0

            JointSponsorMasterCustomer = ""
            JointSponsorSubCustomer = 0

            MyBase.CourseCode = ""

            UpdatePassingGradeCode("")

            ' Assigning through the property also blanks the exam type, which in turn clears the
            ' proctor fields.
            ExamCode = ""

            DeleteProductEducationCEs()

        End Sub

        ''' <summary>
        ''' Writes the passing grade even while it is locked, then restores the earlier lock state.
        ''' </summary>
        Private Sub UpdatePassingGradeCode(ByVal StrValue As String)
            Dim principle As Boolean = [ReadOnly]("PassingGradeCode")
            If [ReadOnly]("PassingGradeCode") Then
                [ReadOnly]("PassingGradeCode") = False
            End If

            PassingGradeCode = PassingGradeCode.List(StrValue).ToCodeObject
            [ReadOnly]("PassingGradeCode") = principle
        End Sub

        Private Sub DeleteProductEducationCEs()
            If EducationCEs.Count > 0 Then
                ' Rows are removed from the end so that the indexes of rows still to be removed do
                ' not shift.
                For i As Integer = EducationCEs.Count - 1 To 0 Step -1
                    EducationCEs.RemoveAt(i)
                Next
            End If
        End Sub

        Private Sub PopulateFromTranscriptExamCEs()
            ' Each transcript CE becomes a new row with the same credit type and credits. Setting
            ' the credit type on the new row runs that row's duplicate check.
            For Each objTE As CALNENIX.API.TranscriptInfo.ITranscriptExamCE In Exam.TranscriptExamCEs
                Dim objPE As CALNENIX.API.ProductInfo.IProductEducationCE = EducationCEs.AddNew
                With objPE
                    .CECreditTypeCode = .CECreditTypeCode.List(objTE.CECreditTypeCodeString).ToCodeObject
                    .CECredits = objTE.CECredits
                End With
            Next
        End Sub

        Private Sub PopulateFromTranscriptCourseCEs()
            For Each objTC As CALNENIX.API.TranscriptInfo.ITranscriptCourseCE In Course.TranscriptCourseCEs
                Dim objPE As CALNENIX.API.ProductInfo.IProductEducationCE = EducationCEs.AddNew
                With objPE
                    .CECreditTypeCode = .CECreditTypeCode.List(objTC.CECreditTypeCodeString).ToCodeObject
                    .CECredits = objTC.CECredits
                End With
            Next
        End Sub

        ''' <summary>
        ''' Drops every CreditTypeAlreadyExists issue from this record's list, then reads
        ''' IsCreditTypeValid on each live row that has a credit type, stopping at the first
        ''' duplicate.
        ''' </summary>
        Private Sub ValidateProductEducationCE()
            Dim i As Integer = 0
            ' The index advances only when nothing was removed, because a removal shifts the next
            ' item into position i.
            While i < ValidationIssues.Count
                If TypeOf ValidationIssues.Item(i) Is CreditTypeAlreadyExists Then
                    ValidationIssues.Remove(ValidationIssues.Item(i))
                Else
                    i = i + 1
                End If
            End While

            For Each objPEC As CALNENIX.API.ProductInfo.IProductEducationCE In EducationCEs
                If objPEC.ObjectState <> BusinessObjectState.Deleted AndAlso objPEC.CECreditTypeCode IsNot Nothing AndAlso Not objPEC.IsCreditTypeValid Then
                    Exit Sub
                End If
            Next

        End Sub

#End Region

    End Class
End Namespace
