' Defines the committee validation issues, each a serializable issue type with a fixed error
' message, a key builder and an Assert helper. Callers evaluate a rule themselves and pass the
' outcome to Assert. True adds a new issue to the business object's ValidationIssues. False
' removes the entry stored under that object's key for the type. The key is built only from the
' object's Guid and the type's full name, so clearing needs just the business object, not the
' issue instance added earlier. DuplicateCommitteeMemberIssue differs from the rest: it is a
' yes/no question whose two responses replace the base defaults.
Namespace CommitteeInfo

    <Serializable()> _
    Public Class CustomerCannotBeFromDifferentOrgUnit
        Inherits CALNENIX.API.Core.Validation.IssueBase

        ''' <summary>
        ''' Raised with Error severity and a fixed message. Nothing about the customer or the org
        ''' unit goes into the text, so every instance reads the same.
        ''' </summary>
        Public Sub New(ByRef BusinessObject As CALNENIX.API.Core.IBusinessObject)
            MyBase.New(BusinessObject, "", Core.Validation.IssueSeverityEnum.Error, Nothing,
                       False, "Selected Customer, if it is a Committee or a Subgroup Cannot be from a different Organization Unit")
        End Sub

        ''' <summary>
        ''' The key is the object Guid, then this type's full name, then a trailing colon, e.g.
        ''' "{guid}:CALNENIX.API.Base.CommitteeInfo.CustomerCannotBeFromDifferentOrgUnit:". Remove
        ''' clears the issue only while this format matches the key it was added under.
        ''' </summary>
        Public Shared Function [GetKey](ByRef BusinessObject As CALNENIX.API.Core.IBusinessObject) As String
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(CustomerCannotBeFromDifferentOrgUnit).FullName)
        End Function

        ''' <summary>
        ''' Expression is the failure condition: pass True when the rule is broken. BusinessObject
        ''' is never reassigned, so ByRef has no effect on the caller's variable.
        ''' </summary>
        Public Shared Sub [Assert](ByVal Expression As Boolean, ByRef BusinessObject As CALNENIX.API.Core.IBusinessObject)
            If Expression Then
                BusinessObject.ValidationIssues.Add(New CustomerCannotBeFromDifferentOrgUnit(BusinessObject))
            Else
                ' This works only because GetKey uses the same Guid and type name the added issue
                ' is filed under. Calling it when no issue was added is the normal path whenever
                ' the rule holds.
                BusinessObject.ValidationIssues.Remove([GetKey](BusinessObject))
            End If
        End Sub
    End Class


    <Serializable()> _
    Public Class MemberCustomerCannotBeSameAsCommittee
        Inherits CALNENIX.API.Core.Validation.IssueBase

        Public Sub New(ByRef BusinessObject As CALNENIX.API.Core.IBusinessObject)
            MyBase.New(BusinessObject, "", Core.Validation.IssueSeverityEnum.Error, Nothing,
                       False, "Member Customer cannot be same as Committee")
        End Sub

        ''' <summary>
        ''' Because the full type name is part of the key, this issue and the other issues in this
        ''' file can sit on the same object without clearing one another.
        ''' </summary>
        Public Shared Function [GetKey](ByRef BusinessObject As CALNENIX.API.Core.IBusinessObject) As String
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(MemberCustomerCannotBeSameAsCommittee).FullName)
        End Function

        ''' <summary>
        ''' The caller decides whether the member customer equals the committee. This method only
        ''' records that decision or clears the earlier one.
        ''' </summary>
        Public Shared Sub [Assert](ByVal Expression As Boolean, ByRef BusinessObject As CALNENIX.API.Core.IBusinessObject)
            If Expression Then
                BusinessObject.ValidationIssues.Add(New MemberCustomerCannotBeSameAsCommittee(BusinessObject))
            Else
                BusinessObject.ValidationIssues.Remove([GetKey](BusinessObject))
            End If
        End Sub
    End Class

    <Serializable()> _
        Public Class InvalidMemberEndDateIssue
        Inherits CALNENIX.API.Core.Validation.IssueBase

        Public Sub New(ByRef BusinessObject As CALNENIX.API.Core.IBusinessObject)
            ' The message states the rule that the end date is on or after the begin date, but the
            ' comparison is made by the caller. For example, begin day 10 and end day 9 should
            ' lead the caller to pass True.
            MyBase.New(BusinessObject, "", Core.Validation.IssueSeverityEnum.Error, Nothing,
                       False, "End Date of member must be greater than or equal to Begin Date.")
        End Sub

        Public Shared Function [GetKey](ByRef BusinessObject As CALNENIX.API.Core.IBusinessObject) As String
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(InvalidMemberEndDateIssue).FullName)
        End Function

        Public Shared Sub [Assert](ByVal Expression As Boolean, ByRef BusinessObject As CALNENIX.API.Core.IBusinessObject)
            If Expression Then
                BusinessObject.ValidationIssues.Add(New InvalidMemberEndDateIssue(BusinessObject))
            Else
                BusinessObject.ValidationIssues.Remove([GetKey](BusinessObject))
            End If
        End Sub
    End Class

    <Serializable()> _
        Public Class CannotAddMemberToTheCommittee
        Inherits CALNENIX.API.Core.Validation.IssueBase

        Public Sub New(ByRef BusinessObject As CALNENIX.API.Core.IBusinessObject, ByVal PositionCode As String)
            ' PositionCode goes straight into the text. "P1" gives "No new Committee Members can
            ' be added to the Position P1.", and Nothing leaves the position blank.
            MyBase.New(BusinessObject, "", Core.Validation.IssueSeverityEnum.Error, Nothing,
                       False, $"No new Committee Members can be added to the Position {PositionCode}.")
        End Sub

        Public Shared Function [GetKey](ByRef BusinessObject As CALNENIX.API.Core.IBusinessObject) As String
            ' The position code is not part of the key, so an object holds this issue under one
            ' key whatever position was named. Assert(False) clears it for any position.
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(CannotAddMemberToTheCommittee).FullName)
        End Function

        ''' <summary>
        ''' PositionCode is used only when Expression is True. On the removal path any value,
        ''' including Nothing, is ignored.
        ''' </summary>
        Public Shared Sub [Assert](ByVal Expression As Boolean, ByVal PositionCode As String, ByRef BusinessObject As CALNENIX.API.Core.IBusinessObject)
            If Expression Then
                BusinessObject.ValidationIssues.Add(New CannotAddMemberToTheCommittee(BusinessObject, PositionCode))
            Else
                BusinessObject.ValidationIssues.Remove([GetKey](BusinessObject))
            End If
        End Sub
    End Class

    <Serializable()> _
        Public Class CommitteeInactiveIssue
        Inherits CALNENIX.API.Core.Validation.IssueBase

        Public Sub New(ByRef BusinessObject As CALNENIX.API.Core.IBusinessObject)
            MyBase.New(BusinessObject, "", Core.Validation.IssueSeverityEnum.Error, Nothing,
                       False, "Committee Members cannot be added to an Inactive Committee.")
        End Sub

        Public Shared Function [GetKey](ByRef BusinessObject As CALNENIX.API.Core.IBusinessObject) As String
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(CommitteeInactiveIssue).FullName)
        End Function

        ''' <summary>
        ''' Same add-or-remove pattern as the issues above, for an inactive committee.
        ''' </summary>
        Public Shared Sub [Assert](ByVal Expression As Boolean, ByRef BusinessObject As CALNENIX.API.Core.IBusinessObject)
            If Expression Then
                BusinessObject.ValidationIssues.Add(New CommitteeInactiveIssue(BusinessObject))
            Else
                BusinessObject.ValidationIssues.Remove([GetKey](BusinessObject))
            End If
        End Sub
    End Class

    <Serializable()> _
        Public Class CommitteeMemberSourceCommitteeMemberIssue
        Inherits CALNENIX.API.Core.Validation.IssueBase

        Public Sub New(ByRef BusinessObject As CALNENIX.API.Core.IBusinessObject)
            ' One message covers two failures: not a member of the source committee, or not
            ' holding the source position. Both share one key, so clearing one clears whichever
            ' was raised.
            MyBase.New(BusinessObject, "", Core.Validation.IssueSeverityEnum.Error, Nothing,
                       False, "Committee Member is not a member of Source Committee or does not hold the Source Position.")
        End Sub

        Public Shared Function [GetKey](ByRef BusinessObject As CALNENIX.API.Core.IBusinessObject) As String
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(CommitteeMemberSourceCommitteeMemberIssue).FullName)
        End Function

        Public Shared Sub [Assert](ByVal Expression As Boolean, ByRef BusinessObject As CALNENIX.API.Core.IBusinessObject)
            If Expression Then
                BusinessObject.ValidationIssues.Add(New CommitteeMemberSourceCommitteeMemberIssue(BusinessObject))
            Else
                BusinessObject.ValidationIssues.Remove([GetKey](BusinessObject))
            End If
        End Sub
    End Class


    <Serializable()> _
    Public Class MemberInValidForCommitteeStructureDatesIssue
        Inherits CALNENIX.API.Core.Validation.IssueBase

        Public Sub New(ByRef BusinessObject As CALNENIX.API.Core.IBusinessObject)
            ' The check of the membership dates against the term is the caller's job. Only the
            ' result reaches Assert.
            MyBase.New(BusinessObject, "", Core.Validation.IssueSeverityEnum.Error, Nothing,
                       False, "Invalid membership dates. They do not fall within the Term defined in the structure.")
        End Sub

        Public Shared Function [GetKey](ByRef BusinessObject As CALNENIX.API.Core.IBusinessObject) As String
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(MemberInValidForCommitteeStructureDatesIssue).FullName)
        End Function

        Public Shared Sub [Assert](ByVal Expression As Boolean, ByRef BusinessObject As CALNENIX.API.Core.IBusinessObject)
            If Expression Then
                BusinessObject.ValidationIssues.Add(New MemberInValidForCommitteeStructureDatesIssue(BusinessObject))
            Else
                BusinessObject.ValidationIssues.Remove([GetKey](BusinessObject))
            End If
        End Sub
    End Class

    <Serializable()> _
    <CALNENIX.API.Core.ValidationIssues.ValidationIssue(Name:="DuplicateCommitteeMemberIssue", Caption:="Duplicate Committee Member Issue", Message:="When a customer is added as a Committee Member, and he is found to be a duplicate, how do you want to proceed ?", Subsystem:="CUS,COM")> _
    <CALNENIX.API.Core.ValidationIssues.ValidationIssueOption(CALNENIX.API.Core.Validation.StandardResponseEnum.DuplicatesAllowed, "Duplicates are allowed. Make him a committee member.")> _
    <CALNENIX.API.Core.ValidationIssues.ValidationIssueOption(CALNENIX.API.Core.Validation.StandardResponseEnum.No, "Do not make the customer a committee member.")> _
    Partial Public Class DuplicateCommitteeMemberIssue
        Inherits CALNENIX.API.Core.Validation.YesNoIssue

        ''' <summary>
        ''' Message and responses as the class's ValidationIssue attributes give them.
        ''' </summary>
        Public Sub New(ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject)
            ' The base is built with an empty message, and the question text is set right after.
            ' The text and response captions repeat the class attributes word for word, so a
            ' change must be made in both places.
            MyBase.New(BusinessObject, String.Empty)
            Message = "When a customer is added as a Committee Member, and he is found to be a duplicate, how do you want to proceed ?"
            ' Clearing first drops any responses the YesNoIssue base added. Afterwards the issue
            ' offers exactly two responses: DuplicatesAllowed first, then No.
            Responses.Clear()
            Responses.Add(New CALNENIX.API.Core.Validation.IssueResponse(CALNENIX.API.Core.Validation.StandardResponseEnum.DuplicatesAllowed, Nothing, "Duplicates are allowed. Make him a committee member."))
            Responses.Add(New CALNENIX.API.Core.Validation.IssueResponse(CALNENIX.API.Core.Validation.StandardResponseEnum.No, Nothing, "Do not make the customer a committee member."))
        End Sub
        ''' <summary>
        ''' Takes BusinessObject ByVal, unlike the ByRef siblings above. Since neither version
        ''' reassigns it, callers see no difference.
        ''' </summary>
        Public Shared Function [GetKey](ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject) As String
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(DuplicateCommitteeMemberIssue).FullName)
        End Function

        ''' <summary>
        ''' True asks the duplicate question on the object. False withdraws it by key, for example
        ''' once the customer is no longer a duplicate.
        ''' </summary>
        Public Shared Sub [Assert](ByVal Expression As Boolean, ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject)
            If Expression Then
                BusinessObject.ValidationIssues.Add(New DuplicateCommitteeMemberIssue(BusinessObject))
            Else
                BusinessObject.ValidationIssues.Remove([GetKey](BusinessObject))
            End If
        End Sub
    End Class

End Namespace
