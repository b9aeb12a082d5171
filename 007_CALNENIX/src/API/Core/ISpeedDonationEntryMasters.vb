' Declares the bindable, disposable list of speed donation masters, registered through
' TypeDescriptor with SpeedDonationEntryMasters as its implementing collection. It offers indexed
' access, Add, Reset and a public RaiseListChangedEvenet.
Namespace API.Core
<System.ComponentModel.Bindable(True), _
   System.ComponentModel.ListBindable(True), _
   TypeDescriptor("SpeedDonationEntryMaster", "FundRaisingInfo", ImplementingCollection:="SpeedDonationEntryMasters")> _
Public Interface ISpeedDonationEntryMasters
    Inherits ICollection, System.ComponentModel.IBindingList, IDisposable

#Region " Properties "

    Default ReadOnly Property Item(ByVal Index As Integer) As ISpeedDonationEntryMaster

#End Region

#Region " Public Methods "

    Sub Reset()

    Sub Add(ByVal SpeedDonationEntryMaster As ISpeedDonationEntryMaster)

#End Region

#Region " Read Only Properties "

    ReadOnly Property BusinessContext() As BusinessContext

#End Region

#Region " New 4.3 "

    ''' <summary>
    ''' A settable string held on the list itself rather than on each master.
    ''' </summary>
    Property AddModOperatorAlias() As String
    Sub RaiseListChangedEvenet(ByVal e As System.ComponentModel.ListChangedEventArgs)

#End Region

End Interface
End Namespace
