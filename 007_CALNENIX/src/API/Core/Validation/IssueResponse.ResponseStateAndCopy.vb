' Holds the recorded answer to a validation issue (responded flag, response, message and Sid) and
' copies it either from another IssueResponse or from the client-side
' Client.Implementation.IssueResponse.
Namespace API.Core.Validation
    Partial Public Class IssueResponse
        ''' <summary>
        ''' Starts False; the three strings start as Nothing until set.
        ''' </summary>
        Private _IsResponded As Boolean = False
        Private _Response As String
        Private _Message As String
        Private _Sid As String

        Public Property IsResponded() As Boolean
            Get
                Return _IsResponded
            End Get
            Set(value As Boolean)
                _IsResponded = value
            End Set
        End Property

        Public Property Response() As String
            Get
                Return _Response
            End Get
            Set(value As String)
                _Response = value
            End Set
        End Property

        Public Property Message() As String
            Get
                Return _Message
            End Get
            Set(value As String)
                _Message = value
            End Set
        End Property

        Public Property Sid() As String
            Get
                Return _Sid
            End Get
            Set(value As String)
                _Sid = value
            End Set
        End Property

        ''' <summary>
        ''' Copies all four values one by one through the properties. A Nothing argument raises
        ''' NullReferenceException on the first read.
        ''' </summary>
        Public Sub New(parentIssueResponse As IssueResponse)
            IsResponded = parentIssueResponse.IsResponded
            Response = parentIssueResponse.Response
            Message = parentIssueResponse.Message
            Sid = parentIssueResponse.Sid
        End Sub

        ''' <summary>
        ''' The lowercase namespace still resolves because Visual Basic names are case-insensitive;
        ''' the client class exposes the same four properties.
        ''' </summary>
        Public Sub New(ByVal oIssueResponse As calnenix.client.implementation.IssueResponse)
            Me.IsResponded = oIssueResponse.IsResponded
            Me.Response = oIssueResponse.Response
            Me.Message = oIssueResponse.Message
            Me.Sid = oIssueResponse.Sid
        End Sub

    End Class

End Namespace
