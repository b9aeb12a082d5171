' Raises an Information-severity notice that a household constituent cannot be removed from its
' household. GetKey joins the object's Guid and the type's full name with colons. Assert either
' adds a new issue or removes the one at that key, depending on Expression.
Imports CALNENIX.API.Core

Namespace CustomerInfo
  <Serializable()> _
  Public Class CannotRemoveHouseholdConstituentIssue
    Inherits API.Core.Validation.IssueBase

#Region "Constructors"
    Public Sub New(ByVal BusinessObject As IBusinessObject)
      ' Severity here is Information rather than Error.
      MyBase.New(BusinessObject, "", CALNENIX.API.Core.Validation.IssueSeverityEnum.Information, Nothing, False, "Cannot remove household constituent from the household.")
    End Sub
#End Region
#Region "Shared Methods"
    Public Shared Function GetKey(BusinessObject As IBusinessObject) As String
      Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(CannotRemoveHouseholdConstituentIssue).FullName)
    End Function
    Public Shared Sub Assert(ByVal Expression As Boolean, BusinessObject As IBusinessObject)
      If Expression Then
        BusinessObject.ValidationIssues.Add(New CannotRemoveHouseholdConstituentIssue(BusinessObject))
      Else
        BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
      End If
    End Sub
#End Region
  End Class
End Namespace
