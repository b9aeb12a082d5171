' Extends the generated product revenue distribution record so that account, percent, priority and
' minimum amount edits are screened before they are stored. Each screened setter first asks
' IsOrderExistsForAccount, which queries order_detail for this product and revenue distribution
' begin date, and discards the edit when a row is found. A new revenue or deferred account is
' written, checked against active general ledger revenue/deferred pairs and against sibling rows
' in the same container, and then rolled back or copied to siblings that share the old value and
' begin date. Sibling edits run with PreventRecursion set, so the sibling's setter stores the
' value and stops. Validate checks that priorities run 1, 2, 3 and so on without gaps.
Imports CALNENIX.Common
Imports CALNENIX.API.Core.Validation
Imports CALNENIX.API.OrderingInfo
Imports System.Text
Imports CALNENIX.DataAccess
Imports CALNENIX.Interfaces
Imports CALNENIX.API.Core

Namespace ProductInfo
	<Serializable()> Public Class ProductRevenueDistribution
		Inherits CALNENIX.API.Generated.ProductInfo.ProductRevenueDistribution

		Private _SkipRevenueAccountValidation As Boolean
		Private _SkipDeferredAccountValidation As Boolean
		Private _RevenueAccountOnDeferredAccountChange As String
		Private _DeferredAccountOnRevenueAccountChange As String

		''' <summary>
		''' Serialization constructor; the state comes entirely from the base class.
		''' </summary>
		Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
			MyBase.New(info, context)
		End Sub

		Public Sub New()
			MyBase.new()
		End Sub

		Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection)
			MyBase.new(Container)
		End Sub

		Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection, ByVal Row As System.Data.DataRow)
			MyBase.New(Container, Row)
		End Sub

		Public Sub New(ByVal Schema As CALNENIX.API.Core.ISchema)
			MyBase.new(Schema)
		End Sub

		Public Overrides Property RevenueAccount() As String
			Get
				Return CStr(Getter("RevenueAccount"))
			End Get
			Set(ByVal Value As String)
                ' Only Added, Modified and Unchanged rows accept a value; in any other state the
                ' assignment is silently dropped.
                If ObjectState = Enumerations.BusinessObjectState.Added Or ObjectState = Enumerations.BusinessObjectState.Modified Or ObjectState = Enumerations.BusinessObjectState.Unchanged Then
                    If StringsEqual(Me.RevenueAccount, Value) = False Then
                        ' A Date compared with Nothing tests for the default date, so a row
                        ' without a begin date ignores every revenue account change.
                        If Me.EffectiveBeginDate <> Nothing Then
                            ' Reading this property runs a database query and may raise an
                            ' informational issue; a matching order freezes the account.
                            If IsOrderExistsForAccount Then
                                Return
                            End If
                            ' Captured before the write so the old account can be restored when
                            ' pair validation fails, and so siblings holding it can be found.
                            Dim previousValue As String = MyBase.RevenueAccount
                            ' An empty value is ignored, so the revenue account cannot be cleared
                            ' through this setter.
                            If Value.Length > 0 Then
                                If Me.Product Is Nothing = False Then
                                    Dim ValidCase As Boolean = False
                                    ' The issue is asserted with True when the product status code
                                    ' is "C" or "D" and with False otherwise; the value is stored
                                    ' in both cases.
                                    If String.Equals(Me.Product.ProductStatusCodeString, "C") OrElse String.Equals(Me.Product.ProductStatusCodeString, "D") Then
                                        ValidCase = True
                                    Else
                                        ValidCase = False
                                    End If
                                    RevenueAccountCanNotBeAddedToInActiveProductIssue.Assert(ValidCase, Me)
                                End If
                                ' Stored before validating because IsRevenueAccValid and
                                ' GetAccountInfo read the current RevenueAccount for their lookup.
                                Setter("RevenueAccount", Value)
                                ' Set by UpdateMatchingDistributionRecords on sibling rows, so a
                                ' propagated value skips pair lookup and does not propagate again.
                                If Me.PreventRecursion Then Return
                                ' Validation may also overwrite DeferredAccount with the pair's
                                ' deferred account and push that to siblings.
                                If IsRevenueAccValid() Then
                                    ' With no previous account there is nothing to match. Example:
                                    ' old "4000", new "4100" updates every sibling whose revenue
                                    ' account is "4000" and whose begin date equals this row's.
                                    If previousValue.Length > 0 Then
                                        UpdateMatchingDistributionRecords("RevenueAccount", previousValue, Value)
                                    End If
                                Else
                                    ' Restores the revenue account; IsRevenueAccValid has already
                                    ' restored the deferred account if it changed it.
                                    Setter("RevenueAccount", previousValue)
                                End If
                            End If
                        End If
                    End If
                End If
			End Set
		End Property

		Public Overrides Property DeferredAccount() As String
			Get
				Return CStr(Getter("DeferredAccount"))
			End Get
			Set(ByVal Value As String)
                If ObjectState = Enumerations.BusinessObjectState.Added Or ObjectState = Enumerations.BusinessObjectState.Modified Or ObjectState = Enumerations.BusinessObjectState.Unchanged Then
                    ' Unlike RevenueAccount, there is no equality check, so assigning the current
                    ' value still validates and propagates.
                    If Me.EffectiveBeginDate <> Nothing Then
                        If IsOrderExistsForAccount Then
                            Return
                        End If
                        Dim previousValue As String = MyBase.DeferredAccount
                        ' An empty value is ignored, so the deferred account cannot be cleared
                        ' here.
                        If Value.Length > 0 Then
                            Setter("DeferredAccount", Value)
                            If Me.PreventRecursion Then Return
                            If IsDefRevenueAccValid() = False Then
                                Setter("DeferredAccount", previousValue)
                            Else
                                ' Runs even when previousValue is empty, so siblings with an empty
                                ' deferred account and the same begin date receive the new value.
                                UpdateMatchingDistributionRecords("DeferredAccount", previousValue, Value)
                            End If
                        End If
                    End If
                End If
			End Set
		End Property

		Public Overrides Property DistributionPct() As Decimal
			Get
				Return CDec(Getter("DistributionPct"))
            End Get
			Set(ByVal Value As Decimal)
                ' Outside Added, Modified and Unchanged, the stored percent is forced to 0 instead
                ' of being left alone.
                If ObjectState = Enumerations.BusinessObjectState.Added Or ObjectState = Enumerations.BusinessObjectState.Modified Or ObjectState = Enumerations.BusinessObjectState.Unchanged Then
                    If IsOrderExistsForAccount Then
                        Return
                    End If

                    Setter("DistributionPct", Value)
                Else
                    Setter("DistributionPct", 0)
                End If
            End Set
		End Property

		Public Overrides Property Priority() As Integer
			Get
				Return CInt(Getter("Priority"))
			End Get
			Set(ByVal Value As Integer)
                If ObjectState = Enumerations.BusinessObjectState.Added Or ObjectState = Enumerations.BusinessObjectState.Modified Or ObjectState = Enumerations.BusinessObjectState.Unchanged Then
                    ' Priority is kept only for the "PRIORITY" distribution method; every other
                    ' method, or any other state, stores 0. A matching order returns before the
                    ' reset, leaving the value untouched.
                    If StringsEqual(Me.DistributionMethodCodeString, "PRIORITY") Then
                        If IsOrderExistsForAccount Then
                            Return
                        End If

                        Setter("Priority", Value)
                        Return
                    End If
                End If
                Setter("Priority", 0)
			End Set
        End Property
        ''' <summary>
        ''' Raised around edits made by UpdateMatchingDistributionRecords; the account setters
        ''' return right after storing while it is True.
        ''' </summary>
        Public Overrides Property PreventRecursion As Boolean


        ''' <summary>
        ''' A single non-deleted account record is used whatever its organization. Otherwise the
        ''' first non-deleted record whose OrganizationId equals BusinessContext.OrgId wins. When
        ''' nothing qualifies, including a single deleted record, the result is an empty string.
        ''' </summary>
        Public Overrides ReadOnly Property DeferredAccountDescription() As String
            Get
                Dim description As String = ""
                If Me.DeferredAccountInfo Is Nothing = False AndAlso Me.DeferredAccountInfo.Count > 0 Then
                    If Me.DeferredAccountInfo.Count = 1 AndAlso Me.DeferredAccountInfo(0).ObjectState <> Enumerations.BusinessObjectState.Deleted Then
                        description = Me.DeferredAccountInfo(0).Description
                    Else
                        For Each item As CALNENIX.API.GeneralLedgerInfo.IGLAccountMaster In Me.DeferredAccountInfo
                            If item.ObjectState <> Enumerations.BusinessObjectState.Deleted AndAlso item.OrganizationId = Me.BusinessContext.OrgId Then
                                description = item.Description
                                Exit For
                            End If
                        Next
                    End If
                End If
                Return description
            End Get
        End Property

        ''' <summary>
        ''' Chooses the record the same way as DeferredAccountDescription, applied to
        ''' RevenueAccountInfo.
        ''' </summary>
        Public Overrides ReadOnly Property RevenueAccountDescription() As String
            Get
                Dim description As String = ""
                If Me.RevenueAccountInfo Is Nothing = False AndAlso Me.RevenueAccountInfo.Count > 0 Then
                    If Me.RevenueAccountInfo.Count = 1 AndAlso Me.RevenueAccountInfo(0).ObjectState <> Enumerations.BusinessObjectState.Deleted Then
                        description = Me.RevenueAccountInfo(0).Description
                    Else
                        For Each item As CALNENIX.API.GeneralLedgerInfo.IGLAccountMaster In Me.RevenueAccountInfo
                            If item.ObjectState <> Enumerations.BusinessObjectState.Deleted AndAlso item.OrganizationId = Me.BusinessContext.OrgId Then
                                description = item.Description
                                Exit For
                            End If
                        Next
                    End If
                End If
                Return description
            End Get
        End Property


        Public Overrides Property MinimumAmount() As Decimal
            Get
                Return MyBase.MinimumAmount
            End Get
            Set(value As Decimal)
                ' Follows the Priority rule: a value is kept only for the "PRIORITY" method in an
                ' editable state with no matching order, and is otherwise reset to 0.
                If ObjectState = Enumerations.BusinessObjectState.Added Or ObjectState = Enumerations.BusinessObjectState.Modified Or ObjectState = Enumerations.BusinessObjectState.Unchanged Then
                    If StringsEqual(Me.DistributionMethodCodeString, "PRIORITY") Then
                        If IsOrderExistsForAccount Then
                            Return
                        End If

                        MyBase.MinimumAmount = value
                        Return
                    End If
                End If
                MyBase.MinimumAmount = 0
            End Set
        End Property

        Public Overrides Sub OnFillComplete()
            MyBase.OnFillComplete()
            ' Applied after every fill, so a loaded row's EffectiveEndDate cannot be edited
            ' through the business object.
            MyBase.[ReadOnly]("EffectiveEndDate") = True
        End Sub


        ''' <summary>
        ''' True when at least one order_detail row has this product and a revenue distribution
        ''' begin date equal to this row's EffectiveBeginDate. The time part is dropped before
        ''' formatting.
        ''' </summary>
        Private Function OrderExists() As Boolean
            Dim bReturn As Boolean = False
            Dim dstOrgIDs As DataSet = Nothing
            Dim sqlstring As New StringBuilder
            Dim selectrequest As SimpleRequest = Nothing

            ' TOP 1 keeps the result to one row because only existence matters; the date is
            ' written in the invariant format the Common library produces.
            sqlstring.Append(" Select top 1 order_date from order_detail where REVENUE_DIST_BEGIN_DATE ='" & CALNENIX.Common.Functions.InvariantDateFormat(EffectiveBeginDate.Date) & "' and product_id = " & ProductId)

            selectrequest = New SimpleRequest("OrderCount", sqlstring.ToString(), Nothing)
            dstOrgIDs = ReturnDataTableQuery(selectrequest)

            ' A missing data set, no table or an empty table all count as no order.
            If dstOrgIDs IsNot Nothing AndAlso dstOrgIDs.Tables.Count > 0 AndAlso dstOrgIDs.Tables(0).Rows.Count > 0 Then
                bReturn = True
            End If
            Return bReturn
        End Function

        ''' <summary>
        ''' Runs the request through App.GetData and unpacks the result set into a DataSet; any
        ''' exception propagates to the caller.
        ''' </summary>
        Private Function ReturnDataTableQuery(pSelectRequest As SimpleRequest) As DataSet

            Dim objSet As RequestSet = Nothing
            Dim objResultSet As IResultSet = Nothing

            Dim ds As DataSet = Nothing

            Try
                objSet = New RequestSet
                objResultSet = App.GetData(pSelectRequest)

                ds = objResultSet.Unpack

            Catch ex As Exception
                Throw ex
            Finally
                If objSet IsNot Nothing Then
                    objSet.Clear()
                    objSet = Nothing
                End If
            End Try

            Return ds
        End Function

        ''' <summary>
        ''' Every read runs OrderExists against the database, and every screened setter reads it. A
        ''' found order asserts the informational issue. OrderExistsIssue is removed whether or not
        ''' an order is found. The result is False unless an order exists.
        ''' </summary>
        Public ReadOnly Property IsOrderExistsForAccount As Boolean
            Get
                Dim result As Boolean
                If OrderExists() Then
                    OrderExistsInformationIssue.Assert(True, Me)
                    result = True
                End If
                Dim key As String = OrderExistsIssue.GetKey(Me)
                If Me.ValidationIssues.Contains(key) Then
                    Me.ValidationIssues.Remove(key)
                End If
                Return result
            End Get
        End Property


        ''' <summary>
        ''' Returns False only when no active pair matches or a sibling already holds the same pair.
        ''' Linked products, and rows with either account blank, skip the check.
        ''' </summary>
        Private Function IsRevenueAccValid() As Boolean
            If LinkedProductId > 0 Then
                Return True
            End If
            Dim revenueAccountPair As CALNENIX.API.GeneralLedgerInfo.IGLRevenueAccountPair = Nothing

            ' No validation required if revenue or deferred account is blank
            If Me.RevenueAccount.Length = 0 OrElse Me.DeferredAccount.Length = 0 Then
                Return True
            End If

            ' GetAccountInfo filters on both current accounts, so a pair is found only when this
            ' exact revenue/deferred combination is registered as active.
            If GetAccountInfo().Count > 0 Then
                revenueAccountPair = (GetAccountInfo())(0)
            End If
            If revenueAccountPair Is Nothing Then
                ' The issue carries the revenue account and the product's subsystem, and the
                ' caller rolls back the revenue account.
                Me.ValidationIssues.Add(New RevenueAccountPairNotFoundIssue(Me, Me.RevenueAccount, Me.Product.SubsystemString))
                Return False
            End If

            ' Remove issue
            Dim key As String = RevenueAccountPairNotFoundIssue.GetKey(Me)
            If Me.ValidationIssues.Contains(key) Then
                Me.ValidationIssues.Remove(key)
            End If

            Dim lastDefAccValue As String = MyBase.DeferredAccount
            ' Written through MyBase, which skips this class's DeferredAccount setter and so its
            ' order check, validation and propagation.
            MyBase.DeferredAccount = revenueAccountPair.DeferredAccountString
            ' If another row in the container already has this combination, only the deferred
            ' account is restored here; the RevenueAccount setter restores the revenue account.
            If IsAccountPairAlreadyExist Then
                MyBase.DeferredAccount = lastDefAccValue
                Return False
            Else
                ' Siblings with the old deferred account and the same begin date receive the
                ' pair's deferred account.
                UpdateMatchingDistributionRecords("DeferredAccount", lastDefAccValue, revenueAccountPair.DeferredAccountString)
            End If
            Return True

        End Function

        ''' <summary>
        ''' Mirror of IsRevenueAccValid for a deferred account change. The not-found issue carries
        ''' the deferred account, and the partner written back is the pair's revenue account.
        ''' </summary>
        Private Function IsDefRevenueAccValid() As Boolean
            If LinkedProductId > 0 Then
                Return True
            End If
            Dim revenueAccountPair As CALNENIX.API.GeneralLedgerInfo.IGLRevenueAccountPair = Nothing

            ' No validation required if revenue or deferred account is blank
            If Me.RevenueAccount.Length = 0 OrElse Me.DeferredAccount.Length = 0 Then
                Return True
            End If

            If GetAccountInfo().Count > 0 Then
                revenueAccountPair = (GetAccountInfo())(0)
            End If
            If revenueAccountPair Is Nothing Then
                Me.ValidationIssues.Add(New RevenueAccountPairNotFoundIssue(Me, Me.DeferredAccount, Me.Product.SubsystemString))
                Return False
            End If

            ' Remove issue
            Dim key As String = RevenueAccountPairNotFoundIssue.GetKey(Me)
            If Me.ValidationIssues.Contains(key) Then
                Me.ValidationIssues.Remove(key)
            End If

            Dim lastRevAccValue As String = MyBase.RevenueAccount
            MyBase.RevenueAccount = revenueAccountPair.RevenueAccountString
            If IsAccountPairAlreadyExist Then
                MyBase.RevenueAccount = lastRevAccValue
                Return False
            Else
                UpdateMatchingDistributionRecords("RevenueAccount", lastRevAccValue, revenueAccountPair.RevenueAccountString)
            End If

            Return True

        End Function

        ''' <summary>
        ''' Builds a GLRevenueAccountPairs collection filtered on the current revenue account, the
        ''' current deferred account and ActiveFlag "Y", fills it and returns it. Callers treat the
        ''' first item as the match.
        ''' </summary>
        Private Function GetAccountInfo() As CALNENIX.API.GeneralLedgerInfo.IGLRevenueAccountPairs
            Dim pairs As CALNENIX.API.GeneralLedgerInfo.IGLRevenueAccountPairs = Nothing
            pairs = CType(GetCollection(Enumerations.NamespaceEnum.GeneralLedgerInfo, "GLRevenueAccountPairs"), CALNENIX.API.GeneralLedgerInfo.IGLRevenueAccountPairs)
            With pairs
                .Filter.Add("RevenueAccount", Me.RevenueAccount)
                .Filter.Add("DeferredAccount", Me.DeferredAccount)
                .Filter.Add("ActiveFlag", "Y")
                .Fill()
            End With
            Return pairs
        End Function

        ''' <summary>
        ''' Compares this row with every other row in its container, skipping itself by UniqueKey.
        ''' The first row with equal revenue and deferred accounts adds
        ''' RevenueAccountPairExistsIssue and returns True. Otherwise any earlier issue of that kind
        ''' is removed.
        ''' </summary>
        Public Overrides ReadOnly Property IsAccountPairAlreadyExist As Boolean
            Get
                Dim pairAlreadyExist As Boolean = False

                ' Assumes Container is an IProductRevenueDistributions collection.
                For Each lPair As CALNENIX.API.ProductInfo.IProductRevenueDistribution In CType(Me.Container, CALNENIX.API.ProductInfo.IProductRevenueDistributions)
                    If StringsEqual(lPair.UniqueKey, Me.UniqueKey) = False Then
                        If StringsEqual(lPair.RevenueAccount, Me.RevenueAccount) AndAlso _
                            StringsEqual(lPair.DeferredAccount, Me.DeferredAccount) Then
                            Me.ValidationIssues.Add(New RevenueAccountPairExistsIssue(Me, Me.RevenueAccount, Me.DeferredAccount))
                            pairAlreadyExist = True
                            Return pairAlreadyExist
                        End If
                    End If
                Next
                Dim key As String = RevenueAccountPairExistsIssue.GetKey(Me)
                If Me.ValidationIssues.Contains(key) Then
                    Me.ValidationIssues.Remove(key)
                End If
                Return pairAlreadyExist
            End Get
        End Property

        Public Overrides Sub Validate()
            MyBase.Validate()
            ' Lower-casing before the compare makes "PRIORITY", "Priority" and "priority" all
            ' trigger these checks.
            If StringsEqual(Me.DistributionMethodCodeString.ToLower(), "priority") Then
                ' Asserted with True when MINIMUM_AMOUNT is DBNull in the source row, which reads
                ' the raw column rather than the MinimumAmount property.
                AmtWithinPriorityNotDefinedIssue.Assert(Me.SourceRow("MINIMUM_AMOUNT") Is DBNull.Value, Me)
                If Me.Priority = 0 Then
                    ' A priority of 0 counts as undefined; the Priority setter stores 0 for any
                    ' non-priority method.
                    PriorityNotDefinedIssue.Assert(True, Me)
                Else
                    PriorityNotDefinedIssue.Assert(False, Me)
                    ' Asserted with True when the container's priorities do not run from 1 upward
                    ' without gaps or repeats.
                    IncorrectPriorityIssue.Assert(CheckForPriority() = False, Me)
                End If
            End If
        End Sub

        ''' <summary>
        ''' Pushes a changed value from this row to its siblings, then renumbers priorities when the
        ''' method changed. Account and method changes reach only siblings that hold the old value
        ''' and share this row's begin date.
        ''' </summary>
        Public Overrides Function UpdateMatchingDistributionRecords(ByVal ChangedColumn As String, ByVal OldValue As Object, ByVal NewValue As Object) As Boolean
            
            For Each dist As CALNENIX.API.ProductInfo.IProductRevenueDistribution In CType(Me.Container, CALNENIX.API.ProductInfo.IProductRevenueDistributions)
                Dim TempDist As CALNENIX.API.ProductInfo.IProductRevenueDistribution = dist
                If StringsEqual(dist.UniqueKey, Me.UniqueKey) = False Then
                    ' Guards the sibling's account setters, so they store the value but skip pair
                    ' lookup and further propagation. The setters still check object state and
                    ' order existence.
                    TempDist.PreventRecursion = True
                    Dim strOldValue As String
                    Dim strNewValue As String
                    Dim dtOldValue As Date
                    Dim dtNewValue As Date

                    Select Case ChangedColumn
                        Case "EffectiveBeginDate"
                            dtOldValue = CDate(OldValue)
                            dtNewValue = CDate(NewValue)
                            If dtOldValue <> Nothing AndAlso TempDist.EffectiveBeginDate = dtOldValue AndAlso dist.ObjectState = Enumerations.BusinessObjectState.Added Then
                            End If
                        ' Example: ChangedColumn "DeferredAccount", old "2400", new "2500". A
                        ' sibling with deferred account "2400" and an equal begin date gets
                        ' "2500".
                        Case "DeferredAccount"
                            strOldValue = CStr(OldValue)
                            strNewValue = CStr(NewValue)
                            If TempDist.DeferredAccount = strOldValue AndAlso dist.EffectiveBeginDate = Me.EffectiveBeginDate Then
                                TempDist.DeferredAccount = strNewValue

                            End If

                        Case "RevenueAccount"
                            strOldValue = CStr(OldValue)
                            strNewValue = CStr(NewValue)
                            If TempDist.RevenueAccount = strOldValue AndAlso dist.EffectiveBeginDate = Me.EffectiveBeginDate Then
                                TempDist.RevenueAccount = strNewValue

                            End If

                        Case "DistributionMethodCode"
                            Dim strOldMethodCode As String
                            Dim strNewMethodCode As String
                            strOldMethodCode = CStr(OldValue)
                            strNewMethodCode = CStr(NewValue)

                            If TempDist.DistributionMethodCodeString = strOldMethodCode AndAlso dist.EffectiveBeginDate = Me.EffectiveBeginDate Then
                                ' A sibling switching method also has its percent and priority
                                ' cleared. Its Priority setter then stores 0 under either method.
                                TempDist.DistributionMethodCode.Code = strNewMethodCode
                                TempDist.DistributionPct = 0
                                TempDist.Priority = 0
                            End If
                    End Select

                Else

                    ' This row is not copied to, but a method change still clears its own percent
                    ' and priority.
                    If StringsEqual(ChangedColumn, "DistributionMethodCode") Then
                        TempDist.DistributionPct = 0
                        TempDist.Priority = 0
                    End If

                End If

                ' Cleared on every row visited, including this one, so later direct edits validate
                ' normally.
                TempDist.PreventRecursion = False
                TempDist = Nothing
            Next

            Dim counter As Integer = 1
            Dim result As Boolean
            ' Renumbering happens only for a method change. Rows using "PRIORITY" get 1, 2, 3 in
            ' container order; for example, rows one and three would get 1 and 2.
            For Each dist As CALNENIX.API.ProductInfo.IProductRevenueDistribution In CType(Me.Container, CALNENIX.API.ProductInfo.IProductRevenueDistributions)
                dist.PreventRecursion = True
                If StringsEqual(ChangedColumn, "DistributionMethodCode") Then
                    If dist.DistributionMethodCodeString = "PRIORITY" Then
                        dist.Priority = counter
                        counter = counter + 1
                    End If
                End If
                dist.PreventRecursion = False
            Next

            Return result

        End Function

        Private Sub RefreshChildObject(ByVal ChildObjectName As String)
            If Me.Children(ChildObjectName) Is Nothing = False Then
                Me.Children(ChildObjectName).IsFilled = False
                Me.Children(ChildObjectName).ParentObject.NewKey(False)
            End If
        End Sub

        ''' <summary>
        ''' Collects the positive priorities of container rows that share this row's ProductId and
        ''' sorts them. The result is True only when they read exactly 1..n. For example, {2,1,3}
        ''' passes, while {1,3} and {1,1} fail; zero priorities are ignored, and an empty list
        ''' passes.
        ''' </summary>
        Private Function CheckForPriority() As Boolean
            Dim List As New ArrayList
            If Me.Container Is Nothing = False AndAlso TypeOf Me.Container Is CALNENIX.API.ProductInfo.IProductRevenueDistributions Then
                For Each dist As CALNENIX.API.ProductInfo.IProductRevenueDistribution In CType(Me.Container, CALNENIX.API.ProductInfo.IProductRevenueDistributions)
                    With dist
                        If Me.ProductId = .ProductId AndAlso .Priority > 0 Then
                            List.Add(.Priority)
                        End If
                    End With
                Next
            End If
            List.Sort()
            Dim counter As Integer = 1
            If IsDBNull(List) = False Then
                For Each item As Integer In List
                    If item <> counter Then
                        Return False
                    End If
                    counter = counter + 1
                Next
            End If

            Return True
        End Function

	End Class

End Namespace
