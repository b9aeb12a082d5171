' Flags a business object with an error when a product still has details and so cannot be deleted.
' Assert adds an issue for a true expression and otherwise removes the one stored under GetKey,
' which is the object's Guid and this type's full name joined by colons, with a trailing colon.
Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.Validation
Imports CALNENIX.API.ProductInfo
Imports CALNENIX.API.OrderInfo
Imports CALNENIX.API.MeetingInfo
Imports CALNENIX.API.IssueTypes

Namespace ExhibitionInfo
    <Serializable()> _
    Public Class DeleteProductIssue
        Inherits IssueBase


        Public Sub New(ByVal BusinessObject As IBusinessObject)
            MyBase.New(BusinessObject, _
                       "", _
                       IssueSeverityEnum.Error, , , "Details exists cannot delete the product.")
        End Sub


        Public Overloads Shared Function GetKey(ByVal BusinessObject As IBusinessObject) As String
            Return String.Format("{0}:{1}:", _
                                 BusinessObject.Guid, _
                                 GetType(DeleteProductIssue).FullName)

        End Function

        Public Overloads Shared Sub Assert(ByVal Expression As Boolean, _
                                           ByVal BusinessObject As IBusinessObject)

            ' A true expression adds a fresh instance on each call, with no check for an existing
            ' entry first, unlike FreeBadgeIssue.
            If Expression Then
                BusinessObject.ValidationIssues.Add(New DeleteProductIssue(BusinessObject))
            Else
                BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
            End If

        End Sub

    End Class
End Namespace
