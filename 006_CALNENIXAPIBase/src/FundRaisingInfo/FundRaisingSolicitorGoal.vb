' Adds the business rules of a solicitor fundraising goal on top of its generated base class.
' Validate raises errors for goal dates out of order, a fiscal year too far past the goal end, and
' a duplicate goal. The duplicate is looked for first among the objects in the container and then
' in the FND_SOLICITOR_GOAL table. The Fund, Appeal and Campaign setters check their codes as soon
' as they are assigned, and setting a goal end date on or before the server date deactivates the
' goal. RecalculateActualGivingAmount sums matching credits from FND_CREDIT_VW and writes the
' total into ActualDonationAmount, which is otherwise read-only.
Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.Validation
Imports CALNENIX.Common
Imports CALNENIX.DataAccess

Namespace FundRaisingInfo
<Serializable()>
Public Class FundRaisingSolicitorGoal
    Inherits CALNENIX.API.Generated.FundRaisingInfo.FundRaisingSolicitorGoal

#Region " Constructors "

    Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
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

#Region " Validation "

    Public Overrides Sub Validate()
        ' Base rules run first. After the date check, the fiscal year rule applies only when a
        ' goal end date is set and flags a fiscal year more than one past the goal end year; for
        ' example, end year Y accepts Y+1 but flags Y+2.
        MyBase.Validate()

        ' Goal begin date must be before or equal to goal end date. 
        Dim valid As Boolean
        ' The flag named valid ends up True, which makes Assert raise the issue, in three cases: a
        ' goal end date is set without a begin date; a set begin date is after the end date; or a
        ' set begin date is earlier than BeginDate. Comparing a Date with Nothing tests against
        ' its unset default value.
        If (Me.GoalBeginDate = Nothing) AndAlso (Me.GoalEndDate <> Nothing) Then
            valid = True
        End If

        ' With the goal beginning on the 20th and ending on the 10th of one month this branch
        ' flags the goal, while equal begin and end dates pass.
        If (Me.GoalBeginDate > Nothing) AndAlso (Me.GoalEndDate <> Nothing) AndAlso (Me.GoalBeginDate > Me.GoalEndDate) Then
            valid = True
        End If

        If (Me.GoalBeginDate > Nothing) AndAlso (Me.GoalBeginDate < Me.BeginDate) Then
            valid = True
        End If

        ' All three date conditions share one issue, and a False result removes any such issue
        ' left by an earlier Validate call.
        InvalidGoalBeginDateIssue.Assert(valid, Me)

        ' Fiscal year must not be more than one year after the goal end date year. 
        InvalidFiscalYearIssue.Assert(Me.GoalEndDate <> Nothing AndAlso CInt(Me.FiscalYear) > Me.GoalEndDate.Year + 1, Me)

        ' The record should be unique based on Solicitor Master Customer Code,  Solicitor Sub Customer Code, Fund, Campaign, Appeal, Fiscal Year, Goal Begin Date, and Expected Donation Type Code. 
        DuplicateGoalIssue.Assert(IsDuplicate, Me)
    End Sub


    ''' <summary>
    ''' Base defaults are applied first and then overridden. The fiscal year comes from the server
    ''' date, and the expected donation type's list default is cleared before a new Code replaces
    ''' the current value.
    ''' </summary>
    Public Overrides Sub SetDefaults()
        MyBase.SetDefaults()

        ' Fiscal year will be defaulted to current year. 
        Me.FiscalYear = [Global].App.ServerDateTime.Date.Year.ToString()

        ' Expected Donation Type Code will be defaulted to blank. 
        Me.ExpectedDonationTypeCode.List.DefaultCode = String.Empty
        Me.ExpectedDonationTypeCode = New Code()

    End Sub

    Public Overrides Property FiscalYear() As String
        Get
            Return MyBase.FiscalYear
        End Get
        Set(ByVal Value As String)
            ' Only values that Common.Functions.IsNumeric accepts are stored, normalized through
            ' CInt so "02025" is kept as "2025". Any other value is ignored and the previous
            ' fiscal year stays.
            If (Common.Functions.IsNumeric(Value) = True) Then
                MyBase.FiscalYear = CInt(Value).ToString
            End If
        End Set
    End Property

    ''' <summary>
    ''' Standard implementation. With addition. Deactivate The Goal record when The Goal Is Reached,
    ''' which means that goal end date Is reached.
    ''' </summary>
    Public Overrides Property GoalEndDate() As Date
        Get
            Return MyBase.GoalEndDate
        End Get
        Set(ByVal Value As Date)
            MyBase.GoalEndDate = Value
            ' The value is stored before this check, so it is kept even when the goal is
            ' deactivated. An end date of today or earlier clears ActiveFlag; a later or unset
            ' date leaves the flag as it was, and this setter never sets it back to True.
            If (Value <> Nothing) AndAlso (Value <= [Global].App.ServerDateTime.Date) Then
                Me.ActiveFlag = False
            End If
        End Set
    End Property


    Public Overrides Property Fund() As String
        Get
            Return MyBase.Fund
        End Get
        Set(ByVal Value As String)
            MyBase.Fund = Value

            ' The base value is assigned before FundInfo is read. A non-empty code with no
            ' FundInfo raises the issue, while an empty code or a found fund clears it. Appeal and
            ' Campaign below follow the same pattern with their own info and issue.
            InvalidFundIssue.Assert(String.IsNullOrEmpty(Value) = False AndAlso Me.FundInfo Is Nothing, Me)
        End Set
    End Property

    Public Overrides Property Appeal() As String
        Get
            Return MyBase.Appeal
        End Get
        Set(ByVal Value As String)
            MyBase.Appeal = Value

            InvalidAppealIssue.Assert(String.IsNullOrEmpty(Value) = False AndAlso Me.AppealInfo Is Nothing, Me)
        End Set
    End Property

    Public Overrides Property Campaign() As String
        Get
            Return MyBase.Campaign
        End Get
        Set(ByVal Value As String)
            MyBase.Campaign = Value

            InvalidCampaignIssue.Assert(String.IsNullOrEmpty(Value) = False AndAlso Me.CampaignInfo Is Nothing, Me)
        End Set
    End Property
    Public Overrides Sub RecalculateActualGivingAmount()
        Dim creditAmount As Decimal = GetCreditsForSolicitor()
        ' Writes only when the stored amount differs from the credit total. The schema's insert
        ' and update read-only flags and the object's own read-only flag are lifted so the
        ' assignment is accepted. Afterwards all three are set to True, whatever they were before.
        If Me.ActualDonationAmount <> creditAmount Then
            Me.Schema.Item("ActualDonationAmount").IsReadOnly.OnInsert = False
            Me.Schema.Item("ActualDonationAmount").IsReadOnly.OnUpdate = False
            Me.ReadOnly("ActualDonationAmount") = False
            Me.ActualDonationAmount = creditAmount
            Me.Schema.Item("ActualDonationAmount").IsReadOnly.OnInsert = True
            Me.Schema.Item("ActualDonationAmount").IsReadOnly.OnUpdate = True
            Me.ReadOnly("ActualDonationAmount") = True
        End If
    End Sub
    Private Function GetCreditsForSolicitor() As Decimal
        ' Organization, organization unit and both solicitor customer fields always filter the
        ' sum. ISNULL around SUM makes a query with no matching credits return 0 rather than NULL.
        Dim sql As String = "SELECT ISNULL(SUM(BASE_TOTAL_AMOUNT),0) FROM FND_CREDIT_VW WHERE ORG_ID={0} AND ORG_UNIT_ID={1} AND SOLICITOR_MAST_CUST={2} AND SOLICITOR_SUB_CUST={3}"
        sql = String.Format(sql, QuoteString(Me.OrganizationId), QuoteString(Me.OrganizationUnitId), QuoteString(Me.SolicitorMasterCustomer), QuoteString(Me.SolicitorSubCustomer))
        ' Each date bound is added only when that date is set and compares on the date part
        ' inclusively, so a goal with only a begin date counts every order from that day on.
        If Me.GoalBeginDate > Nothing Then
            sql = String.Format("{0} And ORDER_DATE>={1}", sql, QuoteString(InvariantDateFormat(Me.GoalBeginDate.Date)))
        End If
        If Me.GoalEndDate > Nothing Then
            sql = String.Format("{0} And ORDER_DATE<={1}", sql, QuoteString(InvariantDateFormat(Me.GoalEndDate.Date)))
        End If
        ' Fund, appeal, campaign and expected donation type narrow the sum only when non-empty; an
        ' empty one leaves that column unfiltered. For example, a goal with only a fund adds just
        ' the FUND condition after the fixed ones.
        If Me.Fund.Length > 0 Then
            sql = String.Format("{0} And FUND={1}", sql, QuoteString(Me.Fund))
        End If
        If Me.Appeal.Length > 0 Then
            sql = String.Format("{0} And APPEAL={1}", sql, QuoteString(Me.Appeal))
        End If
        If Me.Campaign.Length > 0 Then
            sql = String.Format("{0} And CAMPAIGN={1}", sql, QuoteString(Me.Campaign))
        End If
        If Me.ExpectedDonationTypeCodeString.Length > 0 Then
            sql = String.Format("{0} And PRODUCT_TYPE_CODE={1}", sql, QuoteString(Me.ExpectedDonationTypeCodeString))
        End If
        Dim ogSimple As SimpleRequest = Nothing
        ogSimple = New SimpleRequest("Credits", sql, Nothing)
        Dim ds As DataSet = FundRaisingCommon.ReturnDataTableQuery(ogSimple)
        ' The result is used only when the query returns a data set whose first table has exactly
        ' one row with a non-null value; any other outcome gives 0.
        If Not ds Is Nothing AndAlso Not ds.Tables(0) Is Nothing AndAlso ds.Tables(0).Rows.Count = 1 _
        AndAlso Not IsDBNull(ds.Tables(0).Rows(0)(0)) Then
            Return ds.Tables(0).Rows(0).Item(0)
        Else
            Return 0
        End If
    End Function


    Private Function IsDuplicate() As Boolean
        Dim isDuplicated As Boolean = False

        ' Only a new object is checked, so a saved goal always returns False. The in-memory check
        ' comes first, and the database is queried only when that check finds no duplicate and the
        ' goal has no parent object.
        If (Me.IsNewObjectFlag = True) OrElse (Me.ObjectState = Enumerations.BusinessObjectState.IsNew) Then
            Dim filters As New Specialized.ListDictionary()
            filters.Add("SolicitorMasterCustomer", Me.SolicitorMasterCustomer)
            filters.Add("SolicitorSubCustomer", Me.SolicitorSubCustomer)
            filters.Add("Fund", Me.Fund)
            filters.Add("Campaign", Me.Campaign)
            filters.Add("Appeal", Me.Appeal)
            filters.Add("FiscalYear", Me.FiscalYear)
            filters.Add("GoalBeginDate", Me.GoalBeginDate)
            filters.Add("ExpectedDonationTypeCodeString", Me.ExpectedDonationTypeCodeString)
            filters.Add("OrganizationId", Me.OrganizationId)
            filters.Add("OrganizationUnitId", Me.OrganizationUnitId)
            ' A count above one is required because a goal held in this container matches its own
            ' filter. Two or more matches mean another entry shares all ten fields.
            If Me.Container.FindAll(filters).Length > 1 Then
                isDuplicated = True
            ElseIf Me.ParentObject Is Nothing Then
                Dim insertedRecord As New Hashtable
                Dim AdditionalOperator As Hashtable = Nothing

                ' When ObjectState is IsNew, the goal's own id is added with CompareNot so a row
                ' with that id is not counted. When only IsNewObjectFlag is set, no id is added
                ' and AdditionalOperator stays Nothing.
                If ObjectState = Enumerations.BusinessObjectState.IsNew Then
                    insertedRecord.Add("FND_SOLICITOR_GOAL_ID", Me.FundRaisingSolicitorGoalId)
                    AdditionalOperator = New Hashtable
                    AdditionalOperator.Add("FND_SOLICITOR_GOAL_ID", SqlObjects.QueryOperatorType.CompareNot)
                End If
                ' These are the same fields as the in-memory filter, keyed by column name instead
                ' of property name.
                insertedRecord.Add("SOLICITOR_MAST_CUST", Me.SolicitorMasterCustomer)
                insertedRecord.Add("SOLICITOR_SUB_CUST", Me.SolicitorSubCustomer)
                insertedRecord.Add("FISCAL_YEAR", Me.FiscalYear)
                insertedRecord.Add("FUND", Me.Fund)
                insertedRecord.Add("CAMPAIGN", Me.Campaign)
                insertedRecord.Add("APPEAL", Me.Appeal)
                insertedRecord.Add("GOAL_BEGIN_DATE", Me.GoalBeginDate)
                insertedRecord.Add("EXPECTED_DONATION_TYPE_CODE", Me.ExpectedDonationTypeCodeString)
                insertedRecord.Add("ORG_ID", Me.OrganizationId)
                insertedRecord.Add("ORG_UNIT_ID", Me.OrganizationUnitId)

                isDuplicated = FundRaisingCommon.IsRecordExist("FND_SOLICITOR_GOAL", insertedRecord, AdditionalOperator)

            End If
        End If
        Return isDuplicated
    End Function

#End Region

End Class
End Namespace
