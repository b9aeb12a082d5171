' Raises or clears an Error issue on a business object whose mapped branch already exists for
' another record. Assert decides which, and GetKey supplies the key used for clearing.
Imports CALNENIX.API.Core
Namespace CustomerInfo
<Serializable()> _
Public Class BranchNotCorrectIssue
    Inherits CALNENIX.API.Core.Validation.IssueBase

    Public Sub New(ByVal BusinessObject As IBusinessObject)
        MyBase.New(BusinessObject, String.Empty, Validation.IssueSeverityEnum.Error, _
                   Nothing, False, "Mapped Branch already exists for another record.")
    End Sub

    Public Shared Function GetKey(ByVal BusinessObject As IBusinessObject) As String
        ' With no object, the Guid part is empty, which gives ":<full type name>:".
        If BusinessObject Is Nothing Then
            Return String.Format("{0}:{1}:", String.Empty, GetType(BranchNotCorrectIssue).FullName)
        Else
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(BranchNotCorrectIssue).FullName)
        End If
    End Function

    ''' <summary>
    ''' A Nothing object is ignored, so nothing is added or removed. True adds a new issue, and
    ''' False removes the entry under GetKey.
    ''' </summary>
    Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As IBusinessObject)
        If BusinessObject Is Nothing Then Exit Sub
        If Expression Then
            BusinessObject.ValidationIssues.Add(New BranchNotCorrectIssue(BusinessObject))
        Else
            BusinessObject.ValidationIssues.Remove(BranchNotCorrectIssue.GetKey(BusinessObject))
        End If
    End Sub
End Class
End Namespace
