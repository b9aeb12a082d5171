' Reports an Information-severity message about a household member, with the text coming from the
' caller. GetKey ignores the message, so one business object has one key for this type. A false
' Assert removes the issue however it was worded.
Imports CALNENIX.API.Core
Namespace CustomerInfo
  <Serializable()> _
  Public Class InvalidHouseholdMemberIssue
    Inherits API.Core.Validation.IssueBase

#Region "Constructors"
    Public Sub New(ByVal BusinessObject As IBusinessObject, Message As String)
      ' Information severity, unlike the Error issues that use this same base constructor form.
      MyBase.New(BusinessObject, "", API.Core.Validation.IssueSeverityEnum.Information, Nothing, False, Message)

    End Sub
#End Region
#Region "Shared Methods"
    Public Shared Function GetKey(BusinessObject As IBusinessObject) As String
      Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(InvalidHouseholdMemberIssue).FullName)
    End Function
    Public Shared Sub Assert(ByVal Expression As Boolean, BusinessObject As IBusinessObject, Message As String)
      If Expression Then
        BusinessObject.ValidationIssues.Add(New InvalidHouseholdMemberIssue(BusinessObject, Message))
      Else
        BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
      End If
    End Sub
#End Region
  End Class

End Namespace
