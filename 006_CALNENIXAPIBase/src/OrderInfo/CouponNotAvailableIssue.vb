' Defines a warning that adequate coupons are not available, with a shared Assert that adds or
' removes it on a business object according to a condition.
Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.Validation

Namespace OrderInfo
    <Serializable()> _
   Public Class CouponNotAvailableIssue
        Inherits IssueBase

        Public Sub New(ByVal BusinessObject As IBusinessObject)
            ' Unlike its sibling classes, this one passes the warning severity and the message
            ' straight to a six-argument base constructor instead of setting the properties
            ' afterwards.
            MyBase.New(BusinessObject, "", IssueSeverityEnum.Warning, Nothing, False, "Adequeate coupons are not available.")
        End Sub
        Public Shared Function GetKey(ByVal BusinessObject As IBusinessObject) As String
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(CouponNotAvailableIssue).FullName)
        End Function

        ''' <summary>
        ''' Adds a new issue when Expression is True; otherwise it removes the issue stored under
        ''' GetKey for the same object.
        ''' </summary>
        Public Shared Shadows Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As IBusinessObject)
            If Expression Then
                BusinessObject.ValidationIssues.Add(New CouponNotAvailableIssue(BusinessObject))
            Else
                BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
            End If
        End Sub
    End Class
End Namespace
