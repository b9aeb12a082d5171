' Rejects an unknown purchasing group with a minor issue on the business object whose message
' quotes the group value. Assert adds the issue on a true expression and otherwise removes any
' existing one.
Imports CALNENIX.API.Core.Validation
Imports CALNENIX.API.Core
Namespace OrderInfo
    <System.Serializable()>
    Public Class InvalidPurchasingGroupIssue
        Inherits IssueBase

        Sub New(ByVal BusinessObject As IBusinessObject, PurchasingGroup As String)
            MyBase.New(BusinessObject)
            Severity = IssueSeverityEnum.Minor
            Caption = "Invalid Purchasing Group Issue"
            ' With + on strings, a Nothing PurchasingGroup counts as empty, so the message then
            ' begins " is not a valid"; for "West" it reads "West is not a valid purchasing
            ' group."
            Message = PurchasingGroup + " is not a valid purchasing group."

        End Sub
        Shared Sub Assert(Expression As Boolean, BusinessObject As BusinessObject, PurchasingGroup As String)
            If BusinessObject Is Nothing = False Then
                If Expression Then
                    BusinessObject.ValidationIssues.Add(New InvalidPurchasingGroupIssue(BusinessObject, PurchasingGroup))
                Else

                    Dim sKey As String = GetKey(BusinessObject)
                    If (BusinessObject.ValidationIssues.Contains(sKey)) Then
                        BusinessObject.ValidationIssues.Remove(sKey)
                    End If
                End If
            End If

        End Sub

        Shared Function GetKey(BusinessObject As IBusinessObject) As String
            If BusinessObject Is Nothing = False Then
                Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(InvalidPurchasingGroupIssue).FullName)
            End If
            Return String.Empty
        End Function
    End Class
End Namespace
