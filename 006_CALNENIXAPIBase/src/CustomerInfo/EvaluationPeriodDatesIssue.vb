' Records or clears an error on a business object whose evaluation period starts after it ends;
' Assert adds a new issue when the check holds and otherwise removes one by the key from GetKey.
Namespace CustomerInfo
''' <summary>
''' Error when a volunteer evaluation period begins after it ends.
''' </summary>
<Serializable()>
Public Class EvaluationPeriodDatesIssue
    Inherits CALNENIX.API.Core.Validation.IssueBase

    Public Sub New(ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject)
        MyBase.New(BusinessObject, String.Empty, CALNENIX.API.Core.Validation.IssueSeverityEnum.Error, Nothing, False, "The evaluation period begin date cannot be after the end date.")
    End Sub

    ''' <summary>
    ''' The key ends in an empty property part, in step with the empty property name given to the
    ''' base constructor.
    ''' </summary>
    Public Shared Function GetKey(ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject) As String
        Return $"{BusinessObject.Guid}:{GetType(EvaluationPeriodDatesIssue).FullName}:"
    End Function

    ''' <summary>
    ''' True adds the issue, False removes it.
    ''' </summary>
    Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject)
        If Expression Then
            BusinessObject.ValidationIssues.Add(New EvaluationPeriodDatesIssue(BusinessObject))
        Else
            BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
        End If
    End Sub
End Class
End Namespace
