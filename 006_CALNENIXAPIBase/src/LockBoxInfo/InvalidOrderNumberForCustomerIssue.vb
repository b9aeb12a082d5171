' Defines the Error raised when an order number does not exist for a customer, with fixed text.
' The caller supplies the test result: Assert with True adds a new issue to ValidationIssues, and
' with False removes it using the key "<guid>:<full type name>:", which is specific to this
' object.
Imports CALNENIX.API.Core

Namespace LockBoxInfo


    <Serializable()>
    Public Class InvalidOrderNumberForCustomerIssue
        Inherits API.Core.Validation.IssueBase


        Public Sub New(ByVal BusinessObject As API.Core.IBusinessObject)
            MyBase.New(BusinessObject, "", API.Core.Validation.IssueSeverityEnum.Error, Nothing, False, "Order number does not exist for customer.")
        End Sub
        Public Overloads Shared Function GetKey(ByVal BusinessObject As Core.IBusinessObject) As String
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(InvalidOrderNumberForCustomerIssue).FullName)
        End Function

        Public Overloads Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As Core.IBusinessObject)
            If Expression Then
                BusinessObject.ValidationIssues.Add(New InvalidOrderNumberForCustomerIssue(BusinessObject))
            Else
                BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
            End If
        End Sub
    End Class

End Namespace
