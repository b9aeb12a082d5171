#Region " Imports "

Imports CALNENIX.SqlObjects
Imports CALNENIX.Converter
Imports CALNENIX.Enumerations
Imports System.ComponentModel

#End Region

Namespace API.Core

    ''' <summary>
    ''' Unlike the receipt lists, this inherits only ICollection and IDisposable, not IBindingList;
    ''' RaiseListChangedEvenet lets callers refresh bound lists.
    ''' </summary>
    <System.ComponentModel.Bindable(True)> _
     <ListBindable(True)> _
     <TypeDescriptorAttribute("Cancellation", "OrderInfo", ImplementingCollection:="Cancellations")> _
     Public Interface ICancellations : Inherits System.Collections.ICollection, System.IDisposable
#Region " Properties "

        Default ReadOnly Property Item(ByVal Index As Integer) As ICancellation
#End Region
#Region " Methods "

        Sub Reset()
        Sub Add(ByVal oCancellation As ICancellation)
        Sub RaiseListChangedEvenet(ByVal e As ListChangedEventArgs)
        ReadOnly Property BusinessContext As BusinessContext

#End Region
    End Interface

End Namespace
