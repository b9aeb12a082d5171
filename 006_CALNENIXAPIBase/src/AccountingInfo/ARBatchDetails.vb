' Guards the detail collection of one batch. Adding is refused once the batch is posted or being
' edited. Removing a saved detail is refused once its batch is posted or the detail has calculated
' entries, and an issue is recorded instead.
Imports CALNENIX.API.Core

Namespace AccountingInfo
    ''' <summary>
    ''' The Business layer to contain various logic about the ARBatchDetails object
    ''' </summary>
    ''' <remarks>Refer to Generated ARBatchDetails</remarks>
    <Serializable()>
    Public Class ARBatchDetails
        Inherits Generated.AccountingInfo.ARBatchDetails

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
        ''' Returns Nothing instead of a new detail when CanAdd refuses.
        ''' </summary>
        Protected Overrides Function AddNewCore() As Object
            If (Me.CanAdd()) Then
                Return MyBase.AddNewCore()
            End If
            Return Nothing
        End Function


        ''' <summary>
        ''' Returns the index of the last item after adding, or -1 when the add is refused.
        ''' </summary>
        Public Overloads Function Add(ByVal Item As CALNENIX.API.AccountingInfo.IARBatchDetail) As Integer
            If (Me.CanAdd()) Then
                MyBase.Add(Item)
                Return Me.Count - 1
            Else
                Return -1
            End If

        End Function

        ''' <summary>
        ''' A detail still in the Add state can always be deleted. A saved one needs its batch
        ''' NotPosted and a CalculatedCount of 0; for example, a CalculatedCount of 2 refuses.
        ''' </summary>
        Private Function CanDelete(ByVal Item As CALNENIX.API.AccountingInfo.IARBatchDetail) As Boolean
            Dim Result As Boolean = True
            If (Item.ObjectState <> Enumerations.BusinessObjectState.Add) Then
                If (Item.BatchInfo.BatchStatus <> Enumerations.AccountingInfo.BatchStatus.NotPosted OrElse Item.CalculatedCount > 0) Then
                    Result = False
                End If
            End If
            Return Result
        End Function

        ''' <summary>
        ''' Item 0's batch decides for the whole collection, and an empty collection always allows
        ''' adding. The issue is raised on item 0, and then the collection's own issues are cleared.
        ''' </summary>
        Private Function CanAdd() As Boolean
            If (Me.Count > 0) Then
                If (Me.Item(0).BatchInfo.BatchStatusCodeString = "POSTED" OrElse Me.Item(0).BatchInfo.BatchStatusCodeString = "EDITING") Then
                    BatchCanBeEditedOnlyIfAvailableIssue.Assert(True, Me.Item(0))
                    Me.ValidationIssues.RemoveAll()
                    Return False
                End If

            End If
            Return True
        End Function
        ''' <summary>
        ''' A refused delete leaves the item in place and marks it with an issue rather than
        ''' throwing.
        ''' </summary>
        Protected Overrides Sub RemoveItem(ByVal index As Integer)
            If (Me.CanDelete(Me.Item(index))) Then
                MyBase.RemoveItem(index)
            Else
                DeleteOfBatchDetailNotAllowedIssue.Assert(True, Me.Item(index))
            End If
        End Sub
#End Region
    End Class
End Namespace
