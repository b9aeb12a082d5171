' Defines a bindable list of ICancellationDetail lines whose attribute names CancellationDetails
' as the implementing collection. Its typed indexer and Add replace untyped list access.
Imports System.Collections
Imports System.ComponentModel
Imports System

Namespace API.Core
    <ListBindable(True), Bindable(True), TypeDescriptorAttribute("CancellationDetail", "OrderInfo", ImplementingCollection:="CancellationDetails")> Public Interface ICancellationDetails

        Inherits IBindingList, System.Collections.ICollection, IDisposable

        ''' <summary>
        ''' Shadows the untyped IList indexer so callers get ICancellationDetail without casting.
        ''' </summary>
        Default Shadows ReadOnly Property Item(ByVal Index As Int32) As ICancellationDetail

        Sub Reset()

        ''' <summary>
        ''' Add CancellationDetail to CancellationDetails.
        ''' </summary>
        ''' <param name="CancellationDetail">CancellationDetail to be added</param>
        Sub Add(ByVal CancellationDetail As ICancellationDetail)

    End Interface
End Namespace
