' A bindable list of cancellations, tied to a BusinessContext built from the org and unit ids
' given at construction. Items added through Add get this list as their Container before they are
' stored, and the indexer throws CalnenixException rather than returning out-of-range items.
' Dispose and Reset both empty the list, and outside code can push ListChanged notifications to
' bound views through RaiseListChangedEvenet.
Imports CALNENIX.API.Core


Namespace OrderInfo
    <Serializable> _
        <Global.System.ComponentModel.ListBindable(True)> _
         <Global.System.ComponentModel.Bindable(True)> _
    Partial Public Class Cancellations
        Inherits Global.System.ComponentModel.BindingList(Of CALNENIX.API.Core.ICancellation)
        Implements CALNENIX.API.Core.ICancellations

        ''' <summary>
        ''' Assigned only in the constructor and never replaced afterwards.
        ''' </summary>
        Private _BusinessContext As CALNENIX.API.Core.BusinessContext

        Public Sub RaiseListChangedEvenet(ByVal e As System.ComponentModel.ListChangedEventArgs) Implements CALNENIX.API.Core.ICancellations.RaiseListChangedEvenet
            ' Exposes the protected OnListChanged so callers holding only ICancellations can
            ' notify bound views, for example after changing a field on an item already in the
            ' list.
            Me.OnListChanged(e)
        End Sub

        ''' <summary>
        ''' Disposes each cancellation that implements IDisposable, then clears the list. Reset only
        ''' clears it.
        ''' </summary>
        Public Sub Dispose() Implements CALNENIX.API.Core.ICancellations.Dispose
            For Each objIndex As ICancellation In Me.Items
                Dim disposableItem As IDisposable = TryCast(objIndex, IDisposable)
                If disposableItem IsNot Nothing Then
                    disposableItem.Dispose()
                End If
            Next
            ' Clear runs after the loop finishes, because clearing during For Each would
            ' invalidate the enumerator.
            Me.Clear()
        End Sub

        Public Sub Reset() Implements CALNENIX.API.Core.ICancellations.Reset
            Me.Clear()
        End Sub

        ''' <summary>
        ''' Container is assigned only through this Add. Base Add, Insert and AddNew leave it unset.
        ''' </summary>
        Public Overloads Sub Add(ByVal oCancellation As ICancellation) Implements CALNENIX.API.Core.ICancellations.Add
            ' Container is set before the base Add, so ListChanged handlers triggered by that Add
            ' already see the link; a Nothing argument fails here before anything is stored.
            oCancellation.Container = Me
            MyBase.Add(oCancellation)
        End Sub

        Default Public Overloads ReadOnly Property Item(ByVal Index As Int32) As CALNENIX.API.Core.ICancellation Implements CALNENIX.API.Core.ICancellations.Item
            Get
                ' With Count 3, indexes 0 to 2 pass, while 3 or -1 throws; on an empty list every
                ' index throws.
                If Index >= 0 And Index < Me.Count Then
                    Return Me.Items(Index)
                Else
                    Throw New Global.CALNENIX.Exceptions.CalnenixException("Invalid Index Specified.", Global.CALNENIX.Exceptions.CALNENIXExceptionSeverityLevel.[Error])
                End If
            End Get
        End Property

#Region "Constructor/Destuctor"

        ''' <summary>
        ''' Org and unit fix the BusinessContext for the list's lifetime, because the property is
        ''' read-only.
        ''' </summary>
        Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
            MyBase.New()
            _BusinessContext = New BusinessContext(OrgId, OrgUnitId)
        End Sub
#End Region
#Region "Properties"

        Public ReadOnly Property BusinessContext() As CALNENIX.API.Core.BusinessContext Implements CALNENIX.API.Core.ICancellations.BusinessContext
            Get
                Return _BusinessContext
            End Get
        End Property

#End Region 'Properties_

    End Class
End Namespace
