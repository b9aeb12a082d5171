' Defines a warning saying a used coupon only allows changes to its description, active flag and
' valid-thru date. Its shared Assert adds or removes the issue on a business object as a
' validation condition changes.
Imports CALNENIX.API.Core.Validation
Imports CALNENIX.API.Core

Namespace OrderInfo
    <Serializable()> _
  Public Class CouponNoUpdateAllowedIssue
        Inherits IssueBase
        Public Sub New(ByVal BusinessObject As IBusinessObject)
            MyBase.New(BusinessObject)
            Severity = IssueSeverityEnum.Warning
            ResponseRequired = False
            Caption = "No Update Allowed Issue"
            Message = "Coupon already used, " & _
                "No updates allowed except for Description, Active Flag, Valid Thru Date"
        End Sub
        ''' <summary>
        ''' The key has the form "&lt;guid&gt;:&lt;type name&gt;:". Assert removes the issue stored
        ''' under this key.
        ''' </summary>
        Public Shared Function GetKey(ByVal BusinessObject As IBusinessObject) As String
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(CouponNoUpdateAllowedIssue).FullName)
        End Function

        ''' <summary>
        ''' When Expression is True a new issue is added; when it is False the issue stored under
        ''' GetKey is removed. Calling it on each validation pass keeps the issue in step with the
        ''' condition. Shadows hides any inherited Assert of the same name.
        ''' </summary>
        Public Shared Shadows Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As IBusinessObject)
            If Expression Then
                BusinessObject.ValidationIssues.Add(New CouponNoUpdateAllowedIssue(BusinessObject))
            Else
                BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
            End If
        End Sub


    End Class
End Namespace
