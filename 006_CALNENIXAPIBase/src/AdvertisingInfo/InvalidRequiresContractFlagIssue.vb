' Error-level issue raised when a field is set although the advertising media's requires-contract
' flag is not Y. It is tied to a property name, which also ends the key, so one issue can exist
' per field. Assert adds on a true expression and removes by that key on a false one.
Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.Validation

Namespace AdvertisingInfo
    <Serializable()> _
    Public Class InvalidRequiresContractFlagIssue
        Inherits IssueBase

        Public Sub New(ByVal BusinessObject As IBusinessObject, ByVal PropertyName As String)
            MyBase.New(BusinessObject, PropertyName, IssueSeverityEnum.Error, , , "Advertising Media's requires contract flag must be Y to set this field.")
        End Sub

        Public Overloads Shared Function GetKey(ByVal BusinessObject As IBusinessObject, ByVal PropertyName As String) As String
            ' Removal needs the same property name that was passed when the issue was added.
            Return String.Format("{0}:{1}:{2}", BusinessObject.Guid, GetType(InvalidRequiresContractFlagIssue).FullName, PropertyName)
        End Function

        Public Overloads Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As IBusinessObject, ByVal PropertyName As String)
            If Expression Then
                BusinessObject.ValidationIssues.Add(New InvalidRequiresContractFlagIssue(BusinessObject, PropertyName))
            Else
                BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject, PropertyName))
            End If
        End Sub
    End Class
End Namespace
