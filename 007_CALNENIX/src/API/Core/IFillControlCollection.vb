' Collection of IFillControlItem entries for one ISchema, keyed by property path. Items can be
' added, removed, tested for or indexed by position or by path.
Namespace API.Core

    Public Interface IFillControlCollection : Inherits System.Collections.ICollection

#Region " Properties"

        ReadOnly Property Schema() As ISchema
        Default ReadOnly Property Item(ByVal Index As Integer) As IFillControlItem
        Default ReadOnly Property Item(ByVal PropertyPath As String) As IFillControlItem

#End Region

#Region " Methods "

        Function Add(ByVal Item As IFillControlItem) As Integer
        ''' <summary>
        ''' Adding by path takes only the string; both Add overloads return an Integer.
        ''' </summary>
        Function Add(ByVal PropertyPath As String) As Integer

        Sub Remove(ByVal Item As IFillControlItem)
        Sub Remove(ByVal PropertyPath As String)

        Function Contains(ByVal PropertyPath As String) As Boolean
        Function IndexOf(ByVal PropertyPath As String) As Integer

#End Region

    End Interface

End Namespace
