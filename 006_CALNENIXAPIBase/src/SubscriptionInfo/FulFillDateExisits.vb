' Blocks removal of an item that has already been fulfilled by raising an Error-severity issue
' whose message names the caller's DeletingType. Assert removes under a key that ends with
' DeletingType, so a removal for one deleting type targets only that type's entry on the object.
Imports CALNENIX.API.Core
Namespace SubscriptionInfo
<Serializable()> _
Partial Public Class FulFillDateExisits
    Inherits CALNENIX.API.Core.Validation.IssueBase

    Public Sub New(ByVal BusinessObject As IBusinessObject, ByVal DeletingType As String)
        MyBase.New(BusinessObject, DeletingType, CALNENIX.API.Core.Validation.IssueSeverityEnum.Error, Nothing, False, $"The selected {DeletingType} cannot be removed because it has been fulfilled.")
    End Sub


    Public Shared Function GetKey(ByVal BusinessObject As IBusinessObject, ByVal DeletingType As String) As String
        Return String.Format("{0}:{1}:{2}", BusinessObject.Guid, GetType(FulFillDateExisits).FullName, DeletingType)
    End Function

    Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As IBusinessObject, ByVal DeletingType As String)
        If Expression Then ' Add the Issue
            BusinessObject.ValidationIssues.Add(New FulFillDateExisits(BusinessObject, DeletingType))

        Else ' Remove any issue if it is already added.
            BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject, DeletingType))
        End If

    End Sub


End Class
End Namespace
