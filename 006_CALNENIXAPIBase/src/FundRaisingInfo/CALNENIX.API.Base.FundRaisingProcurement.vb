' Keeps a fundraising procurement item's stock in step with its receipts, transfers, adjustments,
' donor credits and field locks, on top of a generated base class. Receipts, transfers and
' adjustments each add a history row under a per-location detail and move that detail's
' UnassignedQuantity. CreateTransfer and Validate both end by calling CreateReceipt, which passes
' the goods in through ReceiptLocation and ReceiptQuantity. Flag setters and the ReadOnly helpers
' run whenever TangibleFlag, CertificateFlag, CreateCertificateFlag, ApprovedFlag or
' ProcuredQuantity changes, so the editable fields follow the item's state. Credit totals are
' summed lazily and cached, and the default location is read from the database and cached once it
' is found.
Imports CALNENIX.API.Core
Imports CALNENIX.Client.Common
Imports System.Runtime.Serialization
Imports CALNENIX.API.Generated
Imports CALNENIX.API.Core.BusinessObject
Imports CALNENIX.DataAccess
Imports System.Data
Imports CALNENIX.API.FundRaisingInfo

Namespace FundRaisingInfo
    ''' <summary>
    ''' Procurement business object whose quantities, credits and field locks depend on three flags.
    ''' An item that is not tangible but has CertificateFlag and CreateCertificateFlag set gets a
    ''' different receipt path from every other item.
    ''' </summary>
    <Serializable()> _
    Public Class FundRaisingProcurement
        Inherits CALNENIX.API.Generated.FundRaisingInfo.FundRaisingProcurement
        ''' <summary>
        ''' Set by the ImageUrl setter and readable or overridable through IsFileUploadRequired. No
        ''' save or upload code in this class reads it.
        ''' </summary>
        Dim _IsFileUploadRequired As Boolean = False
        Dim _FilePath As String = ""
        Dim _ImageNameToDelete As String = ""
        Dim _IsImageFileDeleteRequired As Boolean = False
        ''' <summary>
        ''' Cached name for ReceiptLocation. Only the ReceiptLocation setter refreshes it, through
        ''' GetLocationName.
        ''' </summary>
        Dim _ReceiptLocationName As String = ""
        ''' <summary>
        ''' The three cached location names below are filled from the matching detail row or a
        ''' location lookup. They are also preset directly by SetDefultValueInTransientProperties.
        ''' </summary>
        Dim _SourceLocationName As String = ""
        Dim _DestinationLocationName As String = ""
        Dim _AdjustmentLocationName As String = ""
        ''' <summary>
        ''' Working quantity for transfers and adjustments. Selecting a source or adjustment
        ''' location presets it to that location's full UnassignedQuantity.
        ''' </summary>
        Dim _TransactionQty As Decimal = 0
        ''' <summary>
        ''' Working quantity for CreateReceipt. It is kept in this class and not in the base row.
        ''' </summary>
        Dim _ReceiptQty As Decimal = 0
        Dim _AllocatedCreditAmount As Decimal = 0
        Dim _AllocatedCreditPercent As Decimal = 0
        ''' <summary>
        ''' False until RefreshAllocatedCredit first runs. Nothing in this class sets it back, so
        ''' the two sums below stay as they are until RefreshAllocatedCredit is called again.
        ''' </summary>
        Dim _CalculatedAllocatedCredit As Boolean = False
        ''' <summary>
        ''' Zero means "not yet found". GetDefaultProcurementLocation queries again on every access
        ''' while it stays zero.
        ''' </summary>
        Dim _DefaultProcurementLocationId As Long = 0
        Dim _DefaultProcurementLocationName As String = ""


        ''' <summary>
        ''' Deserialization constructor for the Serializable attribute. Like the other constructors,
        ''' it only forwards to the base class.
        ''' </summary>
        Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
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

#Region "Overrides"
        ''' <summary>
        ''' BuildRow 
        ''' </summary>
        ''' <remarks></remarks>
        Protected Overrides Sub BuildRow()
            ' TangibleFlag is set through MyBase, so the override's setter is skipped: available
            ' quantity is not zeroed and CertificateFlag is not forced. AutoCreateReceipt goes
            ' through Me, so its setter runs and clears the receipt issues.
            MyBase.BuildRow()
            MyBase.TangibleFlag = True
            Me.AutoCreateReceipt = False
            ' The read-only state is built from the defaults just set. New rows therefore start
            ' with CertificateFlag locked open, ProcuredQuantity locked, and AutoCreateReceipt
            ' editable only when approved.
            SetReadonlyOnTangibleChange()
            SetReadOnlyOnCertificateFlagChange()
        End Sub

        ''' <summary>
        ''' Validate
        ''' </summary>
        ''' <remarks></remarks>
        Public Overrides Sub Validate()
            MyBase.Validate()
            Dim _IsToCreatedAutoReceipt As Boolean = False
            ' Raised when AvailableQuantity is editable but still zero. MarkReadOnlyForAutoReceipt
            ' unlocks it only for non-tangible certificate items with nothing procured yet.
            AvailableQuantityRequiredIssue.Assert(Not (Me.ReadOnly("AvailableQuantity") OrElse AvailableQuantity <> 0), Me)
            ' The condition simplifies to: no default location, nothing procured, and an
            ' auto-receipt is about to happen. An auto-receipt happens either because
            ' AutoCreateReceipt is on, or because the item is approved, non-tangible, a
            ' certificate to create, and has AvailableQuantity above zero.
            DefaultLocationNotDefinedIssue.Assert(((DefaultProcurementLocation = 0) AndAlso (Me.ProcuredQuantity = 0) AndAlso Not ((Me.ApprovedFlag = False OrElse Me.TangibleFlag = True OrElse Me.CertificateFlag = False OrElse Me.CreateCertificateFlag = False OrElse Me.AvailableQuantity <= 0) AndAlso Me.AutoCreateReceipt = False)), Me, "Please define Default Location.")
            'For not tangbile procurement
            If DefaultProcurementLocation > 0 AndAlso Me.ApprovedFlag = True AndAlso Me.TangibleFlag = False AndAlso Me.CertificateFlag = True AndAlso Me.CreateCertificateFlag = True AndAlso Me.AvailableQuantity > 0 AndAlso Me.ProcuredQuantity = 0 Then
                Me.ReceiptLocation = DefaultProcurementLocation
                Me.ReceiptQuantity = Me.AvailableQuantity
                Me.TransactionDate = ServerDateTime.Date
                _IsToCreatedAutoReceipt = True
            End If
            'For tangible item
            If _IsToCreatedAutoReceipt = False AndAlso Me.AutoCreateReceipt AndAlso Me.ProcuredQuantity = 0 Then
                Me.ReceiptLocation = DefaultProcurementLocation
                Me.ReceiptQuantity = Me.PromisedQuantity
                Me.TransactionDate = ServerDateTime.Date
                _IsToCreatedAutoReceipt = True
            End If
            ' Credit validation runs before the receipt is created, so it still sees the old
            ' ProcuredQuantity. The receipt can then change ProcuredQuantity and, through its
            ' setter, the credit amounts.
            ValidateCreditPercentAndAmount()
            If _IsToCreatedAutoReceipt Then
                ' The Boolean result is ignored. A failed receipt shows only as the location,
                ' quantity or date issue asserted inside CreateReceipt.
                Me.CreateReceipt(False)
            End If
        End Sub

        ''' <summary>
        ''' OnFillComplete
        ''' </summary>
        ''' <remarks></remarks>
        Public Overrides Sub OnFillComplete()
            MyBase.OnFillComplete()
            ' Approval is locked once anything has been procured. The ProcuredQuantity setter
            ' keeps this rule in force after load.
            Me.ReadOnly("ApprovedFlag") = (Me.ProcuredQuantity > 0)
            SetReadonlyOnTangibleChange()
            SetReadOnlyOnCertificateFlagChange()
            ' Transient receipt, transfer and adjustment inputs are not loaded from the row, so
            ' they are rebuilt after every fill.
            SetDefultValueInTransientProperties()
        End Sub

        ''' <summary>
        ''' CreateReceipt
        ''' </summary>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Overrides Function CreateReceipt(ByVal IsReceiptAfterTransfer As Boolean) As Boolean
            Dim _NewDetail As IFundRaisingProcurementDetail = Nothing
            Dim _NewHistory As IFundRaisingProcurementHistory = Nothing
            Dim _IsFirstReceipt As Boolean = False
            Dim _CheckValidation As Boolean = False
            ' Records whether any receipt input is missing before the issues are asserted. Each
            ' Assert below takes a condition that is true when the input is bad.
            If (Me.ReceiptLocation = 0 OrElse Me.ReceiptLocationName.Length = 0 OrElse Me.ReceiptQuantity = 0 OrElse Me.TransactionDate = Nothing) Then
                _CheckValidation = True
            End If
            ' ReceiptLocationName comes from the ReceiptLocation setter's lookup. An id that
            ' matches no single location therefore leaves the name empty and fails here.
            InvalidLocationIssuse.Assert(Not (Me.ReceiptLocation <> 0 AndAlso Not String.IsNullOrEmpty(Me.ReceiptLocationName)), Me, "Please select valid Receipt Location.")
            QuantityCanNotBeZeroIssue.Assert(Me.ReceiptQuantity = 0, Me, "Receipt Quantity can not be 0.")
            DateCanNotBeNullIssue.Assert(Me.TransactionDate = Nothing, Me, "Receipt Date is required.")

            _IsFirstReceipt = (Me.Details.Count = 0)
            ' Missing input stops the method only for a first receipt or a plain receipt. A
            ' transfer-in to an item that already has details carries on to post the quantity, and
            ' the issues are still asserted.
            If _IsFirstReceipt OrElse Not IsReceiptAfterTransfer Then
                If _CheckValidation Then
                    Return False
                End If
            End If
            ' Each location has at most one detail row under this method, because an existing row
            ' for the location is reused and only a missing one is added.
            _NewDetail = CType(Me.Details.FindObject("FundRaisingProcurementLocationId", Me.ReceiptLocation), IFundRaisingProcurementDetail)
            If _NewDetail Is Nothing Then
                _NewDetail = Me.Details.AddNew()
                _NewDetail.FundRaisingProcurementLocationId = Me.ReceiptLocation
                ' UnassignedQuantity is kept read-only and is unlocked only around these writes.
                ' The Decimal is converted with CType to Long, which rounds to the nearest whole
                ' number with ties to even, so 2.5 becomes 2.
                _NewDetail.ReadOnly("UnassignedQuantity") = False
                _NewDetail.UnassignedQuantity = CType(Me.ReceiptQuantity, Long)
                _NewDetail.ReadOnly("UnassignedQuantity") = True
            Else
                _NewDetail.ReadOnly("UnassignedQuantity") = False
                ' A repeat receipt at the same location adds to what is there. For example, 7
                ' unassigned plus a receipt of 3 gives 10.
                _NewDetail.UnassignedQuantity = CType(_NewDetail.UnassignedQuantity + Me.ReceiptQuantity, Long)
                _NewDetail.ReadOnly("UnassignedQuantity") = True
            End If

            _NewHistory = _NewDetail.Histories.AddNew()
            _NewHistory.TransactionDate = Me.TransactionDate
            _NewHistory.TransactionQuantity = CType(Me.ReceiptQuantity, Long)
            ' Transfer-ins are logged as XFER_IN and leave ProcuredQuantity and AvailableQuantity
            ' unchanged. Only a direct receipt is logged as RCPT.
            If (IsReceiptAfterTransfer) Then
                _NewHistory.ProcurementTransactionCode.Code = "XFER_IN"
            Else
                _NewHistory.ProcurementTransactionCode.Code = "RCPT"
                ' Only the first direct receipt fixes ProcuredQuantity. Later receipts raise
                ' location stock but not ProcuredQuantity.
                If _IsFirstReceipt Then
                    Me.ReadOnly("ProcuredQuantity") = False
                    ' This goes through the ProcuredQuantity setter, so approval is locked and the
                    ' credit amounts are recomputed from the new quantity.
                    Me.ProcuredQuantity = Me.ReceiptQuantity
                    Me.ReadOnly("ProcuredQuantity") = True
                    ' For non-tangible certificates the received count becomes the promise. For
                    ' every other item it becomes the available stock, and AvailableQuantity stays
                    ' editable only for a new non-tangible certificate item.
                    If Me.TangibleFlag = False And Me.CertificateFlag = True And Me.CreateCertificateFlag = True Then
                        Me.PromisedQuantity = Me.ReceiptQuantity
                    Else
                        Me.ReadOnly("AvailableQuantity") = False
                        Me.AvailableQuantity = Me.ReceiptQuantity
                        Me.ReadOnly("AvailableQuantity") = (Not (Me.TangibleFlag = False And Me.CertificateFlag = True And Me.CreateCertificateFlag = True AndAlso Me.IsNewObjectFlag))
                    End If
                End If
            End If
            Return True
        End Function

        Public Overrides Function CreateTransfer() As Boolean
            ' The source detail is found by location id. Nothing here lowers UnassignedQuantity
            ' below zero unless TransactionQuantity exceeds it, and that case is asserted below.
            Dim _Source As IFundRaisingProcurementDetail = CType(Me.Details.FindObject("FundRaisingProcurementLocationId", Me.SourceTransferLocation), IFundRaisingProcurementDetail)
            Dim _NewHistory As IFundRaisingProcurementHistory = Nothing

            InvalidLocationIssuse.Assert(Not (Me.SourceTransferLocation <> 0 AndAlso Me.SourceTransferLocationName.Length <> 0 AndAlso _Source IsNot Nothing AndAlso _Source.UnassignedQuantity <> 0), Me, "Please select valid source location.")
            ' This early return guarantees that _Source is set for the quantity check and the
            ' history row that follow.
            If Me.SourceTransferLocation = 0 OrElse Me.SourceTransferLocationName.Length = 0 OrElse _Source Is Nothing OrElse _Source.UnassignedQuantity = 0 Then
                Return False
            End If
            QuantityCanNotBeZeroIssue.Assert(Me.TransactionQuantity = 0, Me, "Transfer Quantity can not be 0.")
            DateCanNotBeNullIssue.Assert(Me.TransactionDate = Nothing, Me, "Transfer Date is required.")
            InvalidDestinationIssue.Assert(Not (Me.DestinationTransferLocation <> 0 AndAlso Me.DestinationTransferLocationName.Length <> 0 AndAlso Me.SourceTransferLocation <> Me.DestinationTransferLocation), Me)
            ' Raised when the transfer would take more than the source holds. For example, 5
            ' unassigned and a transfer of 6 fails with "Available Quantity(5)".
            InvalidProcurementItemQuantityIssue.Assert(Not (_Source Is Nothing OrElse _Source.UnassignedQuantity >= Me.TransactionQuantity), Me, String.Format("The Transfer Quantity should not be more than Available Quantity({0}).", _Source.UnassignedQuantity))

            ' Any issue in the collection stops the transfer, not only those just asserted,
            ' including ones left by earlier edits.
            If Me.ValidationIssues.Count > 0 Then
                Return False
            End If

            If _Source IsNot Nothing Then
                _Source.ReadOnly("UnassignedQuantity") = False
                ' The source loses the quantity first. For example, 10 unassigned and a transfer
                ' of 4 leaves 6, with an XFER_OUT history row of 4.
                _Source.UnassignedQuantity = CType(_Source.UnassignedQuantity - Me.TransactionQuantity, Long)
                _Source.ReadOnly("UnassignedQuantity") = True
            End If

            _NewHistory = _Source.Histories.AddNew()
            _NewHistory.TransactionDate = Me.TransactionDate
            _NewHistory.TransactionQuantity = CType(Me.TransactionQuantity, Long)
            _NewHistory.ProcurementTransactionCode.Code = "XFER_OUT"

            ' Setting ReceiptLocation through its setter also looks up the destination's name,
            ' which CreateReceipt then checks. CreateReceipt(True) adds the 4 units to the
            ' destination detail as XFER_IN, creating the detail if needed.
            Me.ReceiptLocation = Me.DestinationTransferLocation
            Me.ReceiptQuantity = Me.TransactionQuantity
            Me.CreateReceipt(True)
            Return True
        End Function

        Public Overrides Function CreateAdjustment() As Boolean
            Dim _Source As IFundRaisingProcurementDetail = CType(Me.Details.FindObject("FundRaisingProcurementLocationId", Me.AdjustmentLocation), IFundRaisingProcurementDetail)
            Dim _NewHistory As IFundRaisingProcurementHistory = Nothing

            ' Same source rules as a transfer. The location must be known by id and name, must
            ' have a detail row, and must have stock left.
            InvalidLocationIssuse.Assert(Not (Me.AdjustmentLocation <> 0 AndAlso Me.AdjustmentLocationName.Length <> 0 AndAlso _Source IsNot Nothing AndAlso _Source.UnassignedQuantity <> 0), Me, "Please select valid adjustment location.")
            If Me.AdjustmentLocation = 0 OrElse Me.AdjustmentLocationName.Length = 0 OrElse _Source Is Nothing OrElse _Source.UnassignedQuantity = 0 Then
                Return False
            End If

            QuantityCanNotBeZeroIssue.Assert(Me.TransactionQuantity = 0, Me, "Adjustment Quantity can not be 0.")
            DateCanNotBeNullIssue.Assert(Me.TransactionDate = Nothing, Me, "Adjustment Date is required.")
            InvalidProcurementItemQuantityIssue.Assert(Not (_Source Is Nothing OrElse _Source.UnassignedQuantity >= Me.TransactionQuantity), Me, String.Format("The Adjustment Quantity should not be more than Available Quantity({0}).", _Source.UnassignedQuantity))
            ' Adjustments also need a reason code and a comment. Both end up on the ADJ history
            ' row.
            AdjustmentReasonCodeRequiredIssue.Assert(Me.AdjustmentReasonCodeValue.Length = 0, Me, "Adjustment Reason Code is required.")
            AdjustmentCommentRequiredIssue.Assert(Me.AdjustmentComment.Length = 0, Me, "Adjustment Comment is required.")

            ' As in CreateTransfer, any outstanding issue blocks the adjustment.
            If Me.ValidationIssues.Count > 0 Then
                Return False
            End If

            If _Source IsNot Nothing Then
                _Source.ReadOnly("UnassignedQuantity") = False
                _Source.UnassignedQuantity = CType(_Source.UnassignedQuantity - Me.TransactionQuantity, Long)
                _Source.ReadOnly("UnassignedQuantity") = True
            End If

            _NewHistory = _Source.Histories.AddNew()
            _NewHistory.TransactionDate = Me.TransactionDate
            _NewHistory.TransactionQuantity = CType(Me.TransactionQuantity, Long)
            _NewHistory.ProcurementTransactionCode.Code = "ADJ"
            _NewHistory.AdjustmentReasonCode.Code = Me.AdjustmentReasonCodeValue
            _NewHistory.Comments = Me.AdjustmentComment

            ' An adjustment also lowers the item's AvailableQuantity. For example, available 10
            ' with 6 at the location, adjusting 2, gives 4 at the location and 8 available.
            Me.ReadOnly("AvailableQuantity") = False
            Me.AvailableQuantity = CType(Me.AvailableQuantity - TransactionQuantity, Long)
            ' The same lock rule as a first receipt: AvailableQuantity stays editable only for a
            ' new non-tangible certificate item.
            Me.ReadOnly("AvailableQuantity") = (Not (Me.TangibleFlag = False And Me.CertificateFlag = True And Me.CreateCertificateFlag = True AndAlso Me.IsNewObjectFlag))
            Return True
        End Function
        ''' <summary>
        ''' GetProcurementLocations
        ''' </summary>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Overrides Function GetProcurementLocations() As System.Collections.ArrayList
            ' Stays Nothing when no detail has stock, so callers must test for Nothing rather than
            ' for an empty list.
            Dim _ProcurementAvailableLocations As System.Collections.ArrayList = Nothing

            For Each _Location As IFundRaisingProcurementDetail In Me.Details
                If _Location.UnassignedQuantity > 0 Then
                    If _ProcurementAvailableLocations Is Nothing Then
                        _ProcurementAvailableLocations = New System.Collections.ArrayList
                    End If
                    ' Each entry is "id|name|quantity", such as "12|Main|5".
                    ' SetDefultValueInTransientProperties splits these entries on the pipe
                    ' character.
                    _ProcurementAvailableLocations.Add(_Location.FundRaisingProcurementLocationId.ToString & "|" & _Location.LocationName & "|" & _Location.UnassignedQuantity)
                End If
            Next

            Return _ProcurementAvailableLocations
        End Function

        ''' <summary>
        ''' CopyProcurement
        ''' </summary>
        ''' <param name="SourceProcurementId"></param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Overrides Function CopyProcurement(ByVal SourceProcurementId As Long) As Boolean
            Dim _SourceProcurement As IFundRaisingProcurement = Nothing
            ' The source is loaded by id and used only when exactly one procurement comes back.
            ' Zero or several results leave _SourceProcurement as Nothing.
            Dim _FoundProcurement As IFundRaisingProcurements = CType(Me.GetCollection(CALNENIX.Enumerations.NamespaceEnum.FundRaisingInfo, "FundRaisingProcurements"), IFundRaisingProcurements)

            _FoundProcurement.Fill(SourceProcurementId)
            If _FoundProcurement.Count = 1 Then
                _SourceProcurement = _FoundProcurement(0)
            End If
            ' Raised when no single source procurement was found. The method still returns True
            ' either way, so callers learn of the failure only from this issue.
            InvalidProcurementToCopyIssue.Assert(_SourceProcurement Is Nothing, Me)

            If _SourceProcurement IsNot Nothing Then
                Me.Description = _SourceProcurement.Description
                ' Goes through the FairMarketValue setter. If the value changes, credit amounts
                ' are recomputed for any credits already on this item.
                Me.FairMarketValue = _SourceProcurement.FairMarketValue
                ' Order matters here: the master id setter resets FundRaisingEventDetailId to 0
                ' when the master changes, so the detail id must be copied after it. Zero or
                ' negative source ids leave this item's values in place.
                If _SourceProcurement.FundRaisingEventMasterId > 0 Then
                    Me.FundRaisingEventMasterId = _SourceProcurement.FundRaisingEventMasterId
                End If
                If _SourceProcurement.FundRaisingEventDetailId > 0 Then
                    Me.FundRaisingEventDetailId = _SourceProcurement.FundRaisingEventDetailId
                End If
                If _SourceProcurement.FundRaisingEventTaskId > 0 Then
                    Me.FundRaisingEventTaskId = _SourceProcurement.FundRaisingEventTaskId
                End If
                Me.ProcurementName = _SourceProcurement.ProcurementName
                Me.Restriction = _SourceProcurement.Restriction
                ' The flag setters have side effects. TangibleFlag False forces CertificateFlag
                ' True, and all three setters zero AvailableQuantity on a new object. The source's
                ' CertificateFlag is therefore written after TangibleFlag, and the quantities are
                ' copied last so they are not wiped.
                Me.TangibleFlag = _SourceProcurement.TangibleFlag
                Me.CertificateFlag = _SourceProcurement.CertificateFlag
                Me.CreateCertificateFlag = _SourceProcurement.CreateCertificateFlag
                Me.CertificateExpirationDate = _SourceProcurement.CertificateExpirationDate
                Me.PromisedQuantity = _SourceProcurement.PromisedQuantity
                Me.AvailableQuantity = _SourceProcurement.AvailableQuantity
                ' Contacts are copied as new rows. ListDonorAs is copied only for contacts with no
                ' MasterCustomerId.
                For Each _srcContact As IFundRaisingProcurementContact In _SourceProcurement.Contacts
                    With Me.Contacts.AddNew
                        .ContactTypeCode.Code = _srcContact.ContactTypeCodeString
                        .MasterCustomerId = _srcContact.MasterCustomerId
                        .SubCustomerId = _srcContact.SubCustomerId
                        If .MasterCustomerId.Length = 0 Then
                            .ListDonorAs = _srcContact.ListDonorAs
                        End If
                        .CustomerAddressId = _srcContact.CustomerAddressId
                        .CustomerAddressTypeCode.Code = _srcContact.CustomerAddressTypeCodeString
                        .PrimaryEmailAddress = _srcContact.PrimaryEmailAddress
                        .PrimaryPhone = _srcContact.PrimaryPhone
                    End With
                Next

                ' Credits copy their percentage but not their amount. UpdateCreditAmounts or a
                ' later ProcuredQuantity change fills the amounts in.
                For Each _srcCredit As IFundRaisingProcurementCredit In _SourceProcurement.ProcurementCredits
                    With Me.ProcurementCredits.AddNew()
                        .MasterCustomerId = _srcCredit.MasterCustomerId
                        .SubCustomerId = _srcCredit.SubCustomerId
                        .CustomerAddressId = _srcCredit.CustomerAddressId
                        .CustomerAddressTypeCode.Code = _srcCredit.CustomerAddressTypeCodeString
                        .ContactEmail = _srcCredit.ContactEmail
                        .ContactPhone = _srcCredit.ContactPhone
                        .CreditPercent = _srcCredit.CreditPercent
                        .AnonymousFlag = _srcCredit.AnonymousFlag
                    End With
                Next
            End If

            Return True
        End Function
#End Region

#Region " Business Logic / Manipulation Properties "
#Region "Editablility Properties"
        Public Overrides Property ApprovedFlag() As Boolean
            Get
                Return MyBase.ApprovedFlag
            End Get
            Set(ByVal Value As Boolean)
                MyBase.ApprovedFlag = Value
                ' Withdrawing approval unlocks and clears AutoCreateReceipt, since
                ' MarkReadOnlyForAutoReceipt allows that field only on approved items.
                If MyBase.ApprovedFlag = False Then
                    Me.ReadOnly("AutoCreateReceipt") = False
                    Me.AutoCreateReceipt = False
                End If
                MarkReadOnlyForAutoReceipt()
            End Set
        End Property

        Public Overrides Property ActiveFlag() As Boolean
            Get
                Return MyBase.ActiveFlag
            End Get
            Set(ByVal Value As Boolean)
                Dim _OldValue As Boolean
                Dim _ProcurementDeleteIssue As Validation.IIssue

                _OldValue = MyBase.ActiveFlag
                MyBase.ActiveFlag = Value
                ' Only a change from active to inactive is checked. It raises
                ' ProcurementDeleteIssue and then looks the issue up by its key.
                If _OldValue = True AndAlso MyBase.ActiveFlag = False Then
                    ProcurementDeleteIssue.Assert(True, Me)
                    _ProcurementDeleteIssue = Me.ValidationIssues.Item(ProcurementDeleteIssue.GetKey(Me))

                    If _ProcurementDeleteIssue IsNot Nothing Then
                        ' Deactivation stands only if the issue has been answered with a standard
                        ' response. Otherwise ActiveFlag reverts to True and bound views are told.
                        ' The issue is removed in both cases, so the next deactivation asks again.
                        If _ProcurementDeleteIssue.Responded = False OrElse _ProcurementDeleteIssue.Response.StandardResponseValue = Validation.StandardResponseEnum.CustomResponse Then
                            MyBase.ActiveFlag = True
                            Me.NotifyPropertyChanged("ActiveFlag")
                        End If
                        Me.ValidationIssues.Remove(_ProcurementDeleteIssue)
                    End If
                End If
            End Set
        End Property
        ''' <summary>
        ''' TangibleFlag
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks>TangibleFlag  property value set </remarks>
        Public Overrides Property TangibleFlag As Boolean
            Get
                Return MyBase.TangibleFlag
            End Get
            Set(ByVal value As Boolean)
                MyBase.TangibleFlag = value
                ' A new item's available stock is reset whenever its kind changes. The value is
                ' written through MyBase, so no override side effects run.
                If Me.IsNewObjectFlag Then
                    MyBase.AvailableQuantity = 0
                End If
                ' Non-tangible items must be certificates. This assignment goes through the
                ' CertificateFlag setter, which also recomputes its own locks and clears the
                ' receipt issues.
                If TangibleFlag = False Then
                    Me.ReadOnly("CertificateFlag") = False
                    Me.CertificateFlag = True
                End If
                ' Non-tangible certificates with CreateCertificateFlag get their auto-receipt from
                ' Validate, so the manual AutoCreateReceipt option is switched off for them.
                If TangibleFlag = False AndAlso Me.CertificateFlag = True AndAlso Me.CreateCertificateFlag = True Then
                    Me.ReadOnly("AutoCreateReceipt") = False
                    Me.AutoCreateReceipt = False
                End If
                SetReadonlyOnTangibleChange()
                ClearIssuesCreatedByAutoReceipt()
            End Set
        End Property
        ''' <summary>
        ''' CertificateFlag
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks>CertificateFlag property value set </remarks>
        Public Overrides Property CertificateFlag As Boolean
            Get
                Return MyBase.CertificateFlag
            End Get
            Set(ByVal value As Boolean)
                MyBase.CertificateFlag = value
                If Me.IsNewObjectFlag Then
                    MyBase.AvailableQuantity = 0
                End If
                ' Both fields are unlocked first. SetReadOnlyOnCertificateFlagChange then locks
                ' them again when CertificateFlag is False.
                Me.ReadOnly("CreateCertificateFlag") = False
                Me.ReadOnly("CertificateExpirationDate") = False
                If CertificateFlag = False Then
                    ' Turning certificates off also clears CreateCertificateFlag and the
                    ' expiration date, through MyBase so the CreateCertificateFlag setter does not
                    ' run.
                    MyBase.CreateCertificateFlag = False
                    MyBase.CertificateExpirationDate = Date.MinValue
                End If
                If TangibleFlag = False AndAlso Me.CertificateFlag = True AndAlso Me.CreateCertificateFlag = True Then
                    Me.ReadOnly("AutoCreateReceipt") = False
                    Me.AutoCreateReceipt = False
                End If
                SetReadonlyOnTangibleChange()
                SetReadOnlyOnCertificateFlagChange()
                ClearIssuesCreatedByAutoReceipt()
            End Set
        End Property
        ''' <summary>
        ''' CreateCertificateFlag
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks>CreateCertificateFlag property value set </remarks>
        Public Overrides Property CreateCertificateFlag As Boolean
            Get
                Return MyBase.CreateCertificateFlag
            End Get
            Set(ByVal value As Boolean)
                MyBase.CreateCertificateFlag = value
                If Me.IsNewObjectFlag Then
                    MyBase.AvailableQuantity = 0
                End If
                If TangibleFlag = False AndAlso Me.CertificateFlag = True AndAlso Me.CreateCertificateFlag = True Then
                    Me.ReadOnly("AutoCreateReceipt") = False
                    Me.AutoCreateReceipt = False
                End If
                ' Only the AutoCreateReceipt and AvailableQuantity locks depend on this flag, so
                ' only MarkReadOnlyForAutoReceipt is rerun.
                MarkReadOnlyForAutoReceipt()
                ClearIssuesCreatedByAutoReceipt()
            End Set
        End Property
        ''' <summary>
        ''' AutoCreateReceipt
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks>AutoCreateReceipt property value set </remarks>
        Public Overrides Property AutoCreateReceipt As Boolean
            Get
                Return MyBase.AutoCreateReceipt
            End Get
            Set(ByVal value As Boolean)
                Dim _Promised As Long
                _Promised = Me.PromisedQuantity
                ' PromisedQuantity is set to one more and then back through its own property. The
                ' setter therefore runs twice and the stored value ends unchanged; for example, 5
                ' becomes 6 and then 5 again.
                MyBase.AutoCreateReceipt = value
                Me.PromisedQuantity = _Promised + 1
                Me.PromisedQuantity = _Promised
                ClearIssuesCreatedByAutoReceipt()
            End Set
        End Property

        Public Overrides Property ImageUrl As String
            Get
                Return MyBase.ImageUrl
            End Get
            Set(ByVal value As String)
                MyBase.ImageUrl = value
                ' Reduces to: upload when the value differs from the loaded one, or when the
                ' loaded value was empty and the new value is not. For example, a first image on a
                ' row that had none sets the flag.
                _IsFileUploadRequired = Not (Not IsPropertyValueChanged("ImageUrl") AndAlso (Not String.IsNullOrEmpty(CType(GetOriginalPropertyValue("ImageUrl"), String)) OrElse String.IsNullOrEmpty(value)))
            End Set
        End Property
        ''' <summary>
        ''' IsFileUploadRequired indicates whether the ImageUrl needs to be uploaded
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Overrides Property IsFileUploadRequired() As Boolean
            Get
                Return _IsFileUploadRequired
            End Get
            Set(ByVal Value As Boolean)
                _IsFileUploadRequired = Value
            End Set
        End Property
        ''' <summary>
        ''' FilePath 
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks>FilePath  property value set </remarks>
        Public Overrides Property FilePath As String
            Get
                Return _FilePath
            End Get
            Set(value As String)
                _FilePath = value
            End Set
        End Property
        ''' <summary>
        ''' IsImageFileDeleteRequired 
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks>IsImageFileDeleteRequired  property value set </remarks>
        Public Overrides Property IsImageFileDeleteRequired As Boolean
            Get
                Return _IsImageFileDeleteRequired
            End Get
            Set(value As Boolean)
                _IsImageFileDeleteRequired = value
            End Set
        End Property
        ''' <summary>
        ''' ImageNameToDelete 
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks>ImageNameToDelete  property value set </remarks>
        Public Overrides Property ImageNameToDelete As String
            Get
                Return _ImageNameToDelete
            End Get
            Set(value As String)
                _ImageNameToDelete = value
            End Set
        End Property

        ''' <summary>
        ''' IsRecivedFromDonor
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks>IsRecivedFromDonor  property value set </remarks>
        Public Overrides ReadOnly Property IsReceivedFromDonor As Boolean
            Get
                Dim _Receipts As IFundRaisingProcurementHistory
                Dim _IsReceipt As Boolean = False

                ' Stops at the first location whose histories hold an RCPT entry. Transfer and
                ' adjustment rows do not count, and an item with no details gives False.
                For Each _Location As IFundRaisingProcurementDetail In Me.Details
                    _Receipts = CType(_Location.Histories.FindObject("ProcurementTransactionCode", "RCPT"), IFundRaisingProcurementHistory)
                    _IsReceipt = (_Receipts IsNot Nothing)
                    If _IsReceipt Then
                        Return _IsReceipt
                    End If
                Next

                Return _IsReceipt
            End Get
        End Property

        ''' <summary>
        ''' IsQuantityAvailable
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks>IsQuantityAvailable  property value set </remarks>
        Public Overrides ReadOnly Property IsQuantityAvailable As Boolean
            Get
                Return (AvailableQuantity > 0)
            End Get
        End Property

        Public Overrides Property FairMarketValue As Decimal
            Get
                Return MyBase.FairMarketValue
            End Get
            Set(value As Decimal)
                ' Credits are recomputed only on a real change, so setting the same value again
                ' does no work.
                Dim _IsMarketValueChanged = Me.FairMarketValue <> value
                MyBase.FairMarketValue = value
                If _IsMarketValueChanged Then
                    UpdateCreditAmounts()
                End If
            End Set
        End Property

        Public Overrides Property ProcuredQuantity As Long
            Get
                Return MyBase.ProcuredQuantity
            End Get
            Set(value As Long)
                Dim _IsProcuredQtyChanged = (MyBase.ProcuredQuantity <> value)

                MyBase.ProcuredQuantity = value
                ' Approval is locked once anything is procured. This runs on every set, even when
                ' the value has not changed.
                Me.ReadOnly("ApprovedFlag") = (Me.ProcuredQuantity > 0)
                If _IsProcuredQtyChanged Then
                    UpdateCreditAmounts()
                End If
            End Set
        End Property

        Public Overrides ReadOnly Property TotalValue As Double
            Get
                ' For example, 3 procured at a fair market value of 25.50 gives 76.5. With nothing
                ' procured the total is 0, so AvailableCreditAmount is also 0.
                Return CType(Me.ProcuredQuantity * Me.FairMarketValue, Double)
            End Get
        End Property

        Public Overrides Property FundRaisingEventMasterId As Long
            Get
                Return MyBase.FundRaisingEventMasterId
            End Get
            Set(value As Long)
                Dim _IsEventMasterChanged = Me.FundRaisingEventMasterId <> value
                MyBase.FundRaisingEventMasterId = value
                ' An event detail belongs to its master, so changing the master clears the detail
                ' id.
                If _IsEventMasterChanged Then
                    Me.FundRaisingEventDetailId = 0
                End If
            End Set
        End Property

        Public Overrides Property ReceiptLocation As Long
            Get
                Return MyBase.ReceiptLocation
            End Get
            Set(value As Long)
                Dim _IsLocationChanged = (MyBase.ReceiptLocation <> value)
                MyBase.ReceiptLocation = value

                ' The name is refreshed only when the id changes to a positive value. Setting 0
                ' keeps the last looked-up name, and CreateReceipt checks the id as well as the
                ' name.
                If _IsLocationChanged AndAlso Me.ReceiptLocation > 0 Then
                    _ReceiptLocationName = GetLocationName(Me.ReceiptLocation)
                    NotifyPropertyChanged("ReceiptLocationName")
                End If
            End Set
        End Property

        Public Overrides ReadOnly Property ReceiptLocationName As String
            Get
                Return _ReceiptLocationName
            End Get
        End Property

        Public Overrides Property ReceiptQuantity As Decimal
            Get
                Return _ReceiptQty
            End Get
            Set(value As Decimal)
                _ReceiptQty = value
            End Set
        End Property

        Public Overrides Property SourceTransferLocation As Long
            Get
                Return MyBase.SourceTransferLocation
            End Get
            Set(value As Long)
                Dim _Source As IFundRaisingProcurementDetail

                MyBase.SourceTransferLocation = value
                ' Selecting a source location presets the transfer to that location's full stock.
                ' An id with no detail row leaves the previous name and quantity in place.
                _Source = CType(Me.Details.FindObject("FundRaisingProcurementLocationId", Me.SourceTransferLocation), IFundRaisingProcurementDetail)
                If _Source IsNot Nothing Then
                    _SourceLocationName = _Source.LocationName
                    Me.TransactionQuantity = CType(_Source.UnassignedQuantity, Decimal)
                    NotifyPropertyChanged("SourceTransferLocationName")
                End If
            End Set
        End Property

        Public Overrides ReadOnly Property SourceTransferLocationName As String
            Get
                Return _SourceLocationName
            End Get
        End Property

        Public Overrides Property DestinationTransferLocation As Long
            Get
                Return MyBase.DestinationTransferLocation
            End Get
            Set(value As Long)
                Dim _IsDestinationChanged = (Me.DestinationTransferLocation <> value)
                MyBase.DestinationTransferLocation = value

                ' Destinations are looked up in the location list, not among the details, so the
                ' destination need not hold stock yet.
                If _IsDestinationChanged AndAlso Me.DestinationTransferLocation > 0 Then
                    _DestinationLocationName = GetLocationName(Me.DestinationTransferLocation)
                    NotifyPropertyChanged("DestinationTransferLocationName")
                End If
            End Set
        End Property

        Public Overrides ReadOnly Property DestinationTransferLocationName As String
            Get
                Return _DestinationLocationName
            End Get
        End Property

        Public Overrides Property AdjustmentLocation As Long
            Get
                Return MyBase.AdjustmentLocation
            End Get
            Set(value As Long)
                Dim _Source As IFundRaisingProcurementDetail

                MyBase.AdjustmentLocation = value
                ' Same preset as SourceTransferLocation. The adjustment quantity starts at all the
                ' stock held at the chosen location.
                _Source = CType(Me.Details.FindObject("FundRaisingProcurementLocationId", Me.AdjustmentLocation), IFundRaisingProcurementDetail)
                If _Source IsNot Nothing Then
                    _AdjustmentLocationName = _Source.LocationName
                    Me.TransactionQuantity = CType(_Source.UnassignedQuantity, Decimal)
                    NotifyPropertyChanged("AdjustmentLocationName")
                End If
            End Set
        End Property
        Public Overrides ReadOnly Property AdjustmentLocationName As String
            Get
                Return _AdjustmentLocationName
            End Get
        End Property

        Public Overrides Property TransactionQuantity As Decimal
            Get
                Return _TransactionQty
            End Get
            Set(value As Decimal)
                _TransactionQty = value
            End Set
        End Property

        Public Overrides ReadOnly Property AvailableCreditPercent As Decimal
            Get
                ' For example, credits summing to 75 percent leave 25 available. Over-allocation
                ' gives a negative result.
                Return (New Decimal(100) - AllocatedCreditPercent)
            End Get
        End Property
        Public Overrides ReadOnly Property AvailableCreditAmount() As Decimal
            Get
                ' A total of 0 or less gives 0 rather than a negative remainder.
                If Me.TotalValue > 0 Then
                    Return CType(Me.TotalValue - Me.AllocatedCreditAmount, Decimal)
                Else
                    Return 0
                End If
            End Get
        End Property
        Public Overrides ReadOnly Property AllocatedCreditAmount As Decimal
            Get
                ' The first read fills the cache. Later credit edits are reflected only after
                ' RefreshAllocatedCredit is called again.
                If _CalculatedAllocatedCredit = False Then
                    RefreshAllocatedCredit()
                End If
                Return _AllocatedCreditAmount
            End Get
        End Property
        ''' <summary>
        ''' AllocatedCreditPercent Readonly Property
        ''' </summary>
        ''' <value></value>
        ''' <returns>Decimal</returns>
        ''' <remarks>calculated only when accessed first time</remarks>
        Public Overrides ReadOnly Property AllocatedCreditPercent As Decimal
            Get
                If _CalculatedAllocatedCredit = False Then
                    RefreshAllocatedCredit()
                End If
                Return _AllocatedCreditPercent
            End Get
        End Property

        Private Property DefaultProcurementLocationName As String
            Get
                ' Each read may hit the database while no default location has been found yet.
                ' Once an id is cached, the stored name is returned.
                GetDefaultProcurementLocation()
                Return _DefaultProcurementLocationName
            End Get
            Set(value As String)
                _DefaultProcurementLocationName = value
            End Set
        End Property

        Private Property DefaultProcurementLocation As Long
            Get
                GetDefaultProcurementLocation()
                Return _DefaultProcurementLocationId
            End Get
            Set(value As Long)
                _DefaultProcurementLocationId = value
            End Set
        End Property
#End Region

#Region "Validation related private member"
        ''' <summary>
        ''' Get Default Procurement's Location 
        ''' </summary>
        ''' <remarks></remarks>
        Private Sub GetDefaultProcurementLocation()
            Dim _DefaultLocationDS As DataSet
            Dim _Req As SelectRequest = Nothing
            Dim _IsSpecificEvent As Boolean = False

            ' Only a zero id triggers the query, so a found default is reused for the object's
            ' lifetime.
            If _DefaultProcurementLocationId = 0 Then
                _Req = New SelectRequest
                With _Req
                    .AddTable("FND_PROCUREMENT_LOCATION", "")
                    .AddColumn("FND_PROCUREMENT_LOCATION_ID")
                    .AddColumn("LOCATION_NAME")
                    .AddCondition("DEFAULT_FLAG = 'Y'")
                End With

                _DefaultLocationDS = FundRaisingCommon.ReturnDataTableQuery(_Req)
                ' The first row wins when several locations are marked DEFAULT_FLAG = 'Y'. An
                ' empty result leaves the id at 0, so the next read queries again.
                If _DefaultLocationDS IsNot Nothing AndAlso _DefaultLocationDS.Tables.Count = 1 AndAlso _DefaultLocationDS.Tables(0).Rows.Count >= 1 AndAlso _DefaultLocationDS.Tables(0).Rows(0) IsNot Nothing AndAlso _DefaultLocationDS.Tables(0).Rows(0)("FND_PROCUREMENT_LOCATION_ID") IsNot Nothing Then
                    ' The id column is turned into text and back into Long by implicit conversion.
                    _DefaultProcurementLocationId = _DefaultLocationDS.Tables(0).Rows(0)("FND_PROCUREMENT_LOCATION_ID").ToString
                    _DefaultProcurementLocationName = _DefaultLocationDS.Tables(0).Rows(0)("LOCATION_NAME").ToString
                End If
            End If
        End Sub
        ''' <summary>
        ''' Fill Transient property based on Procurement's data
        ''' </summary>
        ''' <remarks></remarks>
        Private Sub SetDefultValueInTransientProperties()
            Dim _AvailableProcurementLocationIds As System.Collections.ArrayList = Nothing
            Dim _SelectedLocationId As String = ""
            Dim _SelectedLocationData() As String = Nothing

            'if receipt location has already been deafult for new object as it was not set
            If Me.ReceiptLocation = 0 Then
                Me.ReceiptLocation = Me.DefaultProcurementLocation
            End If
            'For not tangible procurement certificate, assign available qty which is promised qty
            If Me.TangibleFlag = False And Me.CertificateFlag = True And Me.CreateCertificateFlag = True Then
                _ReceiptQty = Me.AvailableQuantity
            Else
                _ReceiptQty = Me.PromisedQuantity
            End If
            If Me.Details.Count > 0 Then
                _AvailableProcurementLocationIds = Me.GetProcurementLocations()
            End If
            ' Source and adjustment are preselected only when exactly one location has stock. With
            ' several, the user must choose.
            If _AvailableProcurementLocationIds IsNot Nothing AndAlso _AvailableProcurementLocationIds.Count = 1 Then
                _SelectedLocationId = _AvailableProcurementLocationIds(0).ToString()
                _SelectedLocationData = _SelectedLocationId.Split("|"c)
            End If
            If _SelectedLocationData IsNot Nothing AndAlso _SelectedLocationData.Length > 1 Then
                ' MyBase is used so the overriding setters do not search the details again. The
                ' name and quantity come straight from the "id|name|quantity" entry, so
                ' "12|Main|5" gives location 12, name Main and quantity 5.
                MyBase.SourceTransferLocation = _SelectedLocationData(0)
                MyBase.AdjustmentLocation = _SelectedLocationData(0)
                _SourceLocationName = _SelectedLocationData(1)
                _AdjustmentLocationName = _SelectedLocationData(1)
                _TransactionQty = _SelectedLocationData(2)
            End If
            MyBase.TransactionDate = ServerDateTime().Date
        End Sub
        ''' <summary>
        ''' Get Location name based on location id
        ''' </summary>
        ''' <param name="pLocationId">location id</param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Private Function GetLocationName(pLocationId As Long) As String
            Dim _Locations As IFundRaisingProcurementLocations
            Dim _LocationName As String = ""

            _Locations = CType(Me.GetCollection(CALNENIX.Enumerations.NamespaceEnum.FundRaisingInfo, "FundRaisingProcurementLocations"), IFundRaisingProcurementLocations)
            ' Returns an empty string unless the lookup yields exactly one location. CreateReceipt
            ' treats an empty name as an invalid location.
            If (_Locations IsNot Nothing) Then
                _Locations.Fill(pLocationId)
                If (_Locations.Count = 1) Then
                    _LocationName = _Locations(0).LocationName
                End If
            End If
            Return _LocationName
        End Function

#End Region

#Region "Making Readonly (Logical Helper Functions) "
        ''' <summary>
        ''' Set readonly value in current class
        ''' </summary>
        ''' <remarks></remarks>
        Private Sub SetReadonlyOnTangibleChange()
            MarkReadOnlyForAutoReceipt()
            ' CertificateFlag is locked for non-tangible items, because the TangibleFlag setter
            ' forces it True.
            Me.ReadOnly("CertificateFlag") = (TangibleFlag = False)
            ' ProcuredQuantity is always read-only. Only the first direct receipt in CreateReceipt
            ' unlocks it, for a moment.
            Me.ReadOnly("ProcuredQuantity") = True
        End Sub
        ''' <summary>
        ''' Set readonly value in current class
        ''' </summary>
        ''' <remarks></remarks>
        Private Sub SetReadOnlyOnCertificateFlagChange()
            Me.ReadOnly("CreateCertificateFlag") = (CertificateFlag = False)
            Me.ReadOnly("CertificateExpirationDate") = (CertificateFlag = False)
        End Sub

        ''' <summary>
        ''' ClearIssuesCreatedByUnnecessaryAutoReceipt
        ''' </summary>
        ''' <remarks></remarks>
        Private Sub ClearIssuesCreatedByAutoReceipt()
            ' Each receipt issue is asserted with False, the form the other methods use for inputs
            ' that pass. This runs after flag changes so issues from an earlier receipt attempt do
            ' not outlast the change.
            InvalidLocationIssuse.Assert(False, Me, "Please select valid receipt location.")
            QuantityCanNotBeZeroIssue.Assert(False, Me, "Receipt Quantity can not be 0.")
            DateCanNotBeNullIssue.Assert(False, Me, "Receipt Date is required.")
        End Sub
#End Region

#Region "Logical block for Allocated credit percent and amount"
        ''' <summary>
        ''' UpdateCreditAmounts
        ''' </summary>
        ''' <remarks></remarks>
        Private Sub UpdateCreditAmounts()
            For Each _credit As IFundRaisingProcurementCredit In Me.ProcurementCredits
                ' Credit amounts are locked while nothing is procured. Once ProcuredQuantity is
                ' above 0 they are overwritten from the share.
                _credit.ReadOnly("CreditAmount") = (Me.ProcuredQuantity = 0)
                If Me.ProcuredQuantity > 0 Then
                    ' For example, a fair market value of 50, 2 procured and a 25 percent credit
                    ' give 50 × 2 × 25 / 100 = 25.
                    _credit.CreditAmount = Me.FairMarketValue * Me.ProcuredQuantity * _credit.CreditPercent / 100
                End If
            Next
        End Sub
        ''' <summary>
        ''' ValidateCreditPercentAndAmount
        ''' </summary>
        ''' <remarks></remarks>
        Private Sub ValidateCreditPercentAndAmount()
            Dim _IsInvalidCredit As Boolean = False
            Dim _CreditCount As Integer = 0
            Dim _AlocatedCreditAmnt As Decimal = 0
            Dim _AlocatedCreditPrcnt As Decimal = 0

            If Me.ProcurementCredits.Count() > 0 Then
                ' Running sums stop at the first credit that pushes the percentage over 100 or the
                ' amount over TotalValue. _CreditCount then counts only the credits seen so far.
                For Each _credit As IFundRaisingProcurementCredit In Me.ProcurementCredits
                    _AlocatedCreditPrcnt = _AlocatedCreditPrcnt + _credit.CreditPercent
                    _AlocatedCreditAmnt = _AlocatedCreditAmnt + _credit.CreditAmount
                    _CreditCount = _CreditCount + 1
                    If _AlocatedCreditPrcnt > 100 OrElse _AlocatedCreditAmnt > Me.TotalValue Then
                        _IsInvalidCredit = True
                        Exit For
                    End If
                Next
            End If
            If _IsInvalidCredit = False Then
                ' With no overrun, falling short is also invalid. For example, 60 and 30 percent
                ' on a total of 100 give 90 < 100.
                _IsInvalidCredit = (_AlocatedCreditPrcnt < 100 OrElse _AlocatedCreditAmnt < Me.TotalValue)
            End If
            ' The issue is raised only when at least one credit exists, so an item with no credits
            ' always passes.
            InvalidCreditPercentIssue.Assert(_CreditCount > 0 AndAlso _IsInvalidCredit, Me, "Allocated Fundraising Credit Percent must be 100% and Allocated Fundraising Credit Amount must be same as Total Fair Market Value.")
        End Sub
        ''' <summary>
        ''' MarkReadOnlyForAutoReceipt ReadOnly Property value set
        ''' </summary>
        ''' <remarks></remarks>
        Private Sub MarkReadOnlyForAutoReceipt()
            ' AvailableQuantity is editable only for a non-tangible certificate with
            ' CreateCertificateFlag set and nothing procured. Every other item gets it from
            ' receipts.
            Me.ReadOnly("AvailableQuantity") = Not (Me.TangibleFlag = False And Me.CertificateFlag = True And Me.CreateCertificateFlag = True AndAlso Me.ProcuredQuantity <= 0)
            ' AutoCreateReceipt is editable only for an approved item with nothing procured that
            ' is not a non-tangible certificate to create, because Validate handles those
            ' certificates itself.
            Me.ReadOnly("AutoCreateReceipt") = Not (Me.ApprovedFlag AndAlso Me.ProcuredQuantity <= 0 AndAlso (Me.TangibleFlag OrElse Me.CertificateFlag = False OrElse Me.CreateCertificateFlag = False))
        End Sub
        ''' <summary>
        ''' RefreshAllocatedCredit
        ''' </summary>
        ''' <remarks></remarks>
        Public Overrides Sub RefreshAllocatedCredit()
            _AllocatedCreditPercent = 0
            _AllocatedCreditAmount = 0
            ' Sums every credit's amount and percentage from zero. For example, credits of 40 and
            ' 60 percent give an AvailableCreditPercent of 0.
            For Each _Credit As IFundRaisingProcurementCredit In Me.ProcurementCredits
                _AllocatedCreditAmount += _Credit.CreditAmount
                _AllocatedCreditPercent += _Credit.CreditPercent
            Next
            ' Marking the cache filled before notifying stops the two getters from running the sum
            ' again when bound views read them.
            _CalculatedAllocatedCredit = True
            NotifyPropertyChanged("AllocatedCreditPercent")
            NotifyPropertyChanged("AllocatedCreditAmount")
            NotifyPropertyChanged("AvailableCreditPercent")
            NotifyPropertyChanged("AvailableCreditAmount")
        End Sub
#End Region

#End Region
    End Class
End Namespace
