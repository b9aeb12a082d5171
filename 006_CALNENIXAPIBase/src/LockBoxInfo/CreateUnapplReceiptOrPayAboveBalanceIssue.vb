' Defines an error-severity validation issue for a business object whose Unapplied Receipt and Pay
' Above Balance options are both yes. Assert adds the issue when its expression is true and
' otherwise removes it by the key GetKey builds, so calling it on every validation pass keeps the
' object's issue list in step with the current values.
Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.Validation

Namespace LockBoxInfo

<Serializable()>
Public Class CreateUnapplReceiptOrPayAboveBalanceIssue
    Inherits CALNENIX.API.Core.Validation.IssueBase

    Public Sub New(ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject)
        MyBase.New(BusinessObject, "", IssueSeverityEnum.Error, Nothing, False, "Unapplied Receipt and Pay Above Balance both cannot be yes.")
    End Sub
    Public Shared Function GetKey(ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject) As String
        ' The key is the object's Guid, then this type's full name, each followed by a colon, so
        ' each object has one key per issue type.
        Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(CreateUnapplReceiptOrPayAboveBalanceIssue).FullName)
    End Function
    Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As IBusinessObject)
        If Expression Then
            BusinessObject.ValidationIssues.Add(New CreateUnapplReceiptOrPayAboveBalanceIssue(BusinessObject))
        Else
            BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
        End If
    End Sub
End Class
End Namespace
