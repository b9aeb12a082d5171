' Disposable collection of ICodeParameter items, found by index or by name, with a ListChanged
' event for subscribers.
Imports CALNENIX.SQLObjects

Namespace API.Core

    Public Interface ICodeParameterList
        Inherits System.Collections.ICollection, System.IDisposable

#Region " Methods "
        Function Add(ByVal Item As ICodeParameter) As Integer
        ''' <summary>
        ''' This overload builds the parameter from its parts; omitting IsColumnReference passes
        ''' False.
        ''' </summary>
        Function Add(ByVal Name As String, ByVal Value As String, Optional ByVal IsColumnReference As Boolean = False) As Integer
        Sub Remove(ByVal Item As ICodeParameter)
        Default ReadOnly Property Item(ByVal Index As Integer) As ICodeParameter
        Default ReadOnly Property Item(ByVal Name As String) As ICodeParameter
#End Region

#Region " Events "
        Event ListChanged As System.ComponentModel.ListChangedEventHandler
#End Region
    End Interface

End Namespace
