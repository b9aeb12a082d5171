' Warns that a session repeats another already on the order and cannot be added. The constructor
' puts ProductName in as the session and RepeatedEventName after "for".
Imports CALNENIX.API.Core.Validation
Namespace OrderInfo
<Serializable()> Public Class RepeatedEventAlreadyExistsIssue
    Inherits CALNENIX.API.Core.Validation.IssueBase

    Sub New(ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject, ByVal ProductName As String, ByVal RepeatedEventName As String)
        MyBase.New(BusinessObject)
        Severity = CALNENIX.API.Core.Validation.IssueSeverityEnum.Warning
        ResponseRequired = False
        Caption = "Session Already Exists Issue"
        Message = String.Format("Session {0} is a repeated session for {1} and cannot be added to the order.", ProductName, RepeatedEventName)
    End Sub

    Public Overloads Shared Function GetKey(ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject) As String
        ' The key has no session part.
        Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(RepeatedEventAlreadyExistsIssue).FullName)
    End Function

    Private _ProductName As String
    Public Property ProductName() As String
        Get
            Return _ProductName
        End Get
        Set(value As String)
            _ProductName = value
            ' Assigning ProductName replaces the session text with a parent-information message;
            ' the constructor leaves the field Nothing.
            Message = "Parent information not available for " & ProductName
        End Set
    End Property

End Class
End Namespace
