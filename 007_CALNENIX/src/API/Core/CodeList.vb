' Holds code/description pairs as a bindable list and answers lookups by code or by description,
' ignoring case. A lookup tries an exact code match first and then an exact description match. The
' single-key indexers return CodeEntry.Empty on a miss instead of failing, while the two-key
' indexer returns Nothing. If the first entry with a new entry's code also has its description,
' the new entry replaces it in place instead of being inserted beside it. Nested classes hold
' string constants that the business rules name.
Imports System.ComponentModel

Namespace API.Core
Public Class CodeList
    Inherits BindingList(Of ICodeEntry)
    Implements ICodeList

    Public Sub New()
        MyBase.New
    End Sub

    ''' <summary>
    ''' Each entry goes through Add and therefore InsertItem, so repeated code/description pairs in
    ''' Entries collapse into one entry.
    ''' </summary>
    Public Sub New(ByVal Entries() As ICodeEntry)
        MyBase.New
        For Each O As ICodeEntry In Entries
            Add(O)
        Next
    End Sub

    ''' <summary>
    ''' Describes the properties of the ICodeEntry interface, not of any concrete entry class, so
    ''' bound columns follow the interface.
    ''' </summary>
    Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection
        Dim pdc As PropertyDescriptorCollection = ComponentModel.TypeDescriptor.GetProperties(GetType(ICodeEntry))
        Return pdc
    End Function

    ''' <summary>
    ''' Index -1, which IndexOf returns on a miss, gives CodeEntry.Empty, and so does a null slot.
    ''' Indexes at or beyond Count go to the base list unchecked.
    ''' </summary>
    Default Public Shadows ReadOnly Property Item(ByVal Index As Integer) As ICodeEntry Implements ICodeList.Item
        Get
            If Index >= 0 Then
                Dim O As ICodeEntry = MyBase.Item(Index)
                If O Is Nothing Then
                    Return CodeEntry.Empty
                Else
                    Return O
                End If
            Else
                Return CodeEntry.Empty
            End If
        End Get
    End Property

    ''' <summary>
    ''' Resolves through IndexOf. For example, "US" finds an entry coded "us", or failing that one
    ''' described "US"; if neither exists the result is CodeEntry.Empty.
    ''' </summary>
    Default Public Shadows ReadOnly Property Item(ByVal Code As String) As ICodeEntry Implements ICodeList.Item
        Get
            Return Item(IndexOf(Code))
        End Get
    End Property

    ''' <summary>
    ''' Both keys must match, ignoring case. A miss returns Nothing, unlike the other indexers.
    ''' </summary>
    Default Public Shadows ReadOnly Property Item(ByVal Code As String, ByVal Description As String) As ICodeEntry Implements ICodeList.Item
        Get
            For Each oCodeEntry As ICodeEntry In Items
                If oCodeEntry.Code.ToString.ToLower = Code.ToString.ToLower AndAlso
                oCodeEntry.Description.ToString.ToLower = Description.ToString.ToLower Then
                    Return oCodeEntry
                End If
            Next
            Return Nothing
        End Get
    End Property

    Private _DefaultCode As String
    Public Property DefaultCode() As String Implements ICodeList.DefaultCode
        Get
            Return _DefaultCode
        End Get
        Set(ByVal Value As String)
            _DefaultCode = Value
        End Set
    End Property

    Public Overloads Function Add(ByVal Code As String) As Integer Implements ICodeList.Add
        Return Add(New CodeEntry(Code))
    End Function

    Public Overloads Function Add(ByVal Code As String, ByVal Description As String) As Integer Implements ICodeList.Add
        Return Add(New CodeEntry(Code, Description))
    End Function

    ''' <summary>
    ''' Returns the new Count, not the entry's position. When InsertItem replaces an existing pair,
    ''' Count does not change.
    ''' </summary>
    Public Overloads Function Add(ByVal code As ICodeEntry) As Integer Implements ICodeList.Add
        MyBase.Add(code)
        Return Count
    End Function

    ''' <summary>
    ''' Checks only the first entry whose code matches, ignoring case. If its description matches
    ''' too, the new entry overwrites it through Items, so Count stays the same and no ListChanged
    ''' event is raised. Otherwise the entry is inserted at index.
    ''' </summary>
    Protected Overrides Sub InsertItem(ByVal index As Integer, ByVal newItem As ICodeEntry)
        Dim nIndex As Integer = IndexOfCode(newItem.Code)
        If nIndex >= 0 AndAlso Items.Item(nIndex).Code.ToLower = newItem.Code.ToLower AndAlso
            Items.Item(nIndex).Description.ToLower = newItem.Description.ToLower Then
            Items.Item(nIndex) = newItem
        Else
            MyBase.InsertItem(index, newItem)
        End If
    End Sub

    ''' <summary>
    ''' The match can be on description as well as on code. Nothing happens when no entry matches.
    ''' </summary>
    Public Overloads Sub Remove(ByVal Code As String) Implements ICodeList.Remove
        Dim nIndex As Integer = IndexOf(Code)
        If nIndex >= 0 Then
            MyBase.Remove(Items.Item(nIndex))
        End If
    End Sub

    Protected Overrides Sub RemoveItem(ByVal index As Integer)
        MyBase.RemoveItem(index)
    End Sub

    Public Overloads Function Contains(ByVal Value As String) As Boolean Implements ICodeList.Contains
        Contains = (IndexOf(Value) >= 0)
    End Function

    ''' <summary>
    ''' A caller can pass either a code or a description and get the code back. On a miss the code
    ''' is read from CodeEntry.Empty.
    ''' </summary>
    Public Function GetCode(ByVal Value As String) As String Implements ICodeList.GetCode
        GetCode = Item(Value).Code
    End Function

    Public Function GetDescription(ByVal Value As String) As String Implements ICodeList.GetDescription
        GetDescription = Item(Value).Description
    End Function

    ''' <summary>
    ''' A prefix match ignoring case, tested against code and then description, with each entry
    ''' taken at most once. For example, "ca" picks an entry coded "CA" and one described "Canada".
    ''' An empty Value matches every entry, and the result is a new CodeList.
    ''' </summary>
    Public Function GetMatchingCodes(ByVal Value As String) As ICodeList Implements ICodeList.GetMatchingCodes
        Dim arr As New ArrayList
        For Each oCodeEntry As ICodeEntry In Items
            If String.Compare(Value, 0, oCodeEntry.Code, 0, Value.Length, True) = 0 Then
                arr.Add(oCodeEntry)
            ElseIf String.Compare(Value, 0, oCodeEntry.Description, 0, Value.Length, True) = 0 Then
                arr.Add(oCodeEntry)
            End If
        Next
        Return New CodeList(CType(arr.ToArray(GetType(ICodeEntry)), ICodeEntry()))
    End Function

    Private Function IndexOfCode(ByVal Value As String) As Integer
        For Index As Integer = 0 To Count - 1
            If String.Compare(Value, Items.Item(Index).Code, True) = 0 Then
                Return Index
            End If
        Next
        Return -1
    End Function

    Private Function IndexOfDescription(ByVal Value As String) As Integer
        For Index As Integer = 0 To Count - 1
            If String.Compare(Value, Items.Item(Index).Description, True) = 0 Then
                Return Index
            End If
        Next
        Return -1
    End Function

    ''' <summary>
    ''' Uses the same prefix rule as GetMatchingCodes but stops at the first entry that matches.
    ''' Within each entry, code is tested before description.
    ''' </summary>
    Private Function IndexOfFirstPartialMatch(ByVal Value As String) As Integer
        For Index As Integer = 0 To Count - 1
            If String.Compare(Value, 0, Items.Item(Index).Code, 0, Value.Length, True) = 0 Then
                Return Index
            End If
            If String.Compare(Value, 0, Items.Item(Index).Description, 0, Value.Length, True) = 0 Then
                Return Index
            End If
        Next
        Return -1
    End Function

    ''' <summary>
    ''' An empty Value returns -1 at once. Otherwise an exact code match wins over an exact
    ''' description match, and both ignore case.
    ''' </summary>
    Public Overloads Function IndexOf(ByVal Value As String) As Integer Implements ICodeList.IndexOf
        Dim nIndex As Integer = -1
        If String.Compare(Value, String.Empty) = 0 Then
            Return -1
        Else
            nIndex = IndexOfCode(Value)
            If nIndex < 0 Then
                nIndex = IndexOfDescription(Value)
                If nIndex < 0 Then
                    nIndex = -1
                End If
            End If
            Return nIndex
        End If
    End Function

    ''' <summary>
    ''' Dispose only empties the list; the object can still be used afterwards.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        Clear()
    End Sub
    ''' <summary>
    ''' Subsystems, code types and codes the business rules name; each constant holds its own name.
    ''' </summary>
    Public NotInheritable Class FND_TABLES
        Public Const FND As String = "FND"
    End Class

    Public NotInheritable Class FND_CODES
        Public Const GIFT_FREQUENCY As String = "GIFT_FREQUENCY"
    End Class

    Public NotInheritable Class FND_ORD_STATUS_CODE
        Public Const ACTIVE As String = "ACTIVE"
    End Class

    Public NotInheritable Class FND_GIFT_FREQUENCY_CODES
        Public Const MONTHLY As String = "MONTHLY"
    End Class

    Public NotInheritable Class PRODUCT_TYPE_CODES
        Public Const PLEDGE As String = "PLEDGE"
    End Class

    Public NotInheritable Class ORDER_PROCESSING_STATUS_CODES
        Public Const FAILED As String = "FAILED"
    End Class

End Class
End Namespace
