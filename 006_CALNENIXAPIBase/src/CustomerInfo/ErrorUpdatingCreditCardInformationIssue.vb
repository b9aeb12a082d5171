Namespace CustomerInfo
''' <summary>
''' Error carrying the message of a failed credit card update (e.g. the gateway's answer).
''' </summary>
<Serializable()>
Public Class ErrorUpdatingCreditCardInformationIssue
    Inherits CALNENIX.API.Core.Validation.IssueBase

    Public Sub New(ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject, ByVal Message As String)
        MyBase.New(BusinessObject, String.Empty, CALNENIX.API.Core.Validation.IssueSeverityEnum.Error, Nothing, False, Message)
    End Sub

    Public Shared Function GetKey(ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject) As String
        Return $"{BusinessObject.Guid}:{GetType(ErrorUpdatingCreditCardInformationIssue).FullName}:"
    End Function

    ''' <summary>
    ''' True adds the issue with Message, False removes it.
    ''' </summary>
    Public Shared Sub Assert(ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject, ByVal Expression As Boolean, ByVal Message As String)
        If Expression Then
            BusinessObject.ValidationIssues.Add(New ErrorUpdatingCreditCardInformationIssue(BusinessObject, Message))
        Else
            BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
        End If
    End Sub
End Class
End Namespace
