' Carries one issue, fixed at construction, to event handlers. The class does not derive from
' EventArgs.
Namespace API.Core.Validation
    <Serializable()> _
    Public Class IssueEventArgs

        Private _Issue As IIssue

        Public Sub New(ByVal Issue As IIssue)
            _Issue = Issue
        End Sub

        Public ReadOnly Property Issue() As IIssue
            Get
                Return _Issue
            End Get
        End Property

    End Class
End Namespace
