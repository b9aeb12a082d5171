' Builds an error-severity validation issue, tied to no business object, saying the subscription
' is not set up for the given fulfillment type.
Namespace SubscriptionInfo
    <Serializable()> _
    Public Class InvalidFulfillmentTypeIssue
        Inherits CALNENIX.API.Core.Validation.IssueBase

        Public Sub New(ByVal FullfillmentType As String)
            MyBase.New(Nothing)
            Severity = Core.Validation.IssueSeverityEnum.Error
            ResponseRequired = False
            Caption = "Invalid Fulfillment Type Issue"
            Message = "This subscription is not defined as a " + FullfillmentType + " based product. Therfore " + FullfillmentType + "cannot be created."
        End Sub

        Public Shared Function GetKey() As String
            ' Nothing formats as an empty string, so the key is a colon, the type's full name and
            ' a colon, and every instance gets the same key.
            Return String.Format("{0}:{1}:", Nothing, GetType(InvalidFulfillmentTypeIssue).FullName)
        End Function
    End Class
End Namespace
