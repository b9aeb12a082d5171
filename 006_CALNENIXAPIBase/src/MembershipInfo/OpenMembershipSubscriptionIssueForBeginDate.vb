' Raises or clears a Yes/No warning asking whether to change a subscription benefit's Effective
' Begin Date when members already hold that benefit. Assert ignores a Nothing object. A true
' expression adds the issue only when none is held under GetKey's key, and false removes it.
' GetKey returns an empty string for Nothing instead of throwing.
Imports CALNENIX.API.Core.Validation

Namespace MembershipInfo
    <Serializable()>
    Public Class OpenMembershipSubscriptionIssueForBeginDate
        Inherits IssueBase

        Private oResponse As IssueResponse

        Public Sub New(ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject)
            MyBase.New(BusinessObject)

            Severity = IssueSeverityEnum.Warning
            ResponseRequired = True
            Caption = "Existing open membership records issue"
            Message = "There are members who already have this subscription benefit.  Are you sure you want to change the Effective Begin Date?"

            ' Yes maps to Apply and becomes the default right after it is added, before No, mapped
            ' to None, is added as the second response.
            Responses.Add(New IssueResponse(StandardResponseEnum.Apply, Nothing, "Yes"))
            Responses.DefaultResponse = Responses.Item(0)
            Responses.Add(New IssueResponse(StandardResponseEnum.None, Nothing, "No"))
        End Sub

        Public Shared Function GetKey(ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject) As String
            If Not BusinessObject Is Nothing Then
                Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(OpenMembershipSubscriptionIssueForBeginDate).FullName)
            End If
            Return String.Empty
        End Function

        Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject)
            If Not BusinessObject Is Nothing Then
                If Expression Then
                    ' The Contains check stops a repeated true assert from stacking another
                    ' instance on the one already waiting for a response.
                    If Not BusinessObject.ValidationIssues.Contains(GetKey(BusinessObject)) Then
                        BusinessObject.ValidationIssues.Add(New OpenMembershipSubscriptionIssueForBeginDate(BusinessObject))
                    End If
                Else
                    BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
                End If
            End If
        End Sub
    End Class
End Namespace
