' Declares the bindable, disposable collection of speed donation detail lines, registered through
' TypeDescriptor with SpeedDonationEntryDetails as its implementing collection. It extends
' IBindingList, adds Sort by property name and direction, and exposes indexed access, Add and
' Reset.
Namespace API.Core
<System.ComponentModel.Bindable(True), _
   System.ComponentModel.ListBindable(True), _
   TypeDescriptor("SpeedDonationEntryDetail", "FundRaisingInfo", ImplementingCollection:="SpeedDonationEntryDetails")> _
Public Interface ISpeedDonationEntryDetails
    Inherits ICollection, System.ComponentModel.IBindingList, IDisposable

#Region " Properties "

    Default ReadOnly Property Item(ByVal Index As Integer) As ISpeedDonationEntryDetail

#End Region

#Region " Public Methods "

    Sub Reset()

    Sub Add(ByVal SpeedDonationEntryDetail As ISpeedDonationEntryDetail)

    Sub Sort(ByVal PropertyName As String, ByVal SortDirection As System.ComponentModel.ListSortDirection)

#End Region

    ReadOnly Property BusinessContext() As BusinessContext
    ''' <summary>
    ''' Public, so any holder of the list can push a ListChangedEventArgs through it.
    ''' </summary>
    Sub RaiseListChangedEvenet(ByVal e As System.ComponentModel.ListChangedEventArgs)

End Interface
End Namespace
