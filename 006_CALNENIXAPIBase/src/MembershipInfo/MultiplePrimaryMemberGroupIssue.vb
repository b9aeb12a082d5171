' Builds a warning that needs a response and asks which member group should be primary when a
' newly selected group clashes with an existing primary one. It is created without a business
' object, and the caller's AdditionalKey goes to the base constructor and also forms the final
' segment of GetKey's key.
Imports CALNENIX.API.Core.Validation

Namespace MembershipInfo
    <Serializable()>
    Public Class MultiplePrimaryMemberGroupIssue
        Inherits IssueBase


        Private _MemberGroupName As String
        Private oResponse As IssueResponse


        Public Sub New(ExistingPrimaryGroup As String, CurrentlySelecteMemberGroup As String, AdditionalKey As String)
            MyBase.New(Nothing, AdditionalKey)

            Severity = IssueSeverityEnum.Warning
            ResponseRequired = True
            Caption = "Multiple primary member group found Issue"
            Me.Message = "Select the member group which you want to set as a primary."
            Responses.Add(New IssueResponse(StandardResponseEnum.None, ExistingPrimaryGroup, "Retain " + ExistingPrimaryGroup + " as Primary Group."))
            ' Setting the default right after the first Add makes the retain-existing choice,
            ' StandardResponseEnum.None, the default. The Apply choice for the newly selected
            ' group is added second.
            Responses.DefaultResponse = Responses.Item(0)
            Responses.Add(New IssueResponse(StandardResponseEnum.Apply, CurrentlySelecteMemberGroup, "Select " + CurrentlySelecteMemberGroup + " as Primary Group."))
        End Sub

        ''' <summary>
        ''' The Guid slot is empty, giving a key such as
        ''' ":CALNENIX.API.Base.MembershipInfo.MultiplePrimaryMemberGroupIssue:Gold".
        ''' </summary>
        Public Shared Function GetKey(ByVal AdditionalKey As String) As String
            Return String.Format(":{0}:{1}", GetType(MultiplePrimaryMemberGroupIssue).FullName, AdditionalKey)
        End Function

    End Class
End Namespace
