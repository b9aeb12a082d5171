' Raises a fixed Error-severity issue saying the quantity must exceed the sum of fulfilled,
' damaged, back-issue and single-copy quantities. The caller computes that check and passes the
' result to Assert, which adds the issue when true and otherwise removes the entry under GetKey.
Imports CALNENIX.API.Core
Namespace SubscriptionInfo
<Serializable()> _
Public Class InvalidSubscriptionsIssueQuantity
    Inherits CALNENIX.API.Core.Validation.IssueBase


    Public Sub New(ByVal BusinessObject As IBusinessObject)
        MyBase.New(BusinessObject, "", Validation.IssueSeverityEnum.Error, Nothing, False, "Quantity has to be greater than the sum of fulfilled, damaged, back issues and single copy quantities.")
        ' Caption is assigned after the base call, so this value is the one the issue carries.
        Me.Caption = "Invalid Quantity Issue"
    End Sub

    Public Shared Function GetKey(ByVal BusinessObject As IBusinessObject) As String
        Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(InvalidSubscriptionsIssueQuantity).FullName)
    End Function

    Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As IBusinessObject)
        If Expression Then ' Add the Issue

            BusinessObject.ValidationIssues.Add(New InvalidSubscriptionsIssueQuantity(BusinessObject))

        Else ' Remove any issue if it is already added.
            BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))

        End If
    End Sub
End Class
End Namespace
