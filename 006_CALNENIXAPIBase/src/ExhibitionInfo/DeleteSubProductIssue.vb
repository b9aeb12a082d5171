' Warns, rather than errors, that deleting a product will also delete every booth linked to it,
' and the message asks the user to confirm. Assert adds the warning for a true expression and, for
' a false one, removes the entry under GetKey, which is built from the object's Guid and this
' type's full name.
Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.Validation
Imports CALNENIX.API.ProductInfo
Imports CALNENIX.API.OrderInfo
Imports CALNENIX.API.MeetingInfo
Imports CALNENIX.API.IssueTypes

Namespace ExhibitionInfo
    <Serializable()> _
    Public Class DeleteSubProductIssue
        Inherits IssueBase


        Public Sub New(ByVal BusinessObject As IBusinessObject)
            ' IssueSeverityEnum.Warning sets this apart from the other delete issues here, which
            ' use Error.
            MyBase.New(BusinessObject, _
                       "", _
                      IssueSeverityEnum.Warning, , , "This product has booths defined for it.  If you delete this product, all of the booths linked to this product will be deleted, and this action cannot be undone.  Proceed?")
        End Sub


        Public Overloads Shared Function GetKey(ByVal BusinessObject As IBusinessObject) As String
            Return String.Format("{0}:{1}:", _
                                 BusinessObject.Guid, _
                                 GetType(DeleteSubProductIssue).FullName)

        End Function

        Public Overloads Shared Sub Assert(ByVal Expression As Boolean, _
                                           ByVal BusinessObject As IBusinessObject)

            If Expression Then
                BusinessObject.ValidationIssues.Add(New DeleteSubProductIssue(BusinessObject))
            Else
                BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
            End If

        End Sub

    End Class
End Namespace
