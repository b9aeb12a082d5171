' Implements the business rules of an accounts-receivable batch. It generates batch IDs, keeps
' batch type, status and point-of-sale fields consistent, and decides which header and detail
' fields are editable. Every status change goes through the BatchStatusCode setter, which checks
' the allowed transition, balance, pending receipts and the GL close date, records the open batch
' in the shared [Global].FinancialBatches registry, and stamps the post date. OpenBatchForEdit,
' CloseBatchForEdit, MakeBatchAvailable, CloseASpecificBatch and PostBatch request a status
' through that setter and then save, while the mark and unmark methods leave saving to the caller.
' Changing the batch type rebuilds the default detail lines from the cached receipt types. A save
' that moves the batch into POSTED appends the posting SQL through GetCommands.
Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.Validation
Imports CALNENIX.API.Base.FundRaisingInfo
Imports CALNENIX.API.AccountingInfo
Imports CALNENIX.API.Generated.AccountingInfo
Imports CALNENIX.API.Generated
Imports CALNENIX.SqlObjects
Imports CALNENIX.DataAccess
Imports CALNENIX.Enumerations
Imports CALNENIX.Common
Imports CALNENIX.Interfaces
Imports System.Text
Imports CALNENIX.API.OrderInfo
Imports CALNENIX.API.PersonaSecurityInfo
Imports CALNENIX.API.ApplicationInfo
Imports SelectRequest = CALNENIX.SqlObjects.SelectRequest

#If Not CALNENIX_API_Core Then

Namespace AccountingInfo
    ''' <summary>
    ''' Defines a Batch object
    ''' </summary>
    <Serializable()> _
    Public Class ARBatch
        Inherits CALNENIX.API.Generated.AccountingInfo.ARBatch

        ''' <summary>
        ''' Group members last loaded by UserBelongToGroups. They are reused while the first
        ''' member's group still matches EditingUserGroup.
        ''' </summary>
        Private _PersonaSecurityGroupMembers As IPersonaSecurityGroupMembers
        ''' <summary>
        ''' Receipt types cached by AllReceiptTypes for this batch's organization and unit.
        ''' </summary>
        Private _oAllReceiptTypes As IARReceiptTypes
        ''' <summary>
        ''' Deserialization constructor; the base class restores state from info.
        ''' </summary>
        Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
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


        Public Sub New(ByVal Schema As CALNENIX.API.Core.ISchema)
            MyBase.New(Schema)
        End Sub
        ''' <summary>
        ''' Sums one numeric detail property, chosen by name through GetPropertyValue, so the same
        ''' loop serves every Total* property. With no details it returns 0. The count totals narrow
        ''' this Decimal to Long on return.
        ''' </summary>
        Private Function GetTotalFromBatchDetails(ByVal PropertyName As String) As Decimal

            Dim Total As Decimal = 0.00
            For Each BatchDetail As IARBatchDetail In Me.Details
                Total = Total + BatchDetail.GetPropertyValue(PropertyName)
            Next

            Return Total

        End Function

        ''' <summary>
        ''' Builds a date-based batch ID: the year, month and day of the batch date followed by a
        ''' zero-padded sequence number obtained from the database for that date.
        ''' </summary>
        Private Function GetNextDefaultBatchID(Optional ByVal pdtBatchdate As Date = Nothing) As String

            Dim lngNextBatchIDNumber As Long
            Dim strDefaultBatchFormat As String
            Dim strSeriesOfYear As String
            Dim strBatchID As String
            Dim arrID(2) As String

            ' A Date that is Nothing is Date.MinValue, so omitting the argument or passing
            ' MinValue uses today's server date. Any time part is dropped either way.
            If pdtBatchdate = Nothing Then
                pdtBatchdate = App.ServerDateTime.Date
            Else
                pdtBatchdate = pdtBatchdate.Date
            End If

            ' Only the exact setting "YYYY" gives a four-digit year with a two-digit sequence. Any
            ' other setting, including an empty one, gives a two-digit year with a four-digit
            ' sequence, so both layouts yield ten characters for normal sequence numbers.
            strDefaultBatchFormat = App.ApplicationRuntimeParameters.DefaultBatchFormat
            strSeriesOfYear = "YYYY"
            If Not strDefaultBatchFormat = "YYYY" Then
                strSeriesOfYear = "YY"
            End If

            ' Month of the Pbatchdate
            arrID(0) = DatePart(DateInterval.Month, pdtBatchdate)
            ' Day of the Pbatchdate
            arrID(1) = DatePart(DateInterval.Day, pdtBatchdate)
            ' Year of the Pbatchdate
            arrID(2) = DatePart(DateInterval.Year, pdtBatchdate)

            ' DatePart returns unpadded numbers, so month and day are padded to two digits. For
            ' example, month 3 becomes "03" and day 7 becomes "07".
            If Len(arrID(0)) = 1 Then
                arrID(0) = "0" & arrID(0)
            End If

            If Len(arrID(1)) = 1 Then
                arrID(1) = "0" & arrID(1)
            End If

            ' Keeps the last two of the four year digits.
            If strSeriesOfYear = "YY" Then
                arrID(2) = arrID(2).Substring(2, 2)
            End If

            ' IDs for the same date share this year-month-day prefix and differ only in the
            ' sequence suffix.
            strBatchID = arrID(2) & arrID(0) & arrID(1)

            ' A failed stored-procedure call returns 0 here.
            lngNextBatchIDNumber = GetNextBatchID(pdtBatchdate)

            ' Default suffix, kept when the sequence number is 0 or 1.
            If strSeriesOfYear = "YYYY" Then
                GetNextDefaultBatchID = strBatchID & "01"
            Else
                GetNextDefaultBatchID = strBatchID & "0001"
            End If

            ' Pads the sequence to the suffix width. In "YYYY" format, 5 gives "05" and 12 gives
            ' "12", and three or more digits are appended whole. In "YY" format, 5 gives "0005"
            ' and 37 gives "0037". A YY sequence of five or more digits matches no branch, so the
            ' "0001" suffix set above remains.
            If lngNextBatchIDNumber > 1 Then
                If strSeriesOfYear = "YYYY" Then
                    If Len(CStr(lngNextBatchIDNumber)) = 1 Then
                        GetNextDefaultBatchID = strBatchID & "0" & lngNextBatchIDNumber
                    Else
                        GetNextDefaultBatchID = strBatchID & lngNextBatchIDNumber
                    End If
                Else
                    If Len(CStr(lngNextBatchIDNumber)) = 1 Then
                        GetNextDefaultBatchID = strBatchID & "000" & lngNextBatchIDNumber
                    End If

                    If Len(CStr(lngNextBatchIDNumber)) = 2 Then
                        GetNextDefaultBatchID = strBatchID & "00" & lngNextBatchIDNumber
                    End If

                    If Len(CStr(lngNextBatchIDNumber)) = 3 Then
                        GetNextDefaultBatchID = strBatchID & "0" & lngNextBatchIDNumber
                    End If
                    If Len(CStr(lngNextBatchIDNumber)) = 4 Then
                        GetNextDefaultBatchID = strBatchID & lngNextBatchIDNumber
                    End If
                End If
            End If
        End Function

        ''' <summary>
        ''' Calls the GetBatchNextID stored procedure with this organization, unit, date and current
        ''' user. The number is read from the second column of the first returned row rather than
        ''' from the NewId output parameter, and an empty result gives 0. On failure, the messages
        ''' are joined one per line into a StoredProcedureExecutionError on ValidationIssues and 0
        ''' is returned, which the caller turns into the first suffix.
        ''' </summary>
        Private Function GetNextBatchID(ByVal pdtBatchDate As Date) As Long

            Dim lngNextBatchIDNumber As Long

            Dim ospRequest As New StoredProcedureRequest("GetBatchNextID")

            Dim Parameters = ospRequest.InvocationParameters
            Parameters.Add(New StoredProcedureParameterItem("pstrOrgId", Me.BusinessContext.OrgId, ParameterDirection.Input))
            Parameters.Add(New StoredProcedureParameterItem("pstrOrgUnitId", Me.BusinessContext.OrgUnitId, ParameterDirection.Input))
            Parameters.Add(New StoredProcedureParameterItem("pdtBatchDate", pdtBatchDate, ParameterDirection.Input))
            Parameters.Add(New StoredProcedureParameterItem("pstrUser", App.Context.UserId, ParameterDirection.Input))
            Parameters.Add(New StoredProcedureParameterItem("NewId", "", ParameterDirection.Output))
            ' Only the local reference is dropped; the parameters stay attached to ospRequest.
            Parameters = Nothing

            Dim oRequest As New QueryRequest(ospRequest, Nothing)

            Dim oResult As IQueryResult = App.Execute(oRequest)
            If Not oResult.Success Then

                Dim strBuilder As New StringBuilder
                Dim i As Integer
                For i = 0 To oResult.ValidationMessages.Count - 1
                    strBuilder.Append(oResult.ValidationMessages(i))
                    strBuilder.Append(Environment.NewLine)
                Next i

                ValidationIssues.Add(New StoredProcedureExecutionError("GetBatchNextID", strBuilder.ToString()))

                lngNextBatchIDNumber = 0
            Else
                If oResult.DataSet.Tables(0).Rows.Count > 0 Then
                    ' The string is converted implicitly to Long, so a non-numeric value raises a
                    ' conversion error.
                    lngNextBatchIDNumber = oResult.DataSet.Tables(0).Rows(0)(1).ToString
                Else
                    lngNextBatchIDNumber = 0
                End If
            End If

            Return lngNextBatchIDNumber

        End Function

        ''' <summary>
        ''' Returns True only when every character is an ASCII digit, codes 48 to 57. Mid$ returns
        ''' the rest of the string from position i, and Asc takes its first character. An empty
        ''' string has nothing to reject and gives True; signs, decimal points and spaces give
        ''' False.
        ''' </summary>
        Public Function IsNumerical(ByVal v As String) As Boolean
            Dim i, l As Integer

            l = Len(v)
            For i = 1 To l
                Dim c As Integer
                c = Asc(Mid$(v, i))
                If c <= 47 Or c >= 58 Then
                    Return False
                End If
            Next i
            Return True

        End Function

        ''' <summary>
        ''' Unlocks CCSettledFlag first, so a lock left by an earlier LOCKBOX type is lifted. The
        ''' listed types clear the flag, and LOCKBOX sets and locks it. DEFERRED_POSTING,
        ''' DIRECT_POSTING, RAPID_DEFERRED and unknown types keep the current value, editable.
        ''' </summary>
        Private Sub SetSettledCreditCardFlag()

            Me.ReadOnly("CCSettledFlag") = False
            Select Case Me.BatchTypeCodeString.ToUpper()
                Case "RAPID_DIRECT", "ECOMMERCE", "EFT", "ADJUSTMENT", "REFUND"
                    Me.CCSettledFlag = False
                Case "LOCKBOX"
                    Me.CCSettledFlag = True
                    Me.ReadOnly("CCSettledFlag") = True
            End Select

        End Sub

        ''' <summary>
        ''' Direct and rapid-direct batches carry no control totals, so the detail's control count
        ''' and amount are zeroed and locked. For any other type both fields are unlocked and keep
        ''' their values. DoesBatchBalance likewise skips comparison for these two types.
        ''' </summary>
        Private Sub SetControlValues(ByVal oARBatchDetail As IARBatchDetail, ByVal IsDirectOrRapidBatch As Boolean)
            If IsDirectOrRapidBatch Then
                oARBatchDetail.ControlCount = 0
                oARBatchDetail.ActualControlAmount = 0.0
                oARBatchDetail.ReadOnly("ControlCount") = True
                oARBatchDetail.ReadOnly("ActualControlAmount") = True
            Else
                oARBatchDetail.ReadOnly("ControlCount") = False
                oARBatchDetail.ReadOnly("ActualControlAmount") = False
            End If
        End Sub
        Private _ReceiptTypeGLCashAccountTable As Hashtable
        ''' <summary>
        ''' Created empty on first read and never null; this class adds no entries to it.
        ''' </summary>
        Public Overrides ReadOnly Property ReceiptTypeGLCashAccountTable As Hashtable
            Get
                If _ReceiptTypeGLCashAccountTable Is Nothing Then
                    _ReceiptTypeGLCashAccountTable = New Hashtable()
                End If
                Return _ReceiptTypeGLCashAccountTable
            End Get
        End Property
        ''' <summary>
        ''' Adds one detail line per receipt type that is active and flagged as default for new
        ''' batches, with a suitable availability. ECOMMERCE batches take BOTH or WEB types; every
        ''' other batch takes BOTH or PERSONIFY types. Existing details are not removed here,
        ''' because the BatchTypeCode setter clears them before calling this.
        ''' </summary>
        Public Overrides Sub CreateDefaultBatchDetailRecords()

            Dim oNewBatchDetail As IARBatchDetail = Nothing
            Dim lsGel = (From oReceiptType As IARReceiptType In AllReceiptTypes Where _
                                            oReceiptType.DefaultForNewBatchFlag = True AndAlso _
                                            oReceiptType.ActiveFlag = True AndAlso _
                                            ((CALNENIX.Common.Utilities.StringsEqual(BatchTypeCodeString, "ECOMMERCE") AndAlso (CALNENIX.Common.Utilities.StringInArr(oReceiptType.AvailabilityString, New String() {"BOTH", "WEB"}))) OrElse _
                                             (Not CALNENIX.Common.Utilities.StringsEqual(BatchTypeCodeString, "ECOMMERCE") AndAlso (CALNENIX.Common.Utilities.StringInArr(oReceiptType.AvailabilityString, New String() {"BOTH", "PERSONIFY"})))) Select oReceiptType).ToList()
            Dim IsDirectOrRapidBatch As Boolean

            If Not lsGel Is Nothing AndAlso lsGel.Count > 0 Then
                IsDirectOrRapidBatch = (Me.BatchType = Enumerations.AccountingInfo.BatchType.Direct_posting OrElse Me.BatchType = Enumerations.AccountingInfo.BatchType.Rapid_Direct)
                For Each oReceiptType As IARReceiptType In lsGel
                    ' The detail joins Details before its receipt type is set, so it already
                    ' belongs to this batch when the code is assigned.
                    oNewBatchDetail = Me.Details.CreateNew()
                    Me.Details.Add(oNewBatchDetail)
                    ' IsReceiptTypeAutoUpdated is raised only for this one assignment and lowered
                    ' straight after, so any later change of the code on this detail runs with it
                    ' False.
                    oNewBatchDetail.IsReceiptTypeAutoUpdated = True
                    oNewBatchDetail.ReceiptTypeCode = oNewBatchDetail.ReceiptTypeCode.List(oReceiptType.ReceiptTypeCode).ToCodeObject()
                    oNewBatchDetail.IsReceiptTypeAutoUpdated = False
                    SetControlValues(oNewBatchDetail, IsDirectOrRapidBatch)
                Next
            End If

        End Sub

        ''' <summary>
        ''' Reuses the cached list only while it is non-empty and its first entry matches this
        ''' batch's OrganizationId and OrganizationUnitId. Otherwise it reloads from the application
        ''' data cache by the business context's organization and unit. An empty list is therefore
        ''' reloaded on every read.
        ''' </summary>
        Private ReadOnly Property AllReceiptTypes() As IARReceiptTypes
            Get
                If Not _oAllReceiptTypes Is Nothing AndAlso _oAllReceiptTypes.Count > 0 AndAlso _
                     _oAllReceiptTypes.Item(0).OrganizationId = Me.OrganizationId AndAlso _
                    _oAllReceiptTypes.Item(0).OrganizationUnitId = Me.OrganizationUnitId Then
                    Return _oAllReceiptTypes
                End If
                _oAllReceiptTypes = Nothing
                _oAllReceiptTypes = CachedApplicationData.ApplicationDataCache.ARReceiptTypes(Me.BusinessContext.OrgId, Me.BusinessContext.OrgUnitId)
                Return _oAllReceiptTypes
            End Get
        End Property

        ''' <summary>
        ''' The schema marks CurrentEditingOperator read-only for inserts and updates. Both flags
        ''' are lifted just long enough to write it, then set back to True. Passing True clears the
        ''' code; passing False writes the current user.
        ''' </summary>
        Private Sub SetCurrentEditingOperator(ByVal SetBlank As Boolean)

            Me.Schema.Item("CurrentEditingOperator").IsReadOnly.OnInsert = False
            Me.Schema.Item("CurrentEditingOperator").IsReadOnly.OnUpdate = False

            If SetBlank Then
                Me.CurrentEditingOperator.ResetCodeValue()
            Else
                Me.CurrentEditingOperator.Code = App.Context.UserId
            End If

            Me.Schema.Item("CurrentEditingOperator").IsReadOnly.OnInsert = True
            Me.Schema.Item("CurrentEditingOperator").IsReadOnly.OnUpdate = True

        End Sub

        ''' <summary>
        ''' After assigning, the country and state pair is checked with InvalidStateCode, but only
        ''' when both are non-empty, so clearing either one skips the check. PosCountryCode's setter
        ''' does the same, so whichever of the two is set last triggers validation.
        ''' </summary>
        Public Overrides Property PosState() As String
            Get
                Return MyBase.PosState
            End Get
            Set(ByVal Value As String)
                MyBase.PosState = Value
                If Me.PosCountryCodeString.Length > 0 AndAlso MyBase.PosState.Length > 0 Then
                    InvalidStateCode.Assert(Me.PosCountryCodeString, MyBase.PosState, Me)
                End If
            End Set
        End Property

        ''' <summary>
        ''' A different code drops the cached ReceiptTypeCodeList, because its availability filter
        ''' depends on the type. For a batch not yet posted, the setter reapplies the credit-card
        ''' flag and detail locks and removes all details. It then recreates default details when a
        ''' batch ID exists and the type is neither ADJUSTMENT nor REFUND.
        ''' </summary>
        Public Overrides Property BatchTypeCode As ICode
            Get
                Return MyBase.BatchTypeCode
            End Get
            Set(ByVal Value As ICode)

                ' Runs before the base assignment, so it compares the new code with the old type.
                If Not Utilities.StringsEqual(Me.BatchTypeCodeString, Value.Code) Then
                    _ReceiptTypeCodeList = Nothing
                End If
                MyBase.BatchTypeCode = Value
                Dim isDetailcreated As Boolean
                If Me.BatchStatus <> CALNENIX.Enumerations.AccountingInfo.BatchStatus.Posted Then
                    Me.SetSettledCreditCardFlag()
                    ' Acts on the details present before they are removed. Newly created default
                    ' lines get their control locks from SetControlValues instead.
                    Me.SetBatchDetailsReadOnlyProperties()
                    Me.Details().RemoveAll()
                    If Me.Details.Count = 0 AndAlso Me.Batch.Length > 0 AndAlso Me.BatchType <> Enumerations.AccountingInfo.BatchType.Adjustment AndAlso Me.BatchType <> Enumerations.AccountingInfo.BatchType.Refund Then
                        ' do not create batch detail records for ADJUSTMENT or REFUND batch type
                        CreateDefaultBatchDetailRecords()
                        ' Set even when no receipt type qualified, so the loop below is skipped
                        ' over an empty Details.
                        isDetailcreated = True
                    End If
                End If

                ' Details were removed above unless the batch is posted, so in practice this loop
                ' adjusts the lines of a posted batch.
                If Not isDetailcreated Then
                    Dim IsDirectOrRapidBatch = (Me.BatchType = Enumerations.AccountingInfo.BatchType.Direct_posting OrElse Me.BatchType = Enumerations.AccountingInfo.BatchType.Rapid_Direct)
                    For Each oARBatchDetail As IARBatchDetail In MyBase.Details
                        SetControlValues(oARBatchDetail, IsDirectOrRapidBatch)
                    Next
                End If

            End Set
        End Property

        ''' <summary>
        ''' Maps the stored code, upper-cased, to the enumeration. Any unknown or empty code gives
        ''' Undefined, for which DoesBatchBalance returns False and Validate requires at least one
        ''' detail.
        ''' </summary>
        Public Overrides ReadOnly Property BatchType() As CALNENIX.Enumerations.AccountingInfo.BatchType
            Get
                Select Case Me.BatchTypeCodeString.ToUpper
                    Case "ADJUSTMENT"
                        Return Enumerations.AccountingInfo.BatchType.Adjustment
                    Case "DEFERRED_POSTING"
                        Return Enumerations.AccountingInfo.BatchType.Deferred_posting
                    Case "DIRECT_POSTING"
                        Return Enumerations.AccountingInfo.BatchType.Direct_posting
                    Case "ECOMMERCE"
                        Return Enumerations.AccountingInfo.BatchType.eCommerce
                    Case "EFT"
                        Return Enumerations.AccountingInfo.BatchType.EFT
                    Case "LOCKBOX"
                        Return Enumerations.AccountingInfo.BatchType.LockBox
                    Case "RAPID_DEFERRED"
                        Return Enumerations.AccountingInfo.BatchType.Rapid_Deferred
                    Case "RAPID_DIRECT"
                        Return Enumerations.AccountingInfo.BatchType.Rapid_Direct
                    Case "REFUND"
                        Return Enumerations.AccountingInfo.BatchType.Refund
                    Case Else
                        Return Enumerations.AccountingInfo.BatchType.Undefined
                End Select
            End Get
        End Property

        Public Overrides ReadOnly Property BatchStatus() As CALNENIX.Enumerations.AccountingInfo.BatchStatus
            Get
                Return GetBatchStatusEnum(Me.BatchStatusCodeString.ToUpper)
            End Get
        End Property

        ''' <summary>
        ''' Expects an upper-case code. A code not listed here, such as an empty one, returns the
        ''' enumeration's zero value, because the function then ends without a Return.
        ''' </summary>
        Private Function GetBatchStatusEnum(ByVal BatchStatusCode As String) As CALNENIX.Enumerations.AccountingInfo.BatchStatus

            Select Case BatchStatusCode
                Case "AVAILABLE"
                    Return Enumerations.AccountingInfo.BatchStatus.Available
                Case "CLOSED"
                    Return Enumerations.AccountingInfo.BatchStatus.Closed
                Case "EDITING"
                    Return Enumerations.AccountingInfo.BatchStatus.Editing
                Case "LOCKBOX"
                    Return Enumerations.AccountingInfo.BatchStatus.LockBox
                Case "MARKED_FOR_POSTING"
                    Return Enumerations.AccountingInfo.BatchStatus.MarkedForPosting
                Case "POSTED"
                    Return Enumerations.AccountingInfo.BatchStatus.Posted
            End Select

        End Function

        ''' <summary>
        ''' For a batch loaded from the database, changing the date can prompt for a new batch ID.
        ''' The change also revisits foreign-currency details under the new date.
        ''' </summary>
        Public Overrides Property BatchDate() As Date
            Get
                Return MyBase.BatchDate()
            End Get


            Set(ByVal Value As Date)

                ' The ShouldBatchIDBeReGeneratedIssue prompt is raised only when the stored
                ' batch_date is not null and differs from the new value.
                If Me.ObjectState = BusinessObjectState.Fetched Then
                    If Not Me.SourceRow.IsNull("batch_date") AndAlso Me.SourceRow("batch_date") <> Value Then
                        ShouldBatchIDBeReGeneratedIssue.Assert(True, Me)
                    End If
                End If

                MyBase.BatchDate() = Value

                ' The prompt is acted on once it has a response. An OK response regenerates Batch
                ' from the new date, and any response removes the issue, so the next date change
                ' can raise it again.
                If Me.ObjectState = BusinessObjectState.Fetched Then
                    If Me.ValidationIssues.Count > 0 Then
                        Dim oIssue As IIssue = Me.ValidationIssues(ShouldBatchIDBeReGeneratedIssue.GetKey(Me))
                        If Not oIssue Is Nothing AndAlso oIssue.Responded Then
                            If oIssue.Response.StandardResponseValue = StandardResponseEnum.OK Then
                                Me.Batch = Me.GetNextDefaultBatchID(Me.BatchDate)
                            End If
                            Me.ValidationIssues.Remove(oIssue)
                        End If
                    End If
                End If

                ' Int16 counter; more than 32,767 details would overflow it.
                Dim i As Int16
                For i = 0 To Me.Details.Count - 1
                    ' Only details in a currency other than the organization's base currency are
                    ' revisited.
                    If String.Compare(Details(i).CurrencyCodeString, CachedApplicationData.ApplicationDataCache.ApplicationOrganization(Me.BusinessContext.OrgId).CurrencyCodeString) <> 0 Then
                        ' Assigning the same code runs the detail's CurrencyCode setter again
                        ' under the new batch date.
                        Details(i).CurrencyCode = Details(i).CurrencyCode
                        ' Looks only at the detail's most recent issue. If that issue is
                        ' NoExchangeRateFoundIssue, the detail falls back to base currency and the
                        ' issue is removed. For example, a foreign-currency line with no rate for
                        ' the new date ends up in base currency.
                        If Details(i).ValidationIssues.Count > 0 AndAlso Details(i).ValidationIssues.Item(Details(i).ValidationIssues.Count - 1).Key = NoExchangeRateFoundIssue.GetKey(Details(i)) Then
                            ' It means that changing default batch date has removed exchage rate so reset the exchange Rate.
                            Details(i).CurrencyCode.Code = CachedApplicationData.ApplicationDataCache.ApplicationOrganization(Me.BusinessContext.OrgId).CurrencyCodeString
                            Details(i).ValidationIssues.Remove(Details(i).ValidationIssues.Item(Details(i).ValidationIssues.Count - 1).Key)
                        End If
                    End If
                Next
            End Set
        End Property

        Public Overrides Property PosCountryCode() As ICode
            Get
                Return MyBase.PosCountryCode()
            End Get

            Set(ByVal Value As ICode)
                ' Same pair check as the PosState setter.
                MyBase.PosCountryCode() = Value
                If Me.PosCountryCodeString.Length > 0 AndAlso MyBase.PosState.Length > 0 Then
                    InvalidStateCode.Assert(Me.PosCountryCodeString, MyBase.PosState, Me)
                End If
            End Set
        End Property

        ''' <summary>
        ''' Turning POS on unlocks all six POS fields and defaults the country to USA, which makes
        ''' Validate also require a county. Turning it off clears country, state, postal code and
        ''' warehouse and locks all six fields; city and county keep their values.
        ''' </summary>
        Public Overrides Property PosFlag() As Boolean
            Get
                Return MyBase.PosFlag()
            End Get
            Set(ByVal Value As Boolean)
                MyBase.PosFlag() = Value
                If MyBase.PosFlag() Then
                    MyBase.ReadOnly("PosCountryCode") = False
                    MyBase.ReadOnly("PosState") = False
                    MyBase.ReadOnly("PosPostalCode") = False
                    MyBase.ReadOnly("PosCounty") = False
                    MyBase.ReadOnly("PosCity") = False
                    MyBase.ReadOnly("PosWarehouseID") = False
                    ' Goes through the overridden PosCountryCode setter, which rechecks the state
                    ' only if a state is already set.
                    Me.PosCountryCode = Me.PosCountryCode.List("USA").ToCodeObject
                Else
                    ' Both the code object and its Code are cleared.
                    Me.PosCountryCode = Me.PosCountryCode.List("").ToCodeObject
                    MyBase.PosCountryCode().Code = ""
                    MyBase.PosState = ""
                    MyBase.PosPostalCode = ""
                    MyBase.PosWarehouseID.Code = ""

                    MyBase.ReadOnly("PosCountryCode") = True
                    MyBase.ReadOnly("PosState") = True
                    MyBase.ReadOnly("PosCounty") = True
                    MyBase.ReadOnly("PosCity") = True
                    MyBase.ReadOnly("PosPostalCode") = True
                    MyBase.ReadOnly("PosWarehouseID") = True
                End If
            End Set
        End Property

        ''' <summary>
        ''' Set by DoesBatchBalance to record which check failed. The first flag marks a detail
        ''' whose control amount differs from its calculated amount; the second marks one whose
        ''' amounts match but counts differ. Both are reset at the start of each DoesBatchBalance
        ''' read, so they are meaningful only right after it. The status setter also clears the flag
        ''' it reports.
        ''' </summary>
        Dim _boolAmountMatch As Boolean = False
        Dim _boolCountMatch As Boolean = False

        ''' <summary>
        ''' The single gate for status changes. Available is allowed from Editing or
        ''' MarkedForPosting, and Editing from Available. MarkedForPosting is allowed from Available
        ''' for deferred types, and Posted from Available or MarkedForPosting. Closed, LockBox and
        ''' unknown targets pass straight through. A refused change leaves the status as it was,
        ''' which callers detect by rereading BatchStatus.
        ''' </summary>
        Public Overrides Property BatchStatusCode As ICode
            Get
                Return MyBase.BatchStatusCode
            End Get
            Set(ByVal Value As ICode)

                ' Setting the current status again does nothing: no checks run and no locks are
                ' refreshed.
                If Utilities.StringsEqual(Value.Code, MyBase.BatchStatusCodeString) Then
                    Exit Property
                End If

                Dim bAllow As Boolean
                Dim oBatchStatus = GetBatchStatusEnum(Value.Code)

                ' A new, unsaved batch accepts any status without checks, which SetDefaults relies
                ' on when it sets AVAILABLE.
                If Me.ObjectState = BusinessObjectState.NewObject Then
                    '6617 - Allowing this as when the user cancels on the prompt when trying to open batch when having unsaved changes in Customer dialog, we used to change the batch status to close.
                    MyBase.BatchStatusCode = Value
                    Exit Property
                ElseIf (oBatchStatus = Enumerations.AccountingInfo.BatchStatus.Editing OrElse oBatchStatus = Enumerations.AccountingInfo.BatchStatus.Posted) AndAlso Not GLCloseDateNotDefinedIssue.IsValid(Me) Then
                    Exit Property
                End If

                ' Order 3723 The user cannot open batches with Type EFT Batches.
                bAllow = (oBatchStatus = Enumerations.AccountingInfo.BatchStatus.Editing AndAlso Utilities.StringsEqual(BatchTypeCodeString, "EFT"))

                ' bAllow is True only when an EFT batch is being opened. In that case the issue is
                ' asserted and the change refused, so the flag actually marks the refusal.
                CanNotOpenEFTBatchIssue.Assert(bAllow, Me)

                If bAllow Then
                    Exit Property
                End If

                Select Case oBatchStatus
                    Case Enumerations.AccountingInfo.BatchStatus.Available
                        If Me.BatchStatus = Enumerations.AccountingInfo.BatchStatus.Available Then
                            Exit Property
                        End If
                        ' Only Editing and MarkedForPosting batches can return to Available;
                        ' Closed or Posted batches are refused.
                        If (Me.BatchStatus <> Enumerations.AccountingInfo.BatchStatus.Editing) AndAlso (Me.BatchStatus <> Enumerations.AccountingInfo.BatchStatus.MarkedForPosting) Then
                            BatchCanBeMadeAvailableOnlyIfInEditStateIssue.Assert(True, Me)
                            Exit Property
                        End If
                    Case Enumerations.AccountingInfo.BatchStatus.Editing
                        Dim CloseCurrentBatchIssue As IIssue
                        CloseCurrentBatchIssue = Me.ValidationIssues.Item(CloseCurrentBatchAndOpenAnother.GetKey(Me))
                        ' Only an Available batch can be opened.
                        If Me.BatchStatus <> Enumerations.AccountingInfo.BatchStatus.Available Then
                            BatchCanBeEditedOnlyIfAvailableIssue.Assert(True, Me)
                            Exit Property
                        End If
                        Dim oOpenBatchInfo As OpenBatchInformation
                        ' Records this batch as the open one for the organization and unit in the
                        ' shared registry, with POS defaults copied when PosFlag is set. The
                        ' close, make-available and open-failure paths clear this entry again. The
                        ' operator is set to the current user before the status itself is written
                        ' below.
                        oOpenBatchInfo = [Global].FinancialBatches.Add(Me.BusinessContext.OrgId, Me.BusinessContext.OrgUnitId, Me.Batch, Me.BatchTypeCodeString, Me.BatchDate)
                        Me.SetCurrentEditingOperator(False)
                        If Me.PosFlag Then
                            With oOpenBatchInfo
                                .PosFlag = True
                                .PosCountryCode = Me.PosCountryCodeString
                                .PosPostalCode = Me.PosPostalCode
                                .PosState = Me.PosState
                                .PosCity = Me.PosCity
                                .PosCounty = Me.PosCounty
                                .PosWarehouseID = Me.PosWarehouseIDString
                            End With
                        End If
                    Case Enumerations.AccountingInfo.BatchStatus.MarkedForPosting
                        If Me.BatchStatus <> Enumerations.AccountingInfo.BatchStatus.Available Then
                            BatchCanMarkedForPostingOnlyIfAvailableIssue.Assert(True, Me)
                            Exit Property
                        End If
                        ' Only deferred and rapid-deferred batches can be marked; a passing check
                        ' asserts the issue with False.
                        If Me.BatchType <> Enumerations.AccountingInfo.BatchType.Deferred_posting AndAlso Me.BatchType <> Enumerations.AccountingInfo.BatchType.Rapid_Deferred Then
                            BatchTypeHasToBeDeferredForMarkedForPostingIssue.Assert(True, Me)
                            Exit Property
                        Else
                            BatchTypeHasToBeDeferredForMarkedForPostingIssue.Assert(False, Me)
                        End If

                        ' An unbalanced batch is refused with the amount issue when amounts
                        ' differ, otherwise with the count issue. For example, a control amount of
                        ' 100 against a calculated 95 reports the amount issue even if the counts
                        ' also differ.
                        If Not Me.DoesBatchBalance Then
                            If _boolAmountMatch Then
                                BatchToBePostedHasUnequalAmountsIssue.Assert(True, Me)
                                _boolAmountMatch = False
                                Exit Property
                            ElseIf _boolCountMatch Then
                                BatchToBePostedHasUnequalCountsIssue.Assert(True, Me)
                                _boolCountMatch = False
                                Exit Property
                            End If
                        End If
                    Case Enumerations.AccountingInfo.BatchStatus.Posted
                        ' Posting starts from Available or MarkedForPosting, and the first failed
                        ' check refuses the change. Checks run in this order: details exist,
                        ' except for ADJUSTMENT and REFUND; deferred, rapid-deferred and lockbox
                        ' batches balance; no receipt is pending; no asynchronous order detail for
                        ' the batch is unprocessed.
                        If Me.BatchStatus <> Enumerations.AccountingInfo.BatchStatus.Available AndAlso Me.BatchStatus <> Enumerations.AccountingInfo.BatchStatus.MarkedForPosting Then
                            BatchCanBePostedOnlyIfAvailableIssue.Assert(True, Me)
                            Exit Property
                        Else
                            If Me.BatchType() <> Enumerations.AccountingInfo.BatchType.Adjustment AndAlso Me.BatchType() <> Enumerations.AccountingInfo.BatchType.Refund AndAlso Me.Details.Count = 0 Then
                                NoBatchDetailsAvailableForPostingIssue.Assert(True, Me)
                                Exit Property
                            End If

                            If Me.BatchType = Enumerations.AccountingInfo.BatchType.Deferred_posting OrElse Me.BatchType = Enumerations.AccountingInfo.BatchType.Rapid_Deferred OrElse Me.BatchType = Enumerations.AccountingInfo.BatchType.LockBox Then
                                If Not Me.DoesBatchBalance Then
                                    If _boolAmountMatch Then
                                        BatchToBePostedHasUnequalAmountsIssue.Assert(True, Me)
                                        _boolAmountMatch = False
                                        Exit Property
                                    ElseIf _boolCountMatch Then
                                        BatchToBePostedHasUnequalCountsIssue.Assert(True, Me)
                                        _boolCountMatch = False
                                        Exit Property
                                    End If
                                End If
                            End If
                            If Me.TotalPendingReceipts > 0 Then
                                PendingReceiptsExistForBatch.Assert(True, Me)
                                Exit Property
                            End If

                            If Me.TotalUnprocessedAsyncReceipts > 0 Then
                                UnprocessedReceiptsExistinDetailAsync.Assert(True, Me)
                                Exit Property

                            End If

                            ' PostDate is read-only both in the schema and on the object. Both
                            ' locks are lifted to stamp today's server date, then restored to
                            ' True.
                            Me.Schema().Item("PostDate").IsReadOnly.OnUpdate = False
                            Me.ReadOnly("PostDate") = False

                            Me.PostDate = App.ServerDateTime.Date

                            Me.ReadOnly("PostDate") = True
                            Me.Schema().Item("PostDate").IsReadOnly.OnUpdate = True

                        End If
                End Select

                ' The editing operator is blanked only once the checks above have passed. Opening
                ' a batch has already set it to the current user.
                If oBatchStatus <> Enumerations.AccountingInfo.BatchStatus.Editing Then
                    Me.SetCurrentEditingOperator(True)
                End If

                ' Written only after all checks pass. Notifications are switched off while the
                ' header and detail locks are recomputed for the new status.
                MyBase.BatchStatusCode = Value
                Me.DisableNotifyPropertyChange = True
                Me.SetBatchReadOnlyProperties()
                Me.SetBatchDetailsReadOnlyProperties()
                Me.DisableNotifyPropertyChange = False
            End Set
        End Property

        'TFS Bug Fix :1228; user have to specify if the batch balances

        Public Overrides Property CCSettledFlag As Boolean
            Get
                Return MyBase.CCSettledFlag
            End Get
            Set(value As Boolean)
                MyBase.CCSettledFlag = value
            End Set
        End Property

        ''' <summary>
        ''' Deferred, rapid-deferred and lockbox batches balance when every detail's control amount
        ''' equals its calculated amount and its control count equals its calculated count. The loop
        ''' stops at the first mismatch and records which comparison failed. A deferred batch with
        ''' no details balances.
        ''' </summary>
        Public Overrides ReadOnly Property DoesBatchBalance As Boolean
            Get
                _boolAmountMatch = False
                _boolCountMatch = False
                Dim boolRetVal As Boolean = True
                If Me.BatchType = Enumerations.AccountingInfo.BatchType.Deferred_posting OrElse Me.BatchType = Enumerations.AccountingInfo.BatchType.Rapid_Deferred OrElse Me.BatchType = Enumerations.AccountingInfo.BatchType.LockBox Then
                    For Each oARBatchDetail As IARBatchDetail In MyBase.Details
                        With oARBatchDetail
                            'Amounts Must be checked first as counts may balance but not Amounts
                            If .ActualControlAmount <> .ActualCalculatedAmount Then
                                _boolAmountMatch = True
                                boolRetVal = False
                                Exit For
                            ElseIf .ControlCount <> .CalculatedCount Then
                                _boolCountMatch = True
                                boolRetVal = False
                                Exit For
                            End If
                        End With
                    Next
                ElseIf Me.BatchType = Enumerations.AccountingInfo.BatchType.Direct_posting OrElse Me.BatchType = Enumerations.AccountingInfo.BatchType.Rapid_Direct Then
                    ' Direct and rapid-direct batches have nothing to compare and always balance.
                    ' Every other type, including EFT, eCommerce, ADJUSTMENT, REFUND and
                    ' Undefined, returns False.
                    boolRetVal = True
                Else
                    boolRetVal = False
                End If

                Return boolRetVal

            End Get
        End Property

        ''' <summary>
        ''' Each Total* property re-sums the details on every read; nothing is cached.
        ''' </summary>
        Public Overrides ReadOnly Property TotalActualControlAmount As Decimal
            Get
                Return GetTotalFromBatchDetails("ActualControlAmount")
            End Get
        End Property
        ''' <summary>
        ''' Summed as Decimal and narrowed to Long on return.
        ''' </summary>
        Public Overrides ReadOnly Property TotalControlCount As Long
            Get
                Return GetTotalFromBatchDetails("ControlCount")
            End Get
        End Property
        Public Overrides ReadOnly Property TotalCalculatedCount As Long
            Get
                Return GetTotalFromBatchDetails("CalculatedCount")
            End Get
        End Property
        Public Overrides ReadOnly Property TotalActualDeferredAmount As Decimal
            Get
                Return GetTotalFromBatchDetails("ActualDeferredAmount")
            End Get
        End Property
        Public Overrides ReadOnly Property TotalBaseCalculatedAmount As Decimal
            Get
                Return GetTotalFromBatchDetails("BaseCalculatedAmount")
            End Get
        End Property
        Public Overrides ReadOnly Property TotalBaseControlAmount As Decimal
            Get
                Return GetTotalFromBatchDetails("BaseControlAmount")
            End Get
        End Property
        Public Overrides ReadOnly Property TotalBaseDeferredAmount As Decimal
            Get
                Return GetTotalFromBatchDetails("BaseDeferredAmount")
            End Get
        End Property
        Public Overrides ReadOnly Property TotalBaseDifferenceAmount As Decimal
            Get
                Return GetTotalFromBatchDetails("BaseDifferenceAmount")
            End Get
        End Property
        Public Overrides ReadOnly Property TotalDifferenceCount As Long
            Get
                Return GetTotalFromBatchDetails("DifferenceCount")
            End Get
        End Property

        ''' <summary>
        ''' True only when the stored status is EDITING and the registry entry for this organization
        ''' and unit names this batch. The registry holds one open batch per organization-unit pair,
        ''' so a different open batch makes this False.
        ''' </summary>
        Public Overrides ReadOnly Property IsBatchOpenedInCurrentInstanceForUser As Boolean
            Get
                If Utilities.StringsEqual(MyBase.BatchStatusCodeString, "EDITING") AndAlso [Global].FinancialBatches.Exists(Me.BusinessContext.OrgId, Me.BusinessContext.OrgUnitId) AndAlso Utilities.StringsEqual([Global].FinancialBatches(Me.BusinessContext.OrgId, Me.BusinessContext.OrgUnitId).BatchId, Me.Batch) Then
                    Return True
                Else
                    Return False
                End If
            End Get
        End Property

        ''' <summary>
        ''' Decided by PostDate being set, not by the status code; the status setter stamps PostDate
        ''' when posting.
        ''' </summary>
        Public Overrides ReadOnly Property IsBatchPosted As Boolean
            Get
                If MyBase.PostDate <> Date.MinValue Then
                    Return True
                Else
                    Return False
                End If
            End Get
        End Property

        ''' <summary>
        ''' Compares the raw stored status code with CLOSED.
        ''' </summary>
        Public Overrides ReadOnly Property IsBatchClosed As Boolean
            Get
                If Utilities.StringsEqual(MyBase.BatchStatusCodeString, "CLOSED") Then
                    Return True
                End If
                Return False
            End Get
        End Property

        ''' <summary>
        ''' Broader than the direct/rapid-direct test used for control fields: EFT and ECOMMERCE
        ''' also count as direct here.
        ''' </summary>
        Public Overrides ReadOnly Property IsDirectPostingBatch As Boolean
            Get
                If Utilities.StringsEqual(MyBase.BatchTypeCodeString, "DIRECT_POSTING") OrElse Utilities.StringsEqual(MyBase.BatchTypeCodeString, "RAPID_DIRECT") OrElse Utilities.StringsEqual(MyBase.BatchTypeCodeString, "EFT") OrElse Utilities.StringsEqual(MyBase.BatchTypeCodeString, "ECOMMERCE") Then
                    Return True
                End If
                Return False
            End Get
        End Property

        Public Overrides ReadOnly Property TotalActualCalculatedAmount As Decimal
            Get
                Return GetTotalFromBatchDetails("ActualCalculatedAmount")
            End Get
        End Property

        ''' <summary>
        ''' LOCKBOX is not included here, although it is balanced and posted like the deferred
        ''' types.
        ''' </summary>
        Public Overrides ReadOnly Property IsDeferredPostingBatch As Boolean
            Get
                If Utilities.StringsEqual(MyBase.BatchTypeCodeString, "DEFERRED_POSTING") OrElse Utilities.StringsEqual(MyBase.BatchTypeCodeString, "RAPID_DEFERRED") Then
                    Return True
                End If
                Return False
            End Get
        End Property

        ''' <summary>
        ''' Control total minus calculated total. For example, 250.00 control and 240.00 calculated
        ''' give 10.00; the result is negative when the calculated total is larger.
        ''' </summary>
        Public Overrides ReadOnly Property TotalActualAmountDifference As Decimal
            Get
                Return TotalActualControlAmount - TotalActualCalculatedAmount
            End Get
        End Property

        ''' <summary>
        ''' Base calculated total minus base deferred total. For example, 500 calculated and 120
        ''' deferred give 380.
        ''' </summary>
        Public Overrides ReadOnly Property TotalDepositAmount As Decimal
            Get
                Return TotalBaseCalculatedAmount - TotalBaseDeferredAmount
            End Get
        End Property

        ''' <summary>
        ''' Counts batch receipts whose status code is "P"; posting is refused while any remain.
        ''' </summary>
        Public Overrides ReadOnly Property TotalPendingReceipts() As Long
            Get
                Dim oCol As IBusinessObject()
                oCol = (From oARBatchReceipt As IARReceipt In Me.BatchReceipts Where Utilities.StringsEqual(oARBatchReceipt.ReceiptStatusCodeString, "P") Select oARBatchReceipt).ToArray()
                If Not oCol Is Nothing Then
                    Return CType(oCol, IBusinessObject()).Length
                Else
                    Return 0
                End If
            End Get
        End Property
        ''' <summary>
        ''' Queries the database on every read, with a summary fill of the order async-detail view.
        ''' The fill is filtered to this organization, unit and batch, with
        ''' ProcessedToProductionFlag "N".
        ''' </summary>
        Public Overrides ReadOnly Property TotalUnprocessedAsyncReceipts() As Long
            Get
                Dim colSearchOptions As New System.Collections.Specialized.ListDictionary
                Dim oCol As IOrderMasterAsyncDetailsViewList = Me.GetCollection(NamespaceEnum.OrderInfo, "OrderMasterAsyncDetailsViewList")
                oCol.FillMode = CollectionFillModeEnum.Summary
                With oCol
                    .Filter.Add("OrganizationId", Me.BusinessContext.OrgId)
                    .Filter.Add("OrganizationUnitId", Me.BusinessContext.OrgUnitId)
                    .Filter.Add("Batch", Me.Batch)
                    .Filter.Add("ProcessedToProductionFlag", "N")
                    .Fill()
                End With

                If Not oCol Is Nothing Then
                    Return oCol.Count
                Else
                    Return 0
                End If
            End Get
        End Property
        ''' <summary>
        ''' Locks are recomputed after each load, because they depend on the stored status, the type
        ''' and whether receipts exist.
        ''' </summary>
        Public Overrides Sub OnFillComplete()
            MyBase.OnFillComplete()
            Me.SetBatchReadOnlyProperties()
        End Sub

        ''' <summary>
        ''' Runs an exists query on FAR_RECEIPT for this organization, unit and batch. A failed
        ''' query returns False, which leaves batch type and date editable.
        ''' </summary>
        Private Function IsReceiptsExists() As Boolean
            Dim blnResult As Boolean
            Dim eReq As New ExistsRequest("FAR_RECEIPT")
            With eReq
                .Tables.Add("FAR_RECEIPT")
                .QueryParameters.Add("FAR_RECEIPT", "ORG_ID", "ORG_ID", Me.OrganizationId)
                .QueryParameters.Add("FAR_RECEIPT", "ORG_UNIT_ID", "ORG_UNIT_ID", Me.OrganizationUnitId)
                .QueryParameters.Add("FAR_RECEIPT", "BATCH", "BATCH", Me.Batch)
            End With
            Dim qResult = App.Execute(eReq)
            If qResult.Success Then
                blnResult = (qResult.DataSet.Tables(0).Rows.Count > 0)
            End If
            Return blnResult
        End Function

        ''' <summary>
        ''' Posted and Editing batches lock every header field. Otherwise, comments, editing
        ''' operator, user group and PosFlag are editable, and the POS fields follow PosFlag. Type,
        ''' date and settled flag are locked once receipts exist.
        ''' </summary>
        Private Sub SetBatchReadOnlyProperties()
            Me.DisableNotifyPropertyChange = True

            If Me.BatchStatus = Enumerations.AccountingInfo.BatchStatus.Posted OrElse Me.BatchStatus = Enumerations.AccountingInfo.BatchStatus.Editing Then
                Me.ReadOnly("Batch") = True
                Me.ReadOnly("BatchDate") = True
                Me.ReadOnly("BatchTypeCode") = True
                Me.ReadOnly("CCSettledFlag") = True
                Me.ReadOnly("Comments") = True
                Me.ReadOnly("EditingOperator") = True
                Me.ReadOnly("EditingUserGroup") = True
                Me.ReadOnly("PosCountryCode") = True
                Me.ReadOnly("PosFlag") = True
                Me.ReadOnly("PosPostalCode") = True
                Me.ReadOnly("PosState") = True
                Me.ReadOnly("PosCounty") = True
                Me.ReadOnly("PosCity") = True
                Me.ReadOnly("PostDate") = True
                Me.ReadOnly("PosWarehouseID") = True
            Else
                Me.ReadOnly("EditingOperator") = False
                Me.ReadOnly("EditingUserGroup") = False
                Me.ReadOnly("PosFlag") = False
                Me.ReadOnly("Comments") = False
                Me.ReadOnly("PosCountryCode") = Not Me.PosFlag
                Me.ReadOnly("PosState") = Not Me.PosFlag
                Me.ReadOnly("PosCounty") = Not Me.PosFlag
                Me.ReadOnly("PosCity") = Not Me.PosFlag
                Me.ReadOnly("PosPostalCode") = Not Me.PosFlag
                Me.ReadOnly("PosWarehouseID") = Not Me.PosFlag

                ' This runs a database query every time the locks are refreshed.
                If IsReceiptsExists() Then
                    'Relaxing the used cannot change the batch type or batch date in an available ,marked for posting, ,editing batch which contains Receipts
                    Me.ReadOnly("BatchTypeCode") = True
                    Me.ReadOnly("BatchDate") = True
                    MyBase.ReadOnly("CCSettledFlag") = True
                Else
                    Me.ReadOnly("BatchTypeCode") = False
                    Me.ReadOnly("BatchDate") = False
                    ' With no receipts, CCSettledFlag is locked only for LOCKBOX, matching
                    ' SetSettledCreditCardFlag.
                    Me.ReadOnly("CCSettledFlag") = Utilities.StringsEqual(Me.BatchTypeCodeString, "LOCKBOX")
                End If


            End If
            ' On return, notifications are enabled whatever the caller had set.
            Me.DisableNotifyPropertyChange = False
        End Sub

        ''' <summary>
        ''' Sets each detail's locks from the batch type and status.
        ''' </summary>
        Private Sub SetBatchDetailsReadOnlyProperties()
            Dim blnValueControlRequired As Boolean

            ' Notifications are switched on at both start and end, regardless of the caller's
            ' setting.
            Me.DisableNotifyPropertyChange = False

            ' This branch covers direct or rapid-direct types and any batch that is posted, open
            ' for editing or closed, and it always locks the control fields. Posted, editing and
            ' closed batches also lock account, currency and rate. A direct batch in any other
            ' status keeps account and rate editable, subject to the currency rules.
            If Me.BatchType = Enumerations.AccountingInfo.BatchType.Direct_posting OrElse Me.BatchType = Enumerations.AccountingInfo.BatchType.Rapid_Direct OrElse Me.BatchStatus = Enumerations.AccountingInfo.BatchStatus.Posted OrElse Me.BatchStatus = Enumerations.AccountingInfo.BatchStatus.Editing OrElse Me.BatchStatus = Enumerations.AccountingInfo.BatchStatus.Closed Then
                For Each oARBatchDetail As IARBatchDetail In MyBase.Details
                    oARBatchDetail.ReadOnly("ControlCount") = True
                    oARBatchDetail.ReadOnly("ActualControlAmount") = True
                    If Me.BatchStatus = Enumerations.AccountingInfo.BatchStatus.Posted OrElse Me.BatchStatus = Enumerations.AccountingInfo.BatchStatus.Editing OrElse Me.BatchStatus = Enumerations.AccountingInfo.BatchStatus.Closed Then
                        oARBatchDetail.ReadOnly("DebitAccount") = True
                        oARBatchDetail.ReadOnly("CurrencyCode") = True
                        oARBatchDetail.ReadOnly("Xrate") = True
                    Else
                        oARBatchDetail.ReadOnly("DebitAccount") = False
                        oARBatchDetail.ReadOnly("Xrate") = False
                        SetCurrencyCodeAndXrateReadonly(oARBatchDetail.ReceiptTypeCodeString, oARBatchDetail)
                    End If
                Next oARBatchDetail
                ' Skips the per-type loop below.
                Return

            End If

            ' Remaining case: a non-direct batch that is Available or MarkedForPosting. Control
            ' fields are editable except for ADJUSTMENT and REFUND, and the debit account stays
            ' editable.
            For Each oARBatchDetail As IARBatchDetail In MyBase.Details

                If Me.BatchType = Enumerations.AccountingInfo.BatchType.Adjustment OrElse Me.BatchType = Enumerations.AccountingInfo.BatchType.Refund Then
                    blnValueControlRequired = False
                Else
                    blnValueControlRequired = True
                End If

                oARBatchDetail.ReadOnly("ControlCount") = Not blnValueControlRequired
                oARBatchDetail.ReadOnly("ActualControlAmount") = Not blnValueControlRequired
                oARBatchDetail.ReadOnly("DebitAccount") = False '#7110: Allow the user to override the GL account so need to have the field editable. 
                SetCurrencyCodeAndXrateReadonly(oARBatchDetail.ReceiptTypeCodeString, oARBatchDetail)
            Next
            Me.DisableNotifyPropertyChange = False
        End Sub

        ''' <summary>
        ''' Does nothing for a detail without a receipt type. Currency is locked when the detail's
        ''' receipt type is a credit-card type in AllReceiptTypes. The rate is editable only while
        ''' CalculatedCount is 0 and the currency differs from the base currency. For example, a
        ''' foreign-currency line with count 0 stays editable, and the same line with count 2 is
        ''' locked.
        ''' </summary>
        Private Sub SetCurrencyCodeAndXrateReadonly(ByVal strReceiptTypeCode As String, ByVal oBatchDetail As IARBatchDetail)
            If Not String.IsNullOrEmpty(strReceiptTypeCode) Then
                Dim lsGel = (From oReceiptType As IARReceiptType In AllReceiptTypes Where oReceiptType.CreditCardReceiptFlag = True AndAlso Utilities.StringsEqual(oReceiptType.ReceiptTypeCode, oBatchDetail.ReceiptTypeCodeString) Select oReceiptType).ToList()

                If Not lsGel Is Nothing AndAlso lsGel.Count > 0 Then
                    oBatchDetail.ReadOnly("CurrencyCode") = True
                Else
                    oBatchDetail.ReadOnly("CurrencyCode") = False
                End If

                ' Make X-Rate read only if changed default batch date caused exchange rate removed otherwise leave the X-Rate editable till a 
                ' batch line gets saved on file which causes the X-Rate to be read only. ss4448 allow the user to override the currency exchange rate at the dtl level

                If oBatchDetail.CalculatedCount = 0 AndAlso Not oBatchDetail.CurrencyCodeString = BaseCurrency Then
                    oBatchDetail.ReadOnly("Xrate") = False
                Else
                    oBatchDetail.ReadOnly("Xrate") = True
                End If

            End If

        End Sub
        ''' <summary>
        ''' Created on first read for the business context's organization and unit, seeded with one
        ''' master built from this batch. Both that creation and the setter copy AddModOperatorAlias
        ''' onto the collection.
        ''' </summary>
        Public Overrides Property SpeedDonationEntryMasters() As ISpeedDonationEntryMasters
            Get
                If _SpeedDonationEntryMasters Is Nothing Then
                    _SpeedDonationEntryMasters = New FundRaisingInfo.SpeedDonationEntryMasters(Me.BusinessContext.OrgId, Me.BusinessContext.OrgUnitId)
                    _SpeedDonationEntryMasters.Add(New FundRaisingInfo.SpeedDonationEntryMaster(Me))
                    _SpeedDonationEntryMasters.AddModOperatorAlias = Me.AddModOperatorAlias
                End If
                Return _SpeedDonationEntryMasters
            End Get
            Set(ByVal value As ISpeedDonationEntryMasters)
                _SpeedDonationEntryMasters = value
                _SpeedDonationEntryMasters.AddModOperatorAlias = Me.AddModOperatorAlias
            End Set
        End Property

        ''' <summary>
        ''' Backing field for SpeedDonationEntryMasters; CreateRapidDonationReceipt returns it
        ''' directly.
        ''' </summary>
        Private _SpeedDonationEntryMasters As ISpeedDonationEntryMasters = Nothing
        ''' <summary>
        ''' The permission is computed once per instance; later permission changes are not seen by
        ''' this object.
        ''' </summary>
        Private _HasPermissionToOpenAndCloseBatch As Boolean
        Private _PermissionRetrieved As Boolean
        Public Overrides ReadOnly Property HasPermissionToOpenAndCloseBatch As Boolean
            Get
                If Not _PermissionRetrieved Then
                    ' Either the FAR001 application EDIT permission or the EDITBATCH access point
                    ' is enough.
                    _HasPermissionToOpenAndCloseBatch = ([Global].Personas(Me.BusinessContext.OrgId, Me.BusinessContext.OrgUnitId).HasApplicationPermission("FAR001", "EDIT") OrElse [Global].Personas(Me.BusinessContext.OrgId, Me.BusinessContext.OrgUnitId).HasAccesspointPermission("EDITBATCH"))
                    _PermissionRetrieved = True
                End If
                Return _HasPermissionToOpenAndCloseBatch
            End Get
        End Property
        ''' <summary>
        ''' Cached receipt-type list, cleared by the BatchTypeCode setter when the type changes.
        ''' </summary>
        Private _ReceiptTypeCodeList As ICodeList
        Public Overrides ReadOnly Property ReceiptTypeCodeList As CALNENIX.API.Core.ICodeList
            Get
                ' A non-empty cached list is returned as it is. An empty one is queried again on
                ' every read and filled in place.
                If Not _ReceiptTypeCodeList Is Nothing AndAlso _ReceiptTypeCodeList.Count > 0 Then
                    Return _ReceiptTypeCodeList
                End If

                If _ReceiptTypeCodeList Is Nothing Then
                    _ReceiptTypeCodeList = New CodeList()
                End If
                Dim oSelectRequest As ISelectRequest = New SelectRequest("oSelectRequest")

                ' Selects distinct receipt types, sorted by display order, then description, then
                ' code.
                oSelectRequest.Tables.Add("FAR_RECEIPT_TYPE", "FAR_RECEIPT_TYPE")
                oSelectRequest.Tables("FAR_RECEIPT_TYPE", "FAR_RECEIPT_TYPE").ResultColumns.Add("RECEIPT_TYPE_CODE", "Code")
                oSelectRequest.Tables("FAR_RECEIPT_TYPE", "FAR_RECEIPT_TYPE").ResultColumns.Add("DESCR", "Description")
                oSelectRequest.Tables("FAR_RECEIPT_TYPE", "FAR_RECEIPT_TYPE").ResultColumns.Add("DISPLAY_ORDER", "DisplayOrder")
                oSelectRequest.OrderByColumns.Add("FAR_RECEIPT_TYPE", "DISPLAY_ORDER", True)
                oSelectRequest.OrderByColumns.Add("FAR_RECEIPT_TYPE", "DESCR", True)
                oSelectRequest.OrderByColumns.Add("FAR_RECEIPT_TYPE", "RECEIPT_TYPE_CODE", True)
                oSelectRequest.Distinct = True

                oSelectRequest.Parameters.Add(New ParameterItem("FAR_RECEIPT_TYPE", "ORG_ID", "ORG_ID", Me.BusinessContext.OrgId))
                oSelectRequest.Parameters.Add(New ParameterItem("FAR_RECEIPT_TYPE", "ORG_UNIT_ID", "ORG_UNIT_ID", Me.BusinessContext.OrgUnitId))
                oSelectRequest.Parameters.Add(New ParameterItem("FAR_RECEIPT_TYPE", "ACTIVE_FLAG", "ACTIVE_FLAG", "Y", ParameterDirection.Input, QueryOperatorType.Equal))
                ' With a batch type set, ECOMMERCE batches exclude PERSONIFY types and all others
                ' exclude WEB types. With no type, no availability filter applies.
                If Not Utilities.StringsEqual(Me.BatchTypeCodeString, "") Then
                    If Utilities.StringsEqual(Me.BatchTypeCodeString, "ECOMMERCE") Then
                        oSelectRequest.Parameters.Add(New ParameterItem("FAR_RECEIPT_TYPE", "AVAILABILITY_CODE", "AVAILABILITY_CODE", "PERSONIFY", ParameterDirection.Input, QueryOperatorType.NotEqual))
                    Else
                        oSelectRequest.Parameters.Add(New ParameterItem("FAR_RECEIPT_TYPE", "AVAILABILITY_CODE", "AVAILABILITY_CODE", "WEB", ParameterDirection.Input, QueryOperatorType.NotEqual))
                    End If
                End If
                Dim objResult As IQueryResult

                objResult = App.Execute(oSelectRequest)

                ' Rows are added only when the first row has a non-empty code; column 0 is the
                ' code and column 1 the description.
                If objResult.Success AndAlso objResult.DataSet.Tables(0).Rows.Count > 0 AndAlso objResult.DataSet.Tables(0).Rows(0)(0).ToString.Length > 0 Then
                    For Each currentRow As DataRow In objResult.DataSet.Tables(0).Rows
                        _ReceiptTypeCodeList.Add(currentRow(0).ToString(), currentRow(1).ToString())
                    Next
                End If
                Return _ReceiptTypeCodeList
            End Get
        End Property

        ''' <summary>
        ''' Runs the base validation, drops issues raised by earlier transitions and edit attempts,
        ''' then checks detail presence, the GL close date, batch ownership, POS fields and detail
        ''' control values.
        ''' </summary>
        Public Overrides Sub Validate()

            MyBase.Validate()

            If Me.ValidationIssues.Count > 0 Then
                ' Walked backward so removals do not shift items not yet visited. The matched
                ' issue types are removed on every validation, so they last only until the next
                ' Validate.
                For n As Int16 = Me.ValidationIssues.Count - 1 To 0 Step -1
                    If TypeOf Me.ValidationIssues.Item(n) Is BatchToBePostedHasUnequalCountsIssue Then
                        Me.ValidationIssues.Remove(Me.ValidationIssues.Item(n).Key)
                    ElseIf TypeOf Me.ValidationIssues.Item(n) Is BatchToBePostedHasUnequalAmountsIssue Then
                        Me.ValidationIssues.Remove(Me.ValidationIssues.Item(n).Key)
                    ElseIf TypeOf Me.ValidationIssues.Item(n) Is CannotAccessCurrentBatchIssue Then
                        Me.ValidationIssues.Remove(Me.ValidationIssues.Item(n).Key)
                    ElseIf TypeOf Me.ValidationIssues.Item(n) Is DeleteOfBatchDetailNotAllowedIssue Then
                        Me.ValidationIssues.Remove(Me.ValidationIssues.Item(n).Key)
                    ElseIf TypeOf Me.ValidationIssues.Item(n) Is BatchCanMarkedForPostingOnlyIfAvailableIssue Then
                        Me.ValidationIssues.Remove(Me.ValidationIssues.Item(n).Key)
                    ElseIf TypeOf Me.ValidationIssues.Item(n) Is CannotChangeControlCount Then
                        Me.ValidationIssues.Remove(Me.ValidationIssues.Item(n).Key)
                    ElseIf TypeOf Me.ValidationIssues.Item(n) Is CannotChangeBaseControlAmount Then
                        Me.ValidationIssues.Remove(Me.ValidationIssues.Item(n).Key)
                    ElseIf TypeOf Me.ValidationIssues.Item(n) Is CanNotOpenEFTBatchIssue Then
                        Me.ValidationIssues.Remove(Me.ValidationIssues.Item(n).Key)
                    End If
                Next
            End If

            ' ADJUSTMENT and REFUND batches must have no details; every other type, including
            ' Undefined, needs at least one.
            BatchDetailsShouldNotBeDefinedIssue.Assert((Me.BatchType() = Enumerations.AccountingInfo.BatchType.Adjustment OrElse Me.BatchType() = Enumerations.AccountingInfo.BatchType.Refund) AndAlso Me.Details.Count > 0, Me)

            AtLeastOneBatchDetailNeedToBeDefinedIssue.Assert(Me.BatchType() <> Enumerations.AccountingInfo.BatchType.Adjustment AndAlso Me.BatchType() <> Enumerations.AccountingInfo.BatchType.Refund AndAlso Me.Details.Count = 0, Me)

            BatchDateShouldBeAfterGLCloseDateIssue.Assert(Me.BatchDate, Me)

            ' A batch must name an editing operator or a user group; CanAccessCurrentBatch grants
            ' nothing when both are empty.
            BatchEditingUserAndUserGroupAreBothNull.Assert(Me.EditingOperatorString.Length = 0 AndAlso Me.EditingUserGroupString.Length = 0, Me)

            ' With PosFlag on, country, state, warehouse and city are required, and county only
            ' when the country is USA. With PosFlag off nothing is checked.
            If Utilities.StringsEqual(Me.PosCountryCodeString, "USA") Then
                POSFieldsAreEmptyIssue.Assert(Me.PosFlag AndAlso (Me.PosCountryCodeString.Length = 0 OrElse Me.PosState.Length = 0 OrElse Me.PosWarehouseIDString.Length = 0 OrElse Me.PosCounty.Length = 0 OrElse Me.PosCity.Length = 0), Me)
            Else
                POSFieldsAreEmptyIssue.Assert(Me.PosFlag AndAlso (Me.PosCountryCodeString.Length = 0 OrElse Me.PosState.Length = 0 OrElse Me.PosWarehouseIDString.Length = 0 OrElse Me.PosCity.Length = 0), Me)
            End If


            ' For deferred, lockbox and rapid-deferred batches, each detail's control count and
            ' amount must both be zero or both be non-zero. For example, count 3 with amount 0 is
            ' flagged, while count 3 with amount 150.00 passes.
            For Each oARBatchDetail As IARBatchDetail In Me.Details

                Select Case Me.BatchType
                    Case Enumerations.AccountingInfo.BatchType.Deferred_posting, Enumerations.AccountingInfo.BatchType.LockBox, Enumerations.AccountingInfo.BatchType.Rapid_Deferred
                        With oARBatchDetail
                            BatchDetailControlCountsNoProperIssue.Assert((.ControlCount = 0 AndAlso .ActualControlAmount <> 0) OrElse (.ControlCount <> 0 AndAlso .ActualControlAmount = 0), oARBatchDetail)
                        End With
                End Select

            Next

        End Sub

        ''' <summary>
        ''' Fills a new batch with its starting type, status, date, operator and POS setting, then
        ''' generates its ID.
        ''' </summary>
        Public Overrides Sub SetDefaults()
            MyBase.SetDefaults()

            With Me
                Dim appValue = CachedApplicationData.ApplicationDataCache.ApplicationType("FAR", "BATCH_TYPE")
                ' If the FAR BATCH_TYPE application setting has no primary code, DEFERRED_POSTING
                ' is used.
                If appValue.PrimaryCode IsNot DBNull.Value Then
                    .BatchTypeCode = .BatchTypeCode.List(appValue.PrimaryCode).ToCodeObject()
                Else
                    .BatchTypeCode = .BatchTypeCode.List("DEFERRED_POSTING").ToCodeObject()
                End If
                ' Accepted without checks because the object is still new.
                .BatchStatusCode = .BatchStatusCode.List("AVAILABLE").ToCodeObject()
                .BatchDate = App.ServerDateTime.Date
                .EditingOperator = .EditingOperator.List(App.Context.UserId).ToCodeObject
                .PosFlag = False
                ' The ID is assigned after the type, so the BatchTypeCode setter above creates
                ' default details only if Batch was already non-empty at that point.
                .Batch() = Me.GetNextDefaultBatchID()

            End With
            ' The status is also written straight into the source row.
            Me.SourceRow("BATCH_STATUS_CODE") = "AVAILABLE"

        End Sub

        ''' <summary>
        ''' Checks EDITBATCH access, requests EDITING through the status setter, and saves only if
        ''' the setter accepted the change. If the save fails, the registry entry added by the
        ''' setter is cleared when it still names this batch. Returns False when access is denied,
        ''' the change is refused or the save fails.
        ''' </summary>
        Public Overrides Function OpenBatchForEdit() As Boolean

            If Not Me.CanAccessCurrentBatch("EDITBATCH") Then
                CannotAccessCurrentBatchIssue.Assert(True, Me, "")
                Return False
            End If

            Me.BatchStatusCode = Me.BatchStatusCode.List("EDITING").ToCodeObject

            Dim status As Boolean

            If Me.BatchStatus = Enumerations.AccountingInfo.BatchStatus.Editing Then
                status = Me.Container.Save()
                If Not status Then
                    If [Global].FinancialBatches.Exists(Me.BusinessContext.OrgId, Me.BusinessContext.OrgUnitId) AndAlso _
                       Utilities.StringsEqual([Global].FinancialBatches(Me.BusinessContext.OrgId, Me.BusinessContext.OrgUnitId).BatchId, Me.Batch) Then
                        [Global].FinancialBatches.Clear(Me.BusinessContext.OrgId, Me.BusinessContext.OrgUnitId)
                    End If
                End If
            Else
                status = False
            End If

            Return status

        End Function

        ''' <summary>
        ''' Requests AVAILABLE, clears the registry entry if it names this batch, and saves. A batch
        ''' that is already Available also passes, because the setter then does nothing, so it is
        ''' still saved.
        ''' </summary>
        Public Overrides Function CloseBatchForEdit() As Boolean

            If Not Me.CanAccessCurrentBatch("EDITBATCH") Then
                CannotAccessCurrentBatchIssue.Assert(True, Me, "")
                Return False
            End If

            Me.BatchStatusCode = Me.BatchStatusCode.List("AVAILABLE").ToCodeObject

            If Me.BatchStatus = Enumerations.AccountingInfo.BatchStatus.Available Then

                If [Global].FinancialBatches.Exists(Me.BusinessContext.OrgId, Me.BusinessContext.OrgUnitId) AndAlso _
                   Utilities.StringsEqual([Global].FinancialBatches(Me.BusinessContext.OrgId, Me.BusinessContext.OrgUnitId).BatchId, Me.Batch) Then
                    [Global].FinancialBatches.Clear(Me.BusinessContext.OrgId, Me.BusinessContext.OrgUnitId)
                End If

                Return Me.Container.Save()
            Else
                Return False
            End If

        End Function

        ''' <summary>
        ''' Same steps as CloseBatchForEdit, but gated by HasPermissionToMakeBatchAvailable. A user
        ''' other than the editing operator can therefore release the batch with the right access
        ''' point.
        ''' </summary>
        Public Overrides Function MakeBatchAvailable() As Boolean

            If Not Me.HasPermissionToMakeBatchAvailable() Then
                CannotAccessCurrentBatchIssue.Assert(True, Me, "")
                Return False
            End If

            Me.BatchStatusCode = Me.BatchStatusCode.List("AVAILABLE").ToCodeObject

            If Me.BatchStatus = Enumerations.AccountingInfo.BatchStatus.Available Then

                If [Global].FinancialBatches.Exists(Me.BusinessContext.OrgId, Me.BusinessContext.OrgUnitId) AndAlso _
                   Utilities.StringsEqual([Global].FinancialBatches(Me.BusinessContext.OrgId, Me.BusinessContext.OrgUnitId).BatchId, Me.Batch) Then

                    [Global].FinancialBatches.Clear(Me.BusinessContext.OrgId, Me.BusinessContext.OrgUnitId)
                End If

                Return Me.Container.Save()
            Else
                Return False
            End If

        End Function

        ''' <summary>
        ''' Adds a master built from this batch. On the first call the getter has already seeded
        ''' one, so the collection then holds two.
        ''' </summary>
        Public Overrides Function CreateRapidDonationReceipt() As ISpeedDonationEntryMasters
            Me.SpeedDonationEntryMasters.Add(New FundRaisingInfo.SpeedDonationEntryMaster(Me))
            Return _SpeedDonationEntryMasters
        End Function


        ''' <summary>
        ''' Closes a different batch of this organization and unit, found by ID. It is loaded into
        ''' its own collection, set to AVAILABLE, and that collection is saved. Access is checked
        ''' against this batch's operator and group, not the loaded one's.
        ''' </summary>
        Public Overrides Function CloseASpecificBatch(ByVal Batch As String) As Boolean

            If Not Me.CanAccessCurrentBatch("EDITBATCH") Then
                CannotAccessCurrentBatchIssue.Assert(True, Me, "")
                Return False
            End If

            Dim oCol As IARBatches = Me.GetCollection(NamespaceEnum.AccountingInfo, "ARBatches")
            oCol.Fill(Me.BusinessContext.OrgId, Me.BusinessContext.OrgUnitId, Batch)
            Dim oClosingBatch As IARBatch = oCol(0)

            oClosingBatch.BatchStatusCode = oClosingBatch.BatchStatusCode.List("AVAILABLE").ToCodeObject

            If oClosingBatch.BatchStatus = Enumerations.AccountingInfo.BatchStatus.Available Then
                If [Global].FinancialBatches.Exists(Me.BusinessContext.OrgId, Me.BusinessContext.OrgUnitId) AndAlso _
                    Utilities.StringsEqual([Global].FinancialBatches(Me.BusinessContext.OrgId, Me.BusinessContext.OrgUnitId).BatchId, oClosingBatch.Batch) Then
                    [Global].FinancialBatches.Clear(Me.BusinessContext.OrgId, Me.BusinessContext.OrgUnitId)
                End If
                Return CType(oCol, IBusinessObjectCollection).Save()
            Else
                Return False
            End If

        End Function

        ''' <summary>
        ''' Requests MARKED_FOR_POSTING and reports whether it was accepted. Nothing is saved, so
        ''' the caller must save.
        ''' </summary>
        Public Overrides Function MarkDeferredBatchForPosting() As Boolean

            If Not Me.CanAccessCurrentBatch("EDITBATCH") Then
                CannotAccessCurrentBatchIssue.Assert(True, Me, "")
                Return False
            End If

            Me.BatchStatusCode = Me.BatchStatusCode.List("MARKED_FOR_POSTING").ToCodeObject

            If Me.BatchStatus = Enumerations.AccountingInfo.BatchStatus.MarkedForPosting Then
                Return True
            Else
                Return False
            End If

        End Function

        ''' <summary>
        ''' Requests AVAILABLE, which the setter allows from MarkedForPosting; nothing is saved
        ''' here.
        ''' </summary>
        Public Overrides Function UnmarkDeferredBatchForPosting() As Boolean

            If Not Me.CanAccessCurrentBatch("EDITBATCH") Then
                CannotAccessCurrentBatchIssue.Assert(True, Me, "")
                Return False
            End If

            Me.BatchStatusCode = Me.BatchStatusCode.List("AVAILABLE").ToCodeObject

            If Me.BatchStatus = Enumerations.AccountingInfo.BatchStatus.Available Then
                Return True
            Else
                Return False
            End If

        End Function

        ''' <summary>
        ''' Requests POSTED and saves. The save's GetCommands adds the posting SQL for deferred,
        ''' rapid-deferred and lockbox batches.
        ''' </summary>
        Public Overrides Function PostBatch() As Boolean

            If Not Me.CanAccessCurrentBatch("POSTBATCH") Then
                CannotAccessCurrentBatchIssue.Assert(True, Me, "POSTBATCH")
                Return False
            End If

            Me.BatchStatusCode = Me.BatchStatusCode.List("POSTED").ToCodeObject

            If Me.BatchStatus = Enumerations.AccountingInfo.BatchStatus.Posted Then
                Return Me.Container.Save()
            Else
                Return False
            End If
        End Function

        ''' <summary>
        ''' Super users and the batch's current editing operator may always make it available;
        ''' anyone else needs the MAKE_BATCH_AVAILABLE access point.
        ''' </summary>
        Public Overrides Function HasPermissionToMakeBatchAvailable() As Boolean

            If Not [Global].Personas(Me.BusinessContext.OrgId, Me.BusinessContext.OrgUnitId).IsSuperUser Then
                If Not Utilities.StringsEqual(Me.CurrentEditingOperatorString, App.Context.UserId) Then
                    If Not Me.CheckPrevilegeForOperation("MAKE_BATCH_AVAILABLE") Then
                        Return False
                    End If
                End If
            End If

            Return True

        End Function

        ''' <summary>
        ''' Same rule for posting, using the POSTBATCH access point.
        ''' </summary>
        Public Overrides ReadOnly Property HasPermissionToPostBatch() As Boolean
            Get
                If Not [Global].Personas(Me.BusinessContext.OrgId, Me.BusinessContext.OrgUnitId).IsSuperUser Then
                    If Not Utilities.StringsEqual(Me.CurrentEditingOperatorString, App.Context.UserId) Then
                        If Not Me.CheckPrevilegeForOperation("POSTBATCH") Then
                            Return False
                        End If
                    End If
                End If

                Return True

            End Get
        End Property

        ''' <summary>
        ''' Super users always pass. POSTBATCH depends only on the access point, whoever holds the
        ''' batch; other privileges also depend on who the batch is assigned to.
        ''' </summary>
        Public Overrides Function CanAccessCurrentBatch(ByVal Privilege As String) As Boolean

            If [Global].Personas(Me.BusinessContext.OrgId, Me.BusinessContext.OrgUnitId).IsSuperUser Then
                Return True
            End If

            If Object.Equals(Privilege, "POSTBATCH") Then
                Return Me.CheckPrevilegeForOperation(Privilege)
            End If

            ' With only an operator set, it must be the current user, compared case-insensitively,
            ' who also holds the privilege. With only a group, the user needs membership plus the
            ' privilege. With both, the named operator needs only the privilege and anyone else
            ' needs membership plus the privilege. With neither, no branch matches and False is
            ' returned.
            If Me.EditingOperatorString.Length > 0 AndAlso Me.EditingUserGroupString.Length = 0 Then
                If Me.EditingOperatorString.ToUpper() <> App.Context.UserId.ToUpper() Then
                    Return False
                Else
                    Return Me.CheckPrevilegeForOperation(Privilege)
                End If
            ElseIf Me.EditingOperatorString.Length = 0 AndAlso Me.EditingUserGroupString.Length > 0 Then
                Return UserBelongToGroups() AndAlso Me.CheckPrevilegeForOperation(Privilege)
            ElseIf Me.EditingOperatorString.Length > 0 AndAlso Me.EditingUserGroupString.Length > 0 Then
                If Me.EditingOperatorString.ToUpper <> App.Context.UserId.ToUpper Then
                    Return UserBelongToGroups() AndAlso Me.CheckPrevilegeForOperation(Privilege)
                Else
                    Return Me.CheckPrevilegeForOperation(Privilege)
                End If
            End If
        End Function

        ''' <summary>
        ''' Loads the members of the batch's editing group, or reuses the cached list when its first
        ''' member's group still matches. The user is looked up by upper-cased ID.
        ''' </summary>
        Private Function UserBelongToGroups() As Boolean
            Dim oPersonaSecurityGroupMember As IPersonaSecurityGroupMembers
            If Not _PersonaSecurityGroupMembers Is Nothing AndAlso _PersonaSecurityGroupMembers(0).GroupId = Me.EditingUserGroupString Then
                oPersonaSecurityGroupMember = _PersonaSecurityGroupMembers
            Else
                oPersonaSecurityGroupMember = Me.GetCollection(NamespaceEnum.PersonaSecurityInfo, "PersonaSecurityGroupMembers")
                With oPersonaSecurityGroupMember
                    .FillMode = CollectionFillModeEnum.Summary
                    With CType(oPersonaSecurityGroupMember, IBusinessObjectCollection).Filter
                        .Add("OrganizationId", Me.BusinessContext.OrgId)
                        .Add("OrganizationUnitId", Me.BusinessContext.OrgUnitId)
                        .Add("GroupId", Me.EditingUserGroupString)
                    End With
                    CType(oPersonaSecurityGroupMember, IBusinessObjectCollection).Fill()
                End With
            End If

            ' Only a non-empty member list is cached.
            If CType(oPersonaSecurityGroupMember, IBusinessObjectCollection).Count > 0 Then
                _PersonaSecurityGroupMembers = oPersonaSecurityGroupMember
                If CType(oPersonaSecurityGroupMember, IBusinessObjectCollection).FindObject("UserId", App.Context.UserId.ToUpper) IsNot Nothing Then
                    Return True
                Else
                    Return False
                End If
            Else
                Return False
            End If
        End Function

        ''' <summary>
        ''' Only the access-point permission is checked.
        ''' </summary>
        Private Function CheckPrevilegeForOperation(ByVal Privilege As String) As Boolean

            If [Global].Personas(Me.BusinessContext.OrgId, Me.BusinessContext.OrgUnitId).HasAccesspointPermission(Privilege) Then
                Return True
            End If

            Return False

        End Function

        Private ReadOnly Property BaseCurrency() As String
            Get
                Return CachedApplicationData.ApplicationDataCache.ApplicationOrganization(Me.BusinessContext.OrgId).CurrencyCodeString
            End Get
        End Property


        ''' <summary>
        ''' Adds the posting requests only on the save that moves the batch into POSTED. The object
        ''' must be changed, its status must now be POSTED, and the original row value must differ,
        ''' so resaving a posted batch adds nothing.
        ''' </summary>
        Public Overrides Function GetCommands() As CALNENIX.Interfaces.IRequestSet

            Dim oRequestSet As CALNENIX.DataAccess.RequestSet = MyBase.GetCommands()

            If Me.ObjectState = BusinessObjectState.Changed _
                        AndAlso Me.BatchStatus = Enumerations.AccountingInfo.BatchStatus.Posted _
                        AndAlso (Me.BatchStatusCodeString.ToUpper <> Me.SourceRow("BATCH_STATUS_CODE", DataRowVersion.Original)) Then
                AddBatchPostingRequest(oRequestSet)
            End If

            Return oRequestSet

        End Function

        ''' <summary>
        ''' For lockbox batches, the status update is queued before the posting call. Direct,
        ''' rapid-direct, EFT and eCommerce batches get neither request.
        ''' </summary>
        Private Sub AddBatchPostingRequest(ByRef oRequestSet As CALNENIX.DataAccess.RequestSet)

            If Me.BatchStatus = Enumerations.AccountingInfo.BatchStatus.Posted AndAlso Me.BatchType = Enumerations.AccountingInfo.BatchType.LockBox Then
                Dim customUpdate = New SimpleRequest("Update Batch", Me.CommandToUpdateBatchStatus, Nothing)
                oRequestSet.Add(customUpdate)
            End If

            If Me.BatchStatus = Enumerations.AccountingInfo.BatchStatus.Posted Then
                If Me.BatchType = Enumerations.AccountingInfo.BatchType.Deferred_posting OrElse Me.BatchType = Enumerations.AccountingInfo.BatchType.Rapid_Deferred OrElse Me.BatchType = Enumerations.AccountingInfo.BatchType.LockBox Then
                    Dim simpleReqToPostABatch = New SimpleRequest("Post Receipt", Me.CommandForPostAccountingBatch, Nothing)
                    oRequestSet.Add(simpleReqToPostABatch)
                End If
            End If


        End Sub

        ''' <summary>
        ''' Builds usp_PostAccountingBatch followed by a comma-separated argument list. The
        ''' arguments are the quoted batch ID, the upper-cased AddModOperatorAlias, the organization
        ''' and the unit, then a literal 0.
        ''' </summary>
        Private Function CommandForPostAccountingBatch() As String

            Dim builder As New System.Text.StringBuilder
            Dim separator = ","
            With builder
                .Append("usp_PostAccountingBatch ")
                .Append(Functions.QuoteString(Me.Batch.ToString))
                .Append(separator)
                .Append(Functions.QuoteString(Me.AddModOperatorAlias.ToUpper))
                .Append(separator)
                .Append(Functions.QuoteString(Me.BusinessContext.OrgId))
                .Append(separator)
                .Append(Functions.QuoteString(Me.BusinessContext.OrgUnitId))
                .Append(separator)
                .Append(0.ToString)
            End With

            Return builder.ToString

        End Function

        ''' <summary>
        ''' Builds an UPDATE of this organization, unit and batch's FAR_BATCH row. It sets the
        ''' status to POSTED and the post date to today's server date, records the modifying user
        ''' and time, and increments CONCURRENCY_ID. The user comes from the persona, upper-cased;
        ''' dates use InvariantDateFormat and values are quoted with QuoteString.
        ''' </summary>
        Private Function CommandToUpdateBatchStatus() As String

            Dim builder As New System.Text.StringBuilder
            Dim separator = ","
            With builder
                .Append("Update FAR_BATCH set BATCH_STATUS_CODE = 'POSTED', POST_DATE = ")
                .Append(Functions.QuoteString(Functions.InvariantDateFormat(App.ServerDateTime.Date)))
                .Append(", MODOPER = ")
                .Append(Functions.QuoteString([Global].Personas(Me.BusinessContext.OrgId, Me.BusinessContext.OrgUnitId).UserId.ToUpper))
                .Append(", MODDATE = ")
                .Append(Functions.QuoteString(Functions.InvariantDateFormat(App.ServerDateTime)))
                .Append(", CONCURRENCY_ID = CONCURRENCY_ID + 1 ")
                .Append(" where ORG_ID = ")
                .Append(Functions.QuoteString(Me.BusinessContext.OrgId))
                .Append(" and ORG_UNIT_ID = ")
                .Append(Functions.QuoteString(Me.BusinessContext.OrgUnitId))
                .Append(" and BATCH = ")
                .Append(Functions.QuoteString(Me.Batch))

            End With

            Return builder.ToString

        End Function

    End Class

End Namespace

#End If
