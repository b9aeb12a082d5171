' Blocks renewal when no order detail line can currently be renewed, by adding a serious issue to
' the business object. Assert adds the issue on a true expression. On a false one, it removes the
' issue when the collection contains the key built from the Guid and the full type name.
Imports CALNENIX.API.Core.Validation
Imports CALNENIX.API.Core
Namespace OrderInfo
    <System.Serializable()>
    Public Class OrderNotRenewableIssue
        Inherits IssueBase

        Sub New(ByVal BusinessObject As IBusinessObject)
            MyBase.New(BusinessObject)
            Severity = IssueSeverityEnum.Serious
            Caption = "Order not renewable issue."
            Message = "There are no order detail lines available which can be currently renewed."
        End Sub
        Shared Sub Assert(Expression As Boolean, BusinessObject As BusinessObject)
            If BusinessObject Is Nothing = False Then
                If Expression Then
                    BusinessObject.ValidationIssues.Add(New OrderNotRenewableIssue(BusinessObject))
                Else

                    Dim sKey As String = OrderNotRenewableIssue.GetKey(BusinessObject)
                    If (BusinessObject.ValidationIssues.Contains(sKey)) Then
                        BusinessObject.ValidationIssues.Remove(sKey)
                    End If
                End If
            End If

        End Sub

        Shared Function GetKey(ByVal BusinessObject As IBusinessObject) As String
            ' Nothing yields an empty string instead of an exception, although Assert already
            ' returns early for Nothing.
            If BusinessObject Is Nothing = False Then
                Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(OrderNotRenewableIssue).FullName)
            End If
            Return String.Empty
        End Function
    End Class
End Namespace
