' Blocks renewal of an order while unsaved changes exist, by putting a serious issue on the
' business object. Assert adds the issue when its expression is true. When the expression is
' false, it removes the issue only if the collection contains the key that GetKey forms from the
' object's Guid and this type's full name.
Imports CALNENIX.API.Core.Validation
Imports CALNENIX.API.Core
Namespace OrderInfo
    <System.Serializable()>
    Public Class ChangesToOrderExistsIssue
        Inherits IssueBase

        Sub New(ByVal BusinessObject As IBusinessObject)
            MyBase.New(BusinessObject)
            Severity = IssueSeverityEnum.Serious
            Caption = "Changes to order exists issue."
            Message = "Order cannot be renewed. Changes made to order has to be saved before renewing the order."
        End Sub
        Shared Sub Assert(Expression As Boolean, BusinessObject As BusinessObject)
            If BusinessObject Is Nothing = False Then
                If Expression Then
                    BusinessObject.ValidationIssues.Add(New ChangesToOrderExistsIssue(BusinessObject))
                Else

                    Dim sKey As String = ChangesToOrderExistsIssue.GetKey(BusinessObject)
                    If (BusinessObject.ValidationIssues.Contains(sKey)) Then
                        BusinessObject.ValidationIssues.Remove(sKey)
                    End If
                End If
            End If

        End Sub

        Shared Function GetKey(ByVal BusinessObject As IBusinessObject) As String
            ' Returns an empty string for Nothing instead of throwing, though Assert never reaches
            ' this with Nothing because of its own check.
            If BusinessObject Is Nothing = False Then
                Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(ChangesToOrderExistsIssue).FullName)
            End If
            Return String.Empty
        End Function
    End Class
End Namespace
