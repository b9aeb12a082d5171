' Holds an ordered list of issue responses whose values are unique ignoring case, plus a selected
' position and a default position. Lookups by string, by enum or by response all go through
' IndexOf(String), which compares upper-cased values. Add replaces an entry with the same value in
' place, and Remove keeps both stored positions pointing at the same responses. Positions use -1
' for none, so SelectedResponse and DefaultResponse read back Nothing when unset.
Imports System
Imports System.Collections
Imports System.Diagnostics

Namespace API.Core.Validation
    <Serializable()> _
    Public Class IssueResponseCollection
        Inherits CollectionBase

        ''' <summary>
        ''' -1 means nothing is selected; Responded and ResetResponded both rely on that.
        ''' </summary>
        Private _SelectedIndex As Integer = -1
        Private _DefaultIndex As Integer = -1
        ''' <summary>
        ''' Shared by all instances; a Shared field is not part of the serialized state.
        ''' </summary>
        Private Shared _logger As Milerel.Logging.Logger = Milerel.Logging.LogManager.GetLogger("Personify.ValidationIssues")


        Public Property SelectedResponse() As IssueResponse
            Get
                Return Me(_SelectedIndex)
            End Get
            Set(ByVal value As IssueResponse)
                ' Selection is matched by value, so a different instance with the same value
                ' selects the stored entry. A response not in the list, or Nothing, gives -1 and
                ' clears the selection.
                _SelectedIndex = IndexOf(value)
                If _logger.IsTraceEnabled Then
                    Try
                        ' A Nothing value throws here, and the Catch logs it, so logging never
                        ' stops the setter from completing.
                        _logger.Trace("Setting selected response to {0}", value.Description)
                    Catch ex As Exception
                        _logger.DebugException("Exception while trying to log selected response for validation issue", ex)
                    End Try
                End If
            End Set
        End Property

        Public Property DefaultResponse() As IssueResponse
            Get
                Return Me(_DefaultIndex)
            End Get
            Set(ByVal Value As IssueResponse)
                _DefaultIndex = IndexOf(Value)
            End Set
        End Property

        Friend ReadOnly Property Responded() As Boolean
            Get
                Return _SelectedIndex > -1
            End Get
        End Property


        Public Default ReadOnly Property Item(ByVal ResponseValue As String) As IssueResponse
            Get
                ' An unknown value gives index -1, which the integer indexer turns into Nothing.
                Return Me(IndexOf(ResponseValue))
            End Get
        End Property

        Public Default ReadOnly Property Item(ByVal Index As Integer) As IssueResponse
            Get
                ' Out-of-range indexes, including -1, return Nothing instead of throwing. The
                ' other indexers and both position properties depend on this.
                If Index >= 0 AndAlso Index < List.Count Then
                    Return CType(Me.List(Index), IssueResponse)
                Else
                    Return Nothing
                End If
            End Get
        End Property

        Public Default ReadOnly Property Item(ByVal StandardResponse As StandardResponseEnum) As IssueResponse
            Get
                ' Example: StandardResponseEnum.Yes looks up the entry whose value is "Yes",
                ' ignoring case.
                Return Me(CType(CType(StandardResponse, System.Enum).ToString, String))
            End Get
        End Property

        Public Function Add(ByVal Response As IssueResponse) As Integer
            ' A Nothing response throws here. Replacing in place keeps the position, so the
            ' selected and default indexes still point at the entry with that value.
            Dim Index As Integer = IndexOf(Response.Value)
            If Index >= 0 Then
                List.Item(Index) = Response
                Return Index
            Else
                Return List.Add(Response)
            End If
        End Function

        Public Sub Remove(ByVal Response As IssueResponse)
            Dim Index As Integer = IndexOf(Response.Value)
            If Index >= 0 Then
                ' Later entries shift down, so stored selected and default positions are
                ' adjusted to keep pointing at the same response.
                List.RemoveAt(Index)
                If _SelectedIndex = Index Then
                    _SelectedIndex = -1
                ElseIf _SelectedIndex > Index Then
                    _SelectedIndex -= 1
                End If
                If _DefaultIndex = Index Then
                    _DefaultIndex = -1
                ElseIf _DefaultIndex > Index Then
                    _DefaultIndex -= 1
                End If
            End If
        End Sub

        ''' <summary>
        ''' Only the selection is cleared; the default position is kept.
        ''' </summary>
        Public Sub ResetResponded()
            _SelectedIndex = -1
        End Sub

        Public Function Contains(ByVal Value As String) As Boolean
            Return IndexOf(Value) >= 0
        End Function

        ''' <summary>
        ''' Guards only against a Nothing response; a response whose Value is Nothing still throws
        ''' inside IndexOf(String).
        ''' </summary>
        Public Function IndexOf(ByVal Response As IssueResponse) As Integer
            If Response Is Nothing Then Return -1
            Return IndexOf(Response.Value)
        End Function

        Public Function IndexOf(ByVal Value As String) As Integer
            For X As Integer = 0 To List.Count - 1
                ' Case-insensitive match through culture-sensitive ToUpper. A Nothing argument or
                ' a stored Value of Nothing throws.
                If CType(List.Item(X), IssueResponse).Value.ToUpper = Value.ToUpper Then
                    Return X
                End If
            Next
            Return -1
        End Function

    End Class
End Namespace
