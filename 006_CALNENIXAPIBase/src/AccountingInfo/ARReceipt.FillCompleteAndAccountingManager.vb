' Extends the generated receipt with editing rules and lazily computed data. After a fill,
' OnFillComplete locks the main receipt fields whenever the status is not the active status, with
' notifications muted while it does so. SetUnappliedAmount reads a summed ledger amount for this
' receipt. Receipt reversals are built on first access and then reused. Whether the current user
' is an accounting manager is queried once and cached in a nullable field.
Imports System.ComponentModel
Imports CALNENIX.API.Core
Imports CALNENIX.Common
Imports CALNENIX.SqlObjects

Namespace AccountingInfo
    Partial Public Class ARReceipt
        Inherits CALNENIX.API.Generated.AccountingInfo.ARReceipt

        Public Overrides ReadOnly Property IsReceiptEditable As Boolean
            Get
                ' Posting is the only thing checked, so a receipt stays editable until it is
                ' posted, whatever its status.
                Return Not PostedFlag
            End Get
        End Property

        Public Overrides Sub OnFillComplete()
            MyBase.OnFillComplete()
            ' Any status other than the active code, including an empty one, makes the fields
            ' below read-only.
            Dim boolReadOnly = Not StringsEqual(ReceiptStatusCodeString, BaseApplicationCodeStrings.ARReceiptStatusCodeActiveValue)
            ' Muted so the read-only changes below raise no property-change events; notifications
            ' come back on once all the states are set.
            DisableNotifyPropertyChange = True
            [ReadOnly](PropertyName.ActualAmount) = boolReadOnly
            [ReadOnly](PropertyName.BillMasterCustomerId) = boolReadOnly
            [ReadOnly](PropertyName.BillSubCustomerId) = boolReadOnly
            [ReadOnly](PropertyName.ReceiptTypeCode) = boolReadOnly
            [ReadOnly](PropertyName.CurrencyCode) = boolReadOnly
            [ReadOnly](PropertyName.Comments) = boolReadOnly
            ' City and State are locked exactly when the card country is USA, whatever the receipt
            ' status.
            [ReadOnly](PropertyName.CCCity) = CCCountryCode = CountryStrings.USA
            [ReadOnly](PropertyName.CCState) = CCCountryCode = CountryStrings.USA
            SetCreditCardPropertiesReadOnly(False)
            SetAutoRenewToCCFlagReadOnly()
            DisableNotifyPropertyChange = False
            _boolPopulateUnappliedAmount = True
            ' Only receipts that already exist show the credit card activities group.
            Me.ShowCreditCardActivitiesGroup = Not Me.IsNewObjectFlag
            Return
        End Sub
        ''' <summary>
        ''' Sums ACTUAL_AMOUNT over FAR_TXN rows for this receipt whose ORDER_NO starts with '0'.
        ''' Only a negative sum is stored, negated: a sum of -125.50 sets UnappliedAmount to 125.50.
        ''' A null, zero or positive sum, or no result, leaves UnappliedAmount as it was.
        ''' </summary>
        Private Sub SetUnappliedAmount()
            Dim selReq As New DataAccess.SelectRequest

            With selReq
                .AddTable("FAR_TXN")
                .AddColumn("SUM(ACTUAL_AMOUNT)")
                ' The receipt number goes into the condition unquoted, so it is compared as a
                ' numeric literal.
                .AddCondition(String.Format("RECEIPT_NO={0} AND ORDER_NO LIKE '0%'", ReceiptNumber))
            End With

            Dim ds = ReturnDataTableQuery(selReq)

            If Not ds Is Nothing AndAlso
               ds.Tables.Count > 0 AndAlso
               ds.Tables(0).Rows.Count > 0 AndAlso
               ds.Tables(0).Rows(0).Item(0) IsNot DBNull.Value AndAlso ds.Tables(0).Rows(0).Item(0) < 0 Then
                UnappliedAmount = (ds.Tables(0).Rows(0).Item(0) * (-1))
            End If
            Return
        End Sub
        <Bindable(True)>
        Public Overrides ReadOnly Property ReceiptReversals As IReceiptReversals
            Get
                ' Built and filled from ReceiptNumber and Transactions only on first access, for
                ' the container's organization and unit. Later calls return the same instance, so
                ' later changes to Transactions are not re-read.
                If _IReceiptReversals Is Nothing Then
                    _IReceiptReversals = New API.Base.AccountingInfo.ReceiptReversals(Me.Container.BusinessContext.OrgId, Me.Container.BusinessContext.OrgUnitId)
                    _IReceiptReversals.Fill(ReceiptNumber, Transactions)
                End If
                Return _IReceiptReversals
            End Get
        End Property

        ''' <summary>
        ''' The security group (PSM_GROUP) whose active members count as accounting managers.
        ''' </summary>
        Private Const AccountingManagerCodeString As String = "ACCOUNTING_MANAGER"

        ''' <summary>
        ''' Nullable so that "not yet queried" differs from False. The query runs once per object,
        ''' and its answer, False included, is reused.
        ''' </summary>
        Private ReadOnly Property IsMemberOfAccountingManager As Boolean?
            Get
                If Not _IsMemberOfAccountingManager.HasValue Then
                    Dim request As New SelectRequest(SchemaNameStrings.Accounting)
                    Dim result As IQueryResult = Nothing

                    With request
                        .Tables.Add(TableNameStrings.PsmGroup)
                        .Tables.Add(TableNameStrings.PsmGroupMember)
                        .Tables.Add(TableNameStrings.PsmUser)

                        .Tables(TableNameStrings.PsmUser).ResultColumns.Add(ColumnNameStrings.UserId)

                        Dim link As ITableJoin
                        link = New TableJoin("OrgMember", TableNameStrings.PsmGroup, TableNameStrings.PsmGroupMember)
                        link.ColumnJoins.Add(ColumnNameStrings.OrgId, ColumnNameStrings.OrgId)
                        .TableJoins.Add(link)

                        link = New TableJoin("OrgUnitMember", TableNameStrings.PsmGroup, TableNameStrings.PsmGroupMember)
                        link.ColumnJoins.Add(ColumnNameStrings.OrgUnitId, ColumnNameStrings.OrgUnitId)
                        .TableJoins.Add(link)

                        link = New TableJoin("GroupIdMember", TableNameStrings.PsmGroup, TableNameStrings.PsmGroupMember)
                        link.ColumnJoins.Add(ColumnNameStrings.GroupId, ColumnNameStrings.GroupId)
                        .TableJoins.Add(link)

                        link = New TableJoin("useridMember", TableNameStrings.PsmUser, TableNameStrings.PsmGroupMember)
                        link.ColumnJoins.Add("User" & ColumnNameStrings.Id, ColumnNameStrings.UserId)
                        .TableJoins.Add(link)

                        ' The filters bind the current application user, the accounting manager
                        ' group code, active flags of Yes on both the group and the user, and
                        ' membership rows for this receipt's organization and unit.
                        .Parameters.Add(New ParameterItem(TableNameStrings.PsmUser, ColumnNameStrings.UserId, "pguser" & ColumnNameStrings.Id, [Global].App.Context.UserId))
                        .Parameters.Add(New ParameterItem(TableNameStrings.PsmGroup, ColumnNameStrings.GroupId, "pggroup" & ColumnNameStrings.Id, AccountingManagerCodeString))
                        .Parameters.Add(New ParameterItem(TableNameStrings.PsmGroup, ColumnNameStrings.ActiveFlag, "pgactive" & ColumnNameStrings.FlagValue, ValueStrings.YesValue))
                        .Parameters.Add(New ParameterItem(TableNameStrings.PsmUser, ColumnNameStrings.ActiveFlag, "puactive" & ColumnNameStrings.FlagValue, ValueStrings.YesValue))
                        .Parameters.Add(New ParameterItem(TableNameStrings.PsmGroupMember, ColumnNameStrings.OrgId, "porg" & ColumnNameStrings.Id, OrganizationId))
                        .Parameters.Add(New ParameterItem(TableNameStrings.PsmGroupMember, ColumnNameStrings.OrgUnitId, "porgunit" & ColumnNameStrings.Id, OrganizationUnitId))
                    End With

                    result = [Global].App.Execute(request)
                    ' True only if the query succeeded and returned exactly one table with exactly
                    ' one row. No rows gives False, and so do two or more matching rows. A failed
                    ' query is cached as False and not retried.
                    _IsMemberOfAccountingManager = result.Success AndAlso result.DataSet IsNot Nothing AndAlso result.DataSet.Tables.Count = 1 AndAlso result.DataSet.Tables(0).Rows.Count = 1
                End If
                Return _IsMemberOfAccountingManager
            End Get
        End Property

    End Class
End Namespace
