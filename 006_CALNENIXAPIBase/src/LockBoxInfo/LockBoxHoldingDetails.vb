' Extends the generated lock box holding detail list so that removing an item by index happens
' only when the item is in the DeletedNew state or its PostDate equals Nothing. Otherwise
' RemoveItem returns quietly and the item stays in the list. RaiseListChangedEvent exposes the
' protected OnListChanged, so outside code can push list change notifications.
Imports System.ComponentModel.DataAnnotations
Imports CALNENIX.API.LockBoxInfo
Imports System.Runtime.Serialization
Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.Interfaces
Imports CALNENIX.Enumerations

Namespace LockBoxInfo
    <Serializable()> _
    Public Class LockBoxHoldingDetails : Inherits CALNENIX.API.Generated.LockBoxInfo.LockBoxHoldingDetails
#Region " Constructors "
        Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
            MyBase.New(info, context)
        End Sub

        Public Sub New()
            MyBase.New()
        End Sub

        Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
            MyBase.New(OrgId, OrgUnitId)
        End Sub

        Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
            MyBase.New(Name, ParentObject)
        End Sub

#End Region

        Public Sub RaiseListChangedEvent(e As System.ComponentModel.ListChangedEventArgs)
            MyBase.OnListChanged(e)
        End Sub

        ''' <summary>
        ''' Returns True for a DeletedNew item, or for one whose PostDate equals Nothing, which is
        ''' the default value of its type. The final Return Nothing converts to False for a Boolean.
        ''' </summary>
        Private ReadOnly Property CanDelete(ByVal Item As ILockBoxHoldingDetail) As Boolean
            Get
                If Item.ObjectState = BusinessObjectState.DeletedNew = True Then
                    Return True
                End If
                If Item.PostDate = Nothing Then
                    Return True
                End If
                Return Nothing
            End Get
        End Property

        Private Function CustomRemove(ByVal Item As ILockBoxHoldingDetail) As Boolean
            Dim returnValue As Boolean = False
            If Me.CanDelete(Item) Then
                returnValue = True
            End If
            Return returnValue
        End Function


        ''' <summary>
        ''' A refused removal raises no error, so a caller can't tell from the call alone whether
        ''' the item was removed.
        ''' </summary>
        Protected Overrides Sub RemoveItem(ByVal index As Integer)
            If Me.CustomRemove(Me(index)) Then
                MyBase.RemoveItem(index)
            End If
        End Sub

    End Class

End Namespace
