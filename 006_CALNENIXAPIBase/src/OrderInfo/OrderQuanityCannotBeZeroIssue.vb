' Error stating that quantity must be greater than zero, raised by Assert on a true expression and
' removed otherwise.
Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.Validation

Namespace OrderInfo
    <Serializable()> Public Class OrderQuanityCannotBeZeroIssue
        Inherits CALNENIX.API.Core.Validation.IssueBase


        Public Sub New(ByVal BusinessObject As IBusinessObject)
            MyBase.New(BusinessObject)

            Severity = Validation.IssueSeverityEnum.Error
            ' Only severity and message are set; caption and the response requirement keep the
            ' base class values.
            Message = "Quantity must be greater than zero."

        End Sub

        Public Shared Function GetKey(ByVal BusinessObject As IBusinessObject) As String
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(OrderQuanityCannotBeZeroIssue).FullName)
        End Function

        Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As IBusinessObject)
            ' There is no Nothing check, and both branches dereference the object.
            If Expression Then
                BusinessObject.ValidationIssues.Add(New OrderQuanityCannotBeZeroIssue(BusinessObject))
            Else
                BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
            End If

        End Sub

    End Class

End Namespace
