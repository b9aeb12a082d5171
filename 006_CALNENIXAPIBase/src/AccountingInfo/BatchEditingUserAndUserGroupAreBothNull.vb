' Defines an error issue saying that either an editing operator or an editing user group must be
' entered. The caller evaluates the condition itself. Assert adds the issue when the expression is
' true and removes the entry keyed to this object when it is false, so calling it again after the
' fields change clears the error.
Imports CALNENIX.API.Core

Namespace AccountingInfo
<Serializable()>
Public Class BatchEditingUserAndUserGroupAreBothNull
    Inherits Validation.IssueBase

    Public Sub New(ByVal BusinessObject As IBusinessObject)
        MyBase.New(BusinessObject, "", Validation.IssueSeverityEnum.Error, Nothing, False, "Either Editing Operator Or Editing User Group must be entered.")
    End Sub

    Public Shared Function GetKey(ByVal BusinessObject As IBusinessObject) As String
        Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(BatchEditingUserAndUserGroupAreBothNull).FullName)
    End Function

    Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As IBusinessObject)
        If Expression Then
            BusinessObject.ValidationIssues.Add(New BatchEditingUserAndUserGroupAreBothNull(BusinessObject))
        Else
            BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
        End If
    End Sub
End Class
End Namespace
