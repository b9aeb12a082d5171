' Records or clears an error on a business object whose disclosure end date falls before its begin
' date; Assert adds an issue when the check holds, else removes one by GetKey's key.
Namespace CustomerInfo
''' <summary>
''' Error when a disclosure ends before it begins.
''' </summary>
<Serializable()>
Public Class InvalidDisclosureDatesIssue
    Inherits CALNENIX.API.Core.Validation.IssueBase

    Public Sub New(ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject)
        MyBase.New(BusinessObject, String.Empty, CALNENIX.API.Core.Validation.IssueSeverityEnum.Error, Nothing, False, "The disclosure end date cannot be before the begin date.")
    End Sub

    Public Shared Function GetKey(ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject) As String
        Return $"{BusinessObject.Guid}:{GetType(InvalidDisclosureDatesIssue).FullName}:"
    End Function

    ''' <summary>
    ''' True adds the issue, False removes it.
    ''' </summary>
    Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject)
        If Expression Then
            BusinessObject.ValidationIssues.Add(New InvalidDisclosureDatesIssue(BusinessObject))
        Else
            ' Removal looks up the entry by the string GetKey builds from this object's Guid and
            ' this type's full name, so the format there decides what is cleared.
            BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
        End If
    End Sub
End Class
End Namespace
