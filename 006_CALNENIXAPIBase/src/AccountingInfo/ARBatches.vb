' Adds deletion, creation and posting rules to the AR batch collection. RemoveItem goes through
' CustomRemove. CustomRemove requires CanDelete to pass, then, for saved batches, a Yes answer to
' this batch's BatchDeleteConfirmationIssue, and finally RemoveBatch to strip child records before
' the batch leaves the list. AddNewCore creates batches only when the GL close date check passes,
' and seeds default details except for membership renewal and miscellaneous receipt batches.
' CurrentOpenBatch, CloseDirectBatches and PostAllCompletedDeferredBatches act on batches loaded
' into this collection, selected by registry entry, status, date and type.
Imports Milerel.DataServices.Common
Imports CALNENIX.API.Core.Validation
Imports CALNENIX.API.Core

Namespace AccountingInfo
    ''' <summary>
    ''' The Business layer to contain various logic about the ARBatches object
    ''' </summary>
    ''' <remarks>Refer to Generated ARBatches</remarks>
    <Serializable()>
    Public Class ARBatches
        Inherits Generated.AccountingInfo.ARBatches

#Region "Methods"
        Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
        End Sub

        Public Sub New()
            MyBase.New()
        End Sub

        Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
            MyBase.new(OrgId, OrgUnitId)
        End Sub

        Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
            MyBase.new(Name, ParentObject)
        End Sub


        ''' <summary>
        ''' Checks stop at the first refusal, in this order: closed status, linked orders, details
        ''' with calculated counts, then existing AR transactions for renewal and miscellaneous
        ''' receipt batches. Only the order and count refusals record an issue; a closed batch or
        ''' found transactions return False silently.
        ''' </summary>
        Public Overrides Function CanDelete(ByVal Item As CALNENIX.API.AccountingInfo.IARBatch) As Boolean
            Dim HasOrders As Boolean = False
            With Item
                If (.BatchStatus = Enumerations.AccountingInfo.BatchStatus.Closed) Then
                    Return False
                Else

                    ' The orders collection is filtered by this batch number and filled. Using
                    ' disposes it on every exit, including the early Return.
                    Dim oOrders As CALNENIX.API.OrderInfo.IOrderMasters = Me.GetCollection(Enumerations.NamespaceEnum.OrderInfo, "OrderMasters")

                    Using (oOrders)
                        With oOrders
                            .Filter.Add("BATCH", Item.Batch)
                            .Fill()
                        End With

                        If (oOrders IsNot Nothing) Then
                            HasOrders = (oOrders.Count > 0)
                            ' Called with the actual result, so a batch that previously had orders
                            ' clears the stale issue when none remain.
                            OrdersAssociatedCannotDeleteIssue.Assert(HasOrders, Item)
                            If (HasOrders) Then
                                Return False
                            End If
                        End If
                    End Using

                    ' Any single detail with CalculatedCount above 0 blocks deletion; for example,
                    ' counts 0, 0, 3 refuse at the third detail.
                    For Each oBatchDetail As CALNENIX.API.AccountingInfo.IARBatchDetail In .Details
                        If (oBatchDetail.CalculatedCount > 0) Then
                            ControlCountAmountDoNotMatchActualDeleteIssue.Assert(True, Item)
                            Return False
                        End If
                    Next

                    ' These two batch types get no default detail records in AddNewCore, so their
                    ' activity is checked directly in ARTransactions.
                    If (.BatchType = Enumerations.AccountingInfo.BatchType.ARMembershipRenewals OrElse
                        .BatchType = Enumerations.AccountingInfo.BatchType.MiscellaneousReceipts) Then
                        Dim oT As CALNENIX.API.AccountingInfo.IARTransactions = Me.GetCollection(Enumerations.NamespaceEnum.AccountingInfo, "ARTransactions")
                        Using (oT)
                            With oT
                                ' The filter is built from the schema's Batch property info, not
                                ' from a plain name as in the orders query.
                                .Filter.Add(New FilterItem(CType(.Schema, IPropertyInfoList)("Batch"), Item.Batch))
                                .Fill()
                                If (.Count > 0) Then
                                    Return False
                                End If
                            End With
                        End Using
                    End If
                End If
            End With
            Return True
        End Function

        ''' <summary>
        ''' Deletes bottom-up: transaction details, then transactions, then receipts, then batch
        ''' details. Always removing index 0 until empty avoids changing a collection while it is
        ''' being enumerated. Returns False, the batch keeping its remaining details, when the details
        ''' collection refuses to remove one.
        ''' </summary>
        Private Function RemoveBatch(ByVal oBatch As CALNENIX.API.AccountingInfo.IARBatch) As Boolean
            Dim ReturnVar As Boolean = True

            ' Runs before the details loop below, so each detail has no receipts, transactions or
            ' transaction details left when its removal is attempted.
            For Each oBatchDetail As CALNENIX.API.AccountingInfo.IARBatchDetail In oBatch.Details
                While (oBatchDetail.Receipts.Count > 0)
                    ' Each pass empties the details of every remaining transaction on receipt 0,
                    ' then removes only the first transaction; later passes find those details
                    ' already empty.
                    While (oBatchDetail.Receipts(0).Transactions.Count > 0)
                        For Each oTransaction As CALNENIX.API.AccountingInfo.IARTransaction In oBatchDetail.Receipts(0).Transactions
                            While (oTransaction.Details.Count > 0)
                                oTransaction.Details.RemoveAt(0)
                            End While
                        Next
                        oBatchDetail.Receipts(0).Transactions.RemoveAt(0)
                    End While
                    oBatchDetail.Receipts.RemoveAt(0)
                End While
            Next
            ' A removal that leaves Count unchanged (for example, 3 stays 3) sets ReturnVar False,
            ' which also ends the loop instead of retrying the same detail.
            While (oBatch.Details.Count > 0 AndAlso ReturnVar)
                Dim DetailCount As Integer = oBatch.Details.Count
                oBatch.Details.RemoveAt(0)
                ReturnVar = (oBatch.Details.Count < DetailCount)
            End While
            Return ReturnVar
        End Function

        ''' <summary>
        ''' Returns True only when the batch may leave the list. It must pass CanDelete, and a saved
        ''' batch also needs either no validation issues on the collection or this batch's
        ''' confirmation issue answered Yes.
        ''' </summary>
        Private Function CustomRemove(ByVal Item As CALNENIX.API.AccountingInfo.IARBatch) As Boolean
            Dim ReturnVar As Boolean = False
            Dim BatchIssuesMatched As Boolean = False
            If (Me.CanDelete(Item)) Then
                ' A batch never saved has no stored data to confirm, so it skips the confirmation
                ' search.
                If (Item.ObjectState = Enumerations.BusinessObjectState.Add) Then
                    ReturnVar = True
                Else
                    ' If issues exist but none is an answered confirmation for this batch,
                    ' ReturnVar stays False and the batch is kept.
                    If (Me.ValidationIssues.Count > 0) Then
                        For Each objectItem As IIssue In Me.ValidationIssues
                            If (TypeOf objectItem Is BatchDeleteConfirmationIssue) Then
                                With CType(objectItem, IIssue)
                                    If (.Key = BatchDeleteConfirmationIssue.GetKey(Item)) AndAlso (.Responses.SelectedResponse IsNot Nothing) Then
                                        ' Compares the chosen response's value with the issue's
                                        ' Yes response, so any other answer cancels the delete.
                                        ReturnVar = (.Responses.SelectedResponse.Value = objectItem.Responses(Validation.StandardResponseEnum.Yes).Value)
                                        BatchIssuesMatched = True
                                        Exit For
                                    End If
                                End With
                                If (BatchIssuesMatched) Then
                                    Exit For
                                End If
                            End If
                        Next
                    Else
                        ReturnVar = True
                    End If
                End If
            End If
            ' Child records are removed only after every check passes. If RemoveBatch stops early,
            ' the batch stays in the list with some children already removed.
            If ReturnVar Then
                ReturnVar = RemoveBatch(Item)
            End If
            Return ReturnVar
        End Function

        ''' <summary>
        ''' A refused removal is silent here; callers see the outcome through recorded issues and
        ''' the item still being present.
        ''' </summary>
        Protected Overrides Sub RemoveItem(ByVal index As Integer)
            If (Me.CustomRemove(Me(index))) Then
                MyBase.RemoveItem(index)
            End If
        End Sub

        Protected Overrides Function AddNewCore() As Object
            ' No batch is created, and Nothing is returned, unless the GL close date check passes.
            If GLCloseDateNotDefinedIssue.IsValid(Me) Then
                Dim oBatch As CALNENIX.API.AccountingInfo.IARBatch = CType(MyBase.AddNewCore(), CALNENIX.API.AccountingInfo.IARBatch)
                If oBatch.BatchType <> Enumerations.AccountingInfo.BatchType.ARMembershipRenewals AndAlso oBatch.BatchType <> Enumerations.AccountingInfo.BatchType.MiscellaneousReceipts Then
                    oBatch.CreateDefaultBatchDetailRecords()
                End If

                Return oBatch
            Else
                Return Nothing
            End If
        End Function

        Public Overrides Function CurrentOpenBatch() As CALNENIX.API.AccountingInfo.IARBatch
            ' The global open-batch registry is keyed by org and org unit; with no entry there is
            ' no open batch.
            If Not [Global].FinancialBatches.Exists(Me.BusinessContext.OrgId, Me.BusinessContext.OrgUnitId) Then
                Return Nothing
            End If
            Dim FinancialBatch As OpenBatchInformation = [Global].FinancialBatches.Item(Me.BusinessContext.OrgId, Me.BusinessContext.OrgUnitId)
            ' Reloads this collection with that batch id and returns its first item.
            Me.Fill(Me.BusinessContext.OrgId, Me.BusinessContext.OrgUnitId, FinancialBatch.BatchId)
            Return Me.Item(0)
        End Function

        ''' <summary>
        ''' Finds NotPosted batches with the given BatchDate and sets the three direct batch types
        ''' to POSTED. On the first batch whose status does not read back as Posted, it raises an
        ''' issue on that batch and returns False; batches handled earlier keep their new status. An
        ''' empty collection or no match returns True.
        ''' </summary>
        Public Overrides Function CloseDirectBatches(ByVal BatchDate As Date) As Boolean
            If Me.Count > 0 Then
                Dim DataArguments As New System.Collections.Specialized.ListDictionary
                With DataArguments
                    .Add("BatchStatus", Enumerations.AccountingInfo.BatchStatus.NotPosted)
                    .Add("BatchDate", BatchDate)
                End With
                Dim oBatches() As IBusinessObject =
                     Me.FindAll(DataArguments)
                If oBatches IsNot Nothing AndAlso oBatches.Length > 0 Then
                    Dim oBatch As CALNENIX.API.AccountingInfo.IARBatch
                    For Each oBatchBO As CALNENIX.API.Core.IBusinessObject In oBatches
                        oBatch = oBatchBO
                        If oBatch.BatchType = Enumerations.AccountingInfo.BatchType.DirectBatchesTax OrElse
                                                        oBatch.BatchType = Enumerations.AccountingInfo.BatchType.DirectBatchesPublish OrElse
                                                        oBatch.BatchType = Enumerations.AccountingInfo.BatchType.DirectBatchesPostcard Then
                            ' Assigning the POSTED code object is the posting request; the status
                            ' check on the next line shows whether it took effect.
                            oBatch.BatchStatusCode = oBatch.BatchStatusCode.List("POSTED").ToCodeObject
                            If oBatch.BatchStatus <> Enumerations.AccountingInfo.BatchStatus.Posted Then
                                CouldNotCloseTodayDirectBatchesIssue.Assert(True, oBatch)
                                Return False
                            End If
                        End If
                    Next
                End If
            End If
            Return True
        End Function
        ''' <summary>
        ''' Same flow as CloseDirectBatches, applied to Complete deferred tax and publish batches
        ''' with no date filter. A failure returns False without raising an issue.
        ''' </summary>
        Public Overrides Function PostAllCompletedDeferredBatches() As Boolean

            If Me.Count > 0 Then
                Dim DataArguments As New System.Collections.Specialized.ListDictionary
                With DataArguments
                    .Add("BatchStatusCode", Enumerations.AccountingInfo.BatchStatus.Complete)
                End With
                Dim oBatches() As IBusinessObject =
                     Me.FindAll(DataArguments)
                If oBatches IsNot Nothing AndAlso oBatches.Length > 0 Then
                    Dim oBatch As CALNENIX.API.AccountingInfo.IARBatch
                    For Each oBatchBO As CALNENIX.API.Core.IBusinessObject In oBatches
                        oBatch = oBatchBO
                        If oBatch.BatchType = Enumerations.AccountingInfo.BatchType.DeferredBatchesTax OrElse
                                                        oBatch.BatchType = Enumerations.AccountingInfo.BatchType.DeferredBatchesPublish Then
                            oBatch.BatchStatusCode = oBatch.BatchStatusCode.List("POSTED").ToCodeObject
                            If oBatch.BatchStatus <> Enumerations.AccountingInfo.BatchStatus.Posted Then
                                Return False
                            End If
                        End If

                    Next
                End If
            End If
            Return True
        End Function
#End Region

    End Class

End Namespace
