' Adds GDPR rules to a customer's consent record for one data category. Validate and HelpText look
' the category up in the cached "CUS"/"GDPR_DATA_CATEGORY" application codes, and the flag setter
' stamps opt-in and opt-out dates as the flag changes. When the flag has just been turned off,
' GetCommands appends the commands for a new customer activity to this record's command set. It
' skips this when a direct count query finds an unresolved "GDPR_ANONYMIZE" activity for the
' customer.
Imports CALNENIX.API
Imports CALNENIX.API.ApplicationInfo
Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.ValidationIssues
Imports CALNENIX.API.CustomerInfo
Imports CALNENIX.API.Data
Imports CALNENIX.Common
Imports CALNENIX.DataAccess
Imports CALNENIX.Enumerations
Imports CALNENIX.Server.GlobalParameter
Imports CALNENIX.Interfaces

Namespace ApplicationInfo

<Serializable()>
Public Class ApplicationGdprMasterConsentOptInOptOut
  Inherits CALNENIX.API.Generated.ApplicationInfo.ApplicationGdprMasterConsentOptInOptOut

#Region "Constructors"
  Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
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

#Region "Subs, Funcs"

  Public Overrides Sub Validate()
    MyBase.Validate()

    ' Runs only with GDPR enabled and only on existing records; a category not found in the codes
    ' skips the check. The issue, carrying the category description, is asserted when the
    ' category's Option1 is "REJECT" and the flag is off.
    If App.ApplicationRuntimeParameters.GDPREnable Then
      If Me.ObjectState = BusinessObjectState.IsExisting Then

        Dim appGDPRconsentoptcodes As API.ApplicationInfo.IApplicationCodes
        appGDPRconsentoptcodes = CachedApplicationData.ApplicationDataCache.ApplicationCodes("CUS", "GDPR_DATA_CATEGORY")
        Dim CodeToFind As IApplicationCode = CType(appGDPRconsentoptcodes.FindObject("Code", DataCategoryString), IApplicationCode)
        If CodeToFind IsNot Nothing Then
          GDPRConsentOptInOptOutInvalidIssue.Assert(Utilities.StringsEqual(CodeToFind.Option1.ToUpper, "REJECT") AndAlso _
                                                ((OptInOptOutFlag = False)), Me, CodeToFind.Description)
        End If
      End If
    End If

  End Sub

  Public Overrides ReadOnly Property HelpText() As String
    Get
      Dim strCodeDescription As String = String.Empty

      Dim appGDPRconsentoptcodes As API.ApplicationInfo.IApplicationCodes
      appGDPRconsentoptcodes = CachedApplicationData.ApplicationDataCache.ApplicationCodes("CUS", "GDPR_DATA_CATEGORY")
      ' Stays an empty string when the category is not among the cached codes.
      Dim CodeToFind As IApplicationCode = CType(appGDPRconsentoptcodes.FindObject("Code", DataCategoryString), IApplicationCode)
      If CodeToFind IsNot Nothing Then
        strCodeDescription = CodeToFind.HelpText
      End If

      Return strCodeDescription
    End Get
  End Property

  Public Overrides Property OptInOptOutFlag() As Boolean
    Get
      Return MyBase.OptInOptOutFlag
    End Get
    Set(ByVal value As Boolean)
      ' The old value is read before assigning so the transition can be detected. A new record
      ' going false to true stamps OptInDate, and any record going true to false stamps
      ' OptOutDate. An existing record going false to true stamps neither.
      Dim OptValueOriginally = MyBase.OptInOptOutFlag
      MyBase.OptInOptOutFlag = value
      If IsNewObjectFlag AndAlso Not OptValueOriginally Then
        If value Then
          Me.OptInDate = [Global].ServerDateTime.Date
        End If
      End If
      If OptValueOriginally AndAlso Not value Then
        Me.OptOutDate = [Global].ServerDateTime.Date
      End If
    End Set
  End Property

  Public Overrides Function GetCommands() As IRequestSet
    Dim commands As IRequestSet = MyBase.GetCommands()

    '=======================================================================
    ' This is OPT-OUT option for particular Customer's ACCOUNT_NUMBER and Consent Registration Data Category.
    '=======================================================================

    If Not OptInOptOutFlag AndAlso Me.IsPropertyValueChanged("OptInOptOutFlag") Then
      Dim blnOptOutActivityPreviouslytAdded As Boolean
      Dim strActivityTextConsentOptOut As String
      Dim strActivityGDPRHead As String = Global.App.ApplicationRuntimeParameters.GDPRHead
      strActivityTextConsentOptOut = Global.App.ApplicationRuntimeParameters.GDPR_CONSENT_OPTOUT_ACTIVITY_TEXT

      '======================================================
      'check if already anonymized
      '======================================================
      ' Determine if Anonymize activity was not already marked added to the activity file
      blnOptOutActivityPreviouslytAdded = False
      ' Determine if transaction previously added
      blnOptOutActivityPreviouslytAdded = IsGDPRAnonymizedActivityExists(Me.MasterCustomerId, Me.SubCustomerId)

      '======================================================
      'Add Customer activity (GDPR consent)
      '======================================================
      If Not blnOptOutActivityPreviouslytAdded Then
        ' The activity is built in a separate CustomerActivities collection, and its commands are
        ' added to this record's request set, so both are returned together.
        Dim CustomerAPICollection1 = CType(Me.GetCollection(CALNENIX.Enumerations.NamespaceEnum.CustomerInfo, "CustomerActivities"), ICustomerActivities)
        Dim GdprActivity = CustomerAPICollection1.AddNew()
        GdprActivity.OrganizationId() = BusinessContext.OrgId
        GdprActivity.OrganizationUnitId() = BusinessContext.OrgUnitId
        GdprActivity.ActivityDate() = [Global].ServerDateTime
        GdprActivity.Subsystem.Code = "MRM"
        GdprActivity.MasterCustomerId = Me.MasterCustomerId
        GdprActivity.SubCustomerId = Me.SubCustomerId
        GdprActivity.CallTypeCodeString = "GDPR_CONSENT"
        GdprActivity.CallTopicCodeString = "GDPR_CONSENT_OPT_OUT"
        GdprActivity.StaffUserIdString = strActivityGDPRHead

        GdprActivity.ActivityCodeString = "GDPR_ANONYMIZE"

        ' The text is the configured opt-out text, then "Consent Category: " with the description,
        ' then "Dated: " with the server time, each on a new line.
        GdprActivity.ActivityText = String.Format("{0}{1}Consent Category: {2} {3}Dated: {4}", strActivityTextConsentOptOut, Environment.NewLine, Me.DataCategory.Description, Environment.NewLine, [Global].ServerDateTime)
        commands.Add(CustomerAPICollection1.GetCommands)
      End If

    End If

    Return commands

  End Function

  Private Function IsGDPRAnonymizedActivityExists(ByVal pstrMasterCustomerID As String,
                                           ByVal pintSubCustomerID As Integer) As Boolean
    Dim DSActivity As DataSet = Nothing
    Dim SelectCriteria As New SelectRequest

    Try

      With SelectCriteria
        .AddTable("CUS_ACTIVITY", "")

        ' COUNT(*) yields a single row, which the Rows(0)(0) read below relies on.
        .AddColumn("COUNT(*)")

        .AddCondition("MASTER_CUSTOMER_ID=" & Functions.QuoteString(pstrMasterCustomerID))
        .AddCondition("SUB_CUSTOMER_ID=" & pintSubCustomerID.ToString)
        .AddCondition("ACTIVITY_CODE=" & Functions.QuoteString("GDPR_ANONYMIZE"))
        ' Counts only unresolved anonymize activities for this master and sub customer, quoting
        ' string values through Functions.QuoteString.
        .AddCondition("RESOLVED_FLAG=" & Functions.QuoteString("N"))
      End With

      DSActivity = ReturnDataTableQuery(SelectCriteria)

      ' Returns false when the query helper returned Nothing, so GetCommands then adds the
      ' activity. Any exception here instead returns true and suppresses it.
      Return (DSActivity IsNot Nothing) AndAlso (DSActivity.Tables.Count = 1) AndAlso
             (Convert.ToDouble(DSActivity.Tables(0).Rows(0)(0)) > 0)

    Catch ex As Exception
      Return True
    Finally
      ' The DataSet is cleared and disposed whether the check succeeded or threw.
      If DSActivity IsNot Nothing Then
        With DSActivity
          .Clear()
          .Dispose()
        End With
      End If
      DSActivity = Nothing
      SelectCriteria = Nothing
    End Try

  End Function

  Private Function ReturnDataTableQuery(ByVal pSelectRequest As SelectRequest) As DataSet
    Dim DS As DataSet = Nothing
    Dim objResultSet As IResultSet = Nothing
    Try
      objResultSet = App.GetData(pSelectRequest)
      DS = objResultSet.Unpack
    Catch ex As Exception
      ' Records a failure as an SQL validation issue on this record, carrying the message and type
      ' name, and returns Nothing instead of throwing.
      ValidationIssues.Add(New CALNENIX.API.Core.ValidationIssues.SQLValidationIssue(ex.Message & " ReturnDataTableQuery " & Me.GetType.ToString))
    Finally
      If pSelectRequest IsNot Nothing Then
        pSelectRequest = Nothing
      End If
    End Try

    Return DS
  End Function


#End Region

End Class
End Namespace
