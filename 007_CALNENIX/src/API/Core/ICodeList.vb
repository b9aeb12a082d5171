' Disposable collection of ICodeEntry items, reached by position, by code, or by code plus
' description. Lookups map a value to its code, its description, its index or a list of matching
' entries.
Imports System.ComponentModel



Namespace API.Core

    Public Interface ICodeList
        Inherits System.Collections.ICollection, System.IDisposable

#Region " Properties "
        ''' <summary>
        ''' VB picks among the three defaults by argument type: list(3) uses this index overload,
        ''' but list("3") uses the code overload even though the string is numeric.
        ''' </summary>
        Default ReadOnly Property Item(ByVal Index As Integer) As ICodeEntry
        Default ReadOnly Property Item(ByVal Code As String) As ICodeEntry
        Default ReadOnly Property Item(ByVal Code As String, ByVal Description As String) As ICodeEntry
        Property DefaultCode() As String
#End Region

#Region " Methods "
        Function Add(ByVal Code As String) As Integer
        Function Add(ByVal Code As String, ByVal Description As String) As Integer
        Function Add(ByVal Code As ICodeEntry) As Integer
        Sub Remove(ByVal Code As String)

        Function GetCode(ByVal Value As String) As String
        Function GetDescription(ByVal Value As String) As String
        Function GetMatchingCodes(ByVal Value As String) As ICodeList
        Function Contains(ByVal Value As String) As Boolean
        Function IndexOf(ByVal Value As String) As Integer
#End Region

    End Interface

End Namespace
