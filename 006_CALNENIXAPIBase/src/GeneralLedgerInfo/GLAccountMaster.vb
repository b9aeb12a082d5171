' Extends the generated general-ledger account record with rules for the account string and for
' deletion. The segment check splits Account on the organization's separator and rebuilds it from
' the organization's GLAccountDetails rows whose segment number and value match each position.
' IsValidSegmentAccount reports any mismatch. Validate runs the base checks, then tests Account
' against either a fixed length or the organization's regular expression. CanDelete combines the
' base rule with CanAccountBeDeleted, which counts references to Account table by table and stops
' at the first table that uses it. Every check reads the current Account and OrganizationInfo when
' called, and nothing is cached between calls.
Imports System.Runtime.Serialization
Imports System.Text.RegularExpressions
Imports CALNENIX.API.Generated
Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.ValidationIssues
Imports CALNENIX.API.Core.Validation
Imports CALNENIX.API.GeneralLedgerInfo
Imports CALNENIX.Enumerations
Imports CALNENIX.DataAccess
Imports CALNENIX.SqlObjects
Imports CALNENIX.Interfaces
Imports RowCountRequest = CALNENIX.SqlObjects.RowCountRequest

Namespace GeneralLedgerInfo

    ''' <summary>
    ''' Serializable so instances can pass through .NET serialization; the protected constructor
    ''' below supplies the deserialization path.
    ''' </summary>
    <Serializable()> _
    Public Class GLAccountMaster
        Inherits CALNENIX.API.Generated.GeneralLedgerInfo.GLAccountMaster

#Region " Constructors "

        ''' <summary>
        ''' Parameterless constructor; all setup is left to the base class default.
        ''' </summary>
        Public Sub New()
        End Sub

        ''' <summary>
        ''' Deserialization constructor used by the Serializable pattern; this class declares no
        ''' fields of its own, so it only hands SerializationInfo and context to the base
        ''' constructor.
        ''' </summary>
        Protected Sub New(info As SerializationInfo, context As StreamingContext)
            MyBase.New(info, context)
        End Sub

        ''' <summary>
        ''' Creates the record inside the given collection; all work is done by the base
        ''' constructor.
        ''' </summary>
        Public Sub New(Container As IBusinessObjectCollection)
            MyBase.New(Container)
        End Sub

        ''' <summary>
        ''' Variant that also passes a DataRow, for building a record from already loaded data; the
        ''' row goes to the base as received.
        ''' </summary>
        Public Sub New(Container As IBusinessObjectCollection, Row As DataRow)
            MyBase.New(Container, Row)
        End Sub

        ''' <summary>
        ''' Variant that takes a schema instead of a container; again a pure pass-through to the
        ''' base.
        ''' </summary>
        Public Sub New(Schema As ISchema)
            MyBase.New(Schema)
        End Sub

#End Region

#Region " Properties "

        ''' <summary>
        ''' Visual Basic converts the Boolean from IsAccountDefinedIsInValidateSegment to the string
        ''' "True" or "False", and "True" means Account could not be rebuilt from the defined
        ''' segment values. Each read loads the segment definitions again.
        ''' </summary>
        Public Overrides ReadOnly Property IsValidSegmentAccount() As String
            Get
                Return IsAccountDefinedIsInValidateSegment()
            End Get
        End Property

        ''' <summary>
        ''' Returns True when Account cannot be rebuilt, position by position, from the
        ''' organization's segment definitions, and False when it can or when Account is empty.
        ''' Example with separator "-": Account "100-200" with definitions (1,"100") and (2,"200")
        ''' rebuilds to "100-200-", is trimmed to "100-200" and is equal, giving False. Account
        ''' "100-999" rebuilds only "100-", which is trimmed to "100", giving True.
        ''' </summary>
        Private Function IsAccountDefinedIsInValidateSegment() As Boolean
            ' Stays False only for the Nothing or empty case, because every non-empty Account
            ' returns from inside the If.
            Dim lFlag As Boolean = False

            ' Nothing or empty accounts skip the segment check and are reported as valid by it.
            If Account IsNot Nothing AndAlso Account.Length > 0 Then
                Dim lGlAccountDetails As IGLAccountDetails = Nothing
                Dim lGlAccountDetail As IGLAccountDetail = Nothing
                ' Position i of this array is compared with segment number i + 1, so the first
                ' part must match segment 1, the second must match segment 2, and so on.
                Dim lAccount As String() = Account.Split((OrganizationInfo.GLAccountSeparator))
                ' Kept as a string so it can be appended and its length used when trimming the
                ' trailing separator.
                Dim lSeparator As String = OrganizationInfo.GLAccountSeparator
                ' Accumulates each matched segment value, followed by the separator, in the order
                ' of the split parts.
                Dim lValidAccount As String = String.Empty
                lFlag = False
                ' Loads the segment definitions once before the loops, so the nested search does
                ' not query for each part.
                lGlAccountDetails = DirectCast(GetCollection(NamespaceEnum.GeneralLedgerInfo, "GLAccountDetails"), IGLAccountDetails)
                With lGlAccountDetails
                    ' Restricts the definitions to this record's OrganizationId, so definitions
                    ' belonging to other organizations take no part in the check.
                    .Filter.Add("OrganizationID", OrganizationId)
                    .Fill()
                End With

                ' The outer loop walks the account parts. If an account has more parts than there
                ' are defined segment numbers, the extra parts find no match, the rebuilt string
                ' comes out shorter and the check fails.
                For i As Integer = 0 To lAccount.Length - 1

                    ' Every definition is scanned for each part, giving parts times definitions
                    ' comparisons. The order of the definitions does not matter, because only
                    ' SegmentNumber ties a definition to a position.
                    For Each lGlAccountDetail In lGlAccountDetails
                        'For Segment Valiadation Account Should be in Correct Order
                        If (i + 1) = lGlAccountDetail.SegmentNumber Then
                            ' String.Equals is an ordinal, case-sensitive comparison, so a part
                            ' "abc" does not match a defined "ABC".
                            If String.Equals(lAccount(i), lGlAccountDetail.SegmentValue) Then
                                ' Each matched segment is appended followed by the separator. If the same
                                ' value is defined twice for one segment number, it is appended
                                ' twice and the rebuilt string no longer equals Account.
                                lValidAccount += lGlAccountDetail.SegmentValue.ToString()
                                ' Appending the separator after each match lets the rebuilt string
                                ' line up with the separators in the original Account.
                                lValidAccount += lSeparator

                            End If
                        End If


                    Next

                Next

                ' Removes the separator left after the last matched segment. When no segment matched,
                ' the result stays empty and never equals a non-empty Account.
                If lValidAccount.EndsWith(lSeparator) Then
                    ' Removes exactly one trailing separator, using the separator's length so that
                    ' a multi-character separator is removed whole.
                    lValidAccount = lValidAccount.Substring(0, lValidAccount.Length - lSeparator.Length)
                End If
                ' if account changed to invalid account this function will return true To show error Message.
                If String.Equals(Account, lValidAccount) Then
                    ' Account rebuilt exactly, so no segment error is signalled.
                    Return False
                Else
                    ' The rebuilt string differs from Account, which IsValidSegmentAccount passes
                    ' on as "True".
                    Return True
                End If
            End If
            ' Reached only when Account is Nothing or empty.
            Return lFlag
        End Function

#End Region

#Region " Methods "

        ''' <summary>
        ''' Only forwards to the base property, adding no checks in either the getter or the setter,
        ''' so format and segment checks happen in Validate and the members above, not on
        ''' assignment.
        ''' </summary>
        Public Overrides Property Account As String
            Get
                Return MyBase.Account
            End Get
            Set(ByVal value As String)
                MyBase.Account = value
            End Set
        End Property


        ''' <summary>
        ''' Adds the account-format check after base validation. Which of the two checks runs
        ''' depends on whether any account structure is defined, and only one of them runs.
        ''' </summary>
        Public Overrides Sub Validate()
            MyBase.Validate()


            ' If they have not defined the account structure lets validate against the length o the organization info, else
            ' use the regex the control should pass so they cannot enter an invalid account. 
            If OrganizationInfo.GLAccountStructures.Count = 0 Then
                ' Visual Basic initializes this to 0, so when the fixed-length flag is off no
                ' length issue is raised and any length passes.
                Dim lInvalid As Integer
                If OrganizationInfo.FixedGLAcctLengthFlag Then
                    ' Example: with GLAccountLength 8, Account "1234567" (length 7) sets lInvalid
                    ' to 1, while "12345678" leaves it 0. Account must not be Nothing here,
                    ' because .Length is read directly.
                    If OrganizationInfo.GLAccountLength <> Me.Account.Length Then
                        lInvalid = 1
                    Else
                        lInvalid = 0
                    End If
                End If
                ' Passes lInvalid <> 0 as the condition, with the record and the entered account
                ' text as context for the issue.
                InvalidAccountEntered.Assert(lInvalid <> 0, Me, Me.Account)
            Else
                ' The condition passed is a failed match. Regex.IsMatch succeeds if the pattern
                ' matches anywhere in Account unless the organization's expression is anchored, so
                ' how strict this check is depends on that expression. Regex.IsMatch throws on a
                ' Nothing input.
                InvalidAccountEntered.Assert(Regex.IsMatch(Me.Account, OrganizationInfo.GLAccountRegularExpression) = False, Me, Me.Account)
            End If

        End Sub

        ''' <summary>
        ''' Deletion requires both the base rule and, for saved records, that no other table
        ''' references this account.
        ''' </summary>
        Public Overrides ReadOnly Property CanDelete() As Boolean
            Get
                ' Checked first so that a base refusal avoids the reference queries.
                If Not MyBase.CanDelete Then Return False
                ' AndAlso short-circuits, so new, never-saved records skip the database queries
                ' and only existing records are checked for references.
                If Not Me.IsNewObjectFlag AndAlso Not Me.CanAccountBeDeleted Then Return False

                ' Reached when the base allows deletion and the record is either new or
                ' unreferenced.
                Return True
            End Get
        End Property

        ''' <summary>
        ''' Runs a check to see if the account has been used anywhere
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Private ReadOnly Property CanAccountBeDeleted() As Boolean
            Get
                ' Each block below builds a row-count request for one table, runs it, and, if the
                ' first cell of the result is above zero, records
                ' AccountHasBeenReferencedCannotDeleteIssue with a readable table label and
                ' returns False. The order of the blocks decides which table is named when several
                ' reference the account, because only the first hit is reported.
                Dim lRowCount As RowCountRequest
                Dim lResult As IQueryResult

                lRowCount = New RowCountRequest("FAR_BATCH_DETAIL")
                lRowCount.Tables.Add("FAR_BATCH_DETAIL", "FAR_BATCH_DETAIL")
                ' Single-column form of QueryParameters.Add, which counts rows whose DEBIT_ACCOUNT
                ' equals Account.
                lRowCount.QueryParameters.Add("FAR_BATCH_DETAIL", "DEBIT_ACCOUNT", "DEBIT_ACCOUNT", Me.Account)

                ' A failed execution (Success False) is not treated as a reference, and the check
                ' moves on to the next table.
                lResult = Global.App.Execute(lRowCount)

                If lResult.Success Then
                    If lResult.DataSet.Tables(0).Rows.Count > 0 Then
                        ' Item(0) holds the count, and the comparison with 0 is made late-bound on
                        ' the Object value.
                        If lResult.DataSet.Tables(0).Rows(0).Item(0) > 0 Then
                            ' The last argument is the label shown to the user for the table that
                            ' holds the reference.
                            AccountHasBeenReferencedCannotDeleteIssue.Assert(True, Me, Me.Account, "AR Batch Details")
                            Return False
                        End If
                    End If
                End If

                lRowCount = New RowCountRequest("FAR_TXN_DETAIL")
                lRowCount.Tables.Add("FAR_TXN_DETAIL", "FAR_TXN_DETAIL")
                ' Same pattern for AR transaction lines, this time matching the ACCOUNT column.
                lRowCount.QueryParameters.Add("FAR_TXN_DETAIL", "ACCOUNT", "ACCOUNT", Me.Account)

                lResult = Global.App.Execute(lRowCount)

                If lResult.Success Then
                    If lResult.DataSet.Tables(0).Rows.Count > 0 Then
                        If lResult.DataSet.Tables(0).Rows(0).Item(0) > 0 Then
                            AccountHasBeenReferencedCannotDeleteIssue.Assert(True, Me, Me.Account, "AR Transaction Details")
                            Return False
                        End If
                    End If
                End If

                lRowCount = New RowCountRequest("FGL_AR_ACCOUNT_PAIR")
                lRowCount.Tables.Add("FGL_AR_ACCOUNT_PAIR", "FGL_AR_ACCOUNT_PAIR")
                ' ParameterItem with ConjunctionType.Or joins the column tests with OR, so a row
                ' counts when Account appears in either the AR or the PPL column.
                lRowCount.QueryParameters.Add(New ParameterItem("FGL_AR_ACCOUNT_PAIR", "AR_Account", "AR_Account", Me.Account, ParameterDirection.Input, QueryOperatorType.EqualTo, ConjunctionType.Or))
                lRowCount.QueryParameters.Add(New ParameterItem("FGL_AR_ACCOUNT_PAIR", "PPL_ACCOUNT", "PPL_ACCOUNT", Me.Account, ParameterDirection.Input, QueryOperatorType.EqualTo, ConjunctionType.Or))

                lResult = Global.App.Execute(lRowCount)

                If lResult.Success Then
                    If lResult.DataSet.Tables(0).Rows.Count > 0 Then
                        If lResult.DataSet.Tables(0).Rows(0).Item(0) > 0 Then
                            AccountHasBeenReferencedCannotDeleteIssue.Assert(True, Me, Me.Account, "GL AR Account Pairs")
                            Return False
                        End If
                    End If
                End If

                lRowCount = New RowCountRequest("FGL_CASH_ACCOUNT")
                lRowCount.Tables.Add("FGL_CASH_ACCOUNT", "FGL_CASH_ACCOUNT")
                ' Cash accounts are checked on their DEBIT_ACCOUNT column only.
                lRowCount.QueryParameters.Add("FGL_CASH_ACCOUNT", "DEBIT_ACCOUNT", "DEBIT_ACCOUNT", Me.Account)

                lResult = Global.App.Execute(lRowCount)

                If lResult.Success Then
                    If lResult.DataSet.Tables(0).Rows.Count > 0 Then
                        If lResult.DataSet.Tables(0).Rows(0).Item(0) > 0 Then
                            AccountHasBeenReferencedCannotDeleteIssue.Assert(True, Me, Me.Account, "GL Cash Accounts")
                            Return False
                        End If
                    End If
                End If

                lRowCount = New RowCountRequest("FGL_INTERCOMPANY_ACCOUNT")
                lRowCount.Tables.Add("FGL_INTERCOMPANY_ACCOUNT", "FGL_INTERCOMPANY_ACCOUNT")
                ' Intercompany rows block deletion when Account is either their debit or their
                ' credit account.
                lRowCount.QueryParameters.Add(New ParameterItem("FGL_INTERCOMPANY_ACCOUNT", "DEBIT_ACCOUNT", "DEBIT_ACCOUNT", Me.Account, ParameterDirection.Input, QueryOperatorType.EqualTo, ConjunctionType.Or))
                lRowCount.QueryParameters.Add(New ParameterItem("FGL_INTERCOMPANY_ACCOUNT", "CREDIT_ACCOUNT", "CREDIT_ACCOUNT", Me.Account, ParameterDirection.Input, QueryOperatorType.EqualTo, ConjunctionType.Or))

                lResult = Global.App.Execute(lRowCount)

                If lResult.Success Then
                    If lResult.DataSet.Tables(0).Rows.Count > 0 Then
                        If lResult.DataSet.Tables(0).Rows(0).Item(0) > 0 Then
                            AccountHasBeenReferencedCannotDeleteIssue.Assert(True, Me, Me.Account, "GL Intercompany Accounts")
                            Return False
                        End If
                    End If
                End If

                lRowCount = New RowCountRequest("FGL_PRODUCT_ACCOUNT_DEFAULT")
                lRowCount.Tables.Add("FGL_PRODUCT_ACCOUNT_DEFAULT", "FGL_PRODUCT_ACCOUNT_DEFAULT")
                ' Thirteen columns are joined with OR here, so a product default that uses Account
                ' in any of these roles blocks deletion.
                lRowCount.QueryParameters.Add(New ParameterItem("FGL_PRODUCT_ACCOUNT_DEFAULT", "AR_ACCOUNT", "AR_ACCOUNT", Me.Account, ParameterDirection.Input, QueryOperatorType.EqualTo, ConjunctionType.Or))
                lRowCount.QueryParameters.Add(New ParameterItem("FGL_PRODUCT_ACCOUNT_DEFAULT", "PPL_ACCOUNT", "PPL_ACCOUNT", Me.Account, ParameterDirection.Input, QueryOperatorType.EqualTo, ConjunctionType.Or))
                lRowCount.QueryParameters.Add(New ParameterItem("FGL_PRODUCT_ACCOUNT_DEFAULT", "WRITEOFF_ACCOUNT", "WRITEOFF_ACCOUNT", Me.Account, ParameterDirection.Input, QueryOperatorType.EqualTo, ConjunctionType.Or))
                lRowCount.QueryParameters.Add(New ParameterItem("FGL_PRODUCT_ACCOUNT_DEFAULT", "CANCELLATION_ACCOUNT", "CANCELLATION_ACCOUNT", Me.Account, ParameterDirection.Input, QueryOperatorType.EqualTo, ConjunctionType.Or))
                lRowCount.QueryParameters.Add(New ParameterItem("FGL_PRODUCT_ACCOUNT_DEFAULT", "DISCOUNT_ACCOUNT", "DISCOUNT_ACCOUNT", Me.Account, ParameterDirection.Input, QueryOperatorType.EqualTo, ConjunctionType.Or))
                lRowCount.QueryParameters.Add(New ParameterItem("FGL_PRODUCT_ACCOUNT_DEFAULT", "DEFERRED_DISCOUNT_ACCOUNT", "DEFERRED_DISCOUNT_ACCOUNT", Me.Account, ParameterDirection.Input, QueryOperatorType.EqualTo, ConjunctionType.Or))
                lRowCount.QueryParameters.Add(New ParameterItem("FGL_PRODUCT_ACCOUNT_DEFAULT", "AGENCY_DISC_ACCOUNT", "AGENCY_DISC_ACCOUNT", Me.Account, ParameterDirection.Input, QueryOperatorType.EqualTo, ConjunctionType.Or))
                lRowCount.QueryParameters.Add(New ParameterItem("FGL_PRODUCT_ACCOUNT_DEFAULT", "AGENCY_DEFERRED_DISC_ACCOUNT", "AGENCY_DEFERRED_DISC_ACCOUNT", Me.Account, ParameterDirection.Input, QueryOperatorType.EqualTo, ConjunctionType.Or))
                lRowCount.QueryParameters.Add(New ParameterItem("FGL_PRODUCT_ACCOUNT_DEFAULT", "DEFERRED_SHIPPING_ACCOUNT", "DEFERRED_SHIPPING_ACCOUNT", Me.Account, ParameterDirection.Input, QueryOperatorType.EqualTo, ConjunctionType.Or))
                lRowCount.QueryParameters.Add(New ParameterItem("FGL_PRODUCT_ACCOUNT_DEFAULT", "TRADE_FOR_SERVICES_ACCOUNT", "TRADE_FOR_SERVICES_ACCOUNT", Me.Account, ParameterDirection.Input, QueryOperatorType.EqualTo, ConjunctionType.Or))
                lRowCount.QueryParameters.Add(New ParameterItem("FGL_PRODUCT_ACCOUNT_DEFAULT", "SPACE_CREDIT_ACCOUNT", "SPACE_CREDIT_ACCOUNT", Me.Account, ParameterDirection.Input, QueryOperatorType.EqualTo, ConjunctionType.Or))
                lRowCount.QueryParameters.Add(New ParameterItem("FGL_PRODUCT_ACCOUNT_DEFAULT", "IN_KIND_EXPENSE_ACCOUNT", "IN_KIND_EXPENSE_ACCOUNT", Me.Account, ParameterDirection.Input, QueryOperatorType.EqualTo, ConjunctionType.Or))
                lRowCount.QueryParameters.Add(New ParameterItem("FGL_PRODUCT_ACCOUNT_DEFAULT", "FND_ASSET_ACCOUNT", "FND_ASSET_ACCOUNT", Me.Account, ParameterDirection.Input, QueryOperatorType.EqualTo, ConjunctionType.Or))

                lResult = Global.App.Execute(lRowCount)

                If lResult.Success Then
                    If lResult.DataSet.Tables(0).Rows.Count > 0 Then
                        If lResult.DataSet.Tables(0).Rows(0).Item(0) > 0 Then
                            AccountHasBeenReferencedCannotDeleteIssue.Assert(True, Me, Me.Account, "GL Product Account Defaults")
                            Return False
                        End If
                    End If
                End If

                lRowCount = New RowCountRequest("FGL_REVENUE_ACCOUNT_PAIR")
                lRowCount.Tables.Add("FGL_REVENUE_ACCOUNT_PAIR", "FGL_REVENUE_ACCOUNT_PAIR")
                ' Revenue pairs block deletion through either the revenue or the deferred column.
                lRowCount.QueryParameters.Add(New ParameterItem("FGL_REVENUE_ACCOUNT_PAIR", "REVENUE_ACCOUNT", "REVENUE_ACCOUNT", Me.Account, ParameterDirection.Input, QueryOperatorType.EqualTo, ConjunctionType.Or))
                lRowCount.QueryParameters.Add(New ParameterItem("FGL_REVENUE_ACCOUNT_PAIR", "DEFERRED_ACCOUNT", "DEFERRED_ACCOUNT", Me.Account, ParameterDirection.Input, QueryOperatorType.EqualTo, ConjunctionType.Or))

                lResult = Global.App.Execute(lRowCount)

                If lResult.Success Then
                    If lResult.DataSet.Tables(0).Rows.Count > 0 Then
                        If lResult.DataSet.Tables(0).Rows(0).Item(0) > 0 Then
                            AccountHasBeenReferencedCannotDeleteIssue.Assert(True, Me, Me.Account, "GL Revenue Account Pairs")
                            Return False
                        End If
                    End If
                End If

                lRowCount = New RowCountRequest("FGL_SHIPPING_ACCOUNT")
                lRowCount.Tables.Add("FGL_SHIPPING_ACCOUNT", "FGL_SHIPPING_ACCOUNT")
                lRowCount.QueryParameters.Add(New ParameterItem("FGL_SHIPPING_ACCOUNT", "DEFERRED_SHIPPING_ACCOUNT", "DEFERRED_SHIPPING_ACCOUNT", Me.Account, ParameterDirection.Input, QueryOperatorType.EqualTo, ConjunctionType.Or))
                lRowCount.QueryParameters.Add(New ParameterItem("FGL_SHIPPING_ACCOUNT", "SHIPPING_REVENUE_ACCOUNT", "SHIPPING_REVENUE_ACCOUNT", Me.Account, ParameterDirection.Input, QueryOperatorType.EqualTo, ConjunctionType.Or))

                lResult = Global.App.Execute(lRowCount)

                If lResult.Success Then
                    If lResult.DataSet.Tables(0).Rows.Count > 0 Then
                        If lResult.DataSet.Tables(0).Rows(0).Item(0) > 0 Then
                            AccountHasBeenReferencedCannotDeleteIssue.Assert(True, Me, Me.Account, "GL Shipping Accounts")
                            Return False
                        End If
                    End If
                End If

                lRowCount = New RowCountRequest("FGL_SYSTEM_ACCOUNT")
                lRowCount.Tables.Add("FGL_SYSTEM_ACCOUNT", "FGL_SYSTEM_ACCOUNT")
                ' System accounts are checked across four columns joined with OR.
                lRowCount.QueryParameters.Add(New ParameterItem("FGL_SYSTEM_ACCOUNT", "PAYABLE_ACCOUNT", "PAYABLE_ACCOUNT", Me.Account, ParameterDirection.Input, QueryOperatorType.EqualTo, ConjunctionType.Or))
                lRowCount.QueryParameters.Add(New ParameterItem("FGL_SYSTEM_ACCOUNT", "UNAPPLIED_RECEIPT_ACCOUNT", "UNAPPLIED_RECEIPT_ACCOUNT", Me.Account, ParameterDirection.Input, QueryOperatorType.EqualTo, ConjunctionType.Or))
                lRowCount.QueryParameters.Add(New ParameterItem("FGL_SYSTEM_ACCOUNT", "RCPT_TRANSFER_ACCOUNT", "RCPT_TRANSFER_ACCOUNT", Me.Account, ParameterDirection.Input, QueryOperatorType.EqualTo, ConjunctionType.Or))
                lRowCount.QueryParameters.Add(New ParameterItem("FGL_SYSTEM_ACCOUNT", "CURRENCY_CORR_ACCOUNT", "CURRENCY_CORR_ACCOUNT", Me.Account, ParameterDirection.Input, QueryOperatorType.EqualTo, ConjunctionType.Or))

                lResult = Global.App.Execute(lRowCount)

                If lResult.Success Then
                    If lResult.DataSet.Tables(0).Rows.Count > 0 Then
                        If lResult.DataSet.Tables(0).Rows(0).Item(0) > 0 Then
                            AccountHasBeenReferencedCannotDeleteIssue.Assert(True, Me, Me.Account, "GL System Accounts")
                            Return False
                        End If
                    End If
                End If

                lRowCount = New RowCountRequest("INV_PRODUCT")
                lRowCount.Tables.Add("INV_PRODUCT", "INV_PRODUCT")
                ' Inventory products block deletion when Account is in either the
                ' INVENTORY_ACCOUNT or the COGS_ACCOUNT column.
                lRowCount.QueryParameters.Add(New ParameterItem("INV_PRODUCT", "INVENTORY_ACCOUNT", "INVENTORY_ACCOUNT", Me.Account, ParameterDirection.Input, QueryOperatorType.EqualTo, ConjunctionType.Or))
                lRowCount.QueryParameters.Add(New ParameterItem("INV_PRODUCT", "COGS_ACCOUNT", "COGS_ACCOUNT", Me.Account, ParameterDirection.Input, QueryOperatorType.EqualTo, ConjunctionType.Or))

                lResult = Global.App.Execute(lRowCount)

                If lResult.Success Then
                    If lResult.DataSet.Tables(0).Rows.Count > 0 Then
                        If lResult.DataSet.Tables(0).Rows(0).Item(0) > 0 Then
                            AccountHasBeenReferencedCannotDeleteIssue.Assert(True, Me, Me.Account, "Inventory Products")
                            Return False
                        End If
                    End If
                End If

                lRowCount = New RowCountRequest("LCK_PARAMETER")
                lRowCount.Tables.Add("LCK_PARAMETER", "LCK_PARAMETER")
                ' The following lockbox, sales tax, shipping and VAT blocks each test a single
                ' column.
                lRowCount.QueryParameters.Add("LCK_PARAMETER", "DEBIT_ACCOUNT", "DEBIT_ACCOUNT", Me.Account)

                lResult = Global.App.Execute(lRowCount)

                If lResult.Success Then
                    If lResult.DataSet.Tables(0).Rows.Count > 0 Then
                        If lResult.DataSet.Tables(0).Rows(0).Item(0) > 0 Then
                            AccountHasBeenReferencedCannotDeleteIssue.Assert(True, Me, Me.Account, "LockBox Parameters")
                            Return False
                        End If
                    End If
                End If

                lRowCount = New RowCountRequest("ORD_SALES_TAX")
                lRowCount.Tables.Add("ORD_SALES_TAX", "ORD_SALES_TAX")
                lRowCount.QueryParameters.Add("ORD_SALES_TAX", "LIABILITY_ACCOUNT", "LIABILITY_ACCOUNT", Me.Account)

                lResult = Global.App.Execute(lRowCount)

                If lResult.Success Then
                    If lResult.DataSet.Tables(0).Rows.Count > 0 Then
                        If lResult.DataSet.Tables(0).Rows(0).Item(0) > 0 Then
                            AccountHasBeenReferencedCannotDeleteIssue.Assert(True, Me, Me.Account, "Order Sales Taxes")
                            Return False
                        End If
                    End If
                End If

                lRowCount = New RowCountRequest("ORD_SHIPPING_ACCOUNT")
                lRowCount.Tables.Add("ORD_SHIPPING_ACCOUNT", "ORD_SHIPPING_ACCOUNT")
                lRowCount.QueryParameters.Add("ORD_SHIPPING_ACCOUNT", "INCOME_ACCOUNT", "INCOME_ACCOUNT", Me.Account)

                lResult = Global.App.Execute(lRowCount)

                If lResult.Success Then
                    If lResult.DataSet.Tables(0).Rows.Count > 0 Then
                        If lResult.DataSet.Tables(0).Rows(0).Item(0) > 0 Then
                            AccountHasBeenReferencedCannotDeleteIssue.Assert(True, Me, Me.Account, "Order Shipping Accounts")
                            Return False
                        End If
                    End If
                End If

                lRowCount = New RowCountRequest("ORD_VAT_TAX")
                lRowCount.Tables.Add("ORD_VAT_TAX", "ORD_VAT_TAX")
                lRowCount.QueryParameters.Add("ORD_VAT_TAX", "LIABILITY_ACCOUNT", "LIABILITY_ACCOUNT", Me.Account)

                lResult = Global.App.Execute(lRowCount)

                If lResult.Success Then
                    If lResult.DataSet.Tables(0).Rows.Count > 0 Then
                        If lResult.DataSet.Tables(0).Rows(0).Item(0) > 0 Then
                            AccountHasBeenReferencedCannotDeleteIssue.Assert(True, Me, Me.Account, "Order VAT Taxes")
                            Return False
                        End If
                    End If
                End If

                lRowCount = New RowCountRequest("ORDER_DETAIL")
                lRowCount.Tables.Add("ORDER_DETAIL", "ORDER_DETAIL")
                ' Order detail lines are matched on either the AR or the PPL column.
                lRowCount.QueryParameters.Add(New ParameterItem("ORDER_DETAIL", "AR_Account", "AR_Account", Me.Account, ParameterDirection.Input, QueryOperatorType.EqualTo, ConjunctionType.Or))
                lRowCount.QueryParameters.Add(New ParameterItem("ORDER_DETAIL", "PPL_ACCOUNT", "PPL_ACCOUNT", Me.Account, ParameterDirection.Input, QueryOperatorType.EqualTo, ConjunctionType.Or))

                lResult = Global.App.Execute(lRowCount)

                If lResult.Success Then
                    If lResult.DataSet.Tables(0).Rows.Count > 0 Then
                        If lResult.DataSet.Tables(0).Rows(0).Item(0) > 0 Then
                            AccountHasBeenReferencedCannotDeleteIssue.Assert(True, Me, Me.Account, "Order Details")
                            Return False
                        End If
                    End If
                End If

                lRowCount = New RowCountRequest("PRODUCT_ACCOUNT")
                lRowCount.Tables.Add("PRODUCT_ACCOUNT", "PRODUCT_ACCOUNT")
                ' Uses the same thirteen columns as the product default table, applied to the
                ' PRODUCT_ACCOUNT table.
                lRowCount.QueryParameters.Add(New ParameterItem("PRODUCT_ACCOUNT", "AR_ACCOUNT", "AR_ACCOUNT", Me.Account, ParameterDirection.Input, QueryOperatorType.EqualTo, ConjunctionType.Or))
                lRowCount.QueryParameters.Add(New ParameterItem("PRODUCT_ACCOUNT", "PPL_ACCOUNT", "PPL_ACCOUNT", Me.Account, ParameterDirection.Input, QueryOperatorType.EqualTo, ConjunctionType.Or))
                lRowCount.QueryParameters.Add(New ParameterItem("PRODUCT_ACCOUNT", "WRITEOFF_ACCOUNT", "WRITEOFF_ACCOUNT", Me.Account, ParameterDirection.Input, QueryOperatorType.EqualTo, ConjunctionType.Or))
                lRowCount.QueryParameters.Add(New ParameterItem("PRODUCT_ACCOUNT", "CANCELLATION_ACCOUNT", "CANCELLATION_ACCOUNT", Me.Account, ParameterDirection.Input, QueryOperatorType.EqualTo, ConjunctionType.Or))
                lRowCount.QueryParameters.Add(New ParameterItem("PRODUCT_ACCOUNT", "DISCOUNT_ACCOUNT", "DISCOUNT_ACCOUNT", Me.Account, ParameterDirection.Input, QueryOperatorType.EqualTo, ConjunctionType.Or))
                lRowCount.QueryParameters.Add(New ParameterItem("PRODUCT_ACCOUNT", "DEFERRED_DISCOUNT_ACCOUNT", "DEFERRED_DISCOUNT_ACCOUNT", Me.Account, ParameterDirection.Input, QueryOperatorType.EqualTo, ConjunctionType.Or))
                lRowCount.QueryParameters.Add(New ParameterItem("PRODUCT_ACCOUNT", "AGENCY_DISC_ACCOUNT", "AGENCY_DISC_ACCOUNT", Me.Account, ParameterDirection.Input, QueryOperatorType.EqualTo, ConjunctionType.Or))
                lRowCount.QueryParameters.Add(New ParameterItem("PRODUCT_ACCOUNT", "AGENCY_DEFERRED_DISC_ACCOUNT", "AGENCY_DEFERRED_DISC_ACCOUNT", Me.Account, ParameterDirection.Input, QueryOperatorType.EqualTo, ConjunctionType.Or))
                lRowCount.QueryParameters.Add(New ParameterItem("PRODUCT_ACCOUNT", "DEFERRED_SHIPPING_ACCOUNT", "DEFERRED_SHIPPING_ACCOUNT", Me.Account, ParameterDirection.Input, QueryOperatorType.EqualTo, ConjunctionType.Or))
                lRowCount.QueryParameters.Add(New ParameterItem("PRODUCT_ACCOUNT", "TRADE_FOR_SERVICES_ACCOUNT", "TRADE_FOR_SERVICES_ACCOUNT", Me.Account, ParameterDirection.Input, QueryOperatorType.EqualTo, ConjunctionType.Or))
                lRowCount.QueryParameters.Add(New ParameterItem("PRODUCT_ACCOUNT", "SPACE_CREDIT_ACCOUNT", "SPACE_CREDIT_ACCOUNT", Me.Account, ParameterDirection.Input, QueryOperatorType.EqualTo, ConjunctionType.Or))
                lRowCount.QueryParameters.Add(New ParameterItem("PRODUCT_ACCOUNT", "IN_KIND_EXPENSE_ACCOUNT", "IN_KIND_EXPENSE_ACCOUNT", Me.Account, ParameterDirection.Input, QueryOperatorType.EqualTo, ConjunctionType.Or))
                lRowCount.QueryParameters.Add(New ParameterItem("PRODUCT_ACCOUNT", "FND_ASSET_ACCOUNT", "FND_ASSET_ACCOUNT", Me.Account, ParameterDirection.Input, QueryOperatorType.EqualTo, ConjunctionType.Or))

                lResult = Global.App.Execute(lRowCount)

                If lResult.Success Then
                    If lResult.DataSet.Tables(0).Rows.Count > 0 Then
                        If lResult.DataSet.Tables(0).Rows(0).Item(0) > 0 Then
                            AccountHasBeenReferencedCannotDeleteIssue.Assert(True, Me, Me.Account, "Product Accounts")
                            Return False
                        End If
                    End If
                End If

                lRowCount = New RowCountRequest("PRODUCT_REVENUE_DISTRIBUTION")
                lRowCount.Tables.Add("PRODUCT_REVENUE_DISTRIBUTION", "PRODUCT_REVENUE_DISTRIBUTION")
                ' The last table checked; any match in either distribution column blocks deletion.
                lRowCount.QueryParameters.Add(New ParameterItem("PRODUCT_REVENUE_DISTRIBUTION", "REVENUE_ACCOUNT", "REVENUE_ACCOUNT", Me.Account, ParameterDirection.Input, QueryOperatorType.EqualTo, ConjunctionType.Or))
                lRowCount.QueryParameters.Add(New ParameterItem("PRODUCT_REVENUE_DISTRIBUTION", "DEFERRED_ACCOUNT", "DEFERRED_ACCOUNT", Me.Account, ParameterDirection.Input, QueryOperatorType.EqualTo, ConjunctionType.Or))

                lResult = Global.App.Execute(lRowCount)

                If lResult.Success Then
                    If lResult.DataSet.Tables(0).Rows.Count > 0 Then
                        If lResult.DataSet.Tables(0).Rows(0).Item(0) > 0 Then
                            AccountHasBeenReferencedCannotDeleteIssue.Assert(True, Me, Me.Account, "Product Revenue Distributions")
                            Return False
                        End If
                    End If
                End If

                ' Reached only when every table's count was zero or its query did not succeed; no
                ' issue is added in that case.
                Return True
            End Get
        End Property

        ''' <summary>
        ''' Runs a select request built by the caller and returns True when the first cell of the
        ''' first result table is greater than zero, as a count query would produce. Errors are
        ''' recorded as an SQLValidationIssue instead of being thrown.
        ''' </summary>
        Private Function RowsExist(ByVal pSelectRequest As SimpleRequest) As Boolean
            Dim lResultSet As IResultSet
            Dim lRequestSet As RequestSet = Nothing
            Dim lDataSet As DataSet

            lResultSet = Nothing
            lDataSet = Nothing

            Try
                lRequestSet = New RequestSet

                ' GetData returns a packed result set, and Unpack turns it into a DataSet for
                ' inspection.
                lResultSet = Global.App.GetData(pSelectRequest)
                lDataSet = lResultSet.Unpack

                Try
                    ' The guards are checked in order with AndAlso, so a Nothing DataSet, a
                    ' DataSet with no tables or a table with no rows gives False without touching
                    ' Rows(0).
                    If Not (lDataSet Is Nothing) AndAlso lDataSet.Tables.Count > 0 AndAlso lDataSet.Tables(0).Rows.Count > 0 AndAlso lDataSet.Tables(0).Rows(0).Item(0) > 0 Then
                        RowsExist = True
                        ' Exit Try still runs the inner Finally, so the DataSet is released on
                        ' both branches.
                        Exit Try
                    Else
                        RowsExist = False
                        Exit Try
                    End If
                Finally
                    ' Clearing and disposing here releases the DataSet whether the test completed
                    ' or threw.
                    If Not (lDataSet Is Nothing) Then
                        lDataSet.Clear()
                        lDataSet.Dispose()
                        lDataSet = Nothing
                    End If
                End Try
            Catch ex As Exception
                ' If the exception arises before the result is assigned, the function returns the
                ' Visual Basic default, False. The message is tagged with " RowsExist " and the
                ' runtime type name to show where the error came from.
                Me.ValidationIssues.Add(New CALNENIX.API.Core.ValidationIssues.SQLValidationIssue(ex.Message & " RowsExist " & Me.GetType.ToString))
            Finally
                ' Runs on both success and failure, and the Nothing check covers the case where
                ' creating the request set itself failed.
                If Not (lRequestSet Is Nothing) Then
                    lRequestSet.Clear()
                    lRequestSet = Nothing
                End If
            End Try
        End Function

#End Region

    End Class

End Namespace
