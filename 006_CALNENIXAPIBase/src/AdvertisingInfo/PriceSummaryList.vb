' Keeps price summary items in a bindable list whose Add links each item back to the list through
' its Container property and whose indexer range-checks before reading. Dispose and Reset both end
' with Clear, leaving an empty list that can be refilled.
Imports CALNENIX.API.Core

Namespace AdvertisingInfo
    <Serializable> _
        <Global.System.ComponentModel.ListBindable(True)> _
         <Global.System.ComponentModel.Bindable(True)> _
    Public Class PriceSummaryList
        Inherits Global.System.ComponentModel.BindingList(Of CALNENIX.API.Core.IPriceSummary)
        Implements CALNENIX.API.Core.IPriceSummaryList

        ''' <summary>
        ''' OnListChanged is protected in BindingList; this public wrapper lets outside code raise
        ''' ListChanged with whatever event args it builds, without changing the list.
        ''' </summary>
        Public Sub RaiseListChangedEvenet(ByVal e As System.ComponentModel.ListChangedEventArgs) Implements CALNENIX.API.Core.IPriceSummaryList.RaiseListChangedEvenet
            Me.OnListChanged(e)
        End Sub


        Public Sub Dispose() Implements CALNENIX.API.Core.IPriceSummaryList.Dispose
            For Each ObjIndex As IPriceSummary In Me.Items
            Next
            Me.Clear()
        End Sub

        Public Sub Reset() Implements CALNENIX.API.Core.IPriceSummaryList.Reset
            Me.Clear()
        End Sub


        ''' <summary>
        ''' Container is set before MyBase.Add so the item already points here when ItemAdded fires;
        ''' a Nothing argument throws on that first line and the list stays unchanged.
        ''' </summary>
        Public Overloads Sub Add(ByVal oPriceSummary As IPriceSummary) Implements CALNENIX.API.Core.IPriceSummaryList.Add
            oPriceSummary.Container = Me
            MyBase.Add(oPriceSummary)
        End Sub

        Default Public Overloads ReadOnly Property Item(ByVal Index As Int32) As CALNENIX.API.Core.IPriceSummary Implements CALNENIX.API.Core.IPriceSummaryList.Item
            Get
                ' And evaluates both sides. A bad index throws CalnenixException, not
                ' ArgumentOutOfRangeException.
                If Index >= 0 And Index < Me.Count Then
                    Return Me.Items(Index)
                Else
                    Throw New Global.CALNENIX.Exceptions.CalnenixException("Invalid Index Specified.", Global.CALNENIX.Exceptions.CALNENIXExceptionSeverityLevel.[Error])
                End If
            End Get
        End Property

    End Class

End Namespace
