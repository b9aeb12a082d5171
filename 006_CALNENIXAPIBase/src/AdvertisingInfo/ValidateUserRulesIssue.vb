' Error-level issue raised when none of the user rules is selected, tied to a property name. The
' name forms the key's last segment, so the issue is tracked per object and property. Assert adds
' it on a true expression and removes it by that key on a false one.
Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.Validation

Namespace AdvertisingInfo
    <Serializable()> _
    Public Class ValidateUserRulesIssue
        Inherits IssueBase

        Public Sub New(ByVal BusinessObject As IBusinessObject, ByVal PropertyName As String)
            MyBase.New(BusinessObject, PropertyName, IssueSeverityEnum.Error, , , "Atleast one of the user rules must be selected")
        End Sub

        Public Overloads Shared Function GetKey(ByVal BusinessObject As IBusinessObject, ByVal PropertyName As String) As String
            ' For example, property UserRules gives "<Guid>:<full type name>:UserRules".
            Return String.Format("{0}:{1}:{2}", BusinessObject.Guid, GetType(ValidateUserRulesIssue).FullName, PropertyName)
        End Function

        Public Overloads Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As IBusinessObject, ByVal PropertyName As String)
            If Expression Then
                BusinessObject.ValidationIssues.Add(New ValidateUserRulesIssue(BusinessObject, PropertyName))
            Else
                BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject, PropertyName))
            End If
        End Sub
    End Class
End Namespace
