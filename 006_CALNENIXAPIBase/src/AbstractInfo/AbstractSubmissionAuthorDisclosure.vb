' Adds rules to the generated author disclosure record that depend on the parent submission
' author. If the author has no master customer id, the relationship code is copied from the
' selected disclosure control and locked. If the author has one, a chosen customer disclosure
' fills the related-customer, date and product fields, and those fields are locked. Validate
' checks the control, customer link, dates, relationship code and answer, and may prepare an
' update of the parent's disclosure received flag. GetCommands adds that update to the save, so
' Validate must run before GetCommands for the update to be included.
Imports CALNENIX.API.Core
Imports CALNENIX.Common

Namespace AbstractInfo
  <Serializable()>
  Public Class AbstractSubmissionAuthorDisclosure
    Inherits CALNENIX.API.Generated.AbstractInfo.AbstractSubmissionAuthorDisclosure

    ''' <summary>
    ''' Holds the flag update request built by Validate and is appended by GetCommands. It stays
    ''' Nothing until Validate finds the parent flag out of step, and Validate does not clear it
    ''' when neither flag branch applies.
    ''' </summary>
    Private _oSaveSubmissionCommands As CALNENIX.Interfaces.IRequestSet

#Region " Constructors "

    Public Sub New(info As System.Runtime.Serialization.SerializationInfo, context As System.Runtime.Serialization.StreamingContext)
      MyBase.New(info, context)
    End Sub

    Public Sub New()
      MyBase.New()
    End Sub

    Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection)
      MyBase.New(Container)
    End Sub

    Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection, ByVal Row As DataRow)
      MyBase.New(Container, Row)
    End Sub

    Public Sub New(Schema As ISchema)
      MyBase.New(Schema)
    End Sub

#End Region

#Region " Public Properties "

    ''' <summary>
    ''' After storing the id, authors with an empty master customer id get their relationship code
    ''' from the matching control. The code is reset when the id resolves to no control. The field
    ''' is unlocked only for this copy and locked again afterwards. Nothing happens when there is no
    ''' parent author.
    ''' </summary>
    Public Overrides Property AbstractCallSubmissionTypeAuthorDisclosureControlId As Long
      Set(Value As Long)
        MyBase.AbstractCallSubmissionTypeAuthorDisclosureControlId = Value
        If AbstractSubmissionAuthorInfo IsNot Nothing AndAlso AbstractSubmissionAuthorInfo.MasterCustomerId.Length = 0 Then
          [ReadOnly]("DisclosureRelationshipCode") = False
          If Not AbstractCallSubmissionTypeAuthorDisclosureControlInfo Is Nothing Then
            DisclosureRelationshipCode = DisclosureRelationshipCode.List(AbstractCallSubmissionTypeAuthorDisclosureControlInfo.DisclosureRelationshipCodeString).ToCodeObject
          Else
            DisclosureRelationshipCode.ResetCodeValue()
          End If
          [ReadOnly]("DisclosureRelationshipCode") = True
        End If
      End Set
      Get
        Return MyBase.AbstractCallSubmissionTypeAuthorDisclosureControlId
      End Get
    End Property

    ''' <summary>
    ''' Changing the linked customer disclosure re-copies or clears every dependent field through
    ''' SetCustomerDisclosureFields.
    ''' </summary>
    Public Overrides Property CustomerDisclosureId As Long
      Set(Value As Long)
        MyBase.CustomerDisclosureId = Value
        SetCustomerDisclosureFields()
      End Set
      Get
        Return MyBase.CustomerDisclosureId
      End Get
    End Property

    ''' <summary>
    ''' Keeps RelatedCustomerName in step with the related customer. When the ids resolve to a
    ''' customer, the name is that customer's LabelName and is locked. When they do not, the name is
    ''' cleared and left editable so a free-text name can be typed.
    ''' </summary>
    Public Overrides Property RelatedMasterCustomerId As String
      Set(Value As String)
        MyBase.RelatedMasterCustomerId = Value
        [ReadOnly]("RelatedCustomerName") = False
        If RelatedCustomerInfo Is Nothing Then
          RelatedCustomerName = ""
        Else
          RelatedCustomerName = RelatedCustomerInfo.LabelName
        End If
        [ReadOnly]("RelatedCustomerName") = (Not RelatedCustomerInfo Is Nothing)
      End Set
      Get
        Return MyBase.RelatedMasterCustomerId
      End Get
    End Property

    ''' <summary>
    ''' Same handling as RelatedMasterCustomerId, so a change to either half of the id pair
    ''' re-resolves the name.
    ''' </summary>
    Public Overrides Property RelatedSubCustomerId As Integer
      Set(Value As Integer)
        MyBase.RelatedSubCustomerId = Value
        [ReadOnly]("RelatedCustomerName") = False
        If RelatedCustomerInfo Is Nothing Then
          RelatedCustomerName = ""
        Else
          RelatedCustomerName = RelatedCustomerInfo.LabelName
        End If
        [ReadOnly]("RelatedCustomerName") = (Not RelatedCustomerInfo Is Nothing)
      End Set
      Get
        Return MyBase.RelatedSubCustomerId
      End Get
    End Property

    ''' <summary>
    ''' Reads the answer field that matches the control's answer type. For example, a DATEPICKER
    ''' control returns AuthorDisclosureAnswerDate as text, and YES_NO returns the chosen subcode's
    ''' Code. A missing control or an unlisted type such as HEADING gives an empty string, which the
    ''' required check treats as unanswered.
    ''' </summary>
    Public Overrides ReadOnly Property AnswerConsolidatedValue As String
      Get
        Dim oAnswerValue As String = String.Empty
        If Not AbstractCallSubmissionTypeAuthorDisclosureControlInfo Is Nothing Then
          Select Case (AbstractCallSubmissionTypeAuthorDisclosureControlInfo.AnswerTypeCodeString)
            Case "TEXT_BOX", "TEXT_EDITOR", "NUMERIC"
              oAnswerValue = AuthorDisclosureAnswerText
            Case "DATEPICKER"
              oAnswerValue = AuthorDisclosureAnswerDate
            Case "DROP_DOWN", "YES_NO"
              oAnswerValue = AuthorDisclosureAnswerSubCode.Code
          End Select
        End If
        Return oAnswerValue
      End Get
    End Property

#End Region

#Region " Row Handling "

    ''' <summary>
    ''' Rows start with CustomerDisclosureId not required so they can be edited in the grid. The id
    ''' is locked when the author has no master customer id, because no customer disclosure applies
    ''' then. The customer-linked fields are locked when the author has one.
    ''' </summary>
    Protected Overrides Sub BuildRow()
      MyBase.BuildRow()

      ' Initial turn off required property for editing in the grid.
      Required("CustomerDisclosureId") = False

      ' Read-only flags for the Save functionality related fields are below.
      [ReadOnly]("CustomerDisclosureId") = (AbstractSubmissionAuthorInfo IsNot Nothing AndAlso AbstractSubmissionAuthorInfo.MasterCustomerId.Length = 0)
      SetReadOnlyFields(AbstractSubmissionAuthorInfo IsNot Nothing AndAlso AbstractSubmissionAuthorInfo.MasterCustomerId.Length > 0)
    End Sub

#End Region

#Region " Business Object Lifecycle "

    ''' <summary>
    ''' The control id is looked up from the submission's organization, unit, call and submission
    ''' type. Assigning it runs the property setter, which also copies the relationship code.
    ''' </summary>
    Public Overrides Sub SetDefaults()
      MyBase.SetDefaults()

      AbstractCallSubmissionTypeAuthorDisclosureControlId = GetAuthorDisclosureControlId()
      RespondentUserId = Global.App.Context.UserId
    End Sub

    ''' <summary>
    ''' Notifications are switched off while the lock flags are reapplied after loading, then
    ''' switched back on.
    ''' </summary>
    Public Overrides Sub OnFillComplete()
      Me.DisableNotifyPropertyChange = True
      MyBase.OnFillComplete()

      SetReadOnlyFields(AbstractSubmissionAuthorInfo IsNot Nothing AndAlso AbstractSubmissionAuthorInfo.MasterCustomerId.Length > 0)
      Me.DisableNotifyPropertyChange = False
    End Sub

#End Region

#Region " Validation "

    ''' <summary>
    ''' Each rule raises its own issue. The parent flag update is prepared regardless of other
    ''' issues, and the answer checks run only when a control is linked.
    ''' </summary>
    Public Overrides Sub Validate()
      Dim blnIssue As Boolean

      MyBase.Validate()

      ' Rule for AbstractCallSubmissionTypeAuthorDisclosureControlId. The Author Disclosure Control is required.
      Dim oAuthorDisclosureControl As CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeAuthorDisclosureControl = Nothing
      oAuthorDisclosureControl = AbstractCallSubmissionTypeAuthorDisclosureControlInfo
      RequiredPropertyIssue.Assert(oAuthorDisclosureControl Is Nothing, Me, "AbstractCallSubmissionTypeAuthorDisclosureControlId")

      ' With a related master customer id, the customer disclosure must belong to the same
      ' customer as the author, and the related ids must resolve. Without one, a related customer
      ' name must be typed instead.
      If RelatedMasterCustomerId.Length > 0 Then
        ' Rule for customer disclosure
        '       The Customer Disclosure match with the customer master customer id of the contact is required
        RequiredPropertyIssue.Assert(Not AbstractSubmissionAuthorInfo Is Nothing AndAlso Not AbstractSubmissionAuthorInfo.CustomerInfo Is Nothing AndAlso Not IsValidCustomerDisclosure(), Me, "CustomerDisclosureId")

        ' Rule for related customer id
        RequiredPropertyIssue.Assert(RelatedCustomerInfo Is Nothing, Me, "RelatedCustomer")
      Else
        ' Rule for related customer name
        RequiredPropertyIssue.Assert(String.IsNullOrEmpty(RelatedCustomerName), Me, "RelatedCustomer")
      End If

      ' An EndDate of DateTime.MinValue counts as unset, so only a set end date earlier than the
      ' begin date is flagged.
      InvalidSubmissionDateIssue.Assert(EndDate <> DateTime.MinValue AndAlso EndDate < BeginDate, Me, "EndDate < BeginDate")

      ' Rule for disclosure relationship code
      InvalidDisclosureRelationshipIssue.Assert(AbstractSubmissionAuthorInfo IsNot Nothing AndAlso AbstractSubmissionAuthorInfo.MasterCustomerId.Length = 0 AndAlso Not IsValidDisclosureRelationshipCode(), Me)

      'On validate event, if there is no record in author disclosure then set Disclosure_Received_Flag as N, else set as Y.
      If (Me.Container.Count > 0) AndAlso Not CType(ParentObject, CALNENIX.API.AbstractInfo.IAbstractSubmissionAuthor).DisclosureReceivedFlag Then
        ' For example, if the first disclosure is added while the parent flag is false, this
        ' builds a "Y" update. If no disclosures remain while the flag is true, the next branch
        ' builds an "N" update.
        _oSaveSubmissionCommands = SetSubmissionAuthorDisclosure("Y")
      ElseIf (Me.Container.Count = 0) AndAlso CType(ParentObject, CALNENIX.API.AbstractInfo.IAbstractSubmissionAuthor).DisclosureReceivedFlag Then
        _oSaveSubmissionCommands = SetSubmissionAuthorDisclosure("N")
      End If

      ' Every remaining check reads the control, and its absence was already reported above.
      If oAuthorDisclosureControl Is Nothing Then Exit Sub

      ' UseAuthorDisclosureQuestionFlag Issue variable
      blnIssue = oAuthorDisclosureControl.AbstractCallSubmissionTypeInfo.UseAuthorDisclosureQuestionFlag
      ' When the call submission type does not use author disclosure questions, an issue is raised
      ' and the answer checks are skipped.
      UseAuthorDisclosureQuestionFlagIssue.Assert(Not blnIssue, Me)
      If blnIssue Then
        'Field should not be answered.
        blnIssue = Not (oAuthorDisclosureControl.ActiveFlag AndAlso Not String.Equals(oAuthorDisclosureControl.AnswerTypeCode.Code, "HEADING"))
        QuestionShouldNotAnsweredIssue.Assert(blnIssue, Me)

        'AnswerRequiredFlag set true
        If Not blnIssue Then
          If oAuthorDisclosureControl.AnswerRequiredFlag Then
            CheckAnswerRequired(oAuthorDisclosureControl)
          End If

          'Check the length of the response is less than the maximum length.
          If oAuthorDisclosureControl.MaxCharacterCount <> 0 Then
            CheckAnswerTextLength(oAuthorDisclosureControl)
          End If

          'Need to check whether the response typed by user is valid or not.
          If Utilities.StringInArr(oAuthorDisclosureControl.AnswerTypeCodeString, "DATEPICKER", "NUMERIC", "YES_NO") Then
            CheckInvalidAnswer(oAuthorDisclosureControl)
          End If
        End If
      End If

    End Sub

#End Region

#Region " Answer Required, Submitted Answer Date Type, Exceed Max Text Length validation "

    ''' <summary>
    ''' Private accessor over the request field, read only by GetCommands.
    ''' </summary>
    Private Property oSaveSubmissionCommands As CALNENIX.Interfaces.IRequestSet
      Get
        Return _oSaveSubmissionCommands
      End Get
      Set(value As CALNENIX.Interfaces.IRequestSet)
        _oSaveSubmissionCommands = value
      End Set
    End Property

    ''' <summary>
    ''' An empty answer is missing. For DATEPICKER, a value that parses to Date.MinValue also counts
    ''' as missing. The question text is passed so the issue can name the question.
    ''' </summary>
    Private Sub CheckAnswerRequired(ByVal oAuthDisControl As CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeAuthorDisclosureControl)
      'Check required
      Dim blnIssue As Boolean = String.IsNullOrEmpty(AnswerConsolidatedValue)

      If Not blnIssue AndAlso oAuthDisControl.AnswerTypeCodeString = "DATEPICKER" Then
        blnIssue = (IsDate(AnswerConsolidatedValue) AndAlso CDate(AnswerConsolidatedValue) = Date.MinValue)
      End If

      AnswerRequiredIssue.Assert(blnIssue, Me, oAuthDisControl.QuestionText)
    End Sub

    Private Sub CheckAnswerTextLength(ByVal oAuthDisControl As CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeAuthorDisclosureControl)
      ' Length is measured on the text returned by Functions.UnHtml, not on the raw value. With
      ' MaxCharacterCount 10, a 12-character result raises the issue, while an empty answer never
      ' does and is left to CheckAnswerRequired.
      Dim issue As Boolean = (Not String.IsNullOrEmpty(AnswerConsolidatedValue) AndAlso Functions.UnHtml(AnswerConsolidatedValue).Length > oAuthDisControl.MaxCharacterCount)
      AnswerTextLengthIssue.Assert(issue, Me, oAuthDisControl.QuestionText)
    End Sub

    ''' <summary>
    ''' NUMERIC and DATEPICKER answers may be empty but must parse when present. YES_NO must be
    ''' exactly "YES" or "NO" (case-sensitive), so an empty YES_NO answer also raises the issue.
    ''' </summary>
    Private Sub CheckInvalidAnswer(ByVal oAuthDisControl As CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeAuthorDisclosureControl)
      Dim blnIssue As Boolean

      If oAuthDisControl.AnswerTypeCodeString = "NUMERIC" Then
        blnIssue = (Not String.IsNullOrEmpty(AnswerConsolidatedValue) AndAlso Not IsNumeric(AnswerConsolidatedValue))
      ElseIf oAuthDisControl.AnswerTypeCodeString = "DATEPICKER" Then
        ' An empty date answer passes here. Emptiness is left to CheckAnswerRequired.
        blnIssue = (Not String.IsNullOrEmpty(AnswerConsolidatedValue) AndAlso Not IsDate(AnswerConsolidatedValue))
      Else
        blnIssue = Not (String.Equals(AnswerConsolidatedValue, "YES") OrElse String.Equals(AnswerConsolidatedValue, "NO"))
      End If

      InvalidAnswerTextIssue.Assert(blnIssue, Me, oAuthDisControl.QuestionText)
    End Sub

#End Region

    ''' <summary>
    ''' Returns the base save commands plus any flag update that Validate prepared. A set with no
    ''' requests is not added.
    ''' </summary>
    Public Overrides Function GetCommands() As CALNENIX.Interfaces.IRequestSet
      Dim commands As CALNENIX.Interfaces.IRequestSet = MyBase.GetCommands()

      If (Me.oSaveSubmissionCommands IsNot Nothing AndAlso Me.oSaveSubmissionCommands.Count > 0) Then
        commands.Add(Me.oSaveSubmissionCommands)
      End If
      Return commands

    End Function

    ''' <summary>
    ''' Only builds the request and does not run it. A Nothing flag becomes empty, and single quotes
    ''' are doubled inside the SQL literal. For example, "Y" with author id 42 gives: Update
    ''' ABS_SUBMISSION_AUTHOR SET DISCLOSURE_RECEIVED_FLAG = 'Y' Where ABS_SUBMISSION_AUTHOR_ID=42.
    ''' </summary>
    Public Function SetSubmissionAuthorDisclosure(ByVal strFlag As String) As CALNENIX.Interfaces.IRequestSet
      Dim objSaveCmd As CALNENIX.Interfaces.IRequest = Nothing
      Dim setCommands As CALNENIX.Interfaces.IRequestSet = New CALNENIX.DataAccess.RequestSet
      Dim sqlCmd As System.Text.StringBuilder = New System.Text.StringBuilder()
      Dim strSafeFlag As String = If(strFlag, String.Empty).Replace("'", "''")

      With sqlCmd
        .Remove(0, .Length)
        .Append("Update ABS_SUBMISSION_AUTHOR ")
        .Append(String.Format("SET DISCLOSURE_RECEIVED_FLAG = '{0}'", strSafeFlag))
        .Append(" Where ABS_SUBMISSION_AUTHOR_ID=")
        .Append(Me.AbstractSubmissionAuthorId)
      End With

      objSaveCmd = New CALNENIX.DataAccess.SimpleRequest("UpdateSubmission", sqlCmd.ToString, Nothing)
      setCommands.Add(objSaveCmd)

      Return setCommands
    End Function


    ' This function takes an author disclosure and a submission author info as input
    ' It returns true if the values stored b the disclosure are consistent with those belonging to the submission author
    ' Note: Those values ARE NOT the master customer id and the sub customer id fields of the author disclosure
    Private Function IsValidCustomerDisclosure() As Boolean
      ' Expects AbstractSubmissionAuthorInfo to be set, which Validate checks first through
      ' AndAlso. The disclosure is valid only if it resolves and both its master and sub customer
      ' ids equal the author's.
      If Not CustomerDisclosureInfo Is Nothing AndAlso _
              Utilities.StringsEqual(CustomerDisclosureInfo.MasterCustomerId, AbstractSubmissionAuthorInfo.MasterCustomerId) AndAlso _
              CustomerDisclosureInfo.SubCustomerId = AbstractSubmissionAuthorInfo.SubCustomerId Then
        Return True
      End If

      Return False
    End Function

    ''' <summary>
    ''' True locks the customer-linked fields and unlocks the relationship code, and False does the
    ''' reverse. RelatedCustomerName is locked only when a related customer also resolves, so an
    ''' unmatched name stays editable.
    ''' </summary>
    Private Sub SetReadOnlyFields(ByVal oReadOnly As Boolean)
      [ReadOnly]("DisclosureRelationshipCode") = Not oReadOnly
      [ReadOnly]("RelatedMasterCustomerId") = oReadOnly
      [ReadOnly]("RelatedSubCustomerId") = oReadOnly
      [ReadOnly]("RelatedCustomerName") = (oReadOnly AndAlso RelatedCustomerInfo IsNot Nothing)
      [ReadOnly]("BeginDate") = oReadOnly
      [ReadOnly]("EndDate") = oReadOnly
      [ReadOnly]("DisclosureProductDescription") = oReadOnly
      [ReadOnly]("DisclosureVerificationDate") = oReadOnly
    End Sub

    ''' <summary>
    ''' Unlocks everything first so the copies below are not blocked. The related-id setters then
    ''' toggle the name lock again, so the final SetReadOnlyFields call is what decides the locks.
    ''' With no disclosure, the dates are nulled and the verification date defaults to today's
    ''' server date.
    ''' </summary>
    Private Sub SetCustomerDisclosureFields()
      SetReadOnlyFields(False)

      [ReadOnly]("DisclosureRelationshipCode") = False
      If CustomerDisclosureInfo IsNot Nothing Then
        With Me
          .DisclosureRelationshipCode = .DisclosureRelationshipCode.List(CustomerDisclosureInfo.DisclosureRelationshipCodeString).ToCodeObject
          .RelatedMasterCustomerId = CustomerDisclosureInfo.RelatedMasterCustomerId
          .RelatedSubCustomerId = CustomerDisclosureInfo.RelatedSubCustomerId
          .RelatedCustomerName = CustomerDisclosureInfo.RelatedCustomerName
          .BeginDate = CustomerDisclosureInfo.BeginDate
          .EndDate = CustomerDisclosureInfo.EndDate
          .DisclosureProductDescription = CustomerDisclosureInfo.DisclosureProductDescription
          .DisclosureVerificationDate = CustomerDisclosureInfo.LastDisclosureVerificationDate
        End With
      Else
        With Me
          .DisclosureRelationshipCode.ResetCodeValue()
          .RelatedMasterCustomerId = ""
          .RelatedSubCustomerId = 0
          .RelatedCustomerName = ""
          SetNull("BeginDate")
          SetNull("EndDate")
          .DisclosureProductDescription = ""
          .DisclosureVerificationDate = Global.App.ServerDateTime.Date
        End With
      End If
      [ReadOnly]("DisclosureRelationshipCode") = True
      SetReadOnlyFields(AbstractSubmissionAuthorInfo IsNot Nothing AndAlso AbstractSubmissionAuthorInfo.MasterCustomerId.Length > 0)
    End Sub

    ' For validation purposes only - disclosure relationship code and corresponding active flag
    Private Function IsValidDisclosureRelationshipCode() As Boolean
      ' An empty code or a missing author counts as valid. Otherwise an active control row must
      ' exist for the submission's organization, unit, call, submission type and this relationship
      ' code.
      Dim oRecordCriteria As New Hashtable
      If DisclosureRelationshipCodeString.Length > 0 AndAlso Not AbstractSubmissionAuthorInfo Is Nothing Then
        With oRecordCriteria
          .Add("ORG_ID", AbstractSubmissionAuthorInfo.AbstractSubmissionInfo.OrganizationId)
          .Add("ORG_UNIT_ID", AbstractSubmissionAuthorInfo.AbstractSubmissionInfo.OrganizationUnitId)
          .Add("ABS_CALL_CODE", AbstractSubmissionAuthorInfo.AbstractSubmissionInfo.AbstractCallCode)
          .Add("SUBMISSION_TYPE_CODE", AbstractSubmissionAuthorInfo.AbstractSubmissionInfo.SubmissionTypeCode)
          .Add("DISCLOSURE_RELATIONSHIP_CODE", DisclosureRelationshipCodeString)
          .Add("ACTIVE_FLAG", "Y")
        End With
        Return AbstractCommon.IsRecordExists("ABS_CALL_SUBMISSION_TYPE_AUTHOR_DISCLOSURE_CONTROL", oRecordCriteria, Nothing)
      End If

      Return True
    End Function

    ''' <summary>
    ''' Finds the control id for the submission's organization, unit, call and submission type,
    ''' passing lngDefaultValue (0) as the fallback and narrowing the Long with CInt. With no parent
    ''' author, no Return runs and the function yields 0.
    ''' </summary>
    Private Function GetAuthorDisclosureControlId() As Integer
      Dim lngDefaultValue As Long
      Dim oRecordCriteria As New Hashtable
      If Not AbstractSubmissionAuthorInfo Is Nothing Then
        With oRecordCriteria
          .Add("ORG_ID", AbstractSubmissionAuthorInfo.AbstractSubmissionInfo.OrganizationId)
          .Add("ORG_UNIT_ID", AbstractSubmissionAuthorInfo.AbstractSubmissionInfo.OrganizationUnitId)
          .Add("ABS_CALL_CODE", AbstractSubmissionAuthorInfo.AbstractSubmissionInfo.AbstractCallCode)
          .Add("SUBMISSION_TYPE_CODE", AbstractSubmissionAuthorInfo.AbstractSubmissionInfo.SubmissionTypeCode)
        End With
        Return CInt(AbstractCommon.GetColumnValue("ABS_CALL_SUBMISSION_TYPE_AUTHOR_DISCLOSURE_CONTROL", "ABS_CALL_SUBMISSION_TYPE_AUTHOR_DISCLOSURE_CONTROL_ID", True, oRecordCriteria, lngDefaultValue))
      End If
    End Function

  End Class
End Namespace
