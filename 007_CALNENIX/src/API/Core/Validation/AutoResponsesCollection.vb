' Keeps a table of standard responses, each filed under a pair of types: an item type and an issue
' type. Every public member first turns the pair into a string through GetHashKey and only then
' touches the Hashtable. As a result, two type pairs that produce the same string read and write
' the same entry. The table starts empty in the constructor. Add overwrites an existing entry
' instead of failing, and Remove ignores a key that is not present.
Imports System
Imports System.Collections
Imports System.Runtime.InteropServices
Imports System.Text
Imports CALNENIX.Common

Namespace API.Core.Validation
    <Serializable()> _
    Public Class AutoResponsesCollection
        ''' <summary>
        ''' Maps the string from GetHashKey to a boxed StandardResponseEnum. It is created by
        ''' LoadResponses, so every member depends on the constructor having run.
        ''' </summary>
        Private _Responses As Hashtable

        Public Sub New()
            LoadResponses()
        End Sub

        Public Function HasResponse(ByVal ItemType As System.Type, ByVal IssueType As System.Type) As Boolean
            Return _Responses.ContainsKey(GetHashKey(ItemType, IssueType))
        End Function

        ''' <summary>
        ''' A missing key makes the Hashtable indexer return Nothing, which converts to the enum's
        ''' zero value. Call HasResponse first to tell a stored zero from an absent entry.
        ''' </summary>
        Public Function GetResponse(ByVal ItemType As System.Type, ByVal IssueType As System.Type) As StandardResponseEnum
            Return CType(_Responses(GetHashKey(ItemType, IssueType)), StandardResponseEnum)
        End Function

        Public Sub Add(ByVal ItemType As System.Type, ByVal IssueType As System.Type, ByVal Value As StandardResponseEnum)
            Dim key As String = GetHashKey(ItemType, IssueType)

            ' Hashtable.Add throws on a duplicate key, so an existing entry is replaced through
            ' the indexer instead.
            If (_Responses.ContainsKey(key)) Then
                _Responses.Item(key) = Value
            Else
                _Responses.Add(key, Value)
            End If

        End Sub

        Public Sub Remove(ByVal ItemType As System.Type, ByVal IssueType As System.Type)
            Dim key As String = GetHashKey(ItemType, IssueType)

            If (_Responses.ContainsKey(key)) Then _Responses.Remove(key)

        End Sub

        ''' <summary>
        ''' Only the last two name segments are used, and Nothing becomes "*". Example:
        ''' CALNENIX.API.Order with CALNENIX.API.Core.Validation.YesNoIssue gives
        ''' "API.Order/Validation.YesNoIssue". Types that share those segments share a key, and "*"
        ''' is matched literally.
        ''' </summary>
        Private Function GetHashKey(ByVal ItemType As System.Type, ByVal IssueType As System.Type) As String
            Dim sKey As New StringBuilder
            Dim sParts() As String
            If ItemType Is Nothing Then
                sKey.Append("*")
            Else
                ' A nested type's FullName joins the outer and inner names with "+", so the last
                ' dot segment keeps both, for example "Outer+Inner".
                Dim sItemName As String = ItemType.FullName
                sParts = sItemName.Split(New Char() {"."c})
                If sParts.Length > 2 Then
                    sKey.Append(sParts(sParts.Length - 2))
                    sKey.Append(".")
                    sKey.Append(sParts(sParts.Length - 1))
                Else
                    sKey.Append(ItemType.FullName)
                End If
            End If
            sKey.Append("/")
            If IssueType Is Nothing Then
                sKey.Append("*")
            Else
                Dim sIssueName As String = IssueType.FullName
                sParts = sIssueName.Split(New Char() {"."c})
                If sParts.Length > 2 Then
                    sKey.Append(sParts(sParts.Length - 2))
                    sKey.Append(".")
                    sKey.Append(sParts(sParts.Length - 1))
                Else
                    sKey.Append(IssueType.FullName)
                End If
            End If
            Return sKey.ToString
        End Function

        Private Sub LoadResponses()
            ' Default Hashtable string keys compare case-sensitively, so keys built from type
            ' names differing only in case stay separate.
            _Responses = New Hashtable
        End Sub

    End Class
End Namespace
