' Adds save-time checks to the order master: finding duplicate membership and meeting
' registrations, validating line payment schedules, and deciding when an advertising line may be
' invoiced. IsOrderAlreadyPlaced walks the order's details and hands the pairwise comparisons to
' IsDuplicateMembershipExists and GetDuplicateMeetings, recording each finding as a keyed entry in
' ValidationIssues. Those entries carry user responses from one pass to the next: a new or
' unanswered issue can stop the scan, while an answered one can make the scan call
' ProcessUserResponse before it returns. ValidatePaymentScheduleOnSave runs its line checks only
' when HasPaymentSchedules finds a schedule on the order or a line, and it adds or clears one
' issue per line. The invoice check compares a date chosen by the line's invoice rule against a
' reference date taken from the line, the current financial batch or the server clock.
Option Strict On
Imports System.Collections.Specialized
Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.ActionLogging
Imports CALNENIX.API.Core.Validation
Imports CALNENIX.API.Enumerations
Imports CALNENIX.API.Generated
Imports CALNENIX.API.Interfaces
Imports CALNENIX.API.OrderInfo
Imports CALNENIX.API.SubscriptionInfo
Imports CALNENIX.Common
Imports CALNENIX.Enumerations


Namespace OrderInfo
  Partial Public Class OrderMaster
    Inherits CALNENIX.API.Generated.OrderInfo.OrderMaster


#Region "Class Level Variables"
#End Region
#Region "CLass Functions, Subs ..."
    ''' <summary>
    ''' Checks whether DonatedOrder (AsRegistered) is exists or not
    ''' </summary>
    Private Function IsOrderAlreadyPlaced() As Boolean
      ' Set only when an issue is newly added in this pass and used as the return value, so an
      ' issue that already existed does not by itself make the method report a duplicate.
      Dim _IsDuplicate As Boolean = False
      ' Set when a matching issue has been answered in a way that lets the order proceed; gathered
      ' so that ProcessUserResponse runs once after the scan rather than once per line.
      Dim NeedReSave As Boolean = False
      Dim index As Int16
      Dim i As Int16 = 0
      ' Limits the in-order duplicate membership check to the first line that trips it in this
      ' pass.
      Dim AsRegisteredIssueFound As Boolean = False
      Dim RegistrationExistsIssueKey As String

      Dim DuplicateMeetings As ArrayList
      Dim smeeting As String = Nothing
      ' Local to this call: it ensures each product and ship-customer meeting key is checked only
      ' once, even when several lines share that key.
      Dim ProcessedMeeting As Hashtable = Nothing

      For index = CShort(i) To CShort(Me.Details.Count - 1)
        Dim oDetail As IOrderDetail = Me.Details(index)
        ' Lines moved in from another order, and new child lines of such lines, are never checked
        ' as duplicates.
        If oDetail.TransferFromOrder.Length > 0 Then Continue For
        If oDetail.ParentDetail IsNot Nothing AndAlso
        oDetail.ParentDetail.TransferFromOrder.Length > 0 AndAlso
        oDetail.ParentDetail.IsNewObjectFlag Then Continue For
        ' Computed for every line. The MBR branch uses it for the current line, and the MTG branch
        ' reuses the variable, so in its no-duplicates path it still holds the current line's key.
        RegistrationExistsIssueKey = RegistrationExistsForCustomerIssue.GetKey(Me.Details(index))
        Select Case Me.Details(index).Subsystem
          Case "MBR"
            ' Catches a new, non-donation membership line that overlaps another line in the same
            ' order. A newly added issue always stops the scan. An existing answered issue stops
            ' it too. An existing unanswered issue falls through to the purchase check below.
            If Not AsRegisteredIssueFound AndAlso
            Me.Details(index).ObjectState = BusinessObjectState.Added AndAlso
            Not oDetail.IsRecordTypeDonation AndAlso
            Me.IsDuplicateMembershipExists(Me.Details(index)) Then
              AsRegisteredIssueFound = True
              Dim AsRegisteredIssueKey As String = DuplicateMembershipInOrderIssue.GetKey(Me.Details(index))
              If Not Me.ValidationIssues.Contains(AsRegisteredIssueKey) Then
                Me.ValidationIssues.Add(New DuplicateMembershipInOrderIssue(Me.Details(index),
                oDetail.Product.ShortName,
                oDetail.ShipCustomer.LabelName, oDetail.OrderLineNumber))
                _IsDuplicate = True
                If Not Me.ValidationIssues(AsRegisteredIssueKey).Responded Then
                  Exit For
                Else
                  NeedReSave = True
                  Exit For
                End If
              ElseIf Me.ValidationIssues(AsRegisteredIssueKey).Responded Then
                ' Any answer other than YesToAll stops the scan without reprocessing; YesToAll
                ' also stops it but schedules ProcessUserResponse.
                If Me.ValidationIssues(AsRegisteredIssueKey).Response.StandardResponseValue <> StandardResponseEnum.YesToAll Then
                  Exit For
                Else
                  NeedReSave = True
                  Exit For
                End If
              End If
            End If
            ' Applies to newly added lines, and to saved lines that have just moved from status P
            ' to A, as judged by the original LineStatusCode value.
            If Me.Details(index).ObjectState = BusinessObjectState.Added OrElse
            (Me.Details(index).ObjectState = BusinessObjectState.Unchanged AndAlso
            Utilities.StringsEqual(oDetail.LineStatusCodeString, "A") AndAlso
           CStr(CType(oDetail, IBusinessObject).GetOriginalPropertyValue("LineStatusCode")) = "P") Then


              ' Every line that passes this test ends at the Continue For below, so the issue
              ' removal after this block never runs for it.
              If Not oDetail.IsRecordTypeDonation AndAlso oDetail.IsMemberShipAlreadyPurchased Then
                ' An existing MBR issue that no longer requires a response is left in place and
                ' the line is skipped.
                If Me.ValidationIssues.Contains(MBRRegistrationExistsForCustomerIssue.GetKey(Me.Details(index))) AndAlso
                Not Me.ValidationIssues(MBRRegistrationExistsForCustomerIssue.GetKey(Me.Details(index))).ResponseRequired Then ' Disable MBRRegistartion Exists for Customer Issue if Price Change
                  Continue For
                End If
                ' Saved lines that have just been activated get the MBR-specific issue and the
                ' scan keeps going. New lines get the general RegistrationExists issue instead,
                ' and a newly added one stops the scan.
                If oDetail.ObjectState = BusinessObjectState.Unchanged AndAlso
                Utilities.StringsEqual(oDetail.LineStatusCodeString, "A") Then
                  If Not Me.ValidationIssues.Contains(MBRRegistrationExistsForCustomerIssue.GetKey(Me.Details(index))) Then
                    Me.ValidationIssues.Add(New MBRRegistrationExistsForCustomerIssue(Me.Details(index), oDetail.Product.ShortName, oDetail.ShipCustomer.LabelName, oDetail.OrderLineNumber))
                    _IsDuplicate = True
                    If Me.ValidationIssues(MBRRegistrationExistsForCustomerIssue.GetKey(Me.Details(index))).Responded Then
                      NeedReSave = True
                    End If
                  End If
                Else
                  If Not Me.ValidationIssues.Contains(RegistrationExistsIssueKey) Then
                    Me.ValidationIssues.Add(New RegistrationExistsForCustomerIssue(Me.Details(index), oDetail.Product.ShortName, oDetail.ShipCustomer.LabelName, oDetail.OrderLineNumber))
                    _IsDuplicate = True
                    If Not Me.ValidationIssues(RegistrationExistsIssueKey).Responded Then
                      Exit For
                    Else
                      NeedReSave = True
                      Exit For
                    End If
                  ElseIf Me.ValidationIssues(RegistrationExistsIssueKey).Responded Then
                    ' For an issue that is already present, only YesToAll schedules reprocessing;
                    ' the scan continues either way.
                    If Me.ValidationIssues(RegistrationExistsIssueKey).Response.StandardResponseValue = StandardResponseEnum.YesToAll Then
                      NeedReSave = True
                    End If
                  End If
                End If
                Continue For
              End If

            End If

            ' Membership lines that no longer qualify lose any stale MBR registration issue.
            Me.ValidationIssues.Remove(MBRRegistrationExistsForCustomerIssue.GetKey(Me.Details(index)))
          ' Subscription lines are not checked here.
          Case "SUB"
            Continue For
          Case "MTG"
            Dim m As IOrderDetail = Me.Details(index)
            ' Only unsaved meeting lines start a check; saved lines are found as counterparts
            ' inside GetDuplicateMeetings.
            If Me.Details(index).IsNewObjectFlag Then

              ' The key joins product, master customer and sub customer. For example, product 12
              ' for customer 100, sub 0 gives 12-100-0, so two lines for the same attendee and
              ' meeting share one key.
              smeeting = String.Format("{0}-{1}-{2}", m.ProductId.ToString, m.ShipMasterCustomerId, m.ShipSubCustomerId.ToString)

              If ProcessedMeeting Is Nothing Then ProcessedMeeting = New Hashtable

              If Not ProcessedMeeting.ContainsKey(smeeting) Then
                Dim a_duplicatemeetingsfound As Boolean
                ' _MeetingAlreadyRegistered lives on the instance, so IsMeetingAlreadyRegistered
                ' is asked once per key, and its answer is reused by later calls of this method on
                ' the same order.
                If _MeetingAlreadyRegistered Is Nothing Then _MeetingAlreadyRegistered = New Hashtable
                If _MeetingAlreadyRegistered.ContainsKey(smeeting) Then
                  a_duplicatemeetingsfound = CType(_MeetingAlreadyRegistered.Item(smeeting), Boolean)
                Else
                  a_duplicatemeetingsfound = m.IsMeetingAlreadyRegistered
                  _MeetingAlreadyRegistered.Add(smeeting, a_duplicatemeetingsfound)
                End If
                ProcessedMeeting.Add(smeeting, smeeting)

                ' The result holds the new duplicate lines, plus the current line when a saved
                ' duplicate or an earlier registration exists. It is Nothing for non-meeting
                ' product types and for guest rates.
                DuplicateMeetings = Me.GetDuplicateMeetings(index, a_duplicatemeetingsfound)
                If DuplicateMeetings IsNot Nothing AndAlso DuplicateMeetings.Count > 0 Then
                  ' Each duplicate gets its own issue; unlike the MBR path, the scan is not
                  ' stopped here, so every meeting key is examined in one pass.
                  For Each MeetingDetail As IOrderDetail In DuplicateMeetings
                    RegistrationExistsIssueKey = RegistrationExistsForCustomerIssue.GetKey(MeetingDetail)
                    If Not Me.ValidationIssues.Contains(RegistrationExistsIssueKey) Then
                      Me.ValidationIssues.Add(New RegistrationExistsForCustomerIssue(MeetingDetail, MeetingDetail.Product.ShortName, MeetingDetail.ShipCustomer.LabelName, MeetingDetail.OrderLineNumber))
                      _IsDuplicate = True
                    Else
                      If Me.ValidationIssues(RegistrationExistsIssueKey).Responded AndAlso
                      Me.ValidationIssues(RegistrationExistsIssueKey).Response.StandardResponseValue = StandardResponseEnum.YesToAll Then
                        NeedReSave = True
                      End If
                    End If
                  Next
                Else
                  ' No duplicates were found, so any issue left on the current line is cleared.
                  If Me.ValidationIssues.Contains(RegistrationExistsIssueKey) Then Me.ValidationIssues.Remove(RegistrationExistsIssueKey)
                End If

              End If

            End If


          ' Exhibit lines are not checked.
          Case "XBT"

        End Select


      Next

      ' Called once, after the scan, if any answered issue allowed the order to go ahead.
      If NeedReSave Then Me.ProcessUserResponse()
      Return _IsDuplicate

    End Function
    ''' <summary>
    ''' Looks for another line with the same product and the same ship master and sub customer whose
    ''' cycle overlaps the current line's cycle; CAC product types are exempt and return False. The
    ''' current line must have no original order number, and the other line must not be a transfer
    ''' or cancelled (C). Ranges that touch at one end count as overlapping because both comparisons
    ''' use &lt;=, so a cycle that ends on the day another begins is a duplicate.
    ''' </summary>
    Private Function IsDuplicateMembershipExists(ByVal CurrentDetail As IOrderDetail) As Boolean
      If Utilities.StringsEqual(CurrentDetail.Product.ProductTypeCodeString, "CAC") Then
        Exit Function
      End If
      Dim Found As Boolean
      For Each oDetail As IOrderDetail In Me.Details
        If oDetail.Guid <> CurrentDetail.Guid Then
          If CurrentDetail.ProductId = oDetail.ProductId AndAlso CurrentDetail.ShipMasterCustomerId = oDetail.ShipMasterCustomerId AndAlso CurrentDetail.ShipSubCustomerId = oDetail.ShipSubCustomerId AndAlso CurrentDetail.OriginalOrderNumber.Length = 0 AndAlso oDetail.TransferFromOrder.Length = 0 AndAlso
             Not Utilities.StringsEqual(oDetail.LineStatusCodeString, "C", True) AndAlso
             CurrentDetail.CycleBeginDate <= oDetail.CycleEndDate AndAlso oDetail.CycleBeginDate <= CurrentDetail.CycleEndDate Then 'order detail have same cycle dates
          Else
            Continue For
          End If
          Found = True
          Exit For
        End If
      Next
      Return Found
    End Function
    ''' <summary>
    ''' Collects lines that duplicate the meeting registration on the line at Index: same product
    ''' and ship customer, and not deleted, cancelled or on a guest rate. Only M and S product types
    ''' are compared; other types return Nothing. New matches are returned. A saved match adds
    ''' nothing itself but causes the current line to be appended, as does a True
    ''' MeetingAlreadyRegistered. An empty list means no conflict.
    ''' </summary>
    Private Function GetDuplicateMeetings(ByVal Index As Integer, ByVal MeetingAlreadyRegistered As Boolean) As ArrayList
      Dim DuplicateMeetings As ArrayList = Nothing
      ' Here the flag only records that a saved matching line exists; it does not trigger
      ' ProcessUserResponse.
      Dim NeedReSave As Boolean = False

      Dim Detail As IOrderDetail = Me.Details(Index)
      If Utilities.StringsEqual(Detail.Product.ProductTypeCodeString, "M") OrElse
   Utilities.StringsEqual(Detail.Product.ProductTypeCodeString, "S") Then ' Not a CartItem
        ' Guest-rate lines neither start nor count as duplicates; the rate code is lowercased
        ' before matching.
        If Utilities.StringsEqual(Detail.RateCodeString.ToLower, "guest") Then Return DuplicateMeetings

        DuplicateMeetings = New ArrayList

        For detailIndex As Integer = 0 To Me.Details.Count - 1
          Dim oDuplicatedDetail As IOrderDetail = Me.Details(detailIndex)
          If oDuplicatedDetail.ObjectState = BusinessObjectState.Deleted Then Continue For
          'Don't compare with self
          If oDuplicatedDetail.Guid <> Detail.Guid Then
            'Compare by product
            If Detail.ProductId = oDuplicatedDetail.ProductId AndAlso
                Detail.ShipMasterCustomerId = oDuplicatedDetail.ShipMasterCustomerId AndAlso
                Detail.ShipSubCustomerId = oDuplicatedDetail.ShipSubCustomerId AndAlso
                     Not Utilities.StringsEqual(oDuplicatedDetail.LineStatusCodeString, "C") AndAlso
                     Not Utilities.StringsEqual(oDuplicatedDetail.RateCodeString.ToLower, "guest") Then

              ' Saved duplicates are not flagged themselves; the current unsaved line is flagged
              ' in their place.
              If CType(oDuplicatedDetail, IBusinessObject).IsNewObjectFlag Then
                DuplicateMeetings.Add(oDuplicatedDetail)
              Else
                NeedReSave = True
              End If
            End If
          End If
        Next
        If NeedReSave OrElse MeetingAlreadyRegistered Then
          DuplicateMeetings.Add(Detail) ' Add current withregistered item
        End If
      End If
      Return DuplicateMeetings
    End Function


    ' Payment Schedule verification
    Private Function ValidatePaymentScheduleOnSave() As Boolean
      ' Returns False if any line's schedule fails IsPaymentScheduleValid, adding an
      ' InvalidPaymentScheduleIssue for each failing line and removing it from lines that now
      ' pass. With no schedules anywhere on the order, it returns True without checking.
      Dim result As Boolean = True
      Dim oDetail As IOrderDetail
      Dim key As String
      If Me.HasPaymentSchedules Then
        For Each oDetail In Me.Details

          With oDetail
            ' Replacement lines are exempt from schedule checks.
            If Utilities.StringsEqual(.LineStatusReasonCodeString, "REPLACEMENT") Then
              Continue For
            End If

            ' A zero-value line is switched to IMMEDIATE payment, which also takes it out of the
            ' schedule check below; PreventRecursion is raised only around that assignment.
            If .BaseTotalAmount = 0 Then
              oDetail.PreventRecursion = True
              oDetail.PayFrequencyCode.Code = "IMMEDIATE"
              oDetail.PreventRecursion = False
            End If

            key = InvalidPaymentScheduleIssue.GetKey(oDetail)

            'Le This is for refound credit note which does not have payment schedule.

            If Not Utilities.StringsEqual(.PayFrequencyCodeString, "IMMEDIATE") Then
              ' Package (PK) lines, cancelled lines and lines without schedule rows are not
              ' validated, and any issue left on them is removed in the final Else.
              If Not Utilities.StringsEqual(.LineTypeCodeString, "PK") AndAlso
                Not Utilities.StringsEqual(.LineStatusCodeString, "C") AndAlso
                  .PaymentSchedules.Count > 0 Then


                ' Validity is judged against both the actual and the base total of the line.
                If Not Me.IsPaymentScheduleValid(.PaymentSchedules, .ActualTotalAmount, .BaseTotalAmount) Then
                  If Not Me.ValidationIssues.Contains(key) Then
                    Me.ValidationIssues.Add(New InvalidPaymentScheduleIssue(oDetail, .Product.ShortName, .OrderLineNumber))
                  End If
                  result = False
                Else
                  If Me.ValidationIssues.Contains(key) Then
                    Me.ValidationIssues.Remove(key)
                  End If
                End If
              ElseIf Not Utilities.StringsEqual(.PayFrequencyCodeString, "IMMEDIATE") AndAlso Not Utilities.StringsEqual(.PayFrequencyCodeString, "SCHEDULE") AndAlso Not Utilities.StringsEqual(.LineTypeCodeString, "PK") AndAlso Not Utilities.StringsEqual(.LineStatusCodeString, "C") AndAlso .PaymentSchedules.Count > 0 Then
                If Not Me.ValidationIssues.Contains(key) Then
                  Me.ValidationIssues.Add(New InvalidPaymentScheduleIssue(oDetail, .Product.ShortName, .OrderLineNumber))
                End If
                result = False
              Else
                If Me.ValidationIssues.Contains(key) Then
                  Me.ValidationIssues.Remove(key)
                End If
              End If
            End If
          End With

        Next
      End If

      Return result
    End Function

    ''' <summary>
    ''' Returns True when the order itself or any line has a schedule row. While scanning, it sets
    ''' the OrderMaster back-reference on lines that lack one, but only up to the first line with
    ''' schedules, and not at all when the order has its own schedules.
    ''' </summary>
    Private Function HasPaymentSchedules() As Boolean
      If Me.PaymentSchedules.Count > 0 Then Return True
      For Each detail As IOrderDetail In Me.Details
        If detail.OrderMaster Is Nothing Then detail.OrderMaster = Me
        If detail.PaymentSchedules.Count > 0 Then Return True
      Next
      Return False
    End Function


    ''' <summary>
    ''' Decides whether an advertising line may be invoiced now: the date named by the line's
    ''' invoice rule must not be later than a reference date. Missing linked media, product or issue
    ''' data, an unset date, a missing advertising detail or an unrecognised rule all give False,
    ''' while ORDER_DATE always gives True.
    ''' </summary>
    Private Function CanGenerateInvoiceForAdvertisngOrder(ByVal oOrderDetail As IOrderDetail) As Boolean
      Dim CanInvoice As Boolean = False
      Dim CurrentBatchDate As Date

      ' Saved active lines whose original status was empty or A use their own order date as the
      ' reference. Other lines use the financial batch for the current org and org unit, and
      ' failing that the server date.
      If Not oOrderDetail.IsNewObjectFlag AndAlso
         Utilities.StringsEqual(oOrderDetail.LineStatusCodeString, "A") AndAlso
         (String.IsNullOrEmpty(CStr(CType(oOrderDetail, IBusinessObject).GetOriginalPropertyValue("LineStatusCodeString"))) OrElse
            Utilities.StringsEqual(CStr(CType(oOrderDetail, IBusinessObject).GetOriginalPropertyValue("LineStatusCodeString")), "A")) Then
        ' If record is Saved and status is active

        CurrentBatchDate = oOrderDetail.OrderDate

      ElseIf [Global].FinancialBatches.Exists(Me.BusinessContext.OrgId,
                                   Me.BusinessContext.OrgUnitId) Then
        ' Only the date part is kept, so the comparisons below ignore the time of day.
        CurrentBatchDate = [Global].FinancialBatches(Me.BusinessContext.OrgId,
                              Me.BusinessContext.OrgUnitId).BatchDate.Date
      Else
        ' we are going to invoke and finalize 
        CurrentBatchDate = App.ServerDateTime.Date
      End If

      If oOrderDetail IsNot Nothing AndAlso oOrderDetail.OrderAdvertisingDetail IsNot Nothing Then
        Select Case oOrderDetail.OrderAdvertisingDetail.InvoiceRuleCodeString

          Case "AVAILABLE_DATE" ' Available to invoice 
            ' For example, an available date one day after the reference date gives False, and the
            ' same day gives True, since only a strictly later date blocks invoicing.
            CanInvoice = If(oOrderDetail.AdvertisingMedia Is Nothing OrElse
                            oOrderDetail.AdvertisingMedia.LinkedProductInfo Is Nothing OrElse
                      oOrderDetail.AdvertisingMedia.LinkedProductInfo.AvailableDate.Date > CurrentBatchDate, False, True)

          Case "FULFILL_DATE" ' Issue reaches the fulfill date 
            If oOrderDetail.AdvertisingMedia IsNot Nothing AndAlso
               oOrderDetail.AdvertisingMedia.LinkedProductInfo IsNot Nothing AndAlso
               oOrderDetail.AdvertisingMedia.LinkedProductInfo.SubscriptionProduct IsNot Nothing Then

              Dim oSubscriptionProduct As ISubscriptionProduct = oOrderDetail.AdvertisingMedia.LinkedProductInfo.SubscriptionProduct
              Dim oCriteriaList As New ListDictionary
              oCriteriaList.Add("IssueSeq", oOrderDetail.OrderAdvertisingDetail.IssueSeq)
              oCriteriaList.Add("SupplementSeq", oOrderDetail.OrderAdvertisingDetail.SupplementSeq)
              ' The issue is matched on its IssueSeq and SupplementSeq pair; if none matches,
              ' CanInvoice stays False.
              Dim oIssue As ISubscriptionIssue = CType(oSubscriptionProduct.Issues.FindObject(oCriteriaList), ISubscriptionIssue)

              If oIssue IsNot Nothing Then
                ' An unset fulfil date (MinValue) blocks invoicing.
                CanInvoice = If(oIssue.FulfillDate = DateTime.MinValue OrElse
                                oIssue.FulfillDate.Date > CurrentBatchDate, False, True)
              End If
            End If

          Case "MTG_START_DATE"
            ' Meeting Start Date
            CanInvoice = If(oOrderDetail.AdvertisingMedia Is Nothing OrElse
                            oOrderDetail.AdvertisingMedia.LinkedProductInfo Is Nothing OrElse
                            oOrderDetail.AdvertisingMedia.LinkedProductInfo.MeetingProduct Is Nothing OrElse
                            oOrderDetail.AdvertisingMedia.LinkedProductInfo.MeetingProduct.StartDate.Date > CurrentBatchDate, False, True)

          Case "ORDER_DATE" ' Order Date
            CanInvoice = True

          ' A cycle begin date of MinValue means no term is set, so the line is not yet
          ' invoiceable.
          Case "TERM_START_DATE"
            ' Order Term Start Date
            CanInvoice = If(oOrderDetail.CycleBeginDate.Date = DateTime.MinValue OrElse
                            oOrderDetail.CycleBeginDate.Date > CurrentBatchDate, False, True)

          Case "XBT_START_DATE"
            ' Exhibit Start Date
            CanInvoice = If(oOrderDetail.AdvertisingMedia Is Nothing OrElse
                            oOrderDetail.AdvertisingMedia.LinkedProductInfo Is Nothing OrElse
                            oOrderDetail.AdvertisingMedia.LinkedProductInfo.ExhibitionProduct Is Nothing OrElse
                            oOrderDetail.AdvertisingMedia.LinkedProductInfo.ExhibitionProduct.StartDate.Date > CurrentBatchDate, False, True)

          ' Uses the media's own AvailableToInvoiceDate; an unset value (MinValue) means the line
          ' is not invoiceable.
          Case "CUSTOM"
            ' Custom
            CanInvoice = If(oOrderDetail.AdvertisingMedia Is Nothing OrElse oOrderDetail.AdvertisingMedia.AvailableToInvoiceDate = DateTime.MinValue OrElse
                            oOrderDetail.AdvertisingMedia.AvailableToInvoiceDate.Date > CurrentBatchDate, False, True)

          ' Unknown rule codes leave CanInvoice False.
          Case Else

        End Select
      End If

      Return CanInvoice
    End Function


#End Region
  End Class
End Namespace
