' Flags, as an Error, a constituent role whose end date precedes its begin date. Callers evaluate
' the dates and pass the result to Assert. Assert adds a new issue on true or, on false, removes
' the entry at the Guid-and-type-name key from GetKey.
Imports CALNENIX.API.Core

Namespace CustomerInfo
  <Serializable()> _
  Public Class InvalidConstituentRoleEndDateIssue
    Inherits API.Core.Validation.IssueBase

#Region "Constructors"
    Public Sub New(ByVal BusinessObject As IBusinessObject)
      MyBase.New(BusinessObject, "", API.Core.Validation.IssueSeverityEnum.Error, Nothing, False, "Constituent role end date can not be less than begin date.")
    End Sub
#End Region
#Region "Shared Methods"
    Public Shared Function GetKey(BusinessObject As IBusinessObject) As String
      Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(InvalidConstituentRoleEndDateIssue).FullName)
    End Function
    Public Shared Sub Assert(ByVal Expression As Boolean, BusinessObject As IBusinessObject)
      If Expression Then
        BusinessObject.ValidationIssues.Add(New InvalidConstituentRoleEndDateIssue(BusinessObject))
      Else
        BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
      End If
    End Sub
#End Region
  End Class
End Namespace
