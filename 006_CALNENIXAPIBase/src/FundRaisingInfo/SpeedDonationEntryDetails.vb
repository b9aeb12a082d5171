' Holds speed donation entry details in a bindable list tied to an organization and unit context
' built in the constructor. Add makes the list each item's Container, Dispose disposes items that
' implement IDisposable and then clears, and Sort reorders the stored items in place by a property
' name.
Imports CALNENIX.API.Core

Namespace FundRaisingInfo
    <Serializable> _
        <Global.System.ComponentModel.ListBindable(True)> _
         <Global.System.ComponentModel.Bindable(True)> _
    Partial Public Class SpeedDonationEntryDetails
        Inherits Global.System.ComponentModel.BindingList(Of CALNENIX.API.Core.ISpeedDonationEntryDetail)
        Implements CALNENIX.API.Core.ISpeedDonationEntryDetails

        ''' <summary>
        ''' Exposes the protected OnListChanged so callers can signal bound views, for example with
        ''' a Reset after Sort.
        ''' </summary>
        Public Sub RaiseListChangedEvenet(ByVal e As System.ComponentModel.ListChangedEventArgs) Implements CALNENIX.API.Core.ISpeedDonationEntryDetails.RaiseListChangedEvenet
            Me.OnListChanged(e)
        End Sub

        Public Sub Dispose() Implements CALNENIX.API.Core.ISpeedDonationEntryDetails.Dispose
            For Each objIndex As ISpeedDonationEntryDetail In Me.Items
                ' Items that do not implement IDisposable get Nothing from TryCast and are
                ' skipped, not failed.
                Dim disposableItem As IDisposable = TryCast(objIndex, IDisposable)
                If disposableItem IsNot Nothing Then
                    disposableItem.Dispose()
                End If
            Next
            Me.Clear()
        End Sub

        Public Sub Reset() Implements CALNENIX.API.Core.ISpeedDonationEntryDetails.Reset
            ' Unlike Dispose, removes items without disposing them.
            Me.Clear()
        End Sub

        Public Overloads Sub Add(ByVal oSpeedDonationEntryDetail As ISpeedDonationEntryDetail) Implements CALNENIX.API.Core.ISpeedDonationEntryDetails.Add
            ' Nothing as the argument throws here, before the list changes.
            oSpeedDonationEntryDetail.Container = Me
            MyBase.Add(oSpeedDonationEntryDetail)
        End Sub

        Default Public Overloads ReadOnly Property Item(ByVal Index As Int32) As CALNENIX.API.Core.ISpeedDonationEntryDetail Implements CALNENIX.API.Core.ISpeedDonationEntryDetails.Item
            Get
                If Index >= 0 And Index < Me.Count Then
                    Return Me.Items(Index)
                Else
                    Throw New Global.CALNENIX.Exceptions.CalnenixException("Invalid Index Specified.", Global.CALNENIX.Exceptions.CALNENIXExceptionSeverityLevel.[Error])
                End If
            End Get
        End Property


        Private _BusinessContext As BusinessContext

#Region "Constructor/Destuctor"

        Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
            MyBase.New()
            ' The context is created from the two ids before any item exists.
            _BusinessContext = New BusinessContext(OrgId, OrgUnitId)
        End Sub


#End Region 'Constructor/Destuctor

#Region "Properties"

        Public ReadOnly Property BusinessContext() As CALNENIX.API.Core.BusinessContext Implements CALNENIX.API.Core.ISpeedDonationEntryDetails.BusinessContext
            Get
                Return _BusinessContext
            End Get
        End Property

        Public Sub Sort(ByVal PropertyName As String, ByVal SortDirection As ComponentModel.ListSortDirection) Implements CALNENIX.API.Core.ISpeedDonationEntryDetails.Sort
            ' The name is matched case-sensitively against properties of the concrete
            ' SpeedDonationEntryDetail type, not the interface.
            Dim prop As ComponentModel.PropertyDescriptor = ComponentModel.TypeDescriptor.GetProperties(GetType(CALNENIX.API.Base.FundRaisingInfo.SpeedDonationEntryDetail)).Find(PropertyName, False)
            Dim comparer As New PropertyComparer(Of ISpeedDonationEntryDetail)(prop, SortDirection)
            Dim list As List(Of ISpeedDonationEntryDetail) = TryCast(Items, List(Of ISpeedDonationEntryDetail))
            ' Sorting the list behind Items directly raises no ListChanged, so bound views keep
            ' their old order until an event is raised, such as through RaiseListChangedEvenet
            ' with a Reset.
            list.Sort(comparer)
        End Sub
#End Region


    End Class
End Namespace
