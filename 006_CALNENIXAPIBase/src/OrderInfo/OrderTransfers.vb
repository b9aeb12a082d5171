' Keeps order transfer items in a bindable list that carries an organization and unit context.
' Items added through Add get their Container set to this list. Item checks the index and throws
' the library's own exception when it is out of range. Dispose disposes the items that implement
' IDisposable and then empties the list, while Reset only empties it.
Imports System.ComponentModel
Imports CALNENIX.Enumerations
Imports CALNENIX.API.Core

Imports CALNENIX.Common
Imports CALNENIX.Exceptions


Imports CALNENIX.API.Base.OrderInfo
Imports CALNENIX.SqlObjects
Imports CALNENIX.Interfaces
Imports CALNENIX.API.Generated

Namespace OrderInfo

    <Serializable(), Bindable(True), ListBindable(True)>
    Public Class OrderTransfers
        Inherits BindingList(Of CALNENIX.API.Core.IOrderTransfer)
        Implements CALNENIX.API.Core.IOrderTransfers


        ''' <summary>
        ''' Built once in the constructor from the org and org unit ids; no member here replaces it.
        ''' </summary>
        Private _BusinessContext As CALNENIX.API.Core.BusinessContext


        Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
            _BusinessContext = New CALNENIX.API.Core.BusinessContext(OrgId, OrgUnitId)
        End Sub

        ''' <summary>
        ''' Exposes the protected OnListChanged so code outside the class can raise ListChanged with
        ''' arguments it builds itself.
        ''' </summary>
        Public Sub RaiseListChangedEvenet(ByVal e As System.ComponentModel.ListChangedEventArgs)
            MyBase.OnListChanged(e)
        End Sub


#Region "BindingList overrides"

        Public Sub Dispose() Implements IOrderTransfers.Dispose
            ' Only items that implement IDisposable are disposed; the rest are just dropped by the
            ' Clear that follows.
            For Each orderItem As CALNENIX.API.Core.IOrderTransfer In Items
                Dim disposableItem As IDisposable = TryCast(orderItem, IDisposable)
                If disposableItem IsNot Nothing Then
                    disposableItem.Dispose()
                End If
            Next
            Me.Clear()
        End Sub

        Public Sub Reset() Implements IOrderTransfers.Reset
            Me.Clear()
        End Sub

        Public Overloads Sub Add(ByVal oOrderTransfer As CALNENIX.API.Core.IOrderTransfer) Implements IOrderTransfers.Add
            ' Container is set before the base Add, so the item already points at this list when
            ' the base list raises its ItemAdded change. Items inserted through the base list's
            ' Insert don't pass through here and keep whatever Container they had.
            oOrderTransfer.Container = Me
            MyBase.Add(oOrderTransfer)
        End Sub

        ''' <summary>
        ''' An index out of range raises a CalnenixException with Warning severity.
        ''' </summary>
        Public Overloads ReadOnly Property Item(ByVal Index As Integer) As CALNENIX.API.Core.IOrderTransfer Implements CALNENIX.API.Core.IOrderTransfers.Item
            Get
                ' Valid indexes run from 0 to Count-1, so with three items an index of 3 throws.
                If Index >= 0 And Index < Me.Count Then
                    Return Items(Index)
                Else
                    Throw New CalnenixException("Invalid Index Specified.", CALNENIXExceptionSeverityLevel.Warning)
                End If
            End Get
        End Property

        Public ReadOnly Property BusinessContext As BusinessContext Implements IOrderTransfers.BusinessContext
            Get
                Return _BusinessContext
            End Get
        End Property

#End Region

    End Class
End Namespace
