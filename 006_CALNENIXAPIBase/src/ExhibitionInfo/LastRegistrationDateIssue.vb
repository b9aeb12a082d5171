' Raises an error when the last registration date falls after the start date, and clears it
' otherwise. Assert takes the already computed comparison: a true value adds a new issue to
' ValidationIssues, and a false value removes the entry under GetKey.
Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.Validation
Imports CALNENIX.API.ProductInfo
Imports CALNENIX.API.OrderInfo
Imports CALNENIX.API.MeetingInfo
Imports CALNENIX.API.IssueTypes

Namespace ExhibitionInfo
    <Serializable()> _
    Public Class LastRegistrationDateIssue
        Inherits IssueBase


        Public Sub New(ByVal BusinessObject As IBusinessObject)
            MyBase.New(BusinessObject, _
                       "", _
                       IssueSeverityEnum.Error, , , "Last Registration Date cannot be greater than Start Date.")
        End Sub


        Public Overloads Shared Function GetKey(ByVal BusinessObject As IBusinessObject) As String
            Return String.Format("{0}:{1}:", _
                                 BusinessObject.Guid, _
                                 GetType(LastRegistrationDateIssue).FullName)

        End Function

        Public Overloads Shared Sub Assert(ByVal Expression As Boolean, _
                                           ByVal BusinessObject As IBusinessObject)

            ' With a start on day 10 and last registration on day 12, the caller passes true and
            ' the issue is added; moving registration to day 8 passes false and the issue is
            ' removed.
            If Expression Then
                BusinessObject.ValidationIssues.Add(New LastRegistrationDateIssue(BusinessObject))
            Else
                BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
            End If

        End Sub

    End Class
End Namespace
