' Extends the generated customer-goal object with validation, defaults, checking setters and a
' recalculation of the amount actually given. RecalculateActualGivingAmount sums matching rows of
' FND_CREDIT_VW with a SQL filter built from the goal's organization, customer, date range, fund,
' appeal, campaign and donation type. It then briefly lifts the read-only locks on
' ActualDonationAmount to store the total. Validate ends with IsDuplicate, which checks the
' in-memory container first and then, for goals with no parent object, the FND_CUSTOMER_GOAL
' table.
Imports CALNENIX.API.Core
Imports CALNENIX.SqlObjects
Imports CALNENIX.DataAccess
Imports Milerel.DataServices.Common
Imports CALNENIX.Common.ConversionFunctions
Imports CALNENIX.Extensions
Imports Milerel.DataObjects.DBAccess
Imports System.Data.SqlClient
Imports System.Security.Permissions
Imports CALNENIX.Common
Imports CALNENIX.Enumerations


Namespace FundRaisingInfo
    <Serializable()>
    Public Class FundRaisingCustomerGoal
        Inherits Generated.FundRaisingInfo.FundRaisingCustomerGoal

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

#Region "Overrides"

        Public Overrides Sub Validate()
            MyBase.Validate()

            ' Date.MinValue means "not set". The issue fires when an end date is set without a
            ' begin date, or when both are set and the begin date falls after the end date, for
            ' example a July begin with a June end in the same year.
            InvalidGoalBeginDateIssue.Assert((GoalBeginDate = Date.MinValue AndAlso GoalEndDate <> Date.MinValue) OrElse (GoalBeginDate > Date.MinValue AndAlso GoalEndDate <> Date.MinValue AndAlso GoalBeginDate > GoalEndDate), Me)

            '-- Disallow fiscal years more than one year in the future
            InvalidFiscalYearIssue.Assert(Not GoalEndDate = Date.MinValue AndAlso CInt(FiscalYear) > GoalEndDate.Year + 1, Me)

            ' The duplicate check only does work for new objects or those in MarkILMustReplace
            ' state; otherwise it returns False.
            DuplicateGoalIssue.Assert(IsDuplicate(), Me)
        End Sub

        Public Overrides Sub SetDefaults()
            MyBase.SetDefaults()

            ' Assigned through the overridden setter, so the server's current year is stored as a
            ' normalised numeric string.
            FiscalYear = Global.App.ServerDateTime.Date.Year.ToString
            ' Clearing the list default and assigning an empty code leaves a new goal with no
            ' expected donation type, so GetTotalCreditByDonor adds no PRODUCT_TYPE_CODE filter.
            ExpectedDonationTypeCode.List.DefaultCode = String.Empty
            ExpectedDonationTypeCode = New Core.Code()
        End Sub

#End Region

#Region "Property Overrides"

        Public Overrides Property FiscalYear As String
            Get
                Return MyBase.FiscalYear
            End Get
            Set(value As String)
                ' Non-numeric input is silently ignored and the previous value is kept. Numeric
                ' input is normalised through CInt, so " 2024" becomes "2024" and "2024.6" rounds
                ' to "2025".
                If IsNumeric(value) Then
                    Dim Year As Integer = CInt(value)
                    MyBase.FiscalYear = Year.ToString
                End If
            End Set
        End Property

        Public Overrides Property GoalEndDate As Date
            Get
                Return MyBase.GoalEndDate
            End Get
            Set(ByVal value As Date)
                MyBase.GoalEndDate = value

                ' An end date of today or earlier deactivates the goal. A future date or
                ' Date.MinValue leaves ActiveFlag as it was; it is never set back to True here.
                If value <> Date.MinValue AndAlso value <= Global.App.ServerDateTime.Date Then ActiveFlag = False

            End Set
        End Property

        Public Overrides Property Fund As String
            Get
                Return MyBase.Fund
            End Get
            Set(value As String)
                MyBase.Fund = value
                ' The issue is raised only when a non-empty code has no matching FundInfo; an
                ' empty fund is accepted. Appeal and Campaign below follow the same rule with
                ' their own lookups.
                InvalidFundIssue.Assert(Not (String.IsNullOrEmpty(value) OrElse Not FundInfo Is Nothing), Me)
            End Set
        End Property

        Public Overrides Property Appeal As String
            Get
                Return MyBase.Appeal
            End Get
            Set(value As String)
                MyBase.Appeal = value
                InvalidAppealIssue.Assert(Not (String.IsNullOrEmpty(value) OrElse Not AppealInfo Is Nothing), Me)
            End Set
        End Property

        Public Overrides Property Campaign As String
            Get
                Return MyBase.Campaign
            End Get
            Set(value As String)
                MyBase.Campaign = value
                InvalidCampaignIssue.Assert(Not (String.IsNullOrEmpty(value) OrElse Not CampaignInfo Is Nothing), Me)
            End Set
        End Property

#End Region

#Region "Public Methods"

        Public Overrides Sub RecalculateActualGivingAmount()

            Dim Amount As Decimal
            Amount = GetTotalCreditByDonor()

            ' ActualDonationAmount is locked in the schema for both insert and update and also per
            ' property. All three locks are lifted so the assignment is accepted, then restored so
            ' the value stays unchangeable by ordinary edits. Nothing is touched when the total is
            ' unchanged.
            If ActualDonationAmount <> Amount Then
                ' "Unfreeze"

                Schema.Item("ActualDonationAmount").IsReadOnly.OnInsert = False
                Schema.Item("ActualDonationAmount").IsReadOnly.OnUpdate = False
                [ReadOnly]("ActualDonationAmount") = False

                ActualDonationAmount = Amount

                ' "Refreeze"
                Schema.Item("ActualDonationAmount").IsReadOnly.OnInsert = True
                Schema.Item("ActualDonationAmount").IsReadOnly.OnUpdate = True
                [ReadOnly]("ActualDonationAmount") = True
            End If


        End Sub


#End Region

#Region "Private Methods"

        Private Function GetTotalCreditByDonor() As Decimal

            Dim TotalAmount As Decimal
            Dim Query As String

            Dim QueryCriteria As String
            ' ISNULL turns an empty sum into 0, so a goal with no matching credits gets one row
            ' holding zero rather than NULL.
            QueryCriteria = "SELECT ISNULL(SUM(BASE_TOTAL_AMOUNT),0) FROM FND_CREDIT_VW " &
                            "WHERE ORG_ID={0} AND ORG_UNIT_ID={1} AND MASTER_CUSTOMER_ID={2} AND SUB_CUSTOMER_ID={3}"

            Query = String.Format(QueryCriteria, QuoteString(OrganizationId), QuoteString(OrganizationUnitId), QuoteString(MasterCustomerId), SubCustomerId)

            ' Each date bound is added only when set, so an unset begin or end date leaves that
            ' side of the ORDER_DATE range open. Only the date part is compared.
            If GoalBeginDate > Date.MinValue Then
                Query = String.Format("{0} And ORDER_DATE>={1}", Query, QuoteString(InvariantDateFormat(GoalBeginDate.Date)))
            End If

            If GoalEndDate > Date.MinValue Then
                Query = String.Format("{0} And ORDER_DATE<={1}", Query, QuoteString(InvariantDateFormat(GoalEndDate.Date)))
            End If

            ' An empty Fund, Appeal, Campaign or donation type adds no filter, so the goal counts
            ' credits across all values of that column.
            If Fund.Length > 0 Then
                Query = String.Format("{0} And FUND={1}", Query, QuoteString(Fund))
            End If

            If Appeal.Length > 0 Then
                Query = String.Format("{0} And APPEAL={1}", Query, QuoteString(Appeal))
            End If

            If Campaign.Length > 0 Then
                Query = String.Format("{0} And CAMPAIGN={1}", Query, QuoteString(Campaign))
            End If

            If ExpectedDonationTypeCodeString.Length > 0 Then
                Query = String.Format("{0} And PRODUCT_TYPE_CODE={1}", Query, QuoteString(ExpectedDonationTypeCodeString))
            End If

            Dim Request As SimpleRequest = Nothing
            Request = New SimpleRequest("Credits", Query, Nothing)

            Dim ds As DataSet = FundRaisingCommon.ReturnDataTableQuery(Request)

            ' Only a single-row result is read. A missing data set or any other row count falls
            ' through to Return Nothing, which yields 0 for a Decimal.
            If Not ds Is Nothing AndAlso Not ds.Tables(0) Is Nothing AndAlso ds.Tables(0).Rows.Count = 1 Then
                If Not IsDBNull(ds.Tables(0).Rows(0).Item(0)) Then
                    Return CDec(ds.Tables(0).Rows(0).Item(0))
                End If
            End If
            Return Nothing

        End Function

        Private Function IsDuplicate() As Boolean

            Dim result As Boolean = False
            ' A MarkILMustReplace object already has a database row, so its own id must be
            ' excluded from the table check further down.
            If IsNewObjectFlag OrElse ObjectState = BusinessObjectState.MarkILMustReplace Then
                Dim Ld As New Collections.Specialized.ListDictionary()
                Ld.Add("MasterCustomerId", MasterCustomerId)
                Ld.Add("SubCustomerId", SubCustomerId)
                Ld.Add("Fund", Fund)
                Ld.Add("Campaign", Campaign)
                Ld.Add("Appeal", Appeal)
                Ld.Add("FiscalYear", FiscalYear)
                Ld.Add("GoalBeginDate", GoalBeginDate)
                Ld.Add("ExpectedDonationTypeCodeString", ExpectedDonationTypeCodeString)
                Ld.Add("OrganizationId", OrganizationId)
                Ld.Add("OrganizationUnitId", OrganizationUnitId)

                ' FindAll also matches this object, so more than one hit means another goal in the
                ' same container has the same key values. The key includes GoalBeginDate but not
                ' GoalEndDate.
                Dim SameDonation() As IBusinessObject = Container.FindAll(Ld)

                If SameDonation.Length > 1 Then
                    result = True
                ElseIf ParentObject Is Nothing Then
                    Dim hship As New Hashtable
                    Dim opType As Hashtable = Nothing
                    ' The NotEqual operator on FND_CUSTOMER_GOAL_ID keeps the stored copy of this
                    ' same goal from counting as a duplicate of itself.
                    If ObjectState = BusinessObjectState.MarkILMustReplace Then
                        hship.Add("FND_CUSTOMER_GOAL_ID", FundRaisingCustomerGoalId)
                        opType = New Hashtable
                        opType.Add("FND_CUSTOMER_GOAL_ID", QueryOperatorType.NotEqual)
                    End If
                    hship.Add("MASTER_CUSTOMER_ID", MasterCustomerId)
                    hship.Add("SUB_CUSTOMER_ID", SubCustomerId)
                    hship.Add("FISCAL_YEAR", FiscalYear)
                    hship.Add("FUND", Fund)
                    hship.Add("CAMPAIGN", Campaign)
                    hship.Add("APPEAL", Appeal)
                    hship.Add("GOAL_BEGIN_DATE", GoalBeginDate)
                    hship.Add("EXPECTED_DONATION_TYPE_CODE", ExpectedDonationTypeCodeString)
                    hship.Add("ORG_ID", OrganizationId)
                    hship.Add("ORG_UNIT_ID", OrganizationUnitId)

                    ' The table is checked only when the in-memory check found nothing and the
                    ' goal has no parent object. Goals owned by a parent rely on the container
                    ' comparison alone.
                    result = FundRaisingCommon.IsRecordExist("FND_CUSTOMER_GOAL", hship, opType)
                End If
            End If

            Return result

        End Function

#End Region

    End Class
End Namespace
