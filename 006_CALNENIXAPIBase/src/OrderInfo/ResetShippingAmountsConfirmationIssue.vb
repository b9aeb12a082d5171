' Yes/no confirmation that switching the fulfill status to pre-shipped drops the shipping fee. The
' constructor sets no caption or message; the text exists only in the ValidationIssue attribute,
' tagged with subsystem ORD. Assert adds the issue on a true expression and removes it by the
' Guid-and-type-name key from GetKey on a false one.
Imports CALNENIX.API.Core.ValidationIssues
Imports CALNENIX.API.Core.Validation
Imports CALNENIX.API.Core

Namespace OrderInfo
    <Serializable()>
    <ValidationIssue(
        Message:="Changing the fulfill status to pre-shipped will eliminate the shipping fee. Do you want to proceed?",
        Subsystem:="ORD"
        )>
    Partial Public Class ResetShippingAmountsConfirmationIssue
        Inherits Core.Validation.YesNoIssue

        Public Sub New(ByVal BusinessObject As Core.IBusinessObject)
            MyBase.New(BusinessObject, String.Empty)
        End Sub

        Public Shared Function GetKey(ByVal BusinessObject As Core.IBusinessObject) As String
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(ResetShippingAmountsConfirmationIssue).FullName)
        End Function

        Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As Core.IBusinessObject)

            If Expression Then
                ' Need to change these issues prior to validation phase
                BusinessObject.ValidationIssues.Add(New ResetShippingAmountsConfirmationIssue(BusinessObject))
            Else
                BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
            End If

        End Sub

    End Class
End Namespace
