' Bindable holder whose only member is an ICodeList named List.
Imports System.ComponentModel


Namespace API.Core
    <Bindable(True)>
    <ListBindable(True)>
    Public Interface IOrderLineList
        ReadOnly Property List() As ICodeList
    End Interface
End Namespace
