' Serializable committee member collection that always fills through the base with True and,
' before each save, reconciles duplicate-member validation issues. Its BeforeSave handler scans
' ValidationIssues from the end. It removes duplicate issues answered DuplicatesAllowed when their
' key matches a member in the collection, and any answered No cancel the save. Issues with no
' selected response, or of other types, are left untouched.
Imports System.Runtime.Serialization
Imports CALNENIX.API.Core.Validation
Imports CALNENIX.Enumerations
Imports CALNENIX.Common

Namespace CommitteeInfo
<Serializable()>
Public Class CommitteeMembers
	Inherits Generated.CommitteeInfo.CommitteeMembers

#Region " Constructors "

	Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
		MyBase.New(info, context)
	End Sub

	Public Sub New()
		MyBase.New()
	End Sub

	Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
		MyBase.New(OrgId, OrgUnitId)
	End Sub

	Public Sub New(ByVal Name As String, ByVal ParentObject As Core.IBusinessObject)
		MyBase.New(Name, ParentObject)
	End Sub

#End Region

#Region " Base Class Method Overrides "

	Public Overrides Sub Fill()
		MyBase.Fill(True)
	End Sub

#End Region

#Region " Private Methods "

	Private Sub CommitteeMembers_BeforeSave(ByRef Cancel As Boolean) Handles MyBase.BeforeSave

        ' Duplicate issue will get re-created during save
        ' so clean up existing duplicate member issues before saving
        ' so they will not be duplicated 
        Dim iCount As Integer = ValidationIssues.Count

        ' Walking from the end means removing the current issue does not shift the indexes still
        ' to be visited.
        While iCount > 0

            iCount -= 1

            ' Skips an index that is no longer in range if the collection has shrunk below iCount.
            If ValidationIssues.Count > iCount Then

                Dim issue As Core.Validation.IIssue = ValidationIssues(iCount)

                If TypeOf issue Is DuplicateCommitteeMemberIssue Then

                    If issue.Responses.SelectedResponse IsNot Nothing Then

                        ' The selected response is compared by Value against the issue's own
                        ' DuplicatesAllowed response.
                        If issue.Responses.SelectedResponse.Value = issue.Responses(Core.Validation.StandardResponseEnum.DuplicatesAllowed).Value Then

                            Dim oCommitteeMember As CommitteeMember
                            For Each oCommitteeMemberObject As Core.IBusinessObject In Me

                                oCommitteeMember = CType(oCommitteeMemberObject, CommitteeMember)

                                If Not oCommitteeMember Is Nothing Then
                                    ' The issue key is compared with the key built from each
                                    ' member, so an accepted duplicate is dropped only when a
                                    ' member producing the same key is still in the collection.
                                    If Utilities.StringsEqual(issue.Key, DuplicateCommitteeMemberIssue.GetKey(oCommitteeMember)) Then
                                        ValidationIssues.Remove(issue)
                                    End If
                                End If

                            Next

                        ElseIf issue.Responses.SelectedResponse.Value = issue.Responses(Core.Validation.StandardResponseEnum.No).Value Then

                            ' Any duplicate issue answered No aborts the whole save.
                            Cancel = True

                        End If

                    End If

                End If

            End If
        End While

    End Sub

#End Region


End Class
End Namespace
