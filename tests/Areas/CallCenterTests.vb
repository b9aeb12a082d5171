' Exercises call-center staff assignments and parameters through collections from Global. A new
' assignment of the ADMIN user to the BILLING topic and the REFUND sub-topic is validated, its
' assigned-call count is checked, and it is saved and filled back by its id. Two identical
' assignments are refused until one sub-topic changes. A parameter's first option code needs a URL
' only while the code is set. GetAssignments connects before returning each new collection, and
' AddAssignment gives every assignment the same three codes, which is what makes two calls to it a
' duplicate.
Imports Xunit
Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.Validation
Imports CALNENIX.API.CallCenterInfo
Imports CALNENIX.Enumerations

Namespace Areas
  ''' <summary>
  ''' Call center: a staff user assigned to a call topic and sub-topic, counted the open calls
  ''' tracked for them there, saved and read back.
  ''' </summary>
  Public Class CallCenterTests
    Private Shared Function GetAssignments() As ICallCenterStaffAssignments
      Core.DataAccessTests.Connect()
      Return CType([Global].GetCollection("CALNENIX", "CALNENIX", NamespaceEnum.CallCenterInfo, "CallCenterStaffAssignments"), ICallCenterStaffAssignments)
    End Function

    Private Shared Function AddAssignment(assignments As ICallCenterStaffAssignments) As ICallCenterStaffAssignment
      Dim assignment As ICallCenterStaffAssignment = assignments.AddNew()
      ' Each code is assigned as a code object taken from the property's own List, not as a bare
      ' string.
      assignment.StaffUserID = assignment.StaffUserID.List("ADMIN").ToCodeObject()
      assignment.CallTopicCode = assignment.CallTopicCode.List("BILLING").ToCodeObject()
      assignment.CallTopicSubcode = assignment.CallTopicSubcode.List("REFUND").ToCodeObject()
      Return assignment
    End Function

    <Fact>
    Public Sub StaffAssignmentCountsOpenCallsAndSaves()
      Dim assignments As ICallCenterStaffAssignments = GetAssignments()
      Dim assignment As ICallCenterStaffAssignment = AddAssignment(assignments)
      Assert.True(assignments.Validate())
      ' CallsAssigned is read before any save, and 2 is the count of open calls the test expects
      ' for ADMIN on BILLING and REFUND; the read-back expects the same count.
      Assert.Equal(2, assignment.CallsAssigned)
      CustomerTests.AssertSaved(assignments)

      Dim found As ICallCenterStaffAssignments = GetAssignments()
      found.Filter.Add("CallCenterStaffAssignmentId", CStr(assignment.CallCenterStaffAssignmentId))
      found.Fill()
      Dim saved As ICallCenterStaffAssignment = Assert.Single(found.Cast(Of ICallCenterStaffAssignment)())
      Assert.Equal("ADMIN", saved.StaffUserIDString)
      Assert.Equal("REFUND", saved.CallTopicSubcodeString)
      Assert.Equal(2, saved.CallsAssigned)
    End Sub

    ''' <summary>The same staff user twice on one topic and sub-topic is refused.</summary>
    <Fact>
    Public Sub DuplicateStaffAssignmentIsRefused()
      Dim assignments As ICallCenterStaffAssignments = GetAssignments()
      AddAssignment(assignments)
      AddAssignment(assignments)
      Assert.False(assignments.Save())
      ' The issues are searched by type rather than with Assert.Single, so other issues may be
      ' present alongside the duplicate.
      Assert.Contains(assignments.ValidationIssues.Cast(Of IIssue)(), Function(i) TypeOf i Is API.Base.CallCenterInfo.DuplicateStaffAssignment)
    End Sub

    ''' <summary>Duplicates put right are no longer refused when the assignments are validated again.</summary>
    <Fact>
    Public Sub DuplicatesPutRightAreAccepted()
      Dim assignments As ICallCenterStaffAssignments = GetAssignments()
      AddAssignment(assignments)
      Dim second As ICallCenterStaffAssignment = AddAssignment(assignments)
      Assert.False(assignments.Validate())
      ' Moving the second assignment to DISPUTE makes the pair differ, and validating again must
      ' drop the earlier duplicate issue; the assertion message joins any issue messages left.
      second.CallTopicSubcode = second.CallTopicSubcode.List("DISPUTE").ToCodeObject()
      Assert.True(assignments.Validate(), String.Join(", ", assignments.ValidationIssues.Cast(Of IIssue)().Select(Function(i) i.Message)))
    End Sub

    ''' <summary>An option code without its URL is refused until the code is cleared.</summary>
    <Fact>
    Public Sub OptionCodeClearedNoLongerNeedsAUrl()
      Core.DataAccessTests.Connect()
      Dim parameters As ICallCenterParameters = CType([Global].GetCollection("CALNENIX", "CALNENIX", NamespaceEnum.CallCenterInfo, "CallCenterParameters"), ICallCenterParameters)
      Dim parameter As ICallCenterParameter = CType(parameters.AddNew(), ICallCenterParameter)
      ' With code validation off, SEARCH can be set without being checked against the code's list.
      parameter.DefaultOptionCode1.ValidateCode = False
      parameter.DefaultOptionCode1.Code = "SEARCH"
      ' Each call revalidates first, so the count follows the parameter's current code: 1 with
      ' SEARCH and no URL, 0 once the code is empty.
      Dim urlIssues = Function() As Integer
                        parameter.Validate()
                        Return parameter.ValidationIssues.OfType(Of API.Base.CallCenterInfo.OptionURLIsRequired)().Count()
                      End Function
      Assert.Equal(1, urlIssues())
      parameter.DefaultOptionCode1.Code = ""
      Assert.Equal(0, urlIssues())
    End Sub
  End Class
End Namespace
