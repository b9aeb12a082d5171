' Carries an Information-severity message about a household role, worded by the caller. The key is
' built only from the object's Guid and this type's full name. Assert therefore adds a new issue
' with whatever message is passed on true, and on false removes it without needing the message.
Imports CALNENIX.API.Core

Namespace CustomerInfo
  <Serializable()> _
  Public Class InvalidHouseholdRoleIssue
    Inherits API.Core.Validation.IssueBase

#Region "Constructors"
    Public Sub New(ByVal BusinessObject As IBusinessObject, Message As String)
      MyBase.New(BusinessObject, "", API.Core.Validation.IssueSeverityEnum.Information, Nothing, False, Message)
    End Sub
#End Region
#Region "Shared Methods"
    Public Shared Function GetKey(BusinessObject As IBusinessObject) As String
      Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(InvalidHouseholdRoleIssue).FullName)
    End Function
    Public Shared Sub Assert(ByVal Expression As Boolean, BusinessObject As IBusinessObject, Message As String)
      If Expression Then
        BusinessObject.ValidationIssues.Add(New InvalidHouseholdRoleIssue(BusinessObject, Message))
      Else
        BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
      End If
    End Sub
#End Region
  End Class
End Namespace
