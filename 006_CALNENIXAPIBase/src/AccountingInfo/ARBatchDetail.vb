' Models one receipt-type line of an AR batch: it derives the debit account, currency and exchange
' rate from cached GL cash accounts and receipt types, keeps the base and foreign control amounts
' in step, and locks fields according to the parent batch's type and status. Setting
' ReceiptTypeCode runs GetDebitAccount and then SetReadOnlyProperties. Setting DebitAccount can
' assign CurrencyCode, whose setter loads Xrate and XrateDate and then recomputes
' ActualControlAmount through BaseControlAmount. Sibling details share matched cash accounts
' through a lookup table on the parent batch. Validate fills the payment handler and merchant, and
' the Vendor getter reads those two values.
Namespace AccountingInfo
    <Serializable()>
    Public Class ARBatchDetail
        Inherits Generated.AccountingInfo.ARBatchDetail

#Region "Member Variabled"
        ''' <summary>
        ''' Cached cash accounts for one organization and unit; AllGLCashAccounts reloads them
        ''' whenever the cache is empty or belongs to another organization or unit.
        ''' </summary>
        Private _oAllGLCashAccounts As CALNENIX.API.GeneralLedgerInfo.IGLCashAccounts
        ''' <summary>
        ''' Cached receipt types, reused or reloaded by AllReceiptTypes under the same organization
        ''' and unit rule as the cash-account cache.
        ''' </summary>
        Private _oAllReceiptTypes As CALNENIX.API.AccountingInfo.IARReceiptTypes
        ''' <summary>
        ''' Backing list for CurrencyCodeList. The getter fills it only while it is empty, and the
        ''' ReceiptTypeCode setter clears it to Nothing so it is rebuilt for a new receipt type.
        ''' </summary>
        Private _oCurrencyCodeList As Core.ICodeList
        ''' <summary>
        ''' Backing list for ReceiptTypeCodeList. The getter overwrites it from the parent batch
        ''' whenever the parent is an IARBatch.
        ''' </summary>
        Private _ReceiptTypeCodeList As Core.ICodeList
        ''' <summary>
        ''' Lazily resolved parent batch. It stays Nothing, and is looked up again on each access,
        ''' until a batch is found.
        ''' </summary>
        Private _ParentBatch As CALNENIX.API.AccountingInfo.IARBatch = Nothing
#End Region

#Region "Constructors"
        ''' <summary>
        ''' Deserialization constructor for the Serializable type. The cache fields above start
        ''' empty and are rebuilt on first use.
        ''' </summary>
        Public Sub New(info As System.Runtime.Serialization.SerializationInfo, context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
        End Sub
        Public Sub New()
            MyBase.New()
        End Sub
#Region "Compatibility Constructors"
        Public Sub New(Container As Core.IBusinessObjectCollection)
            MyBase.New(Container)
        End Sub
        Public Sub New(Container As Core.IBusinessObjectCollection, Row As DataRow)
            MyBase.New(Container, Row)
        End Sub
        Public Sub New(Schema As Core.ISchema)
            MyBase.New(Schema)
        End Sub
#End Region
#End Region

#Region "Batch Variables"
        ''' <summary>
        ''' Resolves the owning batch once. It prefers ParentObject when that is an IARBatch and
        ''' otherwise falls back to BatchInfo. After the first non-Nothing result it never re-checks
        ''' ParentObject, so reparenting the detail does not change what this returns.
        ''' </summary>
        Private ReadOnly Property ParentBatch() As CALNENIX.API.AccountingInfo.IARBatch
            Get
                If (_ParentBatch Is Nothing) Then
                    If ((ParentObject IsNot Nothing) AndAlso (TypeOf (ParentObject) Is CALNENIX.API.AccountingInfo.IARBatch)) Then
                        _ParentBatch = DirectCast(Me.ParentObject, CALNENIX.API.AccountingInfo.IARBatch)
                    Else
                        _ParentBatch = Me.BatchInfo
                    End If
                End If
                Return _ParentBatch
            End Get
        End Property

#End Region

#Region "Utilility Methods"
        ''' <summary>
        ''' Chooses the debit account and currency for the current receipt type. Matches come from
        ''' the GL cash accounts of the current organization and unit, and the match list is cached
        ''' in the parent batch's ReceiptTypeGLCashAccountTable, so later details with the same
        ''' receipt type reuse it without scanning again. With no parent batch, the list is
        ''' recomputed on every call and never cached.
        ''' </summary>
        Private Sub GetDebitAccount()
            Dim sReceiptType As String
            Dim oGLCAArray() As Core.IBusinessObject = Nothing

            ' Builds the cache key from organization, unit and receipt type, for example OrgId
            ' "ORG1", unit "U1" and receipt type "CASH" give "ORG1|U1|CASH".
            sReceiptType = String.Format("{0}|{1}|{2}", BusinessContext.OrgId, BusinessContext.OrgUnitId, Me.ReceiptTypeCodeString)

            If (ParentBatch Is Nothing OrElse Not ParentBatch.ReceiptTypeGLCashAccountTable.Contains(sReceiptType)) Then
                ' On a cache miss, scans every cash account for an exact organization, unit and
                ' receipt-type match. An empty array is cached too, so a receipt type with no
                ' account is not searched again for that batch.
                oGLCAArray = (From oGLCashAccount As CALNENIX.API.GeneralLedgerInfo.IGLCashAccount In AllGLCashAccounts
                              Where Common.Utilities.StringsEqual(oGLCashAccount.OrganizationId, BusinessContext.OrgId) AndAlso
                                  Common.Utilities.StringsEqual(oGLCashAccount.OrganizationUnitId, BusinessContext.OrgUnitId) AndAlso
                                  Common.Utilities.StringsEqual(oGLCashAccount.ReceiptTypeCodeString, Me.ReceiptTypeCodeString)
                              Select oGLCashAccount).ToArray()

                If ParentBatch IsNot Nothing Then
                    ParentBatch.ReceiptTypeGLCashAccountTable.Add(sReceiptType, oGLCAArray)
                End If
            ElseIf (ParentBatch IsNot Nothing AndAlso ParentBatch.ReceiptTypeGLCashAccountTable.Contains(sReceiptType)) Then
                oGLCAArray = CType(ParentBatch.ReceiptTypeGLCashAccountTable.Item(sReceiptType), Core.IBusinessObject())
            End If
            ' With exactly one matching account, its debit account and currency are taken as they
            ' are, whatever its default flags say.
            If (oGLCAArray IsNot Nothing) AndAlso
                (oGLCAArray.Length = 1) Then
                ' Writes MyBase.DebitAccount directly, so the overridden DebitAccount setter, with
                ' its assertion and currency lookup, is not run here.
                MyBase.DebitAccount = CStr(oGLCAArray(0).SourceRow.Item("DEBIT_ACCOUNT"))
                ' Changes the Code on the object returned by the CurrencyCode getter rather than
                ' assigning through the CurrencyCode setter, so no exchange-rate lookup happens at
                ' this point.
                Me.CurrencyCode.Code = CStr(oGLCAArray(0).SourceRow.Item("CURRENCY_CODE"))
            ElseIf (oGLCAArray IsNot Nothing) AndAlso
                    (oGLCAArray.Length > 1) Then
                ' With several matching accounts, the first one flagged as default wins. An
                ' ECOMMERCE batch looks at DefaultForWebFlag and every other batch type looks at
                ' DefaultFlag. If none is flagged, the debit account and currency are left
                ' unchanged, as they also are when nothing matches.
                Dim oCashAccount As CALNENIX.API.GeneralLedgerInfo.IGLCashAccount

                For Each oGLCA As Core.IBusinessObject In oGLCAArray
                    oCashAccount = CType(oGLCA, CALNENIX.API.GeneralLedgerInfo.IGLCashAccount)
                    With oCashAccount
                        'Try to get the Default Account
                        If (Not Common.Utilities.StringsEqual(ParentBatch.BatchTypeCodeString, "ECOMMERCE") AndAlso .DefaultFlag = True) OrElse
                            (Common.Utilities.StringsEqual(ParentBatch.BatchTypeCodeString, "ECOMMERCE") AndAlso .DefaultForWebFlag = True) Then

                            MyBase.DebitAccount = CStr(.SourceRow.Item("DEBIT_ACCOUNT"))
                            Me.CurrencyCode.Code = CStr(.SourceRow.Item("CURRENCY_CODE"))
                            Exit For
                        End If
                    End With
                Next
            End If
        End Sub

        ''' <summary>
        ''' Base currency of the current organization, read from the application data cache. It is
        ''' compared against the row's currency to decide whether an exchange rate applies.
        ''' </summary>
        Private ReadOnly Property BaseCurrency() As String
            Get
                Return CachedApplicationData.ApplicationDataCache.ApplicationOrganization(BusinessContext.OrgId).CurrencyCodeString

            End Get
        End Property

        'TFS 6418
        ''' <summary>
        ''' Bug 8833 - "Fields on ARBatchDetail tab do not disable for complete or posted batches" - only enable for Deferred Posting Adjustment type batches and entered batches
        ''' </summary>
        ''' <param name="PropertyName"></param>
        ''' <param name="PropertyValue"></param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Private Function IsPropertySettable(PropertyName As String, PropertyValue As String) As Boolean
            ' Only ControlCount, BaseControlAmount and ActualControlAmount are restricted; any
            ' other property name returns True.
            Dim bPropertySettable As Boolean = True

            Select Case PropertyName.ToUpper
                Case "CONTROLCOUNT", "BASECONTROLAMOUNT", "ACTUALCONTROLAMOUNT"
                    ' A nonzero value is allowed only on DeferredPostingAdjustment, eCommerce and
                    ' ImportedBank_desktop batches, while zero passes this check for every batch
                    ' type. Parse and the callers' ToString both use the current culture, so the
                    ' text round-trips.
                    If Decimal.Parse(PropertyValue, Globalization.NumberStyles.Any) <> 0 Then
                        If (ParentBatch.BatchType <> Enumerations.AccountingInfo.BatchType.DeferredPostingAdjustment AndAlso _
                            ParentBatch.BatchType <> Enumerations.AccountingInfo.BatchType.eCommerce AndAlso
                            ParentBatch.BatchType <> Enumerations.AccountingInfo.BatchType.ImportedBank_desktop) Then
                            bPropertySettable = False
                        End If
                    End If

                    'If batch is Posted, Complete, Suspended or Balanced - we can't change the amount(s)
                    If bPropertySettable AndAlso
                        ParentBatch.BatchStatus <> Enumerations.AccountingInfo.BatchStatus.Entered Then
                        bPropertySettable = False
                    End If
            End Select

            Return bPropertySettable
        End Function

        ''' <summary>
        ''' Recomputes the read-only flags for the control, debit-account, exchange-rate and
        ''' currency fields from the parent batch. It runs after fills, row builds and receipt-type
        ''' or debit-account changes.
        ''' </summary>
        Private Sub SetReadOnlyProperties()
            Dim htConditions As New Collections.Specialized.ListDictionary
            Dim sBatchType As String
            Dim sBatchStatus As String

            sBatchType = Nothing
            sBatchStatus = Nothing

            ' Property-change notifications are suppressed while the flags are toggled and
            ' re-enabled at the end.
            Me.DisableNotifyPropertyChange = True

            If (Me.ParentObject IsNot Nothing) AndAlso (TypeOf (ParentObject) Is CALNENIX.API.AccountingInfo.IARBatch) Then
                ' The enum values are converted to Integer and stored in String variables, and the
                ' comparisons below convert them back to numbers.
                sBatchType = CType(DirectCast(ParentObject, CALNENIX.API.AccountingInfo.IARBatch).BatchType, Integer)
                sBatchStatus = CType(DirectCast(ParentObject, CALNENIX.API.AccountingInfo.IARBatch).BatchStatus, Integer)

                'Handle Control Count and control amount
                If (sBatchType = 2 OrElse
                    sBatchType = 7 OrElse
                    sBatchStatus = 5 OrElse
                    sBatchStatus = 2 OrElse
                    sBatchStatus = 1) Then
                    Me.ReadOnly("ControlCount") = True
                    Me.ReadOnly("ActualControlAmount") = True
                    If (sBatchStatus = 5 OrElse
                        sBatchStatus = 2 OrElse
                        sBatchStatus = 1) Then
                        Me.ReadOnly("DebitAccount") = True
                        Me.ReadOnly("Xrate") = True
                    Else
                        Me.ReadOnly("DebitAccount") = False
                        ' The exchange rate is editable only while no receipt lines have been
                        ' counted and the row's currency differs from the base currency. In every
                        ' other case it stays locked.
                        If (Me.CalculatedCount = 0) AndAlso (Me.CurrencyCodeString <> Me.BaseCurrency) Then
                            Me.ReadOnly("Xrate") = False
                        Else
                            Me.ReadOnly("Xrate") = True
                        End If
                    End If
                Else
                    Me.ReadOnly("ControlCount") = False
                    Me.ReadOnly("ActualControlAmount") = False
                    Me.ReadOnly("DebitAccount") = False
                    If Me.CalculatedCount = 0 AndAlso (Me.CurrencyCodeString <> Me.BaseCurrency) Then
                        Me.ReadOnly("Xrate") = False
                    Else
                        Me.ReadOnly("Xrate") = True
                    End If
                End If
            End If
            ' The currency code and its list are always locked, even with no batch parent. The
            ' CurrencyCode and CurrencyCodeList members unlock them briefly around their own
            ' writes.
            Me.ReadOnly("CurrencyCode") = True
            Me.ReadOnly("CurrencyCodeList") = True

            Me.DisableNotifyPropertyChange = False
        End Sub


#End Region

#Region "Properties"
        Private ReadOnly Property AllGLCashAccounts() As CALNENIX.API.GeneralLedgerInfo.IGLCashAccounts
            Get
                ' Reuses the cached list only when it is non-empty and its first item has this
                ' object's OrganizationId and OrganizationUnitId. An empty cached list is
                ' therefore reloaded on every access. The reload itself is keyed by
                ' BusinessContext.
                If (_oAllGLCashAccounts IsNot Nothing AndAlso _oAllGLCashAccounts.Count > 0 AndAlso _oAllGLCashAccounts(0).OrganizationId = OrganizationId AndAlso _oAllGLCashAccounts(0).OrganizationUnitId = OrganizationUnitId) Then

                    Return _oAllGLCashAccounts
                End If
                _oAllGLCashAccounts = Nothing
                _oAllGLCashAccounts = CachedApplicationData.ApplicationDataCache.GLCashAccounts(BusinessContext.OrgId, BusinessContext.OrgUnitId)

                Return _oAllGLCashAccounts
            End Get
        End Property

        Private ReadOnly Property AllReceiptTypes() As CALNENIX.API.AccountingInfo.IARReceiptTypes
            Get
                ' Uses the same reuse rule as AllGLCashAccounts: the first item's organization and
                ' unit must match, and the list must be non-empty.
                If (_oAllReceiptTypes IsNot Nothing AndAlso _oAllReceiptTypes.Count > 0 AndAlso _oAllReceiptTypes(0).OrganizationId = OrganizationId AndAlso _oAllReceiptTypes(0).OrganizationUnitId = OrganizationUnitId) Then

                    Return _oAllReceiptTypes
                End If
                _oAllReceiptTypes = Nothing
                _oAllReceiptTypes = CachedApplicationData.ApplicationDataCache.ARReceiptTypes(BusinessContext.OrgId, BusinessContext.OrgUnitId)

                Return _oAllReceiptTypes
            End Get
        End Property

        ''' <summary>
        ''' Fills the payment handler and merchant from configuration, and only for rows not yet
        ''' saved; existing rows keep their stored values.
        ''' </summary>
        Private Sub SetPaymentHandlerAndMerchant()
            Dim oARReceiptType As CALNENIX.API.AccountingInfo.IARReceiptType = Nothing
            Dim oARReceiptTypes As CALNENIX.API.AccountingInfo.IARReceiptTypes
            Dim oCashAccount As CALNENIX.API.GeneralLedgerInfo.IGLCashAccount
            Dim oCashAccounts As CALNENIX.API.GeneralLedgerInfo.IGLCashAccounts

            If (Me.IsNewObjectFlag = True) Then
                oARReceiptTypes = CachedApplicationData.ApplicationDataCache.ARReceiptTypes(BusinessContext.OrgId, BusinessContext.OrgUnitId)

                ' Takes the first receipt type whose code matches exactly. Nothing is returned if
                ' the code is not configured for this organization and unit.
                oARReceiptType = (From oRecType As CALNENIX.API.AccountingInfo.IARReceiptType In oARReceiptTypes
                                  Where oRecType.ReceiptTypeCode = Me.ReceiptTypeCodeString
                                  Select oRecType).FirstOrDefault

                oCashAccounts = CachedApplicationData.ApplicationDataCache.GLCashAccounts(BusinessContext.OrgId, BusinessContext.OrgUnitId)
                ' SingleOrDefault gives Nothing when no cash account pairs this receipt type with
                ' this debit account, and throws InvalidOperationException when more than one
                ' does.
                oCashAccount = (From cashAccount As CALNENIX.API.GeneralLedgerInfo.IGLCashAccount In oCashAccounts
                                Where cashAccount.ReceiptTypeCodeString = Me.ReceiptTypeCodeString AndAlso
                                    cashAccount.DebitAccountString = Me.DebitAccount
                                Select cashAccount).SingleOrDefault

                ' The handler and merchant are copied only for credit-card, eCheck or PayPal
                ' receipt types that name a handler and have a matching cash account. Any other
                ' case clears the handler to a new empty code and sets the merchant to an empty
                ' string.
                If (oARReceiptType IsNot Nothing) AndAlso (oARReceiptType.CreditCardReceiptFlag OrElse oARReceiptType.eCheckReceiptFlag OrElse oARReceiptType.PayPalReceiptFlag) AndAlso
                    (oARReceiptType.PaymentHandlerString.Length > 0) AndAlso (oCashAccount IsNot Nothing) Then
                    Me.PaymentHandlerString = oARReceiptType.PaymentHandlerString
                    Me.MerchantId = oCashAccount.MerchantId
                Else
                    Me.PaymentHandler = New Core.Code
                    Me.MerchantId = String.Empty
                End If
            End If
        End Sub

#End Region

#Region "Overridden Properties/Methods"
#Region "Properties"

        ''' <summary>
        ''' Accepts only codes present in ReceiptTypeCodeList. A rejected value raises
        ''' InvalidOptionsInReceiptTypeCode and leaves the stored code, debit account and currency
        ''' untouched.
        ''' </summary>
        Public Overrides Property ReceiptTypeCode() As Core.ICode
            Get
                Return MyBase.ReceiptTypeCode
            End Get

            Set(value As Core.ICode)
                ' Codes that are Nothing, empty, or absent from the list all take the rejection
                ' branch.
                If (value.Code Is Nothing) OrElse ((value.Code IsNot Nothing) AndAlso (String.IsNullOrEmpty(value.Code) OrElse Not Me.ReceiptTypeCodeList.Contains(value.Code))) Then
                    InvalidOptionsInReceiptTypeCode.Assert(True, Me, "")
                    Exit Property
                Else
                    InvalidOptionsInReceiptTypeCode.Assert(False, Me, "")
                    ' A changed code drops the cached currency list, so the next CurrencyCodeList
                    ' read rebuilds it from the new receipt type's cash accounts.
                    If (MyBase.ReceiptTypeCodeString <> value.Code) Then
                        Me.CurrencyCodeList = Nothing
                    End If
                    MyBase.ReceiptTypeCode = value
                    ' The debit account and locks are derived only after the base value is stored,
                    ' because GetDebitAccount reads ReceiptTypeCodeString.
                    If Me.ReceiptTypeCodeString.Length > 0 Then
                        Me.GetDebitAccount()
                        Me.SetReadOnlyProperties()
                    End If
                End If
            End Set
        End Property

        ''' <summary>
        ''' Storing a debit account can also change the currency. The currency is taken from the
        ''' cash account that pairs the current receipt type with this debit account, and the
        ''' currency setter then loads its rate.
        ''' </summary>
        Public Overrides Property DebitAccount() As String
            Get
                Return MyBase.DebitAccount
            End Get

            Set(value As String)
                MyBase.DebitAccount = value

                ' The debit-account issue is checked only when the receipt type was not updated
                ' automatically. Validate checks it again unconditionally.
                If Not Me.IsReceiptTypeAutoUpdated Then
                    InvalidDebitAccountCashIssue.Assert(Me)
                End If

                ' The currency lookup goes ahead only if the current receipt type exists among the
                ' organization's cached receipt types.
                Dim oQualifiedReceiptTypes() As Core.IBusinessObject = (From oQualifiedReceiptType As CALNENIX.API.AccountingInfo.IARReceiptType In Me.AllReceiptTypes
                                                                        Where CALNENIX.Common.Utilities.StringsEqual(oQualifiedReceiptType.ReceiptTypeCode, Me.ReceiptTypeCodeString)
                                                                        Select oQualifiedReceiptType).ToArray()

                If (oQualifiedReceiptTypes IsNot Nothing) AndAlso (oQualifiedReceiptTypes.Length > 0) Then
                    Dim oOrgCreditCard As Core.IBusinessObject() = (From oQualifiedGLCashAccount As CALNENIX.API.GeneralLedgerInfo.IGLCashAccount In Me.AllGLCashAccounts
                                                                    Where CALNENIX.Common.Utilities.StringsEqual(oQualifiedGLCashAccount.ReceiptTypeCodeString, Me.ReceiptTypeCodeString) AndAlso
                                                                        CALNENIX.Common.Utilities.StringsEqual(oQualifiedGLCashAccount.DebitAccountString, Me.DebitAccount)
                                                                    Select oQualifiedGLCashAccount).ToArray()
                    ' The first matching cash account supplies the currency, but only when its
                    ' CURRENCY_CODE column holds text. Assigning through Me.CurrencyCode runs the
                    ' exchange-rate logic of that setter.
                    If oOrgCreditCard IsNot Nothing AndAlso oOrgCreditCard.Length > 0 AndAlso
                            CType(oOrgCreditCard(0), CALNENIX.API.GeneralLedgerInfo.IGLCashAccount).SourceRow.Item("Currency_Code").ToString().Length > 0 Then
                        Me.CurrencyCode = CType(oOrgCreditCard(0), CALNENIX.API.GeneralLedgerInfo.IGLCashAccount).CurrencyCode()
                    End If
                End If

                ' The locks are refreshed because the debit account and currency can both change
                ' above.
                Me.SetReadOnlyProperties()
            End Set
        End Property

        ''' <summary>
        ''' Control minus calculated, for example 10 expected receipts with 7 entered gives 3.
        ''' </summary>
        Public Overrides ReadOnly Property DifferenceCount() As Long
            Get
                Return Me.ControlCount - Me.CalculatedCount
            End Get
        End Property

        ''' <summary>
        ''' Positive when the expected base total exceeds what has been entered, for example 1000
        ''' minus 850 gives 150.
        ''' </summary>
        Public Overrides ReadOnly Property BaseDifferenceAmount() As Decimal
            Get
                Return Me.BaseControlAmount - Me.BaseCalculatedAmount
            End Get
        End Property

        Public Overrides ReadOnly Property ActualDifferenceAmount() As Decimal
            Get
                Return Me.ActualControlAmount - Me.ActualCalculatedAmount
            End Get
        End Property

        ''' <summary>
        ''' An accepted value also sets the foreign amount as base times Xrate, rounded for the
        ''' row's currency, for example 200 at rate 0.8 gives 160. MyBase is written directly so the
        ''' two amount setters do not call each other endlessly.
        ''' </summary>
        Public Overrides Property BaseControlAmount() As Decimal
            Get
                Return MyBase.BaseControlAmount
            End Get
            Set(ByVal Value As Decimal)
                If IsPropertySettable("BaseControlAmount", Value.ToString) = True Then
                    MyBase.BaseControlAmount = Value

                    'BUG 8459:Add a control amount foreign currency field to ARBatchDetail
                    MyBase.ActualControlAmount = Common.Currency.Round(Me.BaseControlAmount * Me.Xrate, Me.CurrencyCodeString)
                    ' The CannotChangeBaseControlAmount issue is cleared on success and raised on
                    ' refusal, so it always reflects the last attempt.
                    CannotChangeBaseControlAmount.Assert(False, Me)
                Else
                    CannotChangeBaseControlAmount.Assert(True, Me)
                End If
            End Set
        End Property

        ''' <summary>
        ''' An accepted value also sets the base amount as actual divided by Xrate, rounded for the
        ''' organization's base currency, for example 160 at rate 0.8 gives 200.
        ''' </summary>
        Public Overrides Property ActualControlAmount() As Decimal
            Get
                Return MyBase.ActualControlAmount
            End Get
            Set(ByVal Value As Decimal)
                If IsPropertySettable("ActualControlAmount", Value.ToString) = True Then
                    MyBase.ActualControlAmount = Value

                    'BUG 8459:Add a control amount foreign currency field to ARBatchDetail
                    MyBase.BaseControlAmount = Common.Currency.Round(Me.ActualControlAmount / Me.Xrate, CachedApplicationData.ApplicationDataCache.ApplicationOrganization(BusinessContext.OrgId).CurrencyCodeString)
                    CannotChangeActualControlAmount.Assert(False, Me)
                Else
                    CannotChangeActualControlAmount.Assert(True, Me)
                End If
            End Set
        End Property

        ''' <summary>
        ''' Loads the exchange rate for the new currency before storing it, so Xrate and XrateDate
        ''' always describe the stored currency. If no rate exists for the batch date,
        ''' NoExchangeRateFoundIssue is raised and the currency is not changed.
        ''' </summary>
        Public Overrides Property CurrencyCode() As Core.ICode
            Get
                Return MyBase.CurrencyCode
            End Get
            Set(ByVal value As Core.ICode)
                Dim bReadOnly As Boolean

                ' A foreign currency is looked up from the base currency to the new code on the
                ' parent batch's date, and the first returned rate is used.
                If Not value.Code = Me.BaseCurrency Then
                    Dim oExchangeRates As API.ApplicationInfo.IApplicationExchangeRates = CachedApplicationData.ApplicationDataCache.ExchangeRates(Me.BaseCurrency, value.Code, Me.ParentBatch.BatchDate.Date)

                    If oExchangeRates.Count = 0 Then
                        NoExchangeRateFoundIssue.Assert(True, Me)
                        Exit Property
                    End If

                    ' The current Xrate lock is saved, lifted for the assignment and then
                    ' restored, so the UI lock state is unchanged.
                    bReadOnly = Me.ReadOnly("Xrate")
                    Me.ReadOnly("Xrate") = False

                    Me.Xrate = oExchangeRates(0).Xrate
                    Me.ReadOnly("Xrate") = bReadOnly

                    Dim dXrateDate As Date

                    ' A rate row with a null date is stamped with today's server date instead.
                    If oExchangeRates(0).SourceRow.IsNull("xrate_date") = True Then
                        dXrateDate = Global.App.ServerDateTime.Date
                    Else
                        dXrateDate = oExchangeRates(0).XrateDate()
                    End If
                    ' XrateDate is read-only in the schema, so both insert and update flags are
                    ' lifted around the assignment and then restored.
                    Me.Schema.Item("XrateDate").IsReadOnly.OnInsert = False
                    Me.Schema.Item("XrateDate").IsReadOnly.OnUpdate = False
                    Me.XrateDate = dXrateDate
                    Me.Schema.Item("XrateDate").IsReadOnly.OnInsert = True
                    Me.Schema.Item("XrateDate").IsReadOnly.OnUpdate = True

                    oExchangeRates = Nothing
                Else
                    bReadOnly = Me.ReadOnly("Xrate")
                    Me.ReadOnly("Xrate") = False

                    ' The base currency always gets rate 1 dated today on the server.
                    Me.Xrate = 1
                    Me.ReadOnly("Xrate") = bReadOnly

                    Me.Schema.Item("XrateDate").IsReadOnly.OnInsert = False
                    Me.Schema.Item("XrateDate").IsReadOnly.OnUpdate = False
                    Me.XrateDate = Global.App.ServerDateTime.Date
                    Me.Schema.Item("XrateDate").IsReadOnly.OnInsert = True
                    Me.Schema.Item("XrateDate").IsReadOnly.OnUpdate = True
                End If
                'Set the Business Rules again on basecontrolamount property change.
                'This is needed in case the Currencycode is changed later on
                Me.ReadOnly("CurrencyCode") = False
                Me.ReadOnly("CurrencyCodeList") = False
                MyBase.CurrencyCode = value
                Me.ReadOnly("CurrencyCode") = True
                Me.ReadOnly("CurrencyCodeList") = True

                ' Assigning BaseControlAmount to itself runs its setter again, so the foreign
                ' amount is recomputed with the new rate. For example, base 100 at a new rate of
                ' 1.25 becomes 125. Rows with either amount at zero are skipped.
                If (BaseControlAmount <> 0) AndAlso (Me.ActualControlAmount <> 0) Then
                    Me.BaseControlAmount = Me.BaseControlAmount
                End If
            End Set
        End Property

        ''' <summary>
        ''' Returns the parent batch's receipt-type list when it has entries. Otherwise it queries
        ''' the active receipt types for the current organization and unit. An empty result is not
        ''' kept, so the query runs again on the next read.
        ''' </summary>
        Public Overrides ReadOnly Property ReceiptTypeCodeList() As Core.ICodeList
            Get
                If ((ParentObject IsNot Nothing) AndAlso (TypeOf (ParentObject) Is CALNENIX.API.AccountingInfo.IARBatch)) Then
                    _ReceiptTypeCodeList = DirectCast(ParentObject, CALNENIX.API.AccountingInfo.IARBatch).ReceiptTypeCodeList
                End If
                If (_ReceiptTypeCodeList IsNot Nothing) AndAlso (_ReceiptTypeCodeList.Count > 0) Then
                    Return _ReceiptTypeCodeList
                Else
                    Dim oReceiptTypes As SqlObjects.IQueryResult

                    If _ReceiptTypeCodeList Is Nothing Then
                        _ReceiptTypeCodeList = New Core.CodeList
                    End If

                    Dim oSelectRequest As SqlObjects.ISelectRequest = New SqlObjects.SelectRequest("oSelectRequest")

                    With oSelectRequest
                        .Tables.Add("FAR_RECEIPT_TYPE", "FAR_RECEIPT_TYPE")
                        .Tables.Item("FAR_RECEIPT_TYPE", "FAR_RECEIPT_TYPE").ResultColumns.Add("RECEIPT_TYPE_CODE", "Code")
                        .Tables.Item("FAR_RECEIPT_TYPE", "FAR_RECEIPT_TYPE").ResultColumns.Add("DESCR", "Description")
                        .Tables.Item("FAR_RECEIPT_TYPE", "FAR_RECEIPT_TYPE").ResultColumns.Add("DISPLAY_ORDER", "DisplayOrder")
                        .OrderByColumns.Add("FAR_RECEIPT_TYPE", "DISPLAY_ORDER", True)
                        .OrderByColumns.Add("FAR_RECEIPT_TYPE", "DESCR", True)
                        .OrderByColumns.Add("FAR_RECEIPT_TYPE", "RECEIPT_TYPE_CODE", True)

                        ' Rows are distinct and sorted by display order, description and code.
                        ' Only the code and description columns are added to the list.
                        .Distinct = True

                        .Parameters.Add(New SqlObjects.ParameterItem("FAR_RECEIPT_TYPE", "ORG_ID", "ORG_ID", BusinessContext.OrgId))
                        .Parameters.Add(New SqlObjects.ParameterItem("FAR_RECEIPT_TYPE", "ORG_UNIT_ID", "ORG_UNIT_ID", BusinessContext.OrgUnitId))
                        .Parameters.Add(New SqlObjects.ParameterItem("FAR_RECEIPT_TYPE", "ACTIVE_FLAG", "ACTIVE_FLAG", "Y", Data.ParameterDirection.Input, SqlObjects.QueryOperatorType.EqualTo))

                        ' With a non-empty batch type code, receipt types are filtered by
                        ' availability code. ECOMMERCE batches use one pattern and every other
                        ' batch type uses another.
                        If (Not Common.Utilities.StringsEqual(ParentBatch.BatchTypeCodeString, "")) Then
                            If Common.Utilities.StringsEqual(ParentBatch.BatchTypeCodeString, "ECOMMERCE") Then ' bug #TFS 2797
                                .Parameters.Add(New SqlObjects.ParameterItem("FAR_RECEIPT_TYPE", "AVAILABILITY_CODE", "AVAILABILITY_CODE", "MILEREL", Data.ParameterDirection.Input, SqlObjects.QueryOperatorType.Like))
                            Else
                                .Parameters.Add(New SqlObjects.ParameterItem("FAR_RECEIPT_TYPE", "AVAILABILITY_CODE", "AVAILABILITY_CODE", "WEB", Data.ParameterDirection.Input, SqlObjects.QueryOperatorType.Like))
                            End If
                        End If

                        oReceiptTypes = App.Execute(CType(oSelectRequest, SqlObjects.IBaseRequest))
                    End With
                    ' The list is filled only if the query succeeded and its first row has a
                    ' non-empty code.
                    If (oReceiptTypes.Success = True AndAlso
                        oReceiptTypes.DataSet.Tables(0).Rows.Count > 0 AndAlso
                        oReceiptTypes.DataSet.Tables(0).Rows(0).Item(0).ToString().Length > 0) Then

                        For iCtr As Integer = 0 To oReceiptTypes.DataSet.Tables(0).Rows.Count - 1
                            With oReceiptTypes.DataSet.Tables(0).Rows(iCtr)
                                _ReceiptTypeCodeList.Add(.Item(0).ToString(), .Item(1).ToString())
                            End With
                        Next
                    End If
                    Return _ReceiptTypeCodeList
                End If
            End Get
        End Property

        ''' <summary>
        ''' Built only while empty. It first collects the currencies of the cash accounts set up for
        ''' the current receipt type. If none are found, it collects every currency that has an
        ''' exchange rate from the organization's base currency.
        ''' </summary>
        Public Overrides Property CurrencyCodeList() As Core.ICodeList
            Get
                If (_oCurrencyCodeList Is Nothing) Then
                    _oCurrencyCodeList = New Core.CodeList
                End If
                If _oCurrencyCodeList.Count = 0 AndAlso Me.ReceiptTypeCodeString.Length > 0 Then
                    Dim oQualifiedReceiptTypes() As Core.IBusinessObject = (From oQualifiedReceiptType As CALNENIX.API.AccountingInfo.IARReceiptType In Me.AllReceiptTypes
                                                                            Where CALNENIX.Common.Utilities.StringsEqual(oQualifiedReceiptType.ReceiptTypeCode, Me.ReceiptTypeCodeString)
                                                                            Select oQualifiedReceiptType).ToArray()

                    If (oQualifiedReceiptTypes IsNot Nothing) AndAlso (oQualifiedReceiptTypes.Length > 0) Then
                        Dim oQualifiedGLCashAccounts() As Core.IBusinessObject = (From oQualifiedGLCashAccount As CALNENIX.API.GeneralLedgerInfo.IGLCashAccount In Me.AllGLCashAccounts
                                                                                  Where CALNENIX.Common.Utilities.StringsEqual(oQualifiedGLCashAccount.ReceiptTypeCodeString, Me.ReceiptTypeCodeString)
                                                                                  Select oQualifiedGLCashAccount).ToArray()
                        If (oQualifiedGLCashAccounts IsNot Nothing) AndAlso (oQualifiedGLCashAccounts.Length > 0) Then
                            ' The list's own lock is lifted around the additions and then
                            ' restored.
                            Me.ReadOnly("CurrencyCodeList") = False

                            For Each oCashAccount As CALNENIX.API.GeneralLedgerInfo.IGLCashAccount In oQualifiedGLCashAccounts
                                ' Accounts without a currency add nothing, so a receipt type whose
                                ' accounts all lack one falls through to the exchange-rate query.
                                If oCashAccount.CurrencyCodeString.Length > 0 Then
                                    _oCurrencyCodeList.Add(oCashAccount.CurrencyCodeString, oCashAccount.CurrencyCode.Description)
                                End If
                            Next
                            Me.ReadOnly("CurrencyCodeList") = True
                        End If
                    End If
                End If

                If _oCurrencyCodeList.Count = 0 Then
                    Dim oSelectRequest As New SqlObjects.SelectRequest("oSelectRequest")

                    With oSelectRequest
                        .Tables.Add("APP_CURRENCY", "APP_CURRENCY")
                        .Tables.Add("APP_EXCHANGE_RATE", "APP_EXCHANGE_RATE")

                        ' Joining currencies to exchange rates on currency code keeps only
                        ' currencies that have a rate, and DISTINCT removes the repeats from
                        ' multiple rate rows.
                        Dim oTableJoin As New SqlObjects.TableJoin("AC_AER", "APP_CURRENCY", "APP_EXCHANGE_RATE")

                        oTableJoin.ColumnJoins.Add("CURRENCY_CODE", "CURRENCY_CODE", SqlObjects.QueryOperatorType.EqualTo)
                        .TableJoins.Add(oTableJoin)

                        .Tables.Item("APP_CURRENCY").ResultColumns.Add("CURRENCY_CODE", "CURRENCY_CODE")
                        .Tables.Item("APP_CURRENCY").ResultColumns.Add("DESCR", "DESCR")

                        .Distinct = True

                        .QueryParameters.Add(New SqlObjects.ParameterItem("APP_EXCHANGE_RATE", "BASE_CURRENCY_CODE", "BASE_CURRENCY_CODE", Me.BaseCurrency, Data.ParameterDirection.Input, SqlObjects.QueryOperatorType.EqualTo))

                        Dim oCurrencies As SqlObjects.IQueryResult = App.Execute(CType(oSelectRequest, SqlObjects.IBaseRequest))

                        If (oCurrencies.Success = True AndAlso
                            oCurrencies.DataSet.Tables(0).Rows.Count > 0 AndAlso
                            oCurrencies.DataSet.Tables(0).Rows(0).Item(0).ToString().Length > 0) Then
                            Me.ReadOnly("CurrencyCodeList") = False
                            For iCtr As Integer = 0 To oCurrencies.DataSet.Tables(0).Rows.Count - 1
                                With oCurrencies.DataSet.Tables(0).Rows(iCtr)
                                    _oCurrencyCodeList.Add(.Item(0).ToString(), .Item(1).ToString())
                                End With
                            Next
                            Me.ReadOnly("CurrencyCodeList") = True

                        End If

                    End With

                End If
                Return _oCurrencyCodeList
            End Get
            Set(value As Core.ICodeList)
                ' Setting Nothing forces the getter to rebuild the list on its next read.
                _oCurrencyCodeList = value
            End Set
        End Property

        'BUG 8903:Missing Read Only snapshots for Edit of Batch details
        Public Overrides Property ControlCount() As Long
            Get
                Return MyBase.ControlCount
            End Get
            Set(ByVal Value As Long)
                ' Uses the same rule as the amounts: a nonzero count needs an allowed batch type,
                ' and any count needs an Entered batch.
                If IsPropertySettable("ControlCount", Value.ToString) = True Then
                    MyBase.ControlCount = Value
                    CannotChangeControlCount.Assert(False, Me)
                Else
                    CannotChangeControlCount.Assert(True, Me)
                End If

            End Set
        End Property

        Public Overrides ReadOnly Property ReceiptTypeCountDifference() As Long
            Get
                ' Reads the base values directly, so the result matches DifferenceCount while
                ' ControlCount simply returns the base value.
                Return MyBase.ControlCount - MyBase.CalculatedCount
            End Get
        End Property

        Public Overrides ReadOnly Property ReceiptTypeBaseAmountDifference() As Decimal
            Get
                Return MyBase.BaseControlAmount - MyBase.BaseCalculatedAmount
            End Get
        End Property

        Public Overrides ReadOnly Property ReceiptTypeActualAmountDifference() As Decimal
            Get
                Return MyBase.ActualControlAmount - MyBase.ActualCalculatedAmount
            End Get
        End Property

        Public Overrides ReadOnly Property ReceiptTypeDepositAmount() As Decimal
            Get
                ' Base amount received minus the deferred portion, for example 500 minus 120 gives
                ' 380.
                Return MyBase.BaseCalculatedAmount - MyBase.BaseDeferredAmount
            End Get
        End Property

        ''' <summary>
        ''' Compares the base class currency with the organization's base currency using
        ''' StringsEqual.
        ''' </summary>
        Public Overrides ReadOnly Property IsBaseCurrency() As Boolean
            Get
                Return Common.Utilities.StringsEqual(MyBase.CurrencyCodeString, Me.BaseCurrency)
            End Get
        End Property

        Public Overrides ReadOnly Property IsDeferredPostingBatch() As Boolean
            Get
                ' Taken from the parent batch; no flag is stored on the detail.
                Return Me.ParentBatch.IsDeferredPostingBatch
            End Get
        End Property

        Public Overrides ReadOnly Property IsDirectPostingBatch() As Boolean
            Get
                Return Me.ParentBatch.IsDirectPostingBatch
            End Get
        End Property

#End Region

#Region "Methods"
        ''' <summary>
        ''' Locks are recomputed once loaded data is in place, because they depend on the stored
        ''' currency and CalculatedCount.
        ''' </summary>
        Public Overrides Sub OnFillComplete()
            MyBase.OnFillComplete()
            Me.SetReadOnlyProperties()
        End Sub

        ''' <summary>
        ''' New rows get their locks as soon as the row exists.
        ''' </summary>
        Protected Overrides Sub BuildRow()
            MyBase.BuildRow()
            Me.SetReadOnlyProperties()
        End Sub

        ''' <summary>
        ''' Payment handler and merchant are filled before the debit-account issue is checked.
        ''' Because SetPaymentHandlerAndMerchant acts only on new rows, existing rows keep their
        ''' stored values.
        ''' </summary>
        Public Overrides Sub Validate()
            MyBase.Validate()
            Me.SetPaymentHandlerAndMerchant()
            InvalidDebitAccountCashIssue.Assert(Me) 'Bug#7334:Add uninvoiced AR feature in AR batch
        End Sub

        ''' <summary>
        ''' The vendor is derived on first read and cached in the base value. Once the base value is
        ''' non-empty it is returned as it is, and the setter discards every assignment.
        ''' </summary>
        Public Overrides Property Vendor() As String
            Get
                ' Derivation needs both a payment handler and a merchant id.
                If String.IsNullOrEmpty(MyBase.Vendor) AndAlso Not String.IsNullOrEmpty(PaymentHandlerString) AndAlso Not String.IsNullOrEmpty(MerchantId) Then

                    'BUG#12544 Batch Detail GUI - Add VANTIV User Interface fields
                    If (PaymentHandlerString = "VANTIV") Then
                        ' The VANTIV handler reads its "MERCHANT ID" interface parameter, while
                        ' other handlers read "VENDOR". In both cases a blank result falls back to
                        ' the merchant id itself.
                        MyBase.Vendor = InterfaceParameters.GetParamDetailValue(PaymentHandlerString, MerchantId, "MERCHANT ID")
                    Else
                        MyBase.Vendor = InterfaceParameters.GetParamDetailValue(PaymentHandlerString, MerchantId, "VENDOR")

                    End If

                    If String.IsNullOrEmpty(MyBase.Vendor) Then
                        MyBase.Vendor = MerchantId
                    End If
                End If
                Return MyBase.Vendor
            End Get
            Set(value As String)
                'Always get base class value
            End Set
        End Property

        ''' <summary>
        ''' On DEFERRED_POSTING batches, an accepted rate also recomputes the base amount from the
        ''' actual amount, for example actual 150 at rate 1.5 gives base 100. On other batch types
        ''' the rate is stored with no recalculation.
        ''' </summary>
        Public Overrides Property Xrate() As Decimal
            Get
                Return MyBase.Xrate
            End Get
            Set(ByVal Value As Decimal)
                'BUG 7524:Need to allow user to input an exchange rate on an AR Deferred Batch detail  & BUG 8724:AR Batch Detail is spinning in circles in OutSystems
                If (Common.Utilities.StringsEqual(Me.ParentBatch.BatchTypeCodeString, "DEFERRED_POSTING") = True) Then
                    ' The rate is checked under the BaseControlAmount rule, so a nonzero rate is
                    ' accepted only where a nonzero control amount could be set and the batch is
                    ' Entered.
                    If Value <> 0 AndAlso IsPropertySettable("BaseControlAmount", Value.ToString) Then
                        MyBase.Xrate = Value

                        MyBase.BaseControlAmount = Common.Currency.Round(Me.ActualControlAmount / Me.Xrate, CachedApplicationData.ApplicationDataCache.ApplicationOrganization(BusinessContext.OrgId).CurrencyCodeString)
                    ElseIf Me.IsNewObjectFlag AndAlso MyBase.Xrate = 0 Then
                        MyBase.Xrate = Value
                    Else
                        ' A refused value leaves the stored rate unchanged and raises a change
                        ' notification, so bound views re-read the old rate.
                        Me.NotifyPropertyChanged("Xrate")
                    End If
                Else
                    MyBase.Xrate = Value
                End If
            End Set
        End Property

#End Region
#End Region
    End Class
End Namespace
