' Typed, bindable, disposable collection of IDiscount entries, with Reset, Add and its
' BusinessContext.
#Region " Imports "

Imports System.ComponentModel


#End Region

Namespace API.Core

    <ListBindable(True)> _
<Bindable(True)> _
    Public Interface IDiscounts : Inherits System.Collections.ICollection, System.IDisposable

#Region " Properties "

        Default ReadOnly Property Item(ByVal Index As Integer) As IDiscount

        Sub Reset()
        Sub Add(ByVal oDiscount As IDiscount)
        ReadOnly Property BusinessContext As BusinessContext

#End Region

    End Interface

End Namespace
