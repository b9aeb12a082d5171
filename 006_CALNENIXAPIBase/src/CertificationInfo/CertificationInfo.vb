' Adds validation and field-state rules to a generated certification business object and to its
' customer activity child records. Setters on credentials, product, option codes, dates and images
' first store the value in the base class. They then update per-field Required/ReadOnly flags,
' raise validation issues, or set pending image work. The same option-driven field states are
' applied when a row is built, after a fill and whenever an option code changes. Data queries (row
' counts, a collection fill and a copy stored procedure) all go through App.Execute or
' GetCollection and turn the result into a Boolean. Activity records check their customer IDs
' against a parent customer certification and take default dates from that parent.
Imports Milerel.DataServices.Common
Imports CALNENIX.Shared.Extensions
Imports CALNENIX.Common
Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.Validation
Imports CALNENIX.API.Generated
Imports CALNENIX.API.Generated.CertificationInfo
Imports CALNENIX.API.Base.EntityInfo
Imports CALNENIX.API.Base.ComponentsInfo
Imports CALNENIX.SqlObjects
Imports CALNENIX.Enumerations
Imports CALNENIX.Client.Implementation
Imports CALNENIX.API.Interfaces

Namespace CertificationInfo
    ''' <summary>
    ''' Certification object whose setters keep dependent fields consistent. In each Assert call
    ''' here, the condition passed describes the invalid state, which matches the attached messages.
    ''' </summary>
    <Serializable()> _
    Public Class Certification
        Inherits Generated.CertificationInfo.Certification

        ''' <summary>
        ''' The four flags record image work still to do at save time. The two path fields keep the
        ''' value exactly as it was set, while the base properties keep only the file name.
        ''' </summary>
        Private m_SmallImageUpdateRequiredOnSave As Boolean = False
        Private m_LargeImageUpdateRequiredOnSave As Boolean = False
        Private m_SmallImageDeleteRequiredOnSave As Boolean = False
        Private m_LargeImageDeleteRequiredOnSave As Boolean = False
        Private m_SmallImageFullPath As String = ""
        Private m_LargeImageFullPath As String = ""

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
        ''' Deserialization constructor; it forwards to the base so serialized state is restored
        ''' there.
        ''' </summary>
        Public Sub New(info As System.Runtime.Serialization.SerializationInfo, context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
        End Sub

        Public Overrides Property ReplacesCredentials() As ICode
            Get
                Return MyBase.ReplacesCredentials
            End Get
            Set
                MyBase.ReplacesCredentials = Value
                ' The issue is raised when the new replacement credential equals the current
                ' credential. For example, both being "ABC" raises it, while "ABC" and "XYZ" do
                ' not.
                InvalidCertificationIssue.Assert(StringsEqual(Me.CredentialString, Me.ReplacesCredentialsString), Me, "Replaces credentials cannot be equal to credentials.", "ReplacesCredentials")
            End Set
        End Property

        Public Overrides Property UpdateCredentialsFlag As Boolean
            Get
                Return MyBase.UpdateCredentialsFlag
            End Get
            Set
                MyBase.UpdateCredentialsFlag = value
                ' Credential and ReplacesCredentials become required only when the flag is on and
                ' no credential is set yet. For example, a true flag with credential "ABC" makes
                ' both optional again.
                If Me.UpdateCredentialsFlag = True AndAlso Me.CredentialString.Length = 0 Then
                    Me.Required("Credential") = True
                    Me.Required("ReplacesCredentials") = True
                Else
                    Me.Required("Credential") = False
                    Me.Required("ReplacesCredentials") = False
                End If
            End Set
        End Property

        Public Overrides Property ProductRequiredFlag As Boolean
            Get
                Return MyBase.ProductRequiredFlag
            End Get
            Set(value As Boolean)
                MyBase.ProductRequiredFlag = value
                ' Turning the flag on makes the product code editable and required, and seeds both
                ' product fields from CertificationCode. Turning it off clears both fields before
                ' locking the code, so no stale product value is left behind.
                If ProductRequiredFlag Then
                    Me.Required("RequiredProductCode") = True
                    Me.ReadOnly("RequiredProductCode") = False
                    Me.RequiredProductCode = CertificationCode
                    Me.RequiredParentProduct = CertificationCode
                Else
                    Me.RequiredProductCode = ""
                    Me.RequiredParentProduct = ""
                    Me.Required("RequiredProductCode") = False
                    Me.ReadOnly("RequiredProductCode") = True
                End If
            End Set
        End Property

        Public Overrides Property CompletionOptionCode As ICode
            Get
                Return MyBase.CompletionOptionCode
            End Get
            Set(value As ICode)
                MyBase.CompletionOptionCode = value
                ' The month count is cleared on every change of completion option, including a
                ' change between two SPECIFIC-type codes. The field states are then recomputed for
                ' the new code.
                Me.CompletionOptionMonths = Nothing ' reset options that are no longer applicable
                Me.SetEnableDisableCompletionOptions(CompletionOptionCodeString) ' disable more options that do not apply
            End Set
        End Property

        Public Overrides Property ExpirationOptionCode As ICode
            Get
                Return MyBase.ExpirationOptionCode
            End Get
            Set(value As ICode)
                MyBase.ExpirationOptionCode = value
                ' Values are reset before the field states are changed, so fields that are about
                ' to be locked never keep data from the previous option.
                Me.SetExpirationOptions(Me.ExpirationOptionCodeString) ' set defaults where applicable
                Me.SetEnableDisableExpirationOptions(Me.ExpirationOptionCodeString) ' disable all options, then enable / set the ones that are applicable
            End Set
        End Property

        Public Overrides Property EffectiveDate As DateTime
            Get
                Return MyBase.EffectiveDate
            End Get
            Set(value As DateTime)
                MyBase.EffectiveDate = value
                ' The issue is raised only when both dates are set and the expiration is earlier
                ' than the effective date. For example, effective day 10 with expiration day 5
                ' raises it, and equal dates do not. An unset date (Date.MinValue) suppresses the
                ' check.
                Dim flag As Boolean = Me.EffectiveDate <> Date.MinValue AndAlso Me.EnrollmentExpirationDate <> Date.MinValue AndAlso Not Me.EnrollmentExpirationDate >= Me.EffectiveDate
                InvalidDateIssue.Assert(flag, Me, "EffectiveDate")
            End Set
        End Property

        Public Overrides Property EnrollmentExpirationDate As DateTime
            Get
                Return MyBase.EnrollmentExpirationDate
            End Get
            Set(value As DateTime)
                MyBase.EnrollmentExpirationDate = value
                ' Only this property's own date has to be set. If EffectiveDate is still
                ' Date.MinValue, any set expiration compares as later or equal, so no issue is
                ' raised.
                Dim flag As Boolean = Me.EnrollmentExpirationDate <> Date.MinValue AndAlso Not Me.EnrollmentExpirationDate >= Me.EffectiveDate
                InvalidDateIssue.Assert(flag, Me, "EnrollmentExpirationDate")
            End Set
        End Property

        Public Overrides Property WebStartDate As DateTime
            Get
                Return MyBase.WebStartDate
            End Get
            Set(value As DateTime)
                MyBase.WebStartDate = value
                ' Same rule as the effective/expiration pair: both dates must be set, and the end
                ' date must not come before the start date.
                Dim flag As Boolean = Me.WebStartDate <> Date.MinValue AndAlso Me.WebEndDate <> Date.MinValue AndAlso Not Me.WebEndDate >= Me.WebStartDate
                InvalidDateIssue.Assert(flag, Me, "WebStartDate")
            End Set
        End Property

        Public Overrides Property WebEndDate As DateTime
            Get
                Return MyBase.WebEndDate
            End Get
            Set(value As DateTime)
                MyBase.WebEndDate = value
                ' If WebStartDate is unset (MinValue), any set end date passes this check.
                Dim flag As Boolean = Me.WebEndDate <> Date.MinValue AndAlso Not Me.WebEndDate >= Me.WebStartDate
                InvalidDateIssue.Assert(flag, Me, "WebEndDate")
            End Set
        End Property

        Public Overrides Property SmallImageFile As String
            Get
                Return MyBase.SmallImageFile
            End Get
            Set(value As String)
                ' Clearing an existing name only marks a delete when the object is already saved.
                ' An unsaved object has no stored image, so both flags are reset instead.
                If MyBase.SmallImageFile.Length > 0 AndAlso value.Length = 0 Then
                    MyBase.SmallImageFile = System.IO.Path.GetFileName(value)
                    Me.SmallImageFullPath = value
                    If Me.ObjectState = Enumerations.BusinessObjectState.Saved Then
                        Me.IsSmallImageDeleteRequired = True
                        Me.IsSmallImageUpdateRequired = False
                    Else
                        Me.IsSmallImageUpdateRequired = False
                        Me.IsSmallImageDeleteRequired = False
                    End If
                ElseIf MyBase.SmallImageFile <> value Then
                    ' A new non-empty value is split: the base keeps only the file name, and the
                    ' full path is kept for the save. For example, "images\logo.png" stores
                    ' "logo.png" and keeps "images\logo.png" as the full path. Update and delete
                    ' are exclusive, so this also cancels any pending delete.
                    MyBase.SmallImageFile = System.IO.Path.GetFileName(value)
                    Me.SmallImageFullPath = value
                    Me.IsSmallImageUpdateRequired = True
                    Me.IsSmallImageDeleteRequired = False
                End If
            End Set
        End Property
        Public Overrides Property LargeImageFile As String
            Get
                Return MyBase.LargeImageFile
            End Get
            Set(value As String)
                ' Mirrors SmallImageFile. Clearing a saved image schedules a delete, clearing an
                ' unsaved one resets both flags, and a different value schedules an update.
                If MyBase.LargeImageFile.Length > 0 AndAlso value.Length = 0 Then
                    MyBase.LargeImageFile = System.IO.Path.GetFileName(value)
                    Me.LargeImageFullPath = value
                    If Me.ObjectState = Enumerations.BusinessObjectState.Saved Then
                        Me.IsLargeImageDeleteRequired = True
                        Me.IsLargeImageUpdateRequired = False
                    Else
                        Me.IsLargeImageUpdateRequired = False
                        Me.IsLargeImageDeleteRequired = False
                    End If
                ElseIf MyBase.LargeImageFile <> value Then
                    MyBase.LargeImageFile = System.IO.Path.GetFileName(value)
                    Me.LargeImageFullPath = value
                    Me.IsLargeImageUpdateRequired = True
                    Me.IsLargeImageDeleteRequired = False
                End If
            End Set
        End Property

        ''' <summary>
        ''' These four flags are plain stored values. They are set by the image-file setters and are
        ''' read by whatever performs the save.
        ''' </summary>
        Public Overrides Property IsLargeImageUpdateRequired As Boolean
            Get
                Return Me.m_LargeImageUpdateRequiredOnSave
            End Get
            Set(ByVal newValue As Boolean)
                Me.m_LargeImageUpdateRequiredOnSave = newValue
            End Set
        End Property

        Public Overrides Property IsSmallImageUpdateRequired As Boolean
            Get
                Return Me.m_SmallImageUpdateRequiredOnSave
            End Get
            Set(ByVal newValue As Boolean)
                Me.m_SmallImageUpdateRequiredOnSave = newValue
            End Set
        End Property

        Public Overrides Property IsLargeImageDeleteRequired As Boolean
            Get
                Return Me.m_LargeImageDeleteRequiredOnSave
            End Get
            Set(ByVal value As Boolean)
                Me.m_LargeImageDeleteRequiredOnSave = value
            End Set
        End Property

        Public Overrides Property IsSmallImageDeleteRequired As Boolean
            Get
                Return Me.m_SmallImageDeleteRequiredOnSave
            End Get
            Set(ByVal value As Boolean)
                Me.m_SmallImageDeleteRequiredOnSave = value
            End Set
        End Property
        ''' <summary>
        ''' Holds the value as it was given to the image setter, before it was reduced to a file
        ''' name. After a clear, this is the empty string.
        ''' </summary>
        Public Overrides Property SmallImageFullPath As String
            Get
                Return m_SmallImageFullPath
            End Get
            Set(value As String)
                m_SmallImageFullPath = value
            End Set
        End Property

        Public Overrides Property LargeImageFullPath As String
            Get
                Return m_LargeImageFullPath
            End Get
            Set(value As String)
                m_LargeImageFullPath = value
            End Set
        End Property
        Public Overrides Property CreateRecertProgramFlag As Boolean
            Get
                Return MyBase.CreateRecertProgramFlag
            End Get
            Set(value As Boolean)
                MyBase.CreateRecertProgramFlag = value
                ' A recertification program is filled in automatically only for a RECERTIFICATION
                ' type with a certification code and an empty program. The certification then
                ' points at its own code, and an existing program value is never overwritten.
                If MyBase.CreateRecertProgramFlag AndAlso CALNENIX.Common.Utilities.StringsEqual(Me.CertificationTypeCodeString, "RECERTIFICATION") AndAlso Not String.IsNullOrEmpty(Me.CertificationCode) AndAlso String.IsNullOrEmpty(Me.RecertificationProgramString) Then
                    Me.RecertificationProgram.Code = Me.CertificationCode
                End If
            End Set
        End Property

        Protected Overrides Sub BuildRow()
            ' After the base has set up the row, the completion and expiration field states are
            ' applied from the current option codes.
            MyBase.BuildRow() ' important!
            Me.SetEnableDisableCompletionOptions(Me.CompletionOptionCodeString)
            Me.SetEnableDisableExpirationOptions(Me.ExpirationOptionCodeString)
        End Sub

        Public Overrides Sub OnFillComplete()
            ' Notifications stay off for the whole fill-complete step, so the many
            ' Required/ReadOnly changes in SetReadOnlyProperty are made as a batch.
            Me.DisableNotifyPropertyChange = True
            MyBase.OnFillComplete()
            Me.SetReadOnlyProperty()
            Me.DisableNotifyPropertyChange = False
        End Sub

        Public Overrides Sub Validate()
            ' These cached code lists are cleared before base validation, so lookups of them
            ' during validation cannot reuse entries cached earlier.
            App.CodeCache.Clear("CertificationCode")
            App.CodeCache.Clear("Recertification")
            App.CodeCache.Clear("PreviousCertification")
            MyBase.Validate()
            ' Raised when automatic recertification program creation is on but no program is set.
            ' This can happen when the CreateRecertProgramFlag setter could not fill the program,
            ' for example when the type is not RECERTIFICATION.
            InvalidRecertificationProgramIssue.Assert(Me.CreateRecertProgramFlag AndAlso String.IsNullOrEmpty(Me.RecertificationProgramString), Me, "Recertification field can't be empty if Automatically Create Recertification Program checkbox is checked.")
        End Sub

        ''' <summary>
        ''' Counts PRODUCT rows for this organization and unit under subsystem CRT, where both the
        ''' product code and the parent product equal the certification code. It returns True only
        ''' when the query succeeds and the count in the first cell is above zero. A failed query or
        ''' an empty result gives False.
        ''' </summary>
        Public Overrides Function IsCertificationProductExist() As Boolean
            Dim Result As IQueryResult

            Dim Request As New RowCountRequest("Product")

            Request.Tables.Add("PRODUCT", "PRODUCT")
            Request.QueryParameters.Add("PRODUCT", "ORG_ID", "ORG_ID", OrganizationId)
            Request.QueryParameters.Add("PRODUCT", "ORG_UNIT_ID", "ORG_UNIT_ID", OrganizationUnitId)
            Request.QueryParameters.Add("PRODUCT", "PARENT_PRODUCT", "PARENT_PRODUCT", CertificationCode)
            Request.QueryParameters.Add("PRODUCT", "PRODUCT_CODE", "PRODUCT_CODE", CertificationCode)
            Request.QueryParameters.Add("PRODUCT", "SUBSYSTEM", "SUBSYSTEM", "CRT")
            Result = App.Execute(Request)

            If Result.Success Then
                If Result.DataSet.Tables(0).Rows.Count > 0 Then
                    If Result.DataSet.Tables(0).Rows(0)(0) > 0 Then
                        Return True
                    End If
                End If
            End If
            Return False
        End Function


        ''' <summary>
        ''' Copies this certification under a new code through the CRT_CopyCert_sp stored procedure.
        ''' It returns False without calling the procedure when the new code already exists; in that
        ''' case IsCertificationAlreadyExist has already added a validation issue.
        ''' </summary>
        Public Overrides Function CopyCertification(ByVal CertCode As String, ByVal CertDesc As String, ByVal EffectiveBeginDate As Date, Optional ByVal ExpirationDate As String = Nothing) As Boolean

            If IsCertificationAlreadyExist(CertCode) Then
                Return False
            End If

            Dim StoredProcedure As IStoredProcedureRequest = New StoredProcedureRequest("CRT_CopyCert_sp")

            With StoredProcedure.InvocationParameters
                .Add(New StoredProcedureParameterItem("ip_param_org_id", BusinessContext.OrgId, ParameterDirection.Input))
                .Add(New StoredProcedureParameterItem("ip_param_org_unit_id", BusinessContext.OrgUnitId, ParameterDirection.Input))
                .Add(New StoredProcedureParameterItem("ip_param_orig_cert_code", Me.CertificationCode, ParameterDirection.Input))
                ' The new code is upper-cased here, the same way the existence check upper-cases
                ' it before filtering, so both use the same form.
                .Add(New StoredProcedureParameterItem("ip_new_cert_code", CertCode.ToUpper, ParameterDirection.Input))
                .Add(New StoredProcedureParameterItem("ip_new_cert_descr", CertDesc, ParameterDirection.Input))
                .Add(New StoredProcedureParameterItem("ip_new_effective_date", EffectiveBeginDate, ParameterDirection.Input))
                .Add(New StoredProcedureParameterItem("ip_new_exp_date", ExpirationDate, ParameterDirection.Input))
                .Add(New StoredProcedureParameterItem("op_param_error_code", 0, ParameterDirection.Output))
                .Add(New StoredProcedureParameterItem("op_param_error_text", "", ParameterDirection.Output))
            End With

            Dim SPResult As IQueryResult

            Dim req As IQueryRequest = New QueryRequest(StoredProcedure)

            SPResult = App.Execute(req)

            ' The outcome depends only on SPResult.Success. On failure, every validation message
            ' is joined one per line into a single StoredProcedureExecutionError issue.
            If Not SPResult.Success Then
                Dim msg As New Text.StringBuilder
                For i As Integer = 0 To SPResult.ValidationMessages.Count - 1
                    msg.Append(SPResult.ValidationMessages(i))
                    msg.Append(Environment.NewLine)
                Next
                ValidationIssues.Add(New StoredProcedureExecutionError("CRT_CopyCert_sp", msg.ToString))
                Return False
            End If
            Return True
        End Function

#Region "Private Helper Functions"
        ''' <summary>
        ''' Recomputes all dependent field states from the loaded values. It runs after a fill, when
        ''' the setters that normally maintain these states were not called.
        ''' </summary>
        Private Sub SetReadOnlyProperty()
            If ProductRequiredFlag = True Then
                Me.Required("RequiredProductCode") = True
                Me.ReadOnly("RequiredProductCode") = False
            Else
                Me.Required("RequiredProductCode") = False
                Me.ReadOnly("RequiredProductCode") = True
            End If
            ' The certification type and the customer type become read-only as soon as any
            ' customer registration exists for this certification code. They are editable
            ' otherwise.
            Me.ReadOnly("CertificationTypeCode") = Me.IsCertificationRegistrationsExist
            Me.ReadOnly("CustomerTypeCode") = Me.ReadOnly("CertificationTypeCode")
            ' Unlike the UpdateCredentialsFlag setter, this step only switches requirements on. It
            ' never clears them.
            If Me.UpdateCredentialsFlag = True AndAlso Me.CredentialString.Length = 0 Then
                Me.Required("Credential") = True
                Me.Required("ReplacesCredentials") = True
            End If
            Me.SetEnableDisableCompletionOptions(Me.CompletionOptionCodeString)
            Me.SetEnableDisableExpirationOptions(Me.ExpirationOptionCodeString)
        End Sub
        Private Sub SetEnableDisableCompletionOptions(ByVal OptionCode As String)
            ' The option code is upper-cased, so "specific" matches SPECIFIC. A code matching
            ' neither case leaves the field states as they are.
            Select Case OptionCode.ToUpper
                Case "UNLIMITED", ""
                    Me.Required("CompletionOptionMonths") = False
                    Me.ReadOnly("CompletionOptionMonths") = True
                    Me.ReadOnly("GraceMonths") = True
                Case "SPECIFIC"
                    Me.Required("CompletionOptionMonths") = True
                    Me.ReadOnly("CompletionOptionMonths") = False
                    Me.ReadOnly("GraceMonths") = False
            End Select
        End Sub
        Private Sub SetEnableDisableExpirationOptions(ByVal OptionCode As String)
            ' Each case sets Required and ReadOnly for all four expiration fields, so only the
            ' fields that apply to the chosen option are editable. An unmatched code changes
            ' nothing.
            Select Case OptionCode.ToUpper
                Case "CUSTOM", ""
                    Me.Required("ExpirationOptionMonths") = False
                    Me.Required("ExpirationCutOffMonthDay") = False
                    Me.Required("ExpirationDateMask") = False
                    Me.Required("ExpirationOptionDate") = False
                    Me.ReadOnly("ExpirationOptionMonths") = True
                    Me.ReadOnly("ExpirationCutOffMonthDay") = True
                    Me.ReadOnly("ExpirationDateMask") = True
                    Me.ReadOnly("ExpirationOptionDate") = True
                ' For year-based and rolling expirations, the month count and the date mask are
                ' required and editable. The cut-off day and the fixed date are locked.
                Case "EVENYR", "ODDYR", "ROLLING"
                    Me.Required("ExpirationCutOffMonthDay") = False
                    Me.Required("ExpirationOptionDate") = False
                    Me.ReadOnly("ExpirationOptionMonths") = False
                    Me.ReadOnly("ExpirationCutOffMonthDay") = True
                    Me.ReadOnly("ExpirationDateMask") = False
                    Me.ReadOnly("ExpirationOptionDate") = True
                    Me.Required("ExpirationOptionMonths") = True
                    Me.Required("ExpirationDateMask") = True
                ' MASKED uses the cut-off month/day together with the date mask. The month count
                ' and the fixed date are locked.
                Case "MASKED"
                    Me.Required("ExpirationOptionDate") = False
                    Me.Required("ExpirationOptionMonths") = False
                    Me.ReadOnly("ExpirationCutOffMonthDay") = False
                    Me.ReadOnly("ExpirationDateMask") = False
                    Me.Required("ExpirationCutOffMonthDay") = True
                    Me.Required("ExpirationDateMask") = True
                    Me.ReadOnly("ExpirationOptionDate") = True
                    Me.ReadOnly("ExpirationOptionMonths") = True
                ' SPECIFICDT needs only a fixed expiration date, so every other expiration field
                ' is optional and locked.
                Case "SPECIFICDT"
                    Me.Required("ExpirationOptionMonths") = False
                    Me.Required("ExpirationDateMask") = False
                    Me.Required("ExpirationCutOffMonthDay") = False
                    Me.ReadOnly("ExpirationOptionMonths") = True
                    Me.ReadOnly("ExpirationCutOffMonthDay") = True
                    Me.ReadOnly("ExpirationDateMask") = True
                    Me.ReadOnly("ExpirationOptionDate") = False
                    Me.Required("ExpirationOptionDate") = True
            End Select
        End Sub
        Private Sub SetExpirationOptions(ByVal OptionCode As String)
            ' Clears the values of fields that the new option does not use. Values that remain in
            ' use are kept; for example, ROLLING keeps the months and the mask.
            Select Case OptionCode.ToUpper
                Case "CUSTOM", ""
                    Me.ExpirationOptionMonths = 0
                    Me.ExpirationCutOffMonthDay = ""
                    ' The mask is reset by taking the empty-code entry from its own code list,
                    ' instead of assigning Nothing.
                    Me.ExpirationDateMask = Me.ExpirationDateMask.List("").ToCodeObject
                    Me.ExpirationOptionDate = Date.MinValue
                Case "EVENYR", "ODDYR", "ROLLING"
                    Me.ExpirationCutOffMonthDay = ""
                    Me.ExpirationOptionDate = Date.MinValue
                Case "MASKED"
                    Me.ExpirationOptionMonths = 0
                    Me.ExpirationCutOffMonthDay = ""
                    Me.ExpirationOptionDate = Date.MinValue
                Case "SPECIFICDT"
                    Me.ExpirationOptionMonths = 0
                    Me.ExpirationCutOffMonthDay = ""
                    Me.ExpirationDateMask = Me.ExpirationDateMask.List("").ToCodeObject
            End Select
        End Sub
        ''' <summary>
        ''' Fills a certification collection filtered on the upper-cased code. As a side effect, a
        ''' "certification already exists" issue is added on this object whenever at least one match
        ''' is found.
        ''' </summary>
        Private Function IsCertificationAlreadyExist(ByVal CertCode As String) As Boolean
            Dim Certs As CALNENIX.API.CertificationInfo.ICertifications = Nothing

            Certs = GetCollection(NamespaceEnum.CertificationInfo, "Certifications")
            With Certs
                .Filter.Add("CertificationCode", CertCode.ToUpper)
                .Fill()
            End With
            CertificationAlreadyExsitIssue.Assert(Certs.Count > 0, Me)
            If Certs.Count > 0 Then
                Return True
            End If
            Return False
        End Function
        ''' <summary>
        ''' Counts customer certification rows for this organization, unit and certification code. A
        ''' failed query counts as no registrations, which leaves the type fields editable.
        ''' </summary>
        Private Function IsCertificationRegistrationsExist() As Boolean
            Dim Result As IQueryResult

            Dim Request As New RowCountRequest("CRT_CUS_CERTIFICATION")

            Request.Tables.Add("CRT_CUS_CERTIFICATION", "CRT_CUS_CERTIFICATION")
            Request.QueryParameters.Add("CRT_CUS_CERTIFICATION", "ORG_ID", "ORG_ID", OrganizationId)
            Request.QueryParameters.Add("CRT_CUS_CERTIFICATION", "ORG_UNIT_ID", "ORG_UNIT_ID", OrganizationUnitId)
            Request.QueryParameters.Add("CRT_CUS_CERTIFICATION", "CERTIFICATION_CODE", "CERTIFICATION_CODE", CertificationCode)
            Result = App.Execute(Request)

            If Result.Success Then
                If Result.DataSet.Tables(0).Rows.Count > 0 Then
                    If Result.DataSet.Tables(0).Rows(0)(0) > 0 Then
                        Return True
                    End If
                End If
            End If
            Return False
        End Function

#End Region

    End Class

    ''' <summary>
    ''' Customer activity record whose customer IDs are checked against the parent customer
    ''' certification, when such a parent is present.
    ''' </summary>
    <Serializable()> _
    Public Class CertificationCustomerActivity
        Inherits Generated.CertificationInfo.CertificationCustomerActivity

#Region "constructors"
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

        Public Sub New(info As System.Runtime.Serialization.SerializationInfo, context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
        End Sub
#End Region

#Region "Properties"
        Public Overrides ReadOnly Property CertificationActivityDescription() As String
            Get
                ' The description comes from the current activity code object, not from a stored
                ' field.
                Return MyBase.CertificationActivityCode.Description
            End Get
        End Property

        Public Overrides Property MasterCustomerId() As String
            Get
                Return MyBase.MasterCustomerId
            End Get
            Set(ByVal value As String)
                MyBase.MasterCustomerId = value
                ' The check runs only when the parent is a customer certification. It raises an
                ' issue when this master customer ID differs from the parent's ID.
                If Not Me.ParentObject Is Nothing AndAlso TypeOf Me.ParentObject Is CALNENIX.API.CertificationInfo.ICertificationCustomerCertification Then
                    Dim ParentCert As CALNENIX.API.CertificationInfo.ICertificationCustomerCertification
                    ParentCert = DirectCast(Me.ParentObject, CALNENIX.API.CertificationInfo.ICertificationCustomerCertification)
                    InvalidActivityIssue.Assert(Not StringsEqual(MyBase.MasterCustomerId, ParentCert.MasterCustomerId), Me, "Mastercustomerid must be same with  customer certification Mastercustomerid.")
                End If
            End Set
        End Property

        Public Overrides Property SubCustomerId() As Integer
            Get
                Return MyBase.SubCustomerId
            End Get
            Set(ByVal value As Integer)
                MyBase.SubCustomerId = value
                If Not Me.ParentObject Is Nothing AndAlso TypeOf Me.ParentObject Is CALNENIX.API.CertificationInfo.ICertificationCustomerCertification Then
                    Dim ParentCert As CALNENIX.API.CertificationInfo.ICertificationCustomerCertification
                    ParentCert = DirectCast(Me.ParentObject, CALNENIX.API.CertificationInfo.ICertificationCustomerCertification)
                    ' The sub-customer IDs are compared as strings, so 0 and 0 match, and 1 and 2
                    ' raise the issue.
                    InvalidActivityIssue.Assert(Not StringsEqual(CStr(MyBase.SubCustomerId), CStr(ParentCert.SubCustomerId)), Me, "Subcustomerid must be same with  customer certification Subcustomerid.")
                End If
            End Set
        End Property

        Public Overrides Property CertificationActivityCode As ICode
            Get
                Return MyBase.CertificationActivityCode
            End Get
            Set(value As ICode)
                MyBase.CertificationActivityCode = value
                Dim certCode As CALNENIX.API.ApplicationInfo.IApplicationCode
                ' The activity code is looked up in the application data cache under subsystem
                ' CRT, type ACTIVITY. When the lookup returns Nothing, no issue is raised here.
                certCode = CachedApplicationData.ApplicationDataCache.ApplicationCode("CRT", "ACTIVITY", Me.CertificationActivityCodeString)
                If Not certCode Is Nothing Then
                    InvalidActivityIssue.Assert(Not StringsEqual(Me.CertificationActivityCodeString, certCode.Code), Me, "Invalid certification activity code.")
                End If
            End Set
        End Property
#End Region

#Region "Functions"
        Public Overrides Sub SetDefaults()
            MyBase.SetDefaults()
            Dim cert As CALNENIX.API.CertificationInfo.ICertificationCustomerCertification = Nothing
            If Not Me.ParentObject Is Nothing Then
                ' CType requires the parent to be a customer certification; any other parent type
                ' makes the cast throw. The application and registration dates are copied from the
                ' parent.
                cert = CType(Me.ParentObject, CALNENIX.API.CertificationInfo.ICertificationCustomerCertification)
                MyBase.ApplicationDate = cert.ApplicationDate
                MyBase.RegistrationDate = cert.RegistrationDate
                ' The activity date comes from the financial batch for the current organization
                ' and unit when one exists, and from the server clock otherwise. Without a parent,
                ' none of these defaults are set.
                If [Global].FinancialBatches.Exists(Me.BusinessContext.OrgId, Me.BusinessContext.OrgUnitId) Then
                    Me.CertificationActivityDate = [Global].FinancialBatches.Item(Me.BusinessContext.OrgId, Me.BusinessContext.OrgUnitId).BatchDate
                Else
                    Me.CertificationActivityDate = App.ServerDateTime
                End If
            End If
        End Sub
#End Region

    End Class

End Namespace
