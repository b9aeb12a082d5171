' Declares one validation issue with a key, caption, message and severity, the responses it
' offers, whether a response is required, and whether one has been given.
Namespace API.Core.Validation
Public Interface IIssue

#Region " Public Read Only Properties "

    ReadOnly Property Key() As String

#End Region

#Region " Public Properties "

    Property Caption() As String

    Property Message() As String

    ReadOnly Property FriendlyMessage() As String

    Property Severity() As IssueSeverityEnum

    Property ResponseRequired() As Boolean

#End Region

#Region " Public Read Only Properties "

    ReadOnly Property Responses() As IssueResponseCollection

    ReadOnly Property Response() As IssueResponse

#End Region

#Region " Public Properties "

    ''' <summary>
    ''' Holds whatever object the issue refers to, typed only as Object.
    ''' </summary>
    Property Reference() As Object

    Property ParentGuid() As String

#End Region

    ReadOnly Property Responded() As Boolean

    ReadOnly Property AdditionalKey() As String

End Interface
End Namespace
