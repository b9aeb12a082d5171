' Extends a generated free-shipping rule business object with edit guards and date-overlap
' handling. For a saved rule, the setters for the thresholds, the start date and the market-code
' and coupon flags refuse changes once the rule is referenced by orders (and, for the flags, by
' market codes or coupons), raising a property issue instead. Validate looks for another general
' rule whose dates overlap this one. It either reports an error or, when that rule is open-ended
' and starts at least a day earlier, asks the user to confirm ending it. A Yes, read on the next
' Validate, sets a flag that GetCommands turns into an extra update saved along with this rule.
Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.Validation
Imports CALNENIX.API.ApplicationInfo
Imports CALNENIX.Common

Namespace OrderInfo
    <Serializable()> Public Class OrderFreeShipping
        Inherits CALNENIX.API.Generated.OrderInfo.OrderFreeShipping

#Region "Private fields"

        ''' <summary>
        ''' Id of the other general rule found overlapping by the last overlap query; empty means no
        ''' overlap, and both the error text and the end-date update depend on it being set.
        ''' </summary>
        Private _overlappingFreeShippingId As String = Nothing
        Private _overlappingFreeShippingDesc As String = Nothing
        ''' <summary>
        ''' Read only together with the id, and filled from the same result row.
        ''' </summary>
        Private _overlappingFreeShippingValidFromDate As Date = Nothing
        ''' <summary>
        ''' Nothing means the overlapping rule has no end date, which is the only case in which it
        ''' may be ended automatically.
        ''' </summary>
        Private _overlappingFreeShippingValidToDate As Date = Nothing
        ''' <summary>
        ''' Set only when the user answers Yes to the confirmation issue; GetCommands then adds the
        ''' update that ends the overlapping rule.
        ''' </summary>
        Private _replaceOverlappingFreeShippingEndDate As Boolean

#End Region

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

        Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As DataRow)
            MyBase.New(Container, Row)
        End Sub

        Public Sub New(ByVal Schema As ISchema)
            MyBase.New(Schema)
        End Sub

#End Region

#Region "Public properties"

        Public Overrides Property MembersOnlyFlag() As Boolean
            Get
                Return MyBase.MembersOnlyFlag
            End Get
            Set(value As Boolean)
                ' Turning the flag on zeroes the order threshold through the overriding setter
                ' below, so for a rule already used in orders the zeroing is refused with a
                ' property issue. SetReadOnly then locks or unlocks OrderTotalAmount to match the
                ' flag, also when it is turned off.
                MyBase.MembersOnlyFlag = value
                If MembersOnlyFlag Then
                    OrderTotalAmount = 0
                End If
                SetReadOnly()
            End Set
        End Property

        Public Overrides Property MarketCodeOnlyFlag() As Boolean
            Get
                Return MyBase.MarketCodeOnlyFlag
            End Get
            Set(value As Boolean)
                ' A new rule may always change the flag. For a saved rule the check covers market
                ' codes and orders but not coupons, and stops at the first table that references
                ' this rule.
                If (IsNewObjectFlag OrElse Not IsFreeShippingUsedInOrder(True, False)) Then
                    MyBase.MarketCodeOnlyFlag = value
                Else
                    ' The issue is raised, a change notification for the unchanged property is
                    ' sent so bound views reread the current value, and the same issue is then
                    ' asserted false; the same three steps recur in the setters below.
                    PropertyCannotChangeIssue.Assert(True, Me, "Requires Market Code", "This free-shipping rule is used in orders or is linked to market code(s), so it cannot be changed.")
                    NotifyPropertyChanged("MarketCodeOnlyFlag")
                    PropertyCannotChangeIssue.Assert(False, Me, "Requires Market Code", "This free-shipping rule is used in orders or is linked to market code(s), so it cannot be changed.")
                End If
            End Set
        End Property

        Public Overrides Property CouponOnlyFlag() As Boolean
            Get
                Return MyBase.CouponOnlyFlag
            End Get
            Set(value As Boolean)
                ' Mirrors MarketCodeOnlyFlag, but the usage check covers coupons and orders
                ' instead of market codes.
                If (IsNewObjectFlag OrElse Not IsFreeShippingUsedInOrder(False, True)) Then
                    MyBase.CouponOnlyFlag = value
                Else
                    PropertyCannotChangeIssue.Assert(True, Me, "Requires Coupon", "This free-shipping rule is used in orders or is linked to coupon(s), so it cannot be changed.")
                    NotifyPropertyChanged("CouponOnlyFlag")
                    PropertyCannotChangeIssue.Assert(False, Me, "Requires Coupon", "This free-shipping rule is used in orders or is linked to coupon(s), so it cannot be changed.")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Deletion is refused when the base type refuses it or when a market code, coupon or order
        ''' references the rule. Because OrElse short-circuits, the lookups run only when the base
        ''' allows deletion, and then they run once for the warning and again for the result.
        ''' </summary>
        Public Overrides ReadOnly Property CanDelete() As Boolean
            Get
                ' when warning need to be shown, show them first, if order existed
                If MyBase.CanDelete AndAlso IsFreeShippingUsedInOrder(True, True) Then
                    GenericWarning.Assert(Me, "This free-shipping rule is used in orders or is linked to market code(s) or coupon(s), so it cannot be deleted.")
                End If
                'The order check in the condition below needs to happen if and only if MyBase.CanDelete=true.
                'see CPAADMIN-7414
                If Not MyBase.CanDelete OrElse IsFreeShippingUsedInOrder(True, True) Then
                    Return False
                End If
                Return True
            End Get
        End Property

        Public Overrides Property OrderTotalAmount() As Decimal
            Get
                Return MyBase.OrderTotalAmount
            End Get
            Set(value As Decimal)
                ' Only order references block this change; market codes and coupons do not.
                If (IsNewObjectFlag) OrElse Not IsFreeShippingUsedInOrder(False, False) Then
                    MyBase.OrderTotalAmount = value
                    ' On a new rule the members-only threshold follows the order threshold while
                    ' it is still zero: setting 50 with the members amount at 0 sets both to 50,
                    ' but a later 60 leaves the members amount at 50.
                    If IsNewObjectFlag AndAlso MembersOnlyOrderTotalAmount = 0 Then
                        MembersOnlyOrderTotalAmount = value
                    End If
                Else
                    PropertyCannotChangeIssue.Assert(True, Me, "OrderTotalAmount", "This free-shipping rule is used in orders, so Order Total Amount cannot be changed.")
                    NotifyPropertyChanged("OrderTotalAmount")
                    PropertyCannotChangeIssue.Assert(False, Me, "OrderTotalAmount", "This free-shipping rule is used in orders, so Order Total Amount cannot be changed.")
                End If
            End Set
        End Property

        Public Overrides Property MembersOnlyOrderTotalAmount() As Decimal
            Get
                Return MyBase.MembersOnlyOrderTotalAmount
            End Get
            Set(value As Decimal)
                ' Same guard as OrderTotalAmount: new rules are never blocked, and for saved rules
                ' only order references block the change.
                If (IsNewObjectFlag) OrElse Not IsFreeShippingUsedInOrder(False, False) Then
                    MyBase.MembersOnlyOrderTotalAmount = value
                Else
                    PropertyCannotChangeIssue.Assert(True, Me, "MembersOnlyOrderTotalAmount", "This free-shipping rule is used in orders, so Member Order Total Amount cannot be changed.")
                    NotifyPropertyChanged("MembersOnlyOrderTotalAmount")
                    PropertyCannotChangeIssue.Assert(False, Me, "MembersOnlyOrderTotalAmount", "This free-shipping rule is used in orders, so Member Order Total Amount cannot be changed.")
                End If
            End Set
        End Property

        Public Overrides Property ValidFromDate() As Date
            Get
                Return MyBase.ValidFromDate
            End Get
            Set(value As Date)
                ' Locked once any order references the rule; Validate's overlap checks and the
                ' end-date update both measure from this value.
                If (IsNewObjectFlag) OrElse Not IsFreeShippingUsedInOrder(False, False) Then
                    MyBase.ValidFromDate = value
                Else
                    PropertyCannotChangeIssue.Assert(True, Me, "ValidFromDate", "This free-shipping rule is used in orders, so Valid From Date cannot be changed.")
                    NotifyPropertyChanged("ValidFromDate")
                    PropertyCannotChangeIssue.Assert(False, Me, "ValidFromDate", "This free-shipping rule is used in orders, so Valid From Date cannot be changed.")
                End If
            End Set
        End Property

        Public Overrides Property ValidToDate() As Date
            Get
                Return MyBase.ValidToDate
            End Get
            Set(value As Date)
                ' Unlike the other guarded setters this one ignores usage in orders. It accepts
                ' Nothing, meaning no end date, or any date from today's server date on, compared
                ' by day; yesterday raises the issue and keeps the old value.
                If (value = Nothing) OrElse (value >= ServerDateTime.Date) Then
                    MyBase.ValidToDate = value
                Else
                    PropertyCannotChangeIssue.Assert(True, Me, "ValidToDate", "Valid Thru Date cannot be set to past date.")
                    NotifyPropertyChanged("ValidToDate")
                    PropertyCannotChangeIssue.Assert(False, Me, "ValidToDate", "Valid Thru Date cannot be set to past date.")
                End If
            End Set
        End Property

#End Region

#Region "Overridable methods"

        Protected Overrides Sub BuildRow()
            MyBase.BuildRow()
            ' Keeps OrderTotalAmount's read-only state in line with MembersOnlyFlag once the base
            ' has built the row.
            SetReadOnly()
        End Sub

        Public Overrides Sub OnFillComplete()
            MyBase.OnFillComplete()
            SetReadOnly()
            ' After a load, the overlap results and any pending replace choice are cleared so a
            ' stale Yes cannot add an end-date update to a later save.
            _overlappingFreeShippingId = Nothing
            _overlappingFreeShippingDesc = Nothing
            _overlappingFreeShippingValidFromDate = Nothing
            _overlappingFreeShippingValidToDate = Nothing
            _replaceOverlappingFreeShippingEndDate = False
        End Sub

        Public Overrides Sub Validate()
            MyBase.Validate()
            ' An open end date never fails this check; a rule from day 10 to day 5 does.
            InvalidDateIssue.Assert(ValidToDate <> Nothing AndAlso ValidFromDate > ValidToDate, Me, "Valid To Date cannot be less than Valid From Date.")
            ' The error below is raised when the overlapping rule has an end date, or starts later
            ' than the day before this start. For a rule starting on day 10, an open-ended rule
            ' from day 1 is not an error here and goes to confirmation, while one from day 10 is.
            Dim invalid As Boolean = GetOverlappingRecord()
            ' UI should already give warning by now since we are validate when save
            InvalidDateSetupIssue.Assert((invalid AndAlso (_overlappingFreeShippingValidToDate <> Nothing OrElse (ValidFromDate <> Nothing AndAlso _overlappingFreeShippingValidFromDate > ValidFromDate.AddDays(-1))) = True), Me, String.Format("This free-shipping rule's date range overlaps the rules for the following free-shipping rule:{0}'{1}'{0}Please correct the date(s).", Environment.NewLine, OverlappingFreeShippingDescription))
            ' Handles the remaining overlap case by raising the confirmation or consuming its
            ' answer.
            ConfirmUpdateOverlappingDate(invalid)
        End Sub

        Public Overrides Function GetCommands() As CALNENIX.Interfaces.IRequestSet
            Dim Commands As CALNENIX.Interfaces.IRequestSet = MyBase.GetCommands()
            ' The optional update is appended after the base commands, so it goes out in the same
            ' request set as this rule's own save.
            Dim cmd As CALNENIX.Interfaces.IRequest = GetUpdateFreeShippingValidToDateCommand()
            If (cmd IsNot Nothing) Then Commands.Add(cmd)
            Return Commands
        End Function

#End Region

#Region "Private properties"

        Private ReadOnly Property OverlappingFreeShippingDescription() As String
            Get
                If Not String.IsNullOrEmpty(_overlappingFreeShippingId) Then
                    Dim endDate As String
                    If _overlappingFreeShippingValidToDate = Nothing Then
                        endDate = "none"
                    Else
                        endDate = _overlappingFreeShippingValidToDate.ToShortDateString()
                    End If
                    ' Produces the other rule's description followed by its start and end in the
                    ' current culture's short date format, with "none" for an open end.
                    Return String.Format("{0} ({1} - {2})", _overlappingFreeShippingDesc, _overlappingFreeShippingValidFromDate.ToShortDateString(), endDate)
                End If
                Return String.Empty
            End Get
        End Property

#End Region

#Region "Private methods"

        Private Sub SetReadOnly()
            ' OrderTotalAmount is editable only while MembersOnlyFlag is off.
            Me.[ReadOnly]("OrderTotalAmount") = MembersOnlyFlag
        End Sub

        ''' <summary>
        ''' Reports whether saved rows reference this rule; new rules return False without querying.
        ''' Market codes and coupons are checked only when requested and orders always, in that
        ''' order, stopping at the first hit, so the result does not tell which table matched.
        ''' </summary>
        Private Function IsFreeShippingUsedInOrder(ByVal CheckMarketCode As Boolean, ByVal CheckCoupon As Boolean) As Boolean

            Dim result As Boolean = False

            If IsNewObjectFlag Then
                result = False
            Else
                ' check market first
                If CheckMarketCode Then
                    result = CommonHelper.IsRecordExist(OrganizationId, OrganizationUnitId, "MKT_MARKET_MASTER", "FREE_SHIPPING_ID", FreeShippingId, True)
                End If

                If CheckCoupon AndAlso Not result Then
                    ' check coupon
                    result = CommonHelper.IsRecordExist(OrganizationId, OrganizationUnitId, "ORD_COUPON", "FREE_SHIPPING_ID", FreeShippingId, True)
                End If

                If Not result Then
                    ' check order
                    result = CommonHelper.IsRecordExist(OrganizationId, OrganizationUnitId, "ORDER_MASTER", "FREE_SHIPPING_ID", FreeShippingId, True)
                End If

            End If

            Return result
        End Function

        Private Function GetOverlappingRecord() As Boolean

            ' Overlapping condition:
            ' Let's represents existing FS date is M1 (m1/10) to M2 (m2/20) and new FS date is start N1 (x/9) to end N2 (x/21) 
            ' For new FS start date N1 (x/9), there are 2 conditions to consider, 
            '   1: Start date is within existing FS  N1 (m1 ~ end) where existing FS end date is m2 and start date is m1
            '   2: Start date is before with existing FS N1 (start ~ m2) where existing FS start date is m1, end date is m2
            ' For new FS end date N2 (x/21), there are 3 conditions to consider
            '   1: End date is within existing  N2 (m1 ~ m2)
            '   2: End date is after existing  N2 (m1 ~ end) 
            '   3: Date is not after existing so within the date range  N2 (start ~ m2)
            ' Method: For existing FS, to check whether the FS date range overlaps with our date range, we just need to check whether start date is between existing date range or end date is between existing date rage 

            ' This sql condition covers both ValidFromDate or ValidToDate between Start and End date. 
            ' it also covers ValidFromDate is inside the requested date range.
            ' combining above condition will cover the overlapping condition mentioned above. 
            ' The ValidToDate may be the same value as ValidFromDate's value as end date. In this case, ValidFromDate cover both start and end date check.  

            _overlappingFreeShippingId = Nothing
            ' Returns True when another general rule in the same organization and unit overlaps
            ' this one.
            _overlappingFreeShippingDesc = Nothing
            _overlappingFreeShippingValidToDate = Nothing
            ' Market-code-only and coupon-only rules never count as overlapping, and the query
            ' likewise looks only at rules with both flags 'N', so special rules and general rules
            ' never conflict.
            If MarketCodeOnlyFlag OrElse CouponOnlyFlag Then
                Return False
            End If

            Dim ds As DataSet
            Dim strValidTo As String
            ' An open end becomes SQL NULL, which ISNULL in the query maps to the far-future
            ' sentinel, so the range stays open on that side.
            If (ValidToDate = Nothing) Then
                strValidTo = "NULL"
            Else
                strValidTo = Functions.QuoteString(Functions.InvariantDateFormat(ValidToDate))
            End If
            ' Without a start date no query runs and the method returns False. For a rule from day
            ' 10 to day 20 and another from day 1 with no end, day 10 lies inside the other range,
            ' so the first test matches.
            If ValidFromDate <> Nothing Then
                Dim strSql = "SELECT FREE_SHIPPING_ID,DESCRIPTION, VALID_FROM_DATE, VALID_TO_DATE " &
                             "FROM ORD_FREE_SHIPPING " &
                             "WHERE ('{0}' BETWEEN VALID_FROM_DATE AND ISNULL(VALID_TO_DATE, '31-DEC-9999') " &
                                    "OR ISNULL({1}, '31-DEC-9999') BETWEEN VALID_FROM_DATE AND ISNULL(VALID_TO_DATE, '31-DEC-9999') " &
                                    "OR VALID_FROM_DATE BETWEEN '{0}' AND ISNULL({1}, '31-DEC-9999')) " &
                             "AND COUPON_ONLY_FLAG='N' AND MARKET_CODE_ONLY_FLAG='N' AND FREE_SHIPPING_ID <> {2} " &
                             "AND ORG_ID={3} AND ORG_UNIT_ID={4} "
                ' The start date goes inside quotes written in the template, while the end date
                ' arrives already quoted or as bare NULL.
                ds = CommonHelper.ExecuteSQL(String.Format(strSql, Functions.InvariantDateFormat(ValidFromDate), strValidTo, Functions.QuoteString(FreeShippingId), Functions.QuoteString(OrganizationId), Functions.QuoteString(OrganizationUnitId)), "overlappingFS")
                If ds IsNot Nothing AndAlso ds.Tables.Count > 0 AndAlso ds.Tables(0).Rows.Count > 0 Then
                    ' Only the first returned row is recorded.
                    _overlappingFreeShippingId = CType(ds.Tables(0).Rows(0)(0), String)
                    _overlappingFreeShippingDesc = CType(ds.Tables(0).Rows(0)(1), String)
                    _overlappingFreeShippingValidFromDate = CType(ds.Tables(0).Rows(0)(2), Date)
                    ' A DBNull end date leaves the field at Nothing, marking the other rule as
                    ' open-ended.
                    If ds.Tables(0).Rows(0)(3) IsNot DBNull.Value Then
                        _overlappingFreeShippingValidToDate = CType(ds.Tables(0).Rows(0)(3), Date)
                    End If
                End If
            End If
            Return Not String.IsNullOrEmpty(_overlappingFreeShippingId)
        End Function

        ''' <summary>
        ''' Works across two Validate calls. With no confirmation pending it raises one only when
        ''' the overlapping rule is open-ended and starts at least a day before this one. On a later
        ''' Validate the pending issue is read: Yes sets the replace flag, any other answer raises
        ''' the overlap error if the overlap still exists, and an answered issue is removed while an
        ''' unanswered one stays.
        ''' </summary>
        Private Sub ConfirmUpdateOverlappingDate(ByVal Invalid As Boolean)
            Dim confirmIssue As IIssue = Me.ValidationIssues(UpdateExistingFreeShippingConfirmationIssue.GetKey(Me))
            If confirmIssue IsNot Nothing Then
                ' Cleared first so an earlier Yes does not survive a later different or missing
                ' answer.
                _replaceOverlappingFreeShippingEndDate = False
                If confirmIssue.Responses.SelectedResponse IsNot Nothing Then
                    If confirmIssue.Responses.SelectedResponse.Value = confirmIssue.Responses(StandardResponseEnum.Yes).Value Then
                        _replaceOverlappingFreeShippingEndDate = True
                    Else
                        InvalidDateSetupIssue.Assert(Invalid, Me, String.Format("This free-shipping rule's date range overlaps the rules for the following free-shipping rule:{0}'{1}'{0}Please correct the date(s).", Environment.NewLine, OverlappingFreeShippingDescription))
                    End If
                    Me.ValidationIssues.Remove(confirmIssue)
                End If
            Else
                ' The complement of the error in Validate: for a rule starting on day 10, an
                ' open-ended rule from day 1 qualifies because day 1 is on or before day 9.
                UpdateExistingFreeShippingConfirmationIssue.Assert(Invalid AndAlso _overlappingFreeShippingValidToDate = Nothing AndAlso _overlappingFreeShippingValidFromDate <= ValidFromDate.AddDays(-1) = True, Me, String.Format("This free-shipping rule's start date overlaps the dates for the following free-shipping rule :{0}'{1}'{0}If you continue, that free-shipping rule will be updated to end prior to the start of this free-shipping rule. Do you wish to continue?", Environment.NewLine, OverlappingFreeShippingDescription))
            End If
        End Sub

        ''' <summary>
        ''' Builds the update only after a Yes; it ends the other rule the day before this rule
        ''' starts, so a start of day 10 gives the other rule an end of day 9.
        ''' </summary>
        Private Function GetUpdateFreeShippingValidToDateCommand() As CALNENIX.Interfaces.IRequest
            Dim updateRequest As CALNENIX.DataAccess.UpdateRequest = Nothing
            If (_replaceOverlappingFreeShippingEndDate AndAlso Not String.IsNullOrEmpty(_overlappingFreeShippingId)) Then
                updateRequest = New CALNENIX.DataAccess.UpdateRequest
                updateRequest.TableName = "ORD_FREE_SHIPPING"
                updateRequest.AddColumn("VALID_TO_DATE", Functions.QuoteString(Functions.InvariantDateFormat(Me.ValidFromDate.AddDays(-1))))
                ' The modification time comes from the database clock, and the concurrency counter
                ' is incremented in SQL.
                updateRequest.AddColumn("MODDATE", "GETDATE()")
                updateRequest.AddColumn("MODOPER", Functions.QuoteString(AddModOperatorAlias))
                updateRequest.AddColumn("CONCURRENCY_ID", "CONCURRENCY_ID + 1")
                ' Requiring VALID_TO_DATE IS NULL limits the update to the other rule while it is
                ' still open-ended; if it has gained an end date since the query, no row changes.
                updateRequest.AddCondition(String.Format("ORG_ID={0} AND ORG_UNIT_ID={1} AND FREE_SHIPPING_ID={2} AND VALID_TO_DATE IS NULL", Functions.QuoteString(OrganizationId), Functions.QuoteString(OrganizationUnitId), Functions.QuoteString(_overlappingFreeShippingId)))
            End If
            ' Nothing when no update is needed, in which case GetCommands adds nothing.
            Return updateRequest
        End Function

#End Region

    End Class
End Namespace
