' Models the validation error shown when a product allows no back issues, so a subscription must
' begin with the next issue still to be fulfilled. The constructor fixes severity, caption and a
' message naming the product, GetKey derives the lookup key, and Assert adds the issue or removes
' it by that key according to a condition.
Imports CALNENIX.API.Base.BusinessObjects
Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.Validation
Imports CALNENIX.Enumerations
Imports CALNENIX.Common
Imports CALNENIX.SqlObjects

Namespace OrderInfo

    <Serializable()>
    Public Class BackIssueNotAvailableForProductIssue
        Inherits Validation.IssueBase

        Public Sub New(ByVal BusinessObject As IBusinessObject, ProductName As String)
            MyBase.New(BusinessObject)

            '08/25/2016: TFS story# 65033: Creating New Warning
            Severity = Core.Validation.IssueSeverityEnum.Error
            ResponseRequired = False
            Caption = "Back issue not available for product Issue"
            Message = String.Format("Since no back issues are possible for : {0}, a subscription must start with the next issue yet to be fulfilled.", ProductName)

        End Sub

        Public Shared Function GetKey(ByVal BusinessObject As IBusinessObject) As String
            ' The key joins the object's Guid and this type's full name, as '<guid>:<type name>:',
            ' so it differs per object and per issue type.
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(BackIssueNotAvailableForProductIssue).FullName)
        End Function

        Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject, strProductName As String)

            If BusinessObject IsNot Nothing Then
                If Expression = True Then
                    BusinessObject.ValidationIssues.Add(New BackIssueNotAvailableForProductIssue(BusinessObject, strProductName))
                Else
                    BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
                End If
            End If

        End Sub

    End Class

End Namespace
