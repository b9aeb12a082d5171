' A list of open batches that keeps at most one entry per OrgId/OrgUnitId pair, with both parts
' compared case-insensitively in the invariant culture. Add removes any entry for the pair, then
' adds under the lock, and lookups scan the list under the same lock.
Option Explicit On
Option Strict On
Option Infer Off

Imports System.Collections.Generic
Imports System
Imports System.Collections

<Serializable> _
Public Class FinancialBatches
    Inherits System.Collections.CollectionBase
    ''' <summary>
    ''' Friend, so only code in this assembly can create the collection.
    ''' </summary>
    Friend Sub New()
    End Sub

    ''' <summary>
    ''' Monitor locks are reentrant, so Clear may call Exists and Item while already holding this
    ''' lock.
    ''' </summary>
    Private _SharedObject As New Object


    Default Public ReadOnly Property Item(ByVal Index As Integer) As OpenBatchInformation
        Get
            ' An index outside 0 to Count-1 returns Nothing instead of throwing.
            If Index >= 0 AndAlso Index < List.Count Then
                Return CType(List.Item(Index), OpenBatchInformation)
            End If
            Return Nothing
        End Get
    End Property

    Default Public ReadOnly Property Item(ByVal OrgId As String, ByVal OrgUnitId As String) As OpenBatchInformation
        Get
            ' Linear scan that returns the first match, under the lock that Add and Clear change
            ' the list under.
            SyncLock _SharedObject
                For Each a As OpenBatchInformation In Me
                    If (String.Equals(a.OrgId, OrgId, StringComparison.InvariantCultureIgnoreCase) AndAlso _
                        String.Equals(a.OrgUnitId, OrgUnitId, StringComparison.InvariantCultureIgnoreCase)) Then
                        Return a
                    End If
                Next
            End SyncLock
            Return Nothing
        End Get
    End Property


    Public Function Add(ByVal OrgId As String, ByVal OrgUnitId As String, _
                        ByVal BatchId As String, ByVal BatchTypeCode As String, ByVal BatchDate As DateTime) As OpenBatchInformation
        'First delete the item if its already there 
        Me.Clear(OrgId, OrgUnitId)
        Dim newBatchInfo As OpenBatchInformation = New OpenBatchInformation(OrgId, OrgUnitId, BatchId, BatchTypeCode, BatchDate)

        SyncLock _SharedObject
            ' If another thread stored the pair after the Clear above, its entry stays, and the
            ' returned object is not in the list.
            If Not Me.Exists(OrgId, OrgUnitId) Then
                Me.List.Add(newBatchInfo)
            End If
        End SyncLock

        Return newBatchInfo
    End Function

    Public Sub Clear(ByVal OrgId As String, ByVal OrgUnitId As String)
        If Me.Exists(OrgId, OrgUnitId) Then
            SyncLock _SharedObject
                ' The check is repeated inside the lock because another thread may have removed
                ' the entry after the first check.
                If Me.Exists(OrgId, OrgUnitId) Then
                    Me.List.Remove(Me.Item(OrgId, OrgUnitId))
                End If
            End SyncLock
        End If
    End Sub

    Public Function Exists(ByVal OrgId As String, ByVal OrgUnitId As String) As Boolean
        Return Not (Me.Item(OrgId, OrgUnitId) Is Nothing)
    End Function

End Class
