' Reports that a point history entry needs a product. Assert adds the error to the object's
' ValidationIssues when its expression is true and removes the entry keyed by Guid and full type
' name when it is false.
Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.Validation
Imports CALNENIX.API.ProductInfo
Imports CALNENIX.API.OrderInfo
Imports CALNENIX.API.MeetingInfo
Imports CALNENIX.API.IssueTypes

Namespace ExhibitionInfo
        <Serializable()> _
    Public Class RequiredProductIssue
        Inherits IssueBase


        Public Sub New(ByVal BusinessObject As IBusinessObject)
            MyBase.New(BusinessObject, _
                       "", _
                       IssueSeverityEnum.Error, , , "Product is required for point history.")
        End Sub


        Public Overloads Shared Function GetKey(ByVal BusinessObject As IBusinessObject) As String
            Return String.Format("{0}:{1}:", _
                                 BusinessObject.Guid, _
                                 GetType(RequiredProductIssue).FullName)

        End Function

        Public Overloads Shared Sub Assert(ByVal Expression As Boolean, _
                                           ByVal BusinessObject As IBusinessObject)

            ' Both branches read BusinessObject, and GetKey reads its Guid, so the object must
            ' exist before Assert is called.
            If Expression Then
                BusinessObject.ValidationIssues.Add(New RequiredProductIssue(BusinessObject))
            Else
                BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
            End If

        End Sub

    End Class
   
End Namespace
