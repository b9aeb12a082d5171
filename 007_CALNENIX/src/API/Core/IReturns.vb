Imports System.ComponentModel

Namespace API.Core
''' <summary>
''' The trailing underscore is a line continuation between the two attributes.
''' </summary>
<Bindable(True), ListBindable(True)>
<TypeDescriptor("OrderReturn", "OrderInfo", ImplementingCollection:="OrderReturns")> _
Public Interface IReturns
    Inherits System.Collections.ICollection, IDisposable

    ''' <summary>Contains returns transation with transid. Use transid to get references</summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Default ReadOnly Property Item(ByVal Index As Integer) As IReturn

    ''' <summary>
    ''' Add is a Sub, and items are read back only by Integer position.
    ''' </summary>
    Sub Reset()
    Sub Add(ByVal OrderReturn As IReturn)
    ReadOnly Property BusinessContext() As BusinessContext

End Interface
End Namespace
