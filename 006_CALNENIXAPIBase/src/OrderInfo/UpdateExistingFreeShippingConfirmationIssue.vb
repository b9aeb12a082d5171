' Yes/no confirmation that a new free-shipping setup overlaps another definition, which will be
' ended before this setup starts. The attributes declare the issue's name, caption, default
' message, subsystem ORD and two options, Continue and Cancel. Assert adds an issue carrying the
' given message on a true expression. On a false one it removes the issue by GetKey's
' Guid-and-type-name key.
Imports CALNENIX.API.Core.ValidationIssues
Imports CALNENIX.API.Core.Validation
Imports CALNENIX.API.Core
Namespace OrderInfo
    <Serializable()>
    <ValidationIssueAttribute(
        Name:="UpdateExistingFreeShippingConfirmationIssue",
        Caption:="Update Existing Free Shipping Confirmation",
        Message:="This setup's start date overlaps the rules for another free-shipping definition. If you continue, that free-shipping definition will be set to end prior to the start of this setup. Do you wish to continue?",
        Subsystem:="ORD"
        )>
    <ValidationIssueOption(
        StandardResponseEnum.Continue,
        "Continue"
        )>
    <ValidationIssueOption(
        StandardResponseEnum.Cancel,
        "Cancel"
    )>
    Partial Public Class UpdateExistingFreeShippingConfirmationIssue
        Inherits Core.Validation.YesNoIssue

        ''' <summary>
        ''' A Message given replaces the attribute's default text.
        ''' </summary>
        Public Sub New(ByVal BusinessObject As Core.IBusinessObject, ByVal Message As String)
            MyBase.New(BusinessObject, String.Empty)
            ' A null or empty Message keeps whatever message the base constructor left, so
            ' Assert(True, bo, Nothing) and Assert(True, bo, "") show the same text.
            If Not String.IsNullOrEmpty(Message) Then Me.Message = Message
        End Sub
        Public Shared Function GetKey(ByVal BusinessObject As Core.IBusinessObject) As String
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(UpdateExistingFreeShippingConfirmationIssue).FullName)
        End Function
        Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As Core.IBusinessObject, ByVal Message As String)
            If Expression Then
                ' Need to change these issues prior to validation phase
                BusinessObject.ValidationIssues.Add(New UpdateExistingFreeShippingConfirmationIssue(BusinessObject, Message))
            Else
                ' The message plays no part in the key, so an issue of this type is removed
                ' whatever its message.
                BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
            End If
        End Sub
    End Class
End Namespace
