' Reports, with Question severity, that a selected item and those after it cannot be deleted
' because subscription articles exist for one of them. The message uses DeletingType three times,
' so "Issue" gives "Cannot delete selected Issue or subsequent Issues". GetKey ends with
' DeletingType, so Assert keeps a separate entry for each deleting type on each object.
Imports CALNENIX.API.Core
Namespace SubscriptionInfo
<Serializable()> _
Public Class SubscriptionArticlesExisits
    Inherits CALNENIX.API.Core.Validation.IssueBase


    Public Sub New(ByVal BusinessObject As IBusinessObject, ByVal DeletingType As String)
        MyBase.New(BusinessObject, DeletingType, Validation.IssueSeverityEnum.Question, Nothing, False, String.Format("Cannot delete selected {0} or subsequent {1}s. Corresponding SubscriptionArticles exists for one of the {2}s.", DeletingType, DeletingType, DeletingType))
    End Sub

    Public Shared Function GetKey(ByVal BusinessObject As IBusinessObject, ByVal DeletingType As String) As String
        Return String.Format("{0}:{1}:{2}", BusinessObject.Guid, GetType(SubscriptionArticlesExisits).FullName, DeletingType)
    End Function

    Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As IBusinessObject, ByVal DeletingType As String)
        If Expression Then ' Add the Issue
            BusinessObject.ValidationIssues.Add(New SubscriptionArticlesExisits(BusinessObject, DeletingType))

        Else ' Remove any issue if it is already added.
            BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject, DeletingType))
        End If

    End Sub


End Class
End Namespace
