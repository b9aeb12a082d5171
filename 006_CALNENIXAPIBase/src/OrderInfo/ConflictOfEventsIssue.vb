' Builds a warning that a product's session overlaps sessions already on the customer's order. The
' constructor formats ProductName into {0}, the conflicting list into {1} and vbCrLf into {2}, so
' the list sits on its own line.
Namespace OrderInfo
<Serializable()> Public Class ConflictOfEventsIssue
    Inherits CALNENIX.API.Core.Validation.IssueBase

    Sub New(ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject, ByVal ProductName As String, ByVal ConflictSessions As String)
        MyBase.New(BusinessObject)
        Severity = CALNENIX.API.Core.Validation.IssueSeverityEnum.Warning
        ResponseRequired = False
        Caption = "Session Conflict"
        Message = String.Format("{0} conflicts with the following session(s) in the order for this customer:{2}{1}{2}This meeting does not allow session conflicts; therefore, it cannot be added to the order.", ProductName, ConflictSessions, vbCrLf)
    End Sub

    Public Overloads Shared Function GetKey(ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject) As String
        Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(ConflictOfEventsIssue).FullName)
    End Function

End Class
End Namespace
