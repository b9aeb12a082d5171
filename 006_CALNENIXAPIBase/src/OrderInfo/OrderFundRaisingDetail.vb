' Adds business rules to the generated fund-raising detail of an order line: inherited defaults,
' field locks, validation issues and matching-gift links. SetDefaults and OnFillComplete set the
' starting read-only and required flags. After that, the overridden setters recompute dependent
' fields and issues, so the order of assignments matters; for example, turning the recurring flag
' on can default the frequency, whose setter then recomputes the next gift date. Related order
' lines, the tribute letter and matching-gift numbers are loaded on demand into private fields and
' cached there. Edits to the tribute acknowledgement address on saved rows reset
' IsAddressValidated, which makes Validate check the address again.
#Region " Namespaces "

Imports System.Text
Imports CALNENIX.API.Base.FundRaisingInfo
Imports CALNENIX.Common
Imports Milerel.DataServices.Common
Imports CALNENIX.Server.CDQP.Messages
Imports CALNENIX.API.Base.CustomerInfo
Imports System.ComponentModel
Imports CALNENIX.Interfaces
Imports CALNENIX.API.Core

#End Region


Namespace OrderInfo


    ''' <summary>
    ''' Serializable so the object can be copied with its state; every property overridden here
    ''' keeps its value in the generated base and adds rules around it.
    ''' </summary>
    <Serializable()> _
Public Class OrderFundRaisingDetail
        Inherits CALNENIX.API.Generated.OrderInfo.OrderFundRaisingDetail

#Region " Class Parameters "

        ''' <summary>
        ''' Order line of the matching gift, loaded on the first read of MatchingGiftOrderInfo and
        ''' returned as is while it is non-null.
        ''' </summary>
        Private _MatchingGiftOrderDetail As API.OrderInfo.IOrderDetail = Nothing
        ''' <summary>
        ''' Order line of the gift being matched, cached the same way by GiftBeingMatchedOrderInfo.
        ''' </summary>
        Private _GiftBeingMatchedOrderDetail As API.OrderInfo.IOrderDetail = Nothing
        ''' <summary>
        ''' Matching-gift order number read from the database by RefreshMatchingGiftInfo;
        ''' MatchingGiftOrderInfo uses it only when the MatchingGiftOrderNumber property is empty.
        ''' </summary>
        Private _MatchingGiftOrderNumber As String = String.Empty
        Private _MatchingGiftOrderLineNumber As Integer
        ''' <summary>
        ''' Letter cached by GetTributeDonationContactAcknowledgementLetter; it stays Nothing when
        ''' no letter is found, so the lookup runs again on the next call.
        ''' </summary>
        Private _TributeDonationContactAcknowledgementLetter As API.ApplicationInfo.IApplicationStandardLetter = Nothing

#End Region

#Region " Constructors "

        ''' <summary>
        ''' Each constructor only forwards to the generated base; this one restores the object
        ''' during deserialization.
        ''' </summary>
        Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.new(info, context)
        End Sub
        Public Sub New()
            MyBase.new()
        End Sub
        Public Sub New(ByVal Container As IBusinessObjectCollection)
            MyBase.new(Container)
        End Sub
        Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As DataRow)
            MyBase.new(Container, Row)
        End Sub
        Public Sub New(ByVal Schema As ISchema)
            MyBase.new(Schema)
        End Sub

#End Region

#Region " Properties "

        Public Overrides Property InTributeToSubCustomer() As Integer
            Get
                Return MyBase.InTributeToSubCustomer
            End Get
            Set(ByVal value As Integer)
                MyBase.InTributeToSubCustomer = value
                ' Once the sub id is stored, the label name is refreshed from the in-tribute-to
                ' customer the base resolves; when no customer resolves, the old label stays.
                If MyBase.InTributeToCustomer IsNot Nothing Then MyBase.InTributeToLabelName = MyBase.InTributeToCustomer.LabelName
            End Set
        End Property
        Public Overrides Property TributeTypeCode() As Core.ICode
            Get
                Return MyBase.TributeTypeCode
            End Get
            Set(ByVal value As Core.ICode)
                ' The old type string is captured before assignment so a change from set to empty
                ' can be detected.
                Dim TributeTypeString As String = Me.TributeTypeCodeString
                MyBase.TributeTypeCode = value
                ' Only a change from a non-empty type to an empty one clears the description,
                ' honoree ids and label; switching from one type to another keeps them.
                If Not String.IsNullOrEmpty(TributeTypeString) And String.IsNullOrEmpty(Me.TributeTypeCodeString) Then
                    ClearTributeAttributes()
                End If
                ' The honoree fields' locks follow the new type.
                SetReadOnlyTributeProperties()
                ' The condition handed to the issue is true when a description exists but no
                ' tribute type does; it is also evaluated in the InTributeToDescription setter, so
                ' the issue follows whichever field is edited last.
                InvalidInTributeToDescriptionIssue.Assert(Me.TributeTypeCodeString.Length = 0 AndAlso Me.InTributeToDescription.Length > 0, Me)
            End Set
        End Property
        Public Overrides Property InTributeToDescription() As String
            Get
                Return MyBase.InTributeToDescription
            End Get
            Set(ByVal value As String)
                MyBase.InTributeToDescription = value
                InvalidInTributeToDescriptionIssue.Assert(Me.TributeTypeCodeString.Length = 0 AndAlso Me.InTributeToDescription.Length > 0, Me)
            End Set
        End Property
        Public Overrides Property PlanTypeCode() As Core.ICode
            Get
                Return MyBase.PlanTypeCode
            End Get
            Set(ByVal value As Core.ICode)
                ' Assignments are dropped unless the line is in the FND subsystem (compared after
                ' upper-casing) with product type PLANNEDGIVING, the same rule
                ' SetReadOnlyProperties uses to unlock the field.
                If Me.OrderDetail IsNot Nothing AndAlso _
                    Utilities.StringsEqual(Me.OrderDetail.Subsystem.ToUpper, "FND") AndAlso _
                    Utilities.StringsEqual(Me.OrderDetail.ProductTypeCodeString, "PLANNEDGIVING") Then
                    MyBase.PlanTypeCode = value
                End If
            End Set
        End Property
        Public Overrides Property RestrictedGiftFlag() As Boolean
            Get
                Return MyBase.RestrictedGiftFlag
            End Get
            Set(ByVal value As Boolean)
                ' The flag changes only when an order line exists and its fund is missing or not
                ' restricted; otherwise the assignment is ignored and the restriction locks stay
                ' as they were.
                If CanSetRestrictedGiftFlag Then
                    MyBase.RestrictedGiftFlag = value

                    'Enable fields when GiftRestricted is "Yes"
                    Me.ReadOnly("RestrictionPurpose") = Not MyBase.RestrictedGiftFlag
                    Me.ReadOnly("RestrictionExpirationDate") = Not MyBase.RestrictedGiftFlag
                    Me.ReadOnly("RestrictedDonationRecognitionDate") = Not MyBase.RestrictedGiftFlag
                End If
            End Set
        End Property
        Public Overrides Property AnonymousFlag() As Boolean
            Get
                Return MyBase.AnonymousFlag
            End Get
            Set(ByVal value As Boolean)
                MyBase.AnonymousFlag = value
                ' Anonymity drives the List Donor As text and its lock, so both are recomputed
                ' after every change.
                SetListDonorAs()
            End Set
        End Property
        Public Overrides Property RecurringGiftFlag() As Boolean
            Get
                Return MyBase.RecurringGiftFlag
            End Get
            Set(ByVal value As Boolean)
                MyBase.RecurringGiftFlag = value
                ' Recomputes which recurring fields are editable and required; turning the flag on
                ' may default the frequency, and that setter in turn sets the next gift date.
                SetRequriedForRecurringGiftProperties()
                ' The condition is forced to False for new rows, for missing lines, for lines with
                ' a status other than A, for lines that already carry card or EFT data, and when
                ' no stored card profile is found; only an A-status saved line with a profile ties
                ' the issue to the flag.
                If Me.IsNewObjectFlag OrElse
                    Me.OrderDetail Is Nothing OrElse
                    Me.OrderDetail.LineStatusCodeString <> "A" OrElse
                    Me.OrderDetail.CCInfo IsNot Nothing OrElse
                    Me.OrderDetail.EftInfo IsNot Nothing OrElse
                    Not CusCreditCardProfileExists() Then

                    IncludeCurrentPaymentInformationIssue.Assert(False, Me)
                Else
                    IncludeCurrentPaymentInformationIssue.Assert(Me.RecurringGiftFlag, Me)
                End If
            End Set
        End Property
        Public Overrides Property GiftFrequencyCode() As Core.ICode
            Get
                Return MyBase.GiftFrequencyCode
            End Get
            Set(ByVal value As Core.ICode)
                MyBase.GiftFrequencyCode = value
                ' Changing the frequency discards the old next date, so
                ' ValidateRecurringGiftProperties computes a fresh default from the new
                ' frequency's month count.
                Me.NextRecurringGiftDate = Nothing
                ValidateRecurringGiftProperties()
            End Set
        End Property

        Public Overrides ReadOnly Property MatchingGiftOrderInfo() As API.OrderInfo.IOrderDetail
            Get
                ' The base MatchingGiftOrderNumber is used first, and the private number from
                ' RefreshMatchingGiftInfo only when that property is empty; a cached line is
                ' returned even if either number changes later.
                If (MatchingGiftOrderNumber.Length > 0) AndAlso (_MatchingGiftOrderDetail Is Nothing) Then
                    _MatchingGiftOrderDetail = GetOrderDetail(MatchingGiftOrderNumber, MatchingGiftOrderLineNumber)
                ElseIf _MatchingGiftOrderNumber.Length > 0 AndAlso _MatchingGiftOrderDetail Is Nothing Then
                    _MatchingGiftOrderDetail = GetOrderDetail(_MatchingGiftOrderNumber, _MatchingGiftOrderLineNumber)
                End If

                Return _MatchingGiftOrderDetail
            End Get

        End Property
        Public Overrides ReadOnly Property GiftBeingMatchedOrderInfo() As API.OrderInfo.IOrderDetail
            Get
                ' A lookup that finds no single line leaves the cache Nothing, so the next read
                ' tries again.
                If Me.GiftBeingMatchedOrderNumber.Length > 0 AndAlso _GiftBeingMatchedOrderDetail Is Nothing Then _
                    _GiftBeingMatchedOrderDetail = GetOrderDetail(Me.GiftBeingMatchedOrderNumber, Me.GiftBeingMatchedOrderLineNumber)
                Return _GiftBeingMatchedOrderDetail
            End Get

        End Property

        Public overrides Property TributeAcknowledgementMasterCustomerId() As String
            Get
                Return MyBase.TributeAcknowledgementMasterCustomerId
            End Get
            Set(ByVal value As String)
                MyBase.TributeAcknowledgementMasterCustomerId = value
                ' True tells the helper that the id just changed: setting an id blanks and locks
                ' the typed address fields, while clearing it only unlocks them.
                SetTributeAcknowledgementFieldsReadonly(True)
            End Set
        End Property

        Public Overrides Sub OnFillComplete()
            MyBase.OnFillComplete()
            ' After a load, the locks follow the stored values; False locks the acknowledgement
            ' fields without wiping the loaded address.
            SetReadOnlyProperties()
            Me.ReadOnly("ListDonorAs") = Me.AnonymousFlag
            SetRequriedForRecurringGiftProperties()
            SetTributeAcknowledgementFieldsReadonly(False)
            ' A loaded address counts as validated; PropChanged clears this when an address field
            ' moves off its stored value, which makes Validate check the address again.
            Me.IsAddressValidated = True
        End Sub
        Public Overrides Sub SetDefaults()
            MyBase.SetDefaults()
            ' Locks and required flags are set before values are inherited, so setters run during
            ' inheritance, such as TributeTypeCode, leave the locks matching the inherited values.
            SetReadOnlyProperties()
            SetRequiredProperties()
            ' Order number and anonymity come first, then product-driven dates and accounts, then
            ' tribute values from the fund, campaign and appeal.
            InheritOrderSpecificInformation()
            InheritProductSpecificInformation()
            InheritTributeInfo()
        End Sub

#End Region

#Region " Methods "


        Public Overrides Sub Validate()
            MyBase.Validate()
            ' The condition is true for an honoree whose customer status is DUPL.
            DuplicateCustomerIssue.Assert(Me.InTributeToCustomer IsNot Nothing AndAlso Utilities.StringsEqual(Me.InTributeToCustomer.CustomerStatusCodeString, "DUPL"), Me)
            ' Matching-gift checks apply to new rows only: a non-empty matching order number must
            ' resolve to exactly one line of product type MATCHING_GIFT.
            InvalidMatchingGiftIssue.Assert(
                Me.IsNewObjectFlag AndAlso Me.MatchingGiftOrderNumber.Length > 0 AndAlso
                            (Me.MatchingGiftOrderInfo Is Nothing OrElse Not Utilities.StringsEqual(Me.MatchingGiftOrderInfo.ProductTypeCodeString, "MATCHING_GIFT")),
                Me
            )
            ' In the same way, a non-empty gift-being-matched number must resolve to a line whose
            ' product type is CASH or PLEDGE.
            InvalidGiftBeingMatchedIssue.Assert(
                Me.IsNewObjectFlag AndAlso Me.GiftBeingMatchedOrderNumber.Length > 0 AndAlso
                            (Me.GiftBeingMatchedOrderInfo Is Nothing OrElse Not Utilities.StringInArr(Me.GiftBeingMatchedOrderInfo.ProductTypeCodeString, "CASH", "PLEDGE")),
                Me
            )

            ' Each special account, when filled in, must pass IsAccountValid; empty accounts are
            ' not checked.
            InvalidDebitAccountIssue.Assert(Me.SpecialDebitAccount.Length > 0 AndAlso Not IsAccountValid(Me.SpecialDebitAccount), Me)
            InvalidCreditAccountIssue.Assert(Me.SpecialCreditAccount.Length > 0 AndAlso Not IsAccountValid(Me.SpecialCreditAccount), Me)

            ' New rows get a recognition date of today's server date when restricted and none
            ' otherwise, replacing any entered value, and a default next recurring date when none
            ' is set.
            If Me.IsNewObjectFlag Then
                If Me.RestrictedGiftFlag = True Then
                    Me.RestrictedDonationRecognitionDate = [Global].App.ServerDateTime.Date
                Else
                    Me.RestrictedDonationRecognitionDate = Nothing
                End If
                ValidateRecurringGiftProperties()
            End If

            ' Comparing with Nothing tests against the default date, so the check applies only
            ' when a next date is set; a date earlier than the order date makes the condition
            ' true.
            InvalidNextGiftDateIssue.Assert(Me.RecurringGiftFlag AndAlso Me.NextRecurringGiftDate > Nothing AndAlso Me.NextRecurringGiftDate < Me.OrderDetail.OrderDate, Me)

            ' The acknowledgement address is checked only when it has changed since it was loaded
            ' or last accepted.
            If Not Me.IsAddressValidated Then
                ValidateTributeAcknowledgementAddress()
            End If
        End Sub
        ''' <summary>
        ''' Reads this line's matching-gift link straight from order_fnd_detail. The private number
        ''' and line are updated only when the result has exactly one table, one row and two
        ''' columns; otherwise they keep their old values, and MatchingGiftOrderInfo keeps any line
        ''' it has already cached.
        ''' </summary>
        Public Overrides Sub RefreshMatchingGiftInfo()
            Dim SB As New StringBuilder
            With SB
                .Append(" select matching_gift_order_no, matching_gift_order_line_no from order_fnd_detail with (nolock) ")
                .Append(" where matching_gift_order_no is not null and order_no = ")
                ' The order number goes through QuoteString; the line number is an integer and is
                ' appended as is.
                .Append(Functions.QuoteString(Me.OrderNumber))
                .Append(" and order_line_no = ")
                .Append(Me.OrderLineNumber.ToString)
            End With
            Dim ors As IResultSet = [Global].App.GetData(New CALNENIX.DataAccess.SimpleRequest("T1", SB.ToString(), Nothing))
            Dim ds As DataSet = ors.Unpack()
            If Not ds Is Nothing Then
                If ds.Tables.Count = 1 AndAlso ds.Tables(0).Rows.Count = 1 AndAlso ds.Tables(0).Columns.Count = 2 Then
                    Me._MatchingGiftOrderNumber = CStr(ds.Tables(0).Rows(0)(0))
                    Me._MatchingGiftOrderLineNumber = CInt(ds.Tables(0).Rows(0)(1))
                End If
            End If
        End Sub
        ''' <summary>
        ''' Loads the letter on demand. It needs a letter id, an order line to supply the
        ''' organization and unit, and an empty cache; the first letter found is cached.
        ''' </summary>
        Public Overrides Function GetTributeDonationContactAcknowledgementLetter() As API.ApplicationInfo.IApplicationStandardLetter
            If Not String.IsNullOrEmpty(Me.TributeDonationContactAcknowledgementLetterIdString) AndAlso Me._TributeDonationContactAcknowledgementLetter Is Nothing AndAlso Me.OrderDetail IsNot Nothing Then
                Dim letters As API.ApplicationInfo.IApplicationStandardLetters = CType(Me.GetCollectionReadOnly(Enumerations.NamespaceEnum.ApplicationInfo, "ApplicationStandardLetters"), API.ApplicationInfo.IApplicationStandardLetters)
                letters.Fill(Me.TributeDonationContactAcknowledgementLetterIdString, Me.OrderDetail.OrganizationId, Me.OrderDetail.OrganizationUnitId)
                If letters.Count > 0 Then
                    Me._TributeDonationContactAcknowledgementLetter = letters.Item(0)
                End If
            End If
            Return Me._TributeDonationContactAcknowledgementLetter
        End Function

#Region " Private Methods "

        ''' <summary>
        ''' Builds the donor listing text. Anonymous gifts read Anonymous. Otherwise the org unit's
        ''' hard-credit setting picks the ship-to customer (SHIP) or the bill-to customer (BILL),
        ''' using that customer's fund-raising acknowledgement name when it is non-empty and its
        ''' label name when it is not.
        ''' </summary>
        Private Sub SetListDonorAs()
            Dim newListDonorAs As String = String.Empty
            If Me.AnonymousFlag Then
                newListDonorAs = "Anonymous"
            ElseIf Me.OrderDetail.OrderMaster IsNot Nothing Then
                ' The SHIP test is a plain string comparison, while BILL is compared through
                ' StringsEqual.
                If CachedApplicationData.ApplicationDataCache.ApplicationOrganizationUnit(Me.BusinessContext.OrgId, Me.BusinessContext.OrgUnitId).GrantHardCreditCodeString = "SHIP" Then
                    If Me.OrderDetail.OrderMaster.ShipToCustomer.FundRaisingCustomer IsNot Nothing AndAlso Me.OrderDetail.OrderMaster.ShipToCustomer.FundRaisingCustomer.AcknowledgementName.Length > 0 Then
                        newListDonorAs = Me.OrderDetail.OrderMaster.ShipToCustomer.FundRaisingCustomer.AcknowledgementName
                    Else
                        newListDonorAs = Me.OrderDetail.OrderMaster.ShipToCustomer.LabelName
                    End If
                ElseIf Utilities.StringsEqual(CachedApplicationData.ApplicationDataCache.ApplicationOrganizationUnit(Me.BusinessContext.OrgId, Me.BusinessContext.OrgUnitId).GrantHardCreditCodeString, "BILL") Then
                    If Me.OrderDetail.OrderMaster.BillToCustomer.FundRaisingCustomer IsNot Nothing AndAlso Me.OrderDetail.OrderMaster.BillToCustomer.FundRaisingCustomer.AcknowledgementName.Length > 0 Then
                        newListDonorAs = Me.OrderDetail.OrderMaster.BillToCustomer.FundRaisingCustomer.AcknowledgementName
                    Else
                        newListDonorAs = Me.OrderDetail.OrderMaster.BillToCustomer.LabelName
                    End If
                End If

                ' Any other hard-credit setting, or an empty name from the chosen customer, falls
                ' back to the ship-to label.
                If String.IsNullOrEmpty(newListDonorAs) Then
                    newListDonorAs = Me.OrderDetail.OrderMaster.ShipToCustomer.LabelName
                End If
            End If

            ' The field is unlocked just long enough to write a changed value and then locked only
            ' for anonymous gifts; a gift that is not anonymous and has no order master gets empty
            ' text.
            If Not Utilities.StringsEqual(Me.ListDonorAs, newListDonorAs) Then
                MyBase.ReadOnly("ListDonorAs") = False
                ListDonorAs = newListDonorAs
            End If
            MyBase.ReadOnly("ListDonorAs") = Me.AnonymousFlag
        End Sub
        ''' <summary>
        ''' Copies anonymity from the hard-credit customer's fund-raising record: ship-to when the
        ''' org unit setting is SHIP, bill-to for any other setting. Without a fund-raising record
        ''' the flag is left as is; setting AnonymousFlag also refreshes List Donor As.
        ''' </summary>
        Private Sub SetAnonymousFlagFromDonor()
            If Not Me.OrderDetail Is Nothing AndAlso _
                    Not Me.OrderDetail.Product Is Nothing AndAlso _
                    Utilities.StringsEqual(Me.OrderDetail.Subsystem, "FND") Then

                With Me.OrderDetail
                    If CachedApplicationData.ApplicationDataCache.ApplicationOrganizationUnit(Me.BusinessContext.OrgId, Me.BusinessContext.OrgUnitId).GrantHardCreditCodeString = "SHIP" Then
                        If .OrderMaster.ShipToCustomer.FundRaisingCustomer IsNot Nothing Then
                            Me.AnonymousFlag = .OrderMaster.ShipToCustomer.FundRaisingCustomer.AnonymousFlag
                        End If
                    Else
                        If .OrderMaster.BillToCustomer.FundRaisingCustomer IsNot Nothing Then
                            Me.AnonymousFlag = .OrderMaster.BillToCustomer.FundRaisingCustomer.AnonymousFlag
                        End If
                    End If

                End With
            End If
        End Sub
        Private Sub InheritOrderSpecificInformation()
            If Not Me.OrderDetail Is Nothing AndAlso _
                Not Me.OrderDetail.Product Is Nothing AndAlso _
                    Utilities.StringsEqual(Me.OrderDetail.Subsystem, "FND") Then
                With Me.OrderDetail
                    Me.OrderNumber = .OrderNumber
                    Me.OrderLineNumber = .OrderLineNumber
                    Me.CreateTransactionFlag = .Product.CreateTransactionFlag
                    Me.SetAnonymousFlagFromDonor()
                    ' Runs again so the listing is filled even when SetAnonymousFlagFromDonor did
                    ' not reach the AnonymousFlag setter.
                    Me.SetListDonorAs()
                End With
            End If
        End Sub
        ''' <summary>
        ''' The product type decides the inherited values; nothing happens without an order line
        ''' that has an order master.
        ''' </summary>
        Private Sub InheritProductSpecificInformation()
            Dim theAccount As API.ProductInfo.IProductAccount
            If Not Me.OrderDetail Is Nothing AndAlso Not Me.OrderDetail.OrderMaster Is Nothing Then
                With Me.OrderDetail
                    Select Case .ProductTypeCodeString 'Set dates to the order date for Pledges
                        ' A pledge starts and ends on the order date, takes its frequency and
                        ' period count from the runtime defaults, and sets the installment to the
                        ' line's total.
                        Case "PLEDGE"
                            Me.PledgeStartDate = .OrderDate
                            Me.PledgeEndDate = .OrderDate
                            Me.PledgePaymentFrequencyCode.Code = [Global].App.ApplicationRuntimeParameters.DefaultPledgePayFrequency
                            Me.PledgePeriods = [Global].App.ApplicationRuntimeParameters.DefaultPledgePeriod
                            Me.InstallmentAmount = .BaseTotalAmount
                        Case "INKIND"
                            ' In-kind gifts take the in-kind expense account of the product
                            ' account effective on the order master's date; with no such account
                            ' the debit account is left unchanged.
                            theAccount = .Product.Accounts.GetProductAccountForDate(.OrderMaster.OrderDate)
                            If theAccount IsNot Nothing Then
                                Me.SpecialDebitAccount = theAccount.InKindExpenseAccountString
                            End If
                        Case "ASSET", "STOCK"
                            ' Assets and stock take the fund-raising asset account of that product
                            ' account instead.
                            theAccount = Me.OrderDetail.Product.Accounts.GetProductAccountForDate(.OrderMaster.OrderDate)
                            If theAccount IsNot Nothing Then
                                Me.SpecialDebitAccount = theAccount.FundRaisingAssetAccountString 'InKindExpense changed to FundRaisingAsset
                            End If
                    End Select
                    ' Recurring locks are refreshed after the product values, and the product's
                    ' tribute letter id is copied when the product has a fund-raising record.
                    Me.SetRequriedForRecurringGiftProperties()
                    If .Product IsNot Nothing AndAlso .Product.FundRaisingProduct IsNot Nothing Then
                        Me.TributeDonationContactAcknowledgementLetterIdString = .Product.FundRaisingProduct.TributeDonationContactAcknowledgementLetterIdString
                    End If
                End With
            End If
        End Sub
        ''' <summary>
        ''' Fund, campaign and appeal are tried in that order; because GetTributeInfo acts only
        ''' while the tribute type is empty, the first source that carries a type supplies all the
        ''' tribute values.
        ''' </summary>
        Private Sub InheritTributeInfo()
            If Not Me.OrderDetail Is Nothing Then
                With Me.OrderDetail
                    Me.GetTributeInfo(.FundInfo)
                    Me.GetTributeInfo(.CampaignInfo)
                    Me.GetTributeInfo(.AppealInfo)
                End With
            End If
        End Sub
        ''' <summary>
        ''' The source is read by property name, so it must expose TributeTypeCodeString,
        ''' InTributeToDescription, InTributeToMasterCustomer and InTributeToSubCustomer.
        ''' </summary>
        Private Sub GetTributeInfo(ByVal FundBO As Core.BusinessObject)
            If Not Me.OrderDetail Is Nothing AndAlso _
                    String.IsNullOrEmpty(Me.TributeTypeCodeString) AndAlso _
                    FundBO IsNot Nothing AndAlso _
                    FundBO.GetPropertyValue("TributeTypeCodeString").ToString.Length > 0 Then
                ' The type is set first through the overriding setter, which unlocks the honoree
                ' fields before they are filled; the master id is set before the sub id so the
                ' label lookup in InTributeToSubCustomer sees both.
                Me.TributeTypeCode = CType(Me.TributeTypeCode.List(FundBO.GetPropertyValue("TributeTypeCodeString").ToString).ToCodeObject, Core.ICode)
                Me.InTributeToDescription = CStr(FundBO.GetPropertyValue("InTributeToDescription"))
                Me.InTributeToMasterCustomer = CStr(FundBO.GetPropertyValue("InTributeToMasterCustomer"))
                Me.InTributeToSubCustomer = CInt(FundBO.GetPropertyValue("InTributeToSubCustomer"))
            End If
        End Sub
        ''' <summary>
        ''' An account counts as valid when the GL account masters filtered by that account and
        ''' ActiveFlag Y return at least one row.
        ''' </summary>
        Private Function IsAccountValid(ByVal AccountNumber As String) As Boolean
            Dim matches As API.GeneralLedgerInfo.IGLAccountMasters = CType(Me.GetCollection(Enumerations.NamespaceEnum.GeneralLedgerInfo, "GLAccountMasters"), API.GeneralLedgerInfo.IGLAccountMasters)
            With matches
                .Filter.Add("Account", AccountNumber)
                .Filter.Add("ActiveFlag", "Y")
                .Fill()
            End With
            Return matches.Count > 0
        End Function

#Region " Setting Properties ReadOnly Status "

        ''' <summary>
        ''' The flag is true when a tribute type is set, and the honoree fields are made editable in
        ''' that case; with no type they are locked.
        ''' </summary>
        Private Sub SetReadOnlyTributeProperties()
            Dim ReadOnlyFlag As Boolean
            If Me.TributeTypeCodeString.Length > 0 Then
                ReadOnlyFlag = True
            End If
            Me.ReadOnly("InTributeToMasterCustomer") = Not ReadOnlyFlag
            Me.ReadOnly("InTributeToSubCustomer") = Not ReadOnlyFlag
            Me.ReadOnly("InTributeToLabelName") = Not ReadOnlyFlag
        End Sub
        ''' <summary>
        ''' Locks follow the line's subsystem, product type and status. The local ReadOnlyFlag is
        ''' reused: in its first use True means editable, and in its second True means locked.
        ''' </summary>
        Private Sub SetReadOnlyProperties()
            Dim ReadOnlyFlag As Boolean
            Dim AnyProduct As Boolean

            Me.ReadOnly("PlanTypeCode") = Not (Me.OrderDetail IsNot Nothing AndAlso Utilities.StringsEqual(Me.OrderDetail.Subsystem.ToUpper, "FND") AndAlso Utilities.StringsEqual(Me.OrderDetail.ProductTypeCodeString, "PLANNEDGIVING"))

            'Enable SpecialDebitAccount only when it's New Object or Pending Status.
            If Me.OrderDetail IsNot Nothing Then
                ' Special accounts are editable only on new or P-status lines of FND in-kind,
                ' asset or stock products; every other case leaves the flag False and locks both
                ' accounts.
                If Me.IsNewObjectFlag OrElse Utilities.StringsEqual(Me.OrderDetail.LineStatusCodeString, "P") Then
                    ReadOnlyFlag = Utilities.StringsEqual(Me.OrderDetail.Subsystem.ToUpper, "FND") AndAlso Utilities.StringInArr(Me.OrderDetail.ProductTypeCodeString, "INKIND", "ASSET", "STOCK")
                End If
            End If

            Me.ReadOnly("SpecialDebitAccount") = Not ReadOnlyFlag
            Me.ReadOnly("SpecialCreditAccount") = Not ReadOnlyFlag

            ' Stock symbol, shares and brokerage fields open only for FND stock; description, sale
            ' date and sale value also open for FND assets.
            If Me.OrderDetail IsNot Nothing AndAlso Utilities.StringsEqual(Me.OrderDetail.Subsystem.ToUpper, "FND") AndAlso Utilities.StringsEqual(Me.OrderDetail.ProductTypeCodeString, "STOCK") Then
                AnyProduct = False
            Else
                AnyProduct = True
            End If

            If Me.OrderDetail IsNot Nothing AndAlso Utilities.StringsEqual(Me.OrderDetail.Subsystem.ToUpper, "FND") AndAlso Utilities.StringInArr(Me.OrderDetail.ProductTypeCodeString, "STOCK", "ASSET") Then
                ReadOnlyFlag = False
            Else
                ReadOnlyFlag = True
            End If
            Me.ReadOnly("StockSymbol") = AnyProduct
            Me.ReadOnly("StockDescription") = ReadOnlyFlag
            Me.ReadOnly("SaleDate") = ReadOnlyFlag
            Me.ReadOnly("ValueOnSaleDate") = ReadOnlyFlag
            Me.ReadOnly("StockShares") = AnyProduct
            ' Estimated value is editable for FND in-kind, asset, stock and planned-giving lines.
            Me.ReadOnly("EstimatedValue") = Not (Me.OrderDetail IsNot Nothing AndAlso Utilities.StringsEqual(Me.OrderDetail.Subsystem.ToUpper, "FND") AndAlso Utilities.StringInArr(Me.OrderDetail.ProductTypeCodeString, "INKIND", "ASSET", "STOCK", "PLANNEDGIVING"))
            Me.ReadOnly("BrokerageFirm") = AnyProduct
            Me.ReadOnly("BrokerageContactName") = AnyProduct
            Me.ReadOnly("BrokerageContactPhone") = AnyProduct

            'Editable when gift is restricted (if RestrictedGiftFlag is "Yes")
            Me.ReadOnly("RestrictionPurpose") = Not Me.RestrictedGiftFlag
            Me.ReadOnly("RestrictionExpirationDate") = Not Me.RestrictedGiftFlag
            Me.ReadOnly("RestrictedDonationRecognitionDate") = Not Me.RestrictedGiftFlag

            ' Honoree locks are recomputed last so they follow the current tribute type.
            SetReadOnlyTributeProperties()

        End Sub
        Private Sub SetRequiredProperties()
            'Pledge Start Date and End Date are set as required fields only if the default pledge period > 0
            Dim IsPledges As Boolean = Me.OrderDetail IsNot Nothing AndAlso Utilities.StringsEqual(Me.OrderDetail.Subsystem.ToUpper, "FND") AndAlso Utilities.StringsEqual(Me.OrderDetail.ProductTypeCodeString, "PLEDGE")
            ' Frequency and period count are required only on FND pledge lines.
            Me.Required("PledgePaymentFrequencyCode") = IsPledges
            Me.Required("PledgePeriods") = IsPledges
            ' With a default pledge period of 0, the date flags are not touched and keep whatever
            ' the base set.
            If [Global].App.ApplicationRuntimeParameters.DefaultPledgePeriod > 0 Then
                Me.Required("PledgeStartDate") = IsPledges
                Me.Required("PledgeEndDate") = IsPledges
            End If
            ' The debit account is required for in-kind, asset and stock products, whatever the
            ' subsystem.
            Me.Required("SpecialDebitAccount") = Me.OrderDetail IsNot Nothing AndAlso Utilities.StringInArr(Me.OrderDetail.ProductTypeCodeString, "INKIND", "ASSET", "STOCK")
        End Sub
        ''' <summary>
        ''' The flag is editable on a line whose status is not C and whose fund-raising product
        ''' allows recurring gifts, and only while the row is new or its stored flag is empty or N;
        ''' once the flag is saved as recurring, it is locked.
        ''' </summary>
        Private Sub SetRequriedForRecurringGiftProperties()
            If Not Me.OrderDetail Is Nothing AndAlso Not Me.OrderDetail.LineStatusCodeString = "C" AndAlso _
                    Not Me.OrderDetail.Product Is Nothing AndAlso Not Me.OrderDetail.Product.FundRaisingProduct Is Nothing AndAlso Me.OrderDetail.Product.FundRaisingProduct.AllowRecurringGiftFlag AndAlso _
                    (Me.IsNewObjectFlag OrElse _
                    String.IsNullOrEmpty(CStr(Me.GetOriginalPropertyValue("RecurringGiftFlag"))) OrElse _
                    Me.GetOriginalPropertyValue("RecurringGiftFlag").ToString = "N") Then
                MyBase.ReadOnly("RecurringGiftFlag") = False
            Else
                MyBase.ReadOnly("RecurringGiftFlag") = True
            End If

            If Me.RecurringGiftFlag Then
                MyBase.ReadOnly("RecurringGiftStatusCode") = False
                MyBase.ReadOnly("NextRecurringGiftDate") = False
                MyBase.ReadOnly("GiftFrequencyCode") = False
                MyBase.ReadOnly("NextRecurringGiftAmount") = False

                ' Defaults apply only to a dirty object, so a freshly loaded row keeps empty
                ' codes; setting the frequency to MONTHLY runs its setter, which resets and
                ' recomputes the next gift date.
                If Me.RecurringGiftStatusCodeString.Length = 0 AndAlso Me.IsDirty Then
                    Me.RecurringGiftStatusCode = CType(Me.RecurringGiftStatusCode.List("ACTIVE").ToCodeObject, Core.ICode)
                End If
                If Me.GiftFrequencyCodeString.Length = 0 AndAlso Me.IsDirty Then
                    Me.GiftFrequencyCode = CType(Me.GiftFrequencyCode.List("MONTHLY").ToCodeObject, Core.ICode)
                End If
                ' While the gift recurs, the next amount always follows the line's base unit
                ' price.
                Me.NextRecurringGiftAmount = Me.OrderDetail.BaseUnitPrice
            Else
                ' Turning recurring off clears both codes on dirty objects and clears any next
                ' date, then locks the fields.
                If Me.GiftFrequencyCodeString.Length > 0 AndAlso Me.IsDirty Then Me.GiftFrequencyCode = New Core.Code
                If Me.RecurringGiftStatusCodeString.Length > 0 AndAlso Me.IsDirty Then Me.RecurringGiftStatusCode = New Core.Code
                If Me.NextRecurringGiftDate > Nothing Then Me.NextRecurringGiftDate = Nothing

                MyBase.ReadOnly("RecurringGiftStatusCode") = True
                MyBase.ReadOnly("NextRecurringGiftDate") = True
                MyBase.ReadOnly("GiftFrequencyCode") = True
                MyBase.ReadOnly("NextRecurringGiftAmount") = True
            End If

            ' Frequency, status and next date are required exactly when the gift recurs.
            MyBase.Required("GiftFrequencyCode") = Me.RecurringGiftFlag
            MyBase.Required("RecurringGiftStatusCode") = Me.RecurringGiftFlag
            MyBase.Required("NextRecurringGiftDate") = Me.RecurringGiftFlag
        End Sub

#End Region

        ''' <summary>
        ''' Looks for a stored card profile that paid this order line: payment transactions of type
        ''' 1 for the order and line are joined through their receipts and batches to profiles with
        ''' the same customer, card reference, handler and merchant.
        ''' </summary>
        Private Function CusCreditCardProfileExists() As Boolean
            'See if payment instrument set up. Looks back based on order detail object on database. If good, CusCreditCardProfileId will be found
            Dim CcId As Long
            Dim SB As New StringBuilder
            With SB
                ' isnull turns no match into 0, so the query returns a single row and a positive
                ' id means a profile exists.
                .AppendLine(" select isnull(max(ccp.cus_credit_card_profile_id), 0) ")
                .AppendLine(" from far_txn (NOLOCK) ft, far_receipt (NOLOCK) fr, cus_credit_card_profile (NOLOCK) ccp, far_batch_detail (NOLOCK) b ")
                .AppendLine(" where fr.org_id = b.org_id AND fr.org_unit_id = b.org_unit_id AND fr.batch = b.batch ")
                .AppendLine(" AND fr.receipt_type_code = b.receipt_type_code AND fr.currency_code = b.currency_code ")
                .AppendLine(" AND fr.master_customer_id = ccp.master_customer_id AND fr.sub_customer_id = ccp.sub_customer_id ")
                .AppendLine(" AND fr.cc_reference = ccp.cc_reference AND b.payment_handler_code = ccp.payment_handler ")
                .AppendLine(" AND b.merchant_id = ccp.merchant_id AND fr.receipt_no = ft.receipt_no AND ft.txn_type_code = '1' AND ft.order_no = ")
                .AppendLine(Functions.QuoteString(Me.OrderNumber))
                .AppendLine(" AND ft.order_line_no = ")
                .AppendLine(Me.OrderLineNumber.ToString)
            End With
            Dim ors As IResultSet = [Global].App.GetData(New CALNENIX.DataAccess.SimpleRequest("T1", SB.ToString(), Nothing))
            Dim ds As DataSet = ors.Unpack()
            ' A missing data set, an unexpected shape, a non-numeric value or 0 all count as no
            ' profile.
            If ds Is Nothing OrElse Not (ds.Tables.Count = 1 AndAlso ds.Tables(0).Rows.Count = 1 AndAlso Long.TryParse(CStr(ds.Tables(0).Rows(0)(0)), CcId) AndAlso CcId > 0) Then
                Return False
            Else
                Return True
            End If
        End Function
        ''' <summary>
        ''' Fills the next gift date only when the gift recurs, a frequency is set and no date
        ''' exists. The frequency code's Option1 gives the number of months to add, defaulting to 1
        ''' when the code is missing or Option1 is not an integer. With an Option1 of 3, the date
        ''' becomes three months after the order master's date, or after today's server date when
        ''' there is no master.
        ''' </summary>
        Private Sub ValidateRecurringGiftProperties()
            ' Set a default value for next recurring gift date
            If Me.RecurringGiftFlag AndAlso Me.GiftFrequencyCodeString.Length > 0 AndAlso Me.NextRecurringGiftDate = Nothing Then
                Dim giftFreq As API.ApplicationInfo.IApplicationCode = CachedApplicationData.ApplicationDataCache.ApplicationCode("FND", "GIFT_FREQUENCY", Me.GiftFrequencyCodeString)
                Dim startDate As Date
                Dim numOfMonths As Integer
                If giftFreq Is Nothing OrElse Not Integer.TryParse(giftFreq.Option1, numOfMonths) Then
                    numOfMonths = 1
                End If
                If Me.OrderDetail Is Nothing OrElse Me.OrderDetail.OrderMaster Is Nothing Then
                    startDate = [Global].App.ServerDateTime.Date
                Else
                    startDate = Me.OrderDetail.OrderMaster.OrderDate
                End If
                Me.NextRecurringGiftDate = startDate.AddMonths(numOfMonths)
            End If
        End Sub

        ''' <summary>
        ''' Returns the first revenue distribution, in collection order, whose begin date is on or
        ''' before the given date and whose end date is on or after it or unset; returns Nothing
        ''' when none qualifies.
        ''' </summary>
        Private Function GetRevenueDistributionByDate(ByVal oProduct As API.ProductInfo.IProduct, ByVal oOrderDate As Date) As API.ProductInfo.IProductRevenueDistribution
            Dim result As API.ProductInfo.IProductRevenueDistribution = Nothing
            For Each dist As API.ProductInfo.IProductRevenueDistribution In oProduct.RevenueDistributions
                If oOrderDate >= dist.EffectiveBeginDate Then
                    If oOrderDate <= dist.EffectiveEndDate OrElse dist.EffectiveEndDate = Nothing Then
                        result = dist
                        Exit For
                    End If
                End If
            Next
            Return result
        End Function
        ''' <summary>
        ''' True only when an order line exists and its fund is missing or not restricted.
        ''' </summary>
        Private ReadOnly Property CanSetRestrictedGiftFlag() As Boolean
            Get
                If Not Me.OrderDetail Is Nothing AndAlso (Me.OrderDetail.FundInfo Is Nothing OrElse Not Me.OrderDetail.FundInfo.RestrictedFlag) Then
                    Return True
                End If
                Return False
            End Get
        End Property
        ''' <summary>
        ''' Empties the tribute values: description and master id are set to null through the base,
        ''' the sub id goes to 0 through its own setter, and the label is blanked directly.
        ''' </summary>
        Private Sub ClearTributeAttributes()
            If Not String.IsNullOrEmpty(Me.InTributeToDescription) Then MyBase.SetNull("InTributeToDescription")
            If Not String.IsNullOrEmpty(Me.InTributeToMasterCustomer) Then MyBase.SetNull("InTributeToMasterCustomer")
            If Not Me.InTributeToSubCustomer = 0 Then Me.InTributeToSubCustomer = 0
            MyBase.InTributeToLabelName = String.Empty
        End Sub
        ''' <summary>
        ''' Fills order details for one order and line; any count other than one returns Nothing.
        ''' </summary>
        Private Function GetOrderDetail(ByVal OrderNumber As String, ByVal OrderLineNumber As Integer) As API.OrderInfo.IOrderDetail
            Dim Details As API.OrderInfo.IOrderDetails = CType(Me.GetCollection(Enumerations.NamespaceEnum.OrderInfo, "OrderDetails"), API.OrderInfo.IOrderDetails)
            Details.Fill(OrderNumber, OrderLineNumber)
            If Details.Count = 1 Then Return Details.Item(0)
            Return Nothing
        End Function
        ''' <summary>
        ''' Queues an update of ORDER_FND_DETAIL for the row given by OrderNo and OrderLineNo,
        ''' writing this object's own OrderNumber and OrderLineNumber as its matching-gift link,
        ''' stamping the operator and server time, and incrementing CONCURRENCY_ID.
        ''' </summary>
        Private Sub GetAddMatchingGiftOrderCommand(ByVal oRequestSet As DataAccess.RequestSet, ByVal OrderNo As String, ByVal OrderLineNo As Integer)
            Dim ur As DataAccess.UpdateRequest = Nothing
            ur = New DataAccess.UpdateRequest()
            ur.TableName = "ORDER_FND_DETAIL"
            ur.AddColumn("MATCHING_GIFT_ORDER_NO", OrderNumber, True)
            ur.AddColumn("MATCHING_GIFT_ORDER_LINE_NO", OrderLineNumber.ToString, False)
            ur.AddColumn("MODOPER", Me.AddModOperatorAlias, True)
            ur.AddColumn("MODDATE", Functions.InvariantDateFormat([Global].App.ServerDateTime), True)
            ' A False last argument goes with numbers and SQL expressions such as CONCURRENCY_ID+1
            ' and NULL, and True with text values.
            ur.AddColumn("CONCURRENCY_ID", "CONCURRENCY_ID+1", False)
            ur.AddCondition(String.Format("ORDER_NO={0} AND ORDER_LINE_NO={1}", Functions.QuoteString(OrderNo), OrderLineNo))
            oRequestSet.Add(ur)
        End Sub
        ''' <summary>
        ''' Queues the reverse update on the given row: a NULL matching order number and a matching
        ''' line of 0.
        ''' </summary>
        Private Sub GetDeleteMatchingGiftOrderCommand(ByVal oRequestSet As DataAccess.RequestSet, ByVal OrderNo As String, ByVal OrderLineNo As Integer)
            Dim ur As DataAccess.UpdateRequest = Nothing
            ur = New DataAccess.UpdateRequest()
            ur.TableName = "ORDER_FND_DETAIL"
            ur.AddColumn("MATCHING_GIFT_ORDER_NO", "NULL", False)
            ur.AddColumn("MATCHING_GIFT_ORDER_LINE_NO", "0", False)
            ur.AddColumn("CONCURRENCY_ID", "CONCURRENCY_ID+1", False)
            ur.AddColumn("MODOPER", Me.AddModOperatorAlias, True)
            ur.AddColumn("MODDATE", Functions.InvariantDateFormat([Global].App.ServerDateTime), True)
            ur.AddCondition(String.Format("ORDER_NO={0} AND ORDER_LINE_NO={1}", Functions.QuoteString(OrderNo), OrderLineNo))
            oRequestSet.Add(ur)
        End Sub

#End Region

#End Region

#Region " Functions "

        ''' <summary>
        ''' The single update is saved at once; the result is True whenever SaveData returns a
        ''' result set.
        ''' </summary>
        Public Overrides Function AddMatchingGiftOrder(ByVal OrderNo As String, ByVal OrderLineNo As Integer) As Boolean
            Dim rs As New DataAccess.RequestSet
            Me.GetAddMatchingGiftOrderCommand(rs, OrderNo, OrderLineNo)
            Dim result As IResultSet = [Global].SaveData(rs)
            Return Not result Is Nothing
        End Function
        Public Overrides Function DeleteMatchingGiftOrder(ByVal OrderNo As String, ByVal OrderLineNo As Integer) As Boolean
            Dim rs As New DataAccess.RequestSet
            Me.GetDeleteMatchingGiftOrderCommand(rs, OrderNo, OrderLineNo)
            Dim result As IResultSet = [Global].SaveData(rs)
            Return Not result Is Nothing
        End Function
        ''' <summary>
        ''' The source link is removed and the target link added in one request set, so both updates
        ''' reach SaveData together.
        ''' </summary>
        Public Overrides Function UpdateMatchingGiftOrder(ByVal SourceOrderNo As String, ByVal SourceOrderLineNo As Integer, ByVal TargetOrderNo As String, ByVal TargetOrderLineNo As Integer) As Boolean
            Dim rs As New DataAccess.RequestSet
            Me.GetDeleteMatchingGiftOrderCommand(rs, SourceOrderNo, SourceOrderLineNo)
            Me.GetAddMatchingGiftOrderCommand(rs, TargetOrderNo, TargetOrderLineNo)
            Dim result As IResultSet = [Global].SaveData(rs)
            Return Not result Is Nothing
        End Function

#End Region

#Region " Properties not stored on database "

        Public Overrides ReadOnly Property FormattedOrderOrderLineNumber() As String
            Get
                Return String.Format("{0}-{1}", Me.OrderDetail.OrderNumber, Me.OrderDetail.OrderLineNumber)
            End Get
        End Property

        ''' <summary>
        ''' For a line that is not itself a matching gift, splits the matching gift's total evenly
        ''' across all the orders it matches: a total of 300 over three matched orders gives 100.
        ''' With no matching order or no matched orders, the result is 0.
        ''' </summary>
        Public Overrides ReadOnly Property MatchedDonationAmount() As Decimal
            Get
                Dim ReturnVal As Decimal = 0

                If Me.OrderDetail.ProductTypeCodeString <> "MATCHING_GIFT" AndAlso Not Me.MatchingGiftOrderInfo Is Nothing AndAlso (Me.MatchingGiftOrderInfo.OrderFundRaisingDetail.MatchedGiftOrders).Count > 0 Then
                    ReturnVal = Me.MatchingGiftOrderInfo.BaseTotalAmount / (Me.MatchingGiftOrderInfo.OrderFundRaisingDetail.MatchedGiftOrders).Count
                End If

                Return ReturnVal
            End Get
        End Property
        ''' <summary>
        ''' The name comes from the bill-to customer of this object's order master.
        ''' </summary>
        Public Overrides ReadOnly Property MatchingGiftDonorName() As String
            Get
                Return Me.OrderMaster.BillToCustomer.LabelName
            End Get
        End Property
        Public Overrides ReadOnly Property MatchingGiftTotalAmount() As Decimal
            Get
                Return Me.OrderDetail.BaseTotalAmount
            End Get
        End Property

#End Region

#Region " Properties that could potentially be stored on the database "

#Region " TributeAcknowledgement "

        ''' <summary>
        ''' A non-empty acknowledgement customer id locks every typed acknowledgement field; the
        ''' fields are blanked only when the caller reports that the id just changed, so loading a
        ''' row keeps its stored values.
        ''' </summary>
        Private Sub SetTributeAcknowledgementFieldsReadonly(ByVal MasterCustomerIdChanged As Boolean)
            Dim ReadOnlyFlag As Boolean = Not String.IsNullOrEmpty(Me.TributeAcknowledgementMasterCustomerId)
            If ReadOnlyFlag AndAlso MasterCustomerIdChanged Then
                Me.TributeAcknowledgementToAddress1 = String.Empty
                Me.TributeAcknowledgementToAddress2 = String.Empty
                Me.TributeAcknowledgementToCity = String.Empty
                Me.TributeAcknowledgementToCompanyName = String.Empty
                Me.TributeAcknowledgementToCountryCode = New Core.Code
                Me.TributeAcknowledgementToEmailAddress = String.Empty
                Me.TributeAcknowledgementToFirstName = String.Empty
                Me.TributeAcknowledgementToLastName = String.Empty
                Me.TributeAcknowledgementToPostalCode = String.Empty
                Me.TributeAcknowledgementToPrefix = New Core.Code
                Me.TributeAcknowledgementToState = String.Empty
            End If
            MyBase.ReadOnly("TributeAcknowledgementToAddress1") = ReadOnlyFlag
            MyBase.ReadOnly("TributeAcknowledgementToAddress2") = ReadOnlyFlag
            MyBase.ReadOnly("TributeAcknowledgementToCity") = ReadOnlyFlag
            MyBase.ReadOnly("TributeAcknowledgementToCompanyName") = ReadOnlyFlag
            MyBase.ReadOnly("TributeAcknowledgementToCountryCode") = ReadOnlyFlag
            MyBase.ReadOnly("TributeAcknowledgementToEmailAddress") = ReadOnlyFlag
            MyBase.ReadOnly("TributeAcknowledgementToFirstName") = ReadOnlyFlag
            MyBase.ReadOnly("TributeAcknowledgementToLastName") = ReadOnlyFlag
            MyBase.ReadOnly("TributeAcknowledgementToPostalCode") = ReadOnlyFlag
            MyBase.ReadOnly("TributeAcknowledgementToPrefix") = ReadOnlyFlag
            MyBase.ReadOnly("TributeAcknowledgementToState") = ReadOnlyFlag
        End Sub
        ''' <summary>
        ''' Runs only for a typed address, meaning no acknowledgement customer and a non-empty first
        ''' line. A missing country falls back to the organization default before validation, and
        ''' any earlier issue under the same key is removed so an old result does not linger.
        ''' </summary>
        Private Sub ValidateTributeAcknowledgementAddress()
            If String.IsNullOrEmpty(Me.TributeAcknowledgementMasterCustomerId) AndAlso Not String.IsNullOrEmpty(Me.TributeAcknowledgementToAddress1) Then
                Dim AddressResponse As ValidateAddressResponse
                Dim DefaultCountryCode As String
                Dim AddressKey As String = AddressValidationIssue.GetKey(Me, CStr(0))
                DefaultCountryCode = CachedApplicationData.ApplicationDataCache.ApplicationOrganization(Me.BusinessContext.OrgId).DefaultCountryCodeString
                If String.IsNullOrEmpty(Me.TributeAcknowledgementToCountryCodeString) Then Me.TributeAcknowledgementToCountryCodeString = DefaultCountryCode

                ClearValidationIssue(AddressKey)

                AddressResponse = CustomerHelper.GetValidatedAddress(Me.TributeAcknowledgementToAddress1, Me.TributeAcknowledgementToAddress2, String.Empty, String.Empty, _
                    Me.TributeAcknowledgementToCity, Me.TributeAcknowledgementToState, Me.TributeAcknowledgementToPostalCode, Me.TributeAcknowledgementToCountryCodeString, String.Empty, DefaultCountryCode)

                ' A response with neither a status nor a status code is accepted outright; a null
                ' response changes nothing.
                If AddressResponse IsNot Nothing Then
                    If String.IsNullOrEmpty(AddressResponse.Status) AndAlso String.IsNullOrEmpty(AddressResponse.StatusCode) Then
                        Me.AcceptValidatedTributeAcknowledgementAddress(AddressResponse)
                    Else
                        CustomerHelper.AddressInterfaceCheck(Me.TributeAcknowledgementToCountryCodeString)
                        ' Otherwise an issue holds both the entered address and the returned one,
                        ' so the user can compare them.
                        Dim AV As New AddressValidationIssue(Me, CStr(0), ". Continue?", "Address cannot be validated. ", AddressResponse, "0")
                        With AV
                            .UserAddress1 = Me.TributeAcknowledgementToAddress1
                            .UserAddress2 = Me.TributeAcknowledgementToAddress2
                            .UserAddressCity = Me.TributeAcknowledgementToCity
                            .UserAddressState = Me.TributeAcknowledgementToState
                            .UserAddressPostalCode = Me.TributeAcknowledgementToPostalCode

                            .SystemAddress1 = AddressResponse.AddressLine1
                            .SystemAddress2 = AddressResponse.AddressLine2
                            .SystemAddress3 = AddressResponse.AddressLine3
                            .SystemAddress4 = AddressResponse.AddressLine4
                            .SystemAddressCity = AddressResponse.City
                            .SystemAddressState = AddressResponse.StateProvince
                            .SystemAddressPostalCode = AddressResponse.PostalCode
                            .SystemAddressPostalErrorCode = AddressResponse.StatusCode
                            .SystemAddressPostalErrorDescr = AddressResponse.StatusDescription
                        End With
                        Me.ValidationIssues.Add(AV)
                        ' If the issue already has a response, the returned address is taken and
                        ' the issue removed; if not, the issue becomes an error and its responses
                        ' are cleared.
                        If AV.Responded Then
                            Me.AcceptValidatedTributeAcknowledgementAddress(AddressResponse)
                            ClearValidationIssue(AV.Key)
                        Else
                            AV.Severity = Core.Validation.IssueSeverityEnum.Error
                            AV.Message = "Tribute acknowledgement address could not be validated or was cancelled." 'customized message
                            AV.Responses.Clear()
                        End If
                    End If
                End If
            End If
        End Sub
        Private Sub AcceptValidatedTributeAcknowledgementAddress(ByVal AddressResponse As ValidateAddressResponse)
            If AddressResponse IsNot Nothing Then
                Me.TributeAcknowledgementToAddress1 = AddressResponse.AddressLine1
                Me.TributeAcknowledgementToAddress2 = AddressResponse.AddressLine2
                Me.TributeAcknowledgementToCity = AddressResponse.City
                Me.TributeAcknowledgementToState = AddressResponse.StateProvince
                Me.TributeAcknowledgementToPostalCode = AddressResponse.PostalCode
                Me.TributeAcknowledgementToCountryCodeString = AddressResponse.Country
                Me.IsAddressValidated = True
            End If
        End Sub

#End Region

#End Region
        ''' <summary>
        ''' Removes the issue by key only when it is present.
        ''' </summary>
        Private Sub ClearValidationIssue(ByVal IssueKey As String)
            If Me.ValidationIssues.Contains(IssueKey) Then
                Me.ValidationIssues.Remove(IssueKey)
            End If
        End Sub

        ''' <summary>
        ''' New rows are skipped; on saved rows, an edit that makes an address field differ from its
        ''' stored value clears the validated mark, so Validate checks the address again.
        ''' </summary>
        Private Sub PropChanged(sender As Object, e As PropertyChangedEventArgs) Handles MyBase.PropertyChanged
            If IsNewObjectFlag Then
                Return
            End If
            If e.PropertyName = "TributeAcknowledgementToAddress1" OrElse
                e.PropertyName = "TributeAcknowledgementToAddress2" OrElse
                e.PropertyName = "TributeAcknowledgementToCity" OrElse
                e.PropertyName = "TributeAcknowledgementToState" OrElse
                e.PropertyName = "TributeAcknowledgementToPostalCode" Then

                If Me.GetPropertyValue(e.PropertyName) <> Me.GetOriginalPropertyValue(e.PropertyName) Then
                    Me.IsAddressValidated = False
                End If
            ElseIf e.PropertyName = "TributeAcknowledgementToCountryCode" Then
                ' The country is compared by its code string: setting, clearing or changing it
                ' against the stored value all count, while empty to empty does not.
                Dim OldValue As String = CStr(Me.GetOriginalPropertyValue(e.PropertyName))
                Dim NewValue As String = Me.TributeAcknowledgementToCountryCodeString
                If String.IsNullOrEmpty(OldValue) AndAlso Not String.IsNullOrEmpty(NewValue) Then
                    'This is a change.
                    Me.IsAddressValidated = False
                ElseIf String.IsNullOrEmpty(NewValue) AndAlso Not String.IsNullOrEmpty(OldValue) Then
                    'This is a change.
                    Me.IsAddressValidated = False
                ElseIf Not String.IsNullOrEmpty(OldValue) AndAlso Not String.IsNullOrEmpty(NewValue) Then
                    If OldValue <> NewValue Then
                        Me.IsAddressValidated = False
                    End If
                End If
            End If
        End Sub
    End Class

End Namespace
