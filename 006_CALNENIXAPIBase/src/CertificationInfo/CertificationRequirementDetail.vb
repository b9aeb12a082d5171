' Extends the generated certification requirement detail record so that changing one key field
' keeps the related fields consistent. Setting a product, exam, course, program or previous
' certification checks it against its looked-up info or parent certification. The result goes to
' InvalidRequirementDetailIssue.Assert, and descriptive data is copied only when the check passes.
' Changing the requirement type clears every type-specific field, picks the matching
' requirement-met code and resets the required and read-only flags. BuildRow and OnFillComplete
' reapply those flags when a row is built or loaded, and SetDefaults numbers a new option after
' its siblings.
Imports CALNENIX.API.Core
Imports CALNENIX.API.Generated
Imports CALNENIX.Common

Namespace CertificationInfo
    ''' <summary>
    ''' Certification Requirement Detail.
    ''' </summary>
    <Serializable()> _
    Public Class CertificationRequirementDetail
        Inherits Generated.CertificationInfo.CertificationRequirementDetail

#Region "Constructors"

        ''' <summary>
        ''' Each constructor only forwards to the generated base; this one supports serialization.
        ''' </summary>
        Public Sub New(info As System.Runtime.Serialization.SerializationInfo, context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
        End Sub

        Public Sub New()
            MyBase.New()
        End Sub

        Public Sub New(Container As IBusinessObjectCollection)
            MyBase.New(Container)
        End Sub

        Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As DataRow)
            MyBase.New(Container, Row)
        End Sub

        Public Sub New(Schema As ISchema)
            MyBase.New(Schema)
        End Sub

#End Region

#Region "Properties"

        Public Overrides Property ProductId As Int64
            Get
                Return MyBase.ProductId
            End Get
            Set(value As Int64)
                ' The new id is stored before ProductInfo is read. When ProductInfo is Nothing, no
                ' check runs and the copied product fields keep their previous values.
                MyBase.ProductId = value
                If Me.ProductInfo IsNot Nothing Then
                    ' A product is invalid when its ValidFlag is false. Only a valid product
                    ' copies its code, parent, subsystem and short name, and that overwrites
                    ' Description.
                    Dim invalid As Boolean = Not Me.ProductInfo.ValidFlag
                    InvalidRequirementDetailIssue.Assert(invalid, Me, "Invalid Product selected.")
                    If Not invalid Then
                        Me.ProductCode = Me.ProductInfo.ProductCode
                        Me.ParentProduct = Me.ProductInfo.ParentProduct
                        Me.Subsystem = Me.ProductInfo.SubsystemString
                        Me.Description = Me.ProductInfo.ShortName
                    End If
                End If
            End Set
        End Property

        Public Overrides Property ExamCode As String
            Get
                Return MyBase.ExamCode
            End Get
            Set(value As String)
                MyBase.ExamCode = value
                If Me.ExamInfo IsNot Nothing Then
                    ' Here validity means the looked-up exam's code equals the stored code,
                    ' compared with Utilities.StringsEqual, rather than a flag on the info object.
                    Dim invalid As Boolean = Not Utilities.StringsEqual(Me.ExamCode, Me.ExamInfo.ExamCode)
                    InvalidRequirementDetailIssue.Assert(invalid, Me, "Invalid exam code selected.")
                    If Not invalid Then
                        Me.Description = Me.ExamInfo.Description
                    End If
                End If
            End Set
        End Property

        Public Overrides Property CourseCode As String
            Get
                Return MyBase.CourseCode
            End Get
            Set(value As String)
                MyBase.CourseCode = value
                If Me.CourseInfo IsNot Nothing Then
                    ' Same pattern as ExamCode: a matching CourseInfo code is valid and supplies
                    ' the description.
                    Dim invalid As Boolean = Not Utilities.StringsEqual(Me.CourseCode, Me.CourseInfo.CourseCode)
                    InvalidRequirementDetailIssue.Assert(invalid, Me, "Invalid course code selected.")
                    If Not invalid Then
                        Me.Description = Me.CourseInfo.Description
                    End If
                End If
            End Set
        End Property

        Public Overrides Property ProgramID As String
            Get
                Return MyBase.ProgramID
            End Get
            Set(value As String)
                MyBase.ProgramID = value
                If Me.ProgramInfo IsNot Nothing Then
                    ' A matching program id is valid, and the program title becomes the
                    ' description.
                    Dim invalid As Boolean = Not Utilities.StringsEqual(Me.ProgramId, Me.ProgramInfo.ProgramId)
                    InvalidRequirementDetailIssue.Assert(invalid, Me, "Invalid transcript program selected.")
                    If Not invalid Then
                        Me.Description = Me.ProgramInfo.ProgramTitle
                    End If
                End If
            End Set
        End Property

        Public Overrides Property CourseTypeCode As ICode
            Get
                Return MyBase.CourseTypeCode
            End Get
            Set(value As ICode)
                MyBase.CourseTypeCode = value
                ' Description follows the new course type code every time, with no validity check.
                Me.Description = Me.CourseTypeCode.Description
            End Set
        End Property

        Public Overrides Property PassingGradeCode As ICode
            Get
                Return MyBase.PassingGradeCode
            End Get
            Set(value As ICode)
                ' Unlike the other code properties, the passing grade leaves Description
                ' untouched.
                MyBase.PassingGradeCode = value
            End Set
        End Property

        Public Overrides Property CECreditTypeCode As ICode
            Get
                Return MyBase.CECreditTypeCode
            End Get
            Set(value As ICode)
                MyBase.CECreditTypeCode = value
                Me.Description = Me.CECreditTypeCode.Description
            End Set
        End Property

        Public Overrides Property PreviousCertification As ICode
            Get
                Return MyBase.PreviousCertification
            End Get
            Set(value As ICode)
                MyBase.PreviousCertification = value
                ' An empty previous-certification string skips the check. The test is inverted
                ' here: choosing the same code as the certification two levels up the ParentObject
                ' chain is flagged as invalid.
                If Me.PreviousCertificationString.Length > 0 Then
                    Dim invalid As Boolean = Utilities.StringsEqual(Me.PreviousCertificationString, CType(Me.ParentObject.ParentObject, CALNENIX.API.CertificationInfo.ICertification).CertificationCode)
                    InvalidRequirementDetailIssue.Assert(invalid, Me, "Invalid previous certification selected.")
                    If Not invalid Then
                        Me.Description = PreviousCertification.Description
                    End If
                End If
            End Set
        End Property

        Public Overrides Property RequirementTypeCode As Core.ICode
            Get
                Return MyBase.RequirementTypeCode
            End Get
            Set(value As CALNENIX.API.Core.ICode)
                MyBase.RequirementTypeCode = value

                ' Every field is reset through its own overridden setter. So CourseTypeCode and
                ' CECreditTypeCode rewrite Description, and clearing the ids and codes runs their
                ' validation paths. Description is cleared last so none of those side effects
                ' remain.
                CourseTypeCode = CourseTypeCode.List("").ToCodeObject
                CECreditTypeCode = CECreditTypeCode.List("").ToCodeObject
                PassingGradeCode = PassingGradeCode.List("").ToCodeObject
                PreviousCertification = PreviousCertification.List("").ToCodeObject
                CECredits = Nothing
                CourseCode = ""
                ExamCode = ""
                ProductId = Nothing
                ProductCode = ""
                ParentProduct = ""
                Subsystem = ""
                ProgramId = ""
                Description = ""

                ' Defaults for every type are an editable RequirementMetCode and read-only
                ' Comments; only MISC reverses both.
                [ReadOnly]("RequirementMetCode") = False
                [ReadOnly]("Comments") = True

                ' This match is case-sensitive. A type not listed here leaves RequirementMetCode
                ' as the last value it held. For example, EXAM selects the EXAM met code, and
                ' SetRequiredOptions then marks ExamCode and PassingGradeCode as required.
                Select Case RequirementTypeCodeString
                    Case "CE", "COURSE", "COURSE_TYPE", "PRODUCT"
                        RequirementMetCode = RequirementMetCode.List("PURCHASE").ToCodeObject
                    Case "TRANSCRIPT"
                        RequirementMetCode = RequirementMetCode.List("TRANSCRIPT").ToCodeObject
                    Case "EXAM"
                        RequirementMetCode = RequirementMetCode.List("EXAM").ToCodeObject
                    Case "MISC"
                        RequirementMetCode = RequirementMetCode.List("MANUAL").ToCodeObject
                        [ReadOnly]("RequirementMetCode") = True
                        [ReadOnly]("Comments") = False
                    Case "CERTIFICATION"
                        RequirementMetCode = RequirementMetCode.List("CERTIFICATION").ToCodeObject
                End Select
                ' Required flags are set after the fields are cleared, so the newly required
                ' fields start empty.
                SetRequiredOptions(RequirementTypeCodeString)
            End Set
        End Property

#End Region

#Region "Methods"


        ''' <summary>
        ''' After the base builds the row, the required flags and the RequirementMetCode lock are
        ''' recomputed from the stored type. Comments is not touched here.
        ''' </summary>
        Protected Overrides Sub BuildRow()
            MyBase.BuildRow()

            SetRequiredOptions(RequirementTypeCodeString)
            [ReadOnly]("RequirementMetCode") = Utilities.StringsEqual(RequirementTypeCodeString, "MISC")
        End Sub

        Public Overrides Sub SetDefaults()
            MyBase.SetDefaults()
            ' A new detail takes the next free option number among siblings that share its
            ' certification and requirement.
            OptionNumber = GetNextNumber()
        End Sub

        Public Overrides Sub OnFillComplete()
            ' Notifications are suppressed while the flags are reapplied after a fill, and they
            ' are turned back on at the end. That on-switch is skipped if the base or the flag
            ' updates throw.
            Me.DisableNotifyPropertyChange = True
            MyBase.OnFillComplete()
            SetRequiredOptions(RequirementTypeCodeString)
            [ReadOnly]("RequirementMetCode") = Utilities.StringsEqual(RequirementTypeCodeString, "MISC")
            Me.DisableNotifyPropertyChange = False
        End Sub

        ''' <summary>
        ''' Returns one more than the highest OptionNumber among container items that have the same
        ''' CertificationCode and RequirementId but a different UniqueKey. For example, siblings
        ''' with options 1 and 3 give 4. An empty container, or no matching sibling, gives 1.
        ''' </summary>
        Private Function GetNextNumber() As Integer
            Dim max As Integer = 0
            Dim certCode As String = CertificationCode
            Dim reqID As String = RequirementId
            Dim container As CALNENIX.API.CertificationInfo.ICertificationRequirementDetails = CType(Me.Container, CALNENIX.API.CertificationInfo.ICertificationRequirementDetails)

            If container.Count > 0 Then
                For i As Integer = 0 To container.Count - 1
                    With container(i)
                        ' The UniqueKey test keeps this detail's own current number from counting
                        ' toward the maximum.
                        If certCode = .CertificationCode AndAlso reqID = .RequirementId AndAlso Me.UniqueKey <> .UniqueKey Then
                            If .OptionNumber > max Then
                                max = .OptionNumber
                            End If
                        End If
                    End With
                Next

                Return max + 1
            End If
            Return 1
        End Function

        ''' <summary>
        ''' All nine flags are cleared first, so switching types never leaves a flag set by the
        ''' previous type.
        ''' </summary>
        Private Sub SetRequiredOptions(OptionCode As String)
            Me.Required("CECredits") = False
            Me.Required("CECreditTypeCode") = False
            Me.Required("PreviousCertification") = False
            Me.Required("CourseCode") = False
            Me.Required("CourseTypeCode") = False
            Me.Required("ExamCode") = False
            Me.Required("PassingGradeCode") = False
            Me.Required("ProductCode") = False
            Me.Required("ProgramID") = False


            ' ToUpper makes this match case-insensitive, unlike the Select in the
            ' RequirementTypeCode setter. An unrecognized code leaves every flag false.
            Select Case OptionCode.ToUpper
                Case "CE"
                    Me.Required("CECreditTypeCode") = True
                    Me.Required("CECredits") = True

                Case "CERTIFICATION"
                    Me.Required("PreviousCertification") = True

                Case "COURSE"
                    Me.Required("CourseCode") = True

                Case "COURSE_TYPE"
                    Me.Required("CourseTypeCode") = True

                Case "EXAM"
                    Me.Required("ExamCode") = True
                    Me.Required("PassingGradeCode") = True

                Case "PRODUCT"
                    Me.Required("ProductCode") = True

                Case "TRANSCRIPT"
                    Me.Required("ProgramID") = True

                ' MISC falls through with all flags cleared, the same result as an unknown code.
                Case "MISC"
                    ' Misc has no requirements.

            End Select
        End Sub

#End Region

    End Class

End Namespace
