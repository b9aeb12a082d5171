' Stops an order from being renewed while inactive associates are linked to it, by putting a
' serious issue on the business object. Assert adds the issue when its expression is true. When
' the expression is false, it removes the issue if the collection contains the key built from the
' object's Guid and this type's full name.
Imports CALNENIX.API.Core.Validation
Imports CALNENIX.API.Core
Namespace OrderInfo
    <System.Serializable()>
    Public Class InactiveAssociatePresentForRenewalIssue
        Inherits IssueBase

        Sub New(ByVal BusinessObject As IBusinessObject)
            MyBase.New(BusinessObject)
            Severity = IssueSeverityEnum.Serious
            Caption = "InactiveAssociatePresentForRenewalIssue."
            Message = "Order cannot be renewed. Inactive associates are linked to this order.."
        End Sub
        Shared Sub Assert(Expression As Boolean, BusinessObject As BusinessObject)
            If BusinessObject Is Nothing = False Then
                If Expression Then
                    BusinessObject.ValidationIssues.Add(New InactiveAssociatePresentForRenewalIssue(BusinessObject))
                Else

                    Dim sKey As String = InactiveAssociatePresentForRenewalIssue.GetKey(BusinessObject)
                    If (BusinessObject.ValidationIssues.Contains(sKey)) Then
                        BusinessObject.ValidationIssues.Remove(sKey)
                    End If
                End If
            End If

        End Sub

        Shared Function GetKey(ByVal BusinessObject As IBusinessObject) As String
            ' The key is the object's Guid, a colon, the full type name ending in
            ' OrderInfo.InactiveAssociatePresentForRenewalIssue, and a trailing colon.
            If BusinessObject Is Nothing = False Then
                Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(InactiveAssociatePresentForRenewalIssue).FullName)
            End If
            Return String.Empty
        End Function
    End Class
End Namespace
