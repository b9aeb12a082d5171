' Keeps a household member's goal view in step with recorded giving. The actual donation amount is
' recomputed as the sum of credit base totals for the member's organization, unit and customer.
' That sum is narrowed by the goal's date range and by fund, appeal, campaign and expected
' donation type when those are set. The total comes from one aggregate query and is written back
' only when it differs, by briefly lifting the field's read-only locks.
Imports CALNENIX.API.ApplicationInfo
Imports CALNENIX.API.Core.Validation
Imports CALNENIX.API.Generated.[Enum]
Imports CALNENIX.API.FundRaisingInfo
Imports CALNENIX.API.BusinessInfo
Imports CALNENIX.API.Core
Imports CALNENIX.Common
Imports CALNENIX.DataAccess

Namespace FundRaisingInfo
<Serializable()>
Public Class FundRaisingGoalHouseholdMemberView
    Inherits CALNENIX.API.Generated.FundRaisingInfo.FundRaisingGoalHouseholdMemberView

#Region "ConstructorsSerialization"
    Public Sub New(info As System.Runtime.Serialization.SerializationInfo, context As System.Runtime.Serialization.StreamingContext)
        MyBase.New(info, context)
        'Place custom serialization code here
    End Sub

    Sub New()
        MyBase.New()

    End Sub

    Sub New(Container As IBusinessObjectCollection)
        MyBase.New(Container)

    End Sub
    Public Sub New(Container As IBusinessObjectCollection, Row As DataRow)
        MyBase.New(Container, Row)
    End Sub

    Sub New(Schema As ISchema)
        MyBase.New(Schema)

    End Sub
#End Region

    ''' <summary>
    ''' The schema flags for insert and update and the instance's own read-only flag are all cleared
    ''' just around the assignment and then set again, so the derived amount can be stored while the
    ''' field stays closed to ordinary edits. When the total already matches the stored value,
    ''' nothing is touched.
    ''' </summary>
    Public Overrides Sub RecalculateActualGivingAmount()
        Dim currentActualDonationAmount As Decimal = GetTotalCreditByDonor()
        If Not ActualDonationAmount = currentActualDonationAmount Then
            Schema.Item("ActualDonationAmount").IsReadOnly.OnInsert = False
            Schema.Item("ActualDonationAmount").IsReadOnly.OnUpdate = False
            [ReadOnly]("ActualDonationAmount") = False

            ActualDonationAmount = currentActualDonationAmount

            Schema.Item("ActualDonationAmount").IsReadOnly.OnInsert = True
            Schema.Item("ActualDonationAmount").IsReadOnly.OnUpdate = True
            [ReadOnly]("ActualDonationAmount") = True

        End If

    End Sub


    ''' <summary>
    ''' Builds the query as text. ISNULL(SUM(...),0) makes the database return 0 rather than NULL
    ''' when no credit rows match, and each optional filter adds one more And condition. For
    ''' example, a goal with both dates set and Fund filled gets ORDER_DATE&gt;= begin,
    ''' ORDER_DATE&lt;= end and FUND= appended after the customer keys.
    ''' </summary>
    Private Function GetTotalCreditByDonor() As Decimal
        Dim sql As String = "SELECT ISNULL(SUM(BASE_TOTAL_AMOUNT),0) FROM FND_CREDIT_VW WHERE ORG_ID={0} AND ORG_UNIT_ID={1} AND MASTER_CUSTOMER_ID={2} AND SUB_CUSTOMER_ID={3}"
        Dim result As String = String.Format(sql, QuoteString(OrganizationId), QuoteString(OrganizationUnitId), QuoteString(MasterCustomerId), SubCustomerId)
        ' A date only counts as set when it is later than CDate(Nothing), the default Date value;
        ' .Date drops the time, so each bound is midnight of its day.
        If GoalBeginDate > CDate(Nothing) Then
            result = $"{result} And ORDER_DATE>={QuoteString(InvariantDateFormat(GoalBeginDate.Date))}"
        End If
        If GoalEndDate > CDate(Nothing) Then
            result = $"{result} And ORDER_DATE<={QuoteString(InvariantDateFormat(GoalEndDate.Date))}"
        End If
        If Fund.Length > 0 Then
            result = $"{result} And FUND={QuoteString(Fund)}"
        End If
        If Appeal.Length > 0 Then
            result = $"{result} And APPEAL={QuoteString(Appeal)}"
        End If
        If Campaign.Length > 0 Then
            result = $"{result} And CAMPAIGN={QuoteString(Campaign)}"
        End If
        If ExpectedDonationTypeCodeString.Length > 0 Then
            result = $"{result} And PRODUCT_TYPE_CODE={QuoteString(ExpectedDonationTypeCodeString)}"
        End If

        Dim req As SimpleRequest = Nothing
        req = New SimpleRequest("Credits", result, Nothing)
        Dim ds As DataSet = FundRaisingCommon.ReturnDataTableQuery(req)
        ' A missing dataset or table, a row count other than one, or a DBNull sum all fall through
        ' to the final return of 0.
        If Not ds Is Nothing Then
            If Not ds.Tables(0) Is Nothing Then
                If ds.Tables(0).Rows.Count = 1 Then
                    If Not IsDBNull(ds.Tables(0).Rows(0)(0)) Then
                        Return CType(ds.Tables(0).Rows(0)(0), Decimal)
                    End If
                End If
            End If
        End If
        Return 0

    End Function

End Class
End Namespace
