' Holds speed donation entry masters in a bindable list that also carries an organization and unit
' context and an operator alias. Add makes the list each item's Container, Dispose disposes items
' that implement IDisposable before clearing, and Reset only clears.
Imports CALNENIX.API.Core

Namespace FundRaisingInfo
    <Serializable> _
        <Global.System.ComponentModel.ListBindable(True)> _
         <Global.System.ComponentModel.Bindable(True)> _
    Partial Public Class SpeedDonationEntryMasters
        Inherits Global.System.ComponentModel.BindingList(Of CALNENIX.API.Core.ISpeedDonationEntryMaster)
        Implements CALNENIX.API.Core.ISpeedDonationEntryMasters

        ''' <summary>
        ''' Public wrapper over the protected OnListChanged so outside code can notify bound views
        ''' of a change.
        ''' </summary>
        Public Sub RaiseListChangedEvenet(ByVal e As System.ComponentModel.ListChangedEventArgs) Implements CALNENIX.API.Core.ISpeedDonationEntryMasters.RaiseListChangedEvenet
            Me.OnListChanged(e)
        End Sub

        Public Sub Dispose() Implements CALNENIX.API.Core.ISpeedDonationEntryMasters.Dispose
            For Each objIndex As ISpeedDonationEntryMaster In Me.Items
                ' TryCast gives Nothing for items without IDisposable, which are then skipped.
                Dim disposableItem As IDisposable = TryCast(objIndex, IDisposable)
                If disposableItem IsNot Nothing Then
                    disposableItem.Dispose()
                End If
            Next
            Me.Clear()
        End Sub

        Public Sub Reset() Implements CALNENIX.API.Core.ISpeedDonationEntryMasters.Reset
            Me.Clear()
        End Sub

        Public Overloads Sub Add(ByVal oSpeedDonationEntryMaster As ISpeedDonationEntryMaster) Implements CALNENIX.API.Core.ISpeedDonationEntryMasters.Add
            ' The back-reference is set first, so the item points here when ItemAdded is raised; a
            ' Nothing item throws before insertion.
            oSpeedDonationEntryMaster.Container = Me
            MyBase.Add(oSpeedDonationEntryMaster)
        End Sub

        Default Public Overloads ReadOnly Property Item(ByVal Index As Int32) As CALNENIX.API.Core.ISpeedDonationEntryMaster Implements CALNENIX.API.Core.ISpeedDonationEntryMasters.Item
            Get
                ' Example: with Count 2, indexes 0 and 1 return items; 2 or -1 throw
                ' CalnenixException.
                If Index >= 0 And Index < Me.Count Then
                    Return Me.Items(Index)
                Else
                    Throw New Global.CALNENIX.Exceptions.CalnenixException("Invalid Index Specified.", Global.CALNENIX.Exceptions.CALNENIXExceptionSeverityLevel.[Error])
                End If
            End Get
        End Property


        Private _BusinessContext As BusinessContext
        ''' <summary>
        ''' Backs AddModOperatorAlias; Nothing until the setter runs.
        ''' </summary>
        Private _WebUserId As String

#Region "Constructor/Destuctor"

        Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
            MyBase.New()
            ' A fresh context per list, built from the ids passed in.
            _BusinessContext = New BusinessContext(OrgId, OrgUnitId)
        End Sub

#End Region 'Constructor/Destuctor

#Region "Properties"

        Public ReadOnly Property BusinessContext() As CALNENIX.API.Core.BusinessContext Implements CALNENIX.API.Core.ISpeedDonationEntryMasters.BusinessContext
            Get
                Return _BusinessContext
            End Get
        End Property
        ''' <summary>
        ''' Reads and writes _WebUserId; the value lives on the list only, and no item is touched
        ''' when it changes.
        ''' </summary>
        Public Property AddModOperatorAlias() As String Implements CALNENIX.API.Core.ISpeedDonationEntryMasters.AddModOperatorAlias
            Get
                Return _WebUserId
            End Get
            Set(ByVal Value As String)
                _WebUserId = Value
            End Set
        End Property

#End Region

    End Class

End Namespace
