' Validates the payment schedules of an order and, once they pass, derives the due date of the
' parent order detail. Validate first clears the two schedule issues left from an earlier pass,
' then runs the base validation and ValidateSchedules, which reasserts at most one of them. Only
' on success, and only when the parent is an order detail, does it call UpdateDueDateOnOrder. The
' due date comes from the earliest pending schedule or, for an invoiced order without schedules,
' from the invoice date plus the days of the applicable credit terms.
Imports CALNENIX.API.Core
Imports CALNENIX.Common

Namespace OrderInfo
    ''' <summary>
    ''' Collection class for the order payment instructions represented by the <see cref="OrderMembershipPayment">orderMembershipPayment</see> class.
    ''' </summary>
    <Serializable()> _
    Public Class OrderPaymentSchedules
        Inherits Generated.OrderInfo.OrderPaymentSchedules

        ''' <summary>
        ''' Standard serialization constructor.
        ''' </summary>
        ''' <param name="info">The SerializationInfo object.</param>
        ''' <param name="context">The StreamingContext object.</param>
        Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.new(info, context)
        End Sub
        ''' <summary>
        '''Standard constructor used by all business objects.
        ''' </summary>	
        Public Sub New()
            MyBase.New()
        End Sub
        ''' <summary>
        '''Standard constructor used by all business objects.
        ''' </summary>	
        ''' <param name="OrgId">The id of the organization.</param>
        ''' <param name="OrgUnitId">The id of the organization unit.</param>
        Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
            MyBase.New(OrgId, OrgUnitId)
        End Sub
        ''' <summary>
        ''' Standard constructor used by all business objects.
        ''' </summary>	
        ''' <param name="Name">The Name for this business object.</param>
        ''' <param name="ParentObject">The parent IBusinessObject for this object.</param>
        Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
            MyBase.New(Name, ParentObject)
        End Sub

        Protected Overrides Function Validate() As Boolean
            ' Iterating backwards lets issues be removed without skipping the next one; both
            ' schedule-rule issue types reach Remove, the empty branch included, while other types
            ' are kept by Continue For.
            For Idx As Integer = Me.ValidationIssues.Count - 1 To 0 Step -1
                Dim oIssue As CALNENIX.API.Core.Validation.IIssue = Me.ValidationIssues.Item(Idx)
                If oIssue IsNot Nothing Then
                    If TypeOf oIssue Is DiffrentDueDateOnSplittedSchedulesIssue Then
                    ElseIf Not TypeOf oIssue Is DiffrentSchedulesWithSameDueDateIssue Then
                        Continue For
                    End If
                    Me.ValidationIssues.Remove(oIssue)
                End If
            Next
            ' ValidateSchedules is skipped when base validation fails.
            If MyBase.Validate AndAlso ValidateSchedules() Then
                If Not Me.ParentObject Is Nothing AndAlso TypeOf (Me.ParentObject) Is API.OrderInfo.IOrderDetail Then
                    UpdateDueDateOnOrder()
                End If
                Return True
            Else
                Return False
            End If
        End Function
        ''' <summary>
        ''' 1) Splitted Payment Schedules must have the same Due Date
        ''' 2) Payment Schedules with separate order payment schedule number CANNOT have the same Due Date
        ''' </summary>
        Private Function ValidateSchedules() As Boolean
            ' Two lookups are kept in step, both on the date part only: schedule number to due
            ' date enforces rule 1, and due date to schedule number enforces rule 2. For example,
            ' (1, day D) and (1, day D+1) fail rule 1, while (1, day D) and (2, day D) fail rule
            ' 2.
            Dim Flag As Boolean = True
            Dim CurrentSchedulesDueDates As New Hashtable()
            Dim CurrentDueDatesSchedules As New Hashtable()
            For Each CurrentSchedule As CALNENIX.API.OrderInfo.IOrderPaymentSchedule In Me
                If CurrentSchedulesDueDates.Contains(CurrentSchedule.OrderPaymentScheduleNumber) Then
                    If CurrentSchedulesDueDates.Item(CurrentSchedule.OrderPaymentScheduleNumber) <> CurrentSchedule.DueDate.Date Then
                        DiffrentDueDateOnSplittedSchedulesIssue.Assert(True, CurrentSchedule)
                        Flag = False
                    End If
                Else
                    CurrentSchedulesDueDates.Add(CurrentSchedule.OrderPaymentScheduleNumber, CurrentSchedule.DueDate.Date)
                End If

                If Flag Then
                    If CurrentDueDatesSchedules.Contains(CurrentSchedule.DueDate.Date) Then
                        If CurrentDueDatesSchedules.Item(CurrentSchedule.DueDate.Date) <> CurrentSchedule.OrderPaymentScheduleNumber Then
                            DiffrentSchedulesWithSameDueDateIssue.Assert(True, CurrentSchedule)
                            Flag = False
                        End If
                    Else
                        CurrentDueDatesSchedules.Add(CurrentSchedule.DueDate.Date, CurrentSchedule.OrderPaymentScheduleNumber)
                    End If
                End If

                ' The loop stops at the first violation, so each pass asserts at most one issue.
                If Not Flag Then
                    Exit For
                End If
            Next
            Return Flag
        End Function
        Private Sub UpdateDueDateOnOrder()
            Dim Default_CreditTerms As String = String.Empty
            Dim Credit_Days As Integer = 0
            Dim oCreditTermsAppCode As CALNENIX.API.ApplicationInfo.IApplicationCode = Nothing
            Dim oCustomerCreditInfoList As CALNENIX.API.CustomerInfo.ICustomerCreditInfoList = Nothing
            Dim CreditTerms As String = String.Empty
            Dim DefaultDueDate As Date
            Dim oDetail As CALNENIX.API.OrderInfo.IOrderDetail = CType(Me.ParentObject, CALNENIX.API.OrderInfo.IOrderDetail)

            ' With an invoice and schedules, the earliest due date among PENDING schedules is
            ' used; if none are pending, DefaultDueDate keeps its default and the order is left
            ' unchanged.
            If oDetail.InvoiceNumber.Length > 0 And oDetail.PaymentSchedules.Count > 0 Then
                Dim PaymentSchedules = From oSchedule As CALNENIX.API.OrderInfo.IOrderPaymentSchedule In oDetail.PaymentSchedules Where Utilities.StringsEqual(oSchedule.PaymentStatusCodeString, "PENDING") Select oSchedule Order By oSchedule.DueDate Ascending
                Dim lstPaymentSchedule As List(Of CALNENIX.API.OrderInfo.IOrderPaymentSchedule) = PaymentSchedules.ToList
                If lstPaymentSchedule IsNot Nothing AndAlso lstPaymentSchedule.Count > 0 Then
                    DefaultDueDate = lstPaymentSchedule.Item(0).DueDate
                End If
            ElseIf oDetail.InvoiceNumber.Length > 0 Then
                Default_CreditTerms = CachedApplicationData.ApplicationDataCache.ApplicationOrganization(BusinessContext.OrgId).DefaultCreditTermsString
                If oDetail.OrderMaster IsNot Nothing Then
                    If oDetail.OrderMaster.BillToCustomer IsNot Nothing AndAlso oDetail.OrderMaster.BillToCustomer.CreditInfoList IsNot Nothing Then
                        oCustomerCreditInfoList = oDetail.OrderMaster.BillToCustomer.CreditInfoList()
                        ' Only the first credit info entry of the bill-to customer is read; an
                        ' empty code there falls back to the organization's default credit terms.
                        If oCustomerCreditInfoList.Count > 0 AndAlso oCustomerCreditInfoList(0).CreditTermsCodeString.Length <> 0 Then
                            CreditTerms = oCustomerCreditInfoList(0).CreditTermsCodeString
                        End If
                    End If
                End If
                If CreditTerms.Length = 0 Then
                    CreditTerms = Default_CreditTerms
                End If
                If CreditTerms.Length > 0 Then
                    oCreditTermsAppCode = CachedApplicationData.ApplicationDataCache.ApplicationCode("CUS", "CREDIT_TERMS", CreditTerms)
                    If oCreditTermsAppCode IsNot Nothing Then
                        ' Option1 of the CREDIT_TERMS code holds the number of days, and CInt
                        ' raises an exception if it is not numeric; with no matching code
                        ' Credit_Days stays 0, so the due date equals the invoice date.
                        Credit_Days = CInt(oCreditTermsAppCode.Option1)
                    End If
                End If
                ' Formatting as a short date and converting back drops the time of day; for
                ' example, 30 credit days give the date 30 days after the invoice date, at
                ' midnight.
                DefaultDueDate = CDate(Format(DateAdd("d", CDbl(Credit_Days), oDetail.InvoiceDate), "short date"))
            End If
            ' Comparing with Nothing tests against the default Date value, which remains when
            ' there is no invoice number or no pending schedule.
            If DefaultDueDate <> Nothing Then
                ' Both the schema flag and the instance flag are lifted just for the assignment,
                ' then set back to read-only regardless of their earlier state.
                oDetail.Schema.Item("DueDate").IsReadOnly.OnUpdate = False
                oDetail.ReadOnly("DueDate") = False
                oDetail.DueDate = DefaultDueDate
                oDetail.Schema.Item("DueDate").IsReadOnly.OnUpdate = True
                oDetail.ReadOnly("DueDate") = True
            End If
        End Sub
    End Class
End Namespace
