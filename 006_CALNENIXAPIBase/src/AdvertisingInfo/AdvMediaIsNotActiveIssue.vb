' Records a warning on a business object when its selected advertising media is not active, and
' withdraws it when the condition clears. Assert adds a new issue when its expression is true and
' otherwise removes whatever is stored under the key GetKey builds.
Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.Validation
Imports CALNENIX.API.Generated

Namespace AdvertisingInfo

    <Serializable()> _
    Public Class AdvMediaIsNotActiveIssue
        Inherits IssueBase


        Public Sub New(ByVal BusinessObject As IBusinessObject)
            ' Passes True as the fifth base argument, and the message is phrased as a yes/no
            ' question.
            MyBase.New(BusinessObject, "", IssueSeverityEnum.Warning, , True, "Selected Advertising Media is not active. Do you want to continue?")
        End Sub

        Public Overloads Shared Function GetKey(ByVal BusinessObject As IBusinessObject) As String
            ' The key has the form "<Guid>:<full type name>:" with an empty last segment, so every
            ' instance of this issue on one object shares a single key.
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(AdvMediaIsNotActiveIssue).FullName)
        End Function

        Public Overloads Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As IBusinessObject)
            If Expression Then
                BusinessObject.ValidationIssues.Add(New AdvMediaIsNotActiveIssue(BusinessObject))
            Else
                BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
            End If
        End Sub
    End Class
End Namespace
