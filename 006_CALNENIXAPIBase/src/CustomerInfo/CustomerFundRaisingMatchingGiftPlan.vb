' Customer matching gift plan for fund raising that keeps derived amounts, descriptions, tribute
' fields and deletion rules in line with the plan's percentage and limits. Setting
' PerGiftMatchingPct or PerGiftMatchUpToAmount recomputes MaximumEmployeeMatchedGiftAmount, whose
' getter also recomputes it from the base values. Tribute fields are locked whenever no tribute
' type is set; this is refreshed after fill, after defaults and on each tribute type change.
' Payments come from a live query over transactions, order lines and fund details, while the other
' totals read stored values. Both descriptions use the organization's currency symbol from the
' application cache.
Imports System.ComponentModel
Imports CALNENIX.API.ApplicationInfo
Imports CALNENIX.API.Core
Imports CALNENIX.API.CustomerInfo
Imports CALNENIX.DataAccess
Imports CALNENIX.Enumerations
Imports CALNENIX.SqlObjects
Imports CALNENIX.Common
Imports CALNENIX.API.Base.FundRaisingInfo
Imports System.Windows.Forms

Namespace CustomerInfo
<Serializable()> _
Public Class CustomerFundRaisingMatchingGiftPlan
    Inherits CALNENIX.API.Generated.CustomerInfo.CustomerFundRaisingMatchingGiftPlan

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

    Public Overrides Sub Validate()
        MyBase.Validate()
        ' An end date needs a begin date on or before it. A begin date after the end date, or a
        ' missing begin date with an end date set, raises the start date issue; no end date always
        ' passes.
        Dim blnIsInValid As Boolean = (EndDate <> Nothing AndAlso (BeginDate = Nothing OrElse BeginDate > EndDate))

        InvalidStartDateIssue.Assert(blnIsInValid, Me)

    End Sub

    Public Overrides ReadOnly Property CanDelete() As Boolean
        Get
            ' New plans skip the lookup; a saved plan referenced by any ORDER_FND_DETAIL row
            ' cannot be deleted.
            If Not MyBase.CanDelete OrElse ((Not (Me.IsNewObjectFlag)) AndAlso IsDetailExists()) Then Return False
            Return True
        End Get
    End Property

    Public Overrides Sub OnFillComplete()
        MyBase.OnFillComplete()
        SetReadOnly()
    End Sub

    Public Overrides Sub SetDefaults()
        MyBase.SetDefaults()
        SetReadOnly()
    End Sub


    Public Overrides ReadOnly Property PerGiftLimitDescription As String
        Get
            Dim perGiftLimitDes As String = String.Empty
            Dim orgCurrency As API.ApplicationInfo.IApplicationCurrency
            Dim orgCurrencyCode As String
            orgCurrencyCode = CachedApplicationData.ApplicationDataCache.ApplicationOrganization(BusinessContext.OrgId).CurrencyCodeString
            orgCurrency = CachedApplicationData.ApplicationDataCache.Currency(orgCurrencyCode)

            ' Picks a text by which of the two values is above zero, so 500 and 50 with a dollar
            ' symbol give $500 times 50%; when both are zero the result is empty. The #.## format
            ' drops trailing zeros and a leading zero, so 0.5 shows as .5.
            If PerGiftMatchUpToAmount > 0 AndAlso PerGiftMatchingPct > 0 Then
                perGiftLimitDes = String.Format("{2}{0:#.##} times {1}%", PerGiftMatchUpToAmount, PerGiftMatchingPct, orgCurrency.CurrencySymbol)
            ElseIf PerGiftMatchUpToAmount = 0 AndAlso PerGiftMatchingPct > 0 Then
                perGiftLimitDes = String.Format("Donor's donation times {0}%", PerGiftMatchingPct)
            ElseIf PerGiftMatchUpToAmount > 0 AndAlso PerGiftMatchingPct = 0 Then
                perGiftLimitDes = String.Format("Donor's donation up to {1}{0:#.##}", PerGiftMatchUpToAmount, orgCurrency.CurrencySymbol)
            End If
            Return perGiftLimitDes
        End Get
    End Property

    Public Overrides ReadOnly Property PlanDescriptionMessage As String
        Get
            Dim description = ""
            Dim orgCurrency As API.ApplicationInfo.IApplicationCurrency
            Dim orgCurrencyCode As String
            orgCurrencyCode = CachedApplicationData.ApplicationDataCache.ApplicationOrganization(BusinessContext.OrgId).CurrencyCodeString
            orgCurrency = CachedApplicationData.ApplicationDataCache.Currency(orgCurrencyCode)
            ' Always builds the full sentence, even when a value is zero, and shows the amount in
            ' its default text form rather than #.##.
            description = "Will match " & PerGiftMatchingPct.ToString() & "% of employee donation up to " & String.Format("{0}{1}", orgCurrency.CurrencySymbol, PerGiftMatchUpToAmount)
            Return description
        End Get
    End Property

    Public Overrides Property TributeTypeCode As ICode
        Get
            Return MyBase.TributeTypeCode
        End Get
        Set(value As ICode)
            Dim oldCodeVal As String = Me.TributeTypeCodeString
            MyBase.TributeTypeCode = value
            ' Only clearing a previously set tribute type wipes the tribute fields; read-only
            ' flags are refreshed on every assignment.
            If Not String.IsNullOrEmpty(oldCodeVal) And String.IsNullOrEmpty(Me.TributeTypeCodeString) Then
                ClearTributeAttributes()
            End If
            SetReadOnly()
        End Set
    End Property

    Public Overrides ReadOnly Property Available As Decimal
        Get
            ' Can be negative when donations exceed the limit, so a 1000 limit with 1500 donated
            ' gives -500.
            Return PlanLimitAmount - TotalDonationAmount
        End Get
    End Property

    Public Overrides ReadOnly Property MatchingGiftPledges As Decimal
        Get
            Return TotalDonationAmount
        End Get
    End Property
    Public Overrides ReadOnly Property DonationsMatched As Decimal
        Get
            Return TotalGiftMatchedAmount
        End Get
    End Property
    Public Overrides ReadOnly Property DonorsMatched As Decimal
        Get
            Return TotalMatchedDonationsQuantity
        End Get
    End Property
    Public Overrides ReadOnly Property MatchingGiftPayments As Decimal
        Get
            ' Runs the payments query on every read.
            Return GetMatchingGiftPayments()
        End Get
    End Property
    Public Overrides Property MasterCustomerId As String
        Get
            Return MyBase.MasterCustomerId
        End Get
        Set(value As String)
            MyBase.MasterCustomerId = value
            ' Defaults the acknowledgement name to the plan customer's label name only while it is
            ' empty, so a name already entered is kept; SubCustomerId does the same.
            If String.IsNullOrEmpty(Me.AcknowledgementName) AndAlso Not Me.CustomerFundRaisingMatchingGiftPlanCustomerInfo Is Nothing Then
                Me.AcknowledgementName = Me.CustomerFundRaisingMatchingGiftPlanCustomerInfo.LabelName
            End If
        End Set
    End Property
    Public Overrides Property SubCustomerId As Integer
        Get
            Return MyBase.SubCustomerId
        End Get
        Set(value As Integer)
            MyBase.SubCustomerId = value
            If String.IsNullOrEmpty(Me.AcknowledgementName) AndAlso Not Me.CustomerFundRaisingMatchingGiftPlanCustomerInfo Is Nothing Then
                Me.AcknowledgementName = Me.CustomerFundRaisingMatchingGiftPlanCustomerInfo.LabelName
            End If
        End Set
    End Property

    Public Overrides Property MaximumEmployeeMatchedGiftAmount As Decimal
        Get
            ' Always recomputed from the per gift values, so a value stored through the setter is
            ' not what reads return.
            Return GetMaximumEmployeeMatchedGiftAmount()
        End Get
        Set(value As Decimal)
            MyBase.MaximumEmployeeMatchedGiftAmount = value
        End Set
    End Property

    Public Overrides Property PerGiftMatchingPct As Decimal
        Get
            Return MyBase.PerGiftMatchingPct
        End Get
        Set(value As Decimal)
            MyBase.PerGiftMatchingPct = value
            MaximumEmployeeMatchedGiftAmount = GetMaximumEmployeeMatchedGiftAmount()
        End Set
    End Property

    Public Overrides Property PerGiftMatchUpToAmount As Decimal
        Get
            Return MyBase.PerGiftMatchUpToAmount
        End Get
        Set(value As Decimal)
            MyBase.PerGiftMatchUpToAmount = value
            MaximumEmployeeMatchedGiftAmount = GetMaximumEmployeeMatchedGiftAmount()
        End Set
    End Property

#Region "Private methods"

    Private Function GetMaximumEmployeeMatchedGiftAmount() As Decimal
        Dim maxEmpMatchGiftAmount As Decimal = 0
        ' A zero percentage makes the cap the up-to amount itself; otherwise the cap is that
        ' percentage of it, so 1000 at 50 percent gives 500.
        If MyBase.PerGiftMatchingPct = 0 Then
            maxEmpMatchGiftAmount = MyBase.PerGiftMatchUpToAmount
        Else
            maxEmpMatchGiftAmount = (MyBase.PerGiftMatchUpToAmount * MyBase.PerGiftMatchingPct) / 100
        End If
        Return maxEmpMatchGiftAmount
    End Function

    Private Function IsDetailExists() As Boolean
        Return FundRaisingCommon.IsRecordExist(BusinessContext.OrgId, BusinessContext.OrgUnitId, _
                                          "ORDER_FND_DETAIL", "CUS_FND_MATCHING_GIFT_PLAN_ID", Me.CustomerFundRaisingMatchingGiftPlanId.ToString(), False)
    End Function

    ''' <summary>
    ''' The tribute description and in-tribute-to customer fields are read-only exactly when no
    ''' tribute type is set.
    ''' </summary>
    Private Sub SetReadOnly()
        Dim IsEmpty As Boolean = String.IsNullOrEmpty(Me.TributeTypeCodeString)
        Me.ReadOnly("InTributeToDescription") = IsEmpty
        Me.ReadOnly("InTributeToMasterCustomer") = IsEmpty
        Me.ReadOnly("InTributeToSubCustomer") = IsEmpty
    End Sub

    Private Sub ClearTributeAttributes()
        ' Only fields that hold a value are touched: the description and master are nulled and the
        ' sub customer set to zero.
        If Not String.IsNullOrEmpty(Me.InTributeToDescription) Then
            Me.SetNull("InTributeToDescription")
        End If
        If Not String.IsNullOrEmpty(Me.InTributeToMasterCustomer) Then
            Me.SetNull("InTributeToMasterCustomer")
        End If
        If Me.InTributeToSubCustomer <> 0 Then
            Me.InTributeToSubCustomer = 0
        End If
    End Sub

    Private Function GetMatchingGiftPayments() As Decimal
        Dim dsSet As System.Data.DataSet = Nothing
        Dim matchingGiftPayments As Decimal
        Dim oSelectRequest As New CALNENIX.DataAccess.SelectRequest()

        Try
            With oSelectRequest
                ' Sums BASE_AMOUNT times -1 over type 1 transactions on order lines with status A
                ' or P and product type MATCHING_GIFT that are tied to this plan through
                ' ORDER_FND_DETAIL. The plan ID is appended to the condition text.
                .AddColumn("sum(Far_Txn.BASE_AMOUNT * -1) ")
                .AddTable("Far_Txn")
                .AddTable("Cus_Fnd_Matching_Gift_Plan")
                .AddTable("Order_Detail")
                .AddTable("Order_Fnd_Detail")

                .AddCondition("Order_Detail.ORDER_NO = Far_Txn.ORDER_NO")
                .AddCondition("Order_Detail.ORDER_LINE_NO = Far_Txn.ORDER_LINE_NO")
                .AddCondition("Far_Txn.TXN_TYPE_CODE ='1'")
                .AddCondition("Order_Detail.ORDER_NO = Order_Fnd_Detail.ORDER_NO")
                .AddCondition("Order_Detail.ORDER_LINE_NO = Order_Fnd_Detail.ORDER_LINE_NO")
                .AddCondition("Order_Detail.LINE_STATUS_CODE in ('A','P')")
                .AddCondition("Order_Detail.PRODUCT_TYPE_CODE = 'MATCHING_GIFT'")
                .AddCondition("Order_Fnd_Detail.CUS_FND_MATCHING_GIFT_PLAN_ID =  Cus_Fnd_Matching_Gift_Plan.CUS_FND_MATCHING_GIFT_PLAN_ID")
                .AddCondition("Cus_Fnd_Matching_Gift_Plan.CUS_FND_MATCHING_GIFT_PLAN_ID =" & CType(Me.CustomerFundRaisingMatchingGiftPlanId, String))

            End With

            matchingGiftPayments = 0
            dsSet = ReturnDataTableQuery(oSelectRequest)
            If dsSet IsNot Nothing Then
                With dsSet
                    ' An empty result, or a null sum when no rows match, leaves the total at 0.
                    If .Tables.Count = 1 AndAlso .Tables(0).Rows.Count > 0 _
            AndAlso Not .Tables(0).Rows(0)(0) Is DBNull.Value Then
                        matchingGiftPayments = CDec(.Tables(0).Rows(0)(0))
                    End If
                End With
            End If

            Return matchingGiftPayments

        Catch ex As Exception
            Throw ex
        Finally
            ' The data set is cleared and disposed after its value has been read, on success or
            ' failure.
            If dsSet IsNot Nothing Then
                With dsSet
                    .Clear()
                    .Dispose()
                End With
            End If
            dsSet = Nothing
            oSelectRequest = Nothing
        End Try

    End Function

    Private Function ReturnDataTableQuery(ByVal pSelectRequest As CALNENIX.DataAccess.SelectRequest) As System.Data.DataSet
        Dim oRequestSet As RequestSet = Nothing
        Dim oResultSet As Interfaces.IResultSet = Nothing
        Dim dsSet As System.Data.DataSet = Nothing
        ' Any failure while fetching or unpacking is recorded as an SQL validation issue naming
        ' this type. Nothing is then returned, which GetMatchingGiftPayments treats as 0.
        Try
            oRequestSet = New RequestSet()
            oResultSet = App.GetData(pSelectRequest)
            dsSet = oResultSet.Unpack()
        Catch ex As Exception
            Me.ValidationIssues.Add(New CALNENIX.API.Core.ValidationIssues.SQLValidationIssue(ex.Message & " ReturnDataTableQuery " & Me.GetType().ToString()))
        Finally
            If Not oRequestSet Is Nothing Then
                oRequestSet.Clear()
                oRequestSet = Nothing
            End If
        End Try
        Return dsSet
    End Function
#End Region

End Class

End Namespace
